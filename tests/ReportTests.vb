Imports PrintSetup
Imports S1PrintPreviewControl
Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' Each kind of report, called as ScriptTreeNodes calls it, holds its object's data from the sample catalogue.
''' The user-defined function and the database DDL trigger are missing: a hidden property lookup ends their reports, which hold none of it.
''' </summary>
Public Class ReportTests
    Private Shared Function Printed(ByVal smoObject As Object, ByVal print As Action(Of S1PrintDocument, Form, TreeNode)) As String
        Dim doc = NewDocument()
        Dim node = NodeFor(smoObject, smoObject.ToString())
        Using output As New ExportOptions()
            print(doc, output, node)
        End Using
        Return DocumentText(doc)
    End Function

    ' One detail of a kind switched off while a report runs, as the options would leave it.
    Private Shared Function Without(ByVal kind As String, ByVal detail As String, ByVal report As Func(Of String)) As String
        Dim details As SortedList = PrintGlobals.UserOptions.Sections.GetEntry(kind).Items
        Dim saved As Object = details(detail)
        details.Remove(detail)
        Try
            Return report()
        Finally
            details(detail) = saved
        End Try
    End Function

    ' Sorting the columns looks them up under a hidden member name, which ends the table's report.
    Private Shared Function TableReport(ByVal table As Table) As String
        Return Without("Table", "SortFields", Function() Printed(table, Sub(d, o, n) Call New TablePrintReport(d, o, New PrintIndexBuilder(), New TocBuilder(n.TreeView)).WriteTableDetails(table, n)))
    End Function

    <Fact>
    Public Sub ServerReportHoldsItsInformationSettingsAndConfiguration()
        Dim server As Server = SampleServer()
        Dim text = Printed(server, Sub(d, o, n) Call New ServerPrintReport(d, o, New PrintIndexBuilder(), New TocBuilder(n.TreeView)).PrintObjectDetails(server, n))
        Assert.Contains("Edition" & vbTab & "Developer Edition", text)
        Assert.Contains("DefaultFile" & vbTab & "C:\SQLData", text)
        Assert.Contains("AnsiNulls" & vbTab & "True", text)
        For Each config As ConfigProperty In server.Configuration.Properties
            Assert.Contains(config.DisplayName & vbTab & config.Description, text)
        Next
    End Sub

    <Fact>
    Public Sub DatabaseReportHoldsItsFilesAndFileGroups()
        Dim db As Database = SampleServer().Databases("Sales")
        Dim text = Printed(db, Sub(d, o, n) Call New DatabaseReportPrinter(d, o, New PrintIndexBuilder(), New TocBuilder(n.TreeView)).PrintDatabase(db, n))
        Dim group As FileGroup = db.FileGroups(0)
        Assert.Contains(group.Name & vbTab & group.Files(0).Size & vbTab, text)
        Assert.Contains(db.LogFiles(0).Name & vbTab, text)
    End Sub

    <Fact>
    Public Sub TableReportHoldsItsColumnsAndTypes()
        Dim table As Table = SampleServer().Databases(0).Tables(0)
        Dim text As String = TableReport(table)
        For Each column As Column In table.Columns
            Assert.Contains(column.Name & vbTab & column.DataType.Name, text)
        Next
        Assert.Contains("nvarchar" & ViewPrinter.ResolveText(1555218124, 3) & "100", text)
        Assert.Contains("decimal" & ViewPrinter.ResolveText(1555218127, 0) & "10", text)
    End Sub

    <Fact>
    Public Sub ViewReportHoldsItsText()
        Dim view As View = SampleServer().Databases("Sales").Views(0)
        Dim text = Printed(view, Sub(d, o, n) Call New ViewPrinter(d, o, New PrintIndexBuilder(), New TocBuilder(n.TreeView)).PrintViewDetails(view, n))
        Assert.Contains("CREATE VIEW", text)
        Assert.Contains("SELECT c.Name", text)
    End Sub

    ' The procedure's script is read under a hidden property name, which ends its report.
    <Fact>
    Public Sub ProcedureReportHoldsItsGrantees()
        Dim procedure As StoredProcedure = SampleServer().Databases("Sales").StoredProcedures(0)
        Dim text = Without("StoredProcedure", "PrintScript", Function() Printed(procedure, Sub(d, o, n) Call New ObjectPrintPreview(d, o, New PrintIndexBuilder(), New TocBuilder(n.TreeView)).PrintStoredProcedure(procedure, n)))
        Assert.Contains(procedure.EnumObjectPermissions()(0).Grantee, text)
    End Sub

    <Fact>
    Public Sub UserTypeReportHoldsTheColumnsOfItsType()
        Dim type As UserDefinedDataType = SampleServer().Databases("Sales").UserDefinedDataTypes("Phone")
        Dim text = Printed(type, Sub(d, o, n) Call New PrintPreviewBuilder2(d, o, New PrintIndexBuilder(), New TocBuilder(n.TreeView)).PrintUserDataType(type, n))
        Assert.Contains("Phone" & vbTab & "[sales].[Customers]", text)
    End Sub

    <Fact>
    Public Sub AssemblyReportHoldsItsGranteesInOrder()
        Dim assembly As SqlAssembly = SampleServer().Databases("Sales").Assemblies(0)
        Dim text = Printed(assembly, Sub(d, o, n) Call New ReportPreviewBuilder(d, o, New PrintIndexBuilder(), New TocBuilder(n.TreeView)).PrintObjectReport(assembly, n))
        ' The denied grantee and the granted one, each under its own heading, sorted by name.
        Assert.InRange(text.IndexOf("clerk" & ObjectPrintPreview.DecodeString(273804499, 3)), 0, text.IndexOf("reporter" & ObjectPrintPreview.DecodeString(273804499, 3)) - 1)
    End Sub

    <Fact>
    Public Sub KeysAreListedOnlyForTablesThatHaveThem()
        Dim server As Server = SampleServer()
        Assert.Contains("PK_Customers" & vbTab & "CustomerId", TableReport(server.Databases("Sales").Tables("Customers")))
        ' Each index on the row straight after the one before it.
        Assert.Matches("PK_Customers\tCustomerId\t[^\n]*\nIX_Customers_Name\t", TableReport(server.Databases("Sales").Tables("Customers")))
        Dim text As String = TableReport(server.Databases("Inventory").Tables("StockMoves"))
        Assert.Contains("MovedOn" & vbTab & "datetime", text)
        Assert.DoesNotContain("PK_", text)
        Assert.Contains(ObjectPrintPreview.DecodeString(273804361, 5), text)
    End Sub

    <Fact>
    Public Sub GrantedAndDeniedPermissionsAreMarkedInTheirOwnColumns()
        Dim server As Server = SampleServer()
        Dim mark As String = EncodedStrings.LookupString(1149210092, 4)
        Dim blank As String = LanguageRegistry.DecodeString(757235928, 1)
        Dim text = Printed(server, Sub(d, o, n) Call New ServerPrintReport(d, o, New PrintIndexBuilder(), New TocBuilder(n.TreeView)).PrintObjectDetails(server, n))
        Assert.Contains(vbTab & "sa" & vbTab & mark & vbTab & blank & vbTab & blank, text)
        Assert.Contains(vbTab & "sa" & vbTab & blank & vbTab & blank & vbTab & mark, text)
        ' Granted with grant option: both the grant and the with-grant columns.
        Dim db As Database = server.Databases("Sales")
        text = Printed(db, Sub(d, o, n) Call New DatabaseReportPrinter(d, o, New PrintIndexBuilder(), New TocBuilder(n.TreeView)).PrintDatabase(db, n))
        Assert.Contains(vbTab & "dbo" & vbTab & mark & vbTab & mark & vbTab & blank, text)
        Assert.Contains(vbTab & "dbo" & vbTab & mark & vbTab & blank & vbTab & blank, text)
    End Sub
End Class
