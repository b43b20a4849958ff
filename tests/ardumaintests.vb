''' <summary>
''' ArduHexLoader, with the stand-in board on /dev/ttyUSB0.
''' </summary>
Public Class ardumaintests
    ''' <summary>
    ''' The upload test expects avrdude to report 32 bytes of this file verified, and the path's
    ''' folder name holds a space, which has to reach avrdude as part of a single argument.
    ''' </summary>
    Private hexfile As String = make_hex(IO.Path.Combine(IO.Path.GetTempPath(), "elsanix tests", "blink.hex"), 1)

    ''' <summary>
    ''' Clearing messages first means each test's CollectionAssert sees only the messages its own
    ''' clicks raised; DoEvents lets the freshly shown window handle its queued messages before the
    ''' test touches it.
    ''' </summary>
    <SetUp>
    Public Sub open()
        messages.Clear()
        frmardumain.Show()
        Application.DoEvents()
    End Sub

    <TearDown>
    Public Sub close()
        frmardumain.Close()
    End Sub

    <Test>
    Public Sub saved_port_board_and_dtr_come_back_at_the_next_start()
        ' Saving with no board chosen and reloading the settings from storage must bring back an
        ' empty board, while the port list is still expected to offer /dev/ttyUSB0 and four
        ' boards.
        frmardumain.cboboardname.SelectedIndex = -1
        frmardumain.bttnsave.PerformClick()
        frmardumain.Close()
        ElsaNix.net.My.MySettings.Default.Reload()
        frmardumain.Show()
        Assert.AreEqual("", frmardumain.cboboardname.Text)
        CollectionAssert.Contains(frmardumain.cboports.Items, "/dev/ttyUSB0")
        Assert.AreEqual(4, frmardumain.cboboardname.Items.Count)
        frmardumain.cboports.Text = "/dev/ttyS0"
        frmardumain.cboboardname.SelectedIndex = 1
        frmardumain.chktoggledtr.Checked = True
        frmardumain.bttnsave.PerformClick()
        frmardumain.Close()
        ' Reload rereads the stored settings, so what the reopened window shows must come from
        ' what bttnsave stored; the baud is never typed here, so 57600 must come with the saved
        ' board.
        ElsaNix.net.My.MySettings.Default.Reload()
        frmardumain.Show()
        Assert.AreEqual("/dev/ttyS0", frmardumain.cboports.Text)
        Assert.AreEqual("Arduino Duemilanove w/ ATmega328", frmardumain.cboboardname.Text)
        Assert.AreEqual("57600", frmardumain.cbobaud.Text)
        Assert.IsTrue(frmardumain.chktoggledtr.Checked)
    End Sub

    <Test>
    Public Sub choosing_a_board_sets_its_baud_and_stk500v2_forces_dtr()
        frmardumain.chktoggledtr.Checked = False
        ' Board 2 is expected to give baud 19200 and leave DTR off; board 3 gives 115200 and turns
        ' DTR on, which the test name ties to stk500v2.
        frmardumain.cboboardname.SelectedIndex = 2
        raise(frmardumain.cboboardname, "OnDropDownClosed")
        Assert.AreEqual("19200", frmardumain.cbobaud.Text)
        Assert.IsFalse(frmardumain.chktoggledtr.Checked)
        frmardumain.cboboardname.SelectedIndex = 3
        raise(frmardumain.cboboardname, "OnDropDownClosed")
        Assert.AreEqual("115200", frmardumain.cbobaud.Text)
        Assert.IsTrue(frmardumain.chktoggledtr.Checked)
    End Sub

    <Test>
    Public Sub browse_fills_the_file_box()
        dialog_file = hexfile
        frmardumain.bttnbrowse.PerformClick()
        Assert.AreEqual(hexfile, frmardumain.txtfilename.Text)
    End Sub

    <Test>
    Public Sub upload_refuses_no_board_and_a_missing_file()
        frmardumain.cboboardname.Text = ""
        frmardumain.bttnupload.PerformClick()
        frmardumain.cboboardname.SelectedIndex = 0
        frmardumain.txtfilename.Text = hexfile & ".missing"
        frmardumain.bttnupload.PerformClick()
        ' With the ElsaNix folder removed, a plain file is put at its path so the folder cannot be
        ' created, which must give "Fatal error!!!".
        Dim temp As String = IO.Path.Combine(IO.Path.GetTempPath(), "ElsaNix")
        If IO.Directory.Exists(temp) Then IO.Directory.Delete(temp, True)
        frmardumain.txtfilename.Text = hexfile
        IO.File.WriteAllText(temp, "")
        frmardumain.bttnupload.PerformClick()
        IO.File.Delete(temp)
        ' A folder named upload.hex then blocks copying the hex file into place, which must give
        ' "Fatal Error in copying!!!"; none of the four refusals may leave output or a disabled,
        ' relabelled button.
        IO.Directory.CreateDirectory(IO.Path.Combine(temp, "upload.hex"))
        frmardumain.bttnupload.PerformClick()
        IO.Directory.Delete(temp, True)
        CollectionAssert.AreEqual({"Select a board.", "Specified file does not exist.", "Fatal error!!!", "Fatal Error in copying!!!"}, messages)
        Assert.AreEqual("", frmardumain.txtoutput.Text)
        Assert.IsTrue(frmardumain.bttnupload.Enabled)
        Assert.AreEqual("Upload to arduino", frmardumain.bttnupload.Text)
    End Sub

    <Test>
    Public Sub upload_writes_the_file_to_the_board_with_and_without_dtr_toggling()
        frmardumain.cboports.Text = "/dev/ttyUSB0"
        frmardumain.cboboardname.SelectedIndex = 0
        raise(frmardumain.cboboardname, "OnDropDownClosed")
        frmardumain.txtfilename.Text = hexfile
        For Each dtr As Boolean In {False, True}
            messages.Clear()
            frmardumain.chktoggledtr.Checked = dtr
            frmardumain.bttnupload.PerformClick()
            CollectionAssert.AreEqual({"Done."}, messages)
            ' process_output_string keeps only the text after a line's last bare CR and joins with
            ' CR LF, so no split line may still hold a CR or LF; the temporary upload.hex must
            ' also be gone after each run.
            Dim lines() As String = Split(frmardumain.txtoutput.Text, vbCrLf)
            CollectionAssert.Contains(lines, "avrdude: 32 bytes of flash verified")
            Assert.IsFalse(lines.Any(Function(line) line.Contains(vbCr) Or line.Contains(vbLf)))
            Assert.IsFalse(IO.File.Exists(IO.Path.Combine(IO.Path.GetTempPath(), "ElsaNix", "upload.hex")))
        Next
    End Sub

    <Test>
    Public Sub port_list_refreshes_while_closed()
        ' A second device at /dev/ttyUSB1 is expected to show up in the port list within the wait.
        Dim second As Process = start_standin("/dev/ttyUSB1", "1e950f")
        Try
            Assert.IsTrue(wait_for(Function() frmardumain.cboports.Items.Contains("/dev/ttyUSB1"), 5))
            raise(frmardumain.cboports, "OnDropDown")
            second.Kill()
            IO.File.Delete("/dev/ttyUSB1")
            ' While the list is dropped down the vanished port must stay listed; only after it
            ' closes may the refresh drop it.
            pump(3)
            CollectionAssert.Contains(frmardumain.cboports.Items, "/dev/ttyUSB1")
            raise(frmardumain.cboports, "OnDropDownClosed")
            Assert.IsTrue(wait_for(Function() Not frmardumain.cboports.Items.Contains("/dev/ttyUSB1"), 5))
        Finally
            ' Cleanup runs even when an assertion fails; File.Delete does not throw when the file
            ' is already gone.
            If Not second.HasExited Then second.Kill()
            IO.File.Delete("/dev/ttyUSB1")
        End Try
    End Sub
End Class
