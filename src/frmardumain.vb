''' <summary>
''' Uploads an Intel hex file to an Arduino-style board by building an avrdude command line from the
''' chosen port, baud rate and the board's mcu and protocol. Load fills the port and board lists
''' from saved settings, and both Load and closing the board drop-down call getboarddetails to
''' refresh the shared baud, mcu and protocol fields. The upload click copies the file to a temp
''' location, optionally pulses DTR, runs avrdude and deletes the temp copy. A timer keeps the port
''' list current, pausing while the port drop-down is open.
''' </summary>
Public Class frmardumain
    Private avrdude As New libavrdude
    ''' <summary>
    ''' Set only at the end of Load, so the board drop-down handler ignores events fired while the
    ''' form is still being filled.
    ''' </summary>
    Private brdsetok As Boolean
    ''' <summary>
    ''' Passed with mcu and protocol to getboarddetails, and read back after each call to set the
    ''' baud box and build the command line.
    ''' </summary>
    Private baud As String = ""
    Private protocol As String = ""
    Private mcu As String = ""
    ''' <summary>
    ''' False while the port list is dropped down, so the timer does not clear the items under the
    ''' user.
    ''' </summary>
    Private update_port_enabled As Boolean = True

    Private Sub bttnupload_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles bttnupload.Click

        Dim tempfile As String

        ' Both checks run before the button is disabled, so these early exits need no button
        ' restore.
        If cboboardname.Text = "" Then
            MsgBox("Select a board.")
            Exit Sub
        End If

        If Not (FileIO.FileSystem.FileExists(txtfilename.Text)) Then
            MsgBox("Specified file does not exist.")
            Exit Sub
        End If

        tempfile = ""
        bttnupload.Text = "Please Wait..."
        bttnupload.Enabled = False

        ' Every later failure path restores the button text and state changed just above.
        If avrdude.folder_fix() = 0 Then
            MsgBox("Fatal error!!!")
            bttnupload.Text = "Upload to arduino"
            bttnupload.Enabled = True
            Exit Sub
        End If

        ' Fills tempfile with the copy's path, which the -U argument below writes to flash; 1
        ' means success.
        If Not avrdude.copy_file_to_temp(txtfilename.Text, tempfile) = 1 Then
            MsgBox("Fatal Error in copying!!!")
            bttnupload.Text = "Upload to arduino"
            bttnupload.Enabled = True
            Exit Sub
        End If

        System.Threading.Thread.Sleep(100)

        Try
            ' Opens the port, pulses DTR four times ending low, then closes it so avrdude can open
            ' the port itself.
            If chktoggledtr.Checked = True Then
                With sp
                    .PortName = cboports.Text
                    ' Non-numeric baud text throws here and lands in the Catch, which still
                    ' deletes the temp file.
                    .BaudRate = cbobaud.Text
                    .Open()
                    If chktoggledtr.Checked = True Then
                        .DtrEnable = True
                        .DtrEnable = False
                        .DtrEnable = True
                        .DtrEnable = False
                        .DtrEnable = True
                        .DtrEnable = False
                        .DtrEnable = True
                        .DtrEnable = False
                    End If
                    .Close()
                End With
            End If
            ' With protocol arduino, port COM3 and baud 115200, the arguments begin "-c arduino -P
            ' COM3 -b 115200 -p".
            avrdude.avrdude_command("avrdude", "-c " & protocol & " -P " _
            & cboports.Text & " -b " & cbobaud.Text & " -p " & mcu & " -U flash:w:" _
            & tempfile & ":i", txtoutput.Text)

            avrdude.process_output_string(txtoutput.Text, 1, 0)
            ' Waits a second after processing the output before removing the temp file.
            System.Threading.Thread.Sleep(1000)
            If Not avrdude.delete_temp_file() = 1 Then
                MsgBox("Fatal Error in deleting!!!")
            End If
        Catch ex As Exception
            avrdude.delete_temp_file()
            MsgBox(ex.Message)
        End Try
        ' Runs after both success and a caught exception, so the button is always re-enabled here.
        bttnupload.Text = "Upload to arduino"
        bttnupload.Enabled = True

    End Sub

    Private Sub frmardumain_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load

        'find port names
        get_port_names(cboports)

        'find saved combo item
        If find_cboitem(cboports, My.Settings.comportname) = 1 Then
            cboports.Text = My.Settings.comportname
        End If

        'set settings of other options
        chktoggledtr.Checked = My.Settings.tdtr

        'lets load boardnames
        avrdude.getboardnames(cboboardname)
        ' The saved setting is an index into the list getboardnames fills; -1, saved with no board
        ' chosen, or an index past the last item leaves the board box empty.
        If My.Settings.boardname >= 0 And My.Settings.boardname < cboboardname.Items.Count Then
            cboboardname.Text = CStr(cboboardname.Items(My.Settings.boardname))
        End If

        ' Runs even when the board box was left empty by an invalid saved index.
        avrdude.getboarddetails(cboboardname.Text, baud, mcu, protocol)
        ' Only stk500v2 forces DTR toggling on; other protocols keep the saved checkbox state.
        If protocol = "stk500v2" Then
            chktoggledtr.Checked = True
        End If


        cbobaud.Text = baud
        brdsetok = True
    End Sub

    Private Sub grpfile_Enter(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles grpfile.Enter

    End Sub

    Private Sub bttnsave_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles bttnsave.Click

        My.Settings.comportname = cboports.Text
        ' Saves -1 when no board is selected, which Load treats as no saved board.
        My.Settings.boardname = cboboardname.SelectedIndex
        My.Settings.tdtr = chktoggledtr.Checked
        My.Settings.Save()

    End Sub

    
    Private Sub cboboardname_DropDownClosed(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles cboboardname.DropDownClosed

        If brdsetok Then
            avrdude.getboarddetails(cboboardname.Text, baud, mcu, protocol)
            If protocol = "stk500v2" Then
                chktoggledtr.Checked = True
            End If
            cbobaud.Text = baud
        End If

    End Sub

    Private Sub cboboardname_SelectedIndexChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cboboardname.SelectedIndexChanged


    End Sub

    Private Sub cboboardname_TextChanged(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles cboboardname.TextChanged


    End Sub

    Private Sub bttnbrowse_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles bttnbrowse.Click

        ofd.Filter = "Intel hex file|*.hex"
        ' The dialog result is ignored; on cancel FileName keeps its previous value, and upload
        ' rejects a path that does not exist.
        ofd.ShowDialog()
        txtfilename.Text = ofd.FileName


    End Sub

    

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cboports_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboports.DropDown
        update_port_enabled = False
    End Sub

    Private Sub cboports_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboports.DropDownClosed
        update_port_enabled = True
    End Sub

    Private Sub cboports_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboports.SelectedIndexChanged
    End Sub

    Private Sub tmrports_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrports.Tick
        Dim name As String = ""
        If update_port_enabled Then
            name = cboports.Text
            ' Rebuilds the list each tick, then restores the previous port if still present,
            ' otherwise falls back to the first port.
            cboports.Items.Clear()
            get_port_names(cboports)

            If find_cboitem(cboports, name) = 1 Then
                cboports.Text = name
            ElseIf cboports.Items.Count > 0 Then
                cboports.Text = cboports.Items(0)
                name = ""
            End If
        End If
    End Sub
End Class
