''' <summary>
''' Lets the user pick a chip, loads an XML file for that chip describing each bit of up to three
''' fuse bytes, and shows those bits as tick boxes in a grid beside hexadecimal text boxes. Changing
''' the chip text runs load_fuse_info, which gets a code from the helper object and then calls
''' load_fuse_data to fill the grid and compute each byte from the file's defaults. A code of 0
''' means unsupported and 111 enables the third byte; Save treats 11 as two bytes. The three byte
''' fields are shared state: ticking a box changes them and rewrites the text boxes, while Apply
''' parses the text boxes and sets the ticks, a ticked bit being a 0 in the byte. OK copies the text
''' boxes to the main form.
''' </summary>
Public Class frmfuseeditor
    ''' <summary>
    ''' Set to 1 after the chip list is first filled, so the list is filled only once.
    ''' </summary>
    Dim chiplistloaded As Integer
    Dim avrdude As New libavrdude
    ''' <summary>
    ''' Working values of the three bytes, held as Single and starting at 0xFF (all bits 1).
    ''' load_fuse_data resets and recomputes them, a tick in the grid subtracts or adds a bit
    ''' weight, and Apply overwrites them from the text boxes.
    ''' </summary>
    Dim efuse As Single = &HFF
    Dim hfuse As Single = &HFF
    Dim lfuse As Single = &HFF
    ''' <summary>
    ''' Byte-count code from getfuses for the current chip: 0 unsupported, 111 three bytes with
    ''' efuse; Save also accepts 11 for two bytes.
    ''' </summary>
    Dim fuses As Integer = 0
    ''' <summary>
    ''' Set to 1 when the chip is unsupported; the timer then passes all zeros to
    ''' enable_fuse_control.
    ''' </summary>
    Dim fusenotsupported As Integer = 0
    ''' <summary>
    ''' One-shot flag: when True, the next chip text change is skipped and the flag is cleared, so
    ''' only one reload is suppressed per setting.
    ''' </summary>
    Public stop_textchanged As Boolean
    Private Sub frmfuseeditor_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmfuseeditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter

    End Sub

    Private Sub frmfuseeditor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub


    Private Sub frmfuseeditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The chip list is filled at most once per form instance.
        If chiplistloaded = 0 Then
            avrdude.load_chip_list(cbochip)
            chiplistloaded = 1
        End If
    End Sub

    Private Sub cbochip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbochip.SelectedIndexChanged

    End Sub
    Public Sub load_fuse_info()
        Dim selectedchip As String = ""
        selectedchip = cbochip.Text
        ' The code decides the rest. 0 disables every byte box and stops. Otherwise the third byte
        ' box is enabled only for 111.
        fuses = avrdude.getfuses(selectedchip)
        ' The file is named after the chip text followed by fuseinfo.xml, in the Fusedir folder
        ' beside the executable.
        Dim fusefilepath As String = Application.StartupPath & "\Fusedir\" & selectedchip & "fuseinfo.xml"
        If fuses = 0 Then
            MsgBox("MCU not supported for fuse operation.")
            fusenotsupported = 1
            txtefuse.Enabled = False
            txthfuse.Enabled = False
            txtlfuse.Enabled = False
            Exit Sub
        Else
            fusenotsupported = 0
            txthfuse.Enabled = True
            txtlfuse.Enabled = True
            ' With no file, the grid and text boxes keep whatever the previous chip left in them,
            ' and the info manager opens for this chip name.
            If Not FileIO.FileSystem.FileExists(fusefilepath) Then
                MsgBox("No fuse information found." & _
                "Now the fuse information manager will open." & vbCrLf & _
                "You may refer to the datasheet of your mcu and set the values.", , "Warning")
                frmfuseinfomanager.mcuname = cbochip.Text
                frmfuseinfomanager.Show()
            Else
                txthfuse.Enabled = True
                txtlfuse.Enabled = True
                If fuses <> 111 Then
                    txtefuse.Enabled = False
                    txtefuse.Text = ""
                Else
                    txtefuse.Enabled = True
                End If
                load_fuse_data(cbochip.Text, fusefilepath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the file and recomputes the three bytes. It reads the bit elements of
    ''' each fuse element by attribute position: the fuse's first attribute is the byte name, and
    ''' each bit's attributes 0, 1 and 2 are its number, reserved flag and default.
    ''' </summary>
    Public Sub load_fuse_data(ByVal mcu As String, ByVal filepath As String)
        hfuse = &HFF
        lfuse = &HFF
        efuse = &HFF

        Dim xmlstring As String = ""
        Using xmlin As New System.IO.StreamReader(filepath)
            xmlstring = xmlin.ReadToEnd()
            xmlin.Close()
        End Using
        Dim xmlDocument As New Xml.XmlDocument()

        Dim i As Integer = 0
        ' With no resolver, loading the text fetches no external entities or DTDs.
        xmlDocument.XmlResolver = Nothing
        xmlDocument.LoadXml(xmlstring)
        Dim fuseNodelist As Xml.XmlNodeList = xmlDocument.GetElementsByTagName("fuse")
        Dim bitnode As Xml.XmlNode
        Dim fusenode As Xml.XmlNode
        Dim descnode As Xml.XmlNode
        Dim numbernode As Xml.XmlAttribute
        Dim reservednode As Xml.XmlAttribute
        Dim defaultvaluenode As Xml.XmlAttribute
        Dim defaultvalue As String = ""
        'Parse the xml check which is valid for the current fuse byte.
        fusegrid.Rows.Clear()
        For Each fusenode In fuseNodelist
            For Each bitnode In fusenode.ChildNodes
                descnode = bitnode.ChildNodes(0)
                numbernode = bitnode.Attributes.Item(0)
                reservednode = bitnode.Attributes.Item(1)
                ' A bit with fewer than three attributes throws here. The method then opens the
                ' info manager and returns, leaving the grid and byte values partly built.
                Try
                    defaultvaluenode = bitnode.Attributes.Item(2)
                    defaultvalue = defaultvaluenode.Value
                Catch ex As Exception
                    MsgBox("Error reading default value.Perhaps this fuse information file is from older version." & "Now the Fuse info manager will open.")
                    frmfuseinfomanager.mcuname = mcu
                    frmfuseinfomanager.Show()
                    Exit Sub
                End Try
                ' Each bit adds a row, but only unreserved bits fill one and advance i. The next
                ' shown bit therefore fills the earliest unfilled row, and a reserved bit's row is
                ' left blank at the end. Reserved bits still count in the byte below.
                fusegrid.Rows.Add()
                If reservednode.Value = "0" Then
                    fusegrid.Rows(i).Cells(0).Value = fusenode.Attributes(0).Value
                    fusegrid.Rows(i).Cells(1).Value = numbernode.Value
                    fusegrid.Rows(i).Cells(3).Value = descnode.InnerText
                    ' The default, "0" or "1", becomes the tick state, so a default of 1 shows as
                    ' ticked.
                    fusegrid.Rows(i).Cells(2).Value = Convert.ToBoolean(Convert.ToInt16(defaultvalue))
                    i += 1

                End If
                ' Net effect for each byte: a default of "1" clears bit n from 0xFF, and a default
                ' of "0" changes nothing. (Val*2)^n is 2^n for "1" and 0 for "0" when n > 0. For n
                ' = 0 that formula gives 1 even for "0", so bit 0 is handled apart and only "1"
                ' subtracts 1. Example: defaults of 1 on hfuse bits 0 and 3 give 255 - 1 - 8 =
                ' 246, shown as 0xF6.
                If fusenode.Attributes(0).Value = "efuse" Then
                    If defaultvaluenode.Value = "0" And numbernode.Value <> "0" Then
                        efuse = efuse - ((Val(defaultvaluenode.Value) * 2) ^ Val(numbernode.Value))
                    ElseIf defaultvaluenode.Value = "1" And numbernode.Value = "0" Then
                        efuse -= 1
                    End If
                    If numbernode.Value <> "0" Then
                        efuse = efuse - ((Val(defaultvaluenode.Value) * 2) ^ Val(numbernode.Value))
                    End If
                ElseIf fusenode.Attributes(0).Value = "hfuse" Then
                    If defaultvaluenode.Value = "0" And numbernode.Value <> "0" Then
                        hfuse = hfuse - ((Val(defaultvaluenode.Value) * 2) ^ Val(numbernode.Value))
                    ElseIf defaultvaluenode.Value = "1" And numbernode.Value = "0" Then
                        hfuse -= 1
                    End If
                    If numbernode.Value <> "0" Then
                        hfuse = hfuse - ((Val(defaultvaluenode.Value) * 2) ^ Val(numbernode.Value))
                    End If
                ElseIf fusenode.Attributes(0).Value = "lfuse" Then
                    If defaultvaluenode.Value = "0" And numbernode.Value <> "0" Then
                        lfuse = lfuse - ((Val(defaultvaluenode.Value) * 2) ^ Val(numbernode.Value))
                    ElseIf defaultvaluenode.Value = "1" And numbernode.Value = "0" Then
                        lfuse -= 1
                    End If
                    If numbernode.Value <> "0" Then
                        lfuse = lfuse - ((Val(defaultvaluenode.Value) * 2) ^ Val(numbernode.Value))
                    End If
                End If
            Next
            ' A blank separator row follows each fuse byte's bits, and i steps past it.
            fusegrid.Rows.Add()
            i += 1
        Next
        If avrdude.getfuses(mcu) = 111 Then
            ' Hex drops leading zeros, so one digit is padded. Example: 15 gives "F", written as
            ' 0x0F.
            If Hex(efuse).Length = 1 Then
                txtefuse.Text = "0x0" & Hex(efuse)
            Else
                txtefuse.Text = "0x" & Hex(efuse)
            End If
        End If
        If Hex(hfuse).Length = 1 Then
            txthfuse.Text = "0x0" & Hex(hfuse)
        Else
            txthfuse.Text = "0x" & Hex(hfuse)
        End If
        If Hex(lfuse).Length = 1 Then
            txtlfuse.Text = "0x0" & Hex(lfuse)
        Else
            txtlfuse.Text = "0x" & Hex(lfuse)
        End If
    End Sub

    Private Sub cbochip_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbochip.TextChanged
        ' The flag lets other code change the chip text without triggering a reload, and it clears
        ' itself after one skipped change.
        If stop_textchanged = True Then
            stop_textchanged = False
        Else
            load_fuse_info()
        End If
    End Sub

    Private Sub frmfuseeditor_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged

    End Sub

    Private Sub cmdok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdok.Click
        ' Values are copied only when the main form's chip label is neither "Unknown" nor empty.
        ' Otherwise the click does nothing and this form stays open.
        If Not frmmain.lblavrchip.Text = "Unknown" Then
            If Not frmmain.lblavrchip.Text = "" Then
                frmmain.txtefuse.Text = txtefuse.Text
                frmmain.txthfuse.Text = txthfuse.Text
                frmmain.txtlfuse.Text = txtlfuse.Text
                Me.Close()
            End If
        End If
    End Sub

    Private Sub fusegrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles fusegrid.CellContentClick
        ' Mono never raises CurrentCellDirtyStateChanged, so a tick is committed and handed on
        ' here. Where that event has already committed it, as on Windows, nothing is left to do.
        If e.ColumnIndex = 2 AndAlso CBool(fusegrid.CurrentCell.EditedFormattedValue) <> CBool(fusegrid.CurrentCell.Value) Then
            fusegrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
            fusegrid_CurrentCellDirtyStateChanged(sender, e)
        End If
    End Sub

    Private Sub fusegrid_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fusegrid.CurrentCellDirtyStateChanged
        Dim tickcell As DataGridViewCheckBoxCell
        Dim bitnum As Single = 0
        Dim bitweight As Single = 0
        ' Only the tick column (index 2) affects the bytes. Cell 0 of the row names the byte and
        ' cell 1 holds the bit number.
        If fusegrid.CurrentCellAddress.X = 2 Then
            tickcell = CType(fusegrid.CurrentRow.Cells(2), DataGridViewCheckBoxCell)
        Else
            Exit Sub
        End If
        ' Commit first so that tickcell.Value holds the new tick. Without this, the old state
        ' would be read and the byte would move the wrong way.
        If fusegrid.IsCurrentCellDirty Then fusegrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        ' A tick means the bit is programmed, that is 0, so its weight is subtracted; clearing the
        ' tick adds it back. Example: ticking hfuse bit 3 from 0xFF gives 255 - 8 = 247, shown as
        ' 0xF7. Rows whose byte name matches none of the three, such as blank separators, change
        ' nothing.
        If tickcell.Value = True Then
            If fusegrid.CurrentRow.Cells(0).Value = "efuse" Then
                bitnum = Val(fusegrid.CurrentRow.Cells(1).Value)
                bitweight = 2 ^ bitnum
                efuse -= bitweight
            ElseIf fusegrid.CurrentRow.Cells(0).Value = "hfuse" Then
                bitnum = Val(fusegrid.CurrentRow.Cells(1).Value)
                bitweight = 2 ^ bitnum
                hfuse -= bitweight
            ElseIf fusegrid.CurrentRow.Cells(0).Value = "lfuse" Then
                bitnum = Val(fusegrid.CurrentRow.Cells(1).Value)
                bitweight = 2 ^ bitnum
                lfuse -= bitweight
            End If
        Else
            If fusegrid.CurrentRow.Cells(0).Value = "efuse" Then
                bitnum = Val(fusegrid.CurrentRow.Cells(1).Value)
                bitweight = 2 ^ bitnum
                efuse += bitweight
            ElseIf fusegrid.CurrentRow.Cells(0).Value = "hfuse" Then
                bitnum = Val(fusegrid.CurrentRow.Cells(1).Value)
                bitweight = 2 ^ bitnum
                hfuse += bitweight
            ElseIf fusegrid.CurrentRow.Cells(0).Value = "lfuse" Then
                bitnum = Val(fusegrid.CurrentRow.Cells(1).Value)
                bitweight = 2 ^ bitnum
                lfuse += bitweight
            End If
        End If
        ' The text boxes are rewritten the same way load_fuse_data formats them; efuse is written
        ' only for three-byte chips.
        If fuses = 111 Then

            If Hex(efuse).Length = 1 Then
                txtefuse.Text = "0x0" & Hex(efuse)
            Else
                txtefuse.Text = "0x" & Hex(efuse)
            End If
        End If
        If Hex(hfuse).Length = 1 Then
            txthfuse.Text = "0x0" & Hex(hfuse)
        Else
            txthfuse.Text = "0x" & Hex(hfuse)
        End If
        If Hex(lfuse).Length = 1 Then
            txtlfuse.Text = "0x0" & Hex(lfuse)
        Else
            txtlfuse.Text = "0x" & Hex(lfuse)
        End If
    End Sub

    ''' <summary>
    ''' Reverses the grid update. Each byte box is checked with verify_fuse_byte and, if valid,
    ''' stored as a number and a bit string. Every tick is then set from that string, so hand-typed
    ''' values show in the grid. Any empty or invalid box stops it with a message before the grid is
    ''' touched.
    ''' </summary>
    Public Sub cmdapply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdapply.Click
        Dim efusebin As String = ""
        Dim hfusebin As String = ""
        Dim lfusebin As String = ""
        ' Nothing happens unless the chip's fuse file exists, matching the path built in
        ' load_fuse_info.
        If Not FileIO.FileSystem.FileExists(Application.StartupPath & "\Fusedir\" & cbochip.Text & "fuseinfo.xml") Then
            Exit Sub
        End If
        If fuses = 111 Then
            If Not txtefuse.Text = "" Then
                If avrdude.verify_fuse_byte(txtefuse.Text) <> 1 Then
                    MsgBox("Invalid efuse entered." & _
                    "please use the correct format 0xXX where XX is the byte value in hexadecimal format." & _
                    "There should be no spaces before after or between the byte value")
                    Exit Sub
                Else
                    ' The two hex digits after the "0x" prefix are taken once the surrounding
                    ' spaces are trimmed.
                    efuse = avrdude.hextodec(Mid(RTrim(LTrim(txtefuse.Text)), 3, 2))
                    efusebin = avrdude.hextobin(Mid(RTrim(LTrim(txtefuse.Text)), 3, 2))
                End If
            Else
                MsgBox("efuse missing")
                Exit Sub
            End If
        Else
            ' Without a third byte, efusebin stays empty. Mid on it returns "", so any efuse rows
            ' would be ticked.
            efusebin = ""
        End If
        If Not txthfuse.Text = "" Then
            If avrdude.verify_fuse_byte(txthfuse.Text) <> 1 Then
                MsgBox("Invalid hfuse entered." & _
                "please use the correct format 0xXX where XX is the byte value in hexadecimal format." & _
                "There should be no spaces before after or between the byte value")
                Exit Sub
            Else
                hfuse = avrdude.hextodec(Mid(RTrim(LTrim(txthfuse.Text)), 3, 2))
                hfusebin = avrdude.hextobin(Mid(RTrim(LTrim(txthfuse.Text)), 3, 2))
            End If
        Else
            MsgBox("hfuse missing")
            Exit Sub
        End If

        If Not txtlfuse.Text = "" Then
            If avrdude.verify_fuse_byte(txtlfuse.Text) <> 1 Then
                MsgBox("Invalid lfuse entered." & _
                "please use the correct format 0xXX where XX is the byte value in hexadecimal format." & _
                "There should be no spaces before after or between the byte value")
                Exit Sub
            Else
                lfuse = avrdude.hextodec(Mid(RTrim(LTrim(txtlfuse.Text)), 3, 2))
                lfusebin = avrdude.hextobin(Mid(RTrim(LTrim(txtlfuse.Text)), 3, 2))
            End If
        Else
            MsgBox("lfuse missing")
            Exit Sub
        End If
        Dim rowitr As Integer = 0
        Dim fusename As String = ""
        Dim bitnum As Integer = 0
        Try
            For rowitr = 0 To fusegrid.RowCount - 1
                fusename = fusegrid.Rows(rowitr).Cells(0).Value
                bitnum = Val(fusegrid.Rows(rowitr).Cells(1).Value)
                If fusename = "efuse" Then
                    ' The bit string is indexed highest bit first, so bit n is character 8 - n.
                    ' Example: for 11011001, bit 1 reads character 7, which is "0", so the row is
                    ' ticked. A "1" clears the tick.
                    If Mid(efusebin, (7 - bitnum) + 1, 1) = "1" Then
                        fusegrid.Rows(rowitr).Cells(2).Value = False
                    Else
                        fusegrid.Rows(rowitr).Cells(2).Value = True
                    End If
                End If
                If fusename = "hfuse" Then
                    If Mid(hfusebin, (7 - bitnum) + 1, 1) = "1" Then
                        fusegrid.Rows(rowitr).Cells(2).Value = False
                    Else
                        fusegrid.Rows(rowitr).Cells(2).Value = True
                    End If
                End If
                If fusename = "lfuse" Then
                    If Mid(lfusebin, (7 - bitnum) + 1, 1) = "1" Then
                        fusegrid.Rows(rowitr).Cells(2).Value = False
                    Else
                        fusegrid.Rows(rowitr).Cells(2).Value = True
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub



    Private Sub tmrenable_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrenable.Tick
        ' The timer keeps control states in line with the current chip. Unsupported chips get all
        ' zeros. Otherwise the sixth argument is 0 when the chip here differs from the main form's
        ' label and 1 when it matches.
        If cbochip.Text = "" Then Exit Sub
        If fusenotsupported <> 0 Then
            Call enable_fuse_control(0, 0, 0, 0, 0, 0, 0)
            Exit Sub
        End If
        If cbochip.Text <> frmmain.lblavrchip.Text Then
            Call enable_fuse_control(1, 2, 2, 2, 1, 0, 1)
        Else
            Call enable_fuse_control(1, 2, 2, 2, 1, 1, 1)
        End If
    End Sub

    Private Sub cmdfuseinfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdfuseinfo.Click
        frmfuseinfomanager.mcuname = cbochip.Text
        frmfuseinfomanager.Show()
    End Sub

    Public Sub cmdrefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdrefresh.Click
        ' Reloads the file for the current chip, which also resets the grid and bytes to the
        ' file's defaults.
        If Not cbochip.Text = "" Then
            Call load_fuse_info()
        End If
    End Sub

    Private Sub cmdsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsave.Click
        If cbochip.Text = "" Then
            MsgBox("No chip Selected")
            Exit Sub
        End If
        ' Save runs only for a named, supported chip and a non-empty caption with no comma, and
        ' only after the user confirms.
        Dim selectedmcutype As Integer = avrdude.getfuses(cbochip.Text)
        If selectedmcutype = 0 Then
            Exit Sub
        End If
        Dim strArr(-1) As String 'write the values here.
        Dim fusecount As Integer = 0
        Dim retval As Integer
        If txtpredefname.Text = "" Then
            MsgBox("The written string in the textbox will appear in the selection box over the fuse textboxes." & _
            "So it must not be left empty")
            Exit Sub
        End If
        If InStr(txtpredefname.Text, ",") Then
            MsgBox("Use of comma is not allowed.")
            Exit Sub
        End If
        Dim answer As MsgBoxResult = MsgBox("This action cannot be undone or edited or removed in this software," & _
                                             "are u sure you want to save this fuse configuration using this caption?", MsgBoxStyle.YesNo)
        If answer = MsgBoxResult.No Then
            Exit Sub
        End If
        ' Only codes 111 and 11 fill the array. Any other nonzero code passes an empty array with
        ' a count of 0. ReDim sets the upper bound, so the array has one more slot than fusecount,
        ' and fusecount is what tells the helper how many values are real. Three-byte order is
        ' efuse, hfuse, lfuse.
        Select Case selectedmcutype
            Case 111
                If txthfuse.Text = "" Or txtlfuse.Text = "" Or txtefuse.Text = "" Then
                    MsgBox("Fuse values must be filled.")
                    Exit Sub
                End If
                ReDim strArr(3)
                strArr(0) = txtefuse.Text
                strArr(1) = txthfuse.Text
                strArr(2) = txtlfuse.Text
                fusecount = 3
            Case 11
                If txthfuse.Text = "" Or txtlfuse.Text = "" Then
                    MsgBox("Fuse values must be filled.")
                    Exit Sub
                End If
                ReDim strArr(2)
                strArr(0) = txthfuse.Text
                strArr(1) = txtlfuse.Text
                fusecount = 2
        End Select
        ' Returns 1 when saved and -3 for a caption that duplicates an existing one; any other
        ' value is reported as a fatal error.
        retval = avrdude.set_fuse_file_value(cbochip.Text, txtpredefname.Text, strArr, fusecount)
        If retval = 1 Then
            MsgBox("Fuse Information Saved.")
            Exit Sub
        ElseIf retval = -3 Then
            MsgBox("Two different configuration names cannot be identical.")
            Exit Sub
        Else
            MsgBox("Fatal Error.")
            Exit Sub
        End If
    End Sub
End Class
