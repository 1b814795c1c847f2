' Builds the print-preview output for a SQL Server database role as rendered objects added to a
' shared document body. The constructor creates one render area, hands it to the inherited
' Initialize and attaches it to the body. PrintRole then publishes the role and its database
' through PrintGlobals and writes the enabled sections in a fixed order: heading node, properties,
' extended properties, owned schemas, members and object permissions. Each step rechecks
' PrintGlobals.IsOutputCancelled and logs its own errors. The shared accessors at the end each
' forward to one property or call, but only after the two key arguments pass a check.
Option Compare Text

#Region " Imports "

Imports System.Collections.Specialized
Imports System.Drawing.Printing

Imports Microsoft.SqlServer.Management.Smo

Imports C1.C1Preview

Imports S1PrintPreviewControl

#End Region

''' <summary>
''' Relies on inherited ReportBuilder members such as Initialize, ApplyPageSetup, RenderTreeNode,
''' CreateUnitObject and RegisterRenderObject to lay out every section into the render area held in
''' m_Holder.
''' </summary>
Friend NotInheritable Class RolePrintPreview
    Inherits ReportBuilder

    ''' <summary>
    ''' A structure held in a field, so writing m_Holder.RenderArea changes the stored value in
    ''' place rather than a temporary copy. Every Print method renders into this one area.
    ''' </summary>
    Private m_Holder As RenderHolder

    ''' <summary>
    ''' Runs once, before the first instance or shared member of this class is used, so the resolver
    ''' is registered before any role output is built.
    ''' </summary>
    Shared Sub New()
        ApplicationRolePrinter.RegisterResourceResolver()
    End Sub

    ''' <summary>
    ''' The render area must be created before Initialize, which receives it, and is attached to the
    ''' document body only afterwards. Rendering therefore always targets an area that already
    ''' belongs to objDocument.
    ''' </summary>
    Friend Sub New(ByVal objDocument As S1PrintDocument, ByVal frmOwner As Form, ByVal objIndex As PrintIndexBuilder, ByVal objToc As TocBuilder)

        m_Holder.RenderArea = New S1RenderArea(objDocument)
        Initialize(objDocument, m_Holder.RenderArea, frmOwner, objIndex, objToc)
        ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(objDocument, 367, 288), 875, 788).Add(m_Holder.RenderArea)

    End Sub

#Region " DATABASE ROLE "

    '   Prints Database Role properties information
    Friend Sub PrintRole(ByVal R As DatabaseRole, ByVal objNode As TreeNode)

        Dim objDetails As PrintGlobals.SortedListHolder
        Dim strNodeText As String
        ' Label passed to LogError in the outer Catch so that logged failures identify this
        ' routine.
        Dim strProc As String = LanguageRegistry.DecodeString(757235935, 6)
        Dim strMessage As String
        Dim fiCaption As clsFontItem
        Dim grdGrid As S1RenderGrid
        Dim colItems As ArrayList

        Try

            '   Store details of this operation for messaging purposes
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207068, 5), ObjectPrintPreview.DecodeString(273804309, 3), LanguageRegistry.DecodeString(757235933, 4))

            '   Initialise
            colItems = New ArrayList
            strNodeText = LanguageRegistry.DecodeString(757235934, 7)
            strMessage = LanguageRegistry.DecodeString(757235933, 4)

            ' Every step returns early once PrintGlobals.IsOutputCancelled is True. The flag is
            ' checked again between steps so that no further output is added after it is set.
            If PrintGlobals.IsOutputCancelled Then
                ' Leaving here skips all output, including the closing AppendLine at the end.
                Exit Sub
            End If

            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' Looks up the options section for the object's type name; its IsDetailEnabled flags
            ' choose which of the later sections appear.
            objDetails = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(R, 396, 450))

            ' CurrentDatabase must be set before PrintOwnedSchemas runs, because that method
            ' enumerates schemas from PrintGlobals.CurrentDatabase rather than from the role.
            PrintGlobals.CurrentDatabase = SQLServerPrint.ColorEventArgs.GetParentDatabase(R, 579, 588)
            PrintGlobals.CurrentObject = R
            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            '   Start print control
            grdGrid = PrintGlobals.CreateRenderGrid(m_Holder.RenderArea)
            ' The page setup depends on whether the options ask for each object to start on a new
            ' page.
            ApplyPageSetup(objDetails.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            ' Renders the tree node as the heading before any detail section, so details always
            ' follow it.
            RenderTreeNode(objNode, R, True, strNodeText)
            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            '   Print Properties
            If objDetails.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                RenderProperties(R)
            End If

            '   Print extended properties
            Try

                ' Extended properties are considered only when at least one exists. Because the
                ' outer test guarantees a count above zero, reading item 0 in the next condition
                ' cannot go out of range.
                If ObjectAccessors.GetCollectionCount(ReportWriter.GetExtendedProperties(R, 907, 998), 59, 70) > 0 Then

                    ' When the role has exactly one extended property and its name compares equal
                    ' to a fixed resource string, the branch is empty and nothing is rendered.
                    ' With two or more properties, or one with another name, the ElseIf path
                    ' renders them when enabled. And is not short-circuiting, so both sides are
                    ' evaluated.
                    If ObjectAccessors.GetCollectionCount(ReportWriter.GetExtendedProperties(R, 991, 946), 307, 334) = 1 _
                            And PrintPreviewBuilder2.CompareStrings(UtilityModule.GetObjectName(ViewPrinter.GetExtendedProperty(ReportWriter.GetExtendedProperties(R, 631, 538), 0, 941, 988), 997, 925), ObjectPrintPreview.DecodeResourceString(676699352, 2), True, 804, 799) = 0 Then

                    ElseIf objDetails.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) _
                            And Not PrintGlobals.IsOutputCancelled Then
                        ' Any exception in this block is swallowed by the enclosing Try, so a
                        ' failure reading extended properties does not stop the schema, member and
                        ' permission sections.
                        RenderExtendedProperties(R)
                    End If

                End If

            Catch ex As Exception
            End Try

            '   Print role membership information
            If objDetails.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOwnedSchemas) _
                    And Not PrintGlobals.IsOutputCancelled Then
                ' Checks the cancel flag again before this section, and again before each section
                ' that follows.
                PrintOwnedSchemas(R)
            End If
            If objDetails.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintMembers) _
                    And Not PrintGlobals.IsOutputCancelled Then
                PrintRoleMembers(R)
            End If

            '   Print role securables information
            If objDetails.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintSecurables) _
                    And Not PrintGlobals.IsOutputCancelled Then
                ' Permissions come from the role's own EnumObjectPermissions result and are passed
                ' straight to the inherited list renderer.
                RenderPermissionList(R.EnumObjectPermissions())
            End If

            PrintGlobals.DoEvents()
            ' R is passed ByVal, so clearing it affects only this local reference, not the
            ' caller's variable.
            R = Nothing
            grdGrid = Nothing
            fiCaption = Nothing

            ' Written only when every step above completes without an early Exit Sub or an
            ' exception.
            AppendLine(LanguageRegistry.DecodeString(757235932, 5))

        Catch ex As Exception
            PrintGlobals.LogError(ex, strProc)

        End Try

    End Sub

    '   Prints the schemas owned by the role
    Private Sub PrintOwnedSchemas(ByVal R As DatabaseRole)

        Dim colSchemas As Collection
        Dim objSchema As Schema
        Dim rndObject As RenderObject
        Dim strProc As String = LanguageRegistry.DecodeString(757235935, 6)
        Dim rowSchema As DataRow
        Dim dtSchemas As DataTable

        Try

            '   Store details of this operation for messaging purposes
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207070, 7), EncodedStrings.LookupString(1149209489, 0), LanguageRegistry.DecodeString(757235930, 3))

            '   Initialise
            colSchemas = New Collection
            ' A cancel at this point returns before the section message is rendered, so the
            ' section leaves no trace in the output.
            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            ' Rendered before the list is built, so this message appears even when the role owns
            ' no schemas.
            RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710164129, 0), New Object() {}))

            '   Collect the schemas owned by this role
            dtSchemas = PrintPreviewPane.EnumDatabaseObjects(PrintGlobals.CurrentDatabase, DatabaseObjectTypes.Schema, Microsoft.SqlServer.Management.Smo.SortOrder.Name, 266, 318)
            ' Walks every schema in the current database, sorted by name, and keeps those whose
            ' owner matches the role's name. Because a Collection keeps insertion order, the
            ' printed list follows this name order.
            For Each rowSchema In PrintPreviewBuilder.GetRows(dtSchemas, 213, 196)

                ' Fetches the Schema object through a late-bound call on the database's schema
                ' collection, using a field read from the enumerated row as the argument.
                objSchema = CType(TablePrintReport.InvokeLateGet(RolePrinter.GetSchemas(PrintGlobals.CurrentDatabase, 716, 700), Nothing, LanguageRegistry.DecodeString(757236568, 5), New Object() {SQLServerPrint.ColorEventArgs.BoxedValueOf(My.MyComputer.GetRowField(rowSchema, ObjectPrintPreview.DecodeResourceString(676699790, 1), 1020, 905), 96, 9)}, Nothing, Nothing, Nothing, 34, 95), Schema)

                If PrintPreviewBuilder2.CompareStrings(PrintPreviewBuilder.GetSchemaOwner(objSchema, 690, 679), EncodedStrings.GetRoleName(R, 120, 125), True, 777, 818) = 0 Then
                    Try
                        ' Entries are keyed by schema name. Adding a name that is already present
                        ' throws, and the empty Catch ignores it, so each name is kept once and
                        ' the rest of the loop continues.
                        LanguageRegistry.AddToCollection(colSchemas, objSchema, ServerPrintReport.GetSchemaName(objSchema, 782, 862), Nothing, Nothing, 236, 133)
                    Catch ex As Exception
                    End Try
                End If

            Next

            '   Now print the list
            If UserPrintReport.CountItems(colSchemas, 64, 72) = 0 Then
                ' An empty result still produces header text instead of an empty list.
                AddHeaderText()
            Else
                For Each objSchema In colSchemas
                    rndObject = CreateUnitObject(ServerPrintReport.GetSchemaName(objSchema, 187, 235), CType(ViewPrinter.ResolveText(1555217925, 2), Unit))
                    ' Registers the rendered entry under the schema's Name property, while the
                    ' displayed text comes from GetSchemaName.
                    RegisterRenderObject(objSchema.Name, rndObject)
                Next
            End If

            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, strProc)

        End Try

    End Sub

    '   Prints the members of the role
    Private Sub PrintRoleMembers(ByVal R As DatabaseRole)

        Dim colMembers As StringCollection
        Dim intIndex As Integer
        Dim rndObject As RenderObject
        Dim strProc As String = LanguageRegistry.DecodeString(757235932, 5)

        Try

            '   Store details of this operation for messaging purposes
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207069, 4), PrintPreviewBuilder2.DecodeString(1710165945, 2), LanguageRegistry.DecodeString(757235921, 8))

            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            ' As with owned schemas, this message is rendered before the members are read, so it
            ' appears even when there are none.
            RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238069, 0), New Object() {}))

            colMembers = ApplicationRolePrinter.GetRoleMembers(R, 168, 152)
            ' A zero count gives header text only. Otherwise each member string is read by index
            ' from 0 to count minus 1; three members give indices 0, 1 and 2. Each is rendered and
            ' then registered under the same string.
            If ServerPrintReport.GetCount(colMembers, 473, 484) = 0 Then
                AddHeaderText()
            Else
                For intIndex = 0 To ServerPrintReport.GetCount(colMembers, 1019, 966) - 1
                    rndObject = CreateUnitObject(PrintPreviewHelper.GetStringAt(colMembers, intIndex, 670, 723), ApplicationRolePrinter.ToUnit(ViewPrinter.ResolveText(1555217935, 8), 873, 826))
                    RegisterRenderObject(PrintPreviewHelper.GetStringAt(colMembers, intIndex, 658, 735), rndObject)
                Next
            End If

            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, strProc)

        End Try

    End Sub

#End Region

#Region " Accessors "

    Friend Shared Function GetGridLines(ByVal objStyle As Style, ByVal key1 As Integer, ByVal key2 As Integer) As IGridLines
        ' Spins until key2 Xor key1 equals 100 and only then reads GridLines. The keys never
        ' change inside the loop, so any other pair never returns. This precondition, with its own
        ' value, holds for every accessor below.
        Do Until (key2 Xor key1) = 100
        Loop
        Return objStyle.GridLines
    End Function

    Friend Shared Function GetCurrentCulture(ByVal objThread As System.Threading.Thread, ByVal key1 As Integer, ByVal key2 As Integer) As System.Globalization.CultureInfo
        Do Until (key2 Xor key1) = 67
        Loop
        Return objThread.CurrentCulture
    End Function

    Friend Shared Sub SetLabelAlign(ByVal lblLabel As Label, ByVal Alignment As ContentAlignment, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Selects the property to set from the XOR of the keys: 86 sets ImageAlign and 85 sets
        ' TextAlign. Any other value enters an endless loop.
        Select Case key2 Xor key1
            Case 86
                lblLabel.ImageAlign = Alignment
            Case 85
                lblLabel.TextAlign = Alignment
            Case Else
                Do
                Loop
        End Select
    End Sub

    Friend Shared Function GetColorRed(ByRef Value As Color, ByVal key1 As Integer, ByVal key2 As Integer) As Byte
        Do Until (key2 Xor key1) = 31
        Loop
        Return Value.R
    End Function

    Friend Shared Function FindText(ByVal rtbBox As RichTextBox, ByVal Text As String, ByVal Start As Integer, ByVal Options As RichTextBoxFinds, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 96
        Loop
        Return rtbBox.Find(Text, Start, Options)
    End Function

    Friend Shared Sub SetTabStop(ByVal ctlTarget As Control, ByVal Value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 123
        Loop
        ctlTarget.TabStop = Value
    End Sub

    Friend Shared Function GetCustomFontItems(ByVal objFonts As clsFonts, ByVal key1 As Integer, ByVal key2 As Integer) As clsFontItems
        Do Until (key2 Xor key1) = 86
        Loop
        Return objFonts.CustomFontItems
    End Function

    Friend Shared Sub RemoveMouseMove(ByVal ctlTarget As Control, ByVal Handler As MouseEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 22
        Loop
        RemoveHandler ctlTarget.MouseMove, Handler
    End Sub

    Friend Shared Function GetGrantee(ByVal objPermission As PermissionInfo, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 82
        Loop
        Return objPermission.Grantee
    End Function

    Friend Shared Function HasDatabasePermission(ByVal objSet As DatabasePermissionSet, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        ' Maps the XOR of the keys, 104 through 116, onto 13 permission flags. For example, key1
        ' 100 and key2 12 give 104 and return AlterAnyApplicationRole. Values outside that range
        ' never return.
        Select Case key2 Xor key1
            Case 104
                Return objSet.AlterAnyApplicationRole
            Case 105
                Return objSet.AlterAnyAsymmetricKey
            Case 106
                Return objSet.AlterAnyContract
            Case 107
                Return objSet.AlterAnySymmetricKey
            Case 108
                Return objSet.Connect
            Case 109
                Return objSet.CreateAssembly
            Case 110
                Return objSet.CreateAsymmetricKey
            Case 111
                Return objSet.CreateMessageType
            Case 112
                Return objSet.CreateProcedure
            Case 113
                Return objSet.CreateSchema
            Case 114
                Return objSet.CreateSynonym
            Case 115
                Return objSet.Delete
            Case 116
                Return objSet.Execute
            Case Else
                Do
                Loop
        End Select
    End Function

    Friend Shared Function GetDefaultCursor(ByVal key1 As Integer, ByVal key2 As Integer) As Cursor
        Do Until (key2 Xor key1) = 7
        Loop
        Return Cursors.Default
    End Function

    Friend Shared Function GetBoundColumns(ByVal objRule As DefaultRuleBase, ByVal key1 As Integer, ByVal key2 As Integer) As SqlSmoObject()
        Do Until (key2 Xor key1) = 65
        Loop
        Return objRule.EnumBoundColumns()
    End Function

    Friend Shared Function GetDataTypeDatabase(ByVal objType As UserDefinedDataType, ByVal key1 As Integer, ByVal key2 As Integer) As Database
        Do Until (key2 Xor key1) = 85
        Loop
        Return objType.Parent
    End Function

    Friend Shared Sub CloseForm(ByVal frmTarget As Form, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 36
        Loop
        frmTarget.Close()
    End Sub

    Friend Shared Function GetSchemaDatabase(ByVal objSchema As Schema, ByVal key1 As Integer, ByVal key2 As Integer) As Database
        Do Until (key2 Xor key1) = 78
        Loop
        Return objSchema.Parent
    End Function

    Friend Shared Function IsColumnFlagSet(ByVal objColumn As Column, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        ' XOR 0 through 3 selects IsForeignKey, Identity, NotForReplication or InPrimaryKey. For
        ' example, keys 1 and 2 give 3 and return InPrimaryKey. Other values never return.
        Select Case key2 Xor key1
            Case 0
                Return objColumn.IsForeignKey
            Case 1
                Return objColumn.Identity
            Case 2
                Return objColumn.NotForReplication
            Case 3
                Return objColumn.InPrimaryKey
            Case Else
                Do
                Loop
        End Select
    End Function

    Friend Shared Function GetServerProcesses(ByVal objServer As Server, ByVal key1 As Integer, ByVal key2 As Integer) As DataTable
        Do Until (key2 Xor key1) = 2
        Loop
        Return objServer.EnumProcesses()
    End Function

    Friend Shared Function GetIndexedColumns(ByVal objIndex As Index, ByVal key1 As Integer, ByVal key2 As Integer) As IndexedColumnCollection
        Do Until (key2 Xor key1) = 34
        Loop
        Return objIndex.IndexedColumns
    End Function

    Friend Shared Function GetIndexedColumn(ByVal colColumns As IndexedColumnCollection, ByVal Position As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As IndexedColumn
        Do Until (key2 Xor key1) = 75
        Loop
        ' Uses the collection's positional indexer, so Position must be a valid index into
        ' colColumns.
        Return colColumns(Position)
    End Function

    Friend Shared Sub SetFileDialogText(ByVal dlgDialog As FileDialog, ByVal Text As String, ByVal key1 As Integer, ByVal key2 As Integer)
        ' XOR 76 sets the dialog Title and 75 sets FileName. Any other value loops forever.
        Select Case key2 Xor key1
            Case 76
                dlgDialog.Title = Text
            Case 75
                dlgDialog.FileName = Text
            Case Else
                Do
                Loop
        End Select
    End Sub

    Friend Shared Function GetFileName(ByVal dlgDialog As FileDialog, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 4
        Loop
        Return dlgDialog.FileName
    End Function

    Friend Shared Sub SetItemName(ByVal tsiItem As ToolStripItem, ByVal Name As String, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 103
        Loop
        tsiItem.Name = Name
    End Sub

    Friend Shared Sub SetShowAlways(ByVal ttpTip As ToolTip, ByVal Value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 75
        Loop
        ttpTip.ShowAlways = Value
    End Sub

    Friend Shared Sub SetAutoSize(ByVal tbrBar As ToolBar, ByVal Value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 57
        Loop
        tbrBar.AutoSize = Value
    End Sub

    Friend Shared Function GetPaperRawKind(ByVal objSize As PaperSize, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 127
        Loop
        Return objSize.RawKind
    End Function

    Friend Shared Sub SetPaperKind(ByVal objDocument As S1PrintDocument, ByVal Kind As PaperKind, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 31
        Loop
        objDocument.PaperKind = Kind
    End Sub

    Friend Shared Function IsItalic(ByVal fiFont As clsFontItem, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do Until (key2 Xor key1) = 25
        Loop
        Return fiFont.Italic
    End Function

    Friend Shared Function LongToString(ByVal Value As Long, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 110
        Loop
        Return CStr(Value)
    End Function

    Friend Shared Function GetFunctionName(ByVal objFunction As UserDefinedFunction, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 29
        Loop
        Return objFunction.Name
    End Function

    Friend Shared Function AreDifferentAssemblies(ByVal First As System.Reflection.Assembly, ByVal Second As System.Reflection.Assembly, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do Until (key2 Xor key1) = 122
        Loop
        ' Uses the Assembly inequality operator to compare the two assemblies.
        Return First <> Second
    End Function

#End Region

    ''' <summary>
    ''' Auto layout lets the runtime order the fields, so the structure makes no promise about its
    ''' memory layout.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto)>
    Friend Structure RenderHolder
        Friend RenderArea As S1RenderArea
    End Structure

End Class
