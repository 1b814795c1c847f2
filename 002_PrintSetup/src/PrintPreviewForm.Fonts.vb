Partial Friend NotInheritable Class PrintPreviewForm
    Inherits Form

    Private Sub SaveLayoutSettings()
        Dim Paper As String = PrintGlobals.UserOptions.PageSetup.Margins.Unit
        Dim IsA4 As Boolean = (Paper = "A4")

        If (IsA4) Then
            ' Limits of 5 inches here and 12.7 cm below are the same length in each unit.
            Try
                ' Value * 0.394 turns centimetres into inches, e.g. 2.5 cm becomes 0.985 in. A
                ' result outside Minimum..Maximum throws, and the field falls back to Minimum.
                GetPortUpDown().Value = GetPortUpDown().Value * 0.394
            Catch ex As Exception
                GetPortUpDown().Value = GetPortUpDown().Minimum
            End Try
            Try
                GetRetryUpDown().Value = GetRetryUpDown().Value * 0.394
            Catch ex As Exception
                GetRetryUpDown().Value = GetRetryUpDown().Minimum
            End Try
            Try
                GetIntervalUpDown().Value = GetIntervalUpDown().Value * 0.394
            Catch ex As Exception
                GetIntervalUpDown().Value = GetIntervalUpDown().Minimum
            End Try
            Try
                GetDelayUpDown().Value = GetDelayUpDown().Value * 0.394
            Catch ex As Exception
                GetDelayUpDown().Value = GetDelayUpDown().Minimum
            End Try
            GetPortUpDown().Maximum = 5D
            GetRetryUpDown().Maximum = 5D
            GetIntervalUpDown().Maximum = 5D
            GetDelayUpDown().Maximum = 5D
        Else
            ' Any unit other than the two handled leaves limits and values unchanged before
            ' saving.
            IsA4 = (Paper = EncodedStrings.LookupString(1149209419, 3))
            If (IsA4) Then
                GetPortUpDown().Maximum = 12.7D
                GetRetryUpDown().Maximum = 12.7D
                GetIntervalUpDown().Maximum = 12.7D
                GetDelayUpDown().Maximum = 12.7D

                Try
                    ' Value * 2.54 turns inches into centimetres, e.g. 2 in becomes 5.08 cm.
                    GetPortUpDown().Value = GetPortUpDown().Value * 2.54
                Catch ex As Exception
                    GetPortUpDown().Value = GetPortUpDown().Minimum
                End Try
                Try
                    GetRetryUpDown().Value = GetRetryUpDown().Value * 2.54
                Catch ex As Exception
                    GetRetryUpDown().Value = GetRetryUpDown().Minimum
                End Try
                Try
                    GetIntervalUpDown().Value = GetIntervalUpDown().Value * 2.54
                Catch ex As Exception
                    GetIntervalUpDown().Value = GetIntervalUpDown().Minimum
                End Try
                Try
                    GetDelayUpDown().Value = GetDelayUpDown().Value * 2.54
                Catch ex As Exception
                    GetDelayUpDown().Value = GetDelayUpDown().Minimum
                End Try
            End If
        End If

        ' The margins are stored in the unit just converted to, not in the unit shown before.
        With PrintGlobals.UserOptions
            .PageSetup.Margins.Left = GetPortUpDown().Value
            .PageSetup.Margins.Top = GetRetryUpDown().Value
            .PageSetup.Margins.Right = GetIntervalUpDown().Value
            .PageSetup.Margins.Bottom = GetDelayUpDown().Value
        End With
    End Sub

    Private Sub SelectListItemByName(ByVal itemName As String)
        Dim i As Integer
        For i = 0 To GetLanguageCombo().Items.Count() - 1

            Dim entry As ListEntry = GetLanguageCombo().Items(i)

            ' Only an exact, case-sensitive match on the second value counts.
            If (entry.GetSecondValue() = itemName) Then
                Exit For
            End If
        Next

        ' When nothing matches, the For loop leaves i at Count, so the first entry is chosen
        ' instead.
        If (i = GetLanguageCombo().Items.Count()) Then
            i = 0
        End If

        ' An empty list gets no selection, since index 0 would be out of range.
        If (GetLanguageCombo().Items.Count() > 0) Then
            GetLanguageCombo().SelectedIndex = i
        End If
    End Sub

    Private Sub ApplyFontChoice(ByVal fontName As String, Optional ByVal applyNow As Boolean = True)
        Dim S = "Format"
        Dim started As Boolean = False

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209004, 1), "opening...", LanguageRegistry.DecodeString(757235921, 8))

            Dim fontItem As S1PrintPreviewControl.clsFontItem
            Dim text As String
            Dim index As Integer

            ' The flag is set while controls are filled and cleared before the refresh. While it
            ' is set, the method does nothing.
            If (_controls.IsPreviewMode = False) Then
                _controls.IsPreviewMode = True
                started = True

                fontItem = ObjectDetailsPrinter.GetFontItem(RolePrintPreview.GetCustomFontItems(PrintGlobals.UserOptions.Fonts, 72, 30), fontName, 238, 172)

                text = SQLServerPrint.clsMessages.ResolveString(SQLServerPrint.ColorEventArgs.GetFontName(fontItem, 11, 126), 310, 260)

                index = TraceLogger.FindComboIndex(GetComboBox20(), text, 254, 206)
                GetComboBox20().SelectedIndex = index
                ' An unknown font name falls back to the first entry, so a name is always
                ' selected.
                If (GetComboBox20().SelectedIndex = -1) Then
                    GetComboBox20().SelectedIndex = 0
                End If

                text = ApplicationRolePrinter.DoubleToString(ObjectDetailsPrinter.GetFontSize(fontItem, 567, 585), 805, 790)
                index = TraceLogger.FindComboIndex(GetComboBox18(), text, 789, 805)
                GetComboBox18().SelectedIndex = index

                ' The second caption and picker take the first pair's position, so whichever is
                ' shown sits in the same place.
                PrintPreviewBuilder3.SetLeft(GetSecondColorCaption(), ApplicationRolePrinter.GetControlMetric(GetFirstColorCaption(), 1023, 951), 8, 108)
                SQLServerPrint.ColorEventArgs.SetControlTop(GetSecondColorCaption(), ApplicationRolePrinter.GetControlMetric(GetFirstColorCaption(), 601, 528), 491, 409)
                PrintPreviewBuilder3.SetLeft(GetSecondColorPicker(), ApplicationRolePrinter.GetControlMetric(GetFirstColorPicker(), 38, 110), 925, 1017)
                SQLServerPrint.ColorEventArgs.SetControlTop(GetSecondColorPicker(), ApplicationRolePrinter.GetControlMetric(GetFirstColorPicker(), 452, 397), 239, 157)
                ObjectPrintPreview.SetControlCapture(Label17, GetColorPicker15().Visible, 126, 85)

                GetColorPicker15().Color = PrintGlobals.ParseColor(PrintPreviewCache.GetForeground(fontItem, 118, 53))

                ' Font names are matched ignoring case. Roboto_Light shows only the first picker
                ' with the highlight colour, and Roboto_Black only the second with the alternate
                ' colour. Every other font hides both.
                If (String.Equals(fontName, S1PrintPreviewControl.enFonts.Roboto_Light.ToString(), StringComparison.CurrentCultureIgnoreCase)) Then
                    ObjectPrintPreview.SetControlCapture(GetFirstColorPicker(), True, 385, 426)
                    ObjectPrintPreview.SetControlCapture(GetSecondColorPicker(), False, 592, 635)
                    ObjectPrintPreview.SetControlCapture(GetFirstColorCaption(), True, 66, 105)
                    ObjectPrintPreview.SetControlCapture(GetSecondColorCaption(), False, 566, 541)
                    GetFirstColorPicker().Color = PrintGlobals.ParseColor(PrintGlobals.UserOptions.Margins.HighlightColor)
                ElseIf (String.Equals(fontName, S1PrintPreviewControl.enFonts.Roboto_Black.ToString(), StringComparison.CurrentCultureIgnoreCase)) Then
                    ObjectPrintPreview.SetControlCapture(GetFirstColorPicker(), False, 456, 483)
                    ObjectPrintPreview.SetControlCapture(GetSecondColorPicker(), True, 637, 598)
                    ObjectPrintPreview.SetControlCapture(GetFirstColorCaption(), False, 969, 994)
                    ObjectPrintPreview.SetControlCapture(GetSecondColorCaption(), True, 393, 418)
                    GetSecondColorPicker().Color = PrintGlobals.ParseColor(PrintGlobals.UserOptions.Margins.AlternateColor)
                Else
                    ObjectPrintPreview.SetControlCapture(GetFirstColorPicker(), False, 252, 215)
                    ObjectPrintPreview.SetControlCapture(GetSecondColorPicker(), False, 998, 973)
                    ObjectPrintPreview.SetControlCapture(GetFirstColorCaption(), False, 1003, 960)
                    ObjectPrintPreview.SetControlCapture(GetSecondColorCaption(), False, 131, 168)
                End If

                ' Buttons 0, 1 and 2 stand for bold, italic and underline.
                GetToolBar09().Buttons(0).Pushed = ViewPrinter.IsFontBold(fontItem, 604, 616)
                GetToolBar09().Buttons(1).Pushed = RolePrintPreview.IsItalic(fontItem, 68, 93)
                GetToolBar09().Buttons(2).Pushed = fontItem.Underline

                GetColorPicker15().Enabled = True
                GetComboBox18().Enabled = True
                GetComboBox20().Enabled = True
                GetToolBar09().Buttons(0).Enabled = True
                GetToolBar09().Buttons(1).Enabled = True
                GetToolBar09().Buttons(2).Enabled = True

                If (fontName.Equals(S1PrintPreviewControl.enFonts.Custom.ToString(), StringComparison.CurrentCultureIgnoreCase)) Then
                    GetColorPicker15().Enabled = True
                    GetComboBox20().Enabled = True
                    GetComboBox18().Enabled = True
                    GetToolBar09().Buttons(0).Enabled = True
                    GetToolBar09().Buttons(1).Enabled = True
                    GetToolBar09().Buttons(2).Enabled = True
                End If

                ' The label is shown only together with its colour picker.
                Label17.Visible = GetColorPicker15().Visible
                _controls.IsPreviewMode = False

                BuildReportPreview(False)
            End If

        Catch ex As Exception
            ' S names the step for the error log.
            PrintGlobals.LogError(ex, S)
            If (started) Then
                _controls.IsPreviewMode = False
            End If

        End Try
    End Sub

End Class
