<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmfuseeditor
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.fusegrid = New System.Windows.Forms.DataGridView
        Me.colfusename = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colchecked = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.coldesc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtlfuse = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txthfuse = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtefuse = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdok = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbochip = New System.Windows.Forms.ComboBox
        Me.cmdapply = New System.Windows.Forms.Button
        Me.tmrenable = New System.Windows.Forms.Timer(Me.components)
        Me.cmdfuseinfo = New System.Windows.Forms.Button
        Me.cmdrefresh = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdsave = New System.Windows.Forms.Button
        Me.txtpredefname = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.fusegrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.fusegrid)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(378, 451)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Fuse Bytes"
        '
        'fusegrid
        '
        Me.fusegrid.AllowUserToAddRows = False
        Me.fusegrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.fusegrid.ColumnHeadersVisible = False
        Me.fusegrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colfusename, Me.Column1, Me.colchecked, Me.coldesc})
        Me.fusegrid.Enabled = False
        Me.fusegrid.Location = New System.Drawing.Point(6, 19)
        Me.fusegrid.Name = "fusegrid"
        Me.fusegrid.RowHeadersVisible = False
        Me.fusegrid.Size = New System.Drawing.Size(366, 421)
        Me.fusegrid.TabIndex = 4
        Me.fusegrid.TabStop = False
        '
        'colfusename
        '
        Me.colfusename.HeaderText = "Column1"
        Me.colfusename.Name = "colfusename"
        '
        'Column1
        '
        Me.Column1.HeaderText = "colbitnumber"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'colchecked
        '
        Me.colchecked.HeaderText = "Column1"
        Me.colchecked.Name = "colchecked"
        '
        'coldesc
        '
        Me.coldesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.coldesc.HeaderText = "Column1"
        Me.coldesc.Name = "coldesc"
        Me.coldesc.ReadOnly = True
        Me.coldesc.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.coldesc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.coldesc.Width = 500
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtlfuse)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txthfuse)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtefuse)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(387, 36)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(255, 108)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Corresponding output"
        '
        'txtlfuse
        '
        Me.txtlfuse.Enabled = False
        Me.txtlfuse.Location = New System.Drawing.Point(50, 70)
        Me.txtlfuse.Name = "txtlfuse"
        Me.txtlfuse.Size = New System.Drawing.Size(100, 20)
        Me.txtlfuse.TabIndex = 10
        Me.txtlfuse.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "lfuse:"
        '
        'txthfuse
        '
        Me.txthfuse.Enabled = False
        Me.txthfuse.Location = New System.Drawing.Point(49, 44)
        Me.txthfuse.Name = "txthfuse"
        Me.txthfuse.Size = New System.Drawing.Size(100, 20)
        Me.txthfuse.TabIndex = 8
        Me.txthfuse.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "hfuse:"
        '
        'txtefuse
        '
        Me.txtefuse.Enabled = False
        Me.txtefuse.Location = New System.Drawing.Point(48, 16)
        Me.txtefuse.Name = "txtefuse"
        Me.txtefuse.Size = New System.Drawing.Size(100, 20)
        Me.txtefuse.TabIndex = 6
        Me.txtefuse.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "efuse:"
        '
        'cmdok
        '
        Me.cmdok.Enabled = False
        Me.cmdok.Location = New System.Drawing.Point(387, 273)
        Me.cmdok.Name = "cmdok"
        Me.cmdok.Size = New System.Drawing.Size(75, 23)
        Me.cmdok.TabIndex = 0
        Me.cmdok.TabStop = False
        Me.cmdok.Text = "Ok"
        Me.cmdok.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(144, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Chip Name:"
        '
        'cbochip
        '
        Me.cbochip.FormattingEnabled = True
        Me.cbochip.Location = New System.Drawing.Point(212, 6)
        Me.cbochip.Name = "cbochip"
        Me.cbochip.Size = New System.Drawing.Size(219, 21)
        Me.cbochip.TabIndex = 3
        '
        'cmdapply
        '
        Me.cmdapply.Enabled = False
        Me.cmdapply.Location = New System.Drawing.Point(386, 149)
        Me.cmdapply.Name = "cmdapply"
        Me.cmdapply.Size = New System.Drawing.Size(255, 23)
        Me.cmdapply.TabIndex = 4
        Me.cmdapply.TabStop = False
        Me.cmdapply.Text = "Apply written fuse byte(s) to the fuse checkboxes"
        Me.cmdapply.UseVisualStyleBackColor = True
        '
        'tmrenable
        '
        Me.tmrenable.Enabled = True
        '
        'cmdfuseinfo
        '
        Me.cmdfuseinfo.Enabled = False
        Me.cmdfuseinfo.Location = New System.Drawing.Point(478, 273)
        Me.cmdfuseinfo.Name = "cmdfuseinfo"
        Me.cmdfuseinfo.Size = New System.Drawing.Size(164, 23)
        Me.cmdfuseinfo.TabIndex = 5
        Me.cmdfuseinfo.Text = "Edit Fuse Information..."
        Me.cmdfuseinfo.UseVisualStyleBackColor = True
        '
        'cmdrefresh
        '
        Me.cmdrefresh.Location = New System.Drawing.Point(437, 6)
        Me.cmdrefresh.Name = "cmdrefresh"
        Me.cmdrefresh.Size = New System.Drawing.Size(124, 21)
        Me.cmdrefresh.TabIndex = 6
        Me.cmdrefresh.Text = "Refresh"
        Me.cmdrefresh.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdsave)
        Me.GroupBox3.Controls.Add(Me.txtpredefname)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(387, 187)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(254, 61)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Create Fuse Shortcut"
        '
        'cmdsave
        '
        Me.cmdsave.Location = New System.Drawing.Point(195, 33)
        Me.cmdsave.Name = "cmdsave"
        Me.cmdsave.Size = New System.Drawing.Size(53, 23)
        Me.cmdsave.TabIndex = 2
        Me.cmdsave.Text = "Save"
        Me.cmdsave.UseVisualStyleBackColor = True
        '
        'txtpredefname
        '
        Me.txtpredefname.Location = New System.Drawing.Point(11, 35)
        Me.txtpredefname.Name = "txtpredefname"
        Me.txtpredefname.Size = New System.Drawing.Size(178, 20)
        Me.txtpredefname.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(209, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Shortcut Name(NO COMMAS ALLOWED):"
        '
        'frmfuseeditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(654, 488)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cmdrefresh)
        Me.Controls.Add(Me.cmdfuseinfo)
        Me.Controls.Add(Me.cmdapply)
        Me.Controls.Add(Me.cbochip)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdok)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmfuseeditor"
        Me.Text = "Advanced Fuse Editor "
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.fusegrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdok As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbochip As System.Windows.Forms.ComboBox
    Friend WithEvents fusegrid As System.Windows.Forms.DataGridView
    Friend WithEvents txtlfuse As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txthfuse As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtefuse As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents colfusename As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colchecked As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents coldesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdapply As System.Windows.Forms.Button
    Friend WithEvents tmrenable As System.Windows.Forms.Timer
    Friend WithEvents cmdfuseinfo As System.Windows.Forms.Button
    Friend WithEvents cmdrefresh As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdsave As System.Windows.Forms.Button
    Friend WithEvents txtpredefname As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
