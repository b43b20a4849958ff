' Encodes a string as UTF-8 bytes and returns them as Base64 text.
Imports System.Text
Module mdlupdate
    Function string_encode(ByVal str_inp As String) As String
        Dim bytesin As Byte()
        Dim enc As New UTF8Encoding()
        bytesin = enc.GetBytes(str_inp)
        Return Convert.ToBase64String(bytesin)
    End Function
End Module
