Imports PrintSetup
Imports S1PrintPreviewControl
Imports Microsoft.SqlServer.Management.Smo

''' <summary>The reports of the other object kinds, the contents, the index and the cover page, built as ScriptTreeNodes and ExecuteOutput build them.</summary>
Public Class OtherReportTests
    Public Sub New()
        StartProgram()
    End Sub

    ''' <summary>Prints one object as ScriptTreeNodes does, New XxxReport(document, exportOptionsForm, index, toc).Method(object, node), and returns what the document holds.</summary>
    Private Shared Function Report(smoObject As Object, Optional index As PrintIndexBuilder = Nothing) As String
        Dim doc As S1PrintDocument = NewDocument()
        Dim node As TreeNode = NodeFor(smoObject, smoObject.Name)
        Dim toc As New TocBuilder(node.TreeView)
        If index Is Nothing Then index = New PrintIndexBuilder()
        Using output As New ExportOptions()
            Select Case TypeName(smoObject)
                Case "Rule" : Call New PrintPreviewBuilder(doc, output, index, toc).PrintRuleDetails(smoObject, node)
                Case "Default" : Call New PrintPreviewPane(doc, output, index, toc).PrintSelectedObject(smoObject, node)
                Case "User" : Call New UserPrintReport(doc, output, index, toc).BuildUserReport(smoObject, node)
                Case "DatabaseRole" : Call New RolePrintPreview(doc, output, index, toc).PrintRole(smoObject, node)
                Case "ApplicationRole" : Call New ApplicationRolePrinter(doc, output, index, toc).PrintApplicationRole(smoObject, node)
                Case "Schema" : Call New SchemaPrintReport(doc, output, index, toc).PrintSchemaObject(smoObject, node)
                Case "Login" : Call New ReportWriter(doc, output, index, toc).WriteLoginReport(smoObject, node)
                Case "ServerRole" : Call New RolePrinter(doc, output, index, toc).PrintServerRole(smoObject, node)
            End Select
        End Using
        Return DocumentText(doc)
    End Function

    Private Shared Function Sales() As Database
        Return SampleServer().Databases("Sales")
    End Function

    <Fact>
    Public Sub RuleReportHoldsItsScript()
        Assert.Contains("@value LIKE", Report(Sales().Rules("PhoneRule")))
    End Sub

    <Fact>
    Public Sub DefaultReportListsTheColumnsItIsBoundTo()
        Assert.Contains("Quantity" & vbTab & "[sales].[Orders]", Report(Sales().Defaults("ZeroDefault")))
    End Sub

    <Fact>
    Public Sub UserReportListsItsRoles()
        Assert.Contains("readers", Report(Sales().Users("reporter")))
    End Sub

    <Fact>
    Public Sub DatabaseRoleReportListsItsMembers()
        Dim text As String = Report(Sales().Roles("readers"))
        Assert.Contains("reporter", text)
        Assert.Contains("clerk", text)
    End Sub

    <Fact>
    Public Sub ApplicationRoleReportListsWhoHasPermissionsOnIt()
        Assert.Contains("clerk", Report(Sales().ApplicationRoles("order_entry")))
    End Sub

    <Fact>
    Public Sub SchemaReportListsWhoHasPermissionsOnIt()
        Assert.Contains("readers", Report(Sales().Schemas("sales")))
    End Sub

    <Fact>
    Public Sub LoginReportListsItsServerRolesDatabasesUsersAndTheirRoles()
        Dim server As Server = SampleServer()
        PrintGlobals.CurrentServer = server
        Dim text As String = Report(server.Logins("sa"))
        Assert.Contains("sysadmin", text)
        ' Its databases by name, whatever the server's order.
        Assert.InRange(text.IndexOf("Inventory" & vbTab & "dbo" & vbTab & "dbo"), 0, text.IndexOf("Sales" & vbTab & "dbo" & vbTab & "dbo") - 1)
        Assert.Contains("db_owner", text)
    End Sub

    <Fact>
    Public Sub ServerRoleReportListsItsMembers()
        Assert.Contains("CORP\jsmith", Report(SampleServer().Roles("sysadmin")))
    End Sub

    <Fact>
    Public Sub RoleWithoutMembersGetsTheNoEntriesText()
        Dim text As String = Report(SampleServer().Roles("diskadmin"))
        Assert.Contains(ObjectPrintPreview.DecodeString(273804361, 5), text)
        Assert.DoesNotContain(ObjectPrintPreview.DecodeString(273804361, 5), Report(SampleServer().Roles("sysadmin")))
    End Sub

    ' The index document (ExecuteOutput: indexDocument.Body.Children.Add(IndexBuilder.BuildPreviewArea(indexDocument)))
    ' lists the names the reports registered, and records none while the index option is off.
    <Fact>
    Public Sub IndexListsTheRegisteredNamesWhenSwitchedOn()
        Dim include As Boolean = PrintGlobals.UserOptions.Sections.IncludeIndex
        Dim texts As New List(Of String)
        Try
            For Each switch As Boolean In {False, True}
                PrintGlobals.UserOptions.Sections.IncludeIndex = switch
                Dim index As New PrintIndexBuilder()
                Report(SampleServer().Roles("sysadmin"), index)
                Dim doc As S1PrintDocument = NewDocument()
                doc.Body.Children.Add(index.BuildPreviewArea(doc))
                texts.Add(DocumentText(doc))
            Next
        Finally
            PrintGlobals.UserOptions.Sections.IncludeIndex = include
        End Try
        Assert.DoesNotContain("CORP\jsmith", texts(0))
        Assert.Contains("CORP\jsmith", texts(1))
    End Sub

    ' The contents list each node that has an anchor, or a descendant with one, indented by level. The reports
    ' set a node's anchor in RenderTreeNode under hidden member names, so here the anchor is set as it would.
    <Fact>
    Public Sub ContentsListTheNodesLeadingToAnchors()
        Dim root As TreeNode = NodeFor(SampleServer(), "Server")
        Dim tables As TreeNode = root.Nodes.Add("Tables")
        tables.Tag = New PrintGlobals.AnchorSettings()
        root.Nodes.Add("Views").Tag = New PrintGlobals.AnchorSettings()
        tables.Nodes.Add("Customers").Tag = New PrintGlobals.AnchorSettings() With {.Anchor = New C1.C1Preview.C1Anchor("Customers")}
        Dim doc As S1PrintDocument = NewDocument()
        Dim area As New S1RenderArea(doc)
        Call New TocBuilder(root.TreeView).BuildToc(area)
        doc.Body.Children.Add(area)
        Dim text As String = DocumentText(doc)
        Assert.Contains("    Tables" & vbLf & "        Customers", text)
        Assert.DoesNotContain("Views", text)
    End Sub

    ' A text cover: the file's suffix is one of the program's hidden ones, named here by the same decoder entry.
    <Fact>
    Public Sub CoverPageHoldsTheTextOfItsFile()
        Dim file As String = IO.Path.GetTempFileName() & ObjectPrintPreview.DecodeResourceString(676699179, 7)
        IO.File.WriteAllText(file, "Sales and Inventory, as built")
        Dim doc As S1PrintDocument = NewDocument()
        Dim header As PrintGlobals.FontSettings = PrintGlobals.UserOptions.Header
        Dim area As New S1RenderArea(doc)
        Try
            PrintGlobals.UserOptions.Header.Enabled = True
            PrintGlobals.UserOptions.Header.FileName = file
            Call New PrintPreviewBuilder3().AppendRenderedContent(area)
        Finally
            PrintGlobals.UserOptions.Header = header
            IO.File.Delete(file)
        End Try
        doc.Body.Children.Add(area)
        Assert.Contains("Sales and Inventory, as built", DocumentText(doc))
    End Sub
End Class
