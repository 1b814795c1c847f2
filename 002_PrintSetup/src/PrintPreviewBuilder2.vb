' Builds print-preview output for SQL Server user-defined data types out of C1 preview render
' objects. It also holds an encoded string table and a set of shared pass-through helpers. The
' constructor attaches one render area to the document body. PrintUserDataType then fills that
' area with the type's tree node, properties, extended properties, bound columns (through
' PrintColumns) and permissions, and each section is gated by the per-type options and by
' PrintGlobals.IsOutputCancelled. The shared constructor builds a key from the assembly's public
' key token, and DecodeString uses that key to XOR records out of EncodedTable on first use,
' caching each result by slot. Option Compare Text makes the plain = string comparisons in this
' file case-insensitive, so the extended-property name check ignores letter case.
Option Compare Text

Imports C1.C1Preview
Imports Microsoft.SqlServer.Management.Smo
Imports S1PrintPreviewControl

''' <summary>
''' Report builder whose instance methods all render into the single render area created in the
''' constructor. The shared members work without an instance and are reachable from other classes
''' because they are Friend.
''' </summary>
Friend NotInheritable Class PrintPreviewBuilder2
    Inherits ReportBuilder

    ''' <summary>
    ''' Holds the render area that the constructor attaches to the document body. PrintUserDataType
    ''' builds its grid against it, and PrintColumns adds its finished grid to its Children, so all
    ''' output from one builder lands in this one area.
    ''' </summary>
    Private previewHolder As RolePrintPreview.RenderHolder
    ''' <summary>
    ''' Built once in the shared constructor from the public key token, one character per token
    ''' byte, and only read afterwards by DecodeString.
    ''' </summary>
    Private Shared ReadOnly DecodeKey As Char()
    ''' <summary>
    ''' Flat run of variable-length records, each made of a cache slot character, two length
    ''' characters (low and high 16 bits) and then that many encoded characters. DecodeString
    ''' reaches a record only through a computed start position.
    ''' </summary>
    Private Shared ReadOnly EncodedTable As Char()
    ''' <summary>
    ''' Cache indexed by record slot, sized to 223 entries (slots 0 to 222). An entry stays Nothing
    ''' until its record is decoded for the first time.
    ''' </summary>
    Private Shared ReadOnly DecodedStrings As String()

    ''' <summary>
    ''' Wires one new render area into the given document, so the print methods can be called right
    ''' after construction. The two trailing integers on the helper calls are passed through exactly
    ''' as written.
    ''' </summary>
    Friend Sub New(ByVal printDocument As S1PrintDocument, ByVal ownerForm As Form, ByVal indexes As PrintIndexBuilder, ByVal tableOfContents As TocBuilder)
        ' The render area must exist before Initialize runs, because Initialize receives it as the
        ' target for the base builder.
        previewHolder.RenderArea = New S1RenderArea(printDocument)
        ' Passes the document, the render area, the owner form and the index and table-of-contents
        ' builders to the base class, so base methods such as AppendLine, RenderTreeNode and
        ' ApplyPageSetup can later write to the same area.
        Me.Initialize(printDocument, previewHolder.RenderArea, ownerForm, indexes, tableOfContents)
        ' Adds the render area to the children of the document body, which places everything later
        ' added to the area inside the printed document.
        ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(printDocument, 887, 824), 1017, 902).Add(previewHolder.RenderArea)
    End Sub

    ''' <summary>
    ''' Prints one user-defined data type as a section under parentNode. Sections are written in a
    ''' fixed order: page setup and tree node, properties, extended properties, bound columns,
    ''' permissions, then two closing lines. Any exception is logged under functionName and not
    ''' rethrown, so a failing type does not stop the caller from printing the next one.
    ''' </summary>
    Friend Sub PrintUserDataType(ByVal userDataType As UserDefinedDataType, ByVal parentNode As TreeNode)
        Dim options As PrintGlobals.SortedListHolder
        Dim nodeText As String
        ' The decoded name is passed to LogError in the outer Catch, so logged errors are tagged
        ' with this method.
        Dim functionName As String = LanguageRegistry.DecodeString(757235930, 3)
        Dim headerText As String
        Dim fontItem As clsFontItem
        Dim grid As S1RenderGrid
        Dim items As ArrayList

        Try
            ' Records a log entry before any work begins, so the entry is written even when
            ' cancellation makes the method return straight away.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207761, 7), ObjectPrintPreview.DecodeString(273804307, 5), LanguageRegistry.DecodeString(757235933, 4))
            items = New ArrayList()
            ' This text is later handed to RenderTreeNode as the label for the type's node.
            nodeText = LanguageRegistry.DecodeString(757235933, 4)
            headerText = LanguageRegistry.DecodeString(757235921, 8)
            ' Checked again after each setup stage. Whenever PrintGlobals.IsOutputCancelled is True
            ' the method returns at once, and the closing AppendLine calls are not written.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' Marks the global printing stage as object details before reading options, so code
            ' that consults PrintGlobals.CurrentPrinting sees the right stage during this section.
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' Options are looked up by the type name of the SMO object, so every user-defined data
            ' type shares one options entry. The per-section IsDetailEnabled checks below all read
            ' this entry.
            options = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(userDataType, 235, 165))
            ' CurrentDatabase and CurrentObject are global state that later rendering calls can
            ' read, so both must be set before RenderTreeNode and the section renderers run.
            PrintGlobals.CurrentDatabase = RolePrintPreview.GetDataTypeDatabase(userDataType, 856, 781)
            PrintGlobals.CurrentObject = userDataType
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            grid = PrintGlobals.CreateRenderGrid(previewHolder.RenderArea)
            ' The new-page option decides whether page setup starts this type on a fresh page. It
            ' is applied before the tree node is rendered, so the heading goes on the chosen page.
            Me.ApplyPageSetup(options.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))
            ' Renders the node for this type under parentNode, using the label decoded earlier.
            ' The True flag is passed through as given.
            Me.RenderTreeNode(parentNode, userDataType, True, nodeText)
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' Properties are rendered only when the options entry enables them. This check does
            ' not re-test cancellation, which was already checked just above.
            If options.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                Me.RenderProperties(userDataType)
            End If

            ' This inner Try swallows any exception from reading or rendering extended properties.
            ' A failure here skips only that section, and the bound columns and permissions still
            ' print.
            Try
                ' Because the outer check ensures at least one extended property exists, item 0 is
                ' always present when the inner condition reads it. And evaluates both operands,
                ' so that read happens whenever this block is entered.
                If ObjectAccessors.GetCollectionCount(ObjectAccessors.GetUserTypeExtendedProperties(userDataType, 400, 423), 154, 231) > 0 Then
                    ' The section is skipped in exactly one case: there is exactly one extended
                    ' property and its name matches the decoded text, compared case-insensitively
                    ' under Option Compare Text. With two or more properties, or a single property
                    ' with any other name, the section goes ahead.
                    If Not (ObjectAccessors.GetCollectionCount(ObjectAccessors.GetUserTypeExtendedProperties(userDataType, 419, 404), 380, 257) = 1 And UtilityModule.GetObjectName(ViewPrinter.GetExtendedProperty(ObjectAccessors.GetUserTypeExtendedProperties(userDataType, 523, 572), 0, 967, 950), 232, 144) = ObjectPrintPreview.DecodeResourceString(676699346, 8)) Then
                        ' Both operands of And are evaluated, and the section runs only when the
                        ' option is enabled and output has not been cancelled.
                        If options.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsOutputCancelled Then
                            Me.RenderExtendedProperties(userDataType)
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

            ' Bound columns print only when the option is on and IsOutputCancelled is still False at
            ' this point.
            If options.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintBoundColumns) And Not PrintGlobals.IsOutputCancelled Then
                Me.PrintColumns(userDataType)
            End If

            ' Permissions are fetched from the SMO object and passed as one list. They are fetched
            ' only when the option is enabled and output has not been cancelled.
            If options.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintPermissions) And Not PrintGlobals.IsOutputCancelled Then
                Me.RenderPermissionList(ApplicationRolePrinter.GetObjectPermissions(userDataType, 349, 301))
            End If

            ' The first of two closing lines written after all sections. The early Return paths
            ' above skip both lines.
            Me.AppendLine(LanguageRegistry.DecodeString(757235929, 0))
            ' Gives the UI a chance to process pending events between object sections, which is
            ' also how a cancel request can set IsOutputCancelled during a long print run.
            PrintGlobals.DoEvents()
            userDataType = Nothing
            grid = Nothing
            fontItem = Nothing
            Me.AppendLine(LanguageRegistry.DecodeString(757235932, 5))
        Catch ex As Exception
            ' Logging under the method name replaces propagation, so callers never see an
            ' exception from this method.
            PrintGlobals.LogError(ex, functionName)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the columns bound to a user-defined data type as a two-column grid, one row per
    ''' column, sorted before rendering. When no columns are bound, only the header text is added.
    ''' Exceptions, including a failed cast of a bound item to Column, are logged and not rethrown.
    ''' </summary>
    Friend Sub PrintColumns(ByVal userDataType As UserDefinedDataType)
        Dim columns As Collection
        Dim firstGrid As S1RenderGrid
        Dim boundColumns As SqlSmoObject()
        Dim columnGrid As S1RenderGrid
        ' Decoded name used to tag any error logged by the outer Catch.
        Dim functionName As String = LanguageRegistry.DecodeString(757235931, 2)
        Dim fontItem As clsFontItem
        Dim dataColumn As Column
        Dim options As PrintGlobals.SortedListHolder
        Dim headerText As String

        Try
            ' Writes the log entry before the cancellation check, so it is recorded even when
            ' nothing is printed.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207766, 0), DecodeString(1710165807, 8), LanguageRegistry.DecodeString(757235928, 1))
            columns = New Collection()
            headerText = LanguageRegistry.DecodeString(757235928, 1)
            ' Checked before any output, so a cancel made earlier leaves this section completely
            ' empty.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' Repeats the global setup done in PrintUserDataType, so the globals describe this
            ' type whether the method is entered from there or called directly.
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' Same per-type options lookup as in PrintUserDataType. The result is stored but not
            ' consulted later in this method.
            options = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(userDataType, 399, 449))
            PrintGlobals.CurrentDatabase = RolePrintPreview.GetDataTypeDatabase(userDataType, 381, 296)
            PrintGlobals.CurrentObject = userDataType
            ' Renders a message looked up from the output-layout form texts before the column
            ' list, so it appears whether or not any columns are bound.
            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, DecodeString(1710165773, 7)))

            ' Gets the SMO objects bound to this type. An empty array takes the header-only
            ' branch, and no grid is created in that case.
            boundColumns = UtilityModule.GetBoundColumns(userDataType, 901, 1003)
            If boundColumns.Length = 0 Then
                ' Adds the header text alone, so an unbound type still gets a visible heading for
                ' this section.
                Me.AddHeaderText()
            Else
                ' The grid is built against the shared render area but is only added to its
                ' Children after every row is filled.
                firstGrid = PrintGlobals.CreateRenderGrid(previewHolder.RenderArea)
                columnGrid = firstGrid
                ' Defines the first grid column with a header taken from the output-layout form
                ' texts. The second column is defined the same way on the next call, matching the
                ' two cells that each row fills below.
                LicenseValidator.SetGridColumn(columnGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149207163, 6)), 111, 84)
                LicenseValidator.SetGridColumn(columnGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238138, 5)), 205, 241)

                ' Copies the bound items into a VB Collection so that the shared sort routine can
                ' order them before rendering.
                For Each boundItem As SqlSmoObject In boundColumns
                    ' Each bound item must be an SMO Column. Any other object type raises
                    ' InvalidCastException, which the outer Catch logs, and the whole column list
                    ' is then abandoned.
                    dataColumn = CType(boundItem, Column)
                    ' Adds the column with no key or position hints, so the collection keeps the
                    ' columns in the order GetBoundColumns returned them until the sort runs.
                    LanguageRegistry.AddToCollection(columns, dataColumn, Nothing, Nothing, Nothing, 22, 127)
                Next

                ' Sorts the collection in place using the decoded sort criterion and flag, so rows
                ' come out in a stable, readable order rather than in the server's order.
                PrintGlobals.SortCollection(columns, ObjectPrintPreview.DecodeResourceString(676699784, 7), True, LanguageRegistry.DecodeString(757235932, 5))

                ' VB Collection indexes start at 1, so the loop runs from 1 to the item count. For
                ' example, three columns give the indexes 1, 2 and 3.
                For columnIndex As Integer = 1 To UserPrintReport.CountItems(columns, 280, 272)
                    ' Reads each item back after sorting. The cast is safe because only Column
                    ' objects were added to the collection above.
                    dataColumn = CType(ImageResources.GetCollectionItem(columns, columnIndex, 646, 748), Column)
                    ' Fills the current grid row with two cells: the column name, then the text
                    ' form of the column's parent object. The order matches the two header columns
                    ' defined above.
                    PrintPreviewHelper.AppendCellText(columnGrid, New String() {ObjectAccessors.GetColumnName(dataColumn, 445, 457), ObjectDetailsPrintForm.ToText(ObjectPrintPreview.GetParentObject(dataColumn, 878, 866), 672, 691)}, 406, 431)
                    ' Moves to a fresh row after each column, so the next iteration writes into a
                    ' new line of the grid.
                    columnGrid.InsertRow()
                    ' Checked once per row. A cancel in the middle of the list returns before the
                    ' grid is added to the render area, so none of the rows filled so far appear
                    ' in the output.
                    If PrintGlobals.IsOutputCancelled Then
                        Return
                    End If
                    ' Sets the printing stage back after every row, in case anything called during
                    ' the row changed it.
                    PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
                Next

                columnGrid = Nothing
                ' Only now does the finished grid become part of the render area, after all rows
                ' are in place.
                previewHolder.RenderArea.Children.Add(firstGrid)
            End If

            ' Yields to pending UI events once the section is complete, whichever branch was
            ' taken.
            PrintGlobals.DoEvents()
            firstGrid = Nothing
            fontItem = Nothing
            ' Closing line written after the column section. A cancellation return above skips it.
            Me.AppendLine(LanguageRegistry.DecodeString(757235930, 3))
        Catch ex As Exception
            ' Errors are logged under this method's name and swallowed, so PrintUserDataType
            ' continues with the permissions section.
            PrintGlobals.LogError(ex, functionName)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once before any shared member is used. It fills the record table, derives the XOR key
    ''' and allocates the cache, so DecodeString can rely on all three being set.
    ''' </summary>
    Shared Sub New()
        ' Registered first, before any table or key is built.
        ApplicationRolePrinter.RegisterResourceResolver()
        ' Each record starts with its slot, then the low and high 16 bits of its length, then that
        ' many encoded characters. Records follow one another with no separators, so a start
        ' position must land exactly on a record's first character.
        EncodedTable = New Char() {
            ChrW(0), ChrW(&H1C), ChrW(0), "۪"c, "༢"c, ChrW(&HCFB), ChrW(&HBD4), "প"c, ChrW(&H9C), "ࣞ"c, "Б"c, "ۢ"c, "༙"c, ChrW(&HCF0), "௱"c, "র"c, ChrW(&H9C), "ࣀ"c, "Ћ"c, "ۋ"c, "༮"c, ChrW(&HCD3), ChrW(&HBFD), "ষ"c, ChrW(&H83), "ࣰ"c, "А"c, "ۘ"c, "༪"c, "ೡ"c, "௷"c,
            ChrW(&H1), ChrW(9), ChrW(0), "༩"c, "ೡ"c, ChrW(&HBFC), "ঀ"c, ChrW(&H96), "ࣃ"c, "Ѝ"c, "ۏ"c, "༿"c,
            ChrW(&H2), ChrW(10), ChrW(0), "ೱ"c, ChrW(&HBFB), "শ"c, ChrW(&H8D), "ࣜ"c, "Ќ"c, "ۓ"c, "༮"c, ChrW(&HCF6), "௦"c,
            ChrW(&H3), ChrW(&H8), ChrW(0), "ீ"c, "ঠ"c, ChrW(&H8A), "ࣿ"c, "Ћ"c, "ۚ"c, "༣"c, "ೡ"c,
            ChrW(&H4), ChrW(&H10), ChrW(0), "অ"c, "ß"c, "ࣱ"c, "ѐ"c, "۞"c, ChrW(&HF78), ChrW(&HCD1), ChrW(&HBA6), "ঠ"c, "Û"c, "ࣵ"c, "є"c, "ۚ"c, "ོ"c, "ೝ"c, "ப"c,
            ChrW(&H5), ChrW(&H19), ChrW(0), ChrW(&H8D), "ࣜ"c, "Ќ"c, "ۛ"c, "༢"c, "ೲ"c, ChrW(&HBCE), "ঁ"c, ChrW(&H8B), "ࣕ"c, "Ѓ"c, "ۈ"c, "༧"c, "ೡ"c, ChrW(&HBDD), ChrW(&H9B5), ChrW(&H9A), "ࣚ"c, "Ѝ"c, "ۓ"c, "༸"c, ChrW(&HCBB), "௪"c, "ন"c, ChrW(&H82),
            ChrW(&H6), ChrW(&H2), ChrW(0), "ࢾ"c, "Ѩ"c,
            ChrW(&H7), ChrW(13), ChrW(0), "Э"c, "ۈ"c, "༿"c, ChrW(&HCE5), "௧"c, ChrW(&H9B1), "§"c, "ࣝ"c, "І"c, "۔"c, "༨"c, ChrW(&HCF0), ChrW(&HBE1),
            ChrW(&H8), ChrW(13), ChrW(0), "ۺ"c, "༮"c, "ೡ"c, ChrW(&HBDF), "ত"c, ChrW(&H8D), "ࣁ"c, "Ѝ"c, "۫"c, "༪"c, ChrW(&HCF9), "௧"c, "ঠ"c,
            ChrW(9), ChrW(13), ChrW(0), "༰"c, "ೆ"c, "௷"c, "ষ"c, ChrW(&H98), "ࣖ"c, "А"c, "ڝ"c, "༅"c, ChrW(&HCF4), ChrW(&HBFF), "ঠ"c, ChrW(&H93),
            ChrW(10), ChrW(&H7), ChrW(0), "೮"c, "ௐ"c, ChrW(&H9A9), ChrW(&H8F), "ࣝ"c, "Љ"c, "ۀ"c,
            ChrW(&HB), "("c, ChrW(0), "ு"c, "়"c, ChrW(&H80), "ࣇ"c, "Ѓ"c, "ۅ"c, "ཫ"c, ChrW(&HCF0), ChrW(&HBE0), "ষ"c, ChrW(&H81), "ࣁ"c, "т"c, "۔"c, "༥"c, "ವ"c, ChrW(&HBFE), "ব"c, ChrW(&H80), "ࣖ"c, "ь"c, "ڝ"c, "༈"c, ChrW(&HCFA), ChrW(&HBFC), "ফ"c, ChrW(&H8B), "࣐"c, "Ж"c, "۔"c, "༤"c, ChrW(&HCFB), "ல"c, "ণ"c, ChrW(&H87), "ࣖ"c, "Ў"c, "ۙ"c, "ཥ"c, "ವ"c,
            ChrW(&HC), "!"c, ChrW(0), "ও"c, ChrW(&H87), "ࣀ"c, "З"c, "ۜ"c, "༧"c, "ವ"c, "ௐ"c, "ত"c, ChrW(&H9D), "ࣚ"c, "Ё"c, "ڝ"c, "ཥ"c, ChrW(&HCDB), "ௗ"c, ChrW(&H991), "Î"c, "ࣘ"c, "Ї"c, "ۄ"c, "༼"c, ChrW(&HCFA), ChrW(&HBE0), "ড"c, ChrW(&H9D), ChrW(&H893), "Є"c, "۔"c, "༧"c, ChrW(&HCF0), "ல"c, "ৢ"c,
            ChrW(13), ChrW(&H2), ChrW(0), "È"c, "ࣻ"c,
            ChrW(&HE), "B"c, ChrW(0), "ࣔ"c, "Ї"c, "ۉ"c, "༇"c, ChrW(&HCFC), ChrW(&HBE1), ChrW(&H9B1), "§"c, "ࣇ"c, "Ї"c, "ې"c, "ཱ"c, "ವ"c, ChrW(&HBD4), "ত"c, ChrW(&H87), "ࣟ"c, "З"c, "ۏ"c, "༮"c, "ವ"c, "௦"c, "প"c, "Î"c, "ࣕ"c, "Ћ"c, "ۓ"c, "༯"c, "ವ"c, ChrW(&HBDE), "ত"c, ChrW(&H80), "ࣔ"c, "З"c, "ۜ"c, "༬"c, ChrW(&HCF0), ChrW(&HBBD), "আ"c, ChrW(&H81), "ࣞ"c, "В"c, "ے"c, "༥"c, ChrW(&HCF0), ChrW(&HBFC), ChrW(&H9B1), ChrW(&H9D), "࢜"c, "С"c, "ے"c, "༦"c, ChrW(&HCE5), ChrW(&HBFD), "ফ"c, ChrW(&H8B), "ࣝ"c, "Ж"c, "ۦ"c, "་"c, "೜"c, ChrW(&HBD6), "৸"c, ChrW(&H95), "ࢃ"c, "П"c,
            ChrW(&HF), ChrW(&H16), ChrW(0), "Ѕ"c, "ۘ"c, "༿"c, ChrW(&HCD9), ChrW(&HBFB), "শ"c, ChrW(&H9A), "ࣺ"c, "Ж"c, "ۘ"c, "༦"c, "ಯ"c, "ல"c, "ঀ"c, ChrW(&H9C), "ࣁ"c, "Ѝ"c, "ۏ"c, ChrW(&HF76), "೮"c, ChrW(&HBA2), "স"c,
            ChrW(&H10), ChrW(&H1), ChrW(0), "ړ"c,
            ChrW(&H11), ChrW(10), ChrW(0), "ཫ"c, ChrW(&HCFB), ChrW(&HBFD), ChrW(&H9B1), "Î"c, "ࣕ"c, "Ѝ"c, "ۈ"c, "༥"c, "ೱ"c,
            ChrW(&H12), ChrW(&HE), ChrW(0), "ೖ"c, "௺"c, "ঠ"c, ChrW(&H8D), "ࣘ"c, "Ї"c, "ۙ"c, "༇"c, ChrW(&HCFC), ChrW(&HBE1), ChrW(&H9B1), "¬"c, "ࣜ"c, "К"c,
            ChrW(&H13), ChrW(10), ChrW(0), "௱"c, ChrW(&H9A9), ChrW(&H9D), "ࣼ"c, "В"c, "ۉ"c, "༢"c, ChrW(&HCFA), ChrW(&HBFC), "শ"c,
            ChrW(&H14), ChrW(&H16), ChrW(0), "উ"c, ChrW(&H81), "࣒"c, "І"c, "۲"c, "༻"c, "ೡ"c, ChrW(&HBFB), "প"c, ChrW(&H80), "࢛"c, "х"c, "۲"c, "༻"c, "ೡ"c, ChrW(&HBFB), "প"c, ChrW(&H80), ChrW(&H893), "Љ"c, "ۘ"c, "༲"c,
            ChrW(&H15), ChrW(&H1), ChrW(0), "Â"c,
            ChrW(&H16), ChrW(&HF), ChrW(0), "ࣶ"c, "Д"c, "ۜ"c, "༧"c, "ೠ"c, "௳"c, ChrW(&H9B1), ChrW(&H87), "ࣜ"c, "Ќ"c, "ڝ"c, "༈"c, ChrW(&HCFA), ChrW(&HBE2), "়"c,
            ChrW(&H17), ChrW(&HB), ChrW(0), "б"c, "ۘ"c, "༹"c, "ೣ"c, "௷"c, "ষ"c, "º"c, "࣊"c, "В"c, "ۘ"c, "༸"c,
            ChrW(&H18), ChrW(13), ChrW(0), "۳"c, "༮"c, "ೢ"c, "ூ"c, "ত"c, ChrW(&H89), "ࣖ"c, "Р"c, "ۘ"c, "༭"c, ChrW(&HCFA), ChrW(&HBE0), "ঠ"c,
            ChrW(&H19), ChrW(&HC), ChrW(0), "༅"c, ChrW(&HCF0), ChrW(&HBE5), "ক"c, ChrW(&H8F), "ࣔ"c, "Ї"c, "ۼ"c, "༭"c, "ೡ"c, "௷"c, "ষ"c,
            ChrW(&H1A), ChrW(&H19), ChrW(0), ChrW(&HCD8), "௳"c, "ব"c, ChrW(&H80), "ࣻ"c, "Ї"c, "ۜ"c, "༯"c, ChrW(&HCF0), ChrW(&HBE0), "ই"c, ChrW(&H8F), "࣐"c, "Љ"c, "ۚ"c, "༹"c, ChrW(&HCFA), "௧"c, "ফ"c, ChrW(&H8A), "ࣰ"c, "Ѝ"c, "ۑ"c, "༤"c, "೧"c,
            ChrW(&H1B), ChrW(&H12), ChrW(0), ChrW(&HBDD), ChrW(&H9B5), ChrW(&H9A), "ࣚ"c, "Ѝ"c, "ۓ"c, "༸"c, ChrW(&HCBA), ChrW(&HBDF), "ত"c, ChrW(&H87), "ࣝ"c, "е"c, "۔"c, "༥"c, "ೱ"c, ChrW(&HBFD), "ল"c,
            ChrW(&H1C), ChrW(&H6), ChrW(0), "ই"c, ChrW(&H81), "ࣇ"c, "Ж"c, "ے"c, "༦"c,
            ChrW(&H1D), ChrW(&H11), ChrW(0), "¹"c, "ࣚ"c, "Ќ"c, "ۙ"c, "༤"c, "ೢ"c, ChrW(&HBD1), "প"c, ChrW(&H81), "ࣁ"c, "І"c, "۔"c, "༥"c, ChrW(&HCF4), "௦"c, "ঠ"c, ChrW(&H9D),
            ChrW(&H1E), ChrW(&H6), ChrW(0), "ࣷ"c, "Ї"c, "ۋ"c, "༢"c, ChrW(&HCF6), "௷"c,
            ChrW(&H1F), ChrW(10), ChrW(0), "ж"c, "ۜ"c, "༥"c, "೦"c, ChrW(&HBE2), "ত"c, ChrW(&H9C), "ࣖ"c, "Ќ"c, "ۉ"c,
            " "c, ChrW(&H6), ChrW(0), "۩"c, "༄"c, "ೞ"c, "ௗ"c, "ঋ"c, "±"c,
            "!"c, ChrW(&H1), ChrW(0), "འ"c,
            """"c, ChrW(&H1), ChrW(0), "಼"c,
            "#"c, ChrW(&H11), ChrW(0), "ு"c, "ত"c, ChrW(&H98), "ࣖ"c, "Э"c, "۟"c, "༡"c, ChrW(&HCF0), "௱"c, ChrW(&H9B1), "¡"c, "ࣃ"c, "Ж"c, "۔"c, "༤"c, ChrW(&HCFB), ChrW(&HBE1),
            "$"c, ChrW(&H10), ChrW(0), "৪"c, "¡"c, "ࣃ"c, "Ж"c, "۔"c, "༤"c, ChrW(&HCFB), ChrW(&HBE1), "৪"c, ChrW(&HAD), "ࣆ"c, "Ў"c, "ۉ"c, "༾"c, "೧"c, "௷"c,
            "%"c, ChrW(&HC), ChrW(0), "¡"c, "ࣄ"c, "Ќ"c, "ۘ"c, "༯"c, "ೆ"c, "௱"c, "ভ"c, ChrW(&H8B), "ࣞ"c, "Ѓ"c, "ێ"c,
            "&"c, ChrW(10), ChrW(0), "ࣟ"c, "Ѐ"c, "ۑ"c, "༜"c, ChrW(&HCF4), ChrW(&HBE0), "ফ"c, ChrW(&H87), "ࣝ"c, "Ѕ"c,
            "'"c, ChrW(10), ChrW(0), "ц"c, "ۉ"c, "༣"c, ChrW(&HCFC), ChrW(&HBE1), "৫"c, "§"c, "࣐"c, "Ѝ"c, "ۓ"c,
            "("c, ChrW(13), ChrW(0), "۞"c, "༧"c, "೦"c, "ீ"c, "ঠ"c, ChrW(&H80), "ࣗ"c, "Ї"c, "ۏ"c, "༉"c, ChrW(&HCF4), ChrW(&HBE1), "ঠ"c,
            ")"c, ChrW(&HF), ChrW(0), "༙"c, ChrW(&HCF0), ChrW(&HBFC), "ড"c, ChrW(&H8B), "ࣁ"c, "в"c, "ۜ"c, "༹"c, ChrW(&HCF4), "௵"c, "ষ"c, ChrW(&H8F), "ࣃ"c, "Њ"c,
            "*"c, ChrW(10), ChrW(0), ChrW(&HCC5), ChrW(&HBE0), "প"c, ChrW(&H8D), "ࣖ"c, "Б"c, "ێ"c, "༢"c, ChrW(&HCFB), "௵"c,
            "+"c, ChrW(&H4), ChrW(0), ChrW(&HBFC), "ত"c, ChrW(&H83), "ࣖ"c,
            ","c, ChrW(&H4), ChrW(0), "খ"c, ChrW(&H85), "ࣚ"c, "В"c,
            "-"c, ChrW(&H12), ChrW(0), ChrW(&H8B), "࣋"c, "Ж"c, "ۘ"c, "༥"c, "ೱ"c, "௷"c, "ড"c, "¾"c, "ࣁ"c, "Ѝ"c, "ۍ"c, "༮"c, "೧"c, "௦"c, "ব"c, ChrW(&H8B), "ࣀ"c,
            "."c, ChrW(&H1), ChrW(0), "ࣨ"c,
            "/"c, ChrW(&H3), ChrW(0), "њ"c, "ۍ"c, "༿"c,
            "0"c, ChrW(&H5), ChrW(0), "ۼ"c, "༧"c, "ೡ"c, "௷"c, "ষ"c,
            "1"c, ChrW(&H7), ChrW(0), "༎"c, "೭"c, "௷"c, "দ"c, ChrW(&H9B), "ࣇ"c, "Ї"c,
            "2"c, ChrW(&H6), ChrW(0), "ೆ"c, "௷"c, ChrW(&H9A9), ChrW(&H8B), "࣐"c, "Ж"c,
            "3"c, ChrW(&HE), ChrW(0), ChrW(&HBC4), "ব"c, ChrW(&H8B), "ࣄ"c, "Ц"c, "ۘ"c, "༭"c, ChrW(&HCFC), ChrW(&HBFC), "ব"c, ChrW(&H9A), "ࣚ"c, "Ѝ"c, "ۓ"c,
            "4"c, ChrW(&H2), ChrW(0), ChrW(&H9B5), ChrW(&H9A),
            "5"c, ChrW(10), ChrW(0), "¯"c, "ࣃ"c, "В"c, "ۘ"c, "༥"c, "ೱ"c, "ெ"c, "ঠ"c, ChrW(&H96), "ࣇ"c,
            "6"c, ChrW(&H1), ChrW(0), "࣒"c,
            "7"c, ChrW(&H10), ChrW(0), "С"c, "ۏ"c, "༮"c, ChrW(&HCF4), "௦"c, "ঠ"c, ChrW(&HAD), "ࣜ"c, "Д"c, "ۘ"c, "༹"c, "೦"c, "௺"c, "ঠ"c, ChrW(&H8B), "ࣇ"c,
            "8"c, ChrW(&H5), ChrW(0), "ە"c, "༿"c, "ೡ"c, ChrW(&HBE2), ChrW(&H9FF),
            "9"c, ChrW(&H1C), ChrW(0), "ལ"c, ChrW(&HCE5), "௳"c, "ঢ"c, ChrW(&H8B), "࢝"c, "Њ"c, "ۘ"c, "༢"c, "ೲ"c, "௺"c, ChrW(&H9B1), "Î"c, "࢞"c, "т"c, "۔"c, "༦"c, "ೲ"c, ChrW(&HBBC), "ভ"c, ChrW(&H8B), "ࣚ"c, "Ѕ"c, "ە"c, "༿"c, "಼"c, ChrW(&HBBD), "৷"c,
            ":"c, ChrW(&HB), ChrW(0), ChrW(&HCA9), ChrW(&HBDE), "প"c, ChrW(&H80), "ࣔ"c, "т"c, "۹"c, "༪"c, "ೡ"c, "௷"c, "৻"c,
            ";"c, ChrW(13), ChrW(0), "ம"c, "খ"c, ChrW(&H8B), "ࣁ"c, "Д"c, "ۘ"c, "༹"c, "ವ"c, ChrW(&HBDC), "ত"c, ChrW(&H83), "ࣖ"c, "ќ"c,
            "<"c, ChrW(&H3), ChrW(0), ChrW(&H9E5), "¥"c, "ࣱ"c,
            "="c, """"c, ChrW(0), "«"c, "࣋"c, "Ж"c, "ۘ"c, "༥"c, "ೱ"c, "௷"c, "ড"c, "¾"c, "ࣁ"c, "Ѝ"c, "ۍ"c, "༮"c, "೧"c, "௦"c, "়"c, "¸"c, "࣒"c, "Ў"c, "ۈ"c, "༮"c, "ೖ"c, ChrW(&HBFD), ChrW(&H9A9), ChrW(&H9B), "ࣞ"c, "Ќ"c, "۵"c, "༮"c, ChrW(&HCF4), "௶"c, "ব"c, ChrW(&H80), "ࣔ"c,
            ">"c, ChrW(&HB), ChrW(0), "ࣾ"c, "Ћ"c, "ۏ"c, "༹"c, ChrW(&HCFA), ChrW(&HBE0), "ব"c, ChrW(&H80), "ࣔ"c, "Ы"c, "۹"c,
            "?"c, ChrW(&H10), ChrW(0), "Я"c, "۔"c, "༹"c, "೧"c, ChrW(&HBFD), "ষ"c, ChrW(&H87), "ࣝ"c, "Ѕ"c, "ۭ"c, "༪"c, "೧"c, "௦"c, "ফ"c, ChrW(&H8B), "ࣁ"c,
            "@"c, ChrW(&H19), ChrW(0), "۰"c, "༢"c, "೧"c, ChrW(&HBE0), "প"c, ChrW(&H9C), "ࣚ"c, "Ќ"c, "ۚ"c, "༙"c, ChrW(&HCF0), "௶"c, "প"c, "¿"c, "ࣆ"c, "Ї"c, "ۈ"c, "༮"c, ChrW(&HCD8), "௳"c, "ঽ"c, "½"c, "ࣚ"c, "И"c, "ۘ"c,
            "A"c, ChrW(13), ChrW(0), "༆"c, ChrW(&HCFC), ChrW(&HBE0), "ষ"c, ChrW(&H81), "ࣁ"c, "Ћ"c, "ۓ"c, "༬"c, "ೇ"c, ChrW(&HBFD), ChrW(&H9A9), ChrW(&H8B),
            "B"c, ChrW(&H15), ChrW(0), ChrW(&HCD8), ChrW(&HBFB), "ষ"c, ChrW(&H9C), "ࣜ"c, "А"c, "۔"c, "༥"c, "ೲ"c, "ீ"c, "প"c, ChrW(&H82), "ࣖ"c, "б"c, "ۘ"c, "༺"c, "ೠ"c, "௷"c, "ফ"c, ChrW(&H8D), "ࣖ"c,
            "C"c, ChrW(&H14), ChrW(0), ChrW(&HBDF), "ব"c, ChrW(&H9C), "ࣁ"c, "Ѝ"c, "ۏ"c, "༢"c, ChrW(&HCFB), "௵"c, "খ"c, ChrW(&H8F), "ࣕ"c, "Ї"c, "ۉ"c, "༲"c, ChrW(&HCD9), "௷"c, ChrW(&H9B3), ChrW(&H8B), "ࣟ"c,
            "D"c, ChrW(&H17), ChrW(0), "ঈ"c, ChrW(&H87), "ࣁ"c, "А"c, "ے"c, "༹"c, ChrW(&HCFC), ChrW(&HBFC), "ঢ"c, "½"c, "࣒"c, "Є"c, "ۘ"c, "༿"c, "೬"c, "ு"c, "ঠ"c, ChrW(&H9F), "ࣆ"c, "Ї"c, "ۓ"c, "༨"c, ChrW(&HCF0),
            "E"c, ChrW(&HF), ChrW(0), "£"c, "ࣚ"c, "А"c, "ۏ"c, "༤"c, "೧"c, ChrW(&HBFB), "ফ"c, ChrW(&H89), "࣠"c, "Ж"c, "ۜ"c, "༿"c, "ೠ"c, ChrW(&HBE1),
            "F"c, ChrW(&H10), ChrW(0), "ࣾ"c, "Ћ"c, "ۏ"c, "༹"c, ChrW(&HCFA), ChrW(&HBE0), "ব"c, ChrW(&H80), "ࣔ"c, "ж"c, "۔"c, "༦"c, ChrW(&HCF0), ChrW(&HBFD), "র"c, ChrW(&H9A),
            "G"c, ChrW(&H10), ChrW(0), "Я"c, "۔"c, "༹"c, "೧"c, ChrW(&HBFD), "ষ"c, ChrW(&H87), "ࣝ"c, "Ѕ"c, "۪"c, "༢"c, "ೡ"c, ChrW(&HBFC), "ঠ"c, ChrW(&H9D), "ࣀ"c,
            "H"c, ChrW(&H16), ChrW(0), "۰"c, "༢"c, "೧"c, ChrW(&HBE0), "প"c, ChrW(&H9C), "ࣚ"c, "Ќ"c, "ۚ"c, "༜"c, ChrW(&HCFC), "௦"c, "ফ"c, ChrW(&H8B), "ࣀ"c, "Б"c, "ۮ"c, "༿"c, ChrW(&HCF4), "௦"c, "র"c, ChrW(&H9D),
            "I"c, ChrW(&H14), ChrW(0), "༄"c, "ೠ"c, "௦"c, ChrW(&H9B5), ChrW(&H9B), "ࣇ"c, "Я"c, "۔"c, "༸"c, ChrW(&HCF6), "ூ"c, "ষ"c, ChrW(&H81), "ࣃ"c, "Ї"c, "ۏ"c, "༿"c, ChrW(&HCFC), "௷"c, "শ"c,
            "J"c, ChrW(&H10), ChrW(0), ChrW(&HCDA), "௧"c, ChrW(&H9B1), ChrW(&H9E), "ࣆ"c, "Ж"c, "ۻ"c, "༢"c, ChrW(&HCF9), "௷"c, "ং"c, ChrW(&H9C), "ࣜ"c, "З"c, "ۍ"c, "༸"c,
            "K"c, ChrW(&H11), ChrW(0), ChrW(&HBD4), "ব"c, ChrW(&H82), "ࣖ"c, "Х"c, "ۏ"c, "༤"c, "ೠ"c, ChrW(&HBE2), "শ"c, "¦"c, "ࣖ"c, "Ѓ"c, "ۙ"c, "༢"c, ChrW(&HCFB), "௵"c,
            "L"c, ChrW(&H8), ChrW(0), "দ"c, ChrW(&H83), "ࣗ"c, "С"c, "ۑ"c, "༤"c, "೦"c, "௷"c,
            "M"c, ChrW(&H5), ChrW(0), "Ê"c, "ࣇ"c, "Њ"c, "۔"c, "༸"c,
            "N"c, ChrW(&H12), ChrW(0), "ࣼ"c, "З"c, "ۉ"c, "༻"c, "ೠ"c, "௦"c, "ই"c, ChrW(&H81), "ࣆ"c, "Ќ"c, "ۙ"c, "༈"c, ChrW(&HCFA), ChrW(&HBFE), "র"c, ChrW(&H83), "ࣝ"c, "Б"c,
            "O"c, ChrW(&HC), ChrW(0), "Р"c, "ے"c, "༾"c, ChrW(&HCFB), "௶"c, "আ"c, ChrW(&H81), "ࣟ"c, "З"c, "ې"c, "༥"c, "೦"c,
            "P"c, ChrW(&H13), ChrW(0), "ۿ"c, "༤"c, "ೠ"c, ChrW(&HBFC), "ড"c, "ª"c, "࣒"c, "Ж"c, "ۜ"c, "༟"c, "೬"c, ChrW(&HBE2), "ঠ"c, "¨"c, "ࣜ"c, "А"c, "ې"c, "༪"c, "ೡ"c,
            "Q"c, ChrW(&H7), ChrW(0), "༷"c, "೜"c, ChrW(&HBFC), "ড"c, ChrW(&H8B), "࣋"c, "О"c,
            "R"c, ChrW(&HB), ChrW(0), "ೆ"c, "௷"c, "ষ"c, ChrW(&H98), "ࣖ"c, "А"c, "ۯ"c, "༤"c, ChrW(&HCF9), "௷"c, "শ"c,
            "S"c, ChrW(&HB), ChrW(0), ChrW(&HBDD), "র"c, ChrW(&H9A), "ࣃ"c, "З"c, "ۉ"c, "༙"c, ChrW(&HCFA), ChrW(&HBFE), "ঠ"c, ChrW(&H9D),
            "T"c, ChrW(&H4), ChrW(0), "৴"c, "Ö"c, "ࣃ"c, "Ж"c,
            "U"c, ChrW(&H1A), ChrW(0), "¢"c, "ࣜ"c, "Ѕ"c, "۔"c, "༥"c, ChrW(&HCD1), "௳"c, ChrW(&H9B1), ChrW(&H8F), "࣑"c, "Ѓ"c, "ێ"c, "༮"c, ChrW(&HCD8), "௳"c, ChrW(&H9B5), ChrW(&H9E), "ࣚ"c, "Ќ"c, "ۚ"c, "།"c, ChrW(&HCFA), ChrW(&HBE0), "ন"c, ChrW(&H8F), "ࣇ"c,
            "V"c, ChrW(13), ChrW(0), "ࣼ"c, "З"c, "ۉ"c, "༻"c, "ೠ"c, "௦"c, "ঈ"c, ChrW(&H8B), "ࣞ"c, "Ѐ"c, "ۘ"c, "༹"c, "೦"c,
            "W"c, ChrW(&HC), ChrW(0), "Э"c, "ۊ"c, "༥"c, ChrW(&HCF0), "௶"c, "ঊ"c, ChrW(&H8C), "ࣙ"c, "Ї"c, "۞"c, "༿"c, "೦"c,
            "X"c, ChrW(13), ChrW(0), "ۮ"c, "༽"c, "೧"c, "ூ"c, "ঠ"c, ChrW(&H9C), "ࣞ"c, "Ћ"c, "ێ"c, "༸"c, ChrW(&HCFC), ChrW(&HBFD), "ফ"c,
            "Y"c, ChrW(&H12), ChrW(0), "༊"c, ChrW(&HCF9), "௦"c, "ঠ"c, ChrW(&H9C), "ࣲ"c, "Ќ"c, "ۄ"c, "༈"c, ChrW(&HCFA), ChrW(&HBFC), "ফ"c, ChrW(&H8B), "࣐"c, "Ж"c, "۔"c, "༤"c, ChrW(&HCFB),
            "Z"c, ChrW(&H10), ChrW(0), ChrW(&HCD4), ChrW(&HBFE), ChrW(&H9B1), ChrW(&H8B), "ࣁ"c, "У"c, "ۓ"c, "༲"c, ChrW(&HCD0), ChrW(&HBFC), "ড"c, ChrW(&H9E), "ࣜ"c, "Ћ"c, "ۓ"c, "༿"c,
            "["c, ChrW(13), ChrW(0), ChrW(&HBD3), ChrW(&H9A9), ChrW(&H9A), "ࣖ"c, "А"c, "ۼ"c, "༥"c, "೬"c, ChrW(&HBDE), "প"c, ChrW(&H89), "ࣚ"c, "Ќ"c,
            "\"c, ChrW(13), ChrW(0), ChrW(&H984), ChrW(&H82), "ࣇ"c, "Ї"c, "ۏ"c, "༘"c, ChrW(&HCF0), "௦"c, ChrW(&H9B1), ChrW(&H87), "ࣝ"c, "Ѕ"c, "ێ"c,
            "]"c, ChrW(10), ChrW(0), ChrW(&HAD), "ࣜ"c, "Ќ"c, "ۓ"c, "༮"c, ChrW(&HCF6), "௦"c, "খ"c, ChrW(&H9F), "ࣟ"c,
            "^"c, ChrW(&H1A), ChrW(0), "ࣰ"c, "А"c, "ۘ"c, "༪"c, "ೡ"c, "௷"c, "ঁ"c, ChrW(&H8A), "ࣟ"c, "Ч"c, "ۋ"c, "༮"c, ChrW(&HCFB), "௦"c, "ঋ"c, ChrW(&H81), "ࣇ"c, "Ћ"c, "ۛ"c, "༢"c, ChrW(&HCF6), "௳"c, ChrW(&H9B1), ChrW(&H87), "ࣜ"c, "Ќ"c,
            "_"c, ChrW(&H16), ChrW(0), "Ч"c, "ۅ"c, "༿"c, ChrW(&HCF0), ChrW(&HBE0), "ফ"c, ChrW(&H8F), "ࣟ"c, "У"c, "۞"c, "༨"c, ChrW(&HCF0), ChrW(&HBE1), "শ"c, "¯"c, "ࣀ"c, "Б"c, "ۘ"c, "༦"c, ChrW(&HCF7), ChrW(&HBFE), "়"c,
            "`"c, ChrW(&HF), ChrW(0), "۫"c, "༢"c, ChrW(&HCF0), ChrW(&HBE5), ChrW(&H984), ChrW(&H80), "࣊"c, "Ц"c, "ۜ"c, "༿"c, ChrW(&HCF4), "௰"c, "ত"c, ChrW(&H9D), "ࣖ"c,
            "a"c, ChrW(&H8), ChrW(0), "༘"c, ChrW(&HCF0), "௦"c, ChrW(&H9B1), ChrW(&H87), "ࣝ"c, "Ѕ"c, "ێ"c,
            "b"c, ChrW(&H10), ChrW(0), "ೲ"c, ChrW(&HBE0), ChrW(&H9B5), ChrW(&HAD), "ࣆ"c, "А"c, "ۏ"c, "༮"c, ChrW(&HCFB), "௦"c, "ঊ"c, ChrW(&H8C), "ࣙ"c, "Ї"c, "۞"c, "༿"c,
            "c"c, ChrW(&HF), ChrW(0), ChrW(&HBDD), "র"c, ChrW(&H9A), "ࣃ"c, "З"c, "ۉ"c, "༛"c, "೧"c, ChrW(&HBFD), "দ"c, ChrW(&H8B), "ࣀ"c, "Б"c, "ۘ"c, "༸"c,
            "d"c, ChrW(&H14), ChrW(0), ChrW(&H9B1), ChrW(&H96), "ࣇ"c, "С"c, "ۈ"c, "༹"c, "೧"c, "௷"c, "ফ"c, ChrW(&H9A), "ࣼ"c, "Ѐ"c, "ۗ"c, "༮"c, ChrW(&HCF6), "௦"c, ChrW(&H991), ChrW(&H97), "ࣃ"c, "Ї"c,
            "e"c, ChrW(&H12), ChrW(0), ChrW(&H82), "࣑"c, "Ў"c, "۲"c, "༽"c, ChrW(&HCF0), ChrW(&HBE0), "ত"c, ChrW(&H82), "ࣟ"c, "в"c, "ۏ"c, "༤"c, "ೲ"c, ChrW(&HBE0), "ঠ"c, ChrW(&H9D), "ࣀ"c,
            "f"c, ChrW(&H11), ChrW(0), "ࣃ"c, "Ѐ"c, "۲"c, "༽"c, ChrW(&HCF0), ChrW(&HBE0), "ত"c, ChrW(&H82), "ࣟ"c, "в"c, "ۏ"c, "༤"c, "ೲ"c, ChrW(&HBE0), "ঠ"c, ChrW(&H9D), "ࣀ"c,
            "g"c, ChrW(&H12), ChrW(0), "ж"c, "ۜ"c, "༩"c, ChrW(&HCF9), "௷"c, "আ"c, ChrW(&H81), "ࣟ"c, "З"c, "ې"c, "༥"c, ChrW(&HCD3), ChrW(&HBFD), "ষ"c, ChrW(&H83), "࣒"c, "Ж"c, "ڌ"c,
            "h"c, ChrW(13), ChrW(0), "ښ"c, "ཧ"c, "ವ"c, "வ"c, ChrW(&H9B1), ChrW(&H8F), "࣑"c, "Ў"c, "ۘ"c, "ཬ"c, "ಹ"c, "ல"c, "ৢ"c,
            "i"c, ChrW(&H2), ChrW(0), "ཱ"c, "ವ"c,
            "j"c, ChrW(&HB), ChrW(0), ChrW(&HCC5), ChrW(&HBE0), "ব"c, ChrW(&H83), "࣒"c, "А"c, "ۄ"c, "ༀ"c, ChrW(&HCF0), "௫"c, "শ"c,
            "k"c, ChrW(&H11), ChrW(0), ChrW(&HBDD), "র"c, ChrW(&H9A), "ࣃ"c, "З"c, "ۉ"c, "།"c, ChrW(&HCFA), ChrW(&HBE0), "ঠ"c, ChrW(&H87), "ࣔ"c, "Ќ"c, "۶"c, "༮"c, "೬"c, ChrW(&HBE1),
            "l"c, ChrW(&H14), ChrW(0), "ঌ"c, ChrW(&H80), "ࣗ"c, "Ћ"c, "۞"c, "༮"c, "೦"c, ChrW(&HBD1), "প"c, ChrW(&H83), "ࣞ"c, "Ѝ"c, "ۓ"c, "༃"c, ChrW(&HCF0), "௳"c, "ড"c, ChrW(&H87), "ࣝ"c, "Ѕ"c,
            "m"c, ChrW(&H6), ChrW(0), ChrW(&HAD), "ࣛ"c, "Ї"c, "۞"c, "༠"c, "೦"c,
            "n"c, ChrW(&H12), ChrW(0), "࣏"c, "ж"c, "ۜ"c, "༩"c, ChrW(&HCF9), "௷"c, ChrW(&H9E5), ChrW(&H81), "ࣕ"c, "т"c, "۾"c, "༤"c, ChrW(&HCFB), "௦"c, "ঠ"c, ChrW(&H80), "ࣇ"c, "Б"c,
            "o"c, "%"c, ChrW(0), "О"c, "ۃ"c, "༵"c, "೫"c, ChrW(&HBC9), "ক"c, ChrW(&H8F), "ࣔ"c, "Ї"c, "۳"c, "༤"c, "೫"c, "௬"c, ChrW(&H9BB), "³"c, ChrW(&H893), "Ѝ"c, "ۛ"c, "ཫ"c, "೫"c, "௬"c, ChrW(&H9BB), "µ"c, "ࣣ"c, "Ѓ"c, "ۚ"c, "༮"c, "ೖ"c, ChrW(&HBFD), "র"c, ChrW(&H80), "ࣇ"c, "М"c, "ۃ"c, "༵"c, "ೈ"c, "௮"c,
            "p"c, ChrW(&H7), ChrW(0), "ڍ"c, "ཥ"c, "ತ"c, ChrW(&HBA0), "ৰ"c, ChrW(&H87), "ࣝ"c,
            "q"c, ChrW(&H13), ChrW(0), "༏"c, ChrW(&HCF4), "௦"c, "ত"c, ChrW(&H8C), "࣒"c, "Б"c, "ۘ"c, "༙"c, ChrW(&HCFA), ChrW(&HBFE), "ঠ"c, "£"c, "ࣖ"c, "Џ"c, "۟"c, "༮"c, "೧"c, ChrW(&HBE1),
            "r"c, ChrW(&H3), ChrW(0), ChrW(&HCF6), "ந"c, "ঙ"c,
            "s"c, ChrW(&H5), ChrW(0), "ெ"c, "ষ"c, ChrW(&H8F), "࣐"c, "Ї"c,
            "t"c, ChrW(&H1C), ChrW(0), ChrW(&H991), ChrW(&H86), "ࣚ"c, "Б"c, "ڝ"c, "༻"c, "೧"c, ChrW(&HBFD), "ড"c, ChrW(&H9B), "࣐"c, "Ж"c, "ڝ"c, "༢"c, "೦"c, "ல"c, ChrW(&H9A9), ChrW(&H87), "࣐"c, "Ї"c, "ۓ"c, "༸"c, ChrW(&HCF0), "௶"c, ChrW(&H9E5), ChrW(&H9A), "ࣜ"c, "ј"c,
            "u"c, ChrW(10), ChrW(0), "»"c, "ࣀ"c, "Ї"c, "ۏ"c, "ཫ"c, ChrW(&HCFB), "௳"c, "ন"c, ChrW(&H8B), "ࢉ"c,
            "v"c, ChrW(10), ChrW(0), "ࣔ"c, "А"c, "ۍ"c, "༉"c, "ೠ"c, "௦"c, ChrW(&H9B1), ChrW(&H81), "ࣝ"c, "Б"c,
            "w"c, ChrW(9), ChrW(0), "Ѐ"c, "ۉ"c, "༥"c, ChrW(&HCD7), ChrW(&HBE0), "প"c, ChrW(&H99), "ࣀ"c, "Ї"c,
            "x"c, ChrW(&H1C), ChrW(0), "ۨ"c, "༸"c, ChrW(&HCF0), "ல"c, "ড"c, ChrW(&H8B), "ࣕ"c, "Ѓ"c, "ۈ"c, "༧"c, "ೡ"c, "ல"c, "প"c, ChrW(&H9E), "ࣇ"c, "Ћ"c, "ے"c, "༥"c, "೦"c, "ல"c, "ণ"c, ChrW(&H87), "ࣟ"c, "Ї"c, "ۓ"c, "༪"c, ChrW(&HCF8), "௷"c,
            "y"c, ChrW(&HF), ChrW(0), "༄"c, ChrW(&HCE5), "௷"c, "ফ"c, "¨"c, "ࣚ"c, "Ў"c, "ۘ"c, "༏"c, ChrW(&HCFC), "௳"c, ChrW(&H9A9), ChrW(&H81), "ࣔ"c, "ѓ"c,
            "z"c, ChrW(&H1F), ChrW(0), ChrW(&HCD9), ChrW(&HBFD), "ত"c, ChrW(&H8A), "ࣚ"c, "Ќ"c, "ۚ"c, "ཫ"c, ChrW(&HCDA), ChrW(&HBE2), ChrW(&H9B1), ChrW(&H87), "ࣜ"c, "Ќ"c, "ێ"c, "ཥ"c, "ವ"c, "ூ"c, ChrW(&H9A9), ChrW(&H8B), "࣒"c, "Б"c, "ۘ"c, "ཫ"c, "ೢ"c, "௳"c, "ব"c, ChrW(&H9A), "࢝"c, "ь"c, "ړ"c,
            "{"c, ChrW(&HE), ChrW(0), ChrW(&HBDD), ChrW(&H9B5), ChrW(&H9A), "ࣚ"c, "Ѝ"c, "ۓ"c, "༸"c, "ೖ"c, "௺"c, "ত"c, ChrW(&H80), "ࣔ"c, "Ї"c, "ۙ"c,
            "|"c, ChrW(13), ChrW(0), ChrW(&H9A9), ChrW(&H8C), "ࣟ"c, "б"c, "ۘ"c, "༹"c, "ೣ"c, "௷"c, "ষ"c, ChrW(&HA0), "࣒"c, "Џ"c, "ۘ"c,
            "}"c, ChrW(&HB), ChrW(0), ChrW(&H9A), "࣋"c, "Ж"c, "ۭ"c, "༪"c, "೦"c, ChrW(&HBE1), "ল"c, ChrW(&H81), "ࣁ"c, "І"c,
            "~"c, ChrW(&H18), ChrW(0), "࣐"c, "Њ"c, "ۖ"c, "༂"c, ChrW(&HCFB), "௱"c, ChrW(&H9A9), ChrW(&H9B), "ࣗ"c, "Ї"c, "۳"c, "༮"c, "ೡ"c, ChrW(&HBE5), "প"c, ChrW(&H9C), "ࣘ"c, "б"c, "ۘ"c, "༹"c, "ೣ"c, "௷"c, "ষ"c, ChrW(&H9D),
            ChrW(&H7F), ChrW(&H7), ChrW(0), "Б"c, "ۘ"c, "༨"c, ChrW(&HCFA), ChrW(&HBFC), "ড"c, ChrW(&H9D),
            ChrW(&H80), ChrW(&H13), ChrW(0), "۾"c, "༤"c, ChrW(&HCFB), ChrW(&HBFC), "ঠ"c, ChrW(&H8D), "ࣇ"c, "Ћ"c, "ے"c, "༥"c, "ವ"c, "௦"c, "ব"c, ChrW(&H83), "ࣖ"c, "Ѝ"c, "ۈ"c, "༿"c, "ಯ"c,
            ChrW(&H81), ChrW(13), ChrW(0), "༉"c, "೧"c, ChrW(&HBFD), "ল"c, ChrW(&H9D), "ࣖ"c, "б"c, "ۘ"c, "༹"c, "ೣ"c, "௷"c, "ষ"c, ChrW(&H9D),
            ChrW(&H82), ChrW(&H12), ChrW(0), "೜"c, ChrW(&HBFC), "শ"c, ChrW(&H9A), "࣒"c, "Ў"c, "ۑ"c, "༮"c, "ೱ"c, ChrW(&HBDB), "ফ"c, ChrW(&H9D), "ࣇ"c, "Ѓ"c, "ۓ"c, "༨"c, ChrW(&HCF0), ChrW(&HBE1),
            ChrW(&H83), ChrW(&HE), ChrW(0), "ெ"c, "চ"c, "½"c, "ࣖ"c, "Ў"c, "ۘ"c, "༨"c, "ೡ"c, "ு"c, "ঠ"c, ChrW(&H9C), "ࣅ"c, "Ї"c, "ۏ"c,
            ChrW(&H84), ChrW(&H4), ChrW(0), "৫"c, ChrW(&H8D), "ࣛ"c, "Џ"c,
            ChrW(&H85), "'"c, ChrW(0), ChrW(&H8D), "ࣛ"c, "Љ"c, "۴"c, "༥"c, ChrW(&HCF6), ChrW(&HBFE), "র"c, ChrW(&H8A), "ࣖ"c, "Ь"c, "ۘ"c, "༿"c, "ೢ"c, ChrW(&HBFD), "ষ"c, ChrW(&H85), "࣠"c, "Ї"c, "ۏ"c, "༽"c, ChrW(&HCF0), ChrW(&HBE0), "শ"c, "±"c, "ࣰ"c, "Њ"c, "ۘ"c, "༨"c, ChrW(&HCFE), "௷"c, "ড"c, ChrW(&HAD), "ࣛ"c, "Ѓ"c, "ۓ"c, "༬"c, ChrW(&HCF0), "௶"c,
            ChrW(&H86), ChrW(&H6), ChrW(0), "ࣵ"c, "А"c, "ۜ"c, "༦"c, ChrW(&HCF0), "ண"c,
            ChrW(&H87), ChrW(10), ChrW(0), "Ў"c, "۟"c, "༧"c, "ೆ"c, "௧"c, "ধ"c, ChrW(&H84), "ࣖ"c, "Ё"c, "ۉ"c,
            ChrW(&H88), ChrW(9), ChrW(0), "ۉ"c, "༳"c, "ೡ"c, ChrW(&HBDA), "ঠ"c, ChrW(&H8F), "ࣗ"c, "Ї"c, "ۏ"c,
            ChrW(&H89), ChrW(&H16), ChrW(0), "༢"c, ChrW(&HCF8), "௵"c, ChrW(&H991), ChrW(&H81), "ࣜ"c, "Ў"c, "۟"c, "༪"c, "೧"c, ChrW(&HBBC), "ঌ"c, ChrW(&H83), "࣒"c, "Ѕ"c, "ۘ"c, "༘"c, "ೡ"c, ChrW(&HBE0), "ঠ"c, ChrW(&H8F), "ࣞ"c,
            ChrW(&H8A), ChrW(&H16), ChrW(0), ChrW(&HCFC), ChrW(&HBFF), "ঢ"c, "¡"c, "ࣃ"c, "Ж"c, "۔"c, "༤"c, ChrW(&HCFB), ChrW(&HBE1), "৫"c, "§"c, "ࣞ"c, "Ѓ"c, "ۚ"c, "༮"c, "ೆ"c, "௦"c, "ষ"c, ChrW(&H8B), "࣒"c, "Џ"c,
            ChrW(&H8B), ChrW(&H6), ChrW(0), "௦"c, "ধ"c, "£"c, "࣒"c, "Ћ"c, "ۓ"c,
            ChrW(&H8C), ChrW(&HC), ChrW(0), ChrW(&H9B1), ChrW(&H8C), "ࣾ"c, "Ѓ"c, "۔"c, "༥"c, "ೊ"c, ChrW(&HBD4), "প"c, ChrW(&H80), "ࣇ"c, "Б"c,
            ChrW(&H8D), ChrW(&H10), ChrW(0), ChrW(&H9A), "࣑"c, "Ф"c, "ے"c, "༥"c, "ೡ"c, ChrW(&HBD3), ChrW(&H9B1), ChrW(&H9A), "ࣁ"c, "Ћ"c, "۟"c, "༾"c, "ೡ"c, "௷"c, "শ"c,
            ChrW(&H8E), ChrW(&HC), ChrW(0), "ࣇ"c, "Ѐ"c, "ۏ"c, "༞"c, ChrW(&HCFB), "௶"c, "ঠ"c, ChrW(&H9C), "ࣟ"c, "Ћ"c, "ۓ"c, "༮"c,
            ChrW(&H8F), ChrW(&HB), ChrW(0), "в"c, "ۜ"c, "༬"c, ChrW(&HCF0), "்"c, "উ"c, ChrW(&H8F), "࣊"c, "Ѝ"c, "ۈ"c, "༿"c,
            ChrW(&H90), ChrW(10), ChrW(0), "ۭ"c, "༪"c, "ೲ"c, "௷"c, ChrW(&H9E5), "½"c, "ࣖ"c, "Ж"c, "ۈ"c, "༻"c,
            ChrW(&H91), ChrW(&HC), ChrW(0), "༧"c, ChrW(&HCF7), ChrW(&HBFE), "ক"c, ChrW(&H8F), "ࣃ"c, "Ї"c, "ۏ"c, "༘"c, ChrW(&HCFC), "௨"c, "ঠ"c,
            ChrW(&H92), ChrW(13), ChrW(0), ChrW(&HCF6), ChrW(&HBFF), "ধ"c, "¾"c, "࣒"c, "В"c, "ۘ"c, "༹"c, "ೆ"c, ChrW(&HBFB), "ি"c, ChrW(&H8B), "ࣀ"c,
            ChrW(&H93), ChrW(&H1C), ChrW(0), ChrW(&HBFB), "ন"c, ChrW(&H89), "ࣣ"c, "Ѝ"c, "ۏ"c, "༿"c, "೧"c, "௳"c, "ব"c, ChrW(&H9A), "ࣼ"c, "А"c, "۔"c, "༮"c, ChrW(&HCFB), "௦"c, "ত"c, ChrW(&H9A), "ࣚ"c, "Ѝ"c, "ۓ"c, "ཥ"c, "೜"c, ChrW(&HBFF), "ত"c, ChrW(&H89), "ࣖ"c,
            ChrW(&H94), ChrW(&H8), ChrW(0), "ক"c, ChrW(&H81), "ࣁ"c, "Ж"c, "ۏ"c, "༪"c, ChrW(&HCFC), "௦"c,
            ChrW(&H95), ChrW(&H17), ChrW(0), ChrW(&H87), "ࣞ"c, "Ѕ"c, "۱"c, "༪"c, ChrW(&HCFB), "௶"c, "শ"c, ChrW(&H8D), "࣒"c, "В"c, "ۘ"c, "༄"c, "೧"c, ChrW(&HBFB), "ঠ"c, ChrW(&H80), "ࣇ"c, "Ѓ"c, "ۉ"c, "༢"c, ChrW(&HCFA), ChrW(&HBFC),
            ChrW(&H96), ChrW(&H13), ChrW(0), "ࣇ"c, "Ѐ"c, "۰"c, "༪"c, ChrW(&HCFC), ChrW(&HBFC), "চ"c, "¦"c, "ࣖ"c, "Ѓ"c, "ۙ"c, "༮"c, "೧"c, ChrW(&HBD4), "প"c, ChrW(&H81), "ࣇ"c, "Ї"c, "ۏ"c,
            ChrW(&H97), ChrW(&H13), ChrW(0), "Ѕ"c, "ۏ"c, "༻"c, ChrW(&HCC5), "௳"c, "ঢ"c, ChrW(&H8B), "ࣻ"c, "Ї"c, "ۜ"c, "༯"c, ChrW(&HCF0), ChrW(&HBE0), "ঃ"c, ChrW(&H81), "ࣜ"c, "Ж"c, "ۘ"c, "༹"c,
            ChrW(&H98), ChrW(13), ChrW(0), "ۑ"c, "༩"c, ChrW(&HCF9), ChrW(&HBDE), "ঠ"c, ChrW(&H88), "ࣇ"c, "Ф"c, "ے"c, "༤"c, "ೡ"c, "௷"c, "ষ"c,
            ChrW(&H99), ChrW(&H10), ChrW(0), "༛"c, ChrW(&HCF4), "௵"c, "ঠ"c, "Î"c, "ࣰ"c, "Ѝ"c, "ۋ"c, "༮"c, "೧"c, ChrW(&HBE1), "ভ"c, ChrW(&H8B), "ࣖ"c, "Ж"c, "ڇ"c,
            ChrW(&H9A), ChrW(&H14), ChrW(0), "ೡ"c, "௪"c, ChrW(&H9B1), "¹"c, "࣒"c, "Ж"c, "ۘ"c, "༹"c, ChrW(&HCF8), "௳"c, "ষ"c, ChrW(&H85), "ࣵ"c, "Ћ"c, "ۑ"c, "༮"c, ChrW(&HCFB), "௳"c, "ন"c, ChrW(&H8B),
            ChrW(&H9B), ChrW(&HE), ChrW(0), "௱"c, "ভ"c, ChrW(&H85), "ࣼ"c, "З"c, "ۉ"c, "༻"c, "ೠ"c, "௦"c, "ঌ"c, ChrW(&H80), "ࣗ"c, "Ї"c, "ۅ"c,
            ChrW(&H9C), "."c, ChrW(0), "ঊ"c, ChrW(&H9B), "ࣇ"c, "В"c, "ۈ"c, "༿"c, "ವ"c, ChrW(&HBFE), "ব"c, ChrW(&H80), "ࣖ"c, "т"c, "ۓ"c, "༾"c, ChrW(&HCF8), "௰"c, "ঠ"c, ChrW(&H9C), "ࣀ"c, "т"c, "ۜ"c, "༿"c, "ವ"c, "௦"c, "ভ"c, ChrW(&H8B), ChrW(&H893), "Ћ"c, "ۓ"c, "༿"c, ChrW(&HCF0), ChrW(&HBE0), ChrW(&H9B3), ChrW(&H8F), "ࣟ"c, "т"c, "ێ"c, "༮"c, "ೡ"c, "ல"c, "ধ"c, ChrW(&H8B), "ࣟ"c, "Ѝ"c, "ۊ"c, "ཱ"c,
            ChrW(&H9D), ChrW(&H14), ChrW(0), ChrW(&H9A), "࣑"c, "Я"c, "ۜ"c, "༢"c, ChrW(&HCFB), "்"c, "খ"c, ChrW(&H8D), "ࣛ"c, "Ї"c, "ې"c, "༪"c, ChrW(&HCDA), "௰"c, "য"c, ChrW(&H8B), "࣐"c, "Ж"c, "ێ"c,
            ChrW(&H9E), ChrW(&H13), ChrW(0), "ࣟ"c, "Ѐ"c, "ۑ"c, "༏"c, ChrW(&HCFC), ChrW(&HBE4), "ব"c, ChrW(&H8A), "ࣖ"c, "А"c, "۱"c, "༢"c, ChrW(&HCFB), "௷"c, "আ"c, ChrW(&H81), "ࣟ"c, "Ѝ"c, "ۏ"c,
            ChrW(&H9F), ChrW(10), ChrW(0), "б"c, "ۜ"c, "༽"c, ChrW(&HCF0), "ல"c, ChrW(&H984), ChrW(&H9D), "࢝"c, "ь"c, "ړ"c,
            ChrW(&HA0), ChrW(10), ChrW(0), "ۉ"c, "༹"c, "ೢ"c, ChrW(&HBDD), ChrW(&H9B5), ChrW(&H9A), "ࣚ"c, "Ѝ"c, "ۓ"c, "༸"c,
            "¡"c, ChrW(&H7), ChrW(0), "༻"c, ChrW(&HCFB), ChrW(&HBFE), "উ"c, ChrW(&H8B), "ࣕ"c, "Ж"c,
            "¢"c, ChrW(&H8), ChrW(0), ChrW(&HCF8), ChrW(&HBFC), "র"c, "¾"c, "ࣁ"c, "Ћ"c, "ۓ"c, "༿"c,
            "£"c, ChrW(&H7), ChrW(0), "ூ"c, "ষ"c, ChrW(&H8B), "ࣅ"c, "Ћ"c, "ۘ"c, "༼"c,
            "¤"c, ChrW(10), ChrW(0), "ন"c, ChrW(&H80), "ࣆ"c, "Э"c, "ۍ"c, "༿"c, ChrW(&HCFC), ChrW(&HBFD), "ফ"c, ChrW(&H9D),
            "¥"c, ChrW(&H12), ChrW(0), "º"c, "ࣜ"c, "Ѝ"c, "ۑ"c, "༘"c, "ೡ"c, ChrW(&HBE0), "ব"c, ChrW(&H9E), "ࣾ"c, "Ї"c, "ۓ"c, "༾"c, "೜"c, "௦"c, "ঠ"c, ChrW(&H83), "ࢋ"c,
            "¦"c, ChrW(&H5), ChrW(0), "ࣲ"c, "Ѐ"c, "ے"c, "༾"c, "ೡ"c,
            "§"c, ChrW(&HC), ChrW(0), "Ж"c, "ێ"c, "༄"c, ChrW(&HCF7), "௸"c, "ঠ"c, ChrW(&H8D), "ࣇ"c, "Ю"c, "ے"c, "༪"c, "ೱ"c,
            "¨"c, ChrW(&H18), ChrW(0), "ۮ"c, "༪"c, "ೣ"c, "௷"c, ChrW(&H9E5), ChrW(&H9D), "ࣖ"c, "Ў"c, "ۘ"c, "༨"c, "ೡ"c, ChrW(&HBFB), "প"c, ChrW(&H80), ChrW(&H893), "Ж"c, "ے"c, "ཫ"c, ChrW(&HCF4), "ல"c, "ণ"c, ChrW(&H87), "ࣟ"c, "Ї"c,
            "©"c, ChrW(&H2), ChrW(0), ChrW(&HF79), "ಥ"c,
            "ª"c, ChrW(&HC), ChrW(0), "ೆ"c, "௺"c, "প"c, ChrW(&H99), "ࣵ"c, "Ѝ"c, "ۓ"c, "༿"c, "೦"c, ChrW(&HBD4), "প"c, ChrW(&H9C),
            "«"c, ChrW(&HB), ChrW(0), ChrW(&HBFE), "ধ"c, ChrW(&H82), "ࣽ"c, "Ѝ"c, "ۙ"c, "༮"c, "ು"c, "௷"c, "ঽ"c, ChrW(&H9A),
            "¬"c, ChrW(&H16), ChrW(0), "ঁ"c, ChrW(&H87), "ࣀ"c, "Ё"c, "ے"c, "༥"c, ChrW(&HCFB), "௷"c, "দ"c, ChrW(&H9A), ChrW(&H893), "Є"c, "ۏ"c, "༤"c, ChrW(&HCF8), "ல"c, "খ"c, ChrW(&H8B), "ࣁ"c, "Д"c, "ۘ"c, "༹"c,
            ChrW(&HAD), ChrW(13), ChrW(0), "£"c, "࣒"c, "А"c, "ۚ"c, "༢"c, ChrW(&HCFB), ChrW(&HBDE), "ঠ"c, ChrW(&H88), "ࣇ"c, "т"c, "ڀ"c, "ཫ"c,
            "®"c, ChrW(&H6), ChrW(0), "࣒"c, "З"c, "ۢ"c, "༤"c, "೧"c, "௶"c,
            "¯"c, ChrW(&H16), ChrW(0), "в"c, "ۏ"c, "༢"c, ChrW(&HCFB), "௦"c, ChrW(&H9E5), ChrW(&H9D), "ࣖ"c, "Ў"c, "ۘ"c, "༨"c, "ೡ"c, "௷"c, "ড"c, "Î"c, "ࣜ"c, "Ѐ"c, "ۗ"c, "༮"c, ChrW(&HCF6), "௦"c, "শ"c,
            "°"c, ChrW(&H8), ChrW(0), "ۜ"c, "༾"c, "ೊ"c, ChrW(&HBFE), "ফ"c, ChrW(&H8F), "ࣞ"c, "Ї"c,
            "±"c, ChrW(&H5), ChrW(0), "༻"c, "೧"c, ChrW(&HBFB), "দ"c, ChrW(&H8B),
            "²"c, ChrW(9), ChrW(0), "೬"c, "௦"c, "ড"c, "±"c, "ࣀ"c, "Ѓ"c, "ۑ"c, "༮"c, "೦"c,
            "³"c, ChrW(10), ChrW(0), "௦"c, "শ"c, "¼"c, "ࣖ"c, "Ѕ"c, "۔"c, "༸"c, "ೡ"c, "௷"c, "ষ"c,
            "´"c, ChrW(&H6), ChrW(0), ChrW(&H9B5), ChrW(&H9B), "࣑"c, "н"c, "۔"c, "༯"c,
            "µ"c, ChrW(&HC), ChrW(0), "Î"c, ChrW(&H893), "т"c, "ۮ"c, "༎"c, ChrW(&HCD9), "ௗ"c, "আ"c, "º"c, ChrW(&H893), "ѯ"c, "ڷ"c,
            "¶"c, ChrW(&H12), ChrW(0), "ࣧ"c, "Ѝ"c, "ے"c, "༧"c, "ೆ"c, "௦"c, "ষ"c, ChrW(&H87), "ࣃ"c, "С"c, "ے"c, "༦"c, ChrW(&HCF7), ChrW(&HBFD), "ই"c, ChrW(&H81), "࣋"c, "ѓ"c,
            "·"c, ChrW(&H11), ChrW(0), "т"c, "ڝ"c, "ཫ"c, "ವ"c, "ல"c, ChrW(&H9E5), "Î"c, ChrW(&H893), "В"c, "ۏ"c, "༢"c, ChrW(&HCF6), "௷"c, "৩"c, "Î"c, "ࢾ"c, "Ѩ"c,
            "¸"c, ChrW(9), ChrW(0), "ڝ"c, "ཫ"c, "ವ"c, ChrW(&HBD4), "গ"c, "¡"c, "ࣾ"c, "ѯ"c, "ڷ"c,
            "¹"c, "-"c, ChrW(0), "ཫ"c, "ವ"c, "ல"c, ChrW(&H9E5), "Î"c, ChrW(&H893), "т"c, "ڝ"c, "ལ"c, ChrW(&HCF4), "௧"c, ChrW(&H9B1), ChrW(&H86), "ࣜ"c, "А"c, "ێ"c, "ཥ"c, ChrW(&HCF4), "௧"c, "চ"c, ChrW(&H87), "ࣗ"c, "т"c, "ڀ"c, "ཫ"c, "ೡ"c, ChrW(&HBFB), ChrW(&H9B1), ChrW(&H82), "ࣖ"c, "Ѓ"c, "ۈ"c, "༿"c, ChrW(&HCFD), ChrW(&HBFD), "ষ"c, "À"c, "࣒"c, "З"c, "ۢ"c, "༢"c, "ೱ"c, ChrW(&HBBB), "ৈ"c, "ä"c,
            "º"c, ChrW(&HF), ChrW(0), "೜"c, ChrW(&HBE1), ChrW(&H9E5), "½"c, "࣐"c, "Њ"c, "ۘ"c, "༦"c, ChrW(&HCF4), "ல"c, "ই"c, ChrW(&H81), "ࣆ"c, "Ќ"c, "ۙ"c,
            "»"c, ChrW(&H11), ChrW(0), ChrW(&HBD6), "ত"c, ChrW(&H9A), "࣒"c, "Ѐ"c, "ۜ"c, "༸"c, ChrW(&HCF0), "ீ"c, "প"c, ChrW(&H82), "ࣖ"c, "Б"c, "ړ"c, "༬"c, ChrW(&HCFC), "௴"c,
            "¼"c, "/"c, ChrW(0), ChrW(&H984), ChrW(&H82), "ࣟ"c, "т"c, "ۻ"c, "༢"c, ChrW(&HCF9), "௷"c, "শ"c, "Î"c, "࢛"c, "ш"c, "ړ"c, "ཡ"c, "಼"c, "௮"c, "৯"c, "À"c, "࢙"c, "О"c, "ۮ"c, "༪"c, "ೣ"c, "௷"c, "ড"c, "Î"c, "ࣼ"c, "В"c, "ۉ"c, "༢"c, ChrW(&HCFA), ChrW(&HBFC), "শ"c, "Î"c, "࢛"c, "ш"c, "ړ"c, "༳"c, ChrW(&HCF8), ChrW(&HBFE), "৬"c, ChrW(&H92), "࢙"c, "ь"c, "ۅ"c, "༦"c, ChrW(&HCF9),
            "½"c, ChrW(&H10), ChrW(0), "º"c, "ࣜ"c, "Ѝ"c, "ۑ"c, "༘"c, "ೡ"c, ChrW(&HBE0), "ব"c, ChrW(&H9E), "ࣱ"c, "З"c, "ۉ"c, "༿"c, ChrW(&HCFA), ChrW(&HBFC), "৳"c,
            "¾"c, ChrW(&H10), ChrW(0), "ࣧ"c, "Ѝ"c, "ے"c, "༧"c, "ೆ"c, "௦"c, "ষ"c, ChrW(&H87), "ࣃ"c, "Р"c, "ۈ"c, "༿"c, "ೡ"c, ChrW(&HBFD), "ফ"c, "×"c,
            "¿"c, ChrW(9), ChrW(0), "б"c, "ۘ"c, "༻"c, ChrW(&HCF4), ChrW(&HBE0), "ত"c, ChrW(&H9A), "ࣜ"c, "А"c,
            "À"c, ChrW(&H5), ChrW(0), "۸"c, "༥"c, "ೡ"c, ChrW(&HBE0), "়"c,
            "Á"c, ChrW(&HB), ChrW(0), "༊"c, "ೳ"c, "௦"c, "ঠ"c, ChrW(&H9C), "࣠"c, "Ї"c, "ۑ"c, "༮"c, ChrW(&HCF6), "௦"c,
            "Â"c, ChrW(&H6), ChrW(0), ChrW(&HCF0), "௪"c, ChrW(&H9B5), ChrW(&H81), "ࣁ"c, "Ж"c,
            "Ã"c, ChrW(&H7), ChrW(0), ChrW(&HBFD), ChrW(&H9B5), ChrW(&H9A), "ࣚ"c, "Ѝ"c, "ۓ"c, "༸"c,
            "Ä"c, ChrW(&H6), ChrW(0), "ড"c, ChrW(&H81), "ࣻ"c, "Ї"c, "ۑ"c, "༻"c,
            "Å"c, ChrW(10), ChrW(0), ChrW(&H8A), "ࣜ"c, "а"c, "ۘ"c, "༬"c, ChrW(&HCFC), ChrW(&HBE1), ChrW(&H9B1), ChrW(&H8B), "ࣁ"c,
            "Æ"c, ChrW(&H1D), ChrW(0), "࣐"c, "Ѝ"c, "ۓ"c, "༭"c, ChrW(&HCFC), "௵"c, "ঙ"c, "¡"c, "࣑"c, "Ј"c, "ۘ"c, "༨"c, "ೡ"c, "ெ"c, "ষ"c, ChrW(&H8B), "ࣖ"c, "ж"c, "ۘ"c, "༦"c, ChrW(&HCE5), ChrW(&HBFE), "ত"c, ChrW(&H9A), "ࣖ"c, "ь"c, "ۅ"c, "༦"c, ChrW(&HCF9),
            "Ç"c, ChrW(9), ChrW(0), "Ы"c, "ێ"c, "༎"c, ChrW(&HCFB), "௳"c, "ধ"c, ChrW(&H82), "ࣖ"c, "І"c,
            "È"c, ChrW(&HB), ChrW(0), "۴"c, "༸"c, ChrW(&HCC5), "௷"c, "ষ"c, ChrW(&H9D), "ࣚ"c, "Б"c, "ۉ"c, "༮"c, "ೱ"c,
            "É"c, ChrW(10), ChrW(0), "༘"c, "೬"c, ChrW(&HBE1), ChrW(&H9B1), ChrW(&H8B), "ࣞ"c, "ж"c, "ۄ"c, "༻"c, ChrW(&HCF0),
            "Ê"c, ")"c, ChrW(0), ChrW(&HCD0), "௪"c, ChrW(&H9B5), ChrW(&H8F), "ࣝ"c, "І"c, "ڝ"c, "༪"c, ChrW(&HCFB), "௶"c, ChrW(&H9E5), ChrW(&H9D), "ࣖ"c, "Ў"c, "ۘ"c, "༨"c, "ೡ"c, "ல"c, ChrW(&H992), ChrW(&H81), "ࣁ"c, "Љ"c, "۔"c, "༥"c, "ೲ"c, "ல"c, "ঁ"c, ChrW(&H8F), "ࣇ"c, "Ѓ"c, "۟"c, "༪"c, "೦"c, "௷"c, ChrW(&H9E5), ChrW(&H80), "ࣜ"c, "І"c, "ۘ"c, "ཱ"c, "ವ"c,
            "Ë"c, ChrW(&H8), ChrW(0), ChrW(&HBDC), "প"c, ChrW(&H8A), "ࣖ"c, "Щ"c, "۔"c, "༥"c, "ೱ"c,
            "Ì"c, ChrW(&H4), ChrW(0), "ঋ"c, ChrW(&H81), "ࣗ"c, "Ї"c,
            "Í"c, ChrW(&H13), ChrW(0), ChrW(&H89), "࣬"c, "С"c, "ۈ"c, "༹"c, "೧"c, "௷"c, "ফ"c, ChrW(&H9A), "ࣼ"c, "В"c, "ۘ"c, "༹"c, ChrW(&HCF4), "௦"c, "ব"c, ChrW(&H81), "ࣝ"c, "џ"c,
            "Î"c, ChrW(9), ChrW(0), "ࣣ"c, "А"c, "۔"c, "༥"c, "ೡ"c, ChrW(&HBFB), "ফ"c, ChrW(&H89), ChrW(&H893),
            "Ï"c, ChrW(&H1F), ChrW(0), "а"c, "ۘ"c, "༥"c, "ೱ"c, "௷"c, "ষ"c, ChrW(&H87), "ࣝ"c, "Ѕ"c, "ڝ"c, "༯"c, ChrW(&HCFA), "௱"c, "র"c, ChrW(&H83), "ࣖ"c, "Ќ"c, "ۉ"c, "ཥ"c, "ವ"c, "ூ"c, ChrW(&H9A9), ChrW(&H8B), "࣒"c, "Б"c, "ۘ"c, "ཫ"c, "ೢ"c, "௳"c, "ব"c, ChrW(&H9A),
            "Ð"c, ChrW(&HE), ChrW(0), "ۮ"c, "༚"c, ChrW(&HCD9), ChrW(&HBE1), "ঠ"c, ChrW(&H9C), "ࣅ"c, "Ї"c, "ۏ"c, "༛"c, "೧"c, ChrW(&HBFB), "ফ"c, ChrW(&H9A),
            "Ñ"c, ChrW(&H15), ChrW(0), "༄"c, "ೠ"c, "௦"c, ChrW(&H9B5), ChrW(&H9B), "ࣇ"c, "б"c, "ۘ"c, "༧"c, ChrW(&HCF0), "௱"c, ChrW(&H9B1), ChrW(&H8B), "ࣗ"c, "Э"c, "۟"c, "༡"c, ChrW(&HCF0), "௱"c, ChrW(&H9B1), ChrW(&H9D),
            "Ò"c, ChrW(&H14), ChrW(0), ChrW(&HCC5), ChrW(&HBFD), ChrW(&H9B5), ChrW(&H9B), "ࣟ"c, "Ѓ"c, "ۉ"c, "༮"c, "ು"c, ChrW(&HBE0), "ঠ"c, ChrW(&H8B), "ࣅ"c, "Ћ"c, "ۘ"c, "༼"c, ChrW(&HCDB), ChrW(&HBFD), "ড"c, ChrW(&H8B),
            "Ó"c, ChrW(&H1C), ChrW(0), ChrW(&HBBD), "৪"c, ChrW(&HA0), "ࣜ"c, "І"c, "ۘ"c, "༐"c, "ೕ"c, ChrW(&HBDC), "প"c, ChrW(&H8A), "ࣖ"c, "Щ"c, "۔"c, "༥"c, "ೱ"c, "ய"c, "ৢ"c, "ª"c, "࣒"c, "Ж"c, "ۜ"c, "༩"c, ChrW(&HCF4), ChrW(&HBE1), "ঠ"c, "É"c, "࣮"c,
            "Ô"c, ChrW(&H15), ChrW(0), "ৢ"c, "Î"c, "ࣤ"c, "Ѝ"c, "ۏ"c, "༠"c, ChrW(&HCFC), ChrW(&HBFC), "ঢ"c, "Î"c, "ࣷ"c, "Ѓ"c, "ۉ"c, "༪"c, ChrW(&HCF7), "௳"c, "শ"c, ChrW(&H8B), "ࢉ"c, "т"c, "ښ"c,
            "Õ"c, ChrW(13), ChrW(0), "½"c, "࣊"c, "Б"c, "ۉ"c, "༮"c, ChrW(&HCF8), "ல"c, ChrW(&H991), ChrW(&H8F), "࣑"c, "Ў"c, "ۘ"c, "༸"c,
            "Ö"c, ChrW(&H10), ChrW(0), "ࣣ"c, "Ѓ"c, "ۏ"c, "༿"c, ChrW(&HCFC), "௦"c, "ব"c, ChrW(&H81), "ࣝ"c, "б"c, "۞"c, "༣"c, ChrW(&HCF0), ChrW(&HBFF), "ঠ"c, ChrW(&H9D),
            "×"c, ChrW(&H5), ChrW(0), "з"c, "ێ"c, "༮"c, "೧"c, ChrW(&HBE1),
            "Ø"c, ChrW(&H10), ChrW(0), "ۼ"c, "༻"c, ChrW(&HCE5), ChrW(&HBFE), "ব"c, ChrW(&H8D), "࣒"c, "Ж"c, "۔"c, "༤"c, ChrW(&HCFB), "ீ"c, "প"c, ChrW(&H82), "ࣖ"c, "Б"c,
            "Ù"c, ChrW(13), ChrW(0), "༏"c, ChrW(&HCF4), "௦"c, "ত"c, ChrW(&H8C), "࣒"c, "Б"c, "ۘ"c, "༙"c, ChrW(&HCFA), ChrW(&HBFE), "ঠ"c, ChrW(&H9D),
            "Ú"c, ChrW(&H7), ChrW(0), "ೆ"c, "௱"c, "ভ"c, ChrW(&H8B), "ࣞ"c, "Ѓ"c, "ێ"c,
            "Û"c, ChrW(9), ChrW(0), "ூ"c, "প"c, ChrW(&H9E), "ࣆ"c, "Ў"c, "ۜ"c, "༿"c, ChrW(&HCF0), "ல"c,
            "Ü"c, ChrW(&H8), ChrW(0), "খ"c, ChrW(&H8F), "ࣅ"c, "Ї"c, "۳"c, "༤"c, "ೱ"c, "௷"c,
            "Ý"c, ChrW(&HE), ChrW(0), ChrW(&H9A), "ࣀ"c, "Ч"c, "ۅ"c, "༻"c, ChrW(&HCFA), ChrW(&HBE0), ChrW(&H9B1), "±"c, "ࣰ"c, "Ў"c, "۔"c, "༨"c, ChrW(&HCFE),
            "Þ"c, ChrW(&HF), ChrW(0), "ࣇ"c, "Б"c, "۲"c, "༻"c, "ೡ"c, ChrW(&HBFB), "প"c, ChrW(&H80), "ࣀ"c, "н"c, "۾"c, "༧"c, ChrW(&HCFC), "௧"c, "ম"c
        }

        ' The key comes from the executing assembly's public key token. Decoding therefore depends
        ' on the identity the assembly is signed with.
        Dim token As Byte() = System.Reflection.Assembly.GetExecutingAssembly().GetName().GetPublicKeyToken()
        Dim tokenLength As Integer = token.Length
        ' One key character per token byte. DecodeString cycles through the key with Mod, so the
        ' key length sets the period of the XOR pattern.
        Dim key As Char() = New Char(tokenLength - 1) {}
        For position As Integer = 0 To tokenLength - 1
            ' And 255 keeps the byte value in the range 0 to 255 before shifting.
            Dim value As Integer = token(position) And 255
            ' Spreads each byte over three hex digits. For example, byte 0xA5 shifted left by 4
            ' gives 0xA50, and 0xA5 Xor 0xA50 gives 0xAF5, which keeps the low digit, XORs the two
            ' digits into the middle and moves the high digit to the top.
            key(position) = ChrW(value Xor (value << 4))
        Next
        DecodeKey = key
        ' New String(222) gives indexes 0 to 222, so every slot stored in the table must be below
        ' 223, or the cache lookup throws IndexOutOfRangeException.
        DecodedStrings = New String(222) {}
    End Sub

    ''' <summary>
    ''' Returns the text of the record whose start position is derived from code and offset,
    ''' decoding it only on the first request for its slot and then serving it from DecodedStrings.
    ''' </summary>
    Friend Shared Function DecodeString(ByVal code As Integer, ByVal offset As Integer) As String
        ' Both XORs together give the record's start position. For example, a code equal to the
        ' constant with offset 5 gives position 5, and a code differing from the constant only in
        ' value 32 with offset 3 gives position 35.
        Dim position As Integer = code Xor 1710164523 Xor offset
        Dim table As Char() = EncodedTable
        ' The first character of the record is its cache slot, not part of the text.
        Dim slot As Integer = AscW(table(position))
        ' The cache is keyed by slot, not by position, so if two records carried the same slot,
        ' the first one decoded would be returned for both.
        Dim text As String = DecodedStrings(slot)
        If text IsNot Nothing Then
            Return text
        End If

        ' The length is stored as two 16-bit halves. A low character of 10 with a high character
        ' of 0 gives 10. A high character of 1 adds 65536.
        Dim length As Integer = AscW(table(position + 1))
        ' Shifting the high half by 16 and adding the low half rebuilds the full length.
        length = (AscW(table(position + 2)) << 16) + length
        Dim chars As Char() = New Char(length - 1) {}
        Dim key As Char() = DecodeKey
        Dim keyLength As Integer = key.Length
        ' Skips the three header characters, so position now points at the first encoded
        ' character.
        position += 3
        For index As Integer = 0 To length - 1
            ' Each character is XORed with a key character chosen by the index plus the slot. With
            ' an 8-character key, slot 3 and index 6, the key index is 9 Mod 8, which is 1.
            ' Records with different slots therefore start at different points in the key.
            chars(index) = ChrW(AscW(table(position + index)) Xor AscW(key((index + slot) Mod keyLength)))
        Next
        text = New String(chars)
        ' Stores the decoded text, so later calls for the same slot return at the cache check and
        ' never read the table again.
        DecodedStrings(slot) = text
        Return text
    End Function

    ''' <summary>
    ''' Returns the StrComp result: -1, 0 or 1. The explicit compare method overrides Option Compare
    ''' Text. With textCompare True, "abc" and "ABC" give 0. With False, the binary order puts "abc"
    ''' after "ABC" and gives 1. The two trailing integers are ignored here, as in every helper
    ''' below.
    ''' </summary>
    Friend Shared Function CompareStrings(ByVal first As String, ByVal second As String, ByVal textCompare As Boolean, ByVal token1 As Integer, ByVal token2 As Integer) As Integer
        Return StrComp(first, second, If(textCompare, CompareMethod.Text, CompareMethod.Binary))
    End Function

    ''' <summary>
    ''' Returns the bytes of text in the given encoding. The byte count depends on the encoding: "é"
    ''' is two bytes in UTF-8 but one byte in Latin-1.
    ''' </summary>
    Friend Shared Function GetEncodedBytes(ByVal encoding As System.Text.Encoding, ByVal text As String, ByVal token1 As Integer, ByVal token2 As Integer) As Byte()
        Return encoding.GetBytes(text)
    End Function

    ''' <summary>
    ''' Returns the file path the assembly was loaded from, as reported by Assembly.Location.
    ''' </summary>
    Friend Shared Function GetAssemblyLocation(ByVal assembly As System.Reflection.Assembly, ByVal token1 As Integer, ByVal token2 As Integer) As String
        Return assembly.Location
    End Function

    ''' <summary>
    ''' Formats with exactly two arguments, so the format may use only the placeholders {0} and {1}.
    ''' "{0} of {1}" with 3 and 7 gives "3 of 7". A placeholder {2} would throw FormatException.
    ''' </summary>
    Friend Shared Function FormatString(ByVal format As String, ByVal arg0 As Object, ByVal arg1 As Object, ByVal token1 As Integer, ByVal token2 As Integer) As String
        Return String.Format(format, arg0, arg1)
    End Function

    ''' <summary>
    ''' Parses with the current culture. "42" gives 42, while "abc" throws FormatException and
    ''' "3000000000" throws OverflowException because it exceeds the Integer range.
    ''' </summary>
    Friend Shared Function ParseInt(ByVal text As String, ByVal token1 As Integer, ByVal token2 As Integer) As Integer
        Return Integer.Parse(text)
    End Function

    ''' <summary>
    ''' Returns the collection's own enumerator. Changing the row collection while iterating
    ''' invalidates it.
    ''' </summary>
    Friend Shared Function GetRowEnumerator(ByVal rows As DataRowCollection, ByVal token1 As Integer, ByVal token2 As Integer) As IEnumerator
        Return rows.GetEnumerator()
    End Function

    ''' <summary>
    ''' Sets the horizontal text alignment on the given C1 style, affecting every render object that
    ''' uses that style.
    ''' </summary>
    Friend Shared Sub SetTextAlignHorz(ByVal textStyle As Style, ByVal alignment As AlignHorzEnum, ByVal token1 As Integer, ByVal token2 As Integer)
        textStyle.TextAlignHorz = alignment
    End Sub

    ''' <summary>
    ''' Adds the render object to the collection and returns the index that Add reports for it.
    ''' </summary>
    Friend Shared Function AddRenderObject(ByVal collection As RenderObjectCollection, ByVal item As RenderObject, ByVal token1 As Integer, ByVal token2 As Integer) As Integer
        Return collection.Add(item)
    End Function

    ''' <summary>
    ''' Assigns the text box's Text, which raises its TextChanged event when the value changes.
    ''' </summary>
    Friend Shared Sub SetTextBoxText(ByVal box As TextBox, ByVal text As String, ByVal token1 As Integer, ByVal token2 As Integer)
        box.Text = text
    End Sub

    ''' <summary>
    ''' Returns the PermissionType of the permission info, that is, the set of permissions the entry
    ''' describes.
    ''' </summary>
    Friend Shared Function GetPermissionSet(ByVal info As ObjectPermissionInfo, ByVal token1 As Integer, ByVal token2 As Integer) As ObjectPermissionSet
        Return info.PermissionType
    End Function

    ''' <summary>
    ''' Sets the button's input method editor mode.
    ''' </summary>
    Friend Shared Sub SetImeMode(ByVal button As ButtonBase, ByVal mode As ImeMode, ByVal token1 As Integer, ByVal token2 As Integer)
        button.ImeMode = mode
    End Sub

    ''' <summary>
    ''' Inserts a row into the render grid, the same call PrintColumns makes after filling each
    ''' column row.
    ''' </summary>
    Friend Shared Sub InsertGridRow(ByVal grid As S1RenderGrid, ByVal token1 As Integer, ByVal token2 As Integer)
        grid.InsertRow()
    End Sub

    ''' <summary>
    ''' Returns the entry styles of the C1 render index, through which index entry formatting is
    ''' read or changed.
    ''' </summary>
    Friend Shared Function GetEntryStyles(ByVal index As RenderIndex, ByVal token1 As Integer, ByVal token2 As Integer) As IndexEntryStyles
        Return index.EntryStyles
    End Function

    ''' <summary>
    ''' Returns the SMO collection of database users, which SMO may fill from the server on first
    ''' access.
    ''' </summary>
    Friend Shared Function GetUsers(ByVal database As Database, ByVal token1 As Integer, ByVal token2 As Integer) As UserCollection
        Return database.Users
    End Function

    ''' <summary>
    ''' Returns whatever object was stored in the tree node's Tag, which is Nothing if none was set.
    ''' </summary>
    Friend Shared Function GetNodeTag(ByVal node As TreeNode, ByVal token1 As Integer, ByVal token2 As Integer) As Object
        Return node.Tag
    End Function

    ''' <summary>
    ''' Calls SMO's Script on the stored procedure, which builds the T-SQL script lines from the
    ''' server object, and returns them as a StringCollection.
    ''' </summary>
    Friend Shared Function GetProcedureScript(ByVal procedure As StoredProcedure, ByVal token1 As Integer, ByVal token2 As Integer) As System.Collections.Specialized.StringCollection
        Return procedure.Script()
    End Function

    ''' <summary>
    ''' Returns the SMO index collection of the given table.
    ''' </summary>
    Friend Shared Function GetIndexes(ByVal table As Microsoft.SqlServer.Management.Smo.Table, ByVal token1 As Integer, ByVal token2 As Integer) As IndexCollection
        Return table.Indexes
    End Function

    ''' <summary>
    ''' Returns the process-wide standard output writer.
    ''' </summary>
    Friend Shared Function GetConsoleWriter(ByVal token1 As Integer, ByVal token2 As Integer) As System.IO.TextWriter
        Return Console.Out
    End Function

    ''' <summary>
    ''' Sets location and size in one assignment, so the control's layout updates once instead of
    ''' twice.
    ''' </summary>
    Friend Shared Sub SetControlBounds(ByVal target As Control, ByVal bounds As Rectangle, ByVal token1 As Integer, ByVal token2 As Integer)
        target.Bounds = bounds
    End Sub

    ''' <summary>
    ''' Each call adds one more subscription, so binding the same handler twice makes it run twice
    ''' per CheckedChanged event.
    ''' </summary>
    Friend Shared Sub BindCheckedChanged(ByVal box As CheckBox, ByVal handler As EventHandler, ByVal token1 As Integer, ByVal token2 As Integer)
        AddHandler box.CheckedChanged, handler
    End Sub

    ''' <summary>
    ''' Sets the horizontal alignment of the text inside the up-down control.
    ''' </summary>
    Friend Shared Sub SetUpDownTextAlign(ByVal upDown As UpDownBase, ByVal alignment As HorizontalAlignment, ByVal token1 As Integer, ByVal token2 As Integer)
        upDown.TextAlign = alignment
    End Sub

    ''' <summary>
    ''' Sets how many items the list box lets the user select.
    ''' </summary>
    Friend Shared Sub SetSelectionMode(ByVal list As ListBox, ByVal mode As SelectionMode, ByVal token1 As Integer, ByVal token2 As Integer)
        list.SelectionMode = mode
    End Sub

    ''' <summary>
    ''' PaperSize.Width is in hundredths of an inch, so letter paper reports 850.
    ''' </summary>
    Friend Shared Function GetPaperWidth(ByVal paper As System.Drawing.Printing.PaperSize, ByVal token1 As Integer, ByVal token2 As Integer) As Integer
        Return paper.Width
    End Function

    ''' <summary>
    ''' Returns the object stored in the tool strip item's Tag, which is Nothing if none was set.
    ''' </summary>
    Friend Shared Function GetItemTag(ByVal item As ToolStripItem, ByVal token1 As Integer, ByVal token2 As Integer) As Object
        Return item.Tag
    End Function

    ''' <summary>
    ''' Returns the document's DocumentInfo object, which holds its metadata properties.
    ''' </summary>
    Friend Shared Function GetDocumentInfo(ByVal document As C1PrintDocument, ByVal token1 As Integer, ByVal token2 As Integer) As DocumentInfo
        Return document.DocumentInfo
    End Function

    ''' <summary>
    ''' Adds a node with the given text to the collection and returns that new node, so the caller
    ''' can set its Tag or add children to it.
    ''' </summary>
    Friend Shared Function AddTreeNode(ByVal nodes As TreeNodeCollection, ByVal text As String, ByVal token1 As Integer, ByVal token2 As Integer) As TreeNode
        Return nodes.Add(text)
    End Function

    ''' <summary>
    ''' Returns the full-text catalog's Name as SMO reports it.
    ''' </summary>
    Friend Shared Function GetCatalogName(ByVal catalog As FullTextCatalog, ByVal token1 As Integer, ByVal token2 As Integer) As String
        Return catalog.Name
    End Function

End Class
