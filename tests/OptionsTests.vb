Imports PrintSetup
Imports System.Xml

''' <summary>The options dialog, the settings file, the error dialog and the trace log.</summary>
Public Class OptionsTests
    ''' <summary>
    ''' Closes the message boxes the program shows on its way (an empty message catalog, a settings
    ''' section a file lacks, an error): a timer on the test's thread ticks inside their modal loops.
    ''' </summary>
    Private NotInheritable Class MessageBoxCloser
        Implements IDisposable
        Private ReadOnly ticker As New Timer() With {.Interval = 100}
        ''' <summary>The texts of the boxes it closed.</summary>
        Friend ReadOnly Closed As New List(Of String)
        Friend Sub New()
            AddHandler ticker.Tick, Sub()
                                        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                            If Not open.Modal Then Continue For
                                            Closed.Add(String.Join(" ", open.Controls.Cast(Of Control)().Select(Function(shown) shown.Text)))
                                            open.Close()
                                        Next
                                    End Sub
            ticker.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ticker.Dispose()
        End Sub
    End Class

    <Fact>
    Public Sub OptionsDialogOpensWithTheOptionsShowsItsSampleAndWritesBack()
        StartProgram()
        Dim options As ReportSettings = PrintGlobals.UserOptions
        ' What the settings' load gives and the start fixture leaves out: the dividers, the scale (at
        ' its largest), one id a font, and each object kind's shown name (the section attribute the
        ' dialog's tree shows).
        If options._dividers Is Nothing Then options._dividers = New PrintGlobals.DividerSettings(15) {}
        options.Scale.Value = 100
        Dim id As Integer
        For Each font As DictionaryEntry In options.Fonts.Items
            DirectCast(font.Value, S1PrintPreviewControl.clsFontItem).ID = id : id += 1
        Next
        Dim shownName As String = EncodedStrings.LookupString(1149209406, 8)
        For Each kind As String In options.Sections.GetValues()
            If Not options.Sections.GetEntry(kind).Items().ContainsKey(shownName) Then options.Sections.GetEntry(kind).Items().Add(shownName, New EncodedStrings() With {.PrimaryText = shownName, .SecondaryText = kind})
        Next
        Dim showGrid As Boolean = options.Margins.ShowGrid
        Dim margins As Decimal() = {options.PageSetup.Margins.Top, options.PageSetup.Margins.Left}
        options.Margins.ShowGrid = True
        Try
            Using closer As New MessageBoxCloser(), dialog As New PrintPreviewForm()
                dialog.LoadOptionsTabs()
                dialog.Show()
                Assert.True(dialog.CheckBox48.Checked)
                Assert.Contains(ObjectPrintPreview.DecodeString(273802149, 0), DocumentText(dialog.PrintPreviewControl25.Document))
                ' The third root of the page tree is the general page.
                dialog.TreeView21.SelectedNode = dialog.TreeView21.Nodes(2)
                Assert.Same(dialog.AdvancedTab, dialog.MainTabs.SelectedTab)
                dialog.CheckBox48.Checked = False
                Assert.False(options.Margins.ShowGrid)
                ' Each margin box writes the margin it was loaded from.
                dialog.RetryUpDown.Value = 3
                dialog.PortUpDown.Value = 2
                Assert.Equal({3D, 2D}, {options.PageSetup.Margins.Top, options.PageSetup.Margins.Left})
                dialog.Close()
            End Using
        Finally
            options.Margins.ShowGrid = showGrid
            options.PageSetup.Margins.Top = margins(0) : options.PageSetup.Margins.Left = margins(1)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsSavedThenLoadedKeepTheirValues()
        StartProgram()
        Dim fixture As ReportSettings = PrintGlobals.UserOptions, document As XmlDocument = PrintGlobals.ReportXml
        Dim file As String = IO.Path.GetTempFileName()
        Try
            ' Sections are found by hidden names, which stand as bare element names: a file holds the
            ' one section that is its root. The load stops at the first number whose default is hidden
            ' (the port), so the connection's section, read before it, is the one that comes back.
            PrintGlobals.ReportXml = New XmlDocument()
            PrintGlobals.ReportXml.AppendChild(PrintGlobals.ReportXml.CreateElement(EncodedStrings.LookupString(1149209290, 7)))
            PrintGlobals.UserOptions = New ReportSettings()
            PrintGlobals.UserOptions.Printing.Server = SamplePath
            PrintGlobals.UserOptions.Printing.Login = "sa"
            PrintGlobals.UserOptions.Printing.Timeout = 45
            Using closer As New MessageBoxCloser()
                PrintGlobals.UserOptions.SaveToFile(file)
            End Using
            PrintGlobals.UserOptions = New ReportSettings()
            PrintGlobals.UserOptions.ConfigurePrintSettings(file)
            Assert.Equal(SamplePath, PrintGlobals.UserOptions.Printing.Server)
            Assert.Equal("sa", PrintGlobals.UserOptions.Printing.Login)
            Assert.Equal(45, PrintGlobals.UserOptions.Printing.Timeout)
        Finally
            PrintGlobals.UserOptions = fixture
            PrintGlobals.ReportXml = document
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub ErrorsShowInTheErrorDialog()
        StartProgram()
        PrintGlobals.LoggingDisabled = False
        Try
            Using closer As New MessageBoxCloser()
                PrintGlobals.LogError(New InvalidOperationException("lost connection"), "ConnectToServer")
                Assert.Contains(closer.Closed, Function(shown) shown.Contains("ConnectToServer: lost connection"))
            End Using
        Finally
            PrintGlobals.LoggingDisabled = True
        End Try
    End Sub

    <Fact>
    Public Sub TraceLogKeepsWhatIsExported()
        StartProgram()
        Dim line As String = "trace " & Guid.NewGuid().ToString()
        ' A line carries the module and procedure of the last Record, which every procedure starts with.
        PrintGlobals.Logger.Record("OptionsTests", "TraceLogKeepsWhatIsExported")
        PrintGlobals.Logger.ExportLog(line)
        ' The log is the temp folder's file named after the application's assembly and a hidden suffix.
        Dim logs As String() = IO.Directory.GetFiles(IO.Path.GetTempPath(), "*" & ObjectPrintPreview.DecodeResourceString(676698597, 0))
        Assert.Contains(logs, Function(log) IO.File.ReadAllText(log).Contains(line))
    End Sub
End Class
