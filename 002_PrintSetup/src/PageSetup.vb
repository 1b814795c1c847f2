Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' The connect dialog. OK connects to the server through SMO and marks the session connected;
''' Cancel, or a failed connection, leaves the program disconnected.
''' </summary>
Partial Friend NotInheritable Class PageSetup

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Fills the fields from the saved connection settings, unless useDefaults is set, in which
    ''' case they keep the designer's defaults.
    ''' </summary>
    Friend Sub Initialize(ByVal useDefaults As Boolean)
        If Not useDefaults Then
            With PrintGlobals.UserOptions.Printing
                Me.serverTextBox.Text = .Server
                Me.loginTextBox.Text = .Login
                Me.windowsRadio.Checked = .IntegratedSecurity
                Me.sqlRadio.Checked = Not .IntegratedSecurity
            End With
        End If
    End Sub

    Private Sub windowsRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles windowsRadio.CheckedChanged
        ' Windows authentication uses the current account, so login and password are not asked.
        Me.loginTextBox.Enabled = Not Me.windowsRadio.Checked
        Me.passwordTextBox.Enabled = Not Me.windowsRadio.Checked
    End Sub

    Private Sub okButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okButton.Click
        Dim connection As ServerConnection

        Try
            connection = New ServerConnection(Trim(Me.serverTextBox.Text))
            connection.LoginSecure = Me.windowsRadio.Checked
            If Not connection.LoginSecure Then
                connection.Login = Me.loginTextBox.Text
                connection.Password = Me.passwordTextBox.Text
            End If
            connection.Connect()

            PrintGlobals.CurrentServer = New Server(connection)
            ' The settings are kept so the next connect, and the saved options, start from them.
            With PrintGlobals.UserOptions.Printing
                .Server = Trim(Me.serverTextBox.Text)
                .Login = Me.loginTextBox.Text
                .IntegratedSecurity = Me.windowsRadio.Checked
                .State = PrintGlobals.enApplicationStates.STATE_CONNECTED
            End With
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' The dialog stays open, so the user can correct the fields or cancel.
            PrintGlobals.LogError(ex, Me.Text)
        End Try
    End Sub

End Class
