' Copies the user's saved print options onto a preview document: printer name, paper size,
' orientation, the four margins and the header flag. Each setting is read from
' PrintGlobals.UserOptions and logged before it is applied. Most settings sit in their own Try
' block, so a bad value falls back to a default (a fixed printer name, Letter paper or a one-inch
' margin) and the remaining settings are still applied. The printer must be set first because the
' paper size list is queried for that printer.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An exception not caught by an inner block is logged with the context name held in c. An
    ''' ArithmeticException instead ends the method without logging. Any settings applied before the
    ''' failure stay on the document.
    ''' </summary>
    Friend Sub ApplyPageSettings(ByVal document As S1PrintPreviewControl.S1PrintDocument)
        Dim marginUnit As String
        Dim c As String = "frmPrinterSetup.AssignCurrentPrinterSettings"
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209004, 1), EncodedStrings.LookupString(1149212974, 2), LanguageRegistry.DecodeString(757235933, 4))
            With document
                PrintGlobals.Logger.WriteLog(EncodedStrings.LookupString(1149212985, 1) & SQLServerPrint.clsMessages.ResolveString(PrintGlobals.UserOptions.Printer.PrinterName, 792, 810))

                'Printer Name
                Try
                    ' If resolving the saved printer name throws, the document gets a fixed
                    ' fallback printer instead, so the paper size lookup below still has a printer
                    ' to query.
                    .Printer = SQLServerPrint.clsMessages.ResolveString(PrintGlobals.UserOptions.Printer.PrinterName, 660, 678)
                Catch ex As Exception
                    .Printer = ObjectPrintPreview.DecodeString(273802442, 2)
                End Try

                'Paper Size Collection
                PrintGlobals.Logger.WriteLog(ObjectPrintPreview.DecodeString(273802439, 4) & CInt(PrintGlobals.UserOptions.PageSetup.PaperKind))
                ' Only the sizes offered by the chosen printer are searched. If none matches the
                ' saved kind, the document keeps the paper kind it already had.
                For Each paperSize As System.Drawing.Printing.PaperSize In document.PaperSizes(.Printer)
                    ' Matching on RawKind, the driver's numeric id, means sizes that the framework
                    ' reports as Custom can still be found.
                    If paperSize.RawKind = CInt(PrintGlobals.UserOptions.PageSetup.PaperKind) Then
                        If paperSize.Kind = System.Drawing.Printing.PaperKind.Custom Then
                            .PaperKind = System.Drawing.Printing.PaperKind.Custom
                            ' PaperSize dimensions are in hundredths of an inch, so a height of
                            ' 1100 becomes an 11-inch page.
                            .PageLayout.PageSettings.Height = New C1.C1Preview.Unit(paperSize.Height / 100, C1.C1Preview.UnitTypeEnum.Inch)
                            .PageLayout.PageSettings.Width = New C1.C1Preview.Unit(paperSize.Width / 100, C1.C1Preview.UnitTypeEnum.Inch)
                        Else
                            Try
                                .PaperKind = PrintGlobals.UserOptions.PageSetup.PaperKind
                            Catch ex As Exception
                                ' Letter is used when the saved kind cannot be assigned to the
                                ' document.
                                .PaperKind = System.Drawing.Printing.PaperKind.Letter
                            End Try
                            Exit For
                        End If
                    End If
                Next

                'Page orientation.
                PrintGlobals.Logger.WriteLog(ObjectPrintPreview.DecodeString(273802452, 6) & CInt(PrintGlobals.UserOptions.PageSetup.Orientation))
                .Landscape = (PrintGlobals.UserOptions.PageSetup.Orientation = PrintGlobals.PageOrientationSettings.orLandscape)

                'Marginunit and margin settings.
                marginUnit = PrintGlobals.UserOptions.PageSetup.Margins.Unit
                PrintGlobals.Logger.WriteLog(ObjectPrintPreview.DecodeResourceString(676696829, 3) & PrintGlobals.UserOptions.PageSetup.Margins.Top & marginUnit)
                Try
                    ' Each margin is read as inches when the unit equals the looked-up string and
                    ' as millimetres otherwise. A stored value of 2.5 gives either 2.5 in or 2.5
                    ' mm.
                    If marginUnit = EncodedStrings.LookupString(1149209428, 7) Then
                        .MarginTop = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Top), C1.C1Preview.UnitTypeEnum.Inch)
                    Else
                        .MarginTop = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Top), C1.C1Preview.UnitTypeEnum.Mm)
                    End If
                Catch ex As Exception
                    ' There are 1440 twips in an inch, so a margin that cannot be converted to a
                    ' number falls back to one inch.
                    .MarginTop = New C1.C1Preview.Unit(1440, C1.C1Preview.UnitTypeEnum.Twip)
                End Try

                PrintGlobals.Logger.WriteLog(LanguageRegistry.DecodeString(757240004, 3) & PrintGlobals.UserOptions.PageSetup.Margins.Bottom & marginUnit)
                Try
                    If marginUnit = EncodedStrings.LookupString(1149209424, 3) Then
                        .MarginBottom = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Bottom), C1.C1Preview.UnitTypeEnum.Inch)
                    Else
                        .MarginBottom = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Bottom), C1.C1Preview.UnitTypeEnum.Mm)
                    End If
                Catch ex As Exception
                    .MarginBottom = New C1.C1Preview.Unit(1440, C1.C1Preview.UnitTypeEnum.Twip)
                End Try

                PrintGlobals.Logger.WriteLog(PrintPreviewBuilder2.DecodeString(1710162331, 5) & PrintGlobals.UserOptions.PageSetup.Margins.Left & marginUnit)
                Try
                    If marginUnit = EncodedStrings.LookupString(1149209429, 6) Then
                        .MarginLeft = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Left), C1.C1Preview.UnitTypeEnum.Inch)
                    Else
                        .MarginLeft = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Left), C1.C1Preview.UnitTypeEnum.Mm)
                    End If
                Catch ex As Exception
                    .MarginLeft = New C1.C1Preview.Unit(1440, C1.C1Preview.UnitTypeEnum.Twip)
                End Try

                PrintGlobals.Logger.WriteLog(EncodedStrings.LookupString(1149212942, 2) & PrintGlobals.UserOptions.PageSetup.Margins.Right & marginUnit)
                Try
                    If marginUnit = EncodedStrings.LookupString(1149209430, 5) Then
                        .MarginRight = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Right), C1.C1Preview.UnitTypeEnum.Inch)
                    Else
                        .MarginRight = New C1.C1Preview.Unit(CDbl(PrintGlobals.UserOptions.PageSetup.Margins.Right), C1.C1Preview.UnitTypeEnum.Mm)
                    End If
                Catch ex As Exception
                    .MarginRight = New C1.C1Preview.Unit(1440, C1.C1Preview.UnitTypeEnum.Twip)
                End Try

                ' Reserved is set to the opposite of the global header flag.
                document.Reserved = Not PrintGlobals.ShowHeaders
                PrintGlobals.Logger.WriteLog(LanguageRegistry.DecodeString(757239976, 1))
            End With
        Catch ex As ArithmeticException
        Catch ex As Exception
            PrintGlobals.LogError(ex, c)
        End Try
    End Sub
End Class
