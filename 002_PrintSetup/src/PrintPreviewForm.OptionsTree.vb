' Handles the options panel of a print preview form: picking a tree node switches the main tab
' control to the matching page and, for font and schema-object nodes, passes that node's data on
' to ApplyFontChoice or PopulateListView. The combo, list and radio handlers first check
' PrintGlobals.IsLoadingSettings, so they do nothing while settings are being loaded into the
' controls. The orientation handler writes into the shared PrintGlobals.UserOptions and then calls
' BuildReportPreview(False) to redraw the preview. A list of line samples is owner-drawn, with
' each item drawn as a horizontal line whose pen width is that item's value.
Partial Friend Class PrintPreviewForm
	Inherits System.Windows.Forms.Form

	Private Sub PrintDocumentText(ByVal text As String)
		My.MyComputer.SetControlText(ProfileCombo, text, 475, 396)
	End Sub

	''' <summary>
	''' Matches the paper kind against each combo item's second value, converted to an integer. If
	''' nothing matches, the first item is selected instead, and nothing is selected when the combo
	''' is empty.
	''' </summary>
	Private Sub SelectPaperKind(ByVal kind As System.Drawing.Printing.PaperKind)
		Dim index As Integer
		Dim entry As ListEntry
		Dim found As Boolean

		For index = 0 To UserPrintReport.GetComboItems(GetThemeCombo(), 651, 758).Count - 1
			entry = DirectCast(UserPrintReport.GetComboItems(GetThemeCombo(), 766, 643)(index), ListEntry)
			found = RolePrinter.ToIntegerOrLength(entry.GetSecondValue(), 207, 233) = CInt(kind)
			If found Then Exit For
		Next index

		' When the loop finds no match it runs to the end, so index equals Count. For example,
		' with 3 items and no match, index is 3, which equals Count, so it falls back to 0.
		found = index = UserPrintReport.GetComboItems(GetThemeCombo(), 293, 344).Count
		If found Then index = 0
		' The flag is reused for a non-empty check, because setting SelectedIndex to 0 on an empty
		' combo would throw ArgumentOutOfRangeException.
		found = UserPrintReport.GetComboItems(GetThemeCombo(), 636, 513).Count > 0

		If found Then
			GetThemeCombo().SelectedIndex = index
		End If
	End Sub

	Private Sub DrawListItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
		' An item index of -1 means there is no item to draw, so the handler draws nothing.
		If LanguageRegistry.GetItemIndex(e, 9, 13) = -1 Then Return
		Dim bounds As System.Drawing.Rectangle = ImageResources.GetItemBounds(e, 117, 26)
		Dim rect As System.Drawing.Rectangle = bounds
		Dim lineWidth As Integer = ObjectPrintPreview.ToInt(UserPrintReport.GetComboItems(GetComboBox30(), 488, 405)(LanguageRegistry.GetItemIndex(e, 674, 678)), 533, 545)
		Dim selectionPen As New System.Drawing.Pen(EncodedStrings.GetSystemColor(536, 513))
		Dim linePen As New System.Drawing.Pen(ColorPicker27.Color, lineWidth)
		Dim x1 As Integer = ObjectDetailsPrinter.GetRectangleX(bounds, 619, 537) + 5
		Dim x2 As Integer = ObjectDetailsPrinter.GetRectangleX(bounds, 741, 663) + PrintPreviewPane.GetRectangleExtent(bounds, 415, 443) - 5
		Dim y1 As Integer = CInt(PrintPreviewPane.RoundValue(PrintPreviewBuilder.GetRectangleY(bounds, 663, 726) + RolePrinter.GetHeight(bounds, 116, 110) / 2, 785, 875))
		Dim y2 As Integer = y1

		ObjectPrintPreview.InflateRect(rect, -2, -2, 273, 341)
		' Selected items get a border drawn with a system-colour pen. Other items get a white
		' rectangle in the same place, which covers any border left from an earlier selection.
		If LicenseValidator.GetDrawItemState(e, 865, 828) = System.Windows.Forms.DrawItemState.Selected Then
			ReportWriter.DrawBorder(TablePrintReport.GetGraphics(e, 604, 539), selectionPen, rect, 343, 371)
		Else
			TablePrintReport.GetGraphics(e, 921, 990).DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.White), rect)
		End If
		' Shrinks the rectangle by 4 more pixels on each side and draws the sample line through
		' its vertical middle. For example, Y 4 and Height 13 give 4 + 6.5 = 10.5, which CInt
		' rounds to 10 (to even).
		rect.Inflate(-4, -4)
		x1 = rect.X
		x2 = rect.X + rect.Width
		y1 = CInt(rect.Y + rect.Height / 2)
		y2 = y1
		e.Graphics.DrawLine(linePen, x1, y1, x2, y2)
		e.DrawFocusRectangle()
	End Sub

	Private Sub UpdateOptionsState(ByVal sender As Object, ByVal e As System.EventArgs)
		If Not PrintGlobals.IsLoadingSettings Then
			' Acts only when exactly one item is selected and passes False. Selecting a tree node
			' instead accepts one or more selected items and passes True.
			If ApplicationRolePrinter.GetSelectedItems(GetListBox16(), 667, 715).Count = 1 Then
				Dim entry As ListEntry = DirectCast(LanguageRegistry.GetSelectedItem(GetListBox16(), 945, 1001), ListEntry)
				ApplyFontChoice(entry.GetSecondValue(), False)
			End If
		End If
	End Sub

	''' <summary>
	''' Reads the node's Tag as an OptionsTabState and uses its Tab to choose the tab page, looking
	''' the page up by its index in TabPages. Any exception in a case stops the method and triggers
	''' Debugger.Break.
	''' </summary>
	Private Sub ApplyNodeOptions(ByVal node As System.Windows.Forms.TreeNode)
		Dim tabState As PrintGlobals.OptionsTabState = CType(PrintPreviewBuilder2.GetNodeTag(node, 831, 785), PrintGlobals.OptionsTabState)
		Try
			Select Case tabState.Tab
				Case PrintGlobals.enOptionsTabs.TBMAIN_FONTS
					My.MyComputer.SetSelectedIndex(GetMainTabs(), ViewPrinter.GetTabPages(GetMainTabs(), 978, 998).IndexOf(TabPage08), 60, 71)
					If ApplicationRolePrinter.GetSelectedItems(GetListBox16(), 380, 300).Count >= 1 Then
						Dim entry As ListEntry = DirectCast(LanguageRegistry.GetSelectedItem(GetListBox16(), 170, 242), ListEntry)
						ApplyFontChoice(entry.GetSecondValue(), True)
					End If

				Case PrintGlobals.enOptionsTabs.TBMAIN_PAGE_LAYOUT
					My.MyComputer.SetSelectedIndex(GetMainTabs(), ViewPrinter.GetTabPages(GetMainTabs(), 711, 755).IndexOf(GeneralTab), 654, 757)

				Case PrintGlobals.enOptionsTabs.TBMAIN_HEADER_FOOTER
					My.MyComputer.SetSelectedIndex(GetMainTabs(), ViewPrinter.GetTabPages(GetMainTabs(), 520, 572).IndexOf(NetworkTab), 159, 228)

				Case PrintGlobals.enOptionsTabs.TBMAIN_COVERSHEET
					My.MyComputer.SetSelectedIndex(GetMainTabs(), ViewPrinter.GetTabPages(GetMainTabs(), 1009, 965).IndexOf(TabPage31), 359, 284)

				Case PrintGlobals.enOptionsTabs.TBMAIN_WATERMARK
					My.MyComputer.SetSelectedIndex(GetMainTabs(), ViewPrinter.GetTabPages(GetMainTabs(), 483, 471).IndexOf(TabPage38), 127, 4)

				Case PrintGlobals.enOptionsTabs.TBMAIN_GENERAL
					My.MyComputer.SetSelectedIndex(GetMainTabs(), ViewPrinter.GetTabPages(GetMainTabs(), 583, 627).IndexOf(AdvancedTab), 706, 697)

				Case PrintGlobals.enOptionsTabs.TBMAIN_SCHEMA_OBJECTS
					My.MyComputer.SetSelectedIndex(GetMainTabs(), ViewPrinter.GetTabPages(GetMainTabs(), 392, 444).IndexOf(LoggingTab), 646, 765)
					' For TBMAIN_SCHEMA_OBJECTS, the options come from the first child node's tag, not this
					' node's. TBMAIN_SCHEMA_OBJECT below uses its own tag.
					tabState = CType(PrintPreviewBuilder2.GetNodeTag(UserPrintReport.GetFirstNode(node, 955, 934), 593, 639), PrintGlobals.OptionsTabState)
					PopulateListView(CType(tabState.Source, PrintGlobals.SortedListHolder))

				Case PrintGlobals.enOptionsTabs.TBMAIN_SCHEMA_OBJECT
					GetMainTabs().SelectedIndex = GetMainTabs().TabPages.IndexOf(LoggingTab)
					PopulateListView(CType(tabState.Source, PrintGlobals.SortedListHolder))
			End Select
		Catch ex As Exception
			Debugger.Break()
		End Try
	End Sub

	''' <summary>
	''' Sets image index 0 on the node and then on each of its ancestors, recursing through parents
	''' until it reaches a node with no parent. A node at depth 3 therefore updates 4 nodes.
	''' </summary>
	Private Sub ExpandNodeTree(ByVal node As System.Windows.Forms.TreeNode)
		If node Is Nothing Then Return
		PrintPreviewHelper.SetImageIndex(node, 0, 222, 239)
		ExpandNodeTree(PrintPreviewBuilder3.GetParentNode(node, 121, 127))
	End Sub

	''' <summary>
	''' Both radios share this handler. Because of the IsChecked test, only the radio that is now
	''' checked changes the orientation and rebuilds the preview.
	''' </summary>
	Private Sub OnOrientationChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If Not PrintGlobals.IsLoadingSettings Then
			If sender Is Me.GetFirstRadio() Then
				If ObjectPrintPreview.IsChecked(Me.GetFirstRadio(), 14, 99) Then
					PrintGlobals.UserOptions.PageSetup.Orientation = PrintGlobals.PageOrientationSettings.orPortrait
					ObjectPrintPreview.SetControlCapture(Me.PreviewPicture, False, 1004, 967)
					ObjectPrintPreview.SetControlCapture(Me.LogoPicture, True, 75, 96)
					BuildReportPreview(False)
				End If
			ElseIf sender Is Me.GetSecondRadio() Then
				If ObjectPrintPreview.IsChecked(Me.GetSecondRadio(), 241, 156) Then
					PrintGlobals.UserOptions.PageSetup.Orientation = PrintGlobals.PageOrientationSettings.orLandscape
					ObjectPrintPreview.SetControlCapture(Me.PreviewPicture, True, 890, 849)
					Me.LogoPicture.Visible = False
					BuildReportPreview(False)
				End If
			End If
		End If
	End Sub
End Class
