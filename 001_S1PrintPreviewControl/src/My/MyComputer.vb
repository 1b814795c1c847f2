Namespace My

    Partial Friend Class MyComputer

        Friend Shared Function GetUpperBound(ByVal items As String(), ByVal rank As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
            Do While (key2 Xor key1) <> 90
            Loop
            Return UBound(items, rank)
        End Function

        Friend Shared Function SplitString(ByVal text As String, ByVal separators As Char(), ByVal key1 As Integer, ByVal key2 As Integer) As String()
            Do While (key2 Xor key1) <> 43
            Loop
            Return text.Split(separators)
        End Function

        Friend Shared Function ToStringValue(ByVal value As Object, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do While (key2 Xor key1) <> 89
            Loop
            Return CStr(value)
        End Function
    End Class
End Namespace
