''' <summary>
''' Runs avrdude and holds what the forms share around it: the temporary copy of a hex file, the
''' boards file, the chip list and fuse layout the installed avrdude knows, fuse byte conversions
''' and the fuse shortcut files.
''' </summary>
Public Class libavrdude
    Private tempfolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "ElsaNix")
    Private tempfile As String = ""
    ' Exit code of the last avrdude_command run; process_output_string judges the run by it.
    Private exitcode As Integer = 0

    Public Function folder_fix() As Integer
        Try
            If Not FileIO.FileSystem.DirectoryExists(tempfolder) Then
                FileIO.FileSystem.CreateDirectory(tempfolder)
            End If
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function copy_file_to_temp(ByVal file As String, ByRef tmpfile As String) As Integer
        Try
            tempfile = IO.Path.Combine(tempfolder, "upload.hex")
            FileIO.FileSystem.CopyFile(file, tempfile, True)
            tmpfile = tempfile
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function delete_temp_file() As Integer
        Try
            FileIO.FileSystem.DeleteFile(tempfile)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Runs exe, found on PATH, and waits for it. output gets all it printed, standard output
    ''' first and then standard error. Returns 0 when it could not be started.
    ''' </summary>
    Public Function avrdude_command(ByVal exe As String, ByVal args As String, ByRef output As String) As Integer
        Dim proc As New Process
        proc.StartInfo.FileName = exe
        proc.StartInfo.Arguments = args
        proc.StartInfo.UseShellExecute = False
        proc.StartInfo.CreateNoWindow = True
        proc.StartInfo.RedirectStandardOutput = True
        proc.StartInfo.RedirectStandardError = True
        Try
            proc.Start()
            ' Standard error is read alongside, so that neither pipe fills up and stalls avrdude.
            Dim errtext As Threading.Tasks.Task(Of String) = proc.StandardError.ReadToEndAsync()
            output = proc.StandardOutput.ReadToEnd() & errtext.Result
            proc.WaitForExit()
            exitcode = proc.ExitCode
            Return 1
        Catch ex As Exception
            output = "avrdude error: " & ex.Message
            exitcode = -1
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Gives output CR LF line ends, keeping only the last drawing of a line that was redrawn
    ''' after bare CRs. Returns 1 when the last avrdude run succeeded; the messages are shown only
    ''' when asked for.
    ''' </summary>
    Public Function process_output_string(ByRef output As String, ByVal showsuccess As Integer, ByVal showerror As Integer) As Integer
        Dim lines() As String = output.Replace(vbCrLf, vbLf).Split(vbLf)
        Dim errors As String = ""
        For i As Integer = 0 To lines.Length - 1
            lines(i) = lines(i).Substring(lines(i).LastIndexOf(vbCr) + 1)
            If lines(i).Contains("error") Then errors = errors & lines(i) & vbCrLf
        Next
        output = String.Join(vbCrLf, lines)
        If exitcode = 0 Then
            If showsuccess = 1 Then MsgBox("Done.")
            Return 1
        End If
        If showerror = 1 Then
            If errors = "" Then errors = output
            MsgBox(errors, MsgBoxStyle.Critical)
        End If
        Return 0
    End Function

    Private Function boards() As String()
        Dim boardfile As String = Application.StartupPath & "\boards.txt"
        If Not FileIO.FileSystem.FileExists(boardfile) Then Return New String() {}
        Return IO.File.ReadAllLines(boardfile)
    End Function

    ''' <summary>
    ''' Adds the name of each board in boards.txt, where each line is name,baud,mcu,protocol.
    ''' </summary>
    Public Sub getboardnames(ByRef cbo As ComboBox)
        For Each line As String In boards()
            If line.Contains(",") Then cbo.Items.Add(line.Split(","c)(0))
        Next
    End Sub

    Public Sub getboarddetails(ByVal name As String, ByRef baud As String, ByRef mcu As String, ByRef protocol As String)
        For Each line As String In boards()
            Dim fields() As String = line.Split(","c)
            If fields.Length = 4 AndAlso fields(0) = name Then
                baud = fields(1)
                mcu = fields(2)
                protocol = fields(3)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds the part names the installed avrdude lists for -p ?, from lines like
    ''' "m328p = ATmega328P".
    ''' </summary>
    Public Sub load_chip_list(ByRef cbo As ComboBox)
        For Each line As String In part_lines()
            cbo.Items.Add(line.Split("="c)(1).Trim())
        Next
    End Sub

    Private Function part_lines() As String()
        Dim output As String = ""
        avrdude_command("avrdude", "-p ?", output)
        Return output.Split(vbLf).Where(Function(line) line.Contains(" = ")).ToArray()
    End Function

    ''' <summary>
    ''' The part name avrdude guessed for the signature it read, from the line
    ''' "device signature = 0x1e950f (probably m328p)". "Unknown" when avrdude read a signature
    ''' but knows no part for it, and "" when no signature was read at all.
    ''' </summary>
    Public Function getchipname(ByVal output As String) As String
        If Not output.Contains("device signature = 0x") Then Return ""
        Dim pos As Integer = InStr(output, "(probably ")
        If pos = 0 Then Return "Unknown"
        Dim id As String = Mid(output, pos + 10).Split(")"c)(0)
        For Each line As String In part_lines()
            If line.Split("="c)(0).Trim() = id Then Return line.Split("="c)(1).Trim()
        Next
        Return "Unknown"
    End Function

    ''' <summary>
    ''' 111 when the part has efuse, hfuse and lfuse, 11 when it has hfuse and lfuse only, and 0
    ''' otherwise, read from the memories avrdude lists for the part.
    ''' </summary>
    Public Function getfuses(ByVal chip As String) As Integer
        If chip = "" Then Return 0
        Dim output As String = ""
        avrdude_command("avrdude", "-p """ & chip & "/S""", output)
        If Not (output.Contains("memory ""hfuse""") And output.Contains("memory ""lfuse""")) Then Return 0
        If output.Contains("memory ""efuse""") Then Return 111
        Return 11
    End Function

    Public Function verify_fuse_byte(ByVal text As String) As Integer
        If text Like "0x[0-9A-Fa-f][0-9A-Fa-f]" Then Return 1
        Return 0
    End Function

    Public Function hextodec(ByVal hex As String) As Integer
        Return Convert.ToInt32(hex, 16)
    End Function

    Public Function hextobin(ByVal hex As String) As String
        Return Convert.ToString(hextodec(hex), 2).PadLeft(8, "0"c)
    End Function

    ''' <summary>
    ''' The chip's fuse shortcuts, one a line: the name, then the fuse bytes, joined by commas.
    ''' </summary>
    Private Function fuse_file(ByVal chip As String) As String
        Return Application.StartupPath & "\Fusedir\" & chip & "fusevalues.txt"
    End Function

    Public Function set_fuse_file_value(ByVal chip As String, ByVal name As String, ByVal values() As String, ByVal count As Integer) As Integer
        Dim line As String = name
        Dim oldvalues(-1) As String
        If get_fuse_file_value(chip, name, oldvalues) > 0 Then Return -3
        For i As Integer = 0 To count - 1
            line = line & "," & values(i)
        Next
        Try
            FileIO.FileSystem.CreateDirectory(Application.StartupPath & "\Fusedir")
            IO.File.AppendAllText(fuse_file(chip), line & vbCrLf)
            Return 1
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Sub get_fuse_file_names(ByVal chip As String, ByRef cbo As ComboBox)
        cbo.Items.Clear()
        If Not FileIO.FileSystem.FileExists(fuse_file(chip)) Then Exit Sub
        For Each line As String In IO.File.ReadAllLines(fuse_file(chip))
            If line <> "" Then cbo.Items.Add(line.Split(","c)(0))
        Next
    End Sub

    ''' <summary>
    ''' Puts the bytes saved under name into values and returns how many there are, 0 when the
    ''' chip has no shortcut of that name.
    ''' </summary>
    Public Function get_fuse_file_value(ByVal chip As String, ByVal name As String, ByRef values() As String) As Integer
        If Not FileIO.FileSystem.FileExists(fuse_file(chip)) Then Return 0
        For Each line As String In IO.File.ReadAllLines(fuse_file(chip))
            Dim fields() As String = line.Split(","c)
            If fields(0) = name Then
                values = fields.Skip(1).ToArray()
                Return values.Length
            End If
        Next
        Return 0
    End Function
End Class
