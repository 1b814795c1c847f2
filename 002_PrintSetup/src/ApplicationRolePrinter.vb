' Writes an application role into a print-preview document. The constructor places one render area
' in the document body. PrintApplicationRole then adds the role's tree node, properties, extended
' properties, dependencies, permissions and owned schemas to that area; each part depends on the
' detail options stored for the role's type name and on the shared cancel flag in PrintGlobals.
' PrintOwnedSchemas reads PrintGlobals.CurrentDatabase, so it relies on PrintApplicationRole
' setting that first. Option Compare Text makes the = string tests here case-insensitive. Each
' shared helper does one property read, write or call, and returns only when key2 Xor key1 equals
' the value that helper expects.
Option Compare Text

Imports C1.C1Preview
Imports Microsoft.SqlServer.Management.Smo
Imports S1PrintPreviewControl

Friend NotInheritable Class ApplicationRolePrinter
    Inherits ReportBuilder

    ''' <summary>
    ''' Holds the single render area that this printer writes into, for every role it prints.
    ''' </summary>
    Private m_RenderHolder As RolePrintPreview.RenderHolder

    Friend Sub New(ByVal printDocument As S1PrintDocument, ByVal parentForm As Form, ByVal indexBuilder As PrintIndexBuilder, _
                   ByVal tocBuilder As TocBuilder)
        ' One area is created per printer and added to the document body once. Each later call to
        ' PrintApplicationRole appends to this same area rather than starting a new one.
        Dim renderArea As New S1RenderArea(printDocument)
        m_RenderHolder.RenderArea = renderArea
        ' Initialize receives the area before it is added to the body, so the base builder is
        ' already bound to it when the area becomes part of the document.
        Me.Initialize(printDocument, m_RenderHolder.RenderArea, parentForm, indexBuilder, tocBuilder)
        printDocument.Body.Children.Add(m_RenderHolder.RenderArea)
    End Sub

    Friend Sub PrintApplicationRole(ByVal role As ApplicationRole, ByVal roleNode As TreeNode)
        Dim details As PrintGlobals.SortedListHolder
        Dim nodeText As String
        ' routineName is passed to LogError only, to say where a failure happened.
        Dim routineName As String = LanguageRegistry.DecodeString(757235928, 1)
        Dim objectText As String
        Dim rgTextBox As S1RenderGrid
        Dim eoTypes As ArrayList

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209535, 6), ObjectPrintPreview.DecodeString(273804306, 4), _
                LanguageRegistry.DecodeString(757235934, 7))

            eoTypes = New ArrayList
            nodeText = LanguageRegistry.DecodeString(757235933, 4)
            objectText = LanguageRegistry.DecodeString(757235931, 2)

            ' PrintGlobals.IsOutputCancelled is checked again before each later section; once it is
            ' True, nothing further is added for this role.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' TypeName gives the runtime type name of role. The options are therefore looked up
            ' per object type, and every application role shares one set of detail flags.
            details = PrintGlobals.UserOptions.Sections.GetEntry(TypeName(role))

            ' CurrentDatabase must be set here because PrintOwnedSchemas reads its schemas through
            ' PrintGlobals rather than through the role.
            PrintGlobals.CurrentDatabase = role.Parent
            PrintGlobals.CurrentObject = role

            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            rgTextBox = PrintGlobals.CreateRenderGrid(m_RenderHolder.RenderArea)
            ' The flag passed here decides whether this role starts on a new page.
            Me.ApplyPageSetup(details.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            Me.RenderTreeNode(roleNode, role, True, nodeText)

            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            If details.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                Me.RenderProperties(role)
            End If

            ' Any exception while reading the extended properties is swallowed. A failure there
            ' skips only this section, and the dependency, securable and schema sections still
            ' run.
            Try
                If role.ExtendedProperties.Count > 0 Then
                    ' A role whose only extended property has the one name looked up here falls
                    ' into the empty branch, so no extended-property section is printed for it.
                    If role.ExtendedProperties.Count = 1 And role.ExtendedProperties(0).Name = ObjectPrintPreview.DecodeResourceString(676699346, 8) Then
                    ElseIf details.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsOutputCancelled Then
                        Me.RenderExtendedProperties(role)
                    End If
                End If
            Catch ex As Exception
            End Try

            If details.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintDependencies) And Not PrintGlobals.IsOutputCancelled Then
                Me.RenderDependencies(role)
            End If

            If details.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintSecurables) And Not PrintGlobals.IsOutputCancelled Then
                Me.RenderPermissionList(role.EnumObjectPermissions())
            End If

            If details.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOwnedSchemas) And Not PrintGlobals.IsOutputCancelled Then
                PrintOwnedSchemas(role)
            End If

            Me.AppendLine(LanguageRegistry.DecodeString(757235930, 3))
            PrintGlobals.DoEvents()
            ' role is passed ByVal, so clearing it drops only this method's reference; the
            ' caller's variable is unchanged.
            role = Nothing

            rgTextBox = Nothing
            Me.AppendLine(LanguageRegistry.DecodeString(757235934, 7))

        Catch objException As Exception

            ' Every exception is logged and not rethrown, so a caller printing many roles carries
            ' on with the next one.
            PrintGlobals.LogError(objException, routineName)

        End Try

    End Sub

    Private Sub PrintOwnedSchemas(ByVal role As ApplicationRole)
        Dim ownedSchemas As Collection
        Dim ownedSchema As Schema
        Dim routineName As String = LanguageRegistry.DecodeString(757235930, 3)
        Dim schemaRows As DataTable

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209532, 5), EncodedStrings.LookupString(1149209491, 2), _
                LanguageRegistry.DecodeString(757235928, 1))

            ownedSchemas = New Collection

            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' The OUTPUT_LAYOUT form message is rendered before the list. It therefore appears
            ' even when the role owns no schemas.
            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, _
                PrintPreviewBuilder2.DecodeString(1710164137, 8), New Object() {}))

            ' Schemas are listed from the database sorted by name. Each row is then turned into a
            ' Schema object through the database's Schemas collection, using a column value from
            ' that row as the argument.
            schemaRows = PrintGlobals.CurrentDatabase.EnumObjects(DatabaseObjectTypes.Schema, Microsoft.SqlServer.Management.Smo.SortOrder.Name)

            For Each schemaRow As DataRow In schemaRows.Rows
                ownedSchema = CType(CallByName(PrintGlobals.CurrentDatabase.Schemas, LanguageRegistry.DecodeString(757236568, 5), CallType.Get, _
                    schemaRow(ObjectPrintPreview.DecodeResourceString(676699786, 5))), Schema)
                ' Under Option Compare Text this owner match ignores case, so an owner that
                ' differs from role.Name only in letter case still counts.
                If ownedSchema.Owner = role.Name Then
                    Try
                        ' The schema name is the Collection key. A second schema with the same
                        ' name makes Add throw, and the empty Catch skips it, so each name is
                        ' listed at most once.
                        ownedSchemas.Add(ownedSchema, ownedSchema.Name)
                    Catch ex As Exception
                    End Try
                End If
            Next

            ' AddHeaderText is used only when no schema matched. Otherwise CreateUnitObject is
            ' called once per owned schema, in the name order from EnumObjects.
            If ownedSchemas.Count = 0 Then
                Me.AddHeaderText()
            Else
                For Each ownedSchema In ownedSchemas
                    Me.CreateUnitObject(ownedSchema.Name, CType(ViewPrinter.ResolveText(1555217923, 4), Unit))
                Next
            End If

            PrintGlobals.DoEvents()

        Catch objException As Exception

            PrintGlobals.LogError(objException, routineName)

        End Try

    End Sub

    Private Shared resourceResolverRegistered As Boolean

    ''' <summary>
    ''' Registers, once per application domain, the handler that answers assembly requests from
    ''' the assembly data packed into this program.
    ''' </summary>
    Friend Shared Sub RegisterResourceResolver()
        ' The flag is set before the handler is added, so a second call returns early and the
        ' AssemblyResolve event never gets the handler twice.
        If resourceResolverRegistered Then Return
        resourceResolverRegistered = True
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveResourceAssembly
    End Sub

    ''' <summary>
    ''' The source holds no packed assembly data, so the length passed is 0 and
    ''' LoadEmbeddedAssembly answers Nothing.
    ''' </summary>
    Private Shared Function ResolveResourceAssembly(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly
        Return SchemaPrintReport.LoadEmbeddedAssembly(args, Nothing, 0, Nothing, 0)
    End Function

    Friend Shared Sub AddToolStripItem(ByVal items As ToolStripItemCollection, ByVal item As ToolStripItem, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Neither key changes inside the loop, so the method returns only when key2 Xor key1 is 34
        ' on entry. For example, key1 = 1 and key2 = 35 gives 34 and the item is added.
        Do Until (key2 Xor key1) = 34
        Loop
        items.Add(item)
    End Sub

    Friend Shared Sub ClearList(ByVal list As ArrayList, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Callers must pass keys whose Xor is 8, such as key1 = 2 and key2 = 10. With any other
        ' pair the empty loop never ends and the list is not cleared.
        Do Until (key2 Xor key1) = 8
        Loop
        list.Clear()
    End Sub

    Friend Shared Function DoubleToString(ByVal value As Double, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 51
        Loop
        Return CStr(value)
    End Function

    ''' <summary>
    ''' key2 Xor key1 picks the value: 71 reads Width, 72 Left and 73 Top.
    ''' </summary>
    Friend Shared Function GetControlMetric(ByVal target As Control, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        ' A pair whose Xor is not 71, 72 or 73 never leaves this loop. For example, key1 = 64 and
        ' key2 = 7 gives 71 and returns Width.
        Do
            Select Case key2 Xor key1
                Case 71
                    Return target.Width
                Case 72
                    Return target.Left
                Case 73
                    Return target.Top
            End Select
        Loop
    End Function

    Friend Shared Function GetDatabaseByName(ByVal databases As DatabaseCollection, ByVal name As String, ByVal key1 As Integer, ByVal key2 As Integer) As Database
        ' The collection indexer is reached only when key2 Xor key1 equals 117.
        Do Until (key2 Xor key1) = 117
        Loop
        Return databases(name)
    End Function

    Friend Shared Function GetForeignKeys(ByVal table As Table, ByVal key1 As Integer, ByVal key2 As Integer) As ForeignKeyCollection
        Do Until (key2 Xor key1) = 45
        Loop
        Return table.ForeignKeys
    End Function

    Friend Shared Function GetObjectPermissions(ByVal dataType As UserDefinedDataType, ByVal key1 As Integer, ByVal key2 As Integer) As ObjectPermissionInfo()
        ' The same Xor value of 112 is also expected by GetServerName and SetPrintDocument, so one
        ' key pair can serve all three.
        Do Until (key2 Xor key1) = 112
        Loop
        Return dataType.EnumObjectPermissions()
    End Function

    Friend Shared Function GetRoleMembers(ByVal role As DatabaseRole, ByVal key1 As Integer, ByVal key2 As Integer) As System.Collections.Specialized.StringCollection
        Do Until (key2 Xor key1) = 48
        Loop
        Return role.EnumMembers()
    End Function

    Friend Shared Function GetSelectedItems(ByVal list As ListBox, ByVal key1 As Integer, ByVal key2 As Integer) As ListBox.SelectedObjectCollection
        Do Until (key2 Xor key1) = 80
        Loop
        Return list.SelectedItems
    End Function

    Friend Shared Function GetServerName(ByVal server As Server, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 112
        Loop
        Return server.Name
    End Function

    Friend Shared Function GetTreeNodeAt(ByVal nodes As TreeNodeCollection, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As TreeNode
        Do Until (key2 Xor key1) = 13
        Loop
        Return nodes(index)
    End Function

    ''' <summary>
    ''' Sets the Visual Basic Err object from the exception, as a Catch block does.
    ''' </summary>
    Friend Shared Sub RecordError(ByVal ex As Exception, ByVal key1 As Integer, ByVal key2 As Integer)
        ' SetProjectError is reached only when the keys Xor to 55. It then fills Err the way a
        ' Catch block does.
        Do Until (key2 Xor key1) = 55
        Loop
        Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex)
    End Sub

    Friend Shared Sub SetColorMode(ByVal preview As S1PrintPreviewControl.S1PrintPreviewControl, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 127
        Loop
        preview.ColorMode = value
    End Sub

    ''' <summary>
    ''' key2 Xor key1 picks the field: 123 sets Author and 124 Subject.
    ''' </summary>
    Friend Shared Sub SetDocumentAuthor(ByVal info As DocumentInfo, ByVal value As String, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Any Xor other than 123 or 124 never returns. For example, key1 = 120 and key2 = 3 gives
        ' 123 and sets Author.
        Do
            Select Case key2 Xor key1
                Case 123
                    info.Author = value
                    Return
                Case 124
                    info.Subject = value
                    Return
            End Select
        Loop
    End Sub

    Friend Shared Sub SetDocumentTitle(ByVal info As DocumentInfo, ByVal value As String, ByVal key1 As Integer, ByVal key2 As Integer)
        ' A Xor of 0 means key1 must equal key2, for example 5 and 5, before Title is set.
        Do Until (key2 Xor key1) = 0
        Loop
        info.Title = value
    End Sub

    ''' <summary>
    ''' key2 Xor key1 picks the field: 7 sets Filter and 8 InitialDirectory.
    ''' </summary>
    Friend Shared Sub SetFileFilter(ByVal dialog As FileDialog, ByVal value As String, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Only a Xor of 7 or 8 leaves this loop. For example, key1 = 12 and key2 = 4 gives 8 and
        ' sets InitialDirectory.
        Do
            Select Case key2 Xor key1
                Case 7
                    dialog.Filter = value
                    Return
                Case 8
                    dialog.InitialDirectory = value
                    Return
            End Select
        Loop
    End Sub

    Friend Shared Sub SetItemEnabled(ByVal item As ToolStripItem, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 113
        Loop
        item.Enabled = value
    End Sub

    Friend Shared Sub SetOutputLineNumbers(ByVal code As S1RenderSourceCode, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        ' As in SetDocumentTitle, this proceeds only when key1 and key2 are equal.
        Do Until (key2 Xor key1) = 0
        Loop
        code.OutputLineNumbers = value
    End Sub

    Friend Shared Sub SetPageSettings(ByVal layout As PageLayout, ByVal settings As C1PageSettings, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 41
        Loop
        layout.PageSettings = settings
    End Sub

    Friend Shared Sub SetPrintDocument(ByVal preview As S1PrintPreviewControl.S1PrintPreviewControl, ByVal document As S1MultiDocument, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 112
        Loop
        preview.PrintDocument = document
    End Sub

    Friend Shared Function ToUnit(ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As Unit
        Do Until (key2 Xor key1) = 83
        Loop
        ' The text goes straight to the Unit constructor once the keys Xor to 83, so text that
        ' constructor rejects surfaces as its exception here.
        Return New Unit(text)
    End Function
End Class
