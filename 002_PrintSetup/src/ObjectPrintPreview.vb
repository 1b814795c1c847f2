' Renders an SMO stored procedure into a print-preview document: the constructor creates one
' render area, hands it to the base class's Initialize and then attaches it to the document body,
' and PrintStoredProcedure fills it one section at a time. Each section runs when the user's
' section entry for the object's type enables it and PrintGlobals.IsOutputCancelled has not turned
' True. The script section goes through PrintProperties, which formats the procedure's script
' lines and renders them. PrintStoredProcedure also writes shared state into PrintGlobals before
' rendering: the printing stage, the current database and the current object. The remaining shared
' members are one-line wrappers over framework, SMO and C1 preview members, and Option Compare
' Text makes this file's string comparisons case-insensitive.
Option Compare Text

Imports System.Collections.Specialized
Imports Microsoft.SqlServer.Management.Smo

Friend NotInheritable Class ObjectPrintPreview
	Inherits ReportBuilder

	''' <summary>
	''' Holds the single render area that every Render call of this instance draws into; the
	''' constructor fills it before any printing method can run.
	''' </summary>
	Private m_objRender As RolePrintPreview.RenderHolder

	Friend Sub New(ByVal objDocument As S1PrintPreviewControl.S1PrintDocument, ByVal frmForm As System.Windows.Forms.Form, _
	ByVal Options As PrintIndexBuilder, ByVal screenObjects As TocBuilder)
		MyBase.New()

		' The area is given to Initialize first and only then added to the document body's
		' children, so the base class is already set up by the time the area sits in the document.
		Dim objRenderArea As New S1PrintPreviewControl.S1RenderArea(objDocument)
		Me.m_objRender.RenderArea = objRenderArea
		Call Me.Initialize(objDocument, Me.m_objRender.RenderArea, frmForm, Options, screenObjects)

		ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(objDocument, 886, 825), 356, 283).Add(Me.m_objRender.RenderArea)
	End Sub

	Friend Sub PrintStoredProcedure(ByVal objObjectToPrint As Microsoft.SqlServer.Management.Smo.StoredProcedure, ByVal tnObjectTree As System.Windows.Forms.TreeNode)

		Dim csPROCNAME As String = LanguageRegistry.DecodeString(757235934, 7)

		Dim ObjDescription As PrintGlobals.SortedListHolder = Nothing
		Dim strScript As String = Nothing
		Dim arrScript As ArrayList
		Dim save_mvarstrExtendedPropertiesHeader As String
		Dim fitTitleStyle As S1PrintPreviewControl.clsFontItem
		Dim drwDBRender As S1PrintPreviewControl.S1RenderGrid
		Dim blnContinue As Boolean
		Dim blnPrint As Boolean

		Try

			Call PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207309, 5), "", csPROCNAME)
			arrScript = New ArrayList()

			strScript = LanguageRegistry.DecodeString(757235928, 1)
			save_mvarstrExtendedPropertiesHeader = LanguageRegistry.DecodeString(757235929, 0)

			' IsOutputCancelled is read again before each stage, and a True value ends the run with
			' no further output.
			blnContinue = PrintGlobals.IsOutputCancelled
			If blnContinue Then
				Exit Sub
			End If

			PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
			' Section options are looked up by the object's type name; if this returns Nothing,
			' the first IsDetailEnabled call below throws and the outer Catch logs the error.
			ObjDescription = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(objObjectToPrint, 934, 1000))

			' These shared values are set before any rendering so that code reading PrintGlobals
			' during the render calls sees this procedure and its database.
			PrintGlobals.CurrentDatabase = TocBuilder.GetParentDatabase(objObjectToPrint, 868, 808)
			PrintGlobals.CurrentObject = objObjectToPrint

			blnContinue = PrintGlobals.IsOutputCancelled
			If blnContinue Then
				Exit Sub
			End If

			drwDBRender = PrintGlobals.CreateRenderGrid(Me.m_objRender.RenderArea)
			' Whether the procedure starts on a new page comes from the dlPrintOnNewPage option
			' and is applied before the tree node heading is rendered.
			Call Me.ApplyPageSetup(ObjDescription.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

			Call Me.RenderTreeNode(tnObjectTree, objObjectToPrint, True, strScript)

			blnContinue = PrintGlobals.IsOutputCancelled
			If blnContinue Then
				Exit Sub
			End If

			blnContinue = ObjDescription.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties)
			If blnContinue Then
				Call Me.RenderProperties(objObjectToPrint)
			End If

			Try
				' The whole extended-properties block sits in its own Try, so a failure while
				' reading them is swallowed and the script, permissions and dependencies sections
				' still print.
				blnContinue = ObjectAccessors.GetCollectionCount(TablePrintReport.GetExtendedProperties(objObjectToPrint, 335, 278), 212, 169) > 0
				If blnContinue Then
					' And does not short-circuit, so the name of entry 0 is read whenever the
					' count is positive, which the check above guarantees; this single-entry name
					' test decides whether the section is skipped.
					blnPrint = ObjectAccessors.GetCollectionCount(TablePrintReport.GetExtendedProperties(objObjectToPrint, 664, 705), 221, 160) = 1 And _
						PrintPreviewBuilder2.CompareStrings(UtilityModule.GetObjectName(ViewPrinter.GetExtendedProperty(TablePrintReport.GetExtendedProperties(objObjectToPrint, 519, 606), 0, 863, 814), 293, 349), "", True, 1007, 980) = 0
					If Not blnPrint Then
						' Cancellation is checked together with the option, so a cancel requested
						' during the properties section stops this section too.
						blnPrint = ObjDescription.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsOutputCancelled
						If blnPrint Then
							Call Me.RenderExtendedProperties(objObjectToPrint)
						End If
					End If
				End If
			Catch ex As Exception
			End Try

			blnPrint = ObjDescription.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintScript) And Not PrintGlobals.IsOutputCancelled
			If blnPrint Then
				' The procedure's property found by name is compared, ignoring case, with a fixed
				' string; on a match a message box is shown in place of the script, otherwise the
				' script from GetProcedureScript is printed.
				blnContinue = PrintPreviewBuilder2.CompareStrings(My.MyComputer.GetPropertyText(ObjectAccessors.GetPropertyByName(TablePrintReport.GetProperties(objObjectToPrint, 173, 218), EncodedStrings.LookupString(1149208894, 8), 543, 577), 498, 493), LanguageRegistry.DecodeString(757235935, 6), True, 165, 158) = 0
				If blnContinue Then
					ObjectAccessors.ShowMessageBox(LanguageRegistry.DecodeString(757238459, 5), MsgBoxStyle.OkOnly, Nothing, 197, 155)
				Else
					Call Me.PrintProperties(PrintPreviewBuilder2.GetProcedureScript(objObjectToPrint, 1014, 995))
				End If
			End If

			blnPrint = ObjDescription.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintPermissions) And Not PrintGlobals.IsOutputCancelled
			If blnPrint Then
				' Permissions come straight from SMO's EnumObjectPermissions on the procedure and
				' are rendered as a list.
				Call Me.RenderPermissionList(objObjectToPrint.EnumObjectPermissions())
			End If

			blnPrint = ObjDescription.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintDependencies) And Not PrintGlobals.IsOutputCancelled
			If blnPrint Then
				Call Me.RenderDependencies(objObjectToPrint)
			End If

			Call Me.AppendLine(LanguageRegistry.DecodeString(757235931, 2))
			' DoEvents lets the form repaint and react to a cancel request between objects when
			' many procedures are printed in a row.
			Call PrintGlobals.DoEvents()

			objObjectToPrint = Nothing
			drwDBRender = Nothing
			fitTitleStyle = Nothing
			Call Me.AppendLine(LanguageRegistry.DecodeString(757235921, 8))

		Catch ex As Exception
			PrintGlobals.LogError(ex, csPROCNAME)
		End Try

	End Sub

	''' <summary>
	''' Takes the script collection produced for PrintStoredProcedure, formats each string, writes
	''' the layout message and then renders the text as source script.
	''' </summary>
	Private Sub PrintProperties(ByVal arScripts As StringCollection)

		Dim line As String = Nothing
		Dim teScripts As StringEnumerator = Nothing
		Dim csPROCNAME As String = LanguageRegistry.DecodeString(757235934, 7)
		Dim strScriptLine As String
		Dim strSeparator As String
		Dim strDBOList As String

		Try

			Call PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207296, 8), EncodedStrings.LookupString(1149207140, 8), LanguageRegistry.DecodeString(757235928, 1))

			strSeparator = LanguageRegistry.DecodeString(757235930, 3)
			strDBOList = LanguageRegistry.DecodeString(757235935, 6)
			line = LanguageRegistry.DecodeString(757235931, 2)

			' Stops before anything is rendered when IsOutputCancelled is True.
			If PrintGlobals.IsOutputCancelled Then
				Exit Sub
			End If

			teScripts = PrintPreviewHelper.GetStringEnumerator(arScripts, 590, 562)
			' Each pass reformats the current string into line, so after the loop line holds the
			' formatted last string; for an empty collection it keeps the value set before the
			' loop.
			Do While PrintPreviewPane.MoveNextString(teScripts, 1002, 994)
				strScriptLine = TablePrintReport.GetCurrentString(teScripts, 944, 1020)
				line = PrintPreviewBuilder2.FormatString(LanguageRegistry.DecodeString(757238429, 1), strScriptLine, LanguageRegistry.DecodeString(757238419, 4), 568, 595)
			Loop

			' The layout message is rendered ahead of the script text, so it appears above the
			' script in the preview.
			Call Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, "", New Object() {}))

			Call Me.RenderSourceScript(line, True)
			Call PrintGlobals.DoEvents()

		Catch ex As Exception
			PrintGlobals.LogError(ex, csPROCNAME)
		End Try

	End Sub

	Friend Shared Sub AddSorted(ByVal list As SortedList, ByVal key As Object, ByVal value As Object, ByVal code1 As Integer, ByVal code2 As Integer)
		' SortedList.Add throws ArgumentException on a duplicate key and ArgumentNullException on
		' a Nothing key; code1 and code2 are ignored.
		list.Add(key, value)
	End Sub

	Friend Shared Sub WriteDebugLine(ByVal text As String, ByVal code1 As Integer, ByVal code2 As Integer)
		Console.WriteLine(text)
	End Sub

	Friend Shared Function TryParseInt(ByVal text As String, ByRef value As Integer, ByVal code1 As Integer, ByVal code2 As Integer) As Boolean
		' On text that does not parse, value is set to 0 and False is returned, so callers must
		' test the result before using value.
		Return Integer.TryParse(text, value)
	End Function

	Friend Shared Function ToInt(ByVal value As Object, ByVal code1 As Integer, ByVal code2 As Integer) As Integer
		' CInt rounds half to even, so 2.5 gives 2 and 3.5 gives 4, and it throws on non-numeric
		' text or values outside the Integer range.
		Return CInt(value)
	End Function

	Friend Shared Sub SetTabIndex(ByVal picture As PictureBox, ByVal index As Integer, ByVal code1 As Integer, ByVal code2 As Integer)
		picture.TabIndex = index
	End Sub

	Friend Shared Sub SetControlCapture(ByVal ctl As Control, ByVal value As Boolean, ByVal code1 As Integer, ByVal code2 As Integer)
		' The member is chosen by code2 Xor code1: code1 40 and code2 3 give 43, which sets
		' Visible; 42 sets Capture and any other result changes nothing.
		Select Case code2 Xor code1
			Case 43
				ctl.Visible = value
			Case 42
				ctl.Capture = value
		End Select
	End Sub

	Friend Shared Sub SetTextSelection(ByVal textBox As TextBoxBase, ByVal value As Integer, ByVal code1 As Integer, ByVal code2 As Integer)
		' code2 Xor code1 of 76 sets MaxLength and 75 sets SelectionStart; any other value leaves
		' the text box untouched.
		Select Case code2 Xor code1
			Case 76
				textBox.MaxLength = value
			Case 75
				textBox.SelectionStart = value
		End Select
	End Sub

	Friend Shared Function GetCultureName(ByVal culture As System.Globalization.CultureInfo, ByVal code1 As Integer, ByVal code2 As Integer) As String
		Return culture.Name
	End Function

	Friend Shared Sub SetFlowAlign(ByVal renderStyle As C1.C1Preview.Style, ByVal align As C1.C1Preview.FlowAlignEnum, ByVal code1 As Integer, ByVal code2 As Integer)
		renderStyle.FlowAlign = align
	End Sub

	Friend Shared Function GetDatabasePermissions(ByVal db As Database, ByVal code1 As Integer, ByVal code2 As Integer) As DatabasePermissionInfo()
		Return db.EnumDatabasePermissions()
	End Function

	Friend Shared Function GetUrnAttribute(ByVal objUrn As Microsoft.SqlServer.Management.Sdk.Sfc.Urn, ByVal attributeName As String, ByVal code1 As Integer, ByVal code2 As Integer) As String
		Return objUrn.GetAttribute(attributeName)
	End Function

	Friend Shared Function GetUrnType(ByVal objUrn As Microsoft.SqlServer.Management.Sdk.Sfc.Urn, ByVal code1 As Integer, ByVal code2 As Integer) As String
		Return objUrn.Type
	End Function

	Friend Shared Function GetNamedNode(ByVal nodeMap As System.Xml.XmlNamedNodeMap, ByVal nodeName As String, ByVal code1 As Integer, ByVal code2 As Integer) As System.Xml.XmlNode
		Return nodeMap.GetNamedItem(nodeName)
	End Function

	Friend Shared Function HasDatabasePermission(ByVal permissions As DatabasePermissionSet, ByVal code1 As Integer, ByVal code2 As Integer) As Boolean
		' Picks one permission flag by code2 Xor code1, for example 20 and 10 give 30 and return
		' CreateRoute; results outside 26 to 31 fall through and return False.
		Select Case code2 Xor code1
			Case 26
				Return permissions.Alter
			Case 27
				Return permissions.AlterAnyCertificate
			Case 28
				Return permissions.CreateFulltextCatalog
			Case 29
				Return permissions.CreateQueue
			Case 30
				Return permissions.CreateRoute
			Case 31
				Return permissions.CreateSymmetricKey
		End Select
	End Function

	Friend Shared Function GetThemeColor(ByVal code1 As Integer, ByVal code2 As Integer) As Color
		' Results 13, 14 and 15 pick a color; any other result falls through and returns the
		' default Color, which is Color.Empty.
		Select Case code2 Xor code1
			Case 13
				Return SystemColors.WindowText
			Case 14
				Return SystemColors.MenuBar
			Case 15
				Return Color.Gainsboro
		End Select
	End Function

	Friend Shared Function GetParentObject(ByVal col As Column, ByVal code1 As Integer, ByVal code2 As Integer) As SqlSmoObject
		Return col.Parent
	End Function

	Friend Shared Function GetAnchors(ByVal renderObj As C1.C1Preview.RenderObject, ByVal code1 As Integer, ByVal code2 As Integer) As C1.C1Preview.C1AnchorCollection
		Return renderObj.Anchors
	End Function

	Friend Shared Function GetUser(ByVal users As UserCollection, ByVal userName As String, ByVal code1 As Integer, ByVal code2 As Integer) As User
		' The user is looked up by name through the SMO collection's indexer.
		Return users(userName)
	End Function

	Friend Shared Function GetNodeLevelOrImage(ByVal node As TreeNode, ByVal code1 As Integer, ByVal code2 As Integer) As Integer
		' 108 returns the node's depth in the tree and 109 its image index; any other result
		' returns 0.
		Select Case code2 Xor code1
			Case 108
				Return node.Level
			Case 109
				Return node.ImageIndex
		End Select
	End Function

	Friend Shared Function GetMinimum(ByVal configProp As ConfigProperty, ByVal code1 As Integer, ByVal code2 As Integer) As Integer
		Return configProp.Minimum
	End Function

	Friend Shared Sub SetMeasureTrailingSpaces(ByVal renderStyle As C1.C1Preview.Style, ByVal value As Boolean, ByVal code1 As Integer, ByVal code2 As Integer)
		renderStyle.MeasureTrailingSpaces = value
	End Sub

	Friend Shared Function GetForeignKeyColumns(ByVal key As ForeignKey, ByVal code1 As Integer, ByVal code2 As Integer) As ForeignKeyColumnCollection
		Return key.Columns
	End Function

	Friend Shared Sub SetBorderSides(ByVal label As ToolStripStatusLabel, ByVal sides As ToolStripStatusLabelBorderSides, ByVal code1 As Integer, ByVal code2 As Integer)
		label.BorderSides = sides
	End Sub

	Friend Shared Sub SetBorderStyle(ByVal label As ToolStripStatusLabel, ByVal borderStyle As Border3DStyle, ByVal code1 As Integer, ByVal code2 As Integer)
		label.BorderStyle = borderStyle
	End Sub

	Friend Shared Sub SetHideSelection(ByVal tree As TreeView, ByVal value As Boolean, ByVal code1 As Integer, ByVal code2 As Integer)
		tree.HideSelection = value
	End Sub

	Friend Shared Function ReadRegistryValue(ByVal key As Microsoft.Win32.RegistryKey, ByVal valueName As String, ByVal code1 As Integer, ByVal code2 As Integer) As Object
		' RegistryKey.GetValue returns Nothing when the value name does not exist under the key.
		Return key.GetValue(valueName)
	End Function

	Friend Shared Sub SetToolBarOptions(ByVal bar As ToolBar, ByVal value As Boolean, ByVal code1 As Integer, ByVal code2 As Integer)
		' 116 sets ShowToolTips and 115 sets DropDownArrows on the toolbar; other results do
		' nothing.
		Select Case code2 Xor code1
			Case 116
				bar.ShowToolTips = value
			Case 115
				bar.DropDownArrows = value
		End Select
	End Sub

	Friend Shared Sub SetPropertyGridOptions(ByVal grid As PropertyGrid, ByVal value As Boolean, ByVal code1 As Integer, ByVal code2 As Integer)
		' 81 sets HelpVisible and 80 sets CommandsVisibleIfAvailable on the grid; other results do
		' nothing.
		Select Case code2 Xor code1
			Case 81
				grid.HelpVisible = value
			Case 80
				grid.CommandsVisibleIfAvailable = value
		End Select
	End Sub

	Friend Shared Function GetCancelledNode(ByVal args As TreeViewCancelEventArgs, ByVal code1 As Integer, ByVal code2 As Integer) As TreeNode
		Return args.Node
	End Function

	Friend Shared Function GetCount(ByVal list As ArrayList, ByVal code1 As Integer, ByVal code2 As Integer) As Integer
		Return list.Count
	End Function

	Friend Shared Function GetAssemblies(ByVal db As Database, ByVal code1 As Integer, ByVal code2 As Integer) As SqlAssemblyCollection
		Return db.Assemblies
	End Function

	Friend Shared Function GetDefaults(ByVal db As Database, ByVal code1 As Integer, ByVal code2 As Integer) As DefaultCollection
		Return db.Defaults
	End Function

	Friend Shared Sub InflateRect(ByRef rect As Rectangle, ByVal width As Integer, ByVal height As Integer, ByVal code1 As Integer, ByVal code2 As Integer)
		' Rectangle is a structure, so rect must be ByRef for the caller to see the change;
		' inflating (0,0,10,10) by 2 and 3 gives (-2,-3,14,16).
		rect.Inflate(width, height)
	End Sub

	Friend Shared Function IsChecked(ByVal radio As RadioButton, ByVal code1 As Integer, ByVal code2 As Integer) As Boolean
		Return radio.Checked
	End Function

	Friend Shared Function GetPartitionFunctionName(ByVal func As PartitionFunction, ByVal code1 As Integer, ByVal code2 As Integer) As String
		Return func.Name
	End Function

	Friend Shared Function GetEvidence(ByVal asm As System.Reflection.Assembly, ByVal code1 As Integer, ByVal code2 As Integer) As System.Security.Policy.Evidence
		Return asm.Evidence
	End Function

	Friend Structure PrintLabel
		''' <summary>
		''' Carries one line of label text.
		''' </summary>
		Friend Text As String
	End Structure

	''' <summary>
	''' Groups a name with two sorted lists; both lists are Nothing until a caller assigns them.
	''' </summary>
	Friend Structure PrintTables
		Friend Name As String
		Friend Values As SortedList
		Friend Lookup As SortedList
	End Structure

	''' <summary>
	''' The string table is not in the source, so the entry's identity (code Xor offset) stands in
	''' for its text.
	''' </summary>
	Friend Shared Function DecodeString(ByVal code As Integer, ByVal offset As Integer) As String
		' Different pairs can produce the same text: 10 with 3 and 8 with 1 both give 9 and so the
		' same string.
		Return "ObjectPrintPreview_" & (code Xor offset)
	End Function

	''' <summary>
	''' Same stand-in as DecodeString, for the second table.
	''' </summary>
	Friend Shared Function DecodeResourceString(ByVal code As Integer, ByVal offset As Integer) As String
		' Gives exactly the same result as DecodeString for the same pair, so strings from the two
		' tables cannot be told apart.
		Return "ObjectPrintPreview_" & (code Xor offset)
	End Function
End Class
