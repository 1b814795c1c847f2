Imports C1.C1Preview
Imports S1PrintPreviewControl

Public Class LibraryTests
    <Fact>
    Public Sub SourceListingHoldsItsLinesInOrder()
        Dim doc As New S1PrintDocument()
        Dim code As New S1RenderSourceCode(doc)
        code.Initialise()
        code.AppendText("USE db", code.TextStyle)
        code.NewLine()
        code.AppendText("GO", code.TextStyle)
        code.NewLine()
        code.FinaliseSourceCodeLines()
        Dim lines As String() = DocumentText(doc).Split(ControlChars.Lf)
        Dim first As Integer = Array.FindIndex(lines, Function(l) l.EndsWith("USE db"))
        Dim second As Integer = Array.FindIndex(lines, Function(l) l.EndsWith("GO"))
        Assert.InRange(first, 0, second - 1)
    End Sub

    <Fact>
    Public Sub GridHoldsHeadingsAndRows()
        Dim doc As New S1PrintDocument()
        Dim area As New S1RenderArea(doc)
        Dim grid As New S1RenderGrid(area)
        grid.ColumnHeadings("Name|Type")
        grid.AppendCellText("id", "int")
        grid.InsertRow()
        grid.AppendCellText("title", "nvarchar(50)")
        doc.Body.Children.Add(grid)
        Dim text As String = DocumentText(doc)
        Assert.Contains("Name" & vbTab & "Type", text)
        Assert.Contains("id" & vbTab & "int", text)
        Assert.Contains("title" & vbTab & "nvarchar(50)", text)
    End Sub

    <Fact>
    Public Sub RenderAreaSetsPageHeaderAndFooter()
        Dim fonts As New clsFonts()
        fonts.Items.Add("TOKEN_Page_Header", 58, "Page header", "Arial", 9, "Black", "", False, False, False, False, True, False)
        Dim doc As New S1PrintDocument(fonts, False)
        Dim area As New S1RenderArea(doc)
        area.SetPageHeaderFooter("Server report|Tables|Page 1", "Printed|by|PrintSetup", 2, True, False)
        area.Paragraph("Body text")
        doc.Body.Children.Add(area)
        Assert.Contains("Body text", DocumentText(doc))
        Dim header As RenderTable = DirectCast(doc.PageLayout.PageHeader, RenderTable)
        Dim footer As RenderTable = DirectCast(doc.PageLayout.PageFooter, RenderTable)
        Assert.Equal("Server report", header.Cells(0, 0).Text)
        Assert.Equal("Page 1", header.Cells(0, 2).Text)
        Assert.Equal(AlignHorzEnum.Right, footer.Cells(0, 2).Style.TextAlignHorz)
        Assert.True(doc.Landscape)
    End Sub

    <Fact>
    Public Sub MultiDocumentKeepsItsDocumentsInOrder()
        Dim first As New S1PrintDocument()
        Dim second As New S1PrintDocument()
        Dim firstArea As New S1RenderArea(first)
        firstArea.Paragraph("first document")
        first.Body.Children.Add(firstArea)
        Dim secondArea As New S1RenderArea(second)
        secondArea.Paragraph("second document")
        second.Body.Children.Add(secondArea)
        Dim multi As New S1MultiDocument()
        multi.AddDocument(second, False)
        multi.AddDocument(first, 0, False)
        Dim text As String = DocumentText(multi)
        Assert.True(text.IndexOf("first document") >= 0 AndAlso text.IndexOf("first document") < text.IndexOf("second document"))
    End Sub
End Class
