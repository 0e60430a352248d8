Imports System.IO

''' <summary>
''' Set ProgramName, IconStream and UserName before showing the dialog, because Load shows them.
''' </summary>
Public Class frmAbout

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private m_strProgramName As String
    Private m_objIconStream As Stream
    Private m_strUserName As String

    Public Property ProgramName() As String
        Get
            Return m_strProgramName
        End Get
        Set(ByVal Value As String)
            m_strProgramName = Value
        End Set
    End Property

    ''' <summary>
    ''' A stream holding an .ico file.
    ''' </summary>
    Public Property IconStream() As Stream
        Get
            Return m_objIconStream
        End Get
        Set(ByVal Value As Stream)
            m_objIconStream = Value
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

    ''' <summary>
    ''' Load copies the three properties into the window as it opens, so they must be set before
    ''' Show: ProgramName fills the caption after "About " and lblProgramName, and UserName fills
    ''' lblUserName.
    ''' </summary>
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & ProgramName
        ' The form's icon is read from IconStream, so the stream must hold a readable .ico when
        ' the form loads.
        Me.Icon = New Icon(IconStream)
        ' picIcon shows a bitmap of that same icon rather than reading the stream a second time.
        picIcon.Image = Me.Icon.ToBitmap
        lblProgramName.Text = ProgramName
        lblUserName.Text = UserName
    End Sub

End Class
