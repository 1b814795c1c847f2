Imports PrintSetup
Imports S1PrintPreviewControl
Imports Microsoft.SqlServer.Management.Smo

' The program keeps its state in globals (PrintGlobals): one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's globals as its start sets them, unregistered, with a font entry for every style token
''' and the report colours (the settings that would hold them are read under hidden names), and the sample catalogue.
''' </summary>
Friend Module ProgramSupport
    Friend ReadOnly SamplePath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/servers/sample.xml"))

    Friend Sub StartProgram()
        ' Errors are logged, not shown in the modal error dialog (ExecuteOutput clears the switch).
        PrintGlobals.LoggingDisabled = True
        If PrintGlobals.UserOptions IsNot Nothing Then Return
        ' The SQL keywords file that script listings read, as the program's build ships it beside
        ' the program under the name it computes (LanguageRegistry.LoadLanguage).
        Dim keywords As String = IO.Path.GetDirectoryName(GetType(ReportBuilder).Assembly.Location) & EncodedStrings.LookupString(1149208787, 0)
        If Not IO.File.Exists(keywords) Then IO.File.WriteAllText(keywords, "<root />")
        ' The object-tree layout that a connect loads, beside the entry program (here the test runner) as LoadObjectTree reads it.
        Dim layout As String = IO.Path.Combine(PrintSetup.My.MyProject.Application.Info.DirectoryPath, PrintPreviewBuilder2.DecodeString(1710163827, 1))
        If Not IO.File.Exists(layout) Then IO.File.WriteAllText(layout, "<root />")
        PrintGlobals.Logger = New TraceLogger()
        PrintGlobals.UserOptions = New ReportSettings()
        PrintGlobals.MessageCatalog = New SQLServerPrint.clsMessages()
        For Each name As String In [Enum].GetNames(GetType(enFonts))
            PrintGlobals.UserOptions.Fonts.Items.Add(name, 0, name, "Arial", 10, "Black", "", False, False, False, False, True, False)
        Next
        With PrintGlobals.UserOptions.Margins
            .TextColor = "Black"
            .HeaderBackColor = "LightGray"
            .GridLineColor = "Gray"
            .BorderColor = "Gray"
        End With
        PrintGlobals.UserOptions.Connection.UserName = ""
        PrintGlobals.UserOptions.Connection.SerialNumber = ""
        ' Every detail of every kind of object switched on, as the options' sections would hold it.
        For Each kind As String In New String() {"Server", "Database", "Table", "View", "StoredProcedure", "UserDefinedFunction", "DatabaseDdlTrigger", "SqlAssembly", "UserDefinedDataType", "Rule", "Default", "User", "DatabaseRole", "ApplicationRole", "Schema", "Login", "ServerRole"}
            Dim details As New SortedList()
            For Each level As String In [Enum].GetNames(GetType(PrintGlobals.enDetailLevel))
                details.Add(level.Substring(2), New EncodedStrings() With {.PrimaryText = level.Substring(2), .SecondaryText = "1"})
            Next
            PrintGlobals.UserOptions.Sections.LoadEntries(kind, details, Nothing)
        Next
    End Sub

    Friend Function SampleServer() As Server
        StartProgram()
        Return New Server(SamplePath)
    End Function

    ''' <summary>A tree node for an object, tagged the way the object tree tags it.</summary>
    Friend Function NodeFor(ByVal smoObject As Object, ByVal text As String) As TreeNode
        Dim settings As New PrintGlobals.AnchorSettings
        settings.SmoObject = smoObject
        Dim node As New TreeNode(text)
        node.Tag = settings
        Dim tree As New TreeView()
        tree.Nodes.Add(node)
        Return node
    End Function

    Friend Function NewDocument() As S1PrintDocument
        StartProgram()
        Return New S1PrintDocument(PrintGlobals.UserOptions.Fonts, False)
    End Function
End Module
