' Builds a form's print preview report from scratch: it makes a new multi-document and a main
' print document with one render area, and keeps both in _controls along with the header, footer
' and body styles. It then fills the render area with a layout grid, a block of text built up
' piece by piece, and a two-column information grid. Once the area is complete it is attached to
' the document body, and the document is added to the multi-document and generated. The preview
' control is handed the multi-document before any content exists. Any exception stops the build,
' resets the cursor and is logged instead of reaching the caller.
Imports S1PrintPreviewControl
Imports C1.C1Preview

Partial Friend NotInheritable Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call rebuilds everything: the document, render area and style fields in _controls are
    ''' replaced, not updated, so references taken to the old ones by other members of the form stop
    ''' matching what is shown.
    ''' </summary>
    Private Sub BuildReportPreview(Optional ByVal refreshOnly As Boolean = False)
        Dim multiDocument As S1MultiDocument
        Dim grid As S1RenderGrid
        Dim sourceText As String
        Dim headerStyle As Style
        Dim layoutGrid As S1RenderGrid
        Dim infoGrid As S1RenderGrid
        Dim previewControl As S1PrintPreviewControl.S1PrintPreviewControl

        Try
            ' A wait cursor is set before the long build. The success path and the Catch block
            ' both put back Cursors.Default, so the wait cursor never outlives this method.
            PrintPreviewCache.SetCursor(Me, PrintPreviewPane.GetWaitCursor(125, 92), 208, 251)

            ' A fresh multi-document is created on every call and receives the main document only
            ' at the end, after all content has been added.
            multiDocument = New S1MultiDocument
            ' The main document is built from the user's font options and stored in _controls,
            ' replacing any document from an earlier build.
            _controls.PrintDocumentMain = New S1PrintDocument(PrintGlobals.UserOptions.Fonts, False)

            ' Every grid and text block below goes into this render area, which is attached to the
            ' document body only after it is fully filled.
            _controls.RenderAreaMain = New S1RenderArea(_controls.PrintDocumentMain)

            ' Page settings are applied to the new document before any style or content is created
            ' from it.
            ApplyPageSettings(_controls.PrintDocumentMain)

            ' The header style is taken from the main document and kept in _controls.StyleHeader.
            ' The local headerStyle below is only a short alias for it.
            _controls.StyleHeader = PrintPreviewPane.GetFontStyle(_controls.PrintDocumentMain, enFonts.Size12Regular, 551, 625)

            headerStyle = _controls.StyleHeader
            ' The header back color depends on GetColorMode. When it returns True, the color is
            ' parsed from the user's margin option HeaderBackColor; otherwise
            ' ViewPrinter.PickPreviewColor supplies it.
            If ImageResources.GetColorMode(PrintGlobals.UserOptions.Fonts, 634, 573) Then
                DatabaseReportPrinter.SetBackColor(headerStyle, PrintGlobals.ParseColor(PrintGlobals.UserOptions.Margins.HeaderBackColor), 298, 318)
            Else
                DatabaseReportPrinter.SetBackColor(headerStyle, ViewPrinter.PickPreviewColor(748, 752), 825, 813)
            End If
            ' The header is centered in both branches, after the back color has been chosen.
            PrintPreviewBuilder2.SetTextAlignHorz(headerStyle, AlignHorzEnum.Center, 42, 105)
            ' Clearing the alias does not affect the style, which is still held in
            ' _controls.StyleHeader.
            headerStyle = Nothing

            ' The footer and body styles are created from the same document, just like the header
            ' style, so all three belong to the current build.
            _controls.StyleFooter = PrintPreviewPane.GetFontStyle(_controls.PrintDocumentMain, enFonts.Size15Bold, 558, 632)

            _controls.StyleBody = PrintPreviewPane.GetFontStyle(_controls.PrintDocumentMain, enFonts.Size10Regular, 475, 397)

            ' This test is the inverse of the header test. Text colors for the body and footer are
            ' set only when GetColorMode returns False; in color mode they keep whatever
            ' GetFontStyle produced.
            If Not ImageResources.GetColorMode(PrintGlobals.UserOptions.Fonts, 151, 208) Then
                RolePrinter.SetTextColor(_controls.StyleBody, ObjectAccessors.GetThemeColor(883, 808), 6, 71)
                RolePrinter.SetTextColor(_controls.StyleFooter, ObjectAccessors.GetThemeColor(896, 987), 404, 469)
            End If

            ' The page header and footer are applied to the render area. The second text is built
            ' by TablePrintReport.ReplaceText from a decoded template, the current time formatted
            ' by ReportWriter.FormatValue, and another decoded string, so it reflects the time of
            ' this build.
            ObjectAccessors.ApplyPageHeaderFooter(_controls.RenderAreaMain, ObjectPrintPreview.DecodeResourceString(676696806, 7), _
                                                  TablePrintReport.ReplaceText(LanguageRegistry.DecodeString(757239964, 3), _
                                                                               ReportWriter.FormatValue(SchemaPrintReport.GetCurrentTime(488, 449), LanguageRegistry.DecodeString(757235891, 3), 673, 649), _
                                                                               ObjectPrintPreview.DecodeResourceString(676696705, 3), 918, 916), _
                                                  0, False, True, 452, 439)

            ' The preview control is linked to the multi-document while that document is still
            ' empty. Content appears in it only after Generate runs at the end of the Try block.
            previewControl = GetPrintPreviewControl25()
            TocBuilder.SetPreviewDocument(previewControl, multiDocument, 781, 769)

            ' A styled row built from four decoded strings is added before the first grid is
            ' created.
            Me.AddStyledRow(ObjectPrintPreview.DecodeString(273802495, 8), ViewPrinter.ResolveText(1555214719, 1), LanguageRegistry.DecodeString(757235930, 3), LanguageRegistry.DecodeString(757239905, 8))

            ' The variable grid keeps the first grid so it can be added to the render area after
            ' it is filled. layoutGrid is an alias for the same object and is used while filling
            ' it.
            grid = PrintGlobals.CreateRenderGrid(_controls.RenderAreaMain)
            ShowRegularFontPreview(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555217055, 7)))

            layoutGrid = grid
            ' Two columns are set up, with headings that come from form messages under
            ' OUTPUT_LAYOUT.
            LicenseValidator.SetGridColumn(layoutGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149207540, 8)), 251, 192)
            LicenseValidator.SetGridColumn(layoutGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238413, 6)), 625, 589)
            ' Each AppendCellText call here passes twelve strings and is followed by
            ' InsertGridRow. That pattern repeats six times, and a final insert comes after the
            ' last row.
            PrintPreviewHelper.AppendCellText(layoutGrid, New String() {ObjectPrintPreview.DecodeResourceString(676699826, 4), _
                                                                        ObjectPrintPreview.DecodeString(273801994, 8), _
                                                                        ObjectPrintPreview.DecodeResourceString(676696764, 0), _
                                                                        LanguageRegistry.DecodeString(757235935, 6), _
                                                                        LanguageRegistry.DecodeString(757235928, 1), _
                                                                        LanguageRegistry.DecodeString(757235921, 8), _
                                                                        LanguageRegistry.DecodeString(757235934, 7), _
                                                                        LanguageRegistry.DecodeString(757235933, 4), _
                                                                        LanguageRegistry.DecodeString(757235931, 2), _
                                                                        LanguageRegistry.DecodeString(757235934, 7), _
                                                                        LanguageRegistry.DecodeString(757235933, 4), _
                                                                        LanguageRegistry.DecodeString(757235928, 1)}, _
                                              570, 515)

            PrintPreviewBuilder2.InsertGridRow(layoutGrid, 779, 813)
            ' SetGridCellText is given grid, not layoutGrid, but both point to the same object.
            ' The text therefore lands in the layout grid between its first and second appended
            ' rows.
            SetGridCellText(grid, LanguageRegistry.DecodeString(757239906, 2))

            PrintPreviewHelper.AppendCellText(layoutGrid, New String() {ViewPrinter.ResolveText(1555218060, 7), _
                                                                        PrintPreviewBuilder2.DecodeString(1710162410, 4), _
                                                                        ObjectPrintPreview.DecodeString(273802013, 7), _
                                                                        LanguageRegistry.DecodeString(757235935, 6), _
                                                                        LanguageRegistry.DecodeString(757235930, 3), _
                                                                        LanguageRegistry.DecodeString(757235934, 7), _
                                                                        LanguageRegistry.DecodeString(757235932, 5), _
                                                                        LanguageRegistry.DecodeString(757235921, 8), _
                                                                        ObjectPrintPreview.DecodeString(273802001, 5), _
                                                                        LanguageRegistry.DecodeString(757235935, 6), _
                                                                        LanguageRegistry.DecodeString(757235928, 1), _
                                                                        LanguageRegistry.DecodeString(757235932, 5)}, _
                                              992, 985)

            PrintPreviewBuilder2.InsertGridRow(layoutGrid, 299, 269)
            PrintPreviewHelper.AppendCellText(layoutGrid, New String() {ObjectPrintPreview.DecodeString(273802311, 7), _
                                                                        PrintPreviewBuilder2.DecodeString(1710162379, 7), _
                                                                        ObjectPrintPreview.DecodeString(273802029, 5), _
                                                                        LanguageRegistry.DecodeString(757235921, 8), _
                                                                        LanguageRegistry.DecodeString(757235934, 7), _
                                                                        LanguageRegistry.DecodeString(757235932, 5), _
                                                                        LanguageRegistry.DecodeString(757235921, 8), _
                                                                        LanguageRegistry.DecodeString(757235933, 4), _
                                                                        LanguageRegistry.DecodeString(757235929, 0), _
                                                                        LanguageRegistry.DecodeString(757235921, 8), _
                                                                        LanguageRegistry.DecodeString(757235933, 4), _
                                                                        LanguageRegistry.DecodeString(757235932, 5)}, _
                                              429, 404)

            PrintPreviewBuilder2.InsertGridRow(layoutGrid, 201, 239)
            PrintPreviewHelper.AppendCellText(layoutGrid, New String() {ObjectPrintPreview.DecodeString(273802308, 0), _
                                                                        PrintPreviewBuilder2.DecodeString(1710162392, 1), _
                                                                        ObjectPrintPreview.DecodeString(273802016, 6), _
                                                                        LanguageRegistry.DecodeString(757235930, 3), _
                                                                        LanguageRegistry.DecodeString(757235934, 7), _
                                                                        LanguageRegistry.DecodeString(757235931, 2), _
                                                                        LanguageRegistry.DecodeString(757235935, 6), _
                                                                        LanguageRegistry.DecodeString(757235930, 3), _
                                                                        ObjectPrintPreview.DecodeString(273802006, 2), _
                                                                        LanguageRegistry.DecodeString(757235929, 0), _
                                                                        LanguageRegistry.DecodeString(757235932, 5), _
                                                                        LanguageRegistry.DecodeString(757235930, 3)}, _
                                              292, 285)

            PrintPreviewBuilder2.InsertGridRow(layoutGrid, 307, 277)
            PrintPreviewHelper.AppendCellText(layoutGrid, New String() {ObjectPrintPreview.DecodeString(273805266, 2), _
                                                                        PrintPreviewBuilder2.DecodeString(1710162391, 6), _
                                                                        ObjectPrintPreview.DecodeString(273802077, 4), _
                                                                        LanguageRegistry.DecodeString(757235921, 8), _
                                                                        LanguageRegistry.DecodeString(757235931, 2), _
                                                                        LanguageRegistry.DecodeString(757235935, 6), _
                                                                        LanguageRegistry.DecodeString(757235934, 7), _
                                                                        LanguageRegistry.DecodeString(757235928, 1), _
                                                                        ObjectPrintPreview.DecodeString(273802003, 7), _
                                                                        LanguageRegistry.DecodeString(757235929, 0), _
                                                                        LanguageRegistry.DecodeString(757235931, 2), _
                                                                        LanguageRegistry.DecodeString(757235929, 0)}, _
                                              27, 34)

            PrintPreviewBuilder2.InsertGridRow(layoutGrid, 598, 624)
            PrintPreviewHelper.AppendCellText(layoutGrid, New String() {EncodedStrings.LookupString(1149212993, 1), _
                                                                        PrintPreviewBuilder2.DecodeString(1710163516, 4), _
                                                                        ObjectPrintPreview.DecodeString(273802076, 3), _
                                                                        LanguageRegistry.DecodeString(757235928, 1), _
                                                                        LanguageRegistry.DecodeString(757235933, 4), _
                                                                        LanguageRegistry.DecodeString(757235935, 6), _
                                                                        LanguageRegistry.DecodeString(757235928, 1), _
                                                                        LanguageRegistry.DecodeString(757235921, 8), _
                                                                        ObjectPrintPreview.DecodeString(273802012, 8), _
                                                                        LanguageRegistry.DecodeString(757235931, 2), _
                                                                        LanguageRegistry.DecodeString(757235932, 5), _
                                                                        LanguageRegistry.DecodeString(757235931, 2)}, _
                                              234, 211)

            ' The grid ends with a trailing InsertGridRow, the same way the information grid does
            ' after its last row.
            PrintPreviewBuilder2.InsertGridRow(layoutGrid, 191, 153)
            ' Only the alias is cleared. grid still holds the filled layout grid for the Add call
            ' that follows.
            layoutGrid = Nothing

            ' Adding the layout grid now, before the text and the second grid are built, puts it
            ' ahead of them among the render area's children.
            PrintPreviewBuilder2.AddRenderObject(EncodedStrings.GetChildren(_controls.RenderAreaMain, 620, 614), grid, 21, 20)

            ShowBoldFontPreview(LanguageRegistry.DecodeString(757235928, 1))
            ShowRegularFontPreview(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699626, 2)))

            ' sourceText starts from one decoded string and grows through thirteen ConcatStrings
            ' calls. Each call adds one more decoded piece to the text built so far.
            sourceText = LanguageRegistry.DecodeString(757235929, 0)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, ObjectPrintPreview.DecodeResourceString(676696597, 3), 26, 109)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, ObjectPrintPreview.DecodeString(273802089, 0), 389, 498)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, PrintPreviewBuilder2.DecodeString(1710163504, 7), 344, 303)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, ObjectPrintPreview.DecodeResourceString(676696631, 3), 662, 737)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, ObjectPrintPreview.DecodeString(273802087, 7), 262, 369)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, PrintPreviewBuilder2.DecodeString(1710163561, 2), 861, 810)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, ObjectPrintPreview.DecodeResourceString(676696609, 1), 85, 34)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, ObjectPrintPreview.DecodeString(273802098, 5), 809, 862)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, PrintPreviewBuilder2.DecodeString(1710163582, 1), 724, 675)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, ObjectPrintPreview.DecodeResourceString(676697027, 0), 60, 75)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, ObjectPrintPreview.DecodeString(273802140, 0), 64, 55)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, PrintPreviewBuilder2.DecodeString(1710163530, 1), 749, 666)
            sourceText = PrintPreviewBuilder3.ConcatStrings(sourceText, ObjectPrintPreview.DecodeResourceString(676696975, 3), 673, 726)

            ' The full concatenated text is rendered in one call, with True as its second
            ' argument.
            Me.RenderSource(sourceText, True)

            ShowBoldFontPreview(LanguageRegistry.DecodeString(757235929, 0))

            ' grid is reused for the second grid. The first grid is not affected, because it was
            ' already added to the render area's children.
            grid = PrintGlobals.CreateRenderGrid(_controls.RenderAreaMain)
            infoGrid = grid
            ' The information grid also gets two columns with form-message headings. Each of its
            ' rows passes exactly two strings, a label and a value.
            LicenseValidator.SetGridColumn(infoGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218224, 2)), 189, 134)
            LicenseValidator.SetGridColumn(infoGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210216, 6)), 891, 839)

            PrintPreviewHelper.AppendCellText(infoGrid, New String() {ObjectPrintPreview.DecodeString(273802149, 0), _
                                                                      LanguageRegistry.DecodeString(757236654, 7)}, _
                                              52, 13)

            PrintPreviewBuilder2.InsertGridRow(infoGrid, 697, 671)
            ' The current time is fetched here and again two rows later by separate calls, each
            ' converted with ToString.
            PrintPreviewHelper.AppendCellText(infoGrid, New String() {ObjectPrintPreview.DecodeResourceString(676696897, 6), _
                                                                      SchemaPrintReport.GetCurrentTime(450, 491).ToString()}, _
                                              300, 277)

            PrintPreviewBuilder2.InsertGridRow(infoGrid, 8, 46)
            PrintPreviewHelper.AppendCellText(infoGrid, New String() {ViewPrinter.ResolveText(1555214685, 1), _
                                                                      SchemaPrintReport.GetCurrentTime(752, 729).ToString()}, _
                                              992, 985)

            PrintPreviewBuilder2.InsertGridRow(infoGrid, 856, 894)
            ' From this row on, the grid's own AppendCellText and InsertRow are called directly
            ' instead of the helper methods. The append-then-insert order stays the same.
            infoGrid.AppendCellText(New String() {ObjectPrintPreview.DecodeString(273802187, 2), _
                                                  ObjectPrintPreview.DecodeResourceString(676696931, 7)})

            infoGrid.InsertRow()
            infoGrid.AppendCellText(New String() {ObjectPrintPreview.DecodeResourceString(676696936, 4), _
                                                  ObjectPrintPreview.DecodeResourceString(676696931, 7)})

            infoGrid.InsertRow()
            infoGrid.AppendCellText(New String() {PrintPreviewBuilder2.DecodeString(1710163647, 4), _
                                                  LanguageRegistry.DecodeString(757236654, 7)})

            infoGrid.InsertRow()
            infoGrid.AppendCellText(New String() {ObjectPrintPreview.DecodeString(273802206, 6), _
                                                  ObjectPrintPreview.DecodeResourceString(676696928, 4)})

            infoGrid.InsertRow()
            infoGrid.AppendCellText(New String() {ObjectPrintPreview.DecodeResourceString(676696849, 0), _
                                                  ObjectPrintPreview.DecodeResourceString(676696932, 0)})

            ' As with the layout grid, one more row is inserted after the last appended row.
            infoGrid.InsertRow()
            ' Clearing the alias leaves grid pointing at the information grid, which is added
            ' next.
            infoGrid = Nothing

            ' This grid is added after the rendered text, so it comes last in the render area.
            _controls.RenderAreaMain.Children.Add(grid)

            ' This runs once, after all content is in the render area and before the area is
            ' attached to the body.
            PrintGlobals.DoEvents()

            'Add the render area to the main body
            _controls.PrintDocumentMain.Body.Children.Add(_controls.RenderAreaMain)

            ' The main document is added to the multi-document only after its body is complete.
            ' Generate runs after that, so the generated output includes every grid and text block
            ' added above.
            multiDocument.AddDocument(_controls.PrintDocumentMain, False)
            multiDocument.Generate()

            ' Only the local reference is cleared here. The preview control and its link to the
            ' multi-document stay as they were.
            previewControl = Nothing
            ' The cursor is restored as the last step of a successful build.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' A failure anywhere in the build ends here with the cursor restored.
            ' Whatever was built up to that point stays in _controls, and the error is logged.
            Me.Cursor = Cursors.Default
            ' The exception is logged with Nothing as the second argument and is not rethrown, so
            ' the caller returns normally even when the build failed.
            PrintGlobals.LogError(ex, Nothing)
        End Try
    End Sub

End Class
