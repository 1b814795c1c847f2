''' <summary>
''' The window shown for a moment at start, before the connect dialog. It closes itself once
''' another window takes the focus.
''' </summary>
Partial Friend NotInheritable Class QueryForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.titleLabel.Text = My.Application.Info.Title & " " & My.Application.Info.Version.ToString()

    End Sub

    Private Sub QueryForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.Close()
    End Sub

End Class
