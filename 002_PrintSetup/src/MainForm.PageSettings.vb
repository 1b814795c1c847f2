' Applies the user's saved print options to a preview document and keeps fonts and tree check
' states on the form in step with them. ApplyPageSettings reads PrintGlobals.UserOptions and sets
' the document's printer, color mode, paper, orientation and margins in that order, so the paper
' list comes from the printer just set. The printer, a non-custom paper kind and each margin fall
' back to a fixed value when setting them throws, and other failures go to PrintGlobals.LogError.
' Option Compare Text makes each String = comparison here case-insensitive, including the margin
' unit checks.
Option Compare Text

Imports System.Drawing.Printing

Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Friend Sub ApplyPageSettings(ByRef document As S1PrintPreviewControl.S1PrintDocument)
        ' Kept as a local so the outer Catch can tag logged errors with it.
        Dim errorSource As String = LanguageRegistry.DecodeString(757235932, 5)
        Dim doc As S1PrintPreviewControl.S1PrintDocument
        Dim units As String

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208976, 5), EncodedStrings.LookupString(1149212975, 3), LanguageRegistry.DecodeString(757235928, 1))
            doc = document
            PrintGlobals.Logger.WriteLog(EncodedStrings.LookupString(1149212987, 3) & SQLServerPrint.clsMessages.ResolveString(PrintGlobals.UserOptions.Printer.PrinterName, 291, 273))

            Try
                ' If the resolved printer name is rejected, a fixed name is used instead, so later
                ' steps still work against a printer.
                ReportWriter.SetPrinterName(doc, SQLServerPrint.clsMessages.ResolveString(PrintGlobals.UserOptions.Printer.PrinterName, 239, 221), 759, 670)
            Catch ex As Exception
                ReportWriter.SetPrinterName(doc, ObjectPrintPreview.DecodeString(273802447, 7), 683, 706)
            End Try

            ' The color mode is derived from the Fonts options, not from the page setup.
            PrintPreviewBuilder.SetColorMode(document, ImageResources.GetColorMode(PrintGlobals.UserOptions.Fonts, 1021, 954), 142, 187)
            PrintGlobals.Logger.WriteLog(ObjectPrintPreview.DecodeString(273802439, 4) & CInt(PrintGlobals.UserOptions.PageSetup.PaperKind))

            ' The printer name is read back from the document, so the sizes listed belong to the
            ' printer that was actually set, including the fallback one. Only the first size whose
            ' RawKind equals the saved PaperKind is applied. If none matches, the paper is left as
            ' it was.
            For Each paper As PaperSize In SchemaPrintReport.GetPaperSizes(document, PrintPreviewPane.GetPrinterName(doc, 432, 464), 247, 142)
                If paper.RawKind = CInt(PrintGlobals.UserOptions.PageSetup.PaperKind) Then
                    If paper.Kind = PaperKind.Custom Then
                        RolePrintPreview.SetPaperKind(doc, PaperKind.Custom, 216, 199)
                        ' PaperSize reports hundredths of an inch, so dividing by 100 gives
                        ' inches. For example, a Height of 1100 becomes an 11 inch page.
                        ServerPrintReport.SetPageHeight(EncodedStrings.GetPageSettings(ObjectDetailsPrinter.GetPageLayout(doc, 41, 53), 38, 95), New C1.C1Preview.Unit(paper.Height / 100, C1.C1Preview.UnitTypeEnum.Inch), 1020, 936)
                        ObjectDetailsPrintForm.SetWidth(EncodedStrings.GetPageSettings(ObjectDetailsPrinter.GetPageLayout(doc, 994, 1022), 303, 342), New C1.C1Preview.Unit(paper.Width / 100, C1.C1Preview.UnitTypeEnum.Inch), 293, 366)
                    Else
                        Try
                            ' A stored kind the document rejects falls back to Letter rather than
                            ' aborting the remaining settings.
                            RolePrintPreview.SetPaperKind(doc, PrintGlobals.UserOptions.PageSetup.PaperKind, 725, 714)
                        Catch ex As Exception
                            RolePrintPreview.SetPaperKind(doc, PaperKind.Letter, 266, 277)
                        End Try
                    End If
                    Exit For
                End If
            Next

            PrintGlobals.Logger.WriteLog(ObjectPrintPreview.DecodeString(273802451, 1) & CInt(PrintGlobals.UserOptions.PageSetup.Orientation))
            ' Landscape is True only for orLandscape. Any other saved orientation gives portrait.
            TablePrintReport.SetLandscape(doc, PrintGlobals.UserOptions.PageSetup.Orientation = PrintGlobals.PageOrientationSettings.orLandscape, 215, 253)

            ' The unit string is read once and used to choose the unit type for all four margins.
            units = PrintGlobals.UserOptions.PageSetup.Margins.Unit
            PrintGlobals.Logger.WriteLog(ObjectPrintPreview.DecodeResourceString(676696824, 6) & PrintGlobals.UserOptions.PageSetup.Margins.Top & units)
            Try
                ' A matching unit string makes the value inches. Any other string keeps the same
                ' number but casts 10 to the unit enum instead.
                If units = EncodedStrings.LookupString(1149209426, 1) Then
                    SchemaPrintReport.SetMarginTop(doc, New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Top), C1.C1Preview.UnitTypeEnum.Inch), 579, 521)
                Else
                    SchemaPrintReport.SetMarginTop(doc, New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Top), CType(10, C1.C1Preview.UnitTypeEnum)), 718, 644)
                End If
            Catch ex As Exception
                ' If converting or applying the value throws, the margin becomes 1440 twips, which
                ' is one inch.
                SchemaPrintReport.SetMarginTop(doc, New C1.C1Preview.Unit(1440, C1.C1Preview.UnitTypeEnum.Twips), 515, 585)
            End Try

            ' The bottom margin follows the same pattern, with the same one-inch fallback.
            PrintGlobals.Logger.WriteLog(LanguageRegistry.DecodeString(757240003, 4) & PrintGlobals.UserOptions.PageSetup.Margins.Bottom & units)
            Try
                If units = EncodedStrings.LookupString(1149209428, 7) Then
                    ReportWriter.SetBottomMargin(doc, New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Bottom), C1.C1Preview.UnitTypeEnum.Inch), 796, 892)
                Else
                    ReportWriter.SetBottomMargin(doc, New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Bottom), CType(10, C1.C1Preview.UnitTypeEnum)), 31, 127)
                End If
            Catch ex As Exception
                ReportWriter.SetBottomMargin(doc, New C1.C1Preview.Unit(1440, C1.C1Preview.UnitTypeEnum.Twips), 166, 198)
            End Try

            PrintGlobals.Logger.WriteLog(PrintPreviewBuilder2.DecodeString(1710162332, 2) & PrintGlobals.UserOptions.PageSetup.Margins.Left & units)
            Try
                If units = EncodedStrings.LookupString(1149209428, 7) Then
                    ' Left and right margins are assigned straight to the document's properties,
                    ' with the same unit choice and fallback as top and bottom.
                    doc.MarginLeft = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Left), C1.C1Preview.UnitTypeEnum.Inch)
                Else
                    doc.MarginLeft = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Left), CType(10, C1.C1Preview.UnitTypeEnum))
                End If
            Catch ex As Exception
                doc.MarginLeft = New C1.C1Preview.Unit(1440, C1.C1Preview.UnitTypeEnum.Twips)
            End Try

            PrintGlobals.Logger.WriteLog(EncodedStrings.LookupString(1149212938, 6) & PrintGlobals.UserOptions.PageSetup.Margins.Right & units)
            Try
                If units = EncodedStrings.LookupString(1149209427, 0) Then
                    doc.MarginRight = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Right), C1.C1Preview.UnitTypeEnum.Inch)
                Else
                    doc.MarginRight = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Right), CType(10, C1.C1Preview.UnitTypeEnum))
                End If
            Catch ex As Exception
                doc.MarginRight = New C1.C1Preview.Unit(1440, C1.C1Preview.UnitTypeEnum.Twips)
            End Try

            ' Reserved is set to the inverse of ShowHeaders and is written on the caller's
            ' reference.
            document.Reserved = Not PrintGlobals.ShowHeaders
            PrintGlobals.Logger.WriteLog(LanguageRegistry.DecodeString(757239979, 2))
            doc = Nothing
        Catch ex As ArithmeticException
        Catch ex As Exception
            ' ArithmeticException is caught by the empty clause above, so it ends the method
            ' without being logged. Any other exception is logged here, and the settings after the
            ' failing step are skipped.
            PrintGlobals.LogError(ex, errorSource)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the combo box selection changes. With nothing selected, it uses a default name
    ''' from the lookup.
    ''' </summary>
    Private Sub InitializeFonts(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim fontName As String
        Dim newFont As Font

        fontName = ObjectPrintPreview.DecodeResourceString(676696418, 1)
        If ComboBox1.SelectedItem IsNot Nothing Then
            fontName = CStr(ComboBox1.SelectedItem)
        End If

        newFont = New Font(fontName, 8.25F)
        ' Each control gets its own Font instance. Label1 is given 16 point bold, and the others
        ' 8.25 point.
        With GetTreeView()
            .Font = newFont
            .Refresh()
        End With

        With PropertyGrid1
            newFont = New Font(fontName, 8.25F)
            .Font = newFont
            .Refresh()
        End With

        With Label1
            newFont = New Font(fontName, 16.0F, FontStyle.Bold)
            .Font = newFont
            .Refresh()
        End With

        With Label3
            newFont = New Font(fontName, 8.25F)
            .Font = newFont
            .Refresh()
        End With

        ' The chosen name is stored in UserOptions so it is kept beyond these controls.
        PrintGlobals.UserOptions.Margins.FontName = fontName
    End Sub

    ''' <summary>
    ''' Model holds a new DocumentModel only while Validate runs with the message and title. It is
    ''' Nothing again when this returns.
    ''' </summary>
    Private Sub ShowMessage(ByVal message As String, ByVal title As String)
        Dim validator As LicenseValidator
        validator = New LicenseValidator()
        Model = New DocumentModel()
        Model.Validate(message, title)
        Model = Nothing
    End Sub

    ''' <summary>
    ''' Recursively sets the check state on the node and all its descendants, and clears Anchor on
    ''' each node's tag.
    ''' </summary>
    Private Sub ApplyToChildNodes(ByVal node As TreeNode, ByVal isChecked As Boolean)
        Dim settings As PrintGlobals.AnchorSettings

        Try
            ' A Nothing node is ignored, which also ends the recursion on empty input.
            If node IsNot Nothing Then
                node.Checked = isChecked
                ' If the Tag holds a different type, the cast throws. That node's subtree is then
                ' skipped and the error logged.
                settings = CType(node.Tag, PrintGlobals.AnchorSettings)
                settings.Anchor = Nothing
                ' The settings are written back to the Tag so the cleared Anchor is kept on the
                ' node.
                node.Tag = settings

                For Each child As TreeNode In node.Nodes
                    ' Each recursive call has its own Try, so a failure in one child's subtree is
                    ' logged there and the loop goes on with the remaining siblings.
                    ApplyToChildNodes(child, isChecked)
                Next
            End If
        Catch ex As Exception
            PrintGlobals.LogError(ex, LanguageRegistry.DecodeString(757235932, 5))
        End Try
    End Sub

End Class
