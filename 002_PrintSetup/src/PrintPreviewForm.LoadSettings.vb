' Fills the print setup form's controls from PrintGlobals.UserOptions and responds to toolbar and
' tree clicks. LoadSettings raises PrintGlobals.IsLoadingSettings for its whole run, and
' HandleToolBarButtonClick checks that flag, so toolbar clicks raised while controls are being
' filled make no changes. The toolbar handler writes bold, italic or underline onto the font items
' for each selected list entry, then rebuilds the preview. The tree handler moves the selection
' down to a leaf node, or onto the stored root node when the leaf shares that node's parent.
Partial Friend NotInheritable Class PrintPreviewForm
    Inherits Form

    Private Sub LoadSettings()
        Try
            ' Set first and cleared in Finally, so the flag drops back to False even when a step
            ' below throws.
            PrintGlobals.IsLoadingSettings = True
            Me.Cursor = Cursors.WaitCursor
            ' Each range is set before its value because NumericUpDown.Value throws when given a
            ' number outside Minimum..Maximum; 1 and 0.01 both fall inside the ranges set here.
            With GetNumericUpDown46()
                .Minimum = 1
                .Maximum = 100
                .Value = 1
            End With
            With GetPortUpDown()
                .Minimum = 0
                .Maximum = 20
                .Value = 0.01D
            End With
            With GetRetryUpDown()
                .Minimum = 0
                .Maximum = 20
                .Value = 0.01D
            End With
            With GetIntervalUpDown()
                .Minimum = 0
                .Maximum = 20
                .Value = 0.01D
            End With
            With GetDelayUpDown()
                .Minimum = 0
                .Maximum = 20
                .Value = 0.01D
            End With
            With PrintGlobals.UserOptions
                SelectListItemByName(.PageSetup.Margins.Unit)
                ' A stored margin outside 0..20 is written back to UserOptions as the minimum
                ' before it is shown, so a left margin of 25 becomes 0 in both the options and the
                ' control. The three checks that follow work the same way for top, right and
                ' bottom.
                If PrintGlobals.UserOptions.PageSetup.Margins.Left < GetPortUpDown().Minimum Or PrintGlobals.UserOptions.PageSetup.Margins.Left > GetPortUpDown().Maximum Then
                    PrintGlobals.UserOptions.PageSetup.Margins.Left = GetPortUpDown().Minimum
                    GetPortUpDown().Value = PrintGlobals.UserOptions.PageSetup.Margins.Left
                Else
                    GetPortUpDown().Value = PrintGlobals.UserOptions.PageSetup.Margins.Left
                End If
                If PrintGlobals.UserOptions.PageSetup.Margins.Top < GetRetryUpDown().Minimum Or PrintGlobals.UserOptions.PageSetup.Margins.Top > GetRetryUpDown().Maximum Then
                    PrintGlobals.UserOptions.PageSetup.Margins.Top = GetRetryUpDown().Minimum
                    GetRetryUpDown().Value = PrintGlobals.UserOptions.PageSetup.Margins.Top
                Else
                    GetRetryUpDown().Value = PrintGlobals.UserOptions.PageSetup.Margins.Top
                End If
                If PrintGlobals.UserOptions.PageSetup.Margins.Right < GetIntervalUpDown().Minimum Or PrintGlobals.UserOptions.PageSetup.Margins.Right > GetIntervalUpDown().Maximum Then
                    PrintGlobals.UserOptions.PageSetup.Margins.Right = GetIntervalUpDown().Minimum
                    GetIntervalUpDown().Value = PrintGlobals.UserOptions.PageSetup.Margins.Right
                Else
                    GetIntervalUpDown().Value = PrintGlobals.UserOptions.PageSetup.Margins.Right
                End If
                If PrintGlobals.UserOptions.PageSetup.Margins.Bottom < GetDelayUpDown().Minimum Or PrintGlobals.UserOptions.PageSetup.Margins.Bottom > GetDelayUpDown().Maximum Then
                    PrintGlobals.UserOptions.PageSetup.Margins.Bottom = GetDelayUpDown().Minimum
                    GetDelayUpDown().Value = PrintGlobals.UserOptions.PageSetup.Margins.Bottom
                Else
                    GetDelayUpDown().Value = PrintGlobals.UserOptions.PageSetup.Margins.Bottom
                End If
                ' Only landscape picks the second radio button; any other stored orientation picks
                ' the first.
                If .PageSetup.Orientation = PrintGlobals.PageOrientationSettings.orLandscape Then
                    GetSecondRadio().Checked = True
                Else
                    GetFirstRadio().Checked = True
                End If
                ' Runs before the stored printer name and paper kind are applied below.
                LoadPrinterList()
                PrintDocumentText(SQLServerPrint.clsMessages.ResolveString(PrintGlobals.UserOptions.Printer.PrinterName, 916, 934))
                SelectPaperKind(PrintGlobals.UserOptions.PageSetup.PaperKind)
                With PrintGlobals.UserOptions.Style.TableStyle
                    AlignCombo.Text = .Alignment
                    ColorCombo.Text = .Color
                    BorderCombo.Text = .Size
                End With
                With PrintGlobals.UserOptions.Style.TextStyle
                    FontCombo.Text = .FontName
                    ScaleCombo.Text = .Scale
                    SizeCombo.Text = .Size
                End With
                ShowDivider(PrintGlobals.enDividers.OBJECTS)
                ' The scale box is enabled only when this check box is ticked, a rule repeated
                ' after the value is set.
                CheckBox47.Checked = .Scale.Enabled
                ' Adds 0.0001 to a stored scale below the maximum, capped at the maximum, so a
                ' scale of 75 gives 75.0001 and a scale of 100 stays 100. A stored
                ' scale outside 1..100 raises an exception, which Catch logs, so the controls
                ' set after this line keep their current values.
                Dim scaleValue As Decimal = Decimal.Parse(CStr(.Scale.Value))
                If scaleValue < GetNumericUpDown46().Maximum Then scaleValue = Math.Min(CDec(scaleValue + 0.0001), GetNumericUpDown46().Maximum)
                GetNumericUpDown46().Value = scaleValue
                GetNumericUpDown46().Enabled = CheckBox47.Checked
                CheckBox48.Checked = .Margins.ShowGrid
                CheckBox45.Checked = .Margins.ShowBorder
                ' Applies the first list entry's font choice only when the list has entries, so an
                ' empty list is skipped rather than indexed.
                If GetListBox16().Items.Count > 0 Then
                    Dim item As ListEntry = CType(GetListBox16().Items(0), ListEntry)
                    ApplyFontChoice(item.GetSecondValue(), True)
                End If
                CheckBox19.Checked = Not PrintGlobals.UserOptions.Fonts.ColorMode
                ' Assumes the tree has at least one node. On an empty tree Nodes(0) throws, Catch
                ' logs it, and the header, footer and colour fields are left as they were.
                ApplyNodeOptions(GetTreeView21().Nodes(0))
                GetTreeView21().SelectedNode = GetTreeView21().Nodes(0)
                CheckBox35.Checked = PrintGlobals.UserOptions.Header.Enabled
                CheckBox40.Checked = PrintGlobals.UserOptions.Footer.Enabled
                TextBox41.Text = PrintGlobals.UserOptions.Footer.Text
                TextBox34.Text = PrintGlobals.UserOptions.Header.FileName
            End With
            ' These colours are set after the With block, so any exception raised earlier skips
            ' them as well.
            ColorPicker58.Color = PrintGlobals.ParseColor(PrintGlobals.UserOptions.Margins.TextColor)
            ColorPicker55.Color = PrintGlobals.ParseColor(PrintGlobals.UserOptions.Margins.HighlightColor)
            ColorPicker27.Color = PrintGlobals.ParseColor(PrintGlobals.UserOptions.Margins.BorderColor)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            PrintGlobals.LogError(ex, LanguageRegistry.DecodeString(757235934, 7))
            Me.Cursor = Cursors.Default
        Finally
            PrintGlobals.IsLoadingSettings = False
        End Try
    End Sub

    Private Sub HandleToolBarButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs)
        Dim fontItem As S1PrintPreviewControl.clsFontItem
        Try
            ' While LoadSettings is filling the controls, clicks are ignored, so setting up the
            ' form does not rewrite fonts or rebuild the preview.
            If Not PrintGlobals.IsLoadingSettings Then
                ' Every selected entry gets the same change. Each entry's second value picks its
                ' font item out of the custom font list.
                For Each item As ListEntry In GetListBox16().SelectedItems
                    fontItem = TraceLogger.GetFontItem(RolePrintPreview.GetCustomFontItems(PrintGlobals.UserOptions.Fonts, 172, 250), item.GetSecondValue(), 964, 1006)
                    ' The button's Tag is compared with three looked-up strings to choose bold,
                    ' italic or underline. Each one is set to the button's Pushed state, so a
                    ' toggle button turns the style on or off to match. A tag matching none of
                    ' them changes nothing.
                    If e.Button.Tag = ObjectPrintPreview.DecodeResourceString(676699959, 5) Then
                        ObjectAccessors.SetFontBold(fontItem, e.Button.Pushed, 1007, 907)
                    ElseIf e.Button.Tag = ViewPrinter.ResolveText(1555218124, 8) Then
                        SQLServerPrint.ColorEventArgs.SetItalic(fontItem, e.Button.Pushed, 706, 658)
                    ElseIf e.Button.Tag = EncodedStrings.LookupString(1149209373, 0) Then
                        fontItem.Underline = e.Button.Pushed
                    End If
                Next
                ' Rebuilt once after all selected entries are updated, not once per entry.
                BuildReportPreview(False)
            End If
        Catch ex As Exception
            PrintGlobals.LogError(ex, LanguageRegistry.DecodeString(757235931, 2))
        End Try
    End Sub

    Private Sub HandleTreeNodeSelected(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        Dim node As TreeNode = e.Node
        ' Walks down through FirstNode until it reaches a node with no descendants.
        ' GetNodeCount(True) counts the whole subtree, so zero means a leaf. The loop always ends,
        ' because a node with a nonzero count has a first child.
        Do While True
            If node.GetNodeCount(True) = 0 Then
                If _controls.TreeNodeRoot Is Nothing Then
                    GetTreeView21().SelectedNode = node
                ElseIf node.Parent Is _controls.TreeNodeRoot.Parent Then
                    GetTreeView21().SelectedNode = _controls.TreeNodeRoot
                Else
                    GetTreeView21().SelectedNode = node
                End If
                Exit Do
            Else
                node = node.FirstNode
            End If
        Loop
    End Sub

End Class
