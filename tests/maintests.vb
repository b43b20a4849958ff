''' <summary>
''' The main window, with the stand-in programmer; each test starts with an ATmega328P found.
''' </summary>
Public Class maintests
    ''' <summary>
    ''' Shared by every test for the hex files they write; make_hex creates it when it is missing.
    ''' </summary>
    Private folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "elsanix tests")

    <SetUp>
    Public Sub found()
        frmmain.Show()
        ' Each test starts only once the programmer has reported the chip and writing is possible;
        ' the default 15 seconds covers a replug left by an earlier test.
        Assert.IsTrue(wait_for(Function() frmmain.lblavrchip.Text = "ATmega328P" And frmmain.cmdwrite.Enabled))
        ' Clearing messages and resetting answer keeps a previous test's boxes and a No answer
        ' from leaking into this one.
        messages.Clear()
        answer = DialogResult.Yes
    End Sub

    <Test>
    Public Sub found_programmer_shows_the_cable_and_the_chip()
        Assert.IsTrue(frmmain.usbcable.Visible)
        Assert.AreEqual(Drawing.Color.Red, frmmain.redled.BackColor)
        Assert.IsTrue(frmmain.txtefuse.Enabled And frmmain.cmderasechip.Enabled And frmmain.cmdcalibrationndlock.Enabled)
    End Sub

    <Test>
    Public Sub unplugged_programmer_hides_the_cable_until_it_is_back()
        programmer.Kill()
        Assert.IsTrue(wait_for(Function() Not frmmain.usbcable.Visible, 10))
        Assert.IsFalse(frmmain.cmdwrite.Enabled Or frmmain.txthfuse.Enabled Or frmmain.cmdbrowse.Enabled)
        Assert.AreEqual("", frmmain.lblavrchip.Text)
        Assert.AreEqual(Drawing.Color.LightGray, frmmain.redled.BackColor)
        start_programmer("1e950f")
        Assert.IsTrue(wait_for(Function() frmmain.usbcable.Visible And frmmain.cmdwrite.Enabled, 10))
    End Sub

    <Test>
    Public Sub chip_of_an_unknown_signature_is_unknown_and_not_worked_on()
        replug("1e9999")
        Try
            Assert.IsTrue(wait_for(Function() frmmain.lblavrchip.Text = "Unknown", 10))
            Assert.IsTrue(frmmain.usbcable.Visible)
            Assert.IsFalse(frmmain.cmdwrite.Enabled Or frmmain.cmdreadfuse.Enabled)
        Finally
            ' The usual chip is restored even when an assert fails, or every later SetUp would
            ' time out.
            replug("1e950f")
        End Try
    End Sub

    <Test>
    Public Sub browse_fills_the_file_box()
        ' The closer timer types dialog_file into the Open dialog and accepts it.
        dialog_file = make_hex(IO.Path.Combine(folder, "browse.hex"), 0)
        frmmain.cmdbrowse.PerformClick()
        Assert.AreEqual(dialog_file, frmmain.txtfilename.Text)
    End Sub

    <Test>
    Public Sub file_operations_refuse_an_empty_name_and_a_missing_file()
        frmmain.txtfilename.Text = ""
        frmmain.cmdread.PerformClick()
        frmmain.txtfilename.Text = IO.Path.Combine(folder, "missing.hex")
        frmmain.cmdwrite.PerformClick()
        frmmain.cmdverify.PerformClick()
        ' The empty name is refused by read. The missing file is refused by both write and verify,
        ' one box each.
        CollectionAssert.AreEqual({"Select a hex file.", "Specified file does not exist.", "Specified file does not exist."}, messages)
    End Sub

    <Test>
    Public Sub flash_and_eeprom_write_read_back_and_verify()
        Dim drawn As New List(Of Boolean)
        AddHandler frmmain.programpic.VisibleChanged, Sub() drawn.Add(frmmain.programpic.Visible)
        For Each memory As RadioButton In {frmmain.rdowrvflash, frmmain.rdowrveeprom}
            Dim written As String = make_hex(IO.Path.Combine(folder, memory.Text & " written.hex"), memory.Text.Length)
            Dim readback As String = IO.Path.Combine(folder, memory.Text & " read.hex")
            memory.Checked = True
            ' Deleting an earlier run's read-back file means an unchanged stale file cannot pass
            ' the comparison.
            IO.File.Delete(readback)
            frmmain.txtfilename.Text = written
            frmmain.cmdwrite.PerformClick()
            frmmain.txtfilename.Text = readback
            frmmain.cmdread.PerformClick()
            frmmain.cmdverify.PerformClick()
            ' hex_bytes pads both files to 32 bytes with 0xFF. The read-back file may leave out
            ' trailing blank bytes and still compare equal.
            CollectionAssert.AreEqual(hex_bytes(written), hex_bytes(readback))
            ' Counting from 200 gives bytes 200 to 231. These differ from the written ones, so the
            ' fourth box must report a mismatch.
            frmmain.txtfilename.Text = make_hex(IO.Path.Combine(folder, "other.hex"), 200)
            frmmain.cmdverify.PerformClick()
            Assert.AreEqual({"Done.", "Done.", "Done."}, messages.Take(3))
            StringAssert.Contains("verification mismatch", messages(3))
            messages.Clear()
        Next
        ' Over four operations per memory, programpic is shown and hidden exactly once for each
        ' memory.
        CollectionAssert.AreEqual({True, False, True, False}, drawn)
    End Sub

    <Test>
    Public Sub erase_asks_first_then_blanks_the_flash()
        Dim drawn As New List(Of Boolean)
        AddHandler frmmain.delimage.VisibleChanged, Sub() drawn.Add(frmmain.delimage.Visible)
        frmmain.rdowrvflash.Checked = True
        frmmain.txtfilename.Text = make_hex(IO.Path.Combine(folder, "erase.hex"), 7)
        frmmain.cmdwrite.PerformClick()
        ' With No, the first erase must not happen. Only the second click draws delimage, hence
        ' one True and one False.
        answer = DialogResult.No
        frmmain.cmderasechip.PerformClick()
        answer = DialogResult.Yes
        frmmain.cmderasechip.PerformClick()
        CollectionAssert.AreEqual({True, False}, drawn)
        frmmain.txtfilename.Text = IO.Path.Combine(folder, "erased.hex")
        frmmain.cmdread.PerformClick()
        Assert.IsTrue(hex_bytes(frmmain.txtfilename.Text).All(Function(b) b = &HFF))
        ' Five counts every box, the two erase confirmations included.
        Assert.AreEqual(5, messages.Count)
    End Sub

    <Test>
    Public Sub fuses_written_are_read_back_and_a_bad_byte_is_refused()
        frmmain.txtefuse.Text = "0xFF"
        frmmain.txthfuse.Text = "0xD9"
        frmmain.txtlfuse.Text = "0xE2"
        frmmain.cmdwritefuse.PerformClick()
        ' Only lfuse is malformed, yet the read-back still shows 0xD9. So the whole write is
        ' refused, including the new hfuse.
        frmmain.txthfuse.Text = "0x99"
        frmmain.txtlfuse.Text = "0xE"
        frmmain.cmdwritefuse.PerformClick()
        ' Emptying the boxes first means the values checked below can only have come from reading
        ' the chip.
        frmmain.txtefuse.Text = ""
        frmmain.txthfuse.Text = ""
        frmmain.txtlfuse.Text = ""
        frmmain.cmdreadfuse.PerformClick()
        Assert.AreEqual({"0xFF", "0xD9", "0xE2"}, {frmmain.txtefuse.Text, frmmain.txthfuse.Text, frmmain.txtlfuse.Text})
        Assert.AreEqual("Done.", messages(0))
        StringAssert.StartsWith("Invalid lfuse entered.", messages(1))
    End Sub

    <Test>
    Public Sub calibration_and_lock_bytes_show()
        frmmain.cmdcalibrationndlock.PerformClick()
        ' Single also asserts that exactly one box appeared.
        StringAssert.IsMatch("^Calibration byte: 0x[0-9A-F]{2}\r\nLock byte: 0x[0-9A-F]{2}$", messages.Single())
    End Sub
End Class
