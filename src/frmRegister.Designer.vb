Partial Class frmRegister
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Public WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents llWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblUnlockCode As System.Windows.Forms.Label
    Friend WithEvents txtUnlockCode As System.Windows.Forms.TextBox
    Friend WithEvents pnlRegister As System.Windows.Forms.Panel
    Public WithEvents btnUnlock As System.Windows.Forms.Button
    Public WithEvents btnRequestUnlock As System.Windows.Forms.Button
    Public WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents pnlIntro As System.Windows.Forms.Panel
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblIntro As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRegister))
        Me.btnUnlock = New System.Windows.Forms.Button
        Me.picIcon = New System.Windows.Forms.PictureBox
        Me.lblName = New System.Windows.Forms.Label
        Me.llWebsite = New System.Windows.Forms.LinkLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSerialNumber = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnRequestUnlock = New System.Windows.Forms.Button
        Me.lblUnlockCode = New System.Windows.Forms.Label
        Me.txtUnlockCode = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.pnlRegister = New System.Windows.Forms.Panel
        Me.pnlIntro = New System.Windows.Forms.Panel
        Me.btnRegister = New System.Windows.Forms.Button
        Me.lblIntro = New System.Windows.Forms.Label
        Me.pnlRegister.SuspendLayout()
        Me.pnlIntro.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnUnlock
        '
        Me.btnUnlock.BackColor = System.Drawing.SystemColors.Control
        Me.btnUnlock.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUnlock.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnUnlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnlock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUnlock.Location = New System.Drawing.Point(304, 112)
        Me.btnUnlock.Name = "btnUnlock"
        Me.btnUnlock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUnlock.Size = New System.Drawing.Size(80, 24)
        Me.btnUnlock.TabIndex = 4
        Me.btnUnlock.Text = "Unlock"
        '
        'picIcon
        '
        Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
        Me.picIcon.Location = New System.Drawing.Point(16, 16)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(48, 48)
        Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picIcon.TabIndex = 14
        Me.picIcon.TabStop = False
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName.Location = New System.Drawing.Point(72, 16)
        Me.lblName.Name = "lblName"
        Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName.Size = New System.Drawing.Size(320, 48)
        Me.lblName.TabIndex = 13
        Me.lblName.Text = "ZalbeTra"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'llWebsite
        '
        Me.llWebsite.Location = New System.Drawing.Point(8, 252)
        Me.llWebsite.Name = "llWebsite"
        Me.llWebsite.Size = New System.Drawing.Size(192, 16)
        Me.llWebsite.TabIndex = 17
        Me.llWebsite.TabStop = True
        Me.llWebsite.Text = "http://www.mapsoftware.example"
        '
        'GroupBox1
        '
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 240)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 3)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'txtUserName
        '
        Me.txtUserName.AutoSize = False
        Me.txtUserName.Location = New System.Drawing.Point(104, 8)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(280, 24)
        Me.txtUserName.TabIndex = 0
        Me.txtUserName.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 24)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "User name"
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.AutoSize = False
        Me.txtSerialNumber.Location = New System.Drawing.Point(104, 40)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.ReadOnly = True
        Me.txtSerialNumber.Size = New System.Drawing.Size(280, 24)
        Me.txtSerialNumber.TabIndex = 1
        Me.txtSerialNumber.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 24)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Serial number"
        '
        'btnRequestUnlock
        '
        Me.btnRequestUnlock.BackColor = System.Drawing.SystemColors.Control
        Me.btnRequestUnlock.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRequestUnlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRequestUnlock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRequestUnlock.Location = New System.Drawing.Point(104, 112)
        Me.btnRequestUnlock.Name = "btnRequestUnlock"
        Me.btnRequestUnlock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRequestUnlock.Size = New System.Drawing.Size(144, 24)
        Me.btnRequestUnlock.TabIndex = 3
        Me.btnRequestUnlock.Text = "Request Unlock Code"
        '
        'lblUnlockCode
        '
        Me.lblUnlockCode.Location = New System.Drawing.Point(8, 75)
        Me.lblUnlockCode.Name = "lblUnlockCode"
        Me.lblUnlockCode.Size = New System.Drawing.Size(88, 24)
        Me.lblUnlockCode.TabIndex = 26
        Me.lblUnlockCode.Text = "Unlock code"
        '
        'txtUnlockCode
        '
        Me.txtUnlockCode.AutoSize = False
        Me.txtUnlockCode.Location = New System.Drawing.Point(104, 72)
        Me.txtUnlockCode.Name = "txtUnlockCode"
        Me.txtUnlockCode.Size = New System.Drawing.Size(280, 24)
        Me.txtUnlockCode.TabIndex = 2
        Me.txtUnlockCode.Text = ""
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(248, 248)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(144, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Continue Unregistered"
        '
        'pnlRegister
        '
        Me.pnlRegister.Controls.Add(Me.Label1)
        Me.pnlRegister.Controls.Add(Me.btnRequestUnlock)
        Me.pnlRegister.Controls.Add(Me.lblUnlockCode)
        Me.pnlRegister.Controls.Add(Me.txtUnlockCode)
        Me.pnlRegister.Controls.Add(Me.txtUserName)
        Me.pnlRegister.Controls.Add(Me.Label3)
        Me.pnlRegister.Controls.Add(Me.txtSerialNumber)
        Me.pnlRegister.Controls.Add(Me.btnUnlock)
        Me.pnlRegister.Location = New System.Drawing.Point(8, 80)
        Me.pnlRegister.Name = "pnlRegister"
        Me.pnlRegister.Size = New System.Drawing.Size(392, 152)
        Me.pnlRegister.TabIndex = 0
        '
        'pnlIntro
        '
        Me.pnlIntro.Controls.Add(Me.btnRegister)
        Me.pnlIntro.Controls.Add(Me.lblIntro)
        Me.pnlIntro.Location = New System.Drawing.Point(8, 80)
        Me.pnlIntro.Name = "pnlIntro"
        Me.pnlIntro.Size = New System.Drawing.Size(392, 144)
        Me.pnlIntro.TabIndex = 18
        '
        'btnRegister
        '
        Me.btnRegister.BackColor = System.Drawing.SystemColors.Control
        Me.btnRegister.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRegister.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegister.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRegister.Location = New System.Drawing.Point(304, 112)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnRegister.Size = New System.Drawing.Size(80, 24)
        Me.btnRegister.TabIndex = 5
        Me.btnRegister.Text = "Register"
        '
        'lblIntro
        '
        Me.lblIntro.Location = New System.Drawing.Point(8, 8)
        Me.lblIntro.Name = "lblIntro"
        Me.lblIntro.Size = New System.Drawing.Size(368, 88)
        Me.lblIntro.TabIndex = 1
        Me.lblIntro.Text = "Introduction"
        '
        'frmRegister
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(402, 280)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlIntro)
        Me.Controls.Add(Me.pnlRegister)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.llWebsite)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.lblName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmRegister"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZalbeTra Registration"
        Me.pnlRegister.ResumeLayout(False)
        Me.pnlIntro.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
