' Registration dialog that decides whether the program is unlocked, using Title for its text and
' Prefix to get a serial number from Security. On load it reads the license file if one exists,
' and if the decrypted key there equals the serial it sets Registered and closes itself at once.
' Otherwise the user opens the register panel, can mail the name and serial, and types an unlock
' code. Unlock stays disabled until that code decrypts to the serial. Unlocking writes the same
' two-line file that load reads back, and callers read Registered and UserName afterwards.
Imports System.IO

Public Class frmRegister
    Inherits System.Windows.Forms.Form

    Private m_strTitle As String
    ''' <summary>
    ''' Passed to GetSerialNumber on load, so Prefix must be set before the form is shown.
    ''' </summary>
    Private m_strPrefix As String
    Private m_blnRegistered As Boolean
    Private m_strUserName As String

    Public Property Title() As String
        Get
            Return m_strTitle
        End Get
        Set(ByVal Value As String)
            m_strTitle = Value
        End Set
    End Property

    Public Property Prefix() As String
        Get
            Return m_strPrefix
        End Get
        Set(ByVal Value As String)
            m_strPrefix = Value
        End Set
    End Property

    Public Property Registered() As Boolean
        Get
            Return m_blnRegistered
        End Get
        Set(ByVal Value As Boolean)
            m_blnRegistered = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return m_strUserName
        End Get
        Set(ByVal Value As String)
            m_strUserName = Value
        End Set
    End Property

    Private Sub frmRegister_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim licFile As FileStream
        Dim reader As StreamReader
        Dim strKey As String
        Dim sec As New Security

        ' The register panel and the Unlock button stay unavailable until the user chooses to
        ' register and enters a code that matches.
        pnlRegister.Visible = False
        btnUnlock.Enabled = False
        Me.Text = Title + " Registration"
        lblName.Text = Title
        lblIntro.Text = "This is an unregistered copy of " + Title + ". It will function in a limited free/demo mode until registered and unlocked. If you have already purchased this program, proceed to the registration page to register and unlock. A fully functional version of this software can be purchased at the web site below."
        Dim strSerialNumber As String = sec.GetSerialNumber(Prefix)
        txtSerialNumber.Text = strSerialNumber

        Registered = False
        ' This relative path, like the one in btnUnlock_Click, is resolved against the current
        ' working directory.
        If IO.File.Exists("eps.lic") Then
            Try
                licFile = New FileStream("eps.lic", FileMode.Open, FileAccess.Read)
                reader = New StreamReader(licFile)
                ' File layout: the first line is the encrypted user name, and the second is the
                ' unlock code stored exactly as typed, which is then decrypted below.
                Me.UserName = Security.DecryptString(reader.ReadLine())
                strKey = reader.ReadLine()
            Catch exp As Exception
                MessageBox.Show("Error reading license file.", Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                If Not IsNothing(reader) Then reader.Close()
                If Not IsNothing(licFile) Then licFile.Close()
            End Try
            ' A key written for a different serial fails this test. The form then stays open with
            ' Registered False. Closing here ends the dialog during load.
            If strSerialNumber = Security.DecryptString(strKey) Then
                Registered = True
                Me.Close()
            End If
        End If
    End Sub

    Private Sub llWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llWebsite.LinkClicked
        Process.Start("http://www.mapsoftware.example")
    End Sub

    Private Sub btnRequestUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestUnlock.Click
        Dim strName As String
        strName = txtUserName.Text.Trim
        If strName = "" Then
            MessageBox.Show("Invalid user name.", Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Clears any DialogResult the button carries so the dialog stays open for a corrected
            ' name.
            Me.DialogResult = DialogResult.None
            Exit Sub
        End If
        ' Only the name is URL-escaped. %0D%0A puts the serial on its own line of the mail body.
        Process.Start("Mailto:mail@mapsoftware.example?subject=" + Title + " Registration&body=User%20name%20=%20" & Uri.EscapeDataString(strName) & "%0D%0ASerial%20number%20=%20" & txtSerialNumber.Text)
    End Sub

    ''' <summary>
    ''' Runs on every edit. Both values are trimmed, so surrounding spaces never block a match.
    ''' </summary>
    Private Sub txtUnlockCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnlockCode.TextChanged
        Dim sec As New Security
        Dim strSerialNumber As String
        Dim strKey As String

        strSerialNumber = txtSerialNumber.Text.Trim
        strKey = txtUnlockCode.Text.Trim
        If strSerialNumber = Security.DecryptString(strKey) Then
            btnUnlock.Enabled = True
        Else
            btnUnlock.Enabled = False
        End If
    End Sub

    Private Sub btnUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnlock.Click
        Dim licFile As FileStream
        Dim writer As StreamWriter
        Dim strName As String
        Dim strKey As String
        Dim sec As New Security

        strName = txtUserName.Text.Trim
        strKey = txtUnlockCode.Text.Trim
        Try
            ' FileMode.Create replaces any earlier license file.
            licFile = New FileStream("eps.lic", FileMode.Create, FileAccess.Write)
            writer = New StreamWriter(licFile)
            writer.WriteLine(Security.EncryptString(strName)) ' Name
            ' Written raw, with no further encryption, so that load decrypts it the same way this
            ' form's code check does.
            writer.WriteLine(strKey) ' Key
            writer.Close()
            licFile.Close()
            ' Set only after both lines have been written and the file closed.
            Me.Registered = True
            Me.UserName = strName
        Catch exp As Exception
            MessageBox.Show("Error creating license file.", Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(writer) Then writer.Close()
            If Not IsNothing(licFile) Then licFile.Close()
        End Try
    End Sub

    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegister.Click
        pnlIntro.Visible = False
        pnlRegister.Visible = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Registered = False
        ' Callers that read UserName after a cancel get this placeholder text instead of a real
        ' name.
        Me.UserName = "Unregistered"
    End Sub

End Class
