Imports C1.C1Preview

''' <summary>What a document holds, read back the way the preview control's Save writes it.</summary>
Friend Module Support
    Friend Function DocumentText(ByVal document As Object) As String
        Dim file As String = System.IO.Path.GetTempFileName()
        Try
            Dim multi As C1MultiDocument = TryCast(document, C1MultiDocument)
            If multi Is Nothing Then
                Dim wrapper As New S1PrintPreviewControl.S1MultiDocument()
                wrapper.AddDocument(DirectCast(document, S1PrintPreviewControl.S1PrintDocument), False)
                multi = wrapper
            End If
            multi.Export(file)
            Return System.IO.File.ReadAllText(file)
        Finally
            System.IO.File.Delete(file)
        End Try
    End Function
End Module
