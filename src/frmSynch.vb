' Lets the user line up the external Earth view before syncing. On load it copies the current
' camera position into text boxes. On OK it either corrects the live view in place or applies a
' typed-in location. The owning frmMain must be assigned to MainForm before the form loads,
' because both handlers reach its m_objGE interface and its m_strTitle caption through it. Both
' branches of the OK handler set tilt to 0 and keep range at or below 100000 meters before calling
' setView.
Option Strict On
Option Explicit On 
Public Class frmSynch

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Owning form, set by the caller through MainForm and read for the Earth interface and the
    ''' message box title.
    ''' </summary>
    Dim m_frmMainForm As frmMain
    Property MainForm() As frmMain
        Get
            MainForm = m_frmMainForm
        End Get
        Set(ByVal Value As frmMain)
            m_frmMainForm = Value
        End Set
    End Property
    ''' <summary>
    ''' Cached on load from MainForm so the OK handler reuses the same interface without going back
    ''' through frmMain.
    ''' </summary>
    Dim m_objGE As EARTHLib.KHInterface

    Private Sub frmSynch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objViewInfo As EARTHLib.KHViewInfo
        Dim iAlt As Integer

        ' Defaults to the current-view option, which hides the location panel through
        ' optLocation_CheckedChanged; the fields below are still filled so that switching to a new
        ' location starts from the present camera.
        optCurrent.Checked = True

        'get a GE object
        m_objGE = MainForm.m_objGE

        objViewInfo = m_objGE.currentView(EARTHLib.CoordinateSystemEnum.KH_CS_LATLON)
        txtLongitude.Text = objViewInfo.Longitude.ToString("0.0###")
        txtLatitude.Text = objViewInfo.Latitude.ToString("0.0###")
        txtAzimuth.Text = objViewInfo.Azimuth.ToString("0.0")
        ' CInt rounds to the nearest integer, with ties going to the even number, so a range of
        ' 2500.5 becomes 2500; values above 100000 are then capped, e.g. 250000 shows as 100000.
        iAlt = CInt(objViewInfo.Range)
        If iAlt > 100000 Then iAlt = 100000
        txtAltitude.Text = CStr(iAlt)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objViewInfo As EARTHLib.KHViewInfo
        Dim bAltChanged As Boolean = False
        Dim bTiltChanged As Boolean = False
        Dim iAlt As Integer
        Dim iTilt As Integer
        ' Starts as Nothing; VB concatenation and the comparison with "" below both treat Nothing
        ' as an empty string.
        Dim strMsg As String

        Try
            'Get current view
            objViewInfo = m_objGE.currentView(EARTHLib.CoordinateSystemEnum.KH_CS_LATLON)

            ' Current-view mode keeps the camera position and only corrects range and tilt;
            ' setView runs only if one of them had to change.
            If optCurrent.Checked = True Then
                'Make sure the altitude <= 1,000,00 - as of 4.2
                iAlt = CInt(objViewInfo.Range)
                If iAlt > 100000 Then
                    bAltChanged = True
                    iAlt = 100000
                    strMsg = strMsg & "Range has been set to the maximum of 100000 meters." & vbCrLf
                End If

                'Clear the tilt to 0
                iTilt = CInt(objViewInfo.Tilt)
                If iTilt <> 0 Then
                    bTiltChanged = True
                    iTilt = 0
                    strMsg = strMsg & "Tilt has been set to 0 degrees." & vbCrLf
                End If

                If bAltChanged = True Or bTiltChanged = True Then
                    ' Both values are written back even when just one changed; the other already
                    ' holds its own rounded current value, e.g. range 250000 with tilt 0 gives
                    ' Range 100000 and Tilt 0.
                    objViewInfo.Range = iAlt
                    objViewInfo.Tilt = iTilt
                    m_objGE.setView(objViewInfo, EARTHLib.CoordinateSystemEnum.KH_CS_LATLON, 1000)
                    ' The extra vbCrLf leaves a blank line between the list of corrections and the
                    ' instruction.
                    strMsg = strMsg & vbCrLf & "When Google Earth has stabilized, press OK."
                    MessageBox.Show(strMsg, MainForm.m_strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                'validations
                If IsNumeric(txtLongitude.Text) Then
                    ' Each field is checked on its own, so one pass reports every problem, e.g.
                    ' longitude 200 plus latitude "abc" gives two lines.
                    If CSng(txtLongitude.Text) < -180 Or CSng(txtLongitude.Text) > 180 Then
                        strMsg = strMsg & "Longitude must be between -180 and 180." & vbCrLf
                    End If
                Else
                    strMsg = strMsg & "Invalid longitude." & vbCrLf
                End If
                If IsNumeric(txtLatitude.Text) Then
                    If CSng(txtLatitude.Text) < -90 Or CSng(txtLatitude.Text) > 90 Then
                        strMsg = strMsg & "Latitude must be between -90 and 90." & vbCrLf
                    End If
                Else
                    strMsg = strMsg & "Invalid latitude." & vbCrLf
                End If
                If IsNumeric(txtAltitude.Text) Then
                    If CSng(txtAltitude.Text) > 100000 Then
                        strMsg = strMsg & "Altitude must be <= 100000 meters." & vbCrLf
                    End If
                Else
                    strMsg = strMsg & "Invalid altitude." & vbCrLf
                End If
                If IsNumeric(txtAzimuth.Text) Then
                    If CSng(txtAzimuth.Text) < -360 Or CSng(txtAzimuth.Text) > 360 Then
                        strMsg = strMsg & "Rotation must be between -360 and 360." & vbCrLf
                    End If
                Else
                    strMsg = strMsg & "Invalid rotation." & vbCrLf
                End If
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, MainForm.m_strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' DialogResult is set to OK only at the end of this handler, so leaving it
                    ' None here keeps the dialog open so the user can correct the entries.
                    DialogResult = DialogResult.None
                    Exit Sub
                Else
                    'Change the view
                    objViewInfo.Longitude = CDbl(txtLongitude.Text)
                    objViewInfo.Latitude = CDbl(txtLatitude.Text)
                    objViewInfo.Range = CInt(txtAltitude.Text)
                    objViewInfo.Azimuth = CSng(txtAzimuth.Text)
                    objViewInfo.Tilt = 0
                    m_objGE.setView(objViewInfo, EARTHLib.CoordinateSystemEnum.KH_CS_LATLON, 1000)
                    MessageBox.Show("When Google Earth has stabilized, press OK.", MainForm.m_strTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            ' Any exception from the interface calls or conversions lands here; after the warning,
            ' the dialog still closes with OK.
            MessageBox.Show("Error setting view." & vbCrLf & vbCrLf & ex.Message, MainForm.m_strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' Reached after either branch and after an error, but not after failed validation, which
        ' exits early.
        DialogResult = DialogResult.OK

    End Sub

    ''' <summary>
    ''' One handler serves both option buttons, showing the location fields only when the
    ''' current-view option is off.
    ''' </summary>
    Private Sub optLocation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNew.CheckedChanged, optCurrent.CheckedChanged
        If optCurrent.Checked = True Then
            pnlLocation.Visible = False
        Else
            pnlLocation.Visible = True
        End If

    End Sub
End Class
