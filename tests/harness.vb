<Assembly: Apartment(Threading.ApartmentState.STA)>

''' <summary>
''' Starts the stand-in board on /dev/ttyUSB0 and the stand-in programmer before all tests, and
''' stops them after.
''' </summary>
<SetUpFixture>
Public Class standins
    <OneTimeSetUp>
    Public Sub start()
        board = start_standin("/dev/ttyUSB0", "1e950f")
        start_programmer("1e950f")
        closer.Start()
    End Sub

    <OneTimeTearDown>
    Public Sub [stop]()
        closer.Stop()
        board.Kill()
        programmer.Kill()
    End Sub
End Class

Public Module harness
    Public board As Process
    Public programmer As Process
    ' What each message box said, in order; the boxes are answered with answer.
    Public messages As New List(Of String)
    Public answer As DialogResult = DialogResult.Yes
    ' A file dialog that opens is given this file and accepted.
    Public dialog_file As String = ""
    Public WithEvents closer As New Timer With {.Interval = 100}

    Public ReadOnly Property frmmain As ElsaNix.net.frmmain
        Get
            Return ElsaNix.net.My.MyProject.Forms.frmmain
        End Get
    End Property

    Public ReadOnly Property frmardumain As ElsaNix.net.frmardumain
        Get
            Return ElsaNix.net.My.MyProject.Forms.frmardumain
        End Get
    End Property

    Public ReadOnly Property frmfuseeditor As ElsaNix.net.frmfuseeditor
        Get
            Return ElsaNix.net.My.MyProject.Forms.frmfuseeditor
        End Get
    End Property

    Public ReadOnly Property frmfuseinfomanager As ElsaNix.net.frmfuseinfomanager
        Get
            Return ElsaNix.net.My.MyProject.Forms.frmfuseinfomanager
        End Get
    End Property

    Public Function start_standin(ByVal link As String, ByVal signature As String) As Process
        IO.File.Delete(link)
        Dim stubchip As String = IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "stubs", "bin", "stubchip.exe")
        Dim run As New ProcessStartInfo("socat", "PTY,link=" & link & ",raw,echo=0 ""EXEC:mono " & stubchip & " " & signature & """")
        run.UseShellExecute = False
        Dim socat As Process = Process.Start(run)
        wait_for(Function() IO.File.Exists(link))
        Return socat
    End Function

    ''' <summary>
    ''' Unplugs the stand-in programmer and plugs it in again with a chip of this signature.
    ''' </summary>
    Public Sub replug(ByVal signature As String)
        programmer.Kill()
        programmer.WaitForExit()
        start_programmer(signature)
    End Sub

    Public Sub start_programmer(ByVal signature As String)
        programmer = start_standin(IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "stubs", "bin", "usbasp"), signature)
    End Sub

    ''' <summary>
    ''' Lets the forms run until done gives True or the seconds pass; returns done's last answer.
    ''' </summary>
    Public Function wait_for(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 15) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until done() Or Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function

    Public Sub pump(ByVal seconds As Double)
        Dim until As Date = Now.AddSeconds(seconds)
        wait_for(Function() Now > until)
    End Sub

    Private Sub closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.GetType().Name.Contains("MessageBox") Then
                messages.Add(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                f.DialogResult = answer
            ElseIf f.GetType().Name = "DialogForm" And f.Text = "Open" Then
                f.Controls.OfType(Of ComboBox)().Last(Function(c) c.GetType() Is GetType(ComboBox)).Text = dialog_file
                f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Calls a control's protected On... method, as the control does for a user's action.
    ''' </summary>
    Public Sub raise(ByVal target As Control, ByVal method As String)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Writes an Intel hex file of two 16-byte records counting up from first.
    ''' </summary>
    Public Function make_hex(ByVal path As String, ByVal first As Integer) As String
        Dim lines As New List(Of String)
        For rec As Integer = 0 To 1
            Dim bytes As New List(Of Integer) From {16, 0, rec * 16, 0}
            For i As Integer = 0 To 15
                bytes.Add((first + rec * 16 + i) Mod 256)
            Next
            bytes.Add((256 - bytes.Sum() Mod 256) Mod 256)
            lines.Add(":" & String.Concat(bytes.Select(Function(b) b.ToString("X2"))))
        Next
        lines.Add(":00000001FF")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        IO.File.WriteAllLines(path, lines)
        Return path
    End Function

    ''' <summary>
    ''' The first 32 data bytes of an Intel hex file, 0xFF where it holds none, as avrdude leaves
    ''' out blank bytes at the end.
    ''' </summary>
    Public Function hex_bytes(ByVal path As String) As Byte()
        Dim memory() As Byte = Enumerable.Repeat(CByte(&HFF), 32).ToArray()
        For Each line As String In IO.File.ReadAllLines(path)
            Dim address As Integer = Convert.ToInt32(line.Substring(3, 4), 16)
            For i As Integer = 0 To Convert.ToInt32(line.Substring(1, 2), 16) - 1
                If line.Substring(7, 2) = "00" And address + i < 32 Then memory(address + i) = Convert.ToByte(line.Substring(9 + i * 2, 2), 16)
            Next
        Next
        Return memory
    End Function
End Module
