Partial Friend NotInheritable Class PrintPreviewForm
    Inherits Form

    ''' <summary>
    ''' The check box shows the inverse of ColorMode (see LoadSettings), so it is stored inverted.
    ''' </summary>
    Private Sub CheckBox19Changed(ByVal sender As Object, ByVal e As EventArgs)
        If Not PrintGlobals.IsLoadingSettings Then
            PrintGlobals.UserOptions.Fonts.ColorMode = Not CheckBox19.Checked
            BuildReportPreview(False)
        End If
    End Sub

    Private Sub CheckBox33Changed(ByVal sender As Object, ByVal e As EventArgs)
        If Not PrintGlobals.IsLoadingSettings Then
            PrintGlobals.UserOptions.Header.PageBreakAfter = CheckBox33.Checked
        End If
    End Sub

    Private Sub CheckBox35Changed(ByVal sender As Object, ByVal e As EventArgs)
        If Not PrintGlobals.IsLoadingSettings Then
            PrintGlobals.UserOptions.Header.Enabled = CheckBox35.Checked
        End If
    End Sub

    Private Sub CheckBox40Changed(ByVal sender As Object, ByVal e As EventArgs)
        If Not PrintGlobals.IsLoadingSettings Then
            PrintGlobals.UserOptions.Footer.Enabled = CheckBox40.Checked
        End If
    End Sub

    ''' <summary>
    ''' The scale box is editable only while its check box is ticked, as LoadSettings sets it.
    ''' </summary>
    Private Sub CheckBox47Changed(ByVal sender As Object, ByVal e As EventArgs)
        NumericUpDown46.Enabled = CheckBox47.Checked
        If Not PrintGlobals.IsLoadingSettings Then
            PrintGlobals.UserOptions.Scale.Enabled = CheckBox47.Checked
        End If
    End Sub

    ''' <summary>
    ''' The chosen family goes to every selected font entry, like the colour in ReportColorFonts.
    ''' </summary>
    Private Sub ComboBox20Changed(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not PrintGlobals.IsLoadingSettings Then
                For Each entry As ListEntry In ListBox16.SelectedItems
                    PrintGlobals.UserOptions.Fonts.CustomFontItems.Item(entry.GetSecondValue()).Name = CStr(ComboBox20.SelectedItem)
                Next
                If Not _controls.IsPreviewMode Then
                    BuildReportPreview(False)
                End If
            End If
        Catch ex As Exception
            PrintGlobals.LogError(ex, "ComboBox20Changed")
        End Try
    End Sub

    Private Sub ComboBox18Changed(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not PrintGlobals.IsLoadingSettings Then
                For Each entry As ListEntry In ListBox16.SelectedItems
                    PrintGlobals.UserOptions.Fonts.CustomFontItems.Item(entry.GetSecondValue()).Size = CSng(CStr(ComboBox18.SelectedItem))
                Next
                If Not _controls.IsPreviewMode Then
                    BuildReportPreview(False)
                End If
            End If
        Catch ex As Exception
            PrintGlobals.LogError(ex, "ComboBox18Changed")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the chosen margin unit (the entry's key) and lets SaveLayoutSettings convert the
    ''' margin boxes to it.
    ''' </summary>
    Private Sub LanguageComboChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not PrintGlobals.IsLoadingSettings Then
                PrintGlobals.UserOptions.PageSetup.Margins.Unit = DirectCast(LanguageCombo.SelectedItem, ListEntry).GetSecondValue()
                SaveLayoutSettings()
                BuildReportPreview(False)
            End If
        Catch ex As Exception
            PrintGlobals.LogError(ex, "LanguageComboChanged")
        End Try
    End Sub

    ''' <summary>
    ''' The paper entries keep the RawKind as their key (see LoadPrinterList).
    ''' </summary>
    Private Sub ThemeComboChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not PrintGlobals.IsLoadingSettings Then
                PrintGlobals.UserOptions.PageSetup.PaperKind = CType(CInt(DirectCast(ThemeCombo.SelectedItem, ListEntry).GetSecondValue()), System.Drawing.Printing.PaperKind)
                BuildReportPreview(False)
            End If
        Catch ex As Exception
            PrintGlobals.LogError(ex, "ThemeComboChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Shows one divider's line colour and width in the line picker and the width list.
    ''' </summary>
    Private Sub ShowDivider(ByVal divider As PrintGlobals.enDividers)
        With PrintGlobals.UserOptions._dividers(divider).Line
            ColorPicker27.Color = .Color
            ComboBox30.SelectedIndex = ComboBox30.FindStringExact(CStr(.Width))
        End With
    End Sub
End Class
