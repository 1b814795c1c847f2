' Runs one print, export or preview request from the main form. It first locks the form's controls
' and refuses to start while PrintGlobals records an operation other than NO_OPERATION, then
' records the new operation. Next it builds a S1MultiDocument, either from one document or from
' the selected items plus optional contents, index and cover sections. That multi-document goes to
' the preview control kept in _formState, which prints it, saves it or shows it in the view form.
' State is shared through PrintGlobals and _formState, and the Finally block resets both so the
' next call starts from an idle state.
Imports Microsoft.SqlServer.Management.Smo

Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' outputType picks the operation and whether the result is printed, saved or previewed;
    ''' singleDocument builds one document through PrintPreviewHelper instead of walking the
    ''' selected items.
    ''' </summary>
    Friend Sub ExecuteOutput(ByVal outputType As PrintGlobals.enOutputType, Optional ByVal singleDocument As Boolean = False)
        ' Source tag passed to LogError by both catch blocks.
        Const c As String = "Form.DoOperationWithWaitForm"

        Dim productCode As PrintGlobals.PRODUCT_CODES
        Dim sTmpValue As String
        Dim sErrorText As String
        Dim printHelper As PrintPreviewHelper
        Dim sOutputName As String
        Dim contentsDocument As S1PrintPreviewControl.S1PrintDocument
        Dim contentsArea As S1PrintPreviewControl.S1RenderArea
        Dim indexDocument As S1PrintPreviewControl.S1PrintDocument
        Dim coverBuilder As PrintPreviewBuilder3
        Dim coverDocument As S1PrintPreviewControl.S1PrintDocument
        Dim coverArea As S1PrintPreviewControl.S1RenderArea
        Dim docInfo As C1.C1Preview.DocumentInfo
        Dim previewControl As S1PrintPreviewControl.S1PrintPreviewControl
        Dim sText As String
        Dim sTemp As String
        Dim dMemory As Double
        Dim sMessage As String

        ' The outer Try catches exceptions raised inside the inner Finally block, which the inner
        ' Catch cannot reach.
        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208978, 7), EncodedStrings.LookupString(1149213494, 2), LanguageRegistry.DecodeString(757235935, 6))

            ' Footers stay off unless the multi-item path turns them on after PrintObjects has
            ' run.
            PrintGlobals.ShowFooters = False
            PrintGlobals.LoggingDisabled = False

            Try

                PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208976, 5), EncodedStrings.LookupString(1149213492, 0), LanguageRegistry.DecodeString(757235933, 4))

                sText = LanguageRegistry.DecodeString(757235932, 5)
                sTemp = LanguageRegistry.DecodeString(757235930, 3)

                ' The toolbar, panel and menu are disabled for the whole run; Finally re-enables
                ' them on every exit path, including the early Exit Sub returns below.
                Me.ToolStrip1.Enabled = False
                Panel1.Enabled = False
                Me.MainMenu.Enabled = False

                PrintGlobals.LoggingDisabled = False
                Me.Cursor = Cursors.WaitCursor

                dMemory = GC.GetTotalMemory(False)
                PrintGlobals.ObjectMap.Clear()

                PrintGlobals.IsPrinting = False
                PrintGlobals.OutputFolder = LanguageRegistry.DecodeString(757235932, 5)

                ' A cancellation flag left set ends the call at once; Finally then clears
                ' IsOutputCancelled, so the following call goes ahead.
                If PrintGlobals.IsOutputCancelled Then

                    PrintGlobals.CurrentOperation = PrintGlobals.enOperations.NO_OPERATION
                    PrintGlobals.Logger.WriteLog(LanguageRegistry.DecodeString(757240433, 7))
                    Me.Cursor = Cursors.Default
                    Exit Sub

                End If

                PrintGlobals.Logger.WriteLog("About to validate selected operation " & PrintGlobals.CurrentOperation.ToString())

                ' Any recorded operation other than NO_OPERATION blocks this call with a message;
                ' because Finally resets CurrentOperation to NO_OPERATION, a second attempt
                ' afterwards passes this check.
                If PrintGlobals.CurrentOperation <> PrintGlobals.enOperations.NO_OPERATION Then

                    sErrorText = LanguageRegistry.DecodeString(757235921, 8)

                    sTmpValue = LanguageRegistry.DecodeString(757235935, 6)

                    ' The enum value minus one selects the message, so a value of 2 takes Case 1;
                    ' values outside 1 to 3 keep the default text set just above.
                    Select Case CInt(PrintGlobals.CurrentOperation) - 1

                        Case 0

                            sErrorText = PrintPreviewBuilder2.DecodeString(1710163932, 3)

                        Case 1

                            sErrorText = ObjectPrintPreview.DecodeResourceString(676695638, 8)

                        Case 2

                            sErrorText = ObjectPrintPreview.DecodeString(273801528, 8)

                    End Select

                    sTmpValue = sErrorText & ObjectPrintPreview.DecodeString(273801546, 7)

                    MsgBox(sTmpValue, MsgBoxStyle.Exclamation)
                    Exit Sub

                End If

                ' An outputType outside these three cases leaves CurrentOperation at NO_OPERATION,
                ' which later sends control to the preview branch rather than printing or saving.
                Select Case outputType

                    Case PrintGlobals.enOutputType.Print

                        PrintGlobals.CurrentOperation = PrintGlobals.enOperations.PRINT_OPERATION

                    Case PrintGlobals.enOutputType.EXPORT

                        PrintGlobals.CurrentOperation = PrintGlobals.enOperations.EXPORT_OPERATION

                    Case PrintGlobals.enOutputType.PREVIEW

                        PrintGlobals.CurrentOperation = PrintGlobals.enOperations.PREVIEW_OPERATION

                End Select

                PrintGlobals.Logger.WriteLog("About to validate selected operation " & PrintGlobals.CurrentOperation.ToString())

                PrintGlobals.ShowHeaders = False
                ' The product index comes from the connection's user name and serial number; only
                ' the two listed codes mark the connection registered and turn on ShowHeaders,
                ' which later drives the navigation panel.
                productCode = CType(LookupProductIndex(PrintGlobals.UserOptions.Connection.UserName, PrintGlobals.UserOptions.Connection.SerialNumber), PrintGlobals.PRODUCT_CODES)

                If productCode = PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_SQLServerPrint2012 Or productCode = PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_SQLServerPrint2012_UPGRADE Then
                    PrintGlobals.UserOptions.Connection.IsRegistered = True
                    PrintGlobals.ShowHeaders = True
                End If

                ' Registration can also already be set on the connection, so the button is hidden
                ' in either case.
                If PrintGlobals.UserOptions.Connection.IsRegistered Then
                    ButtonSeventh.Visible = False
                End If

                ' Each call creates a fresh view form and export options; Finally disposes the
                ' export options, and disposes the view form too for print and export.
                PrintGlobals.IsOutputCancelled = False
                PrintGlobals.PageCount = 1
                ViewOptions = New PrintPreviewForm2()
                ExportOptions = New ExportOptions()

                ' The preview control comes from the view form just created, so every later
                ' setting applies to this run's form only.
                _formState.PreviewControl = GetViewOptions().PreviewControl
                ViewPrinter.SetPrinterName(_formState.PreviewControl, PrintGlobals.UserOptions.Printer.PrinterName, 978, 921)

                ' Every section built below is added to this multi-document, reached through
                ' GetDocument.
                Document = New S1PrintPreviewControl.S1MultiDocument()
                ViewPrinter.SetDocumentStorage(GetDocument(), CType(1, C1.C1Preview.StorageType), 203, 240)

                ' Both builders are fresh per call and are cleared in Finally; the contents and
                ' index sections read them back through _formState.
                _formState.IndexBuilder = New PrintIndexBuilder()
                _formState.TableOfContents = New TocBuilder(GetTreeView())

                PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_NOTHING
                PrintGlobals.Logger.WriteLog(LanguageRegistry.DecodeString(757240388, 4) & PrintGlobals.CurrentPrinting.ToString())

                PrintGlobals.Logger.WriteLog(LanguageRegistry.DecodeString(757240355, 8))

                ' Each database on the current server is refreshed through SMO before any output
                ' is built from it.
                For Each oDatabase As Database In PrintGlobals.CurrentServer.Databases
                    oDatabase.Refresh()
                Next

                If singleDocument Then

                    _formState.PrintDocument = New S1PrintPreviewControl.S1PrintDocument(PrintGlobals.UserOptions.Fonts, False)
                    ApplyPageSettings(_formState.PrintDocument)

                    ' The helper receives the document, the export options and both builders; only
                    ' its GetRenderRegistry call is used before the reference is dropped.
                    printHelper = New PrintPreviewHelper(_formState.PrintDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    printHelper.GetRenderRegistry()
                    printHelper = Nothing

                    ApplyWatermark(_formState.PrintDocument)
                    BuildHeaderOverlay(_formState.PrintDocument)

                    ' Document info is filled only when a current database exists; the title is
                    ' the database name followed by a fixed suffix, and the author is written
                    ' twice, the database name coming last.
                    If PrintGlobals.CurrentDatabase IsNot Nothing Then
                        docInfo = _formState.PrintDocument.DocumentInfo
                        ApplicationRolePrinter.SetDocumentAuthor(docInfo, ObjectPrintPreview.DecodeString(273801583, 7), 398, 501)
                        ObjectDetailsPrinter.SetDocumentCreator(docInfo, ObjectPrintPreview.DecodeString(273801583, 7), 249, 162)
                        ApplicationRolePrinter.SetDocumentAuthor(docInfo, PrintGlobals.CurrentDatabase.Name, 820, 840)
                        ApplicationRolePrinter.SetDocumentTitle(docInfo, PrintGlobals.CurrentDatabase.Name & ObjectPrintPreview.DecodeString(273801590, 8), 9, 9)
                        docInfo = Nothing
                    End If

                    GetExportOptions().AddStep(PrintPreviewBuilder2.DecodeString(1710162987, 0), 0, LanguageRegistry.DecodeString(757235932, 5))
                    ' The single document becomes the only section added to the multi-document on
                    ' this path.
                    TypeResolver.AddDocument(GetDocument(), _formState.PrintDocument, False, 934, 911)
                    ObjectPrintPreview.SetControlCapture(GetExportOptions().GetStatusControl(), False, 33, 10)

                Else

                    ' The tree is refreshed first so that _formState.Items reflects the current
                    ' selection before it is counted.
                    RefreshTree()

                    ' With nothing selected, a message names the output type, but execution still
                    ' continues, so the empty multi-document is passed to the preview control and
                    ' printed, saved or shown.
                    If _formState.Items.Count = 0 Then

                        sOutputName = LanguageRegistry.DecodeString(757235934, 7)

                        ' The numeric value of outputType, 0 to 2, picks the label inserted into
                        ' the message.
                        Select Case CInt(outputType)
                            Case 0
                                sOutputName = PrintGlobals.GetMessage(LanguageRegistry.DecodeString(757235952, 4), New Object() {})
                            Case 1
                                sOutputName = PrintGlobals.GetMessage(PrintPreviewBuilder2.DecodeString(1710162224, 7), New Object() {})
                            Case 2
                                sOutputName = PrintGlobals.GetMessage(ObjectPrintPreview.DecodeString(273802542, 0), New Object() {})
                        End Select

                        sMessage = ObjectPrintPreview.DecodeString(273801689, 0) & PrintPreviewBuilder3.ConvertIntToString(106, 665, 705)
                        MsgBox(PrintGlobals.GetMessage(sMessage, New Object() {sOutputName}), MsgBoxStyle.Information)

                        PrintGlobals.IsPreviewing = True

                    Else

                        ' The contents and index sections below are built from the two builders
                        ' only after PrintObjects has run.
                        _formState.PrintDocument = Nothing
                        PrintObjects(outputType)

                        PrintGlobals.ShowFooters = True
                        ObjectPrintPreview.SetControlCapture(GetExportOptions().GetStatusControl(), True, 845, 870)

                        If PrintGlobals.UserOptions.Sections.IncludeContents Then
                            GetExportOptions().AddStep(ObjectPrintPreview.DecodeString(273801689, 4), 0, LanguageRegistry.DecodeString(757235921, 8))
                            ' Contents, index and cover each get their own document with the same
                            ' page settings applied before content is added.
                            contentsDocument = New S1PrintPreviewControl.S1PrintDocument(PrintGlobals.UserOptions.Fonts, False)
                            ApplyPageSettings(contentsDocument)
                            contentsArea = New S1PrintPreviewControl.S1RenderArea(contentsDocument)
                            _formState.TableOfContents.BuildToc(contentsArea)
                            contentsDocument.Body.Children.Add(contentsArea)
                            ServerPrintReport.AddDocumentToMulti(GetDocument(), contentsDocument, 0, False, 705, 705)
                        End If

                        If PrintGlobals.UserOptions.Sections.IncludeIndex Then
                            GetExportOptions().AddStep(ViewPrinter.ResolveText(1555214932, 8), 0, LanguageRegistry.DecodeString(757235928, 1))
                            indexDocument = New S1PrintPreviewControl.S1PrintDocument(PrintGlobals.UserOptions.Fonts, False)
                            ApplyPageSettings(indexDocument)
                            indexDocument.Body.Children.Add(_formState.IndexBuilder.BuildPreviewArea(indexDocument))
                            TypeResolver.AddDocument(GetDocument(), indexDocument, False, 894, 855)
                        End If

                        ' Because And evaluates both sides, CheckFileExists runs even when the
                        ' header is disabled; the cover page is added only when both are true.
                        If PrintGlobals.UserOptions.Header.Enabled And ObjectAccessors.CheckFileExists(PrintGlobals.UserOptions.Header.FileName, 728, 684) Then
                            coverDocument = New S1PrintPreviewControl.S1PrintDocument(PrintGlobals.UserOptions.Fonts, False)
                            coverBuilder = New PrintPreviewBuilder3()
                            ApplyPageSettings(coverDocument)
                            coverArea = New S1PrintPreviewControl.S1RenderArea(coverDocument)
                            coverBuilder.AppendRenderedContent(coverArea)
                            coverDocument.Body.Children.Add(coverArea)
                            TypeResolver.AddDocument(GetDocument(), coverDocument, False, 64, 105)
                        End If

                    End If

                End If

                ' The preview control is configured on every path, including the single-document
                ' and empty-selection paths.
                previewControl = _formState.PreviewControl
                ReportPreviewBuilder.SetAllowPrint(previewControl, True, 931, 901)
                ReportPreviewBuilder.SetNavigationPanel(previewControl, PrintGlobals.ShowHeaders, 79, 92)
                ApplicationRolePrinter.SetColorMode(previewControl, ImageResources.GetColorMode(PrintGlobals.UserOptions.Fonts, 797, 858), 897, 1022)
                ' The export file name set here is the one Save uses further down.
                ControlHelpers.SetExportFileName(previewControl, PrintPreviewBuilder2.DecodeString(1710162958, 7), 270, 314)
                ReportPreviewBuilder.SetAllowPrint(previewControl, PrintGlobals.UserOptions.PageSetup.Orientation = PrintGlobals.PageOrientationSettings.orLandscape, 790, 817)
                ReportPreviewBuilder.SetPaperKind(previewControl, PrintGlobals.UserOptions.PageSetup.PaperKind, 722, 757)
                ' The multi-document is attached here, after all sections have been added.
                ApplicationRolePrinter.SetPrintDocument(previewControl, GetDocument(), 444, 460)
                ViewPrinter.SetPrinterName(previewControl, PrintGlobals.UserOptions.Printer.PrinterName, 581, 526)
                LicenseValidator.SetZoomFactor(previewControl, PrintGlobals.UserOptions.PreviewSettings.ZoomFactor, 826, 824)
                TraceLogger.SetZoomMode(previewControl, PrintGlobals.UserOptions.PreviewSettings.ZoomMode, 319, 280)
                previewControl = Nothing

                ' Export options are no longer needed once building ends; clearing the field lets
                ' Finally skip them when GetExportOptions returns nothing.
                GetExportOptions().Dispose()
                ExportOptions = Nothing

                ' Print and export act at once and then dispose the view form, while preview shows
                ' the document in the view form and leaves it open.
                If PrintGlobals.CurrentOperation = PrintGlobals.enOperations.PRINT_OPERATION Or PrintGlobals.CurrentOperation = PrintGlobals.enOperations.EXPORT_OPERATION Then

                    PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_NOTHING
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                    If PrintGlobals.CurrentOperation = PrintGlobals.enOperations.PRINT_OPERATION Then
                        _formState.PreviewControl.Print(True)
                    ElseIf PrintGlobals.CurrentOperation = PrintGlobals.enOperations.EXPORT_OPERATION Then
                        _formState.PreviewControl.Save(_formState.PreviewControl.ExportFileName)
                    End If

                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    GetViewOptions().Dispose()
                    ViewOptions = Nothing

                Else

                    _formState.PreviewControl.ShowDocument(GetDocument())
                    GetViewOptions().Show()
                    ' Pending window messages are processed so the view form can paint before the
                    ' method returns.
                    PrintGlobals.DoEvents()

                End If

            Catch ex As System.Exception

                ' The error is logged and swallowed, and Finally still restores the form and the
                ' shared flags.
                PrintGlobals.LogError(ex, c)

            Finally

                ' Dropping both builders means a later call never reuses the contents or index
                ' from this run.
                _formState.TableOfContents = Nothing
                _formState.IndexBuilder = Nothing

                Me.ToolStrip1.Enabled = True
                Panel1.Enabled = True
                Me.MainMenu.Enabled = True

                PrintGlobals.LoggingDisabled = False

                ' This disposal applies only when the normal path ended before the export options
                ' were released, for example after an exception or an early exit.
                If GetExportOptions() IsNot Nothing Then
                    GetExportOptions().Dispose()
                    ExportOptions = Nothing
                End If

                ' Print and export close the view form here if it is still open, and
                ' preview must keep it open.
                If outputType = PrintGlobals.enOutputType.Print Or outputType = PrintGlobals.enOutputType.EXPORT Then
                    If GetViewOptions() IsNot Nothing Then
                        GetViewOptions().Close()
                        GetViewOptions().Dispose()
                        ViewOptions = Nothing
                    End If
                End If

                ' Resetting these flags, CurrentOperation in particular, lets the next call pass
                ' the operation check near the top.
                System.Windows.Forms.Cursor.Current = Cursors.Default
                PrintGlobals.IsOutputCancelled = False
                PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_NOTHING
                PrintGlobals.CurrentOperation = PrintGlobals.enOperations.NO_OPERATION

                Me.Cursor = Cursors.Default

            End Try

        Catch ex As System.Exception

            ' Only exceptions raised by the inner Finally block reach this handler.
            PrintGlobals.LogError(ex, c)

        End Try

    End Sub

End Class
