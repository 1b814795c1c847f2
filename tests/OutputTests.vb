Imports PrintSetup
Imports Microsoft.SqlServer.Management.Smo

''' <summary>Preview, print and export of the checked objects, from the main window's commands through MainForm.ExecuteOutput.</summary>
Public Class OutputTests
    Private ReadOnly _errors As New List(Of String)
    Private ReadOnly _answered As New List(Of String)
    Private _table As Table
    Private _printFile As String

    ''' <summary>
    ''' Clicks a command of the main window's File menu (Preview, Print, Export) with the window
    ''' connected to the sample server and the first table's node checked under the server's (unless
    ''' check is False), answering the dialogs; gives the preview window, if any.
    ''' </summary>
    Private Function RunOutput(ByVal command As Func(Of MainForm, ToolStripItem), Optional ByVal check As Boolean = True) As PrintPreviewForm2
        Dim server As Server = SampleServer()
        PrintGlobals.CurrentServer = server
        _table = server.Databases(0).Tables(0)
        Using window As New MainForm()
            Dim root As TreeNode = window.TreeView.Nodes.Add(server.Name)
            root.Tag = New PrintGlobals.AnchorSettings With {.SmoObject = server}
            Dim node As TreeNode = root.Nodes.Add(_table.Name)
            node.Tag = New PrintGlobals.AnchorSettings With {.SmoObject = _table}
            node.Checked = check
            ' Sorting the columns looks them up under a hidden member name, which ends the table's report; it is off.
            Dim details As SortedList = PrintGlobals.UserOptions.Sections.GetEntry("Table").Items
            Dim sortFields As Object = details("SortFields")
            details.Remove("SortFields")
            AddHandler Application.Idle, AddressOf AnswerDialogs
            Try
                command(window).PerformClick()
            Finally
                RemoveHandler Application.Idle, AddressOf AnswerDialogs
                details("SortFields") = sortFields
                ' The output turned the error dialog back on; the other tests keep errors in the log.
                PrintGlobals.LoggingDisabled = True
            End Try
        End Using
        Return Application.OpenForms.OfType(Of PrintPreviewForm2).SingleOrDefault()
    End Function

    ''' <summary>
    ''' Stands in for the user at the modal dialogs: the error dialog is noted and closed; the others
    ''' are accepted, in the print dialog with "Print to file" ticked and _printFile as the file
    ''' asked for, when set.
    ''' </summary>
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If TypeOf form Is SplashForm2 Then
                _errors.Add(DirectCast(form, SplashForm2).detailsTextBox.Text)
                form.Close()
            ElseIf form.Modal AndAlso form.AcceptButton IsNot Nothing AndAlso form.GetType().Assembly Is GetType(Form).Assembly Then
                For Each control As Control In Controls(form)
                    If _printFile Is Nothing Then Exit For
                    If TypeOf control Is CheckBox AndAlso control.Text.Replace("&", "").EndsWith("file") Then DirectCast(control, CheckBox).Checked = True
                    If TypeOf control Is ComboBox AndAlso DirectCast(control, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then control.Text = _printFile
                Next
                _answered.Add(form.GetType().Name)
                form.AcceptButton.PerformClick()
            End If
        Next
    End Sub

    Private Shared Iterator Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        For Each control As Control In parent.Controls
            Yield control
            For Each inner As Control In Controls(control)
                Yield inner
            Next
        Next
    End Function

    <Fact>
    Public Sub PreviewShowsTheCheckedTable()
        Dim text As String
        Using preview As PrintPreviewForm2 = RunOutput(Function(w) w.EditMenu)
            text = DocumentText(preview.PreviewControl.Document)
        End Using
        Assert.Contains(_table.Name, text)
        Assert.Contains(_table.Columns(0).Name, text)
    End Sub

    <Fact>
    Public Sub PreviewWithNothingCheckedShowsTheMessageAndNoPages()
        Dim text As String
        Using preview As PrintPreviewForm2 = RunOutput(Function(w) w.EditMenu, False)
            text = DocumentText(preview.PreviewControl.Document)
        End Using
        Assert.Equal({"MessageBoxForm"}, _answered)
        Assert.Equal("", text)
    End Sub

    <Fact>
    Public Sub PrintToFileWritesThePages()
        _printFile = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        Try
            Assert.Null(RunOutput(Function(w) w.HelpMenu))
            Dim text As String = IO.File.ReadAllText(_printFile)
            Assert.Contains(_table.Name, text)
            Assert.Contains(_table.Columns(0).Name, text)
        Finally
            IO.File.Delete(_printFile)
        End Try
    End Sub

    <Fact>
    Public Sub PrintWithNoPrinterShowsTheError()
        RunOutput(Function(w) w.HelpMenu)
        Assert.Contains(_errors, Function(text) text.StartsWith(GetType(Drawing.Printing.InvalidPrinterException).FullName))
        Assert.Equal(PrintGlobals.enOperations.NO_OPERATION, PrintGlobals.CurrentOperation)
    End Sub

    <Fact>
    Public Sub ExportWritesTheFileTheCodeNames()
        Dim folder As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        Dim file As String = IO.Path.GetFullPath(PrintPreviewBuilder2.DecodeString(1710162958, 7))
        Try
            Assert.Null(RunOutput(Function(w) w.ToolsMenu))
            Dim text As String = IO.File.ReadAllText(file)
            Assert.Contains(_table.Name, text)
            Assert.Contains(_table.Columns(0).Name, text)
        Finally
            IO.File.Delete(file)
            Environment.CurrentDirectory = folder
        End Try
    End Sub
End Class
