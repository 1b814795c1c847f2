Imports C1.C1Preview

''' <summary>What a document holds, read back the way the preview control's Save writes it.</summary>
Friend Module Support
    Friend Function DocumentText(ByVal document As Object) As String
        Dim file As String = System.IO.Path.GetTempFileName()
        Try
            If TypeOf document Is C1MultiDocument Then
                DirectCast(document, C1MultiDocument).Export(file)
            Else
                DirectCast(document, C1PrintDocument).Export(file)
            End If
            Return System.IO.File.ReadAllText(file)
        Finally
            System.IO.File.Delete(file)
        End Try
    End Function
End Module
