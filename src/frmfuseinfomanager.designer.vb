<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmfuseinfomanager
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
        Me.fuseeditorgrid = New System.Windows.Forms.DataGridView
        Me.cmdok = New System.Windows.Forms.Button
        Me.cmdcancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbochip = New System.Windows.Forms.ComboBox
        Me.colfusename = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colbitsrl = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colbitdescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colisreserved = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.coldefaultval = New System.Windows.Forms.DataGridViewCheckBoxColumn
        CType(Me.fuseeditorgrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fuseeditorgrid
        '
        Me.fuseeditorgrid.AllowUserToAddRows = False
        Me.fuseeditorgrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.fuseeditorgrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colfusename, Me.colbitsrl, Me.colbitdescription, Me.colisreserved, Me.coldefaultval})
        Me.fuseeditorgrid.Location = New System.Drawing.Point(1, 43)
        Me.fuseeditorgrid.MultiSelect = False
        Me.fuseeditorgrid.Name = "fuseeditorgrid"
        Me.fuseeditorgrid.RowHeadersVisible = False
        Me.fuseeditorgrid.Size = New System.Drawing.Size(624, 329)
        Me.fuseeditorgrid.TabIndex = 0
        '
        'cmdok
        '
        Me.cmdok.Location = New System.Drawing.Point(233, 378)
        Me.cmdok.Name = "cmdok"
        Me.cmdok.Size = New System.Drawing.Size(75, 23)
        Me.cmdok.TabIndex = 3
        Me.cmdok.Text = "Ok"
        Me.cmdok.UseVisualStyleBackColor = True
        '
        'cmdcancel
        '
        Me.cmdcancel.Location = New System.Drawing.Point(333, 378)
        Me.cmdcancel.Name = "cmdcancel"
        Me.cmdcancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdcancel.TabIndex = 4
        Me.cmdcancel.Text = "Cancel"
        Me.cmdcancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(220, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Name of Chip:"
        '
        'cbochip
        '
        Me.cbochip.FormattingEnabled = True
        Me.cbochip.Location = New System.Drawing.Point(294, 6)
        Me.cbochip.Name = "cbochip"
        Me.cbochip.Size = New System.Drawing.Size(121, 21)
        Me.cbochip.TabIndex = 6
        '
        'colfusename
        '
        Me.colfusename.HeaderText = "Fuse Name"
        Me.colfusename.Name = "colfusename"
        Me.colfusename.ReadOnly = True
        Me.colfusename.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colbitsrl
        '
        Me.colbitsrl.HeaderText = "Bits(MSB on top)"
        Me.colbitsrl.Name = "colbitsrl"
        Me.colbitsrl.ReadOnly = True
        Me.colbitsrl.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colbitdescription
        '
        Me.colbitdescription.HeaderText = "Bit Description"
        Me.colbitdescription.Name = "colbitdescription"
        Me.colbitdescription.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colisreserved
        '
        Me.colisreserved.HeaderText = "Reserved"
        Me.colisreserved.Name = "colisreserved"
        Me.colisreserved.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'coldefaultval
        '
        Me.coldefaultval.HeaderText = "Default Value(checked means programmed)"
        Me.coldefaultval.Name = "coldefaultval"
        Me.coldefaultval.Width = 220
        '
        'frmfuseinfomanager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 408)
        Me.Controls.Add(Me.cbochip)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdcancel)
        Me.Controls.Add(Me.cmdok)
        Me.Controls.Add(Me.fuseeditorgrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmfuseinfomanager"
        Me.Text = "Fuse Information Manager"
        CType(Me.fuseeditorgrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fuseeditorgrid As System.Windows.Forms.DataGridView
    Friend WithEvents cmdok As System.Windows.Forms.Button
    Friend WithEvents cmdcancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbochip As System.Windows.Forms.ComboBox
    Friend WithEvents colfusename As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colbitsrl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colbitdescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colisreserved As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents coldefaultval As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
