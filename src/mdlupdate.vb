Imports System.Text
Module mdlupdate
    ''' <summary>
    ''' Encodes the UTF-8 bytes of the input as Base64; for example, "ab" gives "YWI=".
    ''' </summary>
    Function string_encode(ByVal str_inp As String) As String
        Dim strtemp As String = "a"
        Dim bytesin As Byte()
        Dim substr As String
        Dim enc As New UTF8Encoding()
        substr = str_inp
        ReDim bytesin(str_inp.Length)
        bytesin = enc.GetBytes(substr)
        strtemp = Convert.ToBase64String(bytesin)
        Return strtemp
    End Function
End Module
