''' <summary>
''' Fills a combo box with the serial port names the system reports and shows the first one. On an
''' empty list nothing is added. find_cboitem returns 1 if an item equals the string, otherwise 0.
''' </summary>
Module mdlspp
    Public Sub get_port_names(ByRef cbo As System.Windows.Forms.ComboBox)
        Dim port As String
        Dim portnames() As String
        portnames = System.IO.Ports.SerialPort.GetPortNames


        For Each port In portnames
            cbo.Items.Add(port)
            cbo.Text = cbo.Items(0).ToString
        Next
    End Sub

    Public Function find_cboitem(ByRef cbo As ComboBox, ByVal str As String) As Integer
        Dim cbx As Integer = 0

        For cbx = 0 To cbo.Items.Count - 1
            If cbo.Items(cbx) = str Then
                Return 1
            End If
        Next
        Return 0
    End Function

End Module
