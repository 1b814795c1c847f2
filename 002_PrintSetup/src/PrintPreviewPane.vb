' Builds the print-preview section for one SMO Default object inside a C1 preview document. The
' constructor creates one render area, passes it to the base ReportBuilder's Initialize and
' attaches it to the owner document's body. PrintSelectedObject then fills that area in a fixed
' order: tree-node heading, properties, extended properties, bound columns, bound data types and
' script, each gated by the user's detail options for the object's type. PrintSelectedObject,
' PrintColumns and PrintDataTypes each record the current database and object in PrintGlobals
' before rendering. Every section method logs its own exceptions through PrintGlobals.LogError
' instead of rethrowing, so a failing section returns quietly to its caller. The shared helpers at
' the end are thin wrappers over library members whose two trailing integer arguments are ignored,
' except in GetRectangleExtent.
Option Compare Text
Option Strict Off
Option Explicit On

Imports S1PrintPreviewControl
Imports C1.C1Preview
Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' Print preview section for one SQL Server default object. Every section checks
''' PrintGlobals.IsOutputCancelled first, so setting that flag stops output between sections.
''' </summary>
Friend NotInheritable Class PrintPreviewPane
	Inherits ReportBuilder

#Region "Class Members"
    ''' <summary>
    ''' The single render area every section of this pane writes into; grids built by PrintColumns
    ''' and PrintDataTypes are added to its Children.
    ''' </summary>
    Private mo_RenderHolder As RolePrintPreview.RenderHolder
#End Region

#Region "Methods"
    ''' <summary>
    ''' The shared constructor runs once, before the first instance is created or any shared helper
    ''' is called, so the resource resolver is registered before any rendering starts.
    ''' </summary>
    Shared Sub New()
        ApplicationRolePrinter.RegisterResourceResolver()
    End Sub

    ''' <summary>
    ''' The render area must exist before Initialize, because Initialize receives it as the target
    ''' for this builder's output.
    ''' </summary>
    Friend Sub New(ByVal oOwner As S1PrintDocument, ByVal oParentForm As System.Windows.Forms.Form, ByVal oPrintParams As PrintIndexBuilder, ByVal oObject As TocBuilder)
        mo_RenderHolder.RenderArea = New S1RenderArea(oOwner)
        Me.Initialize(oOwner, mo_RenderHolder.RenderArea, oParentForm, oPrintParams, oObject)

        ' Attaches the render area to the children of the owner's document body, which puts this
        ' section into the preview after Initialize has set it up.
        Call ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(oOwner, 277, 346), 979, 940).Add(mo_RenderHolder.RenderArea)
    End Sub

    Friend Sub PrintSelectedObject(ByVal oObject As [Default], ByVal oNode As System.Windows.Forms.TreeNode)

        'the name of this method
        Dim sMethodName As String = LanguageRegistry.DecodeString(757235931, 2)
        ' The outer Try turns any failure in this section into a log entry through LogError, so
        ' the caller's loop over objects keeps going.
        Try
            Call PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149206936, 7), ObjectPrintPreview.DecodeString(273804311, 1), LanguageRegistry.DecodeString(757235928, 1))

            '*** STEP 1 initialization ***
            Dim oTagValues As PrintGlobals.SortedListHolder
            Dim fontText As clsFontItem
            Dim oGrid As S1RenderGrid

            Dim strScript As New ArrayList
            Dim sText As String = LanguageRegistry.DecodeString(757235921, 8)
            Dim retVal As String = LanguageRegistry.DecodeString(757235929, 0)

            ' The cancel flag is checked again after each costly step, so a cancel requested while
            ' the previous step ran (for example during a DoEvents) takes effect at the next
            ' check.
            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' The detail options are looked up by the object's type name; every later section in
            ' this method is gated by flags from this entry.
            oTagValues = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(oObject, 909, 963))

            ' These globals are shared state that later rendering calls read, so they must be set
            ' before any section is rendered.
            PrintGlobals.CurrentDatabase = TablePrintReport.GetParentDatabase(oObject, 615, 586)
            PrintGlobals.CurrentObject = oObject

            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            '*** STEP 2 ***
            oGrid = PrintGlobals.CreateRenderGrid(mo_RenderHolder.RenderArea)
            ' Whether this object starts on a new page comes from the user's options and is
            ' applied before the heading, so the break falls before the tree-node heading.
            Me.ApplyPageSetup(oTagValues.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            ' Renders the heading for the tree node before any detail section, so every detail
            ' below appears under it.
            Me.RenderTreeNode(oNode, oObject, True, sText)

            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            ' Properties are not rechecked against cancel here; the check just above covers them.
            If oTagValues.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                Call Me.RenderProperties(oObject)
            End If

            ' Failures while reading or rendering extended properties are caught and dropped so
            ' the bound columns, data types and script sections still run.
            Try
                If ObjectAccessors.GetCollectionCount(SQLServerPrint.ColorEventArgs.GetExtendedProperties(oObject, 610, 524), 588, 561) > 0 Then
                    ' Extended properties are skipped when the object has exactly one and its name
                    ' matches a fixed string. VB's And does not short-circuit, so index 0 is read
                    ' even when the count is above 1; the outer count > 0 check keeps that index
                    ' valid.
                    If Not (ObjectAccessors.GetCollectionCount(SQLServerPrint.ColorEventArgs.GetExtendedProperties(oObject, 706, 684), 898, 1023) = 1 And PrintPreviewBuilder2.CompareStrings(UtilityModule.GetObjectName(ViewPrinter.GetExtendedProperty(SQLServerPrint.ColorEventArgs.GetExtendedProperties(oObject, 554, 580), 0, 764, 653), 232, 144), ObjectPrintPreview.DecodeResourceString(676699359, 5), True, 963, 1016) = 0) Then
                        ' Both the detail flag and the cancel flag must allow output. The same
                        ' gate is used for the bound columns, data types and script sections
                        ' below.
                        If oTagValues.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsOutputCancelled Then
                            Call Me.RenderExtendedProperties(oObject)
                        End If
                    End If
                End If
            Catch ExtEx As Exception
            End Try

            '*** STEP 3 ***
            If oTagValues.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintBoundColumns) And Not PrintGlobals.IsOutputCancelled Then
                Call Me.PrintColumns(oObject)
            End If

            ' Runs after PrintColumns, so bound data types always follow bound columns in the
            ' preview.
            If oTagValues.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintBoundDataTypes) And Not PrintGlobals.IsOutputCancelled Then
                Call Me.PrintDataTypes(oObject)
            End If

            If oTagValues.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintScript) And Not PrintGlobals.IsOutputCancelled Then
                ' The script is printed only when this property's value differs from a fixed
                ' string; when they are equal, the whole block is skipped.
                If Not (PrintPreviewBuilder2.CompareStrings(My.MyComputer.GetPropertyString(ObjectAccessors.GetPropertyByName(TablePrintReport.GetProperties(oObject, 990, 937), EncodedStrings.LookupString(1149208880, 6), 194, 156), 588, 595), LanguageRegistry.DecodeString(757235933, 4), True, 109, 86) = 0) Then

                    ' Splits another property value on "/"; for a value such as "a/b/c/d",
                    ' words(3) is "d", and only that fourth segment is passed on.
                    Dim words() As String = SQLServerPrint.clsMessages.SplitString(My.MyComputer.GetPropertyString(ObjectAccessors.GetPropertyByName(TablePrintReport.GetProperties(oObject, 400, 487), EncodedStrings.LookupString(1149208885, 3), 638, 544), 224, 255), New Char() {"/"c}, 145, 208)
                    ' Values with fewer than four segments (for example "a/b/c") produce no script
                    ' output.
                    If words.Length >= 4 Then
                        Me.PrintScript(PrintGlobals.ExtractBetween(words(3), ObjectPrintPreview.DecodeResourceString(676698768, 4)))
                    End If

                End If
            End If

            AppendLine(LanguageRegistry.DecodeString(757235931, 2))
            PrintGlobals.DoEvents()
            ' oObject is passed ByVal, so clearing it here only releases this method's copy; the
            ' caller's reference is unchanged.
            oObject = Nothing

            oGrid = Nothing
            fontText = Nothing
            AppendLine(LanguageRegistry.DecodeString(757235928, 1))

        Catch GenEx As Exception
            ' sMethodName is passed with the exception so the log entry identifies this section.
            Call PrintGlobals.LogError(GenEx, sMethodName)
        End Try

    End Sub

    ''' <summary>
    ''' Renders a fixed heading followed by the given script text. It is reached only through
    ''' PrintSelectedObject after that method has set the current object.
    ''' </summary>
    Private Sub PrintScript(ByVal Script As String)

        'the name of this method
        Dim sMethodName As String = LanguageRegistry.DecodeString(757235935, 6)
        Try
            Call PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149206936, 7), EncodedStrings.LookupString(1149207150, 2), LanguageRegistry.DecodeString(757235932, 5))

            '*** STEP 1 initialization ***
            Dim retVal As String = LanguageRegistry.DecodeString(757235933, 4)
            Dim sCurrentFilePath As String = LanguageRegistry.DecodeString(757235933, 4)

            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            ' RenderErrorMessage is used here to print the section heading text from the
            ' output-layout form messages, not an actual error.
            Call Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699630, 6), New Object() {}))

            '*** STEP 2 ***
            Call Me.RenderSourceScript(Script, True)
            ' DoEvents lets the UI process pending messages, including a cancel request, after the
            ' possibly long script render.
            Call PrintGlobals.DoEvents()

        Catch GenEx As Exception
            Call PrintGlobals.LogError(GenEx, sMethodName)
        End Try

    End Sub

    ''' <summary>
    ''' Friend so it can be called on its own; it therefore sets the current database and object
    ''' itself instead of relying on PrintSelectedObject.
    ''' </summary>
    Friend Sub PrintColumns(ByVal oDefault As [Default])
        'the name of this method
        Dim sMethodName As String = LanguageRegistry.DecodeString(757235934, 7)
        Try
            Call PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149206940, 3), PrintPreviewBuilder2.DecodeString(1710165796, 3), LanguageRegistry.DecodeString(757235933, 4))

            'Initial settings for this object
            Dim fontText As clsFontItem
            Dim oGrid As S1RenderGrid
            Dim oCell As RenderObject
            Dim oTagValues As PrintGlobals.SortedListHolder
            Dim dbItems As New Collection
            Dim sText As String = LanguageRegistry.DecodeString(757235921, 8)

            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            oTagValues = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(oDefault, 598, 536))

            PrintGlobals.CurrentDatabase = TablePrintReport.GetParentDatabase(oDefault, 986, 1015)
            PrintGlobals.CurrentObject = oDefault
            ' The heading is rendered before the bound columns are fetched, so it appears even
            ' when there are none.
            Call Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710165770, 0), New Object() {}))

            ' Columns are rendered only through these SMO objects, each of which is cast to Column
            ' below; an element of another type would raise an InvalidCastException that the outer
            ' Catch logs.
            Dim oBoundColumns() As SqlSmoObject = RolePrintPreview.GetBoundColumns(oDefault, 230, 167)
            ' With no bound columns, only header text follows the heading and no grid is built.
            If oBoundColumns.Length = 0 Then
                Me.AddHeaderText()
            Else
                ' The grid has two columns, column name and parent object, matching the
                ' two-element arrays appended per row below.
                oGrid = PrintGlobals.CreateRenderGrid(mo_RenderHolder.RenderArea)
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149207157, 8), New Object() {}), 881, 842)
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238143, 0), New Object() {}), 462, 498)

                Dim oColumn As Column
                Dim e1 As SqlSmoObject
                ' The columns are copied into a VB Collection so they can be sorted by a key
                ' before any row is built.
                For Each e1 In oBoundColumns
                    oColumn = CType(e1, Column)
                    Call LanguageRegistry.AddToCollection(dbItems, oColumn, Nothing, Nothing, Nothing, 206, 167)
                Next e1

                Call PrintGlobals.SortCollection(dbItems, ObjectPrintPreview.DecodeResourceString(676699785, 6), True, LanguageRegistry.DecodeString(757235934, 7))

                ' VB Collection indexes start at 1, so the loop runs from 1 through the item
                ' count.
                For count As Integer = 1 To UserPrintReport.CountItems(dbItems, 535, 543)

                    oColumn = CType(ImageResources.GetCollectionItem(dbItems, count, 323, 297), Column)

                    ' Each row holds the column's name and the text form of its parent object,
                    ' giving one grid row per bound column.
                    oCell = PrintPreviewHelper.AppendCellText(oGrid, New String() {ObjectAccessors.GetColumnName(oColumn, 234, 158), ObjectDetailsPrintForm.ToText(ObjectPrintPreview.GetParentObject(oColumn, 731, 727), 828, 815)}, 590, 631)

                    ' The cell is registered under the column name, so a later lookup by that name
                    ' reaches this row.
                    Me.RegisterRenderObject(ObjectAccessors.GetColumnName(oColumn, 344, 300), oCell)
                    PrintPreviewBuilder2.InsertGridRow(oGrid, 364, 330)

                    ' Leaving here skips adding the grid to the render area, so the rows already
                    ' built do not appear. It also skips DoEvents.
                    If PrintGlobals.IsOutputCancelled Then
                        Exit Sub
                    End If

                    ' The printing state is set again after every row, so it reads object details
                    ' whatever the row calls above changed it to.
                    PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
                Next count

                ' The grid joins the render area only after all rows are built; an early exit on
                ' cancel leaves it out.
                mo_RenderHolder.RenderArea.Children.Add(oGrid)

            End If

            PrintGlobals.DoEvents()
            oGrid = Nothing
            fontText = Nothing
            AppendLine(LanguageRegistry.DecodeString(757235931, 2))

        Catch GenEx As Exception
            Call PrintGlobals.LogError(GenEx, sMethodName)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors PrintColumns for user-defined data types bound to the default, but the second grid
    ''' column shows the database of the data type.
    ''' </summary>
    Private Sub PrintDataTypes(ByVal oDefault As [Default])
        'the name of this method
        Dim sMethodName As String = LanguageRegistry.DecodeString(757235934, 7)
        Try
            Call PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149206943, 0), LanguageRegistry.DecodeString(757238114, 0), LanguageRegistry.DecodeString(757235935, 6))

            'Initial settings for this object
            Dim fontText As clsFontItem
            Dim oGrid As S1RenderGrid
            Dim oCell As RenderObject
            Dim oTagValues As PrintGlobals.SortedListHolder
            Dim dbItems As New Collection
            Dim sText As String = LanguageRegistry.DecodeString(757235932, 5)

            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            oTagValues = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(oDefault, 941, 995))

            PrintGlobals.CurrentDatabase = TablePrintReport.GetParentDatabase(oDefault, 865, 844)
            PrintGlobals.CurrentObject = oDefault

            ' Unlike PrintColumns, the bound items are fetched before the heading is rendered, so
            ' a failure here logs an error and no heading appears.
            Dim oBoundTypes() As SqlSmoObject = UtilityModule.GetBoundDataTypes(oDefault, 560, 541)
            Call Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555216690, 5), New Object() {}))

            ' The heading has already been rendered, so an empty result still shows the heading
            ' followed by header text.
            If oBoundTypes.Length = 0 Then
                Me.AddHeaderText()
            Else
                oGrid = PrintGlobals.CreateRenderGrid(mo_RenderHolder.RenderArea)
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710165791, 4), New Object() {}), 817, 778)
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676698780, 1), New Object() {}), 154, 166)

                Dim oDataType As UserDefinedDataType
                Dim e1 As SqlSmoObject
                For Each e1 In oBoundTypes
                    oDataType = CType(e1, UserDefinedDataType)
                    Call LanguageRegistry.AddToCollection(dbItems, oDataType, Nothing, Nothing, Nothing, 165, 204)
                Next e1

                ' Sorting happens on the Collection before rows are built, so the grid rows come
                ' out in sorted order.
                Call PrintGlobals.SortCollection(dbItems, ObjectPrintPreview.DecodeResourceString(676699784, 7), True, LanguageRegistry.DecodeString(757235933, 4))

                For count As Integer = 1 To UserPrintReport.CountItems(dbItems, 270, 262)

                    oDataType = CType(ImageResources.GetCollectionItem(dbItems, count, 640, 746), UserDefinedDataType)

                    ' Each row holds the data type name and the text of its database; the same
                    ' name is then used to register the cell.
                    oCell = PrintPreviewHelper.AppendCellText(oGrid, New String() {SQLServerPrint.ColorEventArgs.GetDataTypeName(oDataType, 877, 819), ObjectDetailsPrintForm.ToText(RolePrintPreview.GetDataTypeDatabase(oDataType, 833, 788), 229, 246)}, 146, 171)

                    Me.RegisterRenderObject(SQLServerPrint.ColorEventArgs.GetDataTypeName(oDataType, 676, 762), oCell)
                    PrintPreviewBuilder2.InsertGridRow(oGrid, 899, 933)

                    ' Cancelling here drops the partly built grid and skips the DoEvents and the
                    ' closing AppendLine below.
                    If PrintGlobals.IsOutputCancelled Then
                        Exit Sub
                    End If

                    PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
                Next count

                ' Adding the finished grid is what makes the data type rows visible in the
                ' preview.
                mo_RenderHolder.RenderArea.Children.Add(oGrid)

            End If

            PrintGlobals.DoEvents()
            oGrid = Nothing
            fontText = Nothing
            AppendLine(LanguageRegistry.DecodeString(757235935, 6))

        Catch GenEx As Exception
            Call PrintGlobals.LogError(GenEx, sMethodName)
        End Try
    End Sub
#End Region

#Region "Helpers"
    ''' <summary>
    ''' Hashtable.Add throws an ArgumentException when the key already exists and an
    ''' ArgumentNullException for a null key; neither is caught here.
    ''' </summary>
    Friend Shared Sub AddEntry(ByVal table As Hashtable, ByVal key As Object, ByVal value As Object, ByVal key1 As Integer, ByVal key2 As Integer)
        table.Add(key, value)
    End Sub

    ''' <summary>
    ''' Math.Round with no mode rounds halves to the nearest even number: 2.5 becomes 2 and 3.5
    ''' becomes 4.
    ''' </summary>
    Friend Shared Function RoundValue(ByVal value As Double, ByVal key1 As Integer, ByVal key2 As Integer) As Double
        Return Math.Round(value)
    End Function

    Friend Shared Function GetFontStyle(ByVal document As S1PrintDocument, ByVal font As enFonts, ByVal key1 As Integer, ByVal key2 As Integer) As Style
        Return document.getStyle(font)
    End Function

    Friend Shared Function EnumDatabaseObjects(ByVal database As Database, ByVal types As DatabaseObjectTypes, ByVal order As Microsoft.SqlServer.Management.Smo.SortOrder, ByVal key1 As Integer, ByVal key2 As Integer) As DataTable
        Return database.EnumObjects(types, order)
    End Function

    Friend Shared Sub SetImeMode(ByVal picture As PictureBox, ByVal mode As ImeMode, ByVal key1 As Integer, ByVal key2 As Integer)
        picture.ImeMode = mode
    End Sub

    ''' <summary>
    ''' RichTextBox.Find returns the start index of the match, or -1 when the text is not found.
    ''' </summary>
    Friend Shared Function FindText(ByVal textBox As RichTextBox, ByVal text As String, ByVal options As RichTextBoxFinds, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Return textBox.Find(text, options)
    End Function

    Friend Shared Function GetWaitCursor(ByVal key1 As Integer, ByVal key2 As Integer) As Cursor
        Return Cursors.WaitCursor
    End Function

    Friend Shared Sub SetLayoutChangeBefore(ByVal renderObject As RenderObject, ByVal layoutChange As LayoutChangeBase, ByVal key1 As Integer, ByVal key2 As Integer)
        renderObject.LayoutChangeBefore = layoutChange
    End Sub

    Friend Shared Function GetPageLayout(ByVal newPage As LayoutChangeNewPage, ByVal key1 As Integer, ByVal key2 As Integer) As PageLayout
        Return newPage.PageLayout
    End Function

    Friend Shared Sub SetBreakBefore(ByVal renderObject As RenderObject, ByVal breakValue As BreakEnum, ByVal key1 As Integer, ByVal key2 As Integer)
        renderObject.BreakBefore = breakValue
    End Sub

    ''' <summary>
    ''' This is the only helper that uses its keys: when key1 Xor key2 is 37 (for example 32 and 5)
    ''' it returns Right, which is X plus Width; otherwise it returns Width. With X=10 and Width=50
    ''' that gives 60 or 50. The rectangle is passed ByRef but not changed.
    ''' </summary>
    Friend Shared Function GetRectangleExtent(ByRef rect As Rectangle, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        If (key2 Xor key1) = 37 Then
            Return rect.Right
        End If
        Return rect.Width
    End Function

    Friend Shared Function GetPropertyValue(ByVal prop As [Property], ByVal key1 As Integer, ByVal key2 As Integer) As Object
        Return prop.Value
    End Function

    Friend Shared Function GetObjectState(ByVal smoObject As SmoObjectBase, ByVal key1 As Integer, ByVal key2 As Integer) As SqlSmoState
        Return smoObject.State
    End Function

    ''' <summary>
    ''' Returns False once the enumerator has moved past the last string.
    ''' </summary>
    Friend Shared Function MoveNextString(ByVal enumerator As System.Collections.Specialized.StringEnumerator, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return enumerator.MoveNext()
    End Function

    Friend Shared Function GetFontItem(ByVal items As clsFontItems, ByVal font As enFonts, ByVal key1 As Integer, ByVal key2 As Integer) As clsFontItem
        Return items.Font(font)
    End Function

    Friend Shared Function GetControlBounds(ByVal ctrl As Control, ByVal key1 As Integer, ByVal key2 As Integer) As Rectangle
        Return ctrl.Bounds
    End Function

    Friend Shared Sub AppendCell(ByVal grid As S1RenderGrid, ByVal cell As RenderObject, ByVal key1 As Integer, ByVal key2 As Integer)
        grid.AppendCellObject(cell)
    End Sub

    Friend Shared Function IsVisible(ByVal ctrl As Control, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return ctrl.Visible
    End Function

    Friend Shared Function GetCheckState(ByVal box As CheckBox, ByVal key1 As Integer, ByVal key2 As Integer) As CheckState
        Return box.CheckState
    End Function

    Friend Shared Sub SetControlTag(ByVal ctrl As Control, ByVal tag As Object, ByVal key1 As Integer, ByVal key2 As Integer)
        ctrl.Tag = tag
    End Sub

    ''' <summary>
    ''' Returns the index at which the style was added to the collection.
    ''' </summary>
    Friend Shared Function AddColumnStyle(ByVal styles As TableLayoutColumnStyleCollection, ByVal columnStyle As ColumnStyle, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Return styles.Add(columnStyle)
    End Function

    ''' <summary>
    ''' Asc returns the code of the first character only and raises an ArgumentException for an
    ''' empty string.
    ''' </summary>
    Friend Shared Function GetCharCode(ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Return Asc(text)
    End Function

    Friend Shared Sub SetButtonTag(ByVal button As ToolBarButton, ByVal tag As Object, ByVal key1 As Integer, ByVal key2 As Integer)
        button.Tag = tag
    End Sub

    ''' <summary>
    ''' Each call adds one more subscription, so calling it twice for the same handler makes the
    ''' handler run twice per LongOperation event.
    ''' </summary>
    Friend Shared Sub AddLongOperationHandler(ByVal document As C1MultiDocument, ByVal handler As LongOperationEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        AddHandler document.LongOperation, handler
    End Sub

    Friend Shared Function GetPrinterName(ByVal document As S1PrintDocument, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return document.Printer
    End Function

    Friend Shared Function IsConnectionOpen(ByVal connection As Microsoft.SqlServer.Management.Common.ConnectionManager, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return connection.IsOpen
    End Function

    ''' <summary>
    ''' Only placeholders {0} to {2} are valid in the format; a higher index raises a
    ''' FormatException.
    ''' </summary>
    Friend Shared Function FormatString(ByVal format As String, ByVal arg0 As Object, ByVal arg1 As Object, ByVal arg2 As Object, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return String.Format(format, arg0, arg1, arg2)
    End Function

    Friend Shared Function IsCodeFont(ByVal item As clsFontItem, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return item.isCodeFont
    End Function

    Friend Shared Function GetStoredProcedureSchema(ByVal procedure As StoredProcedure, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return procedure.Schema
    End Function

    Friend Shared Function GetFunctionSchema(ByVal userFunction As UserDefinedFunction, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return userFunction.Schema
    End Function
#End Region
End Class
