' Stand-in for the outside Utilities library: the helpers the program calls.
Namespace Global.Utilities.IsDataType
    Public Module IsDataType
        ''' <summary>
        ''' True for one or more hex digits, with an optional 0x prefix.
        ''' </summary>
        Function HexString(text As String) As Boolean
            Dim digits As String = If(text.StartsWith("0x", StringComparison.OrdinalIgnoreCase), text.Substring(2), text)
            Return digits.Length > 0 AndAlso digits.All(AddressOf Uri.IsHexDigit)
        End Function
    End Module
End Namespace

Namespace Global.Utilities
    Public Module Main
        ''' <summary>
        ''' Reads hex digits, with an optional 0x prefix.
        ''' </summary>
        Function HexToUInt(text As String) As UInt32
            Return Convert.ToUInt32(text, 16)
        End Function

        Sub FillByteArray(array As Byte(), value As Byte)
            For i = 0 To array.Length - 1
                array(i) = value
            Next
        End Sub
    End Module
End Namespace
