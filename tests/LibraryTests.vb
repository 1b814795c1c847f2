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
    Public Sub StylesTakeTheColoursOfTheirFonts()
        Dim fonts As New clsFonts()
        fonts.Items.Add("TOKEN_Comment", 5, "Comment", "Arial", 10, "Red", "", False, False, False, False, True, False)
        Dim doc As New S1PrintDocument(fonts, False)
        Assert.Equal(System.Drawing.Color.Red.ToArgb(), doc.getStyle(enFonts.TOKEN_Comment).TextColor.ToArgb())
        ' Found again by its colours and bold setting; without colour, as the black style made for printing.
        Assert.Same(doc.getStyle(enFonts.TOKEN_Comment), doc.getStyle("Red", "", False, True))
        doc.AddStyle(fonts.Items("TOKEN_Comment"), False)
        Assert.Same(doc.getStyle(enFonts.TOKEN_Comment), doc.getStyle("Red", "", False, False))
    End Sub

    <Fact>
    Public Sub OnlyAnInsertedDocumentGivesItsOrientation()
        Dim multi As New S1MultiDocument()
        multi.AddDocument(New S1PrintDocument() With {.Landscape = True}, False)
        Assert.False(multi.Landscape)
        multi.AddDocument(New S1PrintDocument() With {.Landscape = True}, 0, False)
        Assert.True(multi.Landscape)
    End Sub
End Class
