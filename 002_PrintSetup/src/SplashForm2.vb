''' <summary>
''' The error dialog that PrintGlobals.LogError opens: the procedure and message of the exception,
''' with its full text below.
''' </summary>
Partial Friend NotInheritable Class SplashForm2

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Friend Sub ShowError(ByVal ex As Exception, ByVal procName As String)
        Me.Text = My.Application.Info.Title
        Me.messageLabel.Text = procName & ": " & ex.Message
        Me.detailsTextBox.Text = ex.ToString()
        Me.ShowDialog()
        Me.Dispose()
    End Sub

End Class
