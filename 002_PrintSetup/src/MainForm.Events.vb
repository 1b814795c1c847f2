Imports System.Xml

Partial Friend NotInheritable Class MainForm
	Inherits Form

	''' <summary>
	''' Builds one tree node from an XML element and tags it with its key, selectability and the
	''' given tag. When recurse is False, the element's child elements are not added. An exception
	''' is logged and leaves the tree partly built.
	''' </summary>
	Private Sub AddXmlNodes(ByVal element As System.Xml.XmlElement, ByVal parentNode As System.Windows.Forms.TreeNode, ByVal tag As Object, ByVal showAll As Boolean, ByVal recurse As Boolean)
		Dim path As String
		Dim methodName As String = LanguageRegistry.DecodeString(757235929, 0)
		
		Try
			path = ReadXmlAttribute(element, ObjectPrintPreview.DecodeString(273801498, 7))
			
			Dim node As System.Windows.Forms.TreeNode = RolePrinter.AddTreeNode(My.MyComputer.GetChildNodes(parentNode, 112, 83), TablePrintReport.ReplaceText(PrintPreviewBuilder.GetNodeFullPath(parentNode, 412, 414), ViewPrinter.ResolveText(1555215909, 2), path, 937, 939), path, 2, 2, 830, 805)
			
			Dim settings As New PrintGlobals.AnchorSettings
			
			settings.NodeType = ReadXmlAttribute(element, PrintPreviewBuilder2.DecodeString(1710163942, 1))
			settings.HasPlaceholder = PrintPreviewBuilder2.CompareStrings(ReadXmlAttribute(element, LanguageRegistry.DecodeString(757240526, 6)), ObjectPrintPreview.DecodeResourceString(676699824, 6), True, 158, 165) = 0
			settings.SmoObject = SQLServerPrint.ColorEventArgs.BoxedValueOf(tag, 237, 132)
			
			RolePrinter.SetTag(node, settings, 566, 521)
			
			If recurse Then
				If TraceLogger.XmlNodeHasChildren(element, 845, 862) Then
					Dim childNodes As System.Xml.XmlNodeList = UserPrintReport.SelectNodeList(element, PrintPreviewBuilder2.DecodeString(1710163963, 7), 1023, 1017)
					Dim child As System.Xml.XmlElement
					For Each child In childNodes
						' Children whose attribute matches are added without their own
						' descendants; all other children are added with full recursion.
						If PrintPreviewBuilder2.CompareStrings(ReadXmlAttribute(child, PrintPreviewBuilder2.DecodeString(1710163936, 7)), ViewPrinter.ResolveText(1555214968, 0), True, 879, 852) = 0 Then
							AddXmlNodes(child, node, SQLServerPrint.ColorEventArgs.BoxedValueOf(tag, 1011, 922), showAll, False)
						Else
							AddXmlNodes(child, node, SQLServerPrint.ColorEventArgs.BoxedValueOf(tag, 290, 331), showAll, True)
						End If
					Next 
				End If
			End If
			
			' Expansion is applied after the children are added, so the node opens onto its filled
			' subtree.
			If ReadXmlAttribute(element, PrintPreviewBuilder2.DecodeString(1710163939, 4)).Equals(ObjectPrintPreview.DecodeString(273801494, 1)) Then
				node.Expand()
			End If
		Catch ex As Exception
			PrintGlobals.LogError(ex, methodName)
		End Try
	End Sub
	
	
	Private Sub PopulateTree(ByVal node As System.Windows.Forms.TreeNode)
		Dim methodName As String = LanguageRegistry.DecodeString(757235935, 6)
		
		Dim wasExpanded As Boolean
		
		Dim child As System.Windows.Forms.TreeNode
		Dim settings As PrintGlobals.AnchorSettings
		Dim isSelectable As Boolean
		Try
			PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208989, 8), LanguageRegistry.DecodeString(757240510, 3), LanguageRegistry.DecodeString(757235935, 6))
			
			If ReportPreviewBuilder.GetChecked(node, 971, 956) Then
				' The expansion state is saved first because SetNodeState may expand the node; a
				' node that was collapsed is collapsed again afterwards.
				wasExpanded = UtilityModule.IsNodeExpanded(node, 573, 573)
				
				settings = CType(PrintPreviewBuilder2.GetNodeTag(node, 137, 167), PrintGlobals.AnchorSettings)
				settings.Visited = False
				isSelectable = settings.HasPlaceholder
				If isSelectable Then
					SetNodeState(node, True)
					DatabaseReportPrinter.SetChecked(node, True, 645, 646)
				End If
				
				' Only checked nodes are recorded in the print list. RefreshTree clears the list
				' first, so each checked node appears once.
				TablePrintReport.AddItem(_formState.Items, node, 1000, 960)
				
				If Not wasExpanded Then
					SQLServerPrint.ColorEventArgs.CollapseNode(node, 517, 637)
				End If
			End If
			
			' Children are visited whether or not this node is checked, so a checked node under an
			' unchecked parent is still recorded.
			For Each child In My.MyComputer.GetChildNodes(node, 74, 105)
				PopulateTree(child)
			Next
		Catch ex As Exception
			PrintGlobals.LogError(ex, methodName)
		End Try
	End Sub
	
	
	Private Sub RefreshTree()
		Dim methodName As String = LanguageRegistry.DecodeString(757235933, 4)
		
		Try
			PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208976, 5), ObjectPrintPreview.DecodeResourceString(676695693, 1), LanguageRegistry.DecodeString(757235933, 4))
			
			ApplicationRolePrinter.ClearList(_formState.Items, 567, 575)
			' Only the first root node and its descendants are walked.
			PopulateTree(ApplicationRolePrinter.GetTreeNodeAt(PrintPreviewBuilder3.GetNodes(GetTreeView(), 624, 554), 0, 434, 447))
		Catch ex As Exception
			PrintGlobals.LogError(ex, methodName)
		End Try
	End Sub
	
	
	Private Sub CancelOutput(ByVal cancel As Boolean) Handles ExportOptions.Cancelled
		PrintGlobals.IsOutputCancelled = True
	End Sub
	
	Private Sub ApplyOptions()
		RolePrintPreview.CloseForm(_formState.SettingsForm, 664, 700)
	End Sub
	
	Private Sub OnLongOperationProgress(ByVal sender As Object, ByVal e As C1.C1Preview.LongOperationEventArgs) Handles Document.LongOperation
		
		If GetExportOptions() IsNot Nothing Then
			
			' The completion fraction is scaled to a whole percent for the progress bar, for
			' example 0.42 becomes 42.
			ObjectDetailsPrinter.SetProgressValue(GetExportOptions().GetProgressBar(), CInt(PrintPreviewPane.RoundValue(SQLServerPrint.clsMessages.GetCompletion(e, 910, 1019) * 100.0#, 493, 407)), 521, 595)
			
		Else
			
			PrintGlobals.DoEvents()
		End If
	End Sub
	
	Private Sub OnSaveClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutMenu.Click
		ShowAboutBox()
	End Sub
	
	Private Sub OnRefreshRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolButton1.Click
		Dim methodName As String = LanguageRegistry.DecodeString(757235930, 3)
		
		Dim hasNodes As Boolean
		Try
			PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208978, 7), LanguageRegistry.DecodeString(757240492, 2), LanguageRegistry.DecodeString(757235935, 6))
			' The node count is checked first so node 0 is read only when the tree has nodes.
			hasNodes = ServerPrintReport.GetNodeCount(PrintPreviewBuilder3.GetNodes(GetTreeView(), 58, 96), 422, 440) > 0
			If hasNodes Then
				SQLServerPrint.ColorEventArgs.CollapseNode(ApplicationRolePrinter.GetTreeNodeAt(PrintPreviewBuilder3.GetNodes(GetTreeView(), 438, 492), 0, 540, 529), 936, 976)
			End If
			
		Catch ex As Exception
			PrintGlobals.LogError(ex, methodName)
		End Try
	End Sub
	
	Private Sub OnValidateSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolButton2.Click
		Dim methodName As String = LanguageRegistry.DecodeString(757235930, 3)
		
		Dim hasSelection As Boolean
		Try
			PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208982, 3), ObjectPrintPreview.DecodeResourceString(676695742, 6), LanguageRegistry.DecodeString(757235934, 7))
			' A node is collapsed only when one is selected.
			hasSelection = ObjectAccessors.GetSelectedTreeNode(GetTreeView(), 998, 973) IsNot Nothing
			If hasSelection Then
				SQLServerPrint.ColorEventArgs.CollapseNode(ObjectAccessors.GetSelectedTreeNode(GetTreeView(), 790, 829), 961, 953)
			End If
			
		Catch ex As Exception
			PrintGlobals.LogError(ex, methodName)
		End Try
	End Sub
	
	Private Sub OnCancelClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewMenu.Click
		ConnectToServer()
	End Sub
	
	Private Sub OnPrintClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
		DisconnectFromServer()
	End Sub
	
	Private Sub OnFormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles TableMenu.Click
		RolePrintPreview.CloseForm(Me, 218, 254)
	End Sub
	
	Private Sub OnExportClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsMenu.Click
		ExportData()
	End Sub
	
	Private Sub OnZoomChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecentMenu.Click
		ShowStatusMessage()
	End Sub
	
	Private Sub OnPageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewerMenu.Click
		RunReport()
	End Sub
	
	Private Sub OnNextPageClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditMenu.Click
		PreviewReport()
	End Sub
	
	Private Sub OnPreviousPageClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportMenu.Click
		PreviewReportAndExit()
	End Sub
	
	Private Sub OnFirstPageClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpMenu.Click
		PrintReport()
	End Sub
	
	Private Sub OnLastPageClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportMenu.Click
		LoadDatabases()
	End Sub
	
	Private Sub PrintAllPages(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem.Click
		Dim index As Integer
		
		' Only top-level nodes are unchecked here; deeper nodes change only through whatever
		' handles the check event.
		For index = 0 To ServerPrintReport.GetNodeCount(PrintPreviewBuilder3.GetNodes(GetTreeView(), 299, 369), 49, 47) - 1
			
			DatabaseReportPrinter.SetChecked(ApplicationRolePrinter.GetTreeNodeAt(PrintPreviewBuilder3.GetNodes(GetTreeView(), 256, 346), index, 152, 149), False, 357, 358)
		Next 
	End Sub
	
	Private Sub OnTreeNodeChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView.AfterCheck
		Dim methodName As String = PrintPreviewBuilder2.DecodeString(1710163762, 3)
		
		Dim node As System.Windows.Forms.TreeNode
		
		Try
			' While the form is loading, check changes made by code must not cascade, so they are
			' ignored here.
			If Not _formState.IsLoading Then
				
				' IsUpdating stops re-entry: ApplyToChildNodes and SetNodeChecked change other
				' nodes' check marks, which raises this handler again for each of them. Without
				' the flag every change would re-cascade.
				If Not _formState.IsUpdating Then
					_formState.IsUpdating = True
					
					node = ControlHelpers.GetTreeEventNode(e, 540, 596)
					' Children first take the clicked node's state, then the parent is updated, so
					' the parent sees its children's final state.
					ApplyToChildNodes(node, ReportPreviewBuilder.GetChecked(node, 953, 974))
					SetNodeChecked(PrintPreviewBuilder3.GetParentNode(node, 100, 98), False)
					_formState.IsUpdating = False
				End If
			End If
		Catch ex As Exception
			PrintGlobals.LogError(ex, methodName)
		End Try
	End Sub
	
	Public Sub OnTreeNodeAfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView.AfterSelect
		Dim methodName As String = LanguageRegistry.DecodeString(757235921, 8)
		
		Dim isChecked As Boolean
		Try
			' The checked state is read before ApplyToChildNodes runs so it can be restored
			' afterwards. Selecting a node then leaves its own check mark unchanged.
			isChecked = ReportPreviewBuilder.GetChecked(ControlHelpers.GetTreeEventNode(e, 576, 520), 323, 308)
			PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208989, 8), LanguageRegistry.DecodeString(757235929, 0), LanguageRegistry.DecodeString(757235931, 2))
			ApplyToChildNodes(ControlHelpers.GetTreeEventNode(e, 306, 378), ReportPreviewBuilder.GetChecked(ControlHelpers.GetTreeEventNode(e, 848, 792), 795, 876))
			ControlHelpers.GetTreeEventNode(e, 89, 17).Checked = isChecked
		Catch ex As Exception
			PrintGlobals.LogError(ex, methodName)
		End Try
	End Sub
	
	Private Sub OnNodeHover(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseHoverEventArgs) Handles TreeView.NodeMouseHover
		StatusLabel1.Text = PrintPreviewBuilder.GetNodeFullPath(RolePrinter.GetHoverNode(e, 941, 930), 886, 884)
	End Sub
	
	Private Sub SetSearchText(ByRef value As String) Handles Model.MessageReceived
		_formState.SearchText = value
	End Sub
	
	Private Sub SetProductCode(ByRef value As PrintGlobals.PRODUCT_CODES) Handles Model.RefreshRequested
		_formState.ProductCode = value
	End Sub
	
	Private Sub SetFileName(ByRef value As String) Handles Model.ErrorOccurred
		_formState.FileName = value
	End Sub
	
	Private Sub SetPortNumber(ByRef value As Short) Handles Model.PageRender
		' The port is stored as text.
		_formState.PortNumber = value.ToString
	End Sub
	
	Private Sub OnTreeNodeBeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView.BeforeExpand
		Dim methodName As String = PrintPreviewBuilder2.DecodeString(1710163766, 7)
		
		Dim settings As PrintGlobals.AnchorSettings
		Dim isSelectable As Boolean
		Try
			PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208980, 1), ViewPrinter.ResolveText(1555214958, 3), LanguageRegistry.DecodeString(757235935, 6))
			' Selectable nodes are prepared with SetNodeState before they open. For other nodes
			' only the status text changes. The expansion itself is never cancelled here.
			settings = CType(PrintPreviewBuilder2.GetNodeTag(ObjectPrintPreview.GetCancelledNode(e, 659, 664), 265, 295), PrintGlobals.AnchorSettings)
			isSelectable = settings.HasPlaceholder
			If isSelectable Then
				PrintGlobals.Logger.Message = PrintIndexBuilder.ConcatStrings(LanguageRegistry.DecodeString(757240479, 8), ReportPreviewBuilder.GetNodeText(ObjectPrintPreview.GetCancelledNode(e, 909, 902), 336, 310), EncodedStrings.LookupString(1149213476, 7), settings.NodeType, 981, 919)
				SetNodeState(ObjectPrintPreview.GetCancelledNode(e, 220, 215), False)
			Else
				StatusLabel1.Text = LanguageRegistry.DecodeString(757235932, 5)
			End If
		Catch ex As Exception
			PrintGlobals.LogError(ex, methodName)
		End Try
	End Sub
End Class
