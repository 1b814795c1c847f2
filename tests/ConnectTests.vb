Imports PrintSetup

''' <summary>Connect, from the toolbar's connect button through ConnectToServer and its connect dialog (PageSetup), and the object tree it loads.</summary>
Public Class ConnectTests
    Private ReadOnly _errors As New List(Of String)
    Private _server As String
    Private _tries As Integer

    Public Sub New()
        StartProgram()
    End Sub

    ''' <summary>Clicks the connect button of a disconnected main window, typing this server into the connect dialog.</summary>
    Private Sub Connect(ByVal window As MainForm, ByVal server As String)
        _server = server
        _tries = 0
        PrintGlobals.UserOptions.Printing.State = PrintGlobals.enApplicationStates.STATE_DISCONNECTED
        PrintGlobals.CurrentServer = Nothing
        PrintGlobals.LoggingDisabled = False
        AddHandler Application.Idle, AddressOf AnswerDialogs
        Try
            window.ButtonEighth.PerformClick()
        Finally
            RemoveHandler Application.Idle, AddressOf AnswerDialogs
            PrintGlobals.LoggingDisabled = True
        End Try
    End Sub

    ''' <summary>The error dialog is noted and closed; the connect dialog gets the server and OK, and Cancel once it has been tried.</summary>
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        Dim forms As Form() = Application.OpenForms.Cast(Of Form).ToArray()
        Dim errorForm As SplashForm2 = forms.OfType(Of SplashForm2).FirstOrDefault()
        Dim dialog As PageSetup = forms.OfType(Of PageSetup).FirstOrDefault(Function(f) f.Visible)
        If errorForm IsNot Nothing Then
            _errors.Add(errorForm.detailsTextBox.Text)
            errorForm.Close()
        ElseIf dialog IsNot Nothing Then
            _tries += 1
            If _tries = 1 Then
                dialog.serverTextBox.Text = _server
                dialog.okButton.PerformClick()
            Else
                dialog.cancelBtn.PerformClick()
            End If
        End If
    End Sub

    <Fact>
    Public Sub ConnectsToACatalogueAndNotToAMissingOne()
        Using window As New MainForm()
            Connect(window, SamplePath & ".missing")
            Assert.Contains("ConnectionFailureException", Assert.Single(_errors))
            Assert.Equal(PrintGlobals.enApplicationStates.STATE_DISCONNECTED, PrintGlobals.UserOptions.Printing.State)
            Assert.Null(PrintGlobals.CurrentServer)

            Connect(window, SamplePath)
            Assert.Single(_errors)
            Assert.Equal(PrintGlobals.enApplicationStates.STATE_CONNECTED, PrintGlobals.UserOptions.Printing.State)
            Assert.Equal(SamplePath, PrintGlobals.CurrentServer.Name)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectingPutsTheServerWithItsPropertiesNodeInTheTree()
        Using window As New MainForm()
            Connect(window, SamplePath)
            Dim root As TreeNode = Assert.Single(window.TreeView.Nodes.Cast(Of TreeNode))
            Assert.Equal(SamplePath, root.Text)
            Assert.Same(PrintGlobals.CurrentServer, CType(root.Tag, PrintGlobals.AnchorSettings).SmoObject)
            Dim properties As TreeNode = root.Nodes(SamplePath & "_Prop_node")
            Assert.Same(properties, root.FirstNode)
            Assert.Same(PrintGlobals.CurrentServer, CType(properties.Tag, PrintGlobals.AnchorSettings).SmoObject)
        End Using
    End Sub
End Class
