' Fills and syncs the options controls of the print preview form: it loads a keyed list of entries
' into a checkable list, clamps the four page margins to the ranges of their spin boxes, copies
' checkbox, colour and line-width changes into PrintGlobals.UserOptions, and saves the options to
' a file. Two flags keep the UI and the options from echoing into each other. _controls.IsLoaded
' is set while the list is filled, so HandleItemChecked ignores the checks it causes.
' PrintGlobals.IsLoadingSettings is set while HandleApplyClick reloads the controls, so most
' change handlers skip writing back. Most value handlers end with BuildReportPreview(False) so the
' preview follows each edit.
Partial Friend NotInheritable Class PrintPreviewForm
    Inherits Form

    ''' <summary>
    ''' Each value in list.Items is cast to EncodedStrings. The ListViewItem's Tag keeps that entry,
    ''' so later check changes write straight back into the entry the caller's list holds.
    ''' </summary>
    Private Sub PopulateListView(ByVal list As PrintGlobals.SortedListHolder)
        Dim item As ListViewItem
        Dim entry As EncodedStrings
        Dim entryText As String
        Dim procName As String = LanguageRegistry.DecodeString(757235931, 2)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209003, 6), LanguageRegistry.DecodeString(757240277, 8), LanguageRegistry.DecodeString(757235932, 5))
            ' Without this flag, setting item.Checked below would raise ItemChecked, and
            ' HandleItemChecked would rewrite SecondaryText on entries while they are still
            ' loading.
            Me._controls.IsLoaded = True
            GetItemList().Items.Clear()

            For Each keyName As String In list.Items.Keys
                entry = CType(list.Items.Item(keyName), EncodedStrings)
                entryText = entry.PrimaryText

                ' An entry whose PrimaryText equals either of these two values gets no row, so the
                ' user can't toggle it.
                If Not (entryText = ObjectPrintPreview.DecodeResourceString(676699787, 4) OrElse entryText = EncodedStrings.LookupString(1149209399, 1)) Then
                    item = GetItemList().Items.Add(PrintGlobals.MessageCatalog.GetFormText(PrintGlobals.enFORM_IDS.FORM_OPTIONS, ViewPrinter.ResolveText(1555214667, 0), entry.PrimaryText, False))
                    item.Tag = entry
                    ' An item starts unchecked only when SecondaryText equals the same value
                    ' HandleItemChecked writes on uncheck, so a saved state comes back the same on
                    ' the next load.
                    item.Checked = entry.SecondaryText <> ViewPrinter.ResolveText(1555217567, 6)
                End If
            Next

            ' The single column fills the list less 30 pixels, so a list 300 wide gets a 270-wide
            ' column.
            GetItemList().Columns(0).Width = GetItemList().Width - 30

            Me._controls.IsLoaded = False

        Catch ex As Exception

            PrintGlobals.LogError(ex, procName)

        End Try
    End Sub

    ''' <summary>
    ''' Writes the new check state into the EncodedStrings entry held in the item's Tag. Events
    ''' raised while PopulateListView fills the list are ignored.
    ''' </summary>
    Private Sub HandleItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs)

        Dim item As ListViewItem = e.Item

        If Not _controls.IsLoaded Then

            If item IsNot Nothing Then

                Dim entry As EncodedStrings = CType(item.Tag, EncodedStrings)

                If item.Checked Then
                    entry.SecondaryText = ObjectPrintPreview.DecodeResourceString(676699826, 4)
                Else
                    entry.SecondaryText = ViewPrinter.ResolveText(1555217567, 6)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Each margin is paired with one spin box: Top with GetPortUpDown, Bottom with GetRetryUpDown,
    ''' Left with GetIntervalUpDown, Right with GetDelayUpDown. A margin outside its box's
    ''' Minimum..Maximum is reset and the new value is logged with its unit. For example, a Top of
    ''' 50 against a maximum of 10 becomes 2 when Unit matches the compared value, otherwise 0.5.
    ''' Margins already in range are left alone.
    ''' </summary>
    Private Sub UpdateColorSettings()

        If PrintGlobals.UserOptions.PageSetup.Margins.Top < GetPortUpDown().Minimum Or PrintGlobals.UserOptions.PageSetup.Margins.Top > GetPortUpDown().Maximum Then
            PrintGlobals.UserOptions.PageSetup.Margins.Top = CDec(IIf(PrintGlobals.UserOptions.PageSetup.Margins.Unit = EncodedStrings.LookupString(1149209416, 0), 2, 0.5))
            PrintGlobals.Logger.WriteLog(EncodedStrings.LookupString(1149213181, 8) & CStr(PrintGlobals.UserOptions.PageSetup.Margins.Top) & PrintGlobals.UserOptions.PageSetup.Margins.Unit)
        End If

        If PrintGlobals.UserOptions.PageSetup.Margins.Bottom < GetRetryUpDown().Minimum Or PrintGlobals.UserOptions.PageSetup.Margins.Bottom > GetRetryUpDown().Maximum Then
            PrintGlobals.UserOptions.PageSetup.Margins.Bottom = CDec(IIf(PrintGlobals.UserOptions.PageSetup.Margins.Unit = EncodedStrings.LookupString(1149209418, 2), 2, 0.5))
            PrintGlobals.Logger.WriteLog(ObjectPrintPreview.DecodeResourceString(676696841, 0) & CStr(PrintGlobals.UserOptions.PageSetup.Margins.Bottom) & PrintGlobals.UserOptions.PageSetup.Margins.Unit)
        End If

        If PrintGlobals.UserOptions.PageSetup.Margins.Left < GetIntervalUpDown().Minimum Or PrintGlobals.UserOptions.PageSetup.Margins.Left > GetIntervalUpDown().Maximum Then
            PrintGlobals.UserOptions.PageSetup.Margins.Left = CDec(IIf(PrintGlobals.UserOptions.PageSetup.Margins.Unit = EncodedStrings.LookupString(1149209420, 4), 2, 0.5))
            PrintGlobals.Logger.WriteLog(EncodedStrings.LookupString(1149213142, 4) & CStr(PrintGlobals.UserOptions.PageSetup.Margins.Left) & PrintGlobals.UserOptions.PageSetup.Margins.Unit)
        End If

        If PrintGlobals.UserOptions.PageSetup.Margins.Right < GetDelayUpDown().Minimum Or PrintGlobals.UserOptions.PageSetup.Margins.Right > GetDelayUpDown().Maximum Then
            PrintGlobals.UserOptions.PageSetup.Margins.Right = CDec(IIf(PrintGlobals.UserOptions.PageSetup.Margins.Unit = EncodedStrings.LookupString(1149209423, 7), 2, 0.5))
            PrintGlobals.Logger.WriteLog(ObjectPrintPreview.DecodeResourceString(676696276, 7) & CStr(PrintGlobals.UserOptions.PageSetup.Margins.Right) & PrintGlobals.UserOptions.PageSetup.Margins.Unit)
        End If

    End Sub

    ''' <summary>
    ''' The clicked node is handed to ApplyNodeOptions.
    ''' </summary>
    Private Sub HandleTreeNodeClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        Dim node As TreeNode
        node = e.Node
        ApplyNodeOptions(node)
    End Sub

    Private Sub SyncFirstColor(ByVal sender As Object, ByVal e As EventArgs)
        ' IsLoadingSettings is set while HandleApplyClick reloads the settings, so control changes
        ' made by that reload are not copied back into the options.
        If Not PrintGlobals.IsLoadingSettings Then
            PrintGlobals.UserOptions.Margins.ShowGrid = CheckBox48.Checked
        End If
    End Sub

    ''' <summary>
    ''' Same guard as SyncFirstColor. Neither of these checkbox handlers rebuilds the preview.
    ''' </summary>
    Private Sub SyncSecondColor(ByVal sender As Object, ByVal e As EventArgs)
        If Not PrintGlobals.IsLoadingSettings Then
            PrintGlobals.UserOptions.Margins.ShowBorder = CheckBox45.Checked
        End If
    End Sub

    ''' <summary>
    ''' The colour is read from ColorPicker57 rather than from e.color. It is stored in
    ''' AlternateColor as an HTML string, so RGB 18,52,86 is saved as "#123456".
    ''' </summary>
    Private Sub HandleForeColorChanged(ByVal sender As Object, ByVal e As SQLServerPrint.ColorEventArgs)

        Dim procName As String = LanguageRegistry.DecodeString(757235932, 5)

        Try

            If Not PrintGlobals.IsLoadingSettings Then

                PrintGlobals.UserOptions.Margins.AlternateColor = ColorTranslator.ToHtml(ColorPicker57.Color)

                BuildReportPreview(False)

            End If

        Catch ex As Exception

            PrintGlobals.LogError(ex, procName)

        End Try
    End Sub

    ''' <summary>
    ''' This handler has no IsLoadingSettings check, so it writes HighlightColor and rebuilds the
    ''' preview whenever the event fires, including during a settings reload.
    ''' </summary>
    Private Sub HandleHighlightChanged(ByVal sender As Object, ByVal e As SQLServerPrint.ColorEventArgs)
        Dim procName As String = LanguageRegistry.DecodeString(757235933, 4)
        Try

            PrintGlobals.UserOptions.Margins.HighlightColor = ColorTranslator.ToHtml(e.color)
            BuildReportPreview(False)

        Catch ex As Exception

            PrintGlobals.LogError(ex, procName)

        End Try
    End Sub

    ''' <summary>
    ''' Stores e.color as an HTML string in TextColor and redraws the preview. Like
    ''' HandleHighlightChanged, it has no loading guard.
    ''' </summary>
    Private Sub HandleTextColorChanged(ByVal sender As Object, ByVal e As SQLServerPrint.ColorEventArgs)
        Dim procName As String = LanguageRegistry.DecodeString(757235932, 5)
        Try

            PrintGlobals.UserOptions.Margins.TextColor = ColorTranslator.ToHtml(e.color)
            BuildReportPreview(False)

        Catch ex As Exception

            PrintGlobals.LogError(ex, procName)

        End Try
    End Sub

    Private Sub HandleBorderColorChanged(ByVal sender As Object, ByVal e As SQLServerPrint.ColorEventArgs)

        Dim procName As String = LanguageRegistry.DecodeString(757235930, 3)

        Try

            If Not PrintGlobals.IsLoadingSettings Then

                ' Unlike the other colours, the border colour is stored as a Color, and only
                ' for _dividers(1).
                PrintGlobals.UserOptions._dividers(1).Line.Color = e.color
                BuildReportPreview(False)

            End If

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    Private Sub UpdateBorderWidth(ByVal sender As Object, ByVal e As EventArgs)
        Dim procName As String = LanguageRegistry.DecodeString(757235933, 4)
        Try

            If Not PrintGlobals.IsLoadingSettings Then

                ' The selected text is parsed as Double and then rounded to Long with banker's
                ' rounding: "2.5" becomes 2 and "3.5" becomes 4. With no selection, CStr gives an
                ' empty string and CDbl throws. The catch below logs that, and the width stays
                ' unchanged.
                PrintGlobals.UserOptions._dividers(1).Line.Width = CLng(CDbl(CStr(GetComboBox30().SelectedItem)))
                BuildReportPreview(False)

            End If

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the form's SaveFileDialog06 and writes the current user options to the chosen path.
    ''' </summary>
    Private Sub SaveFileAs()
        Dim dialog As SaveFileDialog = Nothing
        Dim procName As String = LanguageRegistry.DecodeString(757235928, 1)
        Dim fileName As String = LanguageRegistry.DecodeString(757235934, 7)
        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209001, 4), ObjectPrintPreview.DecodeResourceString(676699948, 4), LanguageRegistry.DecodeString(757235921, 8))
            dialog = Me.SaveFileDialog06
            dialog.Filter = PrintPreviewBuilder2.DecodeString(1710163610, 7)
            ' The dialog opens with the second entry of its filter list preselected.
            dialog.FilterIndex = 2
            dialog.Filter = EncodedStrings.LookupString(1149208034, 0)
            dialog.CheckPathExists = True
            dialog.Title = ObjectPrintPreview.DecodeString(273802237, 5)

            ' Only OK saves. A cancel leaves the options and any file untouched.
            If dialog.ShowDialog() = DialogResult.OK Then
                fileName = dialog.FileName
                PrintGlobals.UserOptions.SaveToFile(fileName)
            End If

            ' Only the local reference is dropped. SaveFileDialog06 stays with the form and is
            ' reused on the next call.
            dialog = Nothing

        Catch ex As Exception

            PrintGlobals.LogError(ex, procName)

        End Try
    End Sub

    ''' <summary>
    ''' Nothing happens unless PrintOptionsForm closes with OK.
    ''' </summary>
    Private Sub HandleApplyClick()

        If My.Forms.PrintOptionsForm.ShowDialog() = DialogResult.OK Then

            ' The tabs and the print settings are refreshed before LoadSettings, so the controls
            ' are filled from the updated options.
            LoadOptionsTabs()
            PrintGlobals.UserOptions.ConfigurePrintSettings(LanguageRegistry.DecodeString(757235935, 6))
            ' The flag keeps the guarded handlers from writing control values back into
            ' UserOptions, or rebuilding the preview, while LoadSettings sets each control.
            PrintGlobals.IsLoadingSettings = True

            ' Capture is released during the reload and turned back on after the single preview
            ' rebuild.
            GetPrintPreviewControl25().Capture = False
            LoadSettings()

            PrintGlobals.IsLoadingSettings = False
            BuildReportPreview(False)
            GetPrintPreviewControl25().Capture = True

            ' Lets pending window messages run so the rebuilt preview paints before control
            ' returns.
            PrintGlobals.DoEvents()

        End If

    End Sub

    Private Sub OnApplyClicked(ByVal sender As Object, ByVal e As EventArgs)
        HandleApplyClick()
    End Sub

    Private Sub OnSaveClicked(ByVal sender As Object, ByVal e As EventArgs)
        SaveFileAs()
    End Sub

    ''' <summary>
    ''' Holds a value and a label. ToString returns the value, so a list control shows it, while
    ''' GetSecondValue returns the label.
    ''' </summary>
    Private NotInheritable Class ListEntry

        Private details As ServerPrintReport.LabelValuePair

        Public Sub New(ByVal valueText As String, ByVal labelText As String)
            ' The first constructor argument goes to Value and the second to Label, so callers
            ' must pass the value first.
            details.Value = valueText
            details.Label = labelText
        End Sub

        Public Overrides Function ToString() As String
            Return details.Value
        End Function

        Friend Function GetSecondValue() As String
            Return details.Label
        End Function

    End Class
End Class
