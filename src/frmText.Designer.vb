Option Strict Off
Option Explicit On
Partial Class frmText
	Inherits System.Windows.Forms.Form
	
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents rtfText As System.Windows.Forms.RichTextBox
	Friend WithEvents btnFont As System.Windows.Forms.Button
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmText))
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.rtfText = New System.Windows.Forms.RichTextBox
		Me.btnFont = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'btnOK
		'
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOK.Location = New System.Drawing.Point(128, 152)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(80, 24)
		Me.btnOK.TabIndex = 2
		Me.btnOK.Text = "OK"
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(216, 152)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(80, 24)
		Me.btnCancel.TabIndex = 3
		Me.btnCancel.Text = "Cancel"
		'
		'rtfText
		'
		Me.rtfText.Location = New System.Drawing.Point(8, 8)
		Me.rtfText.Name = "rtfText"
		Me.rtfText.Size = New System.Drawing.Size(288, 136)
		Me.rtfText.TabIndex = 0
		Me.rtfText.Text = ""
		'
		'btnFont
		'
		Me.btnFont.Location = New System.Drawing.Point(8, 152)
		Me.btnFont.Name = "btnFont"
		Me.btnFont.Size = New System.Drawing.Size(80, 24)
		Me.btnFont.TabIndex = 1
		Me.btnFont.Text = "Font"
		'
		'frmText
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(306, 184)
		Me.ControlBox = False
		Me.Controls.Add(Me.btnFont)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.rtfText)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmText"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Text"
		Me.ResumeLayout(False)
	End Sub
	
End Class
