' Stand-in for the USBasp programmer, which is not here. Found first on PATH as avrdude, it
' hands a run with -c usbasp to the stand-in chip (stubchip.exe) that socat links to the
' pseudo-terminal "usbasp" beside this file, as an stk500v1 programmer, and passes every other
' run to the installed avrdude unchanged.
Module avrdude
    Function Main(ByVal args() As String) As Integer
        Dim pty As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "usbasp")
        Dim argline As String = ""
        For i As Integer = 0 To args.Length - 1
            If args(i) = "usbasp" And i > 0 AndAlso args(i - 1) = "-c" Then
                argline = argline & " stk500v1 -P " & quote(pty) & " -b 115200"
            Else
                argline = argline & " " & quote(args(i))
            End If
        Next
        Dim run As New ProcessStartInfo("/usr/bin/avrdude", argline)
        run.UseShellExecute = False
        Dim proc As Process = Process.Start(run)
        proc.WaitForExit()
        Return proc.ExitCode
    End Function

    Function quote(ByVal arg As String) As String
        Return """" & arg.Replace("\", "\\").Replace("""", "\""") & """"
    End Function
End Module
