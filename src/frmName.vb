''' <summary>
''' btnOK_Click sets DialogResult to OK only for an accepted name; leaving it None keeps the dialog
''' open, so the user can correct the name.
''' </summary>
Public Class frmName

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private m_frmMainForm As frmMain
    Private m_strFileName As String

    Public Property MainForm() As frmMain
        Get
            Return m_frmMainForm
        End Get
        Set(ByVal Value As frmMain)
            m_frmMainForm = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return m_strFileName
        End Get
        Set(ByVal Value As String)
            m_strFileName = Value
        End Set
    End Property

    Private Sub frmName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Trimming makes a name of only spaces count as empty.
        Dim name As String = txtName.Text.Trim

        ' Set before validation, so a rejected name still leaves its path here.
        FileName = MainForm.m_strCache & name & ".gif"

        If name = "" Then
            MessageBox.Show("Invalid name.", MainForm.m_strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            DialogResult = DialogResult.None
            Return
        End If

        ' Only a No answer keeps the dialog open; Yes lets it close with OK.
        If System.IO.File.Exists(FileName) AndAlso MessageBox.Show("Overwrite existing image?", MainForm.m_strTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            DialogResult = DialogResult.None
            Return
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
