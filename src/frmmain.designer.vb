<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmmain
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
        Me.usbjack = New System.Windows.Forms.PictureBox
        Me.usbcable = New System.Windows.Forms.PictureBox
        Me.usbcableext = New System.Windows.Forms.PictureBox
        Me.redled = New System.Windows.Forms.Label
        Me.lblchip = New System.Windows.Forms.Label
        Me.lblavrchip = New System.Windows.Forms.Label
        Me.grpfile = New System.Windows.Forms.GroupBox
        Me.txtfilename = New System.Windows.Forms.TextBox
        Me.cmdbrowse = New System.Windows.Forms.Button
        Me.rdowrvflash = New System.Windows.Forms.RadioButton
        Me.rdowrveeprom = New System.Windows.Forms.RadioButton
        Me.chksck = New System.Windows.Forms.CheckBox
        Me.cmdwrite = New System.Windows.Forms.Button
        Me.cmdread = New System.Windows.Forms.Button
        Me.cmdverify = New System.Windows.Forms.Button
        Me.cmderasechip = New System.Windows.Forms.Button
        Me.programpic = New System.Windows.Forms.PictureBox
        Me.delimage = New System.Windows.Forms.PictureBox
        Me.deleteroute = New System.Windows.Forms.PictureBox
        Me.delpipe = New System.Windows.Forms.PictureBox
        Me.grpfuse = New System.Windows.Forms.GroupBox
        Me.lblpredef = New System.Windows.Forms.Label
        Me.cbopredef = New System.Windows.Forms.ComboBox
        Me.lblefuse = New System.Windows.Forms.Label
        Me.txtefuse = New System.Windows.Forms.TextBox
        Me.lblhfuse = New System.Windows.Forms.Label
        Me.txthfuse = New System.Windows.Forms.TextBox
        Me.lbllfuse = New System.Windows.Forms.Label
        Me.txtlfuse = New System.Windows.Forms.TextBox
        Me.cmdreadfuse = New System.Windows.Forms.Button
        Me.cmdwritefuse = New System.Windows.Forms.Button
        Me.cmdcalibrationndlock = New System.Windows.Forms.Button
        Me.cmdfuseeditor = New System.Windows.Forms.Button
        Me.cmdarduino = New System.Windows.Forms.Button
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.tmrdetect = New System.Windows.Forms.Timer(Me.components)
        CType(Me.usbjack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.usbcable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.usbcableext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.programpic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.delimage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.deleteroute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.delpipe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpfile.SuspendLayout()
        Me.grpfuse.SuspendLayout()
        Me.SuspendLayout()
        '
        'usbjack
        '
        Me.usbjack.BackColor = System.Drawing.Color.DimGray
        Me.usbjack.Location = New System.Drawing.Point(12, 12)
        Me.usbjack.Name = "usbjack"
        Me.usbjack.Size = New System.Drawing.Size(24, 20)
        Me.usbjack.TabStop = False
        '
        'usbcable
        '
        Me.usbcable.BackColor = System.Drawing.Color.Black
        Me.usbcable.Location = New System.Drawing.Point(36, 19)
        Me.usbcable.Name = "usbcable"
        Me.usbcable.Size = New System.Drawing.Size(60, 6)
        Me.usbcable.TabStop = False
        '
        'usbcableext
        '
        Me.usbcableext.BackColor = System.Drawing.Color.DimGray
        Me.usbcableext.Location = New System.Drawing.Point(96, 15)
        Me.usbcableext.Name = "usbcableext"
        Me.usbcableext.Size = New System.Drawing.Size(16, 14)
        Me.usbcableext.TabStop = False
        '
        'redled
        '
        Me.redled.BackColor = System.Drawing.Color.LightGray
        Me.redled.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.redled.Location = New System.Drawing.Point(124, 16)
        Me.redled.Name = "redled"
        Me.redled.Size = New System.Drawing.Size(12, 12)
        Me.redled.TabIndex = 0
        '
        'lblchip
        '
        Me.lblchip.AutoSize = True
        Me.lblchip.Location = New System.Drawing.Point(150, 16)
        Me.lblchip.Name = "lblchip"
        Me.lblchip.Size = New System.Drawing.Size(52, 13)
        Me.lblchip.TabIndex = 1
        Me.lblchip.Text = "AVR Chip:"
        '
        'lblavrchip
        '
        Me.lblavrchip.AutoSize = True
        Me.lblavrchip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblavrchip.Location = New System.Drawing.Point(208, 16)
        Me.lblavrchip.Name = "lblavrchip"
        Me.lblavrchip.Size = New System.Drawing.Size(0, 13)
        Me.lblavrchip.TabIndex = 2
        '
        'grpfile
        '
        Me.grpfile.Controls.Add(Me.txtfilename)
        Me.grpfile.Controls.Add(Me.cmdbrowse)
        Me.grpfile.Controls.Add(Me.rdowrvflash)
        Me.grpfile.Controls.Add(Me.rdowrveeprom)
        Me.grpfile.Controls.Add(Me.chksck)
        Me.grpfile.Controls.Add(Me.cmdwrite)
        Me.grpfile.Controls.Add(Me.cmdread)
        Me.grpfile.Controls.Add(Me.cmdverify)
        Me.grpfile.Controls.Add(Me.cmderasechip)
        Me.grpfile.Controls.Add(Me.programpic)
        Me.grpfile.Controls.Add(Me.delimage)
        Me.grpfile.Controls.Add(Me.deleteroute)
        Me.grpfile.Controls.Add(Me.delpipe)
        Me.grpfile.Location = New System.Drawing.Point(12, 42)
        Me.grpfile.Name = "grpfile"
        Me.grpfile.Size = New System.Drawing.Size(446, 138)
        Me.grpfile.TabIndex = 3
        Me.grpfile.TabStop = False
        Me.grpfile.Text = "Flash / EEPROM"
        '
        'txtfilename
        '
        Me.txtfilename.Location = New System.Drawing.Point(10, 20)
        Me.txtfilename.Name = "txtfilename"
        Me.txtfilename.Size = New System.Drawing.Size(380, 20)
        Me.txtfilename.TabIndex = 0
        '
        'cmdbrowse
        '
        Me.cmdbrowse.Location = New System.Drawing.Point(396, 18)
        Me.cmdbrowse.Name = "cmdbrowse"
        Me.cmdbrowse.Size = New System.Drawing.Size(40, 23)
        Me.cmdbrowse.TabIndex = 1
        Me.cmdbrowse.Text = "..."
        Me.cmdbrowse.UseVisualStyleBackColor = True
        '
        'rdowrvflash
        '
        Me.rdowrvflash.AutoSize = True
        Me.rdowrvflash.Checked = True
        Me.rdowrvflash.Location = New System.Drawing.Point(10, 50)
        Me.rdowrvflash.Name = "rdowrvflash"
        Me.rdowrvflash.Size = New System.Drawing.Size(50, 17)
        Me.rdowrvflash.TabIndex = 2
        Me.rdowrvflash.Text = "Flash"
        Me.rdowrvflash.UseVisualStyleBackColor = True
        '
        'rdowrveeprom
        '
        Me.rdowrveeprom.AutoSize = True
        Me.rdowrveeprom.Location = New System.Drawing.Point(80, 50)
        Me.rdowrveeprom.Name = "rdowrveeprom"
        Me.rdowrveeprom.Size = New System.Drawing.Size(66, 17)
        Me.rdowrveeprom.TabIndex = 3
        Me.rdowrveeprom.Text = "EEPROM"
        Me.rdowrveeprom.UseVisualStyleBackColor = True
        '
        'chksck
        '
        Me.chksck.AutoSize = True
        Me.chksck.Location = New System.Drawing.Point(180, 50)
        Me.chksck.Name = "chksck"
        Me.chksck.Size = New System.Drawing.Size(110, 17)
        Me.chksck.TabIndex = 4
        Me.chksck.Text = "Slow SCK (-B 32)"
        Me.chksck.UseVisualStyleBackColor = True
        '
        'cmdwrite
        '
        Me.cmdwrite.Location = New System.Drawing.Point(10, 78)
        Me.cmdwrite.Name = "cmdwrite"
        Me.cmdwrite.Size = New System.Drawing.Size(80, 23)
        Me.cmdwrite.TabIndex = 5
        Me.cmdwrite.Text = "Write"
        Me.cmdwrite.UseVisualStyleBackColor = True
        '
        'cmdread
        '
        Me.cmdread.Location = New System.Drawing.Point(96, 78)
        Me.cmdread.Name = "cmdread"
        Me.cmdread.Size = New System.Drawing.Size(80, 23)
        Me.cmdread.TabIndex = 6
        Me.cmdread.Text = "Read"
        Me.cmdread.UseVisualStyleBackColor = True
        '
        'cmdverify
        '
        Me.cmdverify.Location = New System.Drawing.Point(182, 78)
        Me.cmdverify.Name = "cmdverify"
        Me.cmdverify.Size = New System.Drawing.Size(80, 23)
        Me.cmdverify.TabIndex = 7
        Me.cmdverify.Text = "Verify"
        Me.cmdverify.UseVisualStyleBackColor = True
        '
        'cmderasechip
        '
        Me.cmderasechip.Location = New System.Drawing.Point(268, 78)
        Me.cmderasechip.Name = "cmderasechip"
        Me.cmderasechip.Size = New System.Drawing.Size(90, 23)
        Me.cmderasechip.TabIndex = 8
        Me.cmderasechip.Text = "Erase Chip"
        Me.cmderasechip.UseVisualStyleBackColor = True
        '
        'programpic
        '
        Me.programpic.BackColor = System.Drawing.Color.LimeGreen
        Me.programpic.Location = New System.Drawing.Point(10, 112)
        Me.programpic.Name = "programpic"
        Me.programpic.Size = New System.Drawing.Size(166, 12)
        Me.programpic.TabStop = False
        '
        'delimage
        '
        Me.delimage.BackColor = System.Drawing.Color.Red
        Me.delimage.Location = New System.Drawing.Point(268, 110)
        Me.delimage.Name = "delimage"
        Me.delimage.Size = New System.Drawing.Size(16, 16)
        Me.delimage.TabStop = False
        '
        'deleteroute
        '
        Me.deleteroute.BackColor = System.Drawing.Color.Red
        Me.deleteroute.Location = New System.Drawing.Point(284, 116)
        Me.deleteroute.Name = "deleteroute"
        Me.deleteroute.Size = New System.Drawing.Size(58, 4)
        Me.deleteroute.TabStop = False
        '
        'delpipe
        '
        Me.delpipe.BackColor = System.Drawing.Color.Red
        Me.delpipe.Location = New System.Drawing.Point(342, 110)
        Me.delpipe.Name = "delpipe"
        Me.delpipe.Size = New System.Drawing.Size(16, 16)
        Me.delpipe.TabStop = False
        '
        'grpfuse
        '
        Me.grpfuse.Controls.Add(Me.lblpredef)
        Me.grpfuse.Controls.Add(Me.cbopredef)
        Me.grpfuse.Controls.Add(Me.lblefuse)
        Me.grpfuse.Controls.Add(Me.txtefuse)
        Me.grpfuse.Controls.Add(Me.lblhfuse)
        Me.grpfuse.Controls.Add(Me.txthfuse)
        Me.grpfuse.Controls.Add(Me.lbllfuse)
        Me.grpfuse.Controls.Add(Me.txtlfuse)
        Me.grpfuse.Controls.Add(Me.cmdreadfuse)
        Me.grpfuse.Controls.Add(Me.cmdwritefuse)
        Me.grpfuse.Controls.Add(Me.cmdcalibrationndlock)
        Me.grpfuse.Location = New System.Drawing.Point(12, 186)
        Me.grpfuse.Name = "grpfuse"
        Me.grpfuse.Size = New System.Drawing.Size(446, 110)
        Me.grpfuse.TabIndex = 4
        Me.grpfuse.TabStop = False
        Me.grpfuse.Text = "Fuses"
        '
        'lblpredef
        '
        Me.lblpredef.AutoSize = True
        Me.lblpredef.Location = New System.Drawing.Point(10, 22)
        Me.lblpredef.Name = "lblpredef"
        Me.lblpredef.Size = New System.Drawing.Size(50, 13)
        Me.lblpredef.TabIndex = 0
        Me.lblpredef.Text = "Shortcut:"
        '
        'cbopredef
        '
        Me.cbopredef.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbopredef.FormattingEnabled = True
        Me.cbopredef.Location = New System.Drawing.Point(70, 19)
        Me.cbopredef.Name = "cbopredef"
        Me.cbopredef.Size = New System.Drawing.Size(230, 21)
        Me.cbopredef.TabIndex = 1
        '
        'lblefuse
        '
        Me.lblefuse.AutoSize = True
        Me.lblefuse.Location = New System.Drawing.Point(10, 52)
        Me.lblefuse.Name = "lblefuse"
        Me.lblefuse.Size = New System.Drawing.Size(36, 13)
        Me.lblefuse.TabIndex = 2
        Me.lblefuse.Text = "efuse:"
        '
        'txtefuse
        '
        Me.txtefuse.Location = New System.Drawing.Point(50, 49)
        Me.txtefuse.Name = "txtefuse"
        Me.txtefuse.Size = New System.Drawing.Size(50, 20)
        Me.txtefuse.TabIndex = 3
        '
        'lblhfuse
        '
        Me.lblhfuse.AutoSize = True
        Me.lblhfuse.Location = New System.Drawing.Point(110, 52)
        Me.lblhfuse.Name = "lblhfuse"
        Me.lblhfuse.Size = New System.Drawing.Size(36, 13)
        Me.lblhfuse.TabIndex = 4
        Me.lblhfuse.Text = "hfuse:"
        '
        'txthfuse
        '
        Me.txthfuse.Location = New System.Drawing.Point(150, 49)
        Me.txthfuse.Name = "txthfuse"
        Me.txthfuse.Size = New System.Drawing.Size(50, 20)
        Me.txthfuse.TabIndex = 5
        '
        'lbllfuse
        '
        Me.lbllfuse.AutoSize = True
        Me.lbllfuse.Location = New System.Drawing.Point(210, 52)
        Me.lbllfuse.Name = "lbllfuse"
        Me.lbllfuse.Size = New System.Drawing.Size(32, 13)
        Me.lbllfuse.TabIndex = 6
        Me.lbllfuse.Text = "lfuse:"
        '
        'txtlfuse
        '
        Me.txtlfuse.Location = New System.Drawing.Point(250, 49)
        Me.txtlfuse.Name = "txtlfuse"
        Me.txtlfuse.Size = New System.Drawing.Size(50, 20)
        Me.txtlfuse.TabIndex = 7
        '
        'cmdreadfuse
        '
        Me.cmdreadfuse.Location = New System.Drawing.Point(10, 78)
        Me.cmdreadfuse.Name = "cmdreadfuse"
        Me.cmdreadfuse.Size = New System.Drawing.Size(100, 23)
        Me.cmdreadfuse.TabIndex = 8
        Me.cmdreadfuse.Text = "Read Fuses"
        Me.cmdreadfuse.UseVisualStyleBackColor = True
        '
        'cmdwritefuse
        '
        Me.cmdwritefuse.Location = New System.Drawing.Point(116, 78)
        Me.cmdwritefuse.Name = "cmdwritefuse"
        Me.cmdwritefuse.Size = New System.Drawing.Size(100, 23)
        Me.cmdwritefuse.TabIndex = 9
        Me.cmdwritefuse.Text = "Write Fuses"
        Me.cmdwritefuse.UseVisualStyleBackColor = True
        '
        'cmdcalibrationndlock
        '
        Me.cmdcalibrationndlock.Location = New System.Drawing.Point(222, 78)
        Me.cmdcalibrationndlock.Name = "cmdcalibrationndlock"
        Me.cmdcalibrationndlock.Size = New System.Drawing.Size(136, 23)
        Me.cmdcalibrationndlock.TabIndex = 10
        Me.cmdcalibrationndlock.Text = "Calibration && Lock"
        Me.cmdcalibrationndlock.UseVisualStyleBackColor = True
        '
        'cmdfuseeditor
        '
        Me.cmdfuseeditor.Location = New System.Drawing.Point(12, 304)
        Me.cmdfuseeditor.Name = "cmdfuseeditor"
        Me.cmdfuseeditor.Size = New System.Drawing.Size(160, 23)
        Me.cmdfuseeditor.TabIndex = 5
        Me.cmdfuseeditor.Text = "Advanced Fuse Editor..."
        Me.cmdfuseeditor.UseVisualStyleBackColor = True
        '
        'cmdarduino
        '
        Me.cmdarduino.Location = New System.Drawing.Point(178, 304)
        Me.cmdarduino.Name = "cmdarduino"
        Me.cmdarduino.Size = New System.Drawing.Size(140, 23)
        Me.cmdarduino.TabIndex = 6
        Me.cmdarduino.Text = "ArduHexLoader..."
        Me.cmdarduino.UseVisualStyleBackColor = True
        '
        'tmrdetect
        '
        Me.tmrdetect.Enabled = True
        Me.tmrdetect.Interval = 2000
        '
        'frmmain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 336)
        Me.Controls.Add(Me.cmdarduino)
        Me.Controls.Add(Me.cmdfuseeditor)
        Me.Controls.Add(Me.grpfuse)
        Me.Controls.Add(Me.grpfile)
        Me.Controls.Add(Me.lblavrchip)
        Me.Controls.Add(Me.lblchip)
        Me.Controls.Add(Me.redled)
        Me.Controls.Add(Me.usbcableext)
        Me.Controls.Add(Me.usbcable)
        Me.Controls.Add(Me.usbjack)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmmain"
        Me.Text = "ElsaNix.net"
        CType(Me.usbjack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.usbcable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.usbcableext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.programpic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.delimage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.deleteroute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.delpipe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpfile.ResumeLayout(False)
        Me.grpfile.PerformLayout()
        Me.grpfuse.ResumeLayout(False)
        Me.grpfuse.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents usbjack As System.Windows.Forms.PictureBox
    Friend WithEvents usbcable As System.Windows.Forms.PictureBox
    Friend WithEvents usbcableext As System.Windows.Forms.PictureBox
    Friend WithEvents redled As System.Windows.Forms.Label
    Friend WithEvents lblchip As System.Windows.Forms.Label
    Friend WithEvents lblavrchip As System.Windows.Forms.Label
    Friend WithEvents grpfile As System.Windows.Forms.GroupBox
    Friend WithEvents txtfilename As System.Windows.Forms.TextBox
    Friend WithEvents cmdbrowse As System.Windows.Forms.Button
    Friend WithEvents rdowrvflash As System.Windows.Forms.RadioButton
    Friend WithEvents rdowrveeprom As System.Windows.Forms.RadioButton
    Friend WithEvents chksck As System.Windows.Forms.CheckBox
    Friend WithEvents cmdwrite As System.Windows.Forms.Button
    Friend WithEvents cmdread As System.Windows.Forms.Button
    Friend WithEvents cmdverify As System.Windows.Forms.Button
    Friend WithEvents cmderasechip As System.Windows.Forms.Button
    Friend WithEvents programpic As System.Windows.Forms.PictureBox
    Friend WithEvents delimage As System.Windows.Forms.PictureBox
    Friend WithEvents deleteroute As System.Windows.Forms.PictureBox
    Friend WithEvents delpipe As System.Windows.Forms.PictureBox
    Friend WithEvents grpfuse As System.Windows.Forms.GroupBox
    Friend WithEvents lblpredef As System.Windows.Forms.Label
    Friend WithEvents cbopredef As System.Windows.Forms.ComboBox
    Friend WithEvents lblefuse As System.Windows.Forms.Label
    Friend WithEvents txtefuse As System.Windows.Forms.TextBox
    Friend WithEvents lblhfuse As System.Windows.Forms.Label
    Friend WithEvents txthfuse As System.Windows.Forms.TextBox
    Friend WithEvents lbllfuse As System.Windows.Forms.Label
    Friend WithEvents txtlfuse As System.Windows.Forms.TextBox
    Friend WithEvents cmdreadfuse As System.Windows.Forms.Button
    Friend WithEvents cmdwritefuse As System.Windows.Forms.Button
    Friend WithEvents cmdcalibrationndlock As System.Windows.Forms.Button
    Friend WithEvents cmdfuseeditor As System.Windows.Forms.Button
    Friend WithEvents cmdarduino As System.Windows.Forms.Button
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tmrdetect As System.Windows.Forms.Timer

End Class
