Namespace S1PrintPreviewControl
''' <summary>
''' Appends an exception, with the time and its stack trace, to an error-log file.
''' </summary>
Friend Class ErrorReport
    Implements IDisposable

    Private writer As System.IO.StreamWriter

    Public Sub WriteError(ByVal pErr As Exception, ByVal strLogFile As String)
        writer = New System.IO.StreamWriter(System.IO.Path.Combine(System.IO.Path.GetTempPath(), strLogFile), True)
        writer.WriteLine(Now.ToString("s") & " " & pErr.GetType().FullName & ": " & pErr.Message)
        writer.WriteLine(pErr.StackTrace)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If writer IsNot Nothing Then writer.Dispose()
        writer = Nothing
    End Sub
End Class
End Namespace
