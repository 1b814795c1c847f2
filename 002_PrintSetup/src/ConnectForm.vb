''' <summary>
''' Shown at start while the program is not registered. The user may register from here, or go
''' on unregistered with OK.
''' </summary>
Partial Friend NotInheritable Class ConnectForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Text = My.Application.Info.Title
        Me.messageLabel.Text = "This copy of " & My.Application.Info.Title & " is not registered."

    End Sub

    Private Sub registerButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles registerButton.Click
        Using keyForm As New ProductKeyForm()
            keyForm.ShowDialog(Me)
        End Using
        ' ProductKeyForm marks the options registered when it accepts a serial.
        If PrintGlobals.UserOptions.Connection.IsRegistered Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

End Class
