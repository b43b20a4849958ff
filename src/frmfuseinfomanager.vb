' Lets the user enter a description, a reserved flag and a default value for each bit of a chip's
' fuse bytes, and keeps them as one XML file per chip in a Fusedir folder beside the executable.
' On load, the grid is laid out from the fuse-count code that libavrdude.getfuses returns for the
' chip. Any saved file is then read back, with one getinfofromxml lookup per grid row. Changing
' the chip text rebuilds the blank layout. The OK button walks the same fixed row blocks, builds
' the XML text by hand, writes it, and hands control back to frmfuseeditor.
Imports System.Xml
Imports System.IO
''' <summary>
''' Grid columns: 0 is the fuse name, 1 the bit number, 2 the description, 3 the Reserved tick and 4
''' the default-value tick. Each fuse takes a block of eight rows, highest bit first, and blocks are
''' separated by a blank read-only row.
''' </summary>
Public Class frmfuseinfomanager
    ''' <summary>
    ''' Load, the chip TextChanged handler and cmdok_Click all use this object. The value 11 from
    ''' getfuses selects the hfuse/lfuse layout and 111 selects the efuse/hfuse/lfuse layout, and
    ''' both the grid and the saved file follow that value.
    ''' </summary>
    Dim avrdude As New libavrdude
    ''' <summary>
    ''' When the caller sets this before showing the form, the chip is fixed and the combo box is
    ''' locked. Left empty, the form uses the combo box text. cbochip_TextChanged overwrites it, and
    ''' cmdok_Click names the file from it.
    ''' </summary>
    Public mcuname As String

    Private Sub frmfuseinfomanager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim numfuses As Integer = 0
        If mcuname = "" Then
            mcuname = cbochip.Text

        Else
            ' Assigning the text can raise cbochip_TextChanged, which already lays out the grid;
            ' the Select below clears and lays it out again, so the end result is the same.
            cbochip.Text = mcuname
            cbochip.Enabled = False
        End If

        ' A code other than 11 or 111 matches no Case below, so the grid is left as it is.
        numfuses = avrdude.getfuses(mcuname)


        'Initializing the combobox with all the names of the chips supported by this copy 
        'of the avrdude
        avrdude.load_chip_list(cbochip)

        Select Case numfuses

            Case 11 'management for chips with hfuse and lfuse

                Dim rownum As Integer = 0

                fuseeditorgrid.Rows.Clear()
                'this loop initializes the grid with hfuse
                For rownum = 0 To 7

                    fuseeditorgrid.Rows.Add()

                    ' Bit numbers count down, so row 0 is bit 7 and row 7 is bit 0; cmdok_Click
                    ' recovers the number the same way, as 7 minus the row index.
                    fuseeditorgrid(1, rownum).Value = 7 - rownum
                    fuseeditorgrid(0, rownum).Value = "hfuse"

                Next
                ' This separator row gets no fuse name, so the description loop below skips it.
                fuseeditorgrid.Rows.Add()
                fuseeditorgrid.Rows(8).ReadOnly = True

                For rownum = 9 To 16
                    fuseeditorgrid.Rows.Add()

                    ' Row 9 gets 16 - 9 = 7 and row 16 gets 0, so the high-to-low order continues
                    ' after the separator.
                    fuseeditorgrid(1, rownum).Value = 16 - rownum
                    fuseeditorgrid(0, rownum).Value = "lfuse"

                Next

            ' Three blocks of eight plus separators at rows 8 and 17 make 26 rows; lfuse starts at
            ' row 18, which is bit 25 - 18 = 7.
            Case 111 'management for chips with efuse, hfuse and lfuse
                Dim rownum As Integer = 0
                fuseeditorgrid.Rows.Clear()

                'this loop initializes the grid with efuse
                For rownum = 0 To 7

                    fuseeditorgrid.Rows.Add()

                    fuseeditorgrid(1, rownum).Value = 7 - rownum
                    fuseeditorgrid(0, rownum).Value = "efuse"

                Next
                fuseeditorgrid.Rows.Add()
                fuseeditorgrid.Rows(8).ReadOnly = True

                For rownum = 9 To 16
                    fuseeditorgrid.Rows.Add()

                    fuseeditorgrid(1, rownum).Value = 16 - rownum
                    fuseeditorgrid(0, rownum).Value = "hfuse"

                Next
                fuseeditorgrid.Rows.Add()
                fuseeditorgrid.Rows(17).ReadOnly = True

                For rownum = 18 To 25
                    fuseeditorgrid.Rows.Add()

                    fuseeditorgrid(1, rownum).Value = 25 - rownum
                    fuseeditorgrid(0, rownum).Value = "lfuse"

                Next


        End Select
        Dim i As Integer
        ' The file name is the chip name followed by fuseinfo.xml, the same name cmdok_Click
        ' writes. With no file, the description, reserved and default columns stay empty.
        If FileIO.FileSystem.FileExists(Application.StartupPath & "\Fusedir\" & mcuname & "fuseinfo.xml") Then
            'Loading description data for the fuses here from the fuse information file

            Try
                Dim fusedata As String = ""
                Dim outstring As String = ""
                Dim isreserved As Integer = 0
                Dim bitnum As String = ""
                Dim fusename As String = ""

                'Loading the data in the file into "fusedata" variable
                Using reader As StreamReader = New StreamReader(Application.StartupPath & "\Fusedir\" & mcuname & "fuseinfo.xml")
                    ' The whole file is held as text because getinfofromxml takes the XML content
                    ' rather than a path.
                    fusedata = reader.ReadToEnd()
                    reader.Close()
                End Using


                Dim defval As Boolean
                'If fusedata loaded successfully from file into the string 
                For i = 0 To fuseeditorgrid.RowCount - 1
                    ' Separator rows hold Nothing in column 0, which VB's comparison treats as
                    ' equal to an empty string, so they are skipped.
                    If fuseeditorgrid.Rows(i).Cells(0).Value <> "" Then
                        fusename = fuseeditorgrid.Rows(i).Cells(0).Value
                        bitnum = fuseeditorgrid.Rows(i).Cells(1).Value

                        ' Each call parses the full text again and searches it for this fuse name
                        ' and bit number.
                        getinfofromxml(fusedata, fusename, bitnum, isreserved, outstring, defval)

                        ' An isreserved of 0 shows the stored description, and anything else,
                        ' including a bit missing from the file, is shown as reserved with "-".
                        If isreserved = 0 Then
                            fuseeditorgrid.Rows(i).Cells(2).Value = outstring
                        Else
                            fuseeditorgrid.Rows(i).Cells(2).Value = "-"
                            fuseeditorgrid.Rows(i).Cells(2).ReadOnly = True

                            ' Ticking Reserved here matches what the dirty-state handler does when
                            ' the user ticks it by hand.
                            fuseeditorgrid.Rows(i).Cells(3).Value = True

                        End If
                        Try
                            ' A failure while setting the default tick is swallowed, so the
                            ' remaining rows still load.
                            fuseeditorgrid.Rows(i).Cells(4).Value = defval
                        Catch ex As Exception

                        End Try
                    End If

                Next

            Catch ex As Exception
                ' A malformed file, or a bit element with fewer than two attributes, ends up here:
                ' the message is shown and the form closes.
                MsgBox(ex.Message)
                Me.Close()
            End Try

        End If
      
    End Sub

    ''' <summary>
    ''' Returns through the ByRef arguments the reserved flag, description and default of one bit of
    ''' one fuse. Attributes are read by position, not name. On a fuse element the first attribute
    ''' is its name. On a bit element the first is its number, the second isreserved and the
    ''' optional third defaultval, which is the order cmdok_Click writes them.
    ''' </summary>
    Private Sub getinfofromxml(ByVal xmlstring As String, ByVal fuse As String, ByVal bit As String, ByRef isrsv As Integer, ByRef returnstring As String, ByRef defval As Boolean)
        Dim xmlDoc As New XmlDocument
        Dim descriptionnode As XmlNode
        Dim numbernode As XmlAttribute
        Dim bitnodes As XmlNodeList
        Dim fusenodes As XmlNodeList
        Dim defaultvalue As Integer = 0
        Dim isreserved As Integer = 0

        ' Starts at 1, so a fuse or bit with no match in the file is reported as reserved, with
        ' defval False. On no match, returnstring is left as the caller passed it.
        isrsv = 1
        defval = False
        ' With no resolver, loading does not fetch external DTDs or entities.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.LoadXml(xmlstring)

        fusenodes = xmlDoc.GetElementsByTagName("fuse")

        For Each fusenode As XmlNode In fusenodes
            'getting into the child nodes <bit> tag of the fuse node as the description is a childnode of bit tag
            bitnodes = fusenode.ChildNodes
            For Each bitnode As XmlNode In bitnodes
                ' The first child of a bit element is taken as its description, the only child
                ' cmdok_Click writes inside a bit.
                descriptionnode = bitnode.ChildNodes(0)
                numbernode = bitnode.Attributes.Item(0)
                ' These reads happen before the fuse name is checked, so every bit before the
                ' match must carry at least two attributes. A non-numeric isreserved throws to the
                ' caller.
                isreserved = bitnode.Attributes.Item(1).Value
                Try
                    ' A bit without a usable third attribute lands in the Catch and gets default
                    ' 0.
                    defaultvalue = bitnode.Attributes.Item(2).Value

                Catch ex As Exception
                    defaultvalue = 0
                End Try

                ' Both tests compare text, so the grid's bit value, for example 5, must equal the
                ' number attribute "5".
                If fusenode.Attributes.Item(0).Value = fuse Then

                    If bit = numbernode.Value Then
                        isrsv = isreserved
                        ' Any nonzero default becomes True and 0 becomes False.
                        defval = (Convert.ToInt16(defaultvalue))
                        returnstring = descriptionnode.InnerText
                        ' The first matching bit wins; later duplicates of the same fuse and bit
                        ' are ignored.
                        Return
                    End If
                End If
            Next
        Next


    End Sub

    Private Sub cbochip_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbochip.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Lays out only blank rows for the newly typed or chosen chip. Unlike Load it reads no saved
    ''' file, so switching chips clears any text already entered. A chip whose code is neither 11
    ''' nor 111 leaves the old rows in place.
    ''' </summary>
    Private Sub cbochip_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbochip.TextChanged
        Dim numfuses As Integer = 0


        ' Keeping mcuname in step here means OK saves under the chip now shown.
        mcuname = cbochip.Text

        numfuses = avrdude.getfuses(mcuname)

        Select Case numfuses

            Case 11 'management for chips with hfuse and lfuse

                Dim rownum As Integer = 0

                fuseeditorgrid.Rows.Clear()
                'this loop initializes the grid with hfuse
                For rownum = 0 To 7

                    fuseeditorgrid.Rows.Add()

                    fuseeditorgrid(1, rownum).Value = 7 - rownum
                    fuseeditorgrid(0, rownum).Value = "hfuse"

                Next
                fuseeditorgrid.Rows.Add()
                fuseeditorgrid.Rows(8).ReadOnly = True

                For rownum = 9 To 16
                    fuseeditorgrid.Rows.Add()

                    fuseeditorgrid(1, rownum).Value = 16 - rownum
                    fuseeditorgrid(0, rownum).Value = "lfuse"

                Next

            Case 111 'management for chips with efuse, hfuse and lfuse
                Dim rownum As Integer = 0
                fuseeditorgrid.Rows.Clear()

                'this loop initializes the grid with efuse
                For rownum = 0 To 7

                    fuseeditorgrid.Rows.Add()

                    fuseeditorgrid(1, rownum).Value = 7 - rownum
                    fuseeditorgrid(0, rownum).Value = "efuse"

                Next
                fuseeditorgrid.Rows.Add()
                fuseeditorgrid.Rows(8).ReadOnly = True

                For rownum = 9 To 16
                    fuseeditorgrid.Rows.Add()

                    fuseeditorgrid(1, rownum).Value = 16 - rownum
                    fuseeditorgrid(0, rownum).Value = "hfuse"

                Next
                fuseeditorgrid.Rows.Add()
                fuseeditorgrid.Rows(17).ReadOnly = True

                For rownum = 18 To 25
                    fuseeditorgrid.Rows.Add()

                    fuseeditorgrid(1, rownum).Value = 25 - rownum
                    fuseeditorgrid(0, rownum).Value = "lfuse"

                Next

        End Select

    End Sub

    Private Sub cbofusebyte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cbofusebyte_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Builds the fuse info file from the grid, reading rows at the same fixed indices the layout
    ''' code uses. fusecount is fetched again, so the grid must still hold the layout for that code.
    ''' </summary>
    Private Sub cmdok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdok.Click

        Dim fusexmlfilename As String = mcuname + "fuseinfo.xml"

        ' Chr(34) is the double quote that wraps each attribute value.
        Dim fuseinfoxml As String = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & "?><mcu>"

        Dim fusedirectory As New DirectoryInfo(Application.StartupPath & "\Fusedir")


        Dim isrsrvd As Integer
        Dim defval As Short
        Dim parsestring() As String
        Dim fusecount As Integer = avrdude.getfuses(mcuname)

        Dim linecount As Integer = 0

        'setting default variables
        isrsrvd = 0
        defval = 0

        If Not fusedirectory.Exists Then
            Try
                ' If the folder cannot be created, the message is shown and nothing is written.
                MkDir(fusedirectory.FullName)
            Catch ex As Exception
                MsgBox(ex.Message)
                Return
            End Try
        End If

        ' For a code other than 111 or 11, the file holds only an empty mcu element.
        Select Case fusecount
            Case 111 'writing the details of the efuse
                fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "<fuse name=" & Chr(34) & "efuse" & Chr(34) & ">"
                For linecount = 0 To 7
                    'writing down the fuse data from the grid into the XML data
                    If fuseeditorgrid.Rows(linecount).Cells(3).Value = True Then
                        isrsrvd = 1
                    Else
                        isrsrvd = 0
                    End If
                    If fuseeditorgrid.Rows(linecount).Cells(4).Value = True Then
                        defval = 1
                    Else
                        defval = 0
                    End If

                    ' A reserved bit may have any description, normally "-". A non-reserved bit
                    ' must have text, and the first gap stops the save before anything is written.
                    If isrsrvd = 0 And fuseeditorgrid.Rows(linecount).Cells(2).Value = "" Then
                        MsgBox("Description missing for bit " & 7 - linecount & " in efuse")
                        Return
                    End If

                    ' The array is of String, so the Integer and Short items become decimal text;
                    ' row 2, for example, writes number "5". The attribute order here is what
                    ' getinfofromxml reads by position.
                    parsestring = {fuseinfoxml, ControlChars.NewLine & "<bit number=" & Chr(34), 7 - linecount, _
                                   Chr(34) & " isreserved=" & Chr(34), isrsrvd, Chr(34) & " defaultval=" & Chr(34), _
                                   defval, Chr(34) & ">"}

                    ' Escape turns markup characters such as < and & into entities so the text
                    ' cannot break the document; InnerText decodes them again on load.
                    fuseinfoxml = String.Concat(parsestring) & vbNewLine & _
                                            "<description>" & Security.SecurityElement.Escape(fuseeditorgrid.Rows(linecount).Cells(2).Value) & _
                                            "</description>"
                    fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "</bit>"


                Next
                fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "</fuse>"

                'writing the details of the hfuse 
                fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "<fuse name=" & Chr(34) & "hfuse" & Chr(34) & ">"
                ' Starting at 9 skips separator row 8; bit numbers come from 16 minus the row.
                For linecount = 9 To 16

                    'writing down the fuse data from the grid into the XML data
                    If fuseeditorgrid.Rows(linecount).Cells(3).Value = True Then
                        isrsrvd = 1
                    Else
                        isrsrvd = 0
                    End If

                    If fuseeditorgrid.Rows(linecount).Cells(4).Value = True Then
                        defval = 1
                    Else
                        defval = 0
                    End If

                    If isrsrvd = 0 And fuseeditorgrid.Rows(linecount).Cells(2).Value = "" Then
                        MsgBox("Description missing for bit " & 16 - linecount & " in hfuse")
                        Return
                    End If

                    parsestring = {fuseinfoxml, ControlChars.NewLine & "<bit number=" & Chr(34), 16 - linecount, _
                                   Chr(34) & " isreserved=" & Chr(34), isrsrvd, Chr(34) & " defaultval=" & Chr(34), _
                                   defval, Chr(34) & ">"}

                    fuseinfoxml = String.Concat(parsestring) & vbNewLine & _
                                            "<description>" & Security.SecurityElement.Escape(fuseeditorgrid.Rows(linecount).Cells(2).Value) & _
                                            "</description>"
                    fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "</bit>"

                Next
                fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "</fuse>"
                'writing the details of the lfuse
                fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "<fuse name=" & Chr(34) & "lfuse" & Chr(34) & ">"
                ' lfuse sits after the second separator at row 17, so row 18 is written as bit 7.
                For linecount = 18 To 25

                    'writing down the fuse data from the grid into the XML data
                    If fuseeditorgrid.Rows(linecount).Cells(3).Value = True Then
                        isrsrvd = 1
                    Else
                        isrsrvd = 0
                    End If

                    If fuseeditorgrid.Rows(linecount).Cells(4).Value = True Then
                        defval = 1
                    Else
                        defval = 0
                    End If

                    If isrsrvd = 0 And fuseeditorgrid.Rows(linecount).Cells(2).Value = "" Then
                        MsgBox("Description missing for bit " & 25 - linecount & " in lfuse")
                        Return
                    End If

                    parsestring = {fuseinfoxml, ControlChars.NewLine & "<bit number=" & Chr(34), 25 - linecount, _
                                   Chr(34) & " isreserved=" & Chr(34), isrsrvd, Chr(34) & " defaultval=" & Chr(34), _
                                   defval, Chr(34) & ">"}

                    fuseinfoxml = String.Concat(parsestring) & vbNewLine & _
                                            "<description>" & Security.SecurityElement.Escape(fuseeditorgrid.Rows(linecount).Cells(2).Value) & _
                                            "</description>"
                    fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "</bit>"

                Next
                fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "</fuse>"

            ' The two-fuse layout puts hfuse in rows 0 to 7 and lfuse in rows 9 to 16.
            Case 11 'the writing functions if the uC had 2 fuse bytes

                fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "<fuse name=" & Chr(34) & "hfuse" & Chr(34) & ">"
                For linecount = 0 To 7
                    'writing down the fuse data from the grid into the XML data
                    If fuseeditorgrid.Rows(linecount).Cells(3).Value = True Then
                        isrsrvd = 1
                    Else
                        isrsrvd = 0
                    End If
                    If fuseeditorgrid.Rows(linecount).Cells(4).Value = True Then
                        defval = 1
                    Else
                        defval = 0
                    End If

                    If isrsrvd = 0 And fuseeditorgrid.Rows(linecount).Cells(2).Value = "" Then
                        MsgBox("Description missing for bit " & 7 - linecount & " in hfuse")
                        Return
                    End If

                    parsestring = {fuseinfoxml, ControlChars.NewLine & "<bit number=" & Chr(34), 7 - linecount, _
                                   Chr(34) & " isreserved=" & Chr(34), isrsrvd, Chr(34) & " defaultval=" & Chr(34), _
                                   defval, Chr(34) & ">"}

                    fuseinfoxml = String.Concat(parsestring) & vbNewLine & _
                                            "<description>" & Security.SecurityElement.Escape(fuseeditorgrid.Rows(linecount).Cells(2).Value) & _
                                            "</description>"
                    fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "</bit>"
                Next
                fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "</fuse>"


                fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "<fuse name=" & Chr(34) & _
                              "lfuse" & Chr(34) & ">"

                ' Row 9 here is lfuse bit 7, as laid out in Load.
                For linecount = 9 To 16
                    'writing down the fuse data from the grid into the XML data
                    If fuseeditorgrid.Rows(linecount).Cells(3).Value = True Then
                        isrsrvd = 1
                    Else
                        isrsrvd = 0
                    End If
                    If fuseeditorgrid.Rows(linecount).Cells(4).Value = True Then
                        defval = 1
                    Else
                        defval = 0
                    End If

                    If isrsrvd = 0 And fuseeditorgrid.Rows(linecount).Cells(2).Value = "" Then
                        MsgBox("Description missing for bit " & 16 - linecount & " in lfuse")
                        Return
                    End If

                    parsestring = {fuseinfoxml, ControlChars.NewLine & "<bit number=" & Chr(34), 16 - linecount, _
                                   Chr(34) & " isreserved=" & Chr(34), isrsrvd, Chr(34) & " defaultval=" & Chr(34), _
                                   defval, Chr(34) & ">"}

                    fuseinfoxml = String.Concat(parsestring) & vbNewLine & _
                                            "<description>" & Security.SecurityElement.Escape(fuseeditorgrid.Rows(linecount).Cells(2).Value) & _
                                            "</description>"
                    fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "</bit>"

                Next
                fuseinfoxml = fuseinfoxml + ControlChars.NewLine & "</fuse>"

        End Select
        ' Closing the root element completes the document that Load will later parse.
        fuseinfoxml = fuseinfoxml + ControlChars.NewLine + "</mcu>"

        Try
            ' A StreamWriter opened on a path replaces any existing file of that name.
            Using writer As StreamWriter = New StreamWriter(Application.StartupPath & "\Fusedir\" & fusexmlfilename)

                writer.Write(fuseinfoxml)
                writer.Close()

            End Using
            MsgBox("Fuse Information Saved")
            ' Calls frmfuseeditor's refresh click handler with this click's arguments, then brings
            ' that form forward before this one closes.
            frmfuseeditor.cmdrefresh_Click(sender, e)
            frmfuseeditor.BringToFront()
            Me.Close()

        Catch ex As Exception
            ' A write failure shows the message and closes the form without saving.
            MsgBox(ex.Message)
            Me.Close()
        End Try


    End Sub


    Private Sub fuseeditorgrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles fuseeditorgrid.CellContentClick
        ' As in the fuse editor, a Reserved tick is handed on here where Mono raises no
        ' CurrentCellDirtyStateChanged.
        If e.ColumnIndex = 3 AndAlso CBool(fuseeditorgrid.CurrentCell.EditedFormattedValue) <> CBool(fuseeditorgrid.CurrentCell.Value) Then
            fuseeditorgrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
            fuseeditorgrid_CurrentCellDirtyStateChanged(sender, e)
        End If
    End Sub

    Private Sub fuseeditorgrid_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles fuseeditorgrid.CellValueChanged

    End Sub

    ''' <summary>
    ''' Keeps the description cell in step with the Reserved tick in column 3; a change in any other
    ''' column returns at once.
    ''' </summary>
    Private Sub fuseeditorgrid_CurrentCellDirtyStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fuseeditorgrid.CurrentCellDirtyStateChanged

        Dim reservedcell As DataGridViewCheckBoxCell
        If fuseeditorgrid.CurrentCellAddress.X = 3 Then
            reservedcell = fuseeditorgrid.CurrentRow.Cells(3)
        Else
            Return
        End If

        If fuseeditorgrid.IsCurrentCellDirty Then
            ' A check box edit stays pending until committed, so committing first makes
            ' reservedcell.Value hold the new tick rather than the old one.
            fuseeditorgrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

        If reservedcell.Value = True Then
            ' A reserved bit gets "-" as its description, which also satisfies the
            ' missing-description check in cmdok_Click.
            fuseeditorgrid.CurrentRow.Cells(2).Value = "-"
            fuseeditorgrid.CurrentRow.Cells(2).ReadOnly = True

        Else
            ' Unticking makes the cell editable again but leaves the "-" in it until the user
            ' types over it.
            fuseeditorgrid.CurrentRow.Cells(2).ReadOnly = False

        End If
        'end of fuse information management for the editor


    End Sub

    ''' <summary>
    ''' Closes without writing, so any edits in the grid are discarded.
    ''' </summary>
    Private Sub cmdcancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancel.Click
        Me.Close()
    End Sub
End Class
