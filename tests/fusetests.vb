''' <summary>
''' The fuse editor, the fuse information manager and the fuse shortcuts.
''' </summary>
Public Class fusetests
    ''' <summary>
    ''' SetUp deletes this folder, so every test starts with no fuse information or shortcut files.
    ''' </summary>
    Private fusedir As String = IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "Fusedir")

    <SetUp>
    Public Sub clean()
        If IO.Directory.Exists(fusedir) Then IO.Directory.Delete(fusedir, True)
        messages.Clear()
        ' Each test also starts with an empty message list and the editor open.
        answer = DialogResult.Yes
        frmfuseeditor.Show()
    End Sub

    <TearDown>
    Public Sub close()
        frmfuseinfomanager.Close()
        frmfuseeditor.Close()
    End Sub

    ''' <summary>
    ''' Clicks a cell with the mouse, as a user does.
    ''' </summary>
    Private Sub click(ByVal grid As DataGridView, ByVal row As Integer, ByVal col As Integer)
        ' GetCellDisplayRectangle gives an empty rectangle for a cell that is not on screen, so
        ' the row is scrolled into view first.
        grid.FirstDisplayedScrollingRowIndex = row
        Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(col, row, False)
        ' The point is the cell's centre, for example X 100 and width 50 give 125; the protected
        ' mouse methods are called through reflection so the grid's own click handling runs.
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
        For Each method As String In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            grid.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {args})
        Next
    End Sub

    Private Function row_of(ByVal grid As DataGridView, ByVal fuse As String, ByVal bit As Integer) As Integer
        ' First throws when no row matches, so a wrong fuse or bit fails the test at once.
        Return grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(0).Value = fuse And r.Cells(1).Value = bit).Index
    End Function

    ''' <summary>
    ''' In the information manager open for ATmega328P, describes every bit with a text holding an
    ''' ampersand and angle brackets, reserves efuse bit 7, programs hfuse 0xD9 and lfuse 0x62 by
    ''' default, and saves.
    ''' </summary>
    Private Sub describe()
        Dim grid As DataGridView = frmfuseinfomanager.fuseeditorgrid
        For Each row As DataGridViewRow In grid.Rows
            ' Rows with a blank fuse name are the separators and are skipped; the others get text
            ' such as "hfuse & <5>", which must survive being saved and loaded.
            If row.Cells(0).Value <> "" Then row.Cells(2).Value = row.Cells(0).Value & " & <" & row.Cells(1).Value & ">"
        Next
        ' Column 3 of row 0, efuse bit 7 for this chip, marks that bit reserved.
        click(grid, 0, 3)
        ' Programmed bits read 0: hfuse with bits 5, 2 and 1 at 0 is 11011001, 0xD9; lfuse with 7,
        ' 4, 3, 2 and 0 at 0 is 01100010, 0x62; efuse stays 0xFF.
        For Each bit As String In {"hfuse 5", "hfuse 2", "hfuse 1", "lfuse 7", "lfuse 4", "lfuse 3", "lfuse 2", "lfuse 0"}
            grid(4, row_of(grid, bit.Split(" "c)(0), bit.Split(" "c)(1))).Value = True
        Next
        frmfuseinfomanager.cmdok.PerformClick()
    End Sub

    <Test>
    Public Sub chip_list_comes_from_avrdude_and_a_chip_without_fuses_is_refused()
        ' The list comes from the parts avrdude names; ATtiny12 must be refused with the fuse box
        ' disabled and no manager opened.
        CollectionAssert.Contains(frmfuseeditor.cbochip.Items, "ATmega328P")
        frmfuseeditor.cbochip.Text = "ATtiny12"
        CollectionAssert.AreEqual({"MCU not supported for fuse operation."}, messages)
        Assert.IsFalse(frmfuseeditor.txthfuse.Enabled)
        Assert.IsFalse(frmfuseinfomanager.Visible)
    End Sub

    <Test>
    Public Sub chip_without_information_opens_the_manager_laid_out_for_it()
        frmfuseeditor.cbochip.Text = "ATmega328P"
        StringAssert.StartsWith("No fuse information found.", messages.Single())
        ' The first manager is kept in a variable so its disposal can be checked after Cancel,
        ' since the form name then yields a fresh window.
        Dim manager As ElsaNix.net.frmfuseinfomanager = frmfuseinfomanager
        Assert.IsTrue(manager.Visible)
        Assert.AreEqual("ATmega328P", manager.cbochip.Text)
        ' Expected layout: efuse bits at rows 0 to 7, hfuse at 9 to 16 and lfuse at 18 to 25, with
        ' read-only separator rows 8 and 17; ATmega8 has no efuse and gets 17 rows.
        Assert.AreEqual(26, manager.fuseeditorgrid.RowCount)
        Assert.AreEqual({0, 9, 18}, {row_of(manager.fuseeditorgrid, "efuse", 7), row_of(manager.fuseeditorgrid, "hfuse", 7), row_of(manager.fuseeditorgrid, "lfuse", 7)})
        Assert.IsTrue(manager.fuseeditorgrid.Rows(8).ReadOnly And manager.fuseeditorgrid.Rows(17).ReadOnly)
        manager.cmdcancel.PerformClick()
        Assert.IsTrue(manager.IsDisposed)
        frmfuseinfomanager.mcuname = "ATmega8"
        frmfuseinfomanager.Show()
        Assert.AreEqual(17, frmfuseinfomanager.fuseeditorgrid.RowCount)
        Assert.AreEqual({0, 9, 16}, {row_of(frmfuseinfomanager.fuseeditorgrid, "hfuse", 7), row_of(frmfuseinfomanager.fuseeditorgrid, "lfuse", 7), row_of(frmfuseinfomanager.fuseeditorgrid, "lfuse", 0)})
    End Sub

    <Test>
    Public Sub reserved_tick_locks_a_dash_and_a_missing_description_writes_nothing()
        frmfuseinfomanager.mcuname = "ATmega8"
        frmfuseinfomanager.Show()
        Dim grid As DataGridView = frmfuseinfomanager.fuseeditorgrid
        ' On ATmega8, row 0 is hfuse bit 7; marking it reserved must put a read-only "-" in its
        ' description.
        click(grid, 0, 3)
        Assert.AreEqual("-", grid(2, 0).Value)
        Assert.IsTrue(grid(2, 0).ReadOnly)
        frmfuseinfomanager.cmdok.PerformClick()
        ' OK is then expected to name the first undescribed bit, hfuse bit 6, and write no file;
        ' AndAlso lets a missing folder pass too.
        CollectionAssert.AreEqual({"Description missing for bit 6 in hfuse"}, messages)
        Assert.IsFalse(IO.Directory.Exists(fusedir) AndAlso IO.Directory.GetFiles(fusedir).Any())
    End Sub

    <Test>
    Public Sub information_file_is_written_loaded_by_the_editor_and_read_back_by_the_manager()
        frmfuseeditor.cbochip.Text = "ATmega328P"
        describe()
        Assert.AreEqual("Fuse Information Saved", messages.Last())
        Assert.IsFalse(Application.OpenForms.OfType(Of ElsaNix.net.frmfuseinfomanager)().Any())
        Assert.IsTrue(IO.File.Exists(IO.Path.Combine(fusedir, "ATmega328Pfuseinfo.xml")))
        Assert.AreEqual({"0xFF", "0xD9", "0x62"}, {frmfuseeditor.txtefuse.Text, frmfuseeditor.txthfuse.Text, frmfuseeditor.txtlfuse.Text})
        ' The editor is expected to list 23 described rows, the 24 bits less the reserved efuse
        ' bit 7.
        Assert.AreEqual(23, frmfuseeditor.fusegrid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) r.Cells(0).Value <> ""))
        frmfuseeditor.cmdfuseinfo.PerformClick()
        Dim grid As DataGridView = frmfuseinfomanager.fuseeditorgrid
        ' Reopened, the manager must give back the "-" of the reserved row and the descriptions
        ' with their ampersand and angle brackets intact.
        Assert.AreEqual({"-", "efuse & <6>", "lfuse & <0>"}, {grid(2, 0).Value, grid(2, 1).Value, grid(2, 25).Value})
        Assert.AreEqual({True, True, False}, {grid(3, 0).Value, grid(4, row_of(grid, "hfuse", 5)).Value, grid(4, row_of(grid, "hfuse", 7)).Value})
    End Sub

    <Test>
    Public Sub ticks_typed_bytes_and_refresh_keep_bits_and_bytes_in_step()
        frmfuseeditor.cbochip.Text = "ATmega328P"
        describe()
        Dim grid As DataGridView = frmfuseeditor.fusegrid
        Assert.IsTrue(wait_for(Function() grid.Enabled))
        click(grid, row_of(grid, "hfuse", 7), 2)
        ' A ticked bit reads 0: ticking hfuse bit 7 turns 0xD9 into 0x59, and unticking it and
        ' then bit 5 gives 0xD9 Or 0x20, 0xF9.
        Assert.AreEqual("0x59", frmfuseeditor.txthfuse.Text)
        click(grid, row_of(grid, "hfuse", 7), 2)
        click(grid, row_of(grid, "hfuse", 5), 2)
        Assert.AreEqual("0xF9", frmfuseeditor.txthfuse.Text)
        frmfuseeditor.txthfuse.Text = "0x7F"
        frmfuseeditor.cmdapply.PerformClick()
        ' Applying 0x7F, 01111111, must tick only hfuse bit 7; lfuse 0x62 has bit 7 at 0, ticked,
        ' and bit 1 at 1, unticked.
        Assert.AreEqual({True, False, False}, {grid(2, row_of(grid, "hfuse", 7)).Value, grid(2, row_of(grid, "hfuse", 6)).Value, grid(2, row_of(grid, "hfuse", 0)).Value})
        Assert.AreEqual({True, False}, {grid(2, row_of(grid, "lfuse", 7)).Value, grid(2, row_of(grid, "lfuse", 1)).Value})
        messages.Clear()
        frmfuseeditor.txthfuse.Text = "0x7G"
        frmfuseeditor.cmdapply.PerformClick()
        frmfuseeditor.txtefuse.Text = ""
        frmfuseeditor.cmdapply.PerformClick()
        ' The bad hex digit and the blank efuse must each be reported, in that order.
        StringAssert.StartsWith("Invalid hfuse entered.", messages(0))
        Assert.AreEqual("efuse missing", messages(1))
        frmfuseeditor.cmdrefresh.PerformClick()
        ' Refresh brings back the saved defaults, so hfuse returns to 0xD9 rather than the applied
        ' 0x7F.
        Assert.AreEqual({"0xFF", "0xD9"}, {frmfuseeditor.txtefuse.Text, frmfuseeditor.txthfuse.Text})
    End Sub

    <Test>
    Public Sub ok_copies_the_bytes_only_to_a_main_window_showing_the_same_chip()
        frmmain.Show()
        Assert.IsTrue(wait_for(Function() frmmain.lblavrchip.Text = "ATmega328P"))
        ' The box is emptied so that a copy from the editor can be seen.
        frmmain.txthfuse.Text = ""
        frmfuseeditor.cbochip.Text = "ATmega328P"
        describe()
        frmfuseeditor.stop_textchanged = True
        frmfuseeditor.cbochip.Text = "ATmega328PB"
        ' With ATmega328PB in the editor while the main window shows ATmega328P, OK must be
        ' disabled and copy nothing; with matching chips it copies all three bytes and hides the
        ' editor.
        Assert.IsTrue(wait_for(Function() Not frmfuseeditor.cmdok.Enabled))
        frmfuseeditor.cmdok.PerformClick()
        Assert.AreEqual("", frmmain.txthfuse.Text)
        frmfuseeditor.stop_textchanged = True
        frmfuseeditor.cbochip.Text = "ATmega328P"
        Assert.IsTrue(wait_for(Function() frmfuseeditor.cmdok.Enabled))
        frmfuseeditor.cmdok.PerformClick()
        Assert.AreEqual({"0xFF", "0xD9", "0x62"}, {frmmain.txtefuse.Text, frmmain.txthfuse.Text, frmmain.txtlfuse.Text})
        Assert.IsFalse(frmfuseeditor.Visible)
    End Sub

    <Test>
    Public Sub shortcuts_are_checked_saved_once_and_chosen_in_the_main_window()
        ' The saves must be refused, in order, for no chip, no name, a comma in the name and an
        ' empty fuse box; the next save succeeds, and repeating it hits an existing name. Commas
        ' separate the fields of a shortcut line. Messages starting "This action cannot be undone"
        ' are left out of the comparison.
        frmfuseeditor.cmdsave.PerformClick()
        frmfuseeditor.stop_textchanged = True
        frmfuseeditor.cbochip.Text = "ATmega328P"
        frmfuseeditor.cmdsave.PerformClick()
        frmfuseeditor.txtpredefname.Text = "fast,clock"
        frmfuseeditor.cmdsave.PerformClick()
        frmfuseeditor.txtpredefname.Text = "fast clock"
        frmfuseeditor.txtefuse.Text = "0xFD"
        frmfuseeditor.txthfuse.Text = "0xDA"
        frmfuseeditor.cmdsave.PerformClick()
        frmfuseeditor.txtlfuse.Text = "0xFF"
        frmfuseeditor.cmdsave.PerformClick()
        frmfuseeditor.cmdsave.PerformClick()
        Dim said() As String = messages.Where(Function(m) Not m.StartsWith("This action cannot be undone")).ToArray()
        Assert.AreEqual("No chip Selected", said(0))
        StringAssert.StartsWith("The written string in the textbox will appear", said(1))
        Assert.AreEqual({"Use of comma is not allowed.", "Fuse values must be filled.", "Fuse Information Saved.", "Two different configuration names cannot be identical."}, said.Skip(2))
        frmmain.Show()
        Assert.IsTrue(wait_for(Function() frmmain.lblavrchip.Text = "ATmega328P"))
        ' Dropping down reloads the names from the shortcut file; with three values the line reads
        ' efuse, hfuse, lfuse, so "fast clock,0xFD,0xDA,0xFF" fills the boxes as asserted.
        raise(frmmain.cbopredef, "OnDropDown")
        frmmain.cbopredef.SelectedItem = "fast clock"
        Assert.AreEqual({"0xFD", "0xDA", "0xFF"}, {frmmain.txtefuse.Text, frmmain.txthfuse.Text, frmmain.txtlfuse.Text})
        frmfuseeditor.stop_textchanged = True
        frmfuseeditor.cbochip.Text = "ATmega8"
        frmfuseeditor.txtpredefname.Text = "slow clock"
        frmfuseeditor.cmdsave.PerformClick()
        ' When the chip is replugged with signature 1e9307, the timer's tick sees a new chip name
        ' and reloads cbopredef with only ATmega8's shortcut, whose two values fill hfuse and
        ' lfuse.
        replug("1e9307")
        Try
            Assert.IsTrue(wait_for(Function() frmmain.lblavrchip.Text = "ATmega8", 10))
            CollectionAssert.AreEqual({"slow clock"}, frmmain.cbopredef.Items)
            frmmain.cbopredef.SelectedIndex = 0
            Assert.AreEqual({"0xDA", "0xFF"}, {frmmain.txthfuse.Text, frmmain.txtlfuse.Text})
        Finally
            ' Switching back to 1e950f restores the ATmega328P that other tests wait for.
            replug("1e950f")
        End Try
    End Sub

    <Test>
    Public Sub string_encode_gives_base64_of_utf8()
        ' The UTF-8 bytes of "ab", 0x61 and 0x62, are 16 bits; padded out to 18 bits they make the
        ' three Base64 digits Y, W and I, and "=" fills the last place.
        Assert.AreEqual("YWI=", ElsaNix.net.mdlupdate.string_encode("ab"))
    End Sub
End Class
