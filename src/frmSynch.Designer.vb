Partial Class frmSynch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLongitude As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtAltitude As System.Windows.Forms.TextBox
    Friend WithEvents txtLatitude As System.Windows.Forms.TextBox
    Friend WithEvents optCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents pnlLocation As System.Windows.Forms.Panel
    Friend WithEvents optNew As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblAzimuth As System.Windows.Forms.Label
    Friend WithEvents txtAzimuth As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSynch))
        Me.btnOK = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optNew = New System.Windows.Forms.RadioButton
        Me.pnlLocation = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtLongitude = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtAltitude = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtLatitude = New System.Windows.Forms.TextBox
        Me.optCurrent = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblAzimuth = New System.Windows.Forms.Label
        Me.txtAzimuth = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.pnlLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(144, 248)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optNew)
        Me.GroupBox1.Controls.Add(Me.pnlLocation)
        Me.GroupBox1.Controls.Add(Me.optCurrent)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(304, 232)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Location"
        '
        'optNew
        '
        Me.optNew.Location = New System.Drawing.Point(16, 52)
        Me.optNew.Name = "optNew"
        Me.optNew.Size = New System.Drawing.Size(280, 24)
        Me.optNew.TabIndex = 1
        Me.optNew.Text = "Set new location for Google Earth and EarthPaint"
        '
        'pnlLocation
        '
        Me.pnlLocation.Controls.Add(Me.Label7)
        Me.pnlLocation.Controls.Add(Me.txtAzimuth)
        Me.pnlLocation.Controls.Add(Me.lblAzimuth)
        Me.pnlLocation.Controls.Add(Me.Label4)
        Me.pnlLocation.Controls.Add(Me.Label2)
        Me.pnlLocation.Controls.Add(Me.txtLongitude)
        Me.pnlLocation.Controls.Add(Me.Label1)
        Me.pnlLocation.Controls.Add(Me.Label5)
        Me.pnlLocation.Controls.Add(Me.txtAltitude)
        Me.pnlLocation.Controls.Add(Me.Label6)
        Me.pnlLocation.Controls.Add(Me.Label3)
        Me.pnlLocation.Controls.Add(Me.txtLatitude)
        Me.pnlLocation.Location = New System.Drawing.Point(8, 88)
        Me.pnlLocation.Name = "pnlLocation"
        Me.pnlLocation.Size = New System.Drawing.Size(288, 136)
        Me.pnlLocation.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 24)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Latitude"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(200, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 24)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "degrees"
        '
        'txtLongitude
        '
        Me.txtLongitude.AutoSize = False
        Me.txtLongitude.Location = New System.Drawing.Point(104, 8)
        Me.txtLongitude.Name = "txtLongitude"
        Me.txtLongitude.Size = New System.Drawing.Size(88, 24)
        Me.txtLongitude.TabIndex = 0
        Me.txtLongitude.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Longitude"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(200, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 24)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "meters"
        '
        'txtAltitude
        '
        Me.txtAltitude.AutoSize = False
        Me.txtAltitude.Location = New System.Drawing.Point(104, 72)
        Me.txtAltitude.Name = "txtAltitude"
        Me.txtAltitude.Size = New System.Drawing.Size(88, 24)
        Me.txtAltitude.TabIndex = 2
        Me.txtAltitude.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 75)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 24)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Altitude"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(200, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 24)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "degrees"
        '
        'txtLatitude
        '
        Me.txtLatitude.AutoSize = False
        Me.txtLatitude.Location = New System.Drawing.Point(104, 40)
        Me.txtLatitude.Name = "txtLatitude"
        Me.txtLatitude.Size = New System.Drawing.Size(88, 24)
        Me.txtLatitude.TabIndex = 1
        Me.txtLatitude.Text = ""
        '
        'optCurrent
        '
        Me.optCurrent.Location = New System.Drawing.Point(16, 24)
        Me.optCurrent.Name = "optCurrent"
        Me.optCurrent.Size = New System.Drawing.Size(280, 24)
        Me.optCurrent.TabIndex = 0
        Me.optCurrent.Text = "Use current location in Google Earth"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(232, 248)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(200, 107)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 24)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "degrees"
        '
        'lblAzimuth
        '
        Me.lblAzimuth.Location = New System.Drawing.Point(8, 107)
        Me.lblAzimuth.Name = "lblAzimuth"
        Me.lblAzimuth.Size = New System.Drawing.Size(88, 24)
        Me.lblAzimuth.TabIndex = 10
        Me.lblAzimuth.Text = "Rotation"
        '
        'txtAzimuth
        '
        Me.txtAzimuth.AutoSize = False
        Me.txtAzimuth.Location = New System.Drawing.Point(104, 104)
        Me.txtAzimuth.Name = "txtAzimuth"
        Me.txtAzimuth.Size = New System.Drawing.Size(88, 24)
        Me.txtAzimuth.TabIndex = 3
        Me.txtAzimuth.Text = ""
        '
        'frmSynch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(322, 280)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSynch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Synchronize View"
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlLocation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
