' Event handlers for a print preview settings dialog. Most handlers copy control values into
' PrintGlobals.UserOptions, but only while PrintGlobals.IsLoadingSettings is False; OnFormLoad
' sets that flag around LoadSettings so loading does not write values back. Changing the printer
' stores its name, reloads the paper sizes for it and rebuilds the preview. The shared
' _controls.IsPreviewMode flag decides whether colour changes rebuild the preview. OK and Cancel
' set DialogResult, and closing the form disposes the main print document.
Imports System.Drawing.Printing

Partial Friend NotInheritable Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the picked colour on the custom font item of every selected list entry, looking each
    ''' item up by the entry's second value. ColorTranslator.ToHtml turns an unnamed colour such as
    ''' FromArgb(255, 0, 0) into "#FF0000".
    ''' </summary>
    Private Sub ReportColorFonts(ByVal sender As Object, ByVal e As SQLServerPrint.ColorEventArgs)
        Dim procName As String = LanguageRegistry.DecodeString(757235930, 3)
        Dim fontItem As S1PrintPreviewControl.clsFontItem

        Try
            If Not PrintGlobals.IsLoadingSettings Then
                ' With nothing selected the loop does no work, and only the preview rebuild below
                ' can happen.
                For Each entry As ListEntry In ListBox16.SelectedItems
                    fontItem = PrintGlobals.UserOptions.Fonts.CustomFontItems.Item(entry.GetSecondValue())
                    fontItem.Foreground = ColorTranslator.ToHtml(e.color)
                Next

                ' The preview is redrawn here only while IsPreviewMode is False; MarkChanged
                ' sets it and OnFormLoad clears it.
                If Not _controls.IsPreviewMode Then
                    BuildReportPreview(False)
                End If
            End If

        Catch ex As Exception
            ' Errors are logged under procName and not rethrown, so the dialog stays open. An
            ' exception from one lookup also skips the remaining selected entries.
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    Private Sub OnPrinterChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not PrintGlobals.IsLoadingSettings Then
            PrintGlobals.UserOptions.Printer.PrinterName = CStr(ProfileCombo.SelectedItem)

            ' LoadPrinterList runs before BuildReportPreview, so the paper-size list already
            ' matches the new printer when the preview is rebuilt.
            LoadPrinterList()
            BuildReportPreview(False)
        End If
    End Sub

    Private Sub OnCancelClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Setting DialogResult on a modal form closes it, and ShowDialog returns Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub BrowseSourceFile(ByVal sender As Object, ByVal e As EventArgs)
        ' The form-level FileDialog is reused, so its settings carry over between calls; only the
        ' local reference is cleared at the end.
        Dim dialog As OpenFileDialog = FileDialog

        dialog.ReadOnlyChecked = True
        dialog.Filter = ViewPrinter.ResolveText(1555214456, 5)
        dialog.Title = ViewPrinter.ResolveText(1555214782, 8)
        ' FilterIndex is 1-based, so 2 selects the second description/pattern pair in Filter.
        dialog.FilterIndex = 2
        dialog.RestoreDirectory = True
        dialog.Title = LanguageRegistry.DecodeString(757235933, 4)

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' If the user cancels, both the stored header file name and TextBox34 are left
            ' unchanged.
            PrintGlobals.UserOptions.Header.FileName = dialog.FileName

            TextBox34.Text = dialog.FileName
        End If

        dialog = Nothing
    End Sub

    Private Sub OnOkClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim procName As String = LanguageRegistry.DecodeString(757235933, 4)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208997, 8), EncodedStrings.LookupString(1149212885, 4), LanguageRegistry.DecodeString(757235928, 1))

            ' Setting DialogResult to OK closes the modal form, and the mouse capture is released
            ' as well.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Capture = False

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    Private Sub BrowseTargetFile(ByVal sender As Object, ByVal e As EventArgs)
        Dim dialog As OpenFileDialog = FileDialog

        dialog.ReadOnlyChecked = True
        dialog.Filter = EncodedStrings.LookupString(1149212843, 8)
        dialog.FilterIndex = 2
        dialog.Title = LanguageRegistry.DecodeString(757239713, 5)
        dialog.Title = LanguageRegistry.DecodeString(757235921, 8)
        dialog.RestoreDirectory = True

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The chosen path is stored in Footer.Text and shown in TextBox41; cancelling changes
            ' neither.
            PrintGlobals.UserOptions.Footer.Text = dialog.FileName

            TextBox41.Text = dialog.FileName
        End If

        dialog = Nothing
    End Sub

    ''' <summary>
    ''' Fills the printer combo from the installed printers, but only when it is empty, so later
    ''' calls do not add duplicates. It then lists the paper sizes of the selected printer. A new
    ''' PrintDocument starts on the default printer, so with no selection the paper sizes come from
    ''' that printer.
    ''' </summary>
    Private Sub LoadPrinterList()
        Dim procName As String = LanguageRegistry.DecodeString(757235930, 3)
        Dim document As PrintDocument
        Dim paperSizes As PrinterSettings.PaperSizeCollection
        Dim found As Boolean
        Dim defaultPrinter As String
        Dim count As Integer

        Try
            Dim previewDocument As S1PrintPreviewControl.S1MultiDocument

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209002, 7), LanguageRegistry.DecodeString(757239659, 6), LanguageRegistry.DecodeString(757235928, 1))

            previewDocument = PrintPreviewControl25.Document
            document = New PrintDocument()

            If ProfileCombo.Items.Count = 0 Then
                defaultPrinter = document.PrinterSettings.PrinterName
                found = False

                For Each printerName As String In PrinterSettings.InstalledPrinters
                    ProfileCombo.Items.Add(printerName)
                Next
            End If

            ' Paper sizes are reloaded only when the combo holds at least one printer.
            ' Clearing first keeps repeated loads from stacking entries.
            If ProfileCombo.Items.Count > 0 Then
                ThemeCombo.Items.Clear()
                If ProfileCombo.SelectedItem IsNot Nothing Then
                    ' Assigning PrinterName switches PrinterSettings to that printer, so
                    ' PaperSizes below reflects it.
                    document.PrinterSettings.PrinterName = CStr(ProfileCombo.SelectedItem)
                End If
                paperSizes = document.PrinterSettings.PaperSizes

                count = paperSizes.Count

                For Each paper As PaperSize In paperSizes
                    Try
                        ' Each entry pairs the paper's display name with its RawKind as a string;
                        ' a size with RawKind 9 is stored as "9".
                        ThemeCombo.Items.Add(New ListEntry(paper.PaperName, CStr(paper.RawKind)))
                    Catch ex As Exception
                        ' A failing size shows a message box, and the loop goes on with the next
                        ' size.
                        MsgBox(ex.ToString())
                    End Try
                Next
            End If

            previewDocument = Nothing

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler for three combos. The sender is identified by reference, and its value is
    ''' read through a late-bound CallByName property get. Any other sender is ignored.
    ''' </summary>
    Private Sub ApplyFormSettings(ByVal sender As Object, ByVal e As EventArgs)
        Dim settings As ReportSettings

        If Not PrintGlobals.IsLoadingSettings Then
            settings = PrintGlobals.UserOptions

            If sender Is FontCombo Then
                settings.Style.TextStyle.FontName = CStr(CallByName(sender, EncodedStrings.LookupString(1149208883, 5), CallType.Get))

            ElseIf sender Is ScaleCombo Then
                settings.Style.TextStyle.Scale = CStr(CallByName(sender, EncodedStrings.LookupString(1149208883, 5), CallType.Get))

            ElseIf sender Is SizeCombo Then
                settings.Style.TextStyle.Size = CStr(CallByName(sender, EncodedStrings.LookupString(1149208885, 3), CallType.Get))

            End If
        End If
    End Sub

    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' The main print document is disposed once the form has closed, so it must not be used for
        ' printing afterwards.
        _controls.PrintDocumentMain.Dispose()
    End Sub

    Private Sub MarkChanged(ByVal sender As Object, ByVal e As EventArgs)
        _controls.IsPreviewMode = True
    End Sub

    Private Sub AdjustTabHeight(ByVal sender As Object, ByVal e As EventArgs)
        MainTabs.ItemSize = New Size(0, 0)

        ' Every call adds 50 pixels, so a repeated event keeps growing the tab control.
        MainTabs.Height = MainTabs.Height + 50
    End Sub

    ''' <summary>
    ''' LoadSettings repopulates the controls, and their change handlers skip writing to
    ''' UserOptions while IsLoadingSettings is True, so the loaded values are not written straight
    ''' back. Clearing IsPreviewMode afterwards lets colour changes redraw the preview again.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        PrintGlobals.IsLoadingSettings = True

        LoadSettings()

        PrintGlobals.IsLoadingSettings = False

        _controls.IsPreviewMode = False

        ' The tree must hold at least one node here, or Nodes(0) throws.
        TreeView21.SelectedNode = TreeView21.Nodes(0)
    End Sub

    ''' <summary>
    ''' Same pattern as ApplyFormSettings, but for the table-style combos. Each value is read
    ''' late-bound from the sender, and other senders change nothing.
    ''' </summary>
    Private Sub ApplyPreviewSettings(ByVal sender As Object, ByVal e As EventArgs)
        Dim settings As ReportSettings

        If Not PrintGlobals.IsLoadingSettings Then
            settings = PrintGlobals.UserOptions

            If sender Is AlignCombo Then
                settings.Style.TableStyle.Alignment = CStr(CallByName(sender, EncodedStrings.LookupString(1149208885, 3), CallType.Get))

            ElseIf sender Is ColorCombo Then
                settings.Style.TableStyle.Color = CStr(CallByName(sender, EncodedStrings.LookupString(1149208881, 7), CallType.Get))

            ElseIf sender Is BorderCombo Then
                settings.Style.TableStyle.Size = CStr(CallByName(sender, EncodedStrings.LookupString(1149208886, 0), CallType.Get))

            End If
        End If
    End Sub

End Class
