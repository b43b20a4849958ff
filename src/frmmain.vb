''' <summary>
''' Main window: drives a USBasp programmer through avrdude. A 2000 ms timer looks for the
''' programmer and the chip on it; the buttons write, read, verify and erase, and read and write
''' the fuses.
''' </summary>
Public Class frmmain
    Private avrdude As New libavrdude
    ' getfuses of the chip in lblavrchip: 111 when it has an efuse.
    Private fuses As Integer = 0

    Private Sub frmmain_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        show_hide_usbcable(False)
        delete_animation(False)
        show_programpic(False)
        set_controls(0)
    End Sub

    ''' <summary>
    ''' Enables (1) or disables (0) the chip controls; they stay disabled while no chip is named.
    ''' The efuse box is enabled only for a chip that has one.
    ''' </summary>
    Private Sub set_controls(ByVal en As Integer)
        If lblavrchip.Text = "" Or lblavrchip.Text = "Unknown" Then en = 0
        Dim efuse_en As Integer = en
        If fuses <> 111 Then efuse_en = 0
        enable_control(en, en, en, en, en, en, en, en, en, en, efuse_en, en, en, en, en)
    End Sub

    Private Function programmer() As String
        If chksck.Checked Then Return "-c usbasp -B 32"
        Return "-c usbasp"
    End Function

    Private Sub tmrdetect_Tick(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tmrdetect.Tick
        Dim output As String = ""
        Dim chip As String
        ' Any part will do for reading the signature; avrdude then names the part it belongs to.
        avrdude.avrdude_command("avrdude", programmer() & " -p m8", output)
        chip = avrdude.getchipname(output)
        show_hide_usbcable(chip <> "")
        If chip <> lblavrchip.Text Then
            lblavrchip.Text = chip
            fuses = avrdude.getfuses(chip)
            avrdude.get_fuse_file_names(chip, cbopredef)
        End If
        set_controls(1)
    End Sub

    ''' <summary>
    ''' Runs avrdude on the chip with args, with the controls disabled and the detection paused,
    ''' after the window has drawn itself. Returns what process_output_string gives.
    ''' </summary>
    Private Function run_avrdude(ByVal args As String, ByRef output As String, ByVal showsuccess As Integer) As Integer
        tmrdetect.Enabled = False
        set_controls(0)
        Application.DoEvents()
        avrdude.avrdude_command("avrdude", programmer() & " -p " & lblavrchip.Text & " " & args, output)
        run_avrdude = avrdude.process_output_string(output, showsuccess, 1)
        set_controls(1)
        tmrdetect.Enabled = True
    End Function

    ''' <summary>
    ''' The bytes avrdude printed on lines of their own for -U memory:r:-:h, in order, as 0xXX.
    ''' </summary>
    Private Function read_values(ByVal output As String) As String()
        Return Split(output, vbCrLf).Where(Function(line) line Like "0x*") _
            .Select(Function(line) "0x" & Hex(avrdude.hextodec(Mid(line, 3))).PadLeft(2, "0"c)).ToArray()
    End Function

    Private Sub cmdbrowse_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdbrowse.Click
        ofd.Filter = "Intel hex file|*.hex"
        If ofd.ShowDialog() = DialogResult.OK Then txtfilename.Text = ofd.FileName
    End Sub

    ''' <summary>
    ''' Writes (w), reads (r) or verifies (v) flash or EEPROM, as the option buttons say, with the
    ''' Intel hex file in txtfilename.
    ''' </summary>
    Private Sub file_operation(ByVal op As String)
        Dim output As String = ""
        Dim memory As String = "flash"
        If rdowrveeprom.Checked Then memory = "eeprom"
        If txtfilename.Text = "" Then
            MsgBox("Select a hex file.")
            Exit Sub
        End If
        If op <> "r" And Not FileIO.FileSystem.FileExists(txtfilename.Text) Then
            MsgBox("Specified file does not exist.")
            Exit Sub
        End If
        If op = "w" Then show_programpic(True)
        run_avrdude("-U """ & memory & ":" & op & ":" & txtfilename.Text & ":i""", output, 1)
        show_programpic(False)
    End Sub

    Private Sub cmdwrite_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdwrite.Click
        file_operation("w")
    End Sub

    Private Sub cmdread_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdread.Click
        file_operation("r")
    End Sub

    Private Sub cmdverify_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdverify.Click
        file_operation("v")
    End Sub

    Private Sub cmderasechip_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmderasechip.Click
        Dim output As String = ""
        If MsgBox("The whole chip will be erased. Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        delete_animation(True)
        run_avrdude("-e", output, 1)
        delete_animation(False)
    End Sub

    Private Sub cmdreadfuse_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdreadfuse.Click
        Dim output As String = ""
        Dim values() As String
        Dim args As String = "-U lfuse:r:-:h -U hfuse:r:-:h"
        If fuses = 111 Then args = args & " -U efuse:r:-:h"
        If run_avrdude(args, output, 0) <> 1 Then Exit Sub
        values = read_values(output)
        txtlfuse.Text = values(0)
        txthfuse.Text = values(1)
        If fuses = 111 Then txtefuse.Text = values(2)
    End Sub

    Private Sub cmdwritefuse_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdwritefuse.Click
        Dim output As String = ""
        Dim args As String = ""
        Dim names() As String = {"lfuse", "hfuse", "efuse"}
        Dim boxes() As TextBox = {txtlfuse, txthfuse, txtefuse}
        Dim count As Integer = 2
        If fuses = 111 Then count = 3
        For i As Integer = 0 To count - 1
            If avrdude.verify_fuse_byte(boxes(i).Text) <> 1 Then
                MsgBox("Invalid " & names(i) & " entered. " & _
                "Please use the format 0xXX where XX is the byte value in hexadecimal format.")
                Exit Sub
            End If
            args = args & " -U " & names(i) & ":w:" & boxes(i).Text & ":m"
        Next
        run_avrdude(args, output, 1)
    End Sub

    Private Sub cmdcalibrationndlock_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdcalibrationndlock.Click
        Dim output As String = ""
        Dim values() As String
        If run_avrdude("-U calibration:r:-:h -U lock:r:-:h", output, 0) <> 1 Then Exit Sub
        values = read_values(output)
        MsgBox("Calibration byte: " & values(0) & vbCrLf & "Lock byte: " & values(1))
    End Sub

    Private Sub cbopredef_DropDown(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles cbopredef.DropDown
        ' Brings in shortcuts the fuse editor saved since the chip was found.
        avrdude.get_fuse_file_names(lblavrchip.Text, cbopredef)
    End Sub

    Private Sub cbopredef_SelectedIndexChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cbopredef.SelectedIndexChanged
        Dim values(-1) As String
        Select Case avrdude.get_fuse_file_value(lblavrchip.Text, cbopredef.Text, values)
            Case 3
                txtefuse.Text = values(0)
                txthfuse.Text = values(1)
                txtlfuse.Text = values(2)
            Case 2
                txthfuse.Text = values(0)
                txtlfuse.Text = values(1)
        End Select
    End Sub

    Private Sub cmdfuseeditor_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdfuseeditor.Click
        frmfuseeditor.Show()
    End Sub

    Private Sub cmdarduino_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cmdarduino.Click
        frmardumain.Show()
    End Sub
End Class
