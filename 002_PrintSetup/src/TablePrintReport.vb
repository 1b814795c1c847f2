' Builds the printed description of one SQL Server table inside a single render area. The
' constructor creates that area, hands it to the base ReportBuilder through Initialize, and
' attaches it to the document body. WriteTableDetails then fills a grid with one group of rows per
' column, adds it to the area, and runs the optional sections for keys, foreign keys, triggers,
' indexes, checks, dependencies, permissions and properties in a fixed order. Which sections run
' depends on the user's options for the object type, and most of them stop once
' PrintGlobals.IsOutputCancelled is set. WriteTableDetails sets PrintGlobals.CurrentDatabase,
' which its description query and PrintForeignKeys both read, so the private writers must only be
' called after it. The Shared helpers at the end mostly forward to one framework, SMO or
' print-library member.
Option Compare Text

Imports Microsoft.SqlServer.Management.Smo
Imports S1PrintPreviewControl
Imports C1.C1Preview

''' <summary>
''' Sealed report builder. Everything an instance renders goes into the render area created by its
''' constructor and held in ds.RenderArea.
''' </summary>
Friend NotInheritable Class TablePrintReport
    Inherits ReportBuilder

    ''' <summary>
    ''' Receives the area created in the constructor. The column grid and the grids and areas built
    ''' by the key, index and check writers are added to its RenderArea children, and new grids are
    ''' created against that same area through PrintGlobals.CreateRenderGrid.
    ''' </summary>
    Private ds As RolePrintPreview.RenderHolder


    ''' <summary>
    ''' The area is stored before Initialize is called, so the base builder and ds refer to the same
    ''' object. It is attached to the document body last, so everything later added to it prints
    ''' inside that body.
    ''' </summary>
    Friend Sub New(ByVal document As S1PrintDocument,
                   ByVal owner As System.Windows.Forms.Form,
                   ByVal indexBuilder As PrintIndexBuilder,
                   ByVal contents As TocBuilder)

        ' One area per builder instance. Each call to WriteTableDetails on the same instance
        ' appends to it, so several tables printed through one instance follow one another in the
        ' same area.
        Dim area As New S1RenderArea(document)
        ds.RenderArea = area
        Me.Initialize(document, ds.RenderArea, owner, indexBuilder, contents)

        ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(document, 381, 306), 666, 741).Add(ds.RenderArea)
    End Sub


    ' содержимое таблицы
    Friend Sub WriteTableDetails(ByVal sourceTable As Table, ByVal node As System.Windows.Forms.TreeNode)

        Dim defaultText As String
        Dim foundRows As DataRow()
        Dim row As DataRow
        Dim resultSet As DataSet
        Dim columnInfo As DataTable
        Dim printColumnDetails As Boolean
        Dim columnIndex As Integer
        Dim tableColumn As Column
        Dim extendedGrid As S1RenderGrid
        Dim grid As S1RenderGrid
        Dim settings As PrintGlobals.SortedListHolder
        Dim sortColumns As ArrayList
        Dim typeCell As RenderObject
        Dim description As String
        Dim nameCell As RenderObject
        Dim columnDefault As DefaultConstraint
        Dim savedColor As Color
        Dim savedPadding As Unit
        Dim extendedArea As RenderArea
        Dim extendedTitle As RenderText
        Dim savedTextColor As Color
        Dim columnsGrid As S1RenderGrid
        Dim fontItem As clsFontItem
        ' Reassigned before each risky step and passed to LogError by the outer Catch, so the log
        ' tells which column or section failed. Until the first reassignment it holds this decoded
        ' default.
        Dim context As String = LanguageRegistry.DecodeString(757235933, 4)

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207525, 8), ObjectPrintPreview.DecodeString(273804307, 5), LanguageRegistry.DecodeString(757235928, 1))

            ' Filled only when field sorting is enabled. Otherwise it stays empty and the loop
            ' reads columns by position.
            sortColumns = New ArrayList()
            description = LanguageRegistry.DecodeString(757235929, 0)
            defaultText = LanguageRegistry.DecodeString(757235931, 2)

            ' Starts as Nothing, so the extended-properties block for a column is skipped unless a
            ' description query has succeeded for this table first.
            columnInfo = Nothing
            ' Set True here and not changed in this method. Each If on it below decides whether
            ' the optional attribute and default cells are appended.
            printColumnDetails = True

            ' Whenever PrintGlobals.IsOutputCancelled is True the method stops here, and nothing of this
            ' table is added to the render area.
            If PrintGlobals.IsOutputCancelled Then Return

            ' The global printing state is set before any output, so code running during the
            ' render can tell that object details for this table are in progress.
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' Options are looked up by the table's type name, so all tables share one settings
            ' entry. Every IsDetailEnabled call below reads this same entry.
            settings = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(sourceTable, 940, 994))

            ' PrintForeignKeys resolves referenced tables through CurrentDatabase, and the
            ' description query runs against it. Both depend on this assignment happening first.
            PrintGlobals.CurrentDatabase = PrintPreviewHelper.GetParentDatabase(sourceTable, 397, 396)
            PrintGlobals.CurrentObject = sourceTable

            If PrintGlobals.IsOutputCancelled Then Return

            ' легенда столбцов таблицы
            grid = PrintGlobals.CreateRenderGrid(ds.RenderArea)
            ' The page setup receives whether the dlPrintOnNewPage detail is on, before the
            ' heading for the table is rendered.
            Me.ApplyPageSetup(settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            ' The heading is rendered with description still holding its initial decoded value.
            ' The loop overwrites description only later.
            Me.RenderTreeNode(node, sourceTable, True, description)
            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555217055, 7), New Object() {}))

            ' columnsGrid is another reference to the same grid object. Cells appended through it
            ' end up in grid, which is the object added to ds.RenderArea after the loop.
            columnsGrid = grid

            ' The two header calls chosen here go with the cells each column appends below. If the
            ' optional cells change, the headers have to change to match.
            If printColumnDetails Then
                LicenseValidator.SetGridColumn(columnsGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149207545, 5), New Object() {}), 172, 151)
                LicenseValidator.SetGridColumn(columnsGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238409, 2), New Object() {}), 157, 161)
            Else
                LicenseValidator.SetGridColumn(columnsGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710165231, 8), New Object() {}), 403, 424)
                LicenseValidator.SetGridColumn(columnsGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676698339, 0), New Object() {}), 774, 826)
            End If

            ' сортировка полей
            If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlSortFields) Then
                ' Names are gathered in collection order and then sorted in place. The loop reads
                ' this list by position, so with sorting on, the columns are printed in
                ' sorted-name order.
                For Each tableColumn In ReportPreviewBuilder.GetColumns(sourceTable, 780, 771)
                    sortColumns.Add(ObjectAccessors.GetColumnName(tableColumn, 200, 188))
                Next
                UtilityModule.SortList(sortColumns, 864, 875)
            End If

            ' A cancel between sorting and the loop ends the method here, so no column grid is
            ' added for this table.
            If PrintGlobals.IsOutputCancelled Then Return

            ' перечисляем поля
            For columnIndex = 0 To ObjectAccessors.GetCollectionCount(ReportPreviewBuilder.GetColumns(sourceTable, 113, 126), 958, 963) - 1

                ' Reset for every column, so a description found for one column is not carried
                ' over to the next. The comparison further down tests against this same decoded
                ' value.
                description = LanguageRegistry.DecodeString(757235930, 3)

                If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlSortFields) Then
                    ' Looks the column up by name through a late-bound property get on the Columns
                    ' collection. Example: columns Zip, Id, Name sort to Id, Name, Zip, so
                    ' position 0 fetches Id and position 2 fetches Zip.
                    tableColumn = CType(CallByName(ReportPreviewBuilder.GetColumns(sourceTable, 336, 351),
                                                   LanguageRegistry.DecodeString(757236570, 7),
                                                   CallType.Get,
                                                   SQLServerPrint.ColorEventArgs.BoxedValueOf(SQLServerPrint.ColorEventArgs.GetItemAt(sortColumns, columnIndex, 68, 77), 1007, 902)), Column)
                Else
                    ' Without sorting, the columns are taken in collection order by their
                    ' position.
                    tableColumn = SQLServerPrint.clsMessages.GetColumnAt(ReportPreviewBuilder.GetColumns(sourceTable, 246, 249), columnIndex, 28, 47)
                End If

                ' Each column contributes a line through AppendLine and, in the grid, an id cell
                ' followed by a name cell.
                Me.AppendLine(ObjectAccessors.GetColumnName(tableColumn, 95, 43))
                PrintPreviewHelper.AppendCellText(columnsGrid, New String() {TocBuilder.GetColumnId(tableColumn, 670, 681).ToString()}, 179, 138)

                nameCell = PrintPreviewHelper.AppendCellText(columnsGrid, New String() {ObjectAccessors.GetColumnName(tableColumn, 36, 80)}, 653, 692)
                ' The name cell is registered under the column name through RegisterRenderObject.
                Me.RegisterRenderObject(ObjectAccessors.GetColumnName(tableColumn, 794, 878), nameCell)

                ' тип данных поля
                Select Case ObjectDetailsPrintForm.GetSqlDataType(ReportWriter.GetDataType(tableColumn, 759, 678), 814, 809)

                    ' Binary and character types are listed together because both carry a maximum
                    ' length in SMO's DataType.
                    Case SqlDataType.Char, SqlDataType.NChar, SqlDataType.NText, SqlDataType.NVarChar, SqlDataType.NVarCharMax,
                         SqlDataType.VarBinary, SqlDataType.VarBinaryMax, SqlDataType.VarChar, SqlDataType.VarCharMax

                        ' For VarChar with a maximum length of 50, the cell reads: the type name,
                        ' a decoded text, 50, and a closing decoded text, joined by ConcatStrings.
                        typeCell = PrintPreviewHelper.AppendCellText(columnsGrid,
                                                                     New String() {PrintIndexBuilder.ConcatStrings(SQLServerPrint.clsMessages.GetDataTypeName(ReportWriter.GetDataType(tableColumn, 689, 736), 80, 114),
                                                                                                                   ViewPrinter.ResolveText(1555218124, 3),
                                                                                                                   PrintPreviewBuilder3.ConvertIntToString(LicenseValidator.GetMaximumLength(ReportWriter.GetDataType(tableColumn, 60, 109), 705, 745), 500, 428),
                                                                                                                   PrintPreviewBuilder2.DecodeString(1710164086, 2), 649, 715)},
                                                                     902, 959)
                        ' Only this length-bearing branch adds an index entry for the type cell,
                        ' keyed by the column name. The other two branches only append their cell.
                        Me.GetRenderRegistry().AddIndexEntry(ObjectAccessors.GetColumnName(tableColumn, 294, 338), typeCell)

                    Case SqlDataType.Decimal, SqlDataType.Numeric

                        ' For Decimal with precision 18 and scale 4, the cell reads: the type
                        ' name, a decoded text, 18, a decoded text, 4, and a closing decoded text,
                        ' joined with the & operator.
                        PrintPreviewHelper.AppendCellText(columnsGrid,
                                                          New String() {SQLServerPrint.clsMessages.GetDataTypeName(ReportWriter.GetDataType(tableColumn, 729, 648), 810, 776) &
                                                                        ViewPrinter.ResolveText(1555218127, 0) &
                                                                        LicenseValidator.GetNumericPrecision(ReportWriter.GetDataType(tableColumn, 415, 462), 144, 254).ToString() &
                                                                        PrintPreviewBuilder2.DecodeString(1710164868, 4) &
                                                                        UserPrintReport.GetNumericScale(ReportWriter.GetDataType(tableColumn, 330, 283), 164, 152).ToString() &
                                                                        PrintPreviewBuilder2.DecodeString(1710164092, 8)},
                                                          362, 339)

                    Case Else

                        PrintPreviewHelper.AppendCellText(columnsGrid, New String() {SQLServerPrint.clsMessages.GetDataTypeName(ReportWriter.GetDataType(tableColumn, 319, 366), 343, 373)}, 216, 225)

                End Select

                ' признаки поля
                If printColumnDetails Then
                    ' Each attribute cell shows one of two decoded texts, picked by SelectIf from
                    ' a boolean read from the column. These first five are appended only under
                    ' printColumnDetails.
                    PrintPreviewHelper.AppendCellText(columnsGrid, New String() {CStr(SQLServerPrint.ColorEventArgs.SelectIf(RolePrinter.GetColumnFlag(tableColumn, 820, 781), EncodedStrings.LookupString(1149210080, 8), LanguageRegistry.DecodeString(757235807, 7), 413, 467))}, 779, 818)
                End If

                If printColumnDetails Then
                    PrintPreviewHelper.AppendCellText(columnsGrid, New String() {CStr(SQLServerPrint.ColorEventArgs.SelectIf(RolePrinter.GetColumnFlag(tableColumn, 61, 7), EncodedStrings.LookupString(1149210094, 6), LanguageRegistry.DecodeString(757235802, 2), 471, 409))}, 346, 355)
                End If

                If printColumnDetails Then
                    PrintPreviewHelper.AppendCellText(columnsGrid, New String() {CStr(SQLServerPrint.ColorEventArgs.SelectIf(RolePrintPreview.IsColumnFlagSet(tableColumn, 915, 915), EncodedStrings.LookupString(1149210088, 0), LanguageRegistry.DecodeString(757235801, 1), 999, 937))}, 867, 858)
                End If

                If printColumnDetails Then
                    PrintPreviewHelper.AppendCellText(columnsGrid, New String() {CStr(SQLServerPrint.ColorEventArgs.SelectIf(RolePrintPreview.IsColumnFlagSet(tableColumn, 245, 244), EncodedStrings.LookupString(1149210090, 2), LanguageRegistry.DecodeString(757235806, 6), 688, 766))}, 669, 676)
                End If

                If printColumnDetails Then
                    PrintPreviewHelper.AppendCellText(columnsGrid, New String() {CStr(SQLServerPrint.ColorEventArgs.SelectIf(RolePrintPreview.IsColumnFlagSet(tableColumn, 941, 943), EncodedStrings.LookupString(1149210091, 3), LanguageRegistry.DecodeString(757235801, 1), 412, 466))}, 940, 917)
                End If

                ' The nullable cell and the cell after it are appended whatever printColumnDetails
                ' holds, so the row always has them.
                PrintPreviewHelper.AppendCellText(columnsGrid, New String() {CStr(SQLServerPrint.ColorEventArgs.SelectIf(TraceLogger.IsColumnNullable(tableColumn, 1004, 926), EncodedStrings.LookupString(1149210091, 3), LanguageRegistry.DecodeString(757235807, 7), 489, 423))}, 1000, 977)

                PrintPreviewHelper.AppendCellText(columnsGrid, New String() {CStr(SQLServerPrint.ColorEventArgs.SelectIf(RolePrintPreview.IsColumnFlagSet(tableColumn, 497, 498), EncodedStrings.LookupString(1149210089, 1), LanguageRegistry.DecodeString(757235802, 2), 315, 373))}, 659, 682)

                If printColumnDetails Then
                    PrintPreviewHelper.AppendCellText(columnsGrid, New String() {CStr(SQLServerPrint.ColorEventArgs.SelectIf(LanguageRegistry.IsColumnPersisted(tableColumn, 929, 914), EncodedStrings.LookupString(1149210090, 2), LanguageRegistry.DecodeString(757235807, 7), 1008, 958))}, 268, 309)
                End If

                ' значение по умолчанию
                Try

                    ' The context names both the column and the table, so a failure while reading
                    ' the default can be traced in the log.
                    context = PrintPreviewBuilder2.FormatString(LanguageRegistry.DecodeString(757238392, 6), ObjectAccessors.GetColumnName(tableColumn, 480, 404), TypeResolver.GetTableName(sourceTable, 476, 409), 1023, 916)
                    ' With no DefaultConstraint, a decoded placeholder is used. Otherwise the
                    ' constraint's text is used. Any exception in this block is swallowed: the
                    ' default cell for this column is then left out and the loop goes on.
                    columnDefault = DatabaseReportPrinter.GetDefaultConstraint(tableColumn, 810, 784)

                    If columnDefault Is Nothing Then
                        defaultText = LanguageRegistry.DecodeString(757235932, 5)
                    Else
                        defaultText = PrintIndexBuilder.GetConstraintText(columnDefault, 991, 954)
                    End If

                    ' If the text compares equal to this decoded value, it is replaced by the
                    ' column's own default value from GetDefaultValue. This also covers the
                    ' placeholder case when the two decoded values compare equal.
                    If PrintPreviewBuilder2.CompareStrings(defaultText, LanguageRegistry.DecodeString(757235935, 6), True, 98, 89) = 0 Then
                        defaultText = ReportWriter.GetDefaultValue(tableColumn, 365, 326)
                    End If

                    If printColumnDetails Then
                        PrintPreviewHelper.AppendCellText(columnsGrid, New String() {defaultText}, 8, 49)
                    End If

                Catch exDefault As Exception

                End Try

                If printColumnDetails Then
                    ' Ends the row of attribute cells before the description and extended-property
                    ' rows start.
                    PrintPreviewBuilder2.InsertGridRow(columnsGrid, 469, 499)
                End If

                ' описание поля
                Try

                    ' The query text is built only from the table's schema and name, so every
                    ' column runs the same query against CurrentDatabase. The column is picked out
                    ' afterwards by the row filter.
                    resultSet = ReportWriter.RunQuery(PrintGlobals.CurrentDatabase,
                                                      ViewPrinter.ResolveText(1555217034, 8) &
                                                      ReportWriter.GetSchema(sourceTable, 708, 731) &
                                                      PrintPreviewBuilder2.DecodeString(1710165194, 0) &
                                                      TypeResolver.GetTableName(sourceTable, 653, 712) &
                                                      ViewPrinter.ResolveText(1555216959, 4), 818, 894)

                    ' Only the first table of the returned set is used. It is kept in columnInfo
                    ' for the extended-properties lookup below.
                    columnInfo = TypeResolver.GetTableAt(TypeResolver.GetTables(resultSet, 763, 698), 0, 374, 373)

                    ' The filter is a decoded prefix, the column name and a decoded suffix, so the
                    ' matching rows belong to this column.
                    foundRows = RolePrinter.SelectRows(columnInfo, EncodedStrings.LookupString(1149207501, 5) & ObjectAccessors.GetColumnName(tableColumn, 506, 398) & EncodedStrings.LookupString(1149207514, 6), 404, 480)

                    ' Zero or several matches leave description at the value assigned at the top
                    ' of this iteration. Only exactly one match supplies the text from column 3 of
                    ' the row.
                    If foundRows.Length = 1 Then
                        row = foundRows(0)
                        description = LanguageRegistry.ToText(UtilityModule.GetRowValue(row, 3, 957, 1021), 530, 539)
                    End If

                Catch exDescription As Exception

                    ' On failure, description falls back to the value assigned before the loop,
                    ' and foundRows is cleared so no stale rows are read later.
                    description = LanguageRegistry.DecodeString(757235929, 0)
                    foundRows = Nothing

                End Try

                context = PrintPreviewBuilder2.FormatString(ObjectPrintPreview.DecodeResourceString(676698267, 6), ObjectAccessors.GetColumnName(tableColumn, 843, 831), TypeResolver.GetTableName(sourceTable, 826, 895), 692, 735)

                ' Two replacements run in order, and the second works on the result of the first,
                ' so text produced by the first can be affected by the second.
                description = description.Replace(ObjectPrintPreview.DecodeString(273805159, 1), LanguageRegistry.DecodeString(757235929, 0)).Replace(LanguageRegistry.DecodeString(757238422, 1), LanguageRegistry.DecodeString(757235931, 2))

                ' The description cell is written only when this comparison reports that
                ' description differs from the value assigned at the top of the iteration.
                If PrintPreviewBuilder2.CompareStrings(description, LanguageRegistry.DecodeString(757235930, 3), True, 899, 952) <> 0 Then

                    If printColumnDetails Then

                        ServerPrintReport.SetCellSpan(columnsGrid, 1, 2, 93, 104)
                        PrintPreviewHelper.AppendCellText(columnsGrid, New String() {LanguageRegistry.DecodeString(757235802, 2)}, 453, 508)

                        ' The grid's text color and bottom padding are saved, changed to the
                        ' comment color from the user's font options and a decoded padding, and
                        ' restored right after the description is appended, so the change covers
                        ' only that append.
                        savedColor = ReportPreviewBuilder.GetTextColor(SchemaPrintReport.GetGridTextStyle(columnsGrid, 220, 217), 675, 727)
                        savedPadding = ReportPreviewBuilder.GetPadding(SchemaPrintReport.GetGridTextStyle(columnsGrid, 47, 42), 88, 59).Bottom

                        RolePrinter.SetTextColor(SchemaPrintReport.GetGridTextStyle(columnsGrid, 1013, 1008),
                                                 PrintGlobals.ParseColor(PrintPreviewCache.GetForeground(PrintPreviewPane.GetFontItem(RolePrintPreview.GetCustomFontItems(PrintGlobals.UserOptions.Fonts, 665, 719), enFonts.TOKEN_Comment, 129, 149), 938, 1001)),
                                                 385, 448)
                        ReportPreviewBuilder.GetPadding(SchemaPrintReport.GetGridTextStyle(columnsGrid, 513, 516), 240, 147).Bottom = ApplicationRolePrinter.ToUnit(ObjectPrintPreview.DecodeString(273804439, 8), 520, 603)

                        PrintPreviewHelper.AppendCellText(columnsGrid, New String() {description}, 833, 888)

                        RolePrinter.SetTextColor(SchemaPrintReport.GetGridTextStyle(columnsGrid, 467, 470), savedColor, 694, 759)
                        ReportPreviewBuilder.GetPadding(SchemaPrintReport.GetGridTextStyle(columnsGrid, 453, 448), 16, 115).Bottom = savedPadding

                    Else

                        ' Without printColumnDetails, the description goes in as a plain cell with
                        ' no span and no style change.
                        PrintPreviewHelper.AppendCellText(columnsGrid, New String() {description}, 136, 177)

                    End If

                End If

                context = PrintPreviewBuilder2.FormatString(ObjectPrintPreview.DecodeResourceString(676698196, 2), ObjectAccessors.GetColumnName(tableColumn, 468, 416), TypeResolver.GetTableName(sourceTable, 942, 1003), 184, 211)
                ' This row break is unconditional and closes the description row for every column.
                PrintPreviewBuilder2.InsertGridRow(columnsGrid, 755, 725)

                context = PrintPreviewBuilder2.FormatString(ObjectPrintPreview.DecodeString(273803991, 2), ObjectAccessors.GetColumnName(tableColumn, 79, 59), TypeResolver.GetTableName(sourceTable, 50, 119), 902, 1005)

                ' расширенные свойства поля
                If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsOutputCancelled Then

                    If columnInfo IsNot Nothing Then

                        Try

                            ' A different decoded filter around the column name selects this
                            ' column's extended-property rows from the same result table.
                            foundRows = RolePrinter.SelectRows(columnInfo, EncodedStrings.LookupString(1149207496, 0) & ObjectAccessors.GetColumnName(tableColumn, 863, 811) & ObjectPrintPreview.DecodeResourceString(676698214, 3), 362, 286)

                            If foundRows IsNot Nothing Then

                                If foundRows.Length > 0 Then

                                    ' The title and a separate grid are combined in a new area,
                                    ' which is placed as a single cell in the column grid. The
                                    ' properties therefore print nested under their column.
                                    extendedArea = New RenderArea()
                                    extendedTitle = New RenderText()
                                    ServerPrintReport.SetCellSpan(columnsGrid, 1, 2, 215, 226)

                                    ' The grid is created against the shared area, but it is added
                                    ' only to extendedArea, never directly to ds.RenderArea.
                                    extendedGrid = PrintGlobals.CreateRenderGrid(ds.RenderArea)

                                    DatabaseReportPrinter.SetText(extendedTitle, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699302, 1), New Object() {}), 689, 739)
                                    ' The title takes top and left padding from decoded units, the
                                    ' font of the outer grid's text style, the comment color and
                                    ' an underline, so it looks like a caption for the nested
                                    ' grid.
                                    ReportPreviewBuilder.GetPadding(ReportPreviewBuilder.GetStyle(extendedTitle, 177, 241), 27, 120).Top = ApplicationRolePrinter.ToUnit(ViewPrinter.ResolveText(1555218324, 8), 879, 828)
                                    ReportPreviewBuilder.GetPadding(ReportPreviewBuilder.GetStyle(extendedTitle, 612, 548), 971, 936).Left = ApplicationRolePrinter.ToUnit(ViewPrinter.ResolveText(1555218335, 3), 854, 773)
                                    TraceLogger.SetStyleFont(ReportPreviewBuilder.GetStyle(extendedTitle, 160, 224), TraceLogger.GetStyleFont(SchemaPrintReport.GetGridTextStyle(grid, 33, 36), 665, 761), 957, 976)
                                    RolePrinter.SetTextColor(ReportPreviewBuilder.GetStyle(extendedTitle, 1017, 953),
                                                             PrintGlobals.ParseColor(PrintPreviewCache.GetForeground(PrintPreviewPane.GetFontItem(PrintPreviewHelper.GetEditorFontItems(PrintGlobals.UserOptions.Fonts, 298, 328), enFonts.TOKEN_Comment, 203, 223), 461, 398)),
                                                             756, 693)
                                    TraceLogger.SetStyleFontUnderline(ReportPreviewBuilder.GetStyle(extendedTitle, 886, 822), True, 780, 832)

                                    PrintPreviewBuilder2.AddRenderObject(EncodedStrings.GetChildren(extendedArea, 615, 621), extendedTitle, 868, 869)

                                    With extendedGrid

                                        ObjectPrintPreview.SetMeasureTrailingSpaces(ReportPreviewBuilder.GetStyle(extendedGrid, 790, 854), True, 212, 253)
                                        ' Every grid line is drawn in Aqua, with a width converted
                                        ' from a decoded value to a Unit.
                                        RolePrintPreview.GetGridLines(ReportPreviewBuilder.GetStyle(extendedGrid, 664, 728), 221, 185).All = New LineDef(CType(ObjectPrintPreview.DecodeResourceString(676699825, 7), Unit), Color.Aqua)
                                        .Style.Padding.Bottom = CType(ObjectPrintPreview.DecodeString(273804444, 3), Unit)

                                        ' The grid's text color is saved here and restored once
                                        ' all rows are appended. Between those points the grid
                                        ' uses the comment color.
                                        savedTextColor = .TextStyle.TextColor
                                        .TextStyle.TextColor = PrintGlobals.ParseColor(PrintGlobals.UserOptions.Fonts.CustomFontItems.Font(enFonts.TOKEN_Comment).Foreground)

                                        ' Each property row has its name from column 2, a decoded
                                        ' separator cell, and its value from column 3. CStr on a
                                        ' DBNull name throws InvalidCastException, which lands in
                                        ' the Catch below. ToString on a DBNull value gives an
                                        ' empty string before the two replacements.
                                        For Each row In foundRows
                                            .AppendCellText(New String() {CStr(row(2))})
                                            .AppendCellText(New String() {PrintPreviewBuilder2.DecodeString(1710165213, 7)})
                                            .AppendCellText(New String() {row(3).ToString().Replace(ObjectPrintPreview.DecodeString(273805152, 6), LanguageRegistry.DecodeString(757235928, 1)).Replace(LanguageRegistry.DecodeString(757238419, 4), LanguageRegistry.DecodeString(757235935, 6))})
                                            .InsertRow()
                                        Next

                                        ' The first column's alignment and both columns' sizing
                                        ' mode are set after the rows are filled.
                                        .Cols(0).Style.TextAlignHorz = CType(2, AlignHorzEnum)
                                        .Cols(0).SizingMode = CType(2, TableSizingModeEnum)
                                        .Cols(1).SizingMode = CType(2, TableSizingModeEnum)
                                        .TextStyle.TextColor = savedTextColor

                                    End With

                                    ' The nested grid goes inside extendedArea. Then a decoded
                                    ' text cell and the area as a cell object are appended to the
                                    ' column grid, and a row break closes them.
                                    extendedArea.Children.Add(extendedGrid)

                                    columnsGrid.AppendCellText(New String() {LanguageRegistry.DecodeString(757235935, 6)})
                                    columnsGrid.AppendCellObject(extendedArea)
                                    columnsGrid.InsertRow()

                                End If

                            End If

                        Catch exExtended As Exception

                            ' The failure is logged with the column and table names, and the loop
                            ' moves on to the next column.
                            PrintGlobals.Logger.WriteLog(String.Format(ObjectPrintPreview.DecodeString(273803546, 0), tableColumn.Name, sourceTable.Name))

                        End Try

                    End If

                End If

                ' Cancel is checked once per column, after all of that column's rows. The column
                ' being written is finished before the loop stops.
                If PrintGlobals.IsOutputCancelled Then Exit For

                ' Called between columns, so other pending work gets a turn during a long table.
                PrintGlobals.DoEvents()

            Next

            ' The column grid is added even when the loop stopped early, so a cancelled table
            ' keeps the columns already written.
            ds.RenderArea.Children.Add(grid)

            ' ключи
            context = String.Format(LanguageRegistry.DecodeString(757238327, 8), sourceTable.Name)
            If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintKeys) And Not PrintGlobals.IsOutputCancelled Then
                ' Primary keys and foreign keys are both controlled by the dlPrintKeys option.
                Me.PrintPrimaryKeys(sourceTable)
            End If

            ' внешние ключи
            context = String.Format(ObjectPrintPreview.DecodeResourceString(676698116, 6), sourceTable.Name)
            If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintKeys) And Not PrintGlobals.IsOutputCancelled Then
                Me.PrintForeignKeys(sourceTable)
            End If

            ' триггеры
            context = String.Format(ViewPrinter.ResolveText(1555216917, 6), sourceTable.Name)
            If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintTriggers) And Not PrintGlobals.IsOutputCancelled Then
                ' The trigger writer also receives whether properties are enabled.
                Me.RenderTriggers(sourceTable.Triggers, settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties))
            End If

            ' индексы
            context = String.Format(LanguageRegistry.DecodeString(757238281, 3), sourceTable.Name)
            If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintIndices) And Not PrintGlobals.IsOutputCancelled Then
                Me.PrintIndexes(sourceTable)
            End If

            ' проверочные ограничения
            context = String.Format(ObjectPrintPreview.DecodeResourceString(676698152, 4), sourceTable.Name)
            If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintChecks) And Not PrintGlobals.IsOutputCancelled Then
                Me.PrintChecks(sourceTable)
            End If

            ' зависимости
            context = String.Format(ViewPrinter.ResolveText(1555217023, 7), sourceTable.Name)
            If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintDependencies) And Not PrintGlobals.IsOutputCancelled Then
                Me.RenderDependencies(sourceTable)
            End If

            ' A decoded line is appended between the dependencies section and the permissions
            ' section.
            Me.AppendLine(LanguageRegistry.DecodeString(757235933, 4))

            ' разрешения
            context = String.Format(ObjectPrintPreview.DecodeString(273803607, 2), sourceTable.Name)
            If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintPermissions) And Not PrintGlobals.IsOutputCancelled Then
                ' The permissions are taken from SMO's EnumObjectPermissions for this table.
                Me.RenderPermissionList(sourceTable.EnumObjectPermissions())
            End If

            ' свойства
            context = String.Format(EncodedStrings.LookupString(1149207476, 8), sourceTable.Name)
            ' Unlike the sections above, this one is not skipped when PrintGlobals.IsOutputCancelled is
            ' True.
            If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                Me.RenderProperties(sourceTable)
            End If

            Try

                ' Because the outer test guarantees Count > 0, index 0 exists when the
                ' non-short-circuit And reads it. Option Compare Text makes the name comparison
                ' case-insensitive.
                If sourceTable.ExtendedProperties.Count > 0 Then
                    If Not (sourceTable.ExtendedProperties.Count = 1 And sourceTable.ExtendedProperties(0).Name = ObjectPrintPreview.DecodeResourceString(676699352, 2)) Then
                        If settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsOutputCancelled Then
                        End If
                    End If
                End If

            Catch exProperties As Exception

            End Try

            ' Processes pending events once more before the table's closing line.
            PrintGlobals.DoEvents()

            columnsGrid = Nothing
            sourceTable = Nothing
            grid = Nothing
            fontItem = Nothing

            ' A decoded closing line is appended last and marks the end of this table's output.
            Me.AppendLine(LanguageRegistry.DecodeString(757235931, 2))

        Catch ex As Exception

            ' Any exception not caught inside a sub-block ends the table here and is logged with
            ' the last context, which shows how far the output got.
            PrintGlobals.LogError(ex, context)

        End Try

    End Sub


    ' перечислим первичные ключи
    Private Sub PrintPrimaryKeys(ByVal sourceTable As Table)

        Dim keyGrid As S1RenderGrid
        Dim tableIndex As Index
        Dim indexColumn As IndexedColumn
        Dim indexCell As RenderObject
        Dim hasPrimaryKey As Boolean
        Dim columnNames As String
        Dim isFirstColumn As Boolean
        ' The context keeps its decoded default, because this method never reassigns it.
        Dim context As String = LanguageRegistry.DecodeString(757235929, 0)

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207532, 1), EncodedStrings.LookupString(1149207453, 5), LanguageRegistry.DecodeString(757235928, 1))

            If PrintGlobals.IsOutputCancelled Then Return

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710165210, 7), New Object() {}))

            ' A table with zero indexes takes the same AddHeaderText path as one whose indexes
            ' include no primary key.
            If ObjectAccessors.GetCollectionCount(PrintPreviewBuilder2.GetIndexes(sourceTable, 1007, 971), 75, 54) = 0 Then

                Me.AddHeaderText()

            Else

                hasPrimaryKey = False

                ' This first pass only detects whether any primary key exists. Whether the grid is
                ' created depends on its result.
                For Each tableIndex In PrintPreviewBuilder2.GetIndexes(sourceTable, 553, 525)
                    If PrintIndexBuilder.GetIndexKeyType(tableIndex, 197, 209) = IndexKeyType.DriPrimaryKey Then
                        hasPrimaryKey = True
                    End If
                Next

                If Not hasPrimaryKey Then

                    Me.AddHeaderText()

                Else

                    ' легенда столбцов таблицы
                    keyGrid = PrintGlobals.CreateRenderGrid(ds.RenderArea)

                    With keyGrid

                        LicenseValidator.SetGridColumn(keyGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149207668, 0), New Object() {}), 969, 1010)
                        LicenseValidator.SetGridColumn(keyGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238762, 7), New Object() {}), 870, 858)

                        columnNames = LanguageRegistry.DecodeString(757235934, 7)

                        For Each tableIndex In PrintPreviewBuilder2.GetIndexes(sourceTable, 172, 136)

                            If PrintIndexBuilder.GetIndexKeyType(tableIndex, 448, 468) = IndexKeyType.DriPrimaryKey Then

                                ' The index name cell is registered under the index name, as the
                                ' other writers do for their objects.
                                indexCell = PrintPreviewHelper.AppendCellText(keyGrid, New String() {UtilityModule.GetIndexName(tableIndex, 123, 50)}, 749, 724)
                                Me.RegisterRenderObject(UtilityModule.GetIndexName(tableIndex, 614, 559), indexCell)

                                ' The first indexed column seeds columnNames, and the loop appends
                                ' the rest. Example: for A, B, C, the first pass is skipped
                                ' through isFirstColumn, then B and C are each added after a
                                ' decoded separator, giving A, separator, B, separator, C.
                                If ObjectAccessors.GetCollectionCount(RolePrintPreview.GetIndexedColumns(tableIndex, 469, 503), 71, 58) > 0 Then

                                    indexColumn = RolePrintPreview.GetIndexedColumn(RolePrintPreview.GetIndexedColumns(tableIndex, 1002, 968), 0, 663, 732)
                                    columnNames = ObjectDetailsPrinter.GetIndexedColumnName(indexColumn, 532, 581)
                                    isFirstColumn = True

                                    For Each indexColumn In RolePrintPreview.GetIndexedColumns(tableIndex, 497, 467)
                                        If Not isFirstColumn Then
                                            columnNames = columnNames & PrintPreviewBuilder2.DecodeString(1710164561, 8) & ObjectDetailsPrinter.GetIndexedColumnName(indexColumn, 128, 209)
                                        End If
                                        isFirstColumn = False
                                    Next

                                Else

                                    PrintPreviewHelper.AppendCellText(keyGrid, New String() {LanguageRegistry.DecodeString(757235931, 2)}, 582, 639)

                                End If

                                PrintPreviewHelper.AppendCellText(keyGrid, New String() {columnNames}, 342, 367)
                                ' The clustered cell shows one of two decoded texts, depending on
                                ' TocBuilder.IsIndexClustered.
                                PrintPreviewHelper.AppendCellText(keyGrid, New String() {CStr(SQLServerPrint.ColorEventArgs.SelectIf(TocBuilder.IsIndexClustered(tableIndex, 835, 887), EncodedStrings.LookupString(1149210091, 3), LanguageRegistry.DecodeString(757235804, 4), 769, 847))}, 799, 806)
                                ' IIf evaluates both decoded texts before choosing. The choice
                                ' depends on whether the index key type is DriUniqueKey.
                                .AppendCellText(New String() {CStr(IIf(tableIndex.IndexKeyType = IndexKeyType.DriUniqueKey, EncodedStrings.LookupString(1149210094, 6), LanguageRegistry.DecodeString(757235802, 2)))})
                                .InsertRow()

                            End If

                            PrintGlobals.DoEvents()

                            ' Cancel is checked after every index, including ones that are not
                            ' primary keys. The grid is still added with the rows written so far.
                            If PrintGlobals.IsOutputCancelled Then Exit For

                        Next

                    End With

                    ds.RenderArea.Children.Add(keyGrid)

                End If

            End If

        Catch ex As Exception

            PrintGlobals.LogError(ex, context)

        End Try

    End Sub


    ' внешние ключи
    Private Sub PrintForeignKeys(ByVal sourceTable As Table)

        Dim keyGrid As S1RenderGrid
        Dim tableKey As ForeignKey
        Dim columnNames As String
        Dim keyColumn As ForeignKeyColumn
        Dim referencedTable As Table
        Dim keyText As RenderText
        Dim keyStyle As Style
        Dim cell As RenderObject
        Dim indexColumn As IndexedColumn
        Dim referencedIndex As Index
        Dim isFirstColumn As Boolean
        Dim context As String = LanguageRegistry.DecodeString(757235928, 1)

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207531, 6), PrintPreviewBuilder2.DecodeString(1710165290, 5), LanguageRegistry.DecodeString(757235921, 8))

            If PrintGlobals.IsOutputCancelled Then Return

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238739, 5), New Object() {}))

            If ObjectAccessors.GetCollectionCount(ApplicationRolePrinter.GetForeignKeys(sourceTable, 646, 683), 541, 608) = 0 Then

                Me.AddHeaderText()

            Else

                ' легенда столбцов таблицы
                keyGrid = PrintGlobals.CreateRenderGrid(ds.RenderArea)

                With keyGrid

                    LicenseValidator.SetGridColumn(keyGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555216965, 4), New Object() {}), 495, 468)
                    LicenseValidator.SetGridColumn(keyGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149207626, 0), New Object() {}), 929, 925)

                    columnNames = LanguageRegistry.DecodeString(757235930, 3)
                    ' One style, taken from the document's text font, is shared as parent and
                    ' ambient style by every key's name text.
                    keyStyle = PrintPreviewPane.GetFontStyle(ObjectAccessors.GetPrintDocument(ds.RenderArea, 943, 994), enFonts.TOKEN_Text, 749, 699)

                    For Each tableKey In ApplicationRolePrinter.GetForeignKeys(sourceTable, 731, 758)

                        ' The key name goes into a plain text cell and also into a bold, padded
                        ' RenderText cell. Only the plain cell is registered under the key name.
                        keyText = New RenderText(LicenseValidator.GetForeignKeyName(tableKey, 960, 907))

                        cell = PrintPreviewHelper.AppendCellText(keyGrid, New String() {LicenseValidator.GetForeignKeyName(tableKey, 587, 512)}, 557, 532)
                        Me.RegisterRenderObject(LicenseValidator.GetForeignKeyName(tableKey, 676, 751), cell)

                        DatabaseReportPrinter.SetText(keyText, LicenseValidator.GetForeignKeyName(tableKey, 74, 1), 548, 630)
                        ReportWriter.SetParentStyle(ReportPreviewBuilder.GetStyle(keyText, 482, 418), keyStyle, 974, 1013)
                        EncodedStrings.SetAmbientParent(ReportPreviewBuilder.GetStyle(keyText, 75, 11), keyStyle, 869, 775)
                        PrintPreviewHelper.SetFontBold(ReportPreviewBuilder.GetStyle(keyText, 682, 746), True, 564, 579)
                        ReportPreviewBuilder.GetPadding(ReportPreviewBuilder.GetStyle(keyText, 407, 471), 755, 656).Left = ApplicationRolePrinter.ToUnit(LanguageRegistry.DecodeString(757238724, 0), 175, 252)

                        PrintPreviewPane.AppendCell(keyGrid, keyText, 399, 469)

                        ' The first text is followed by two flags of the key, each shown as one of
                        ' two decoded texts.
                        PrintPreviewHelper.AppendCellText(keyGrid,
                                                          New String() {LanguageRegistry.DecodeString(757235928, 1),
                                                                        CStr(SQLServerPrint.ColorEventArgs.SelectIf(RolePrinter.GetForeignKeyFlag(tableKey, 241, 236), EncodedStrings.LookupString(1149210092, 4), LanguageRegistry.DecodeString(757235806, 6), 17, 95)),
                                                                        CStr(SQLServerPrint.ColorEventArgs.SelectIf(RolePrinter.GetForeignKeyFlag(tableKey, 743, 761), EncodedStrings.LookupString(1149210080, 8), LanguageRegistry.DecodeString(757235803, 3), 612, 554))},
                                                          608, 601)

                        PrintPreviewBuilder2.InsertGridRow(keyGrid, 522, 556)
                        PrintPreviewHelper.AppendCellText(keyGrid,
                                                          New String() {ViewPrinter.ResolveText(1555217343, 4),
                                                                        LanguageRegistry.DecodeString(757235934, 7),
                                                                        LanguageRegistry.DecodeString(757235935, 6),
                                                                        LanguageRegistry.DecodeString(757235933, 4)},
                                                          449, 504)

                        PrintPreviewBuilder2.InsertGridRow(keyGrid, 388, 418)
                        ' The referencing table's cell is a decoded prefix plus the table name and
                        ' is registered under the table name.
                        cell = PrintPreviewHelper.AppendCellText(keyGrid, New String() {PrintPreviewBuilder3.ConcatStrings(ViewPrinter.ResolveText(1555217292, 8), TypeResolver.GetTableName(sourceTable, 765, 696), 946, 965)}, 181, 140)
                        Me.RegisterRenderObject(TypeResolver.GetTableName(sourceTable, 884, 817), cell)

                        ' столбцы внешнего ключа
                        If ObjectAccessors.GetCollectionCount(ObjectPrintPreview.GetForeignKeyColumns(tableKey, 316, 302), 323, 318) > 0 Then
                            keyColumn = SQLServerPrint.ColorEventArgs.GetForeignKeyColumn(ObjectPrintPreview.GetForeignKeyColumns(tableKey, 252, 238), 0, 88, 37)
                            columnNames = TocBuilder.GetForeignKeyColumnName(keyColumn, 266, 320)
                        End If

                        isFirstColumn = True

                        For Each keyColumn In ObjectPrintPreview.GetForeignKeyColumns(tableKey, 928, 946)
                            If Not isFirstColumn Then
                                columnNames = columnNames & PrintPreviewBuilder2.DecodeString(1710164572, 5) & TocBuilder.GetForeignKeyColumnName(keyColumn, 1015, 957)
                            End If
                            isFirstColumn = False
                        Next

                        PrintPreviewHelper.AppendCellText(keyGrid,
                                                          New String() {columnNames,
                                                                        LanguageRegistry.DecodeString(757235930, 3),
                                                                        LanguageRegistry.DecodeString(757235932, 5)},
                                                          727, 750)

                        PrintPreviewBuilder2.InsertGridRow(keyGrid, 346, 380)

                        ' таблица, на которую ссылается ключ
                        referencedTable = ControlHelpers.GetTableByName(ViewPrinter.GetTables(PrintGlobals.CurrentDatabase, 828, 863), LicenseValidator.GetReferencedTable(tableKey, 346, 359), 833, 786)

                        If referencedTable IsNot Nothing Then

                            PrintPreviewHelper.AppendCellText(keyGrid,
                                                              New String() {EncodedStrings.LookupString(1149207593, 6),
                                                                            LanguageRegistry.DecodeString(757235935, 6),
                                                                            LanguageRegistry.DecodeString(757235934, 7),
                                                                            LanguageRegistry.DecodeString(757235929, 0)},
                                                              1018, 963)

                            PrintPreviewBuilder2.InsertGridRow(keyGrid, 289, 263)

                            ' The referenced index is looked up only when the key names one. Its
                            ' first column seeds the list and the rest follow after a decoded
                            ' separator.
                            If ImageResources.GetReferencedKeyName(tableKey, 910, 913) IsNot Nothing Then

                                referencedIndex = ImageResources.GetIndexByName(PrintPreviewBuilder2.GetIndexes(referencedTable, 367, 331), ImageResources.GetReferencedKeyName(tableKey, 1004, 1011), 211, 176)

                                isFirstColumn = True
                                indexColumn = RolePrintPreview.GetIndexedColumn(RolePrintPreview.GetIndexedColumns(referencedIndex, 570, 536), 0, 869, 814)

                                cell = PrintPreviewHelper.AppendCellText(keyGrid, New String() {PrintPreviewBuilder3.ConcatStrings(ViewPrinter.ResolveText(1555217281, 5), TypeResolver.GetTableName(referencedTable, 173, 232), 341, 290)}, 618, 595)
                                ' The referenced table's cell is registered under that table's
                                ' name.
                                Me.RegisterRenderObject(referencedTable.Name, cell)

                                columnNames = indexColumn.Name

                                For Each indexColumn In referencedIndex.IndexedColumns
                                    If Not isFirstColumn Then
                                        columnNames = columnNames & PrintPreviewBuilder2.DecodeString(1710164574, 7) & indexColumn.Name
                                    End If
                                    isFirstColumn = False
                                Next

                                .AppendCellText(New String() {columnNames,
                                                              LanguageRegistry.DecodeString(757235934, 7),
                                                              LanguageRegistry.DecodeString(757235934, 7)})
                                .InsertRow()

                            End If

                        End If

                        ' A row of four decoded texts closes every key's group, whether or not the
                        ' referenced table was found.
                        .AppendCellText(New String() {LanguageRegistry.DecodeString(757235933, 4),
                                                      LanguageRegistry.DecodeString(757235928, 1),
                                                      LanguageRegistry.DecodeString(757235929, 0),
                                                      LanguageRegistry.DecodeString(757235929, 0)})
                        .InsertRow()

                        PrintGlobals.DoEvents()

                        ' Cancel is checked after each complete key group. The grid is then added
                        ' with the groups already written.
                        If PrintGlobals.IsOutputCancelled Then Exit For

                    Next

                End With

                ds.RenderArea.Children.Add(keyGrid)

            End If

        Catch ex As Exception

            PrintGlobals.LogError(ex, context)

        End Try

    End Sub


    ' перечислим индексы
    Private Sub PrintIndexes(ByVal sourceTable As Table)

        Dim indexGrid As S1RenderGrid
        Dim tableIndex As Index
        Dim indexColumn As IndexedColumn
        Dim indexCell As RenderObject
        Dim isFirstColumn As Boolean
        Dim columnNames As String
        Dim context As String = LanguageRegistry.DecodeString(757235930, 3)

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207533, 0), PrintPreviewBuilder2.DecodeString(1710164571, 7), LanguageRegistry.DecodeString(757235930, 3))

            If PrintGlobals.IsOutputCancelled Then Return

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676698575, 3), New Object() {}))

            If ObjectAccessors.GetCollectionCount(PrintPreviewBuilder2.GetIndexes(sourceTable, 367, 331), 397, 496) = 0 Then

                Me.AddHeaderText()

            Else

                ' легенда столбцов таблицы
                indexGrid = PrintGlobals.CreateRenderGrid(ds.RenderArea)

                With indexGrid

                    LicenseValidator.SetGridColumn(indexGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeString(273803663, 7), New Object() {}), 855, 876)
                    LicenseValidator.SetGridColumn(indexGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710165297, 2), New Object() {}), 219, 231)

                    ' columnNames starts with a decoded value and is overwritten for each index
                    ' that has columns.
                    columnNames = LanguageRegistry.DecodeString(757235932, 5)

                    For Each tableIndex In PrintPreviewBuilder2.GetIndexes(sourceTable, 859, 895)

                        indexCell = PrintPreviewHelper.AppendCellText(indexGrid, New String() {UtilityModule.GetIndexName(tableIndex, 258, 331)}, 920, 929)
                        Me.RegisterRenderObject(UtilityModule.GetIndexName(tableIndex, 342, 287), indexCell)

                        ' The call receives the table name and the index name. Its result decides
                        ' whether the columns, clustered and unique cells, the row break and the
                        ' cancel check run for this index.
                        If Not PrintGlobals.CheckObjectExists(TypeResolver.GetTableName(sourceTable, 446, 507), UtilityModule.GetIndexName(tableIndex, 121, 48)) Then

                            If ObjectAccessors.GetCollectionCount(RolePrintPreview.GetIndexedColumns(tableIndex, 784, 818), 168, 213) > 0 Then

                                indexColumn = RolePrintPreview.GetIndexedColumn(RolePrintPreview.GetIndexedColumns(tableIndex, 754, 720), 0, 824, 883)
                                columnNames = ObjectDetailsPrinter.GetIndexedColumnName(indexColumn, 447, 494)
                                isFirstColumn = True

                                ' The join works as in the other writers: the first column starts
                                ' the text, and each later one is added after a decoded separator.
                                For Each indexColumn In RolePrintPreview.GetIndexedColumns(tableIndex, 363, 329)
                                    If Not isFirstColumn Then
                                        columnNames = columnNames & PrintPreviewBuilder2.DecodeString(1710164568, 1) & ObjectDetailsPrinter.GetIndexedColumnName(indexColumn, 310, 359)
                                    End If
                                    isFirstColumn = False
                                Next

                                PrintPreviewHelper.AppendCellText(indexGrid, New String() {columnNames}, 898, 955)

                            Else

                                ' An index without columns gets a decoded text in the columns
                                ' cell, so the row keeps the same number of cells.
                                PrintPreviewHelper.AppendCellText(indexGrid, New String() {LanguageRegistry.DecodeString(757235930, 3)}, 853, 876)

                            End If

                            PrintPreviewHelper.AppendCellText(indexGrid, New String() {CStr(SQLServerPrint.ColorEventArgs.SelectIf(TocBuilder.IsIndexClustered(tableIndex, 105, 93), EncodedStrings.LookupString(1149210093, 5), LanguageRegistry.DecodeString(757235801, 1), 566, 632))}, 620, 597)
                            ' Unique is shown as one of two decoded texts, depending on whether
                            ' the key type is DriUniqueKey.
                            .AppendCellText(New String() {CStr(IIf(tableIndex.IndexKeyType = IndexKeyType.DriUniqueKey, EncodedStrings.LookupString(1149210089, 1), LanguageRegistry.DecodeString(757235804, 4)))})
                            .InsertRow()

                            PrintGlobals.DoEvents()

                            ' The cancel check sits inside the CheckObjectExists branch, so it
                            ' runs only after indexes that were written out in full.
                            If PrintGlobals.IsOutputCancelled Then Exit For

                        End If

                    Next

                    ' The grid is added after the loop, also when the loop ended on a cancel.
                    ds.RenderArea.Children.Add(indexGrid)

                End With

            End If

        Catch ex As Exception

            PrintGlobals.LogError(ex, context)

        End Try

    End Sub


    ' перечислим проверочные ограничения
    Private Sub PrintChecks(ByVal sourceTable As Table)

        Dim checkConstraint As Check
        Dim checkGrid As S1RenderGrid
        Dim checkArea As RenderArea
        Dim propertyText As String
        Dim textBlock As RenderText
        Dim titleText As RenderText
        Dim textStyle As Style
        Dim isFirstCheck As Boolean
        Dim context As String = LanguageRegistry.DecodeString(757235930, 3)

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207533, 0), ObjectPrintPreview.DecodeResourceString(676698614, 4), LanguageRegistry.DecodeString(757235921, 8))

            ' propertyText starts with a decoded value and is overwritten only for checks that
            ' have extended properties.
            propertyText = LanguageRegistry.DecodeString(757235932, 5)
            isFirstCheck = True

            If PrintGlobals.IsOutputCancelled Then Return

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710165252, 0), New Object() {}))

            If ObjectAccessors.GetCollectionCount(LanguageRegistry.GetTableChecks(sourceTable, 258, 331), 24, 101) = 0 Then

                Me.AddHeaderText()

            Else

                ' New text objects, a new grid and a new area are created for every check, so
                ' nothing is shared between checks except the style fetched from the document.
                For Each checkConstraint In LanguageRegistry.GetTableChecks(sourceTable, 28, 85)

                    titleText = New RenderText()
                    textBlock = New RenderText()

                    ' легенда столбцов таблицы
                    checkGrid = PrintGlobals.CreateRenderGrid(ds.RenderArea)

                    checkArea = New RenderArea()
                    textStyle = PrintPreviewPane.GetFontStyle(ObjectAccessors.GetPrintDocument(ds.RenderArea, 752, 701), enFonts.TOKEN_SUB_HEADER, 889, 815)

                    ' заголовок - имя ограничения
                    DatabaseReportPrinter.SetText(titleText, UserPrintReport.GetCheckName(checkConstraint, 159, 211), 968, 922)
                    ' The title takes the sub-header font style as parent and ambient style, plus
                    ' left padding and an underline, and is registered under the check name.
                    ReportWriter.SetParentStyle(ReportPreviewBuilder.GetStyle(titleText, 46, 110), textStyle, 133, 190)
                    EncodedStrings.SetAmbientParent(ReportPreviewBuilder.GetStyle(titleText, 934, 998), textStyle, 463, 429)
                    ReportPreviewBuilder.GetPadding(ReportPreviewBuilder.GetStyle(titleText, 246, 182), 219, 184).Left = ApplicationRolePrinter.ToUnit(ObjectPrintPreview.DecodeString(273804363, 8), 580, 535)
                    TraceLogger.SetStyleFontUnderline(ReportPreviewBuilder.GetStyle(titleText, 322, 258), True, 998, 938)

                    PrintPreviewBuilder2.AddRenderObject(EncodedStrings.GetChildren(checkArea, 788, 798), titleText, 206, 207)
                    Me.RegisterRenderObject(UserPrintReport.GetCheckName(checkConstraint, 96, 44), titleText)

                    ' расширенные свойства ограничения
                    If ObjectAccessors.GetCollectionCount(PrintPreviewHelper.GetExtendedProperties(checkConstraint, 537, 581), 292, 345) > 0 Then

                        ' The extended properties are turned into one text by
                        ' GetExtendedPropertyText. It is shown only when it differs from the
                        ' decoded value it is compared with.
                        propertyText = Me.GetExtendedPropertyText(PrintPreviewHelper.GetExtendedProperties(checkConstraint, 289, 381))

                        If PrintPreviewBuilder2.CompareStrings(propertyText, LanguageRegistry.DecodeString(757235933, 4), True, 496, 459) <> 0 Then

                            ' The style is fetched again with the same arguments before it is
                            ' applied to the text block.
                            textStyle = PrintPreviewPane.GetFontStyle(ObjectAccessors.GetPrintDocument(ds.RenderArea, 238, 163), enFonts.TOKEN_SUB_HEADER, 882, 804)

                            DatabaseReportPrinter.SetText(textBlock, propertyText, 132, 214)
                            ReportWriter.SetParentStyle(ReportPreviewBuilder.GetStyle(textBlock, 334, 270), textStyle, 83, 104)
                            EncodedStrings.SetAmbientParent(ReportPreviewBuilder.GetStyle(textBlock, 421, 485), textStyle, 92, 62)
                            ReportPreviewBuilder.GetPadding(ReportPreviewBuilder.GetStyle(textBlock, 634, 570), 439, 468).Left = ApplicationRolePrinter.ToUnit(ObjectPrintPreview.DecodeString(273804363, 8), 889, 810)
                            ' The text block gets the same left padding as the title plus a bottom
                            ' padding, and is added below the title in the check's area.
                            ReportPreviewBuilder.GetPadding(ReportPreviewBuilder.GetStyle(textBlock, 21, 85), 637, 542).Bottom = ApplicationRolePrinter.ToUnit(ViewPrinter.ResolveText(1555218324, 8), 772, 855)

                            PrintPreviewBuilder2.AddRenderObject(EncodedStrings.GetChildren(checkArea, 612, 622), textBlock, 366, 367)

                        End If

                    End If

                    With checkGrid

                        ' Bottom padding on the grid separates one check's block from the next.
                        ReportPreviewBuilder.GetPadding(ReportPreviewBuilder.GetStyle(checkGrid, 938, 1002), 764, 671).Bottom = ApplicationRolePrinter.ToUnit(ObjectPrintPreview.DecodeString(273804355, 0), 943, 1020)

                        LicenseValidator.SetGridColumn(checkGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149207559, 4), New Object() {}), 665, 674)
                        LicenseValidator.SetGridColumn(checkGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238717, 7), New Object() {}), 320, 380)

                        ' One row per check: formatted creation date, last-modified value, SMO
                        ' state, enabled and checked shown as decoded texts, and the constraint's
                        ' SQL text.
                        PrintPreviewHelper.AppendCellText(checkGrid, New String() {SchemaPrintReport.FormatDateTime(ImageResources.GetCheckCreateDate(checkConstraint, 152, 140), 821, 771)}, 51, 10)
                        .AppendCellText(New String() {CStr(ControlHelpers.GetCheckLastModified(checkConstraint, 9, 106))})
                        .AppendCellText(New String() {checkConstraint.State.ToString()})
                        .AppendCellText(New String() {CStr(IIf(checkConstraint.IsEnabled, EncodedStrings.LookupString(1149210089, 1), LanguageRegistry.DecodeString(757235805, 5)))})
                        .AppendCellText(New String() {CStr(IIf(checkConstraint.IsChecked, EncodedStrings.LookupString(1149210089, 1), LanguageRegistry.DecodeString(757235806, 6)))})
                        .AppendCellText(New String() {checkConstraint.Text})
                        .InsertRow()

                    End With

                    PrintGlobals.DoEvents()

                    ' The grid joins the area after the title and optional text, so it prints
                    ' below them. The whole area is then added to the shared render area.
                    checkArea.Children.Add(checkGrid)
                    ds.RenderArea.Children.Add(checkArea)

                    ' Cancel is checked only after the current check's area has been added, so the
                    ' last check printed is always complete.
                    If PrintGlobals.IsOutputCancelled Then Exit For

                Next

            End If

            ' Processes pending events once more after the section is done, including when the
            ' table has no checks.
            PrintGlobals.DoEvents()

        Catch ex As Exception

            PrintGlobals.LogError(ex, context)

        End Try

    End Sub


    Friend Shared Function ConvertToString(ByVal value As Object, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' CStr converts through the Visual Basic conversion rules, so a DBNull value throws
        ' InvalidCastException.
        Return CStr(value)
    End Function

    Friend Shared Function JoinStrings(ByVal parts As String(), ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' String.Concat treats Nothing elements as empty strings. A Nothing array throws
        ' ArgumentNullException.
        Return String.Concat(parts)
    End Function

    Friend Shared Function ReplaceText(ByVal text As String, ByVal find As String, ByVal replacement As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
        If (key2 Xor key1) = 2 Then
            Return String.Concat(text, find, replacement)
        End If
        ' String.Replace swaps every occurrence of find. An empty find throws ArgumentException.
        Return text.Replace(find, replacement)
    End Function

    Friend Shared Sub SetHeaderStyle(ByVal grid As S1RenderGrid, ByVal headerStyle As Style, ByVal key1 As Integer, ByVal key2 As Integer)
        grid.HeaderStyle = headerStyle
    End Sub

    Friend Shared Function StartsWithText(ByVal text As String, ByVal prefix As String, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        ' String.StartsWith with a single string argument compares using the current culture.
        Return text.StartsWith(prefix)
    End Function

    Friend Shared Function GetDecimalSeparator(ByVal format As System.Globalization.NumberFormatInfo, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Returns the separator that the given format uses between the integer and fractional
        ' digits.
        Return format.NumberDecimalSeparator
    End Function

    Friend Shared Function InvokeLateGet(ByVal target As Object, ByVal targetType As System.Type, ByVal memberName As String, ByVal arguments As Object(),
                                         ByVal argumentNames As String(), ByVal typeArguments As System.Type(), ByVal copyBack As Boolean(),
                                         ByVal key1 As Integer, ByVal key2 As Integer) As Object
        ' Reads a property, or a parameterized property when arguments are given, by name through
        ' a late-bound CallByName get. The result is the object the member returns.
        Return CallByName(target, memberName, CallType.Get, arguments)
    End Function

    Friend Shared Sub SetPageFooter(ByVal layout As PageLayout, ByVal footer As RenderObject, ByVal key1 As Integer, ByVal key2 As Integer)
        layout.PageFooter = footer
    End Sub

    Friend Shared Function GetProperties(ByVal smoObject As SqlSmoObject, ByVal key1 As Integer, ByVal key2 As Integer) As SqlPropertyCollection
        ' Returns the SMO property collection of the object.
        Return smoObject.Properties
    End Function

    Friend Shared Sub SetAutoSize(ByVal target As System.Windows.Forms.Label, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        target.AutoSize = value
    End Sub

    Friend Shared Function EnumToString(ByVal value As [Enum], ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return value.ToString()
    End Function

    Friend Shared Function GetParentDatabase(ByVal defaultObject As [Default], ByVal key1 As Integer, ByVal key2 As Integer) As Database
        ' Returns the database that owns the SMO Default object.
        Return defaultObject.Parent
    End Function

    Friend Shared Function GetExtendedProperties(ByVal procedure As StoredProcedure, ByVal key1 As Integer, ByVal key2 As Integer) As ExtendedPropertyCollection
        ' Returns the extended-property collection of the stored procedure.
        Return procedure.ExtendedProperties
    End Function

    Friend Shared Function AddItem(ByVal list As ArrayList, ByVal item As Object, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        ' ArrayList.Add returns the zero-based position of the new item, for example 0 for the
        ' first item added to an empty list.
        Return list.Add(item)
    End Function

    Friend Shared Function GetCurrentString(ByVal enumerator As System.Collections.Specialized.StringEnumerator, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' StringEnumerator.Current throws InvalidOperationException before the first MoveNext and
        ' after the end has been reached.
        Return enumerator.Current
    End Function

    Friend Shared Function GetFunctionDatabase(ByVal userFunction As UserDefinedFunction, ByVal key1 As Integer, ByVal key2 As Integer) As Database
        ' Returns the database that owns the user-defined function.
        Return userFunction.Parent
    End Function

    Friend Shared Function GetViewIndexes(ByVal smoView As Microsoft.SqlServer.Management.Smo.View, ByVal key1 As Integer, ByVal key2 As Integer) As IndexCollection
        ' Returns the index collection of the SMO view.
        Return smoView.Indexes
    End Function

    Friend Shared Sub SetDropDownWidth(ByVal comboBox As ToolStripComboBox, ByVal width As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        comboBox.DropDownWidth = width
    End Sub

    Friend Shared Function FindComboIndex(ByVal comboBox As ComboBox, ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        ' FindStringExact ignores case and returns -1 when no item matches.
        Return comboBox.FindStringExact(text)
    End Function

    Friend Shared Function DecimalToInt(ByVal value As Decimal, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        ' CInt rounds half to even, so 2.5 gives 2 and 3.5 gives 4. Values outside the Int32 range
        ' throw OverflowException.
        Return CInt(value)
    End Function

    Friend Shared Sub SetLandscape(ByVal document As S1PrintDocument, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Sets the document's Landscape property to the given value.
        document.Landscape = value
    End Sub

    Friend Shared Function GetDatabaseStatus(ByVal db As Database, ByVal key1 As Integer, ByVal key2 As Integer) As DatabaseStatus
        ' Returns the SMO status flags of the database.
        Return db.Status
    End Function

    Friend Shared Function GetGraphics(ByVal args As DrawItemEventArgs, ByVal key1 As Integer, ByVal key2 As Integer) As Graphics
        ' Returns the Graphics object to draw the item with, taken from the event arguments.
        Return args.Graphics
    End Function

    Friend Shared Function ReadStream(ByVal stream As System.IO.Stream, ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        ' Stream.Read may return fewer bytes than count. It returns 0 only at the end of the
        ' stream.
        Return stream.Read(buffer, offset, count)
    End Function


    ''' <summary>
    ''' Groups references to the controls and values of a dialog in one value type. Assigning it
    ''' copies the fields, so the copies point to the same control objects. LayoutKind.Auto lets the
    ''' runtime choose the field order in memory.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto)>
    Friend Structure DesignerControls
        Friend components As System.ComponentModel.IContainer
        Friend TitleLabel As System.Windows.Forms.Label
        Friend NameLabel As System.Windows.Forms.Label
        Friend DescriptionLabel As System.Windows.Forms.Label
        Friend DescriptionBox As TextBox
        Friend CancelButton As Button
        Friend OkButton As Button
        Friend CommentLabel As System.Windows.Forms.Label
        Friend ContentLabel As System.Windows.Forms.Label
        Friend InfoPicture As PictureBox
        Friend LayoutPanel As TableLayoutPanel
        Friend OptionsGroup As GroupBox
        Friend PathBox As TextBox
        Friend NameBox As TextBox
        Friend PreviewPicture As PictureBox
        Friend DetailsGroup As GroupBox
        Friend StatusLabel As System.Windows.Forms.Label
        Friend ReportOwner As DocumentModel
        Friend ItemCount As Integer
        Friend ReportTitle As String
        Friend FileName As String
        Friend HelpText As String
    End Structure

End Class
