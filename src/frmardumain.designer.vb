<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmardumain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmardumain))
        Me.grpcon = New System.Windows.Forms.GroupBox
        Me.chktoggledtr = New System.Windows.Forms.CheckBox
        Me.lblbps = New System.Windows.Forms.Label
        Me.cbobaud = New System.Windows.Forms.ComboBox
        Me.cboports = New System.Windows.Forms.ComboBox
        Me.bttnsave = New System.Windows.Forms.Button
        Me.lblbaudrate = New System.Windows.Forms.Label
        Me.lblports = New System.Windows.Forms.Label
        Me.grpfile = New System.Windows.Forms.GroupBox
        Me.lblbrdname = New System.Windows.Forms.Label
        Me.cboboardname = New System.Windows.Forms.ComboBox
        Me.bttnupload = New System.Windows.Forms.Button
        Me.bttnbrowse = New System.Windows.Forms.Button
        Me.txtfilename = New System.Windows.Forms.TextBox
        Me.lblfileselect = New System.Windows.Forms.Label
        Me.txtoutput = New System.Windows.Forms.TextBox
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.sp = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrports = New System.Windows.Forms.Timer(Me.components)
        Me.grpcon.SuspendLayout()
        Me.grpfile.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpcon
        '
        Me.grpcon.Controls.Add(Me.chktoggledtr)
        Me.grpcon.Controls.Add(Me.lblbps)
        Me.grpcon.Controls.Add(Me.cbobaud)
        Me.grpcon.Controls.Add(Me.cboports)
        Me.grpcon.Controls.Add(Me.bttnsave)
        Me.grpcon.Controls.Add(Me.lblbaudrate)
        Me.grpcon.Controls.Add(Me.lblports)
        Me.grpcon.Location = New System.Drawing.Point(6, 6)
        Me.grpcon.Name = "grpcon"
        Me.grpcon.Size = New System.Drawing.Size(213, 169)
        Me.grpcon.TabIndex = 0
        Me.grpcon.TabStop = False
        Me.grpcon.Text = "Connection Settings"
        '
        'chktoggledtr
        '
        Me.chktoggledtr.AutoSize = True
        Me.chktoggledtr.Location = New System.Drawing.Point(32, 112)
        Me.chktoggledtr.Name = "chktoggledtr"
        Me.chktoggledtr.Size = New System.Drawing.Size(128, 17)
        Me.chktoggledtr.TabIndex = 5
        Me.chktoggledtr.Text = "Toggle DTR to Reset"
        Me.chktoggledtr.UseVisualStyleBackColor = True
        '
        'lblbps
        '
        Me.lblbps.AutoSize = True
        Me.lblbps.Location = New System.Drawing.Point(171, 59)
        Me.lblbps.Name = "lblbps"
        Me.lblbps.Size = New System.Drawing.Size(24, 13)
        Me.lblbps.TabIndex = 4
        Me.lblbps.Text = "bps"
        '
        'cbobaud
        '
        Me.cbobaud.FormattingEnabled = True
        Me.cbobaud.Items.AddRange(New Object() {"110", "300", "600", "1200", "2400", "4800", "9600", "14400", "19200", "38400", "56000", "57600", "115200", "128000", "256000"})
        Me.cbobaud.Location = New System.Drawing.Point(75, 56)
        Me.cbobaud.Name = "cbobaud"
        Me.cbobaud.Size = New System.Drawing.Size(90, 21)
        Me.cbobaud.TabIndex = 3
        '
        'cboports
        '
        Me.cboports.FormattingEnabled = True
        Me.cboports.Location = New System.Drawing.Point(76, 25)
        Me.cboports.Name = "cboports"
        Me.cboports.Size = New System.Drawing.Size(89, 21)
        Me.cboports.TabIndex = 2
        '
        'bttnsave
        '
        Me.bttnsave.Location = New System.Drawing.Point(32, 135)
        Me.bttnsave.Name = "bttnsave"
        Me.bttnsave.Size = New System.Drawing.Size(133, 23)
        Me.bttnsave.TabIndex = 1
        Me.bttnsave.Text = "Save Settings:"
        Me.bttnsave.UseVisualStyleBackColor = True
        '
        'lblbaudrate
        '
        Me.lblbaudrate.AutoSize = True
        Me.lblbaudrate.Location = New System.Drawing.Point(14, 59)
        Me.lblbaudrate.Name = "lblbaudrate"
        Me.lblbaudrate.Size = New System.Drawing.Size(53, 13)
        Me.lblbaudrate.TabIndex = 1
        Me.lblbaudrate.Text = "Baudrate:"
        '
        'lblports
        '
        Me.lblports.AutoSize = True
        Me.lblports.Location = New System.Drawing.Point(14, 28)
        Me.lblports.Name = "lblports"
        Me.lblports.Size = New System.Drawing.Size(29, 13)
        Me.lblports.TabIndex = 0
        Me.lblports.Text = "Port:"
        '
        'grpfile
        '
        Me.grpfile.Controls.Add(Me.lblbrdname)
        Me.grpfile.Controls.Add(Me.cboboardname)
        Me.grpfile.Controls.Add(Me.bttnupload)
        Me.grpfile.Controls.Add(Me.bttnbrowse)
        Me.grpfile.Controls.Add(Me.txtfilename)
        Me.grpfile.Controls.Add(Me.lblfileselect)
        Me.grpfile.Location = New System.Drawing.Point(226, 6)
        Me.grpfile.Name = "grpfile"
        Me.grpfile.Size = New System.Drawing.Size(255, 180)
        Me.grpfile.TabIndex = 1
        Me.grpfile.TabStop = False
        Me.grpfile.Text = "File to load:"
        '
        'lblbrdname
        '
        Me.lblbrdname.AutoSize = True
        Me.lblbrdname.Location = New System.Drawing.Point(18, 64)
        Me.lblbrdname.Name = "lblbrdname"
        Me.lblbrdname.Size = New System.Drawing.Size(69, 13)
        Me.lblbrdname.TabIndex = 5
        Me.lblbrdname.Text = "Board Name:"
        '
        'cboboardname
        '
        Me.cboboardname.FormattingEnabled = True
        Me.cboboardname.Location = New System.Drawing.Point(21, 85)
        Me.cboboardname.Name = "cboboardname"
        Me.cboboardname.Size = New System.Drawing.Size(184, 21)
        Me.cboboardname.TabIndex = 4
        '
        'bttnupload
        '
        Me.bttnupload.Location = New System.Drawing.Point(45, 112)
        Me.bttnupload.Name = "bttnupload"
        Me.bttnupload.Size = New System.Drawing.Size(160, 58)
        Me.bttnupload.TabIndex = 3
        Me.bttnupload.Text = "Upload to arduino"
        Me.bttnupload.UseVisualStyleBackColor = True
        '
        'bttnbrowse
        '
        Me.bttnbrowse.Location = New System.Drawing.Point(211, 41)
        Me.bttnbrowse.Name = "bttnbrowse"
        Me.bttnbrowse.Size = New System.Drawing.Size(32, 23)
        Me.bttnbrowse.TabIndex = 2
        Me.bttnbrowse.Text = "..."
        Me.bttnbrowse.UseVisualStyleBackColor = True
        '
        'txtfilename
        '
        Me.txtfilename.Location = New System.Drawing.Point(21, 41)
        Me.txtfilename.Name = "txtfilename"
        Me.txtfilename.Size = New System.Drawing.Size(184, 20)
        Me.txtfilename.TabIndex = 1
        '
        'lblfileselect
        '
        Me.lblfileselect.AutoSize = True
        Me.lblfileselect.Location = New System.Drawing.Point(18, 25)
        Me.lblfileselect.Name = "lblfileselect"
        Me.lblfileselect.Size = New System.Drawing.Size(56, 13)
        Me.lblfileselect.TabIndex = 0
        Me.lblfileselect.Text = "Select file:"
        '
        'txtoutput
        '
        Me.txtoutput.BackColor = System.Drawing.Color.Black
        Me.txtoutput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtoutput.ForeColor = System.Drawing.Color.Green
        Me.txtoutput.Location = New System.Drawing.Point(7, 192)
        Me.txtoutput.Multiline = True
        Me.txtoutput.Name = "txtoutput"
        Me.txtoutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtoutput.Size = New System.Drawing.Size(474, 269)
        Me.txtoutput.TabIndex = 2
        '
        'ofd
        '
        '
        'tmrports
        '
        Me.tmrports.Enabled = True
        Me.tmrports.Interval = 2000
        '
        'frmardumain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(491, 463)
        Me.Controls.Add(Me.txtoutput)
        Me.Controls.Add(Me.grpfile)
        Me.Controls.Add(Me.grpcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmardumain"
        Me.Text = "ArduHexLoader"
        Me.grpcon.ResumeLayout(False)
        Me.grpcon.PerformLayout()
        Me.grpfile.ResumeLayout(False)
        Me.grpfile.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpcon As System.Windows.Forms.GroupBox
    Friend WithEvents lblbps As System.Windows.Forms.Label
    Friend WithEvents cbobaud As System.Windows.Forms.ComboBox
    Friend WithEvents cboports As System.Windows.Forms.ComboBox
    Friend WithEvents bttnsave As System.Windows.Forms.Button
    Friend WithEvents lblbaudrate As System.Windows.Forms.Label
    Friend WithEvents lblports As System.Windows.Forms.Label
    Friend WithEvents grpfile As System.Windows.Forms.GroupBox
    Friend WithEvents chktoggledtr As System.Windows.Forms.CheckBox
    Friend WithEvents bttnbrowse As System.Windows.Forms.Button
    Friend WithEvents txtfilename As System.Windows.Forms.TextBox
    Friend WithEvents lblfileselect As System.Windows.Forms.Label
    Friend WithEvents bttnupload As System.Windows.Forms.Button
    Friend WithEvents txtoutput As System.Windows.Forms.TextBox
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sp As System.IO.Ports.SerialPort
    Friend WithEvents lblbrdname As System.Windows.Forms.Label
    Friend WithEvents cboboardname As System.Windows.Forms.ComboBox
    Friend WithEvents tmrports As System.Windows.Forms.Timer

End Class
