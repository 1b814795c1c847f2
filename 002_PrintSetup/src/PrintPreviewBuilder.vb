' Builds the print-preview output for one SQL Server rule, and holds a set of shared one-line
' helpers used elsewhere in the printing code. The constructor creates one render area on the
' given document, passes it to the base ReportBuilder through Initialize, and then attaches it to
' the document body. PrintRuleDetails looks up the print options for the rule's type and records
' the rule and its database in PrintGlobals. It then renders the tree node, followed by the
' script, dependencies, properties and extended properties, each of these later sections gated by
' an option. The shared helpers each forward to one framework or SMO member, and three of them
' pick a branch from the XOR of their two integer keys.
Option Compare Text

Imports System.Globalization
Imports Microsoft.SqlServer.Management.Smo
Imports S1PrintPreviewControl

Friend NotInheritable Class PrintPreviewBuilder
	Inherits ReportBuilder

	''' <summary>
	''' Holds the render area created in the constructor; PrintRuleDetails creates its grid on this
	''' area.
	''' </summary>
	Private renderHolder As RolePrintPreview.RenderHolder

	''' <summary>
	''' A shared constructor runs once, before the first instance or shared member of this class is
	''' used, so the resolver is registered ahead of any call here.
	''' </summary>
	Shared Sub New()
		ApplicationRolePrinter.RegisterResourceResolver()
	End Sub

	Friend Sub New(ByVal document As S1PrintDocument, ByVal ownerForm As Form, ByVal printIndex As PrintIndexBuilder, ByVal toc As TocBuilder)
		Dim renderArea As New S1RenderArea(document)
		renderHolder.RenderArea = renderArea
		' Initialize receives the area before the next line attaches it to the document body.
		Initialize(document, renderHolder.RenderArea, ownerForm, printIndex, toc)

		' The area is appended to the children of the document body, so this builder's output
		' follows anything already in that body.
		ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(document, 344, 279), 245, 138).Add(renderHolder.RenderArea)
	End Sub

	''' <summary>
	''' Any exception is logged under procName and not rethrown, so a failure on one rule still
	''' returns normally to the caller.
	''' </summary>
	Friend Sub PrintRuleDetails(ByVal rule As Rule, ByVal node As TreeNode)

		Dim settings As PrintGlobals.SortedListHolder
		Dim nodeText As String
		Dim doPrint As Boolean
		Dim checkFlag As Boolean
		Dim procName As String = LanguageRegistry.DecodeString(757235934, 7)
		Dim fontItem As clsFontItem
		Dim grid As S1RenderGrid
		Dim list As ArrayList

		Try

			PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207274, 3), ObjectPrintPreview.DecodeString(273804311, 1), LanguageRegistry.DecodeString(757235935, 6))

			list = New ArrayList

			nodeText = LanguageRegistry.DecodeString(757235929, 0)

			' The printing mode, database and object set here are shared PrintGlobals state, and
			' they stay set after this method returns.
			PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS

			' Options are looked up by the rule's type name, so every object of one type shares
			' the same detail settings.
			settings = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(rule, 688, 766))

			PrintGlobals.CurrentDatabase = RolePrinter.GetParentDatabase(rule, 941, 897)
			PrintGlobals.CurrentObject = rule

			' A cancelled output ends the whole section before the grid is created, so a
			' cancelled run prints nothing for this rule.
			doPrint = PrintGlobals.IsOutputCancelled
			If doPrint Then
				Exit Sub
			End If

			'Create the grid on this page
			grid = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)
			' Whether the grid starts on a new page follows the print-on-new-page option.
			ApplyPageSetup(settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

			'PRINT OBJECT DETAILS:
			RenderTreeNode(node, rule, True, nodeText)

			' The script, dependency and extended-property sections each check cancellation again,
			' so a cancel raised during an earlier section stops these later ones.
			doPrint = settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintScript) And Not (PrintGlobals.IsOutputCancelled)

			'OUTPUT THE SCRIPT:
			If (doPrint) Then
				Call OutputScript(TablePrintReport.ReplaceText(ObjectDetailsPrinter.GetTextHeader(rule, 1018, 911), _
						PrintPreviewBuilder2.DecodeString(1710164569, 0), _
						ViewPrinter.GetRuleText(rule, 489, 404), 385, 387))
			End If

			doPrint = settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintDependencies) And Not (PrintGlobals.IsOutputCancelled)

			'OUTPUT DEPENDENCIES
			If (doPrint) Then
				RenderDependencies(rule)
			End If

			doPrint = settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties)

			'OUTPUT THE PROPERTIES IF SPECIFIED:
			If doPrint Then
				Call RenderProperties(rule)
			End If

			' This outer count test matters because And does not short-circuit: the inner test
			' reads item 0, which only exists when the count is above zero.
			doPrint = ObjectAccessors.GetCollectionCount(SQLServerPrint.ColorEventArgs.GetExtendedProperties(rule, 1000, 902), 446, 451) > 0

			If (doPrint) Then
				' Extended properties are skipped when the collection holds exactly one entry
				' whose name compares equal (result 0) to a fixed resource string. For example,
				' two entries, or one entry with another name, leave checkFlag False, so the
				' option decides.
				checkFlag = (ObjectAccessors.GetCollectionCount(SQLServerPrint.ColorEventArgs.GetExtendedProperties(rule, 497, 415), 315, 326) = 1) And _
					(PrintPreviewBuilder2.CompareStrings(UtilityModule.GetObjectName(ViewPrinter.GetExtendedProperty(SQLServerPrint.ColorEventArgs.GetExtendedProperties(rule, 611, 525), 0, 659, 738), 615, 543), _
						ObjectPrintPreview.DecodeResourceString(676699358, 4), True, 142, 181) = 0)

				If Not (checkFlag) Then
					checkFlag = settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not (PrintGlobals.IsOutputCancelled)

					'PRINT THE EXTENDED PROPERTIES
					If (checkFlag) Then
						Call RenderExtendedProperties(rule)
					End If
				End If
			End If

			AppendLine(LanguageRegistry.DecodeString(757235931, 2))

			Call PrintGlobals.DoEvents()
			' Setting rule to Nothing only drops the local reference; because rule is passed
			' ByVal, the caller's variable is unaffected.
			rule = Nothing

			grid = Nothing
			fontItem = Nothing
			AppendLine(LanguageRegistry.DecodeString(757235930, 3))

		Catch ex As Exception
			Call PrintGlobals.LogError(ex, procName)
		End Try

	End Sub

	''' <summary>
	''' Renders the message first, then the script below it. Nothing is rendered once the output is cancelled.
	''' </summary>
	Private Sub OutputScript(ByVal script As String)

		Dim procName As String = LanguageRegistry.DecodeString(757235933, 4)

		Dim caption As String
		Dim title As String
		Dim skip As Boolean

		Try

			Call PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207277, 4), EncodedStrings.LookupString(1149207148, 0), LanguageRegistry.DecodeString(757235921, 8))

			caption = LanguageRegistry.DecodeString(757235921, 8)
			title = LanguageRegistry.DecodeString(757235934, 7)
			skip = PrintGlobals.IsOutputCancelled

			If (skip) Then
				Exit Sub
			End If

			Call RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699631, 7)))

			'SET THE BASE PATH
			Call RenderSourceScript(script, True)

			Call PrintGlobals.DoEvents()

		Catch ex As Exception
			' As in PrintRuleDetails, failures are logged under procName and not rethrown.
			Call PrintGlobals.LogError(ex, procName)
		End Try

	End Sub

	''' <summary>
	''' Each shared helper from here on forwards to one member of its first argument. Only
	''' IsNumericOrNothing, GetDatabasePermission and SubscribeFormActivation let the key pair
	''' change what happens.
	''' </summary>
	Friend Shared Function GetRows(ByVal table As DataTable, ByVal key1 As Integer, ByVal key2 As Integer) As DataRowCollection
		Return table.Rows
	End Function

	''' <summary>
	''' If the key XOR is 96, this tests for Nothing; any other value tests for a number. For
	''' example, key1 32 and key2 64 give 96, so a Nothing value returns True, while key1 1 and key2
	''' 2 give 3, so "12" returns True.
	''' </summary>
	Friend Shared Function IsNumericOrNothing(ByVal value As Object, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
		If (key2 Xor key1) = 96 Then
			Return IsNothing(value)
		End If
		Return IsNumeric(value)
	End Function

	Friend Shared Function GetSchemaOwner(ByVal schema As Schema, ByVal key1 As Integer, ByVal key2 As Integer) As String
		Return schema.Owner
	End Function

	Friend Shared Sub SetLabelImeMode(ByVal label As Label, ByVal mode As ImeMode, ByVal key1 As Integer, ByVal key2 As Integer)
		label.ImeMode = mode
	End Sub

	''' <summary>
	''' Integer.Parse throws FormatException for text the styles reject and OverflowException for
	''' values outside the Int32 range; it never returns a default value.
	''' </summary>
	Friend Shared Function ParseInteger(ByVal text As String, ByVal styles As NumberStyles, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
		Return Integer.Parse(text, styles)
	End Function

	Friend Shared Sub SetRightToLeft(ByVal control As Control, ByVal value As RightToLeft, ByVal key1 As Integer, ByVal key2 As Integer)
		control.RightToLeft = value
	End Sub

	Friend Shared Sub SetReadOnly(ByVal textBox As TextBoxBase, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
		textBox.ReadOnly = value
	End Sub

	Friend Shared Sub SetTextAlign(ByVal textBox As TextBox, ByVal alignment As HorizontalAlignment, ByVal key1 As Integer, ByVal key2 As Integer)
		textBox.TextAlign = alignment
	End Sub

	Friend Shared Function GetSortedCount(ByVal list As SortedList, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
		Return list.Count
	End Function

	Friend Shared Function DiscoverDependencyTree(ByVal walker As DependencyWalker, ByVal objects As SqlSmoObject(), ByVal dependencyType As DependencyType, ByVal key1 As Integer, ByVal key2 As Integer) As DependencyTree
		' Returns the tree that DependencyWalker builds for the given objects, in the direction
		' set by dependencyType.
		Return walker.DiscoverDependencies(objects, dependencyType)
	End Function

	Friend Shared Function GetPermissionText(ByVal permissions As PermissionSetBase, ByVal key1 As Integer, ByVal key2 As Integer) As String
		Return permissions.ToString()
	End Function

	Friend Shared Sub SetDrawConnectingLines(ByVal sourceCode As S1RenderSourceCode, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
		sourceCode.DrawConnectingLines = value
	End Sub

	Friend Shared Function GetDatabasePermission(ByVal permissions As DatabasePermissionSet, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
		' The key XOR picks one of nine permission flags, with 90 through 98 in the order listed.
		' For example, key1 3 and key2 89 give 90, which returns
		' AlterAnyDatabaseEventNotification. Any other result, such as key1 0 and key2 0 giving 0,
		' falls through to Insert.
		Select Case key2 Xor key1
			Case 90
				Return permissions.AlterAnyDatabaseEventNotification
			Case 91
				Return permissions.AlterAnyRemoteServiceBinding
			Case 92
				Return permissions.AlterAnyService
			Case 93
				Return permissions.AlterAnyUser
			Case 94
				Return permissions.Checkpoint
			Case 95
				Return permissions.CreateDatabaseDdlEventNotification
			Case 96
				Return permissions.CreateDefault
			Case 97
				Return permissions.CreateType
			Case 98
				Return permissions.CreateXmlSchemaCollection
			Case Else
				Return permissions.Insert
		End Select
	End Function

	Friend Shared Function ChangeObjectType(ByVal value As Object, ByVal targetType As Type, ByVal key1 As Integer, ByVal key2 As Integer) As Object
		' CTypeDynamic converts at run time and throws InvalidCastException when no conversion to
		' targetType exists.
		Return CTypeDynamic(value, targetType)
	End Function

	Friend Shared Sub SubscribeFormActivation(ByVal form As Form, ByVal handler As EventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
		' If the key XOR is 79, the handler is attached to Shown, which fires only the first time
		' the form is displayed; for example, key1 64 and key2 15 give 79. Any other value
		' attaches it to Activated, which fires on every activation, so the handler can run many
		' times.
		If (key2 Xor key1) = 79 Then
			AddHandler form.Shown, handler
		Else
			AddHandler form.Activated, handler
		End If
	End Sub

	Friend Shared Sub SetUseVisualStyleBackColor(ByVal button As ButtonBase, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
		button.UseVisualStyleBackColor = value
	End Sub

	Friend Shared Function GetLoginPermissions(ByVal login As Login, ByVal key1 As Integer, ByVal key2 As Integer) As ObjectPermissionInfo()
		Return login.EnumObjectPermissions()
	End Function

	Friend Shared Function GetCollectionEnumerator(ByVal collection As InternalDataCollectionBase, ByVal key1 As Integer, ByVal key2 As Integer) As IEnumerator
		Return collection.GetEnumerator()
	End Function

	Friend Shared Function IsSwitchEnabled(ByVal booleanSwitch As BooleanSwitch, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
		Return booleanSwitch.Enabled
	End Function

	Friend Shared Function IsSameType(ByVal first As Type, ByVal second As Type, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
		Return first.Equals(second)
	End Function

	Friend Shared Function GetProgressMaximum(ByVal progress As ProgressBar, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
		Return progress.Maximum
	End Function

	Friend Shared Sub SetTabLocation(ByVal page As TabPage, ByVal location As Point, ByVal key1 As Integer, ByVal key2 As Integer)
		page.Location = location
	End Sub

	Friend Shared Function GetNodeFullPath(ByVal node As TreeNode, ByVal key1 As Integer, ByVal key2 As Integer) As String
		Return node.FullPath
	End Function

	Friend Shared Sub SetColorMode(ByVal document As S1PrintDocument, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
		document.ColorMode = value
	End Sub

	Friend Shared Sub SetMaximumValue(ByVal upDown As NumericUpDown, ByVal value As Decimal, ByVal key1 As Integer, ByVal key2 As Integer)
		upDown.Maximum = value
	End Sub

	Friend Shared Function GetRectangleY(ByRef rect As Rectangle, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
		Return rect.Y
	End Function

	Friend Shared Sub OpenFileHandle(ByVal fileNumber As Integer, ByVal fileName As String, ByVal mode As OpenMode, ByVal access As OpenAccess, ByVal share As OpenShare, ByVal recordLength As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
		' Uses the Visual Basic file-number model: fileNumber must not already be open, and later
		' reads, writes and FileClose must use the same number.
		FileOpen(fileNumber, fileName, mode, access, share, recordLength)
	End Sub

End Class
