' Lets the user change the rich text box's font through a font dialog, and stores a settable
' reference to the main form.
Option Strict Off
Option Explicit On
Public Class frmText
	
	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
		'Add any initialization after the InitializeComponent() call
		
	End Sub
	
	Private m_frmMainForm As frmMain
	
	Public Property MainForm() As frmMain
		Get
			MainForm = m_frmMainForm
		End Get
		Set(ByVal Value As frmMain)
			m_frmMainForm = Value
		End Set
	End Property
	
	Private Sub frmText_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
	End Sub
	
	Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
		
	End Sub
	
	Private Sub btnFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFont.Click
		Dim dlgFont As New FontDialog
		' The dialog opens on the current font, and a cancelled dialog leaves the font unchanged.
		dlgFont.Font = rtfText.Font
		
		If dlgFont.ShowDialog(Me) = DialogResult.OK Then
			rtfText.Font = dlgFont.Font
		End If
	End Sub
End Class
