' Stand-in for an AVR chip (an ATmega328P unless another signature is given), since no board or
' programmer is attached here. It answers on standard input and output the STK500 v1 commands
' that avrdude sends with -c arduino and -c stk500v1, and keeps its flash, EEPROM, fuses and lock
' byte while it runs. socat links it to a pseudo-terminal. Usage: stubchip.exe [signature], for
' example stubchip.exe 1e950f.
Module stubchip
    Dim inp As IO.Stream = Console.OpenStandardInput()
    Dim outp As IO.Stream = Console.OpenStandardOutput()
    Dim flash(32767) As Byte
    Dim eeprom(1023) As Byte
    Dim signature() As Byte = {&H1E, &H95, &HF}
    Dim lfuse As Byte = &H62
    Dim hfuse As Byte = &HD9
    Dim efuse As Byte = &HFF
    Dim lockbyte As Byte = &HFF
    Dim calibration As Byte = &H9C
    Dim parameters(255) As Byte
    Dim address As Integer = 0

    Sub Main(ByVal args() As String)
        If args.Length > 0 Then
            For i As Integer = 0 To 2
                signature(i) = Convert.ToByte(args(0).Substring(i * 2, 2), 16)
            Next
        End If
        erase_chip()
        parameters(&H80) = 2 'hardware version
        parameters(&H81) = 1 'software version 1.18
        parameters(&H82) = 18
        parameters(&H84) = 50 'target voltage 5.0 V
        parameters(&H85) = 50
        Do
            Dim cmd As Integer = inp.ReadByte()
            If cmd < 0 Then Exit Do
            Select Case cmd
                Case &H30, &H50, &H51 'get sync, enter and leave program mode
                    reply(eop(), {})
                Case &H31 'sign on
                    reply(eop(), Text.Encoding.ASCII.GetBytes("AVR STK"))
                Case &H40 'set parameter
                    Dim p() As Byte = take(2)
                    Dim ok As Boolean = eop()
                    If ok Then parameters(p(0)) = p(1)
                    reply(ok, {})
                Case &H41 'get parameter
                    Dim p() As Byte = take(1)
                    reply(eop(), {parameters(p(0))})
                Case &H42 'set device: 20 bytes of part settings
                    take(20)
                    reply(eop(), {})
                Case &H45 'set device, extended: a length byte, then the rest
                    take(take(1)(0) - 1)
                    reply(eop(), {})
                Case &H52 'chip erase
                    Dim ok As Boolean = eop()
                    If ok Then erase_chip()
                    reply(ok, {})
                Case &H55 'load address: in words for flash, in bytes for EEPROM
                    Dim a() As Byte = take(2)
                    address = a(0) + a(1) * 256
                    reply(eop(), {})
                Case &H56 'universal: one four-byte serial programming instruction
                    Dim c() As Byte = take(4)
                    If eop() Then reply(True, {universal(c)}) Else reply(False, {})
                Case &H64 'program page
                    Dim h() As Byte = take(3)
                    Dim data() As Byte = take(h(0) * 256 + h(1))
                    If eop() Then
                        Array.Copy(data, 0, memory(h(2)), offset(h(2)), data.Length)
                        reply(True, {})
                    Else
                        reply(False, {})
                    End If
                Case &H74 'read page
                    Dim h() As Byte = take(3)
                    Dim data(h(0) * 256 + h(1) - 1) As Byte
                    Array.Copy(memory(h(2)), offset(h(2)), data, 0, data.Length)
                    reply(eop(), data)
                Case &H75 'read signature
                    reply(eop(), signature)
                Case Else
                    reply(False, {})
            End Select
        Loop
    End Sub

    Function memory(ByVal memtype As Byte) As Byte()
        If memtype = AscW("E") Then Return eeprom
        Return flash
    End Function

    Function offset(ByVal memtype As Byte) As Integer
        If memtype = AscW("E") Then Return address
        Return address * 2
    End Function

    Sub erase_chip()
        For i As Integer = 0 To flash.Length - 1
            flash(i) = &HFF
        Next
        For i As Integer = 0 To eeprom.Length - 1
            eeprom(i) = &HFF
        Next
        lockbyte = &HFF
    End Sub

    ''' <summary>
    ''' Carries out the AVR serial programming instruction in c and returns the byte the chip
    ''' shifts out with its last byte.
    ''' </summary>
    Function universal(ByVal c() As Byte) As Byte
        Select Case c(0) * 256 + c(1)
            Case &H3000 : Return signature(c(2) Mod 3)
            Case &H3800 : Return calibration
            Case &H5000 : Return lfuse
            Case &H5808 : Return hfuse
            Case &H5008 : Return efuse
            Case &H5800 : Return lockbyte
            Case &HACA0 : lfuse = c(3)
            Case &HACA8 : hfuse = c(3)
            Case &HACA4 : efuse = c(3)
            Case &HACE0 : lockbyte = c(3) Or &HC0
            Case &HAC80 : erase_chip()
        End Select
        Return c(3)
    End Function

    Function take(ByVal count As Integer) As Byte()
        Dim buf(count - 1) As Byte
        For i As Integer = 0 To count - 1
            Dim b As Integer = inp.ReadByte()
            If b < 0 Then End
            buf(i) = b
        Next
        Return buf
    End Function

    ''' <summary>
    ''' Reads the end-of-packet byte every command ends with; False when another byte came.
    ''' </summary>
    Function eop() As Boolean
        Return take(1)(0) = &H20
    End Function

    ''' <summary>
    ''' Answers in sync with the data and OK, or out of sync when the packet was not whole.
    ''' </summary>
    Sub reply(ByVal insync As Boolean, ByVal data() As Byte)
        If insync Then
            outp.WriteByte(&H14)
            outp.Write(data, 0, data.Length)
            outp.WriteByte(&H10)
        Else
            outp.WriteByte(&H15)
        End If
        outp.Flush()
    End Sub
End Module
