' Builds the main form's object tree for the connected SQL Server from an XML definition file.
' LoadObjectTree loads that file into the form's shared document, adds a server root node and a
' properties child (each tagged with its own AnchorSettings), and then hands every "prop" element
' to AddXmlNodes to grow the branches beneath the server node. Before the branches are built it
' registers, for each SMO object type, the property names to initialise. The tree is suspended
' between BeginTreeUpdate and EndUpdate, and a flag makes sure EndUpdate still runs if anything
' throws. At the end a node is selected: the remembered one if set, otherwise the first root.
Imports System.Xml
Imports Microsoft.SqlServer.Management.Smo

Partial Friend NotInheritable Class MainForm
    Inherits Form

#Region " Methods "

    Private Sub LoadObjectTree()
        ' Label passed to the error log so failures are attributed to this routine.
        Const TheStartNodeText As String = "GetTreeView()"
        Dim path As String
        Dim anchor As PrintGlobals.AnchorSettings
        Dim serverNode As TreeNode
        Dim propertyNodes As XmlNodeList
        Dim propertiesNode As TreeNode
        Dim tree As TreeView
        Dim smoServer As Server
        ' Becomes True only after BeginTreeUpdate, so the Finally block resumes drawing only when
        ' it was actually suspended.
        Dim treeUpdating As Boolean = False

        Try
            anchor = New PrintGlobals.AnchorSettings
            path = "GetTreeView()"
            ' The IsLoading flag stays True while nodes are added and selected. It is only reset
            ' on the success path near the end.
            Me._formState.IsLoading = True
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208981, 0), ObjectPrintPreview.DecodeResourceString(676695795, 6), "GetTreeView()")

            ' When not connected, no tree is built and execution drops straight to the selection
            ' step below.
            If PrintGlobals.UserOptions.Printing.State = PrintGlobals.enApplicationStates.STATE_CONNECTED Then

                ' The definition file's path is assembled from helper results and written to the
                ' log before it is used.
                path = DatabaseReportPrinter.CombinePath(TraceLogger.GetDirectoryPath(RolePrinter.GetAssemblyInfo(My.Application, 961, 954), 624, 638), PrintPreviewBuilder2.DecodeString(1710163827, 1), 724, 728)
                PrintGlobals.Logger.WriteLog(TablePrintReport.ReplaceText(ObjectPrintPreview.DecodeString(273801825, 6), path, ObjectPrintPreview.DecodeString(273801887, 5), 123, 121))

                ' A missing file is reported to the user in a message box, and the existing tree
                ' is left untouched.
                If Not ObjectAccessors.CheckFileExists(path, 677, 721) Then
                    ObjectAccessors.ShowMessageBox(TablePrintReport.ReplaceText(EncodedStrings.LookupString(1149213363, 8), path, EncodedStrings.LookupString(1149213318, 4), 150, 148), MsgBoxStyle.OkOnly, Nothing, 32, 126)
                Else
                    ' Cleared before loading, so unless it is assigned during the build, the
                    ' selection step falls back to the first root node.
                    Me._formState.selectedNode = Nothing
                    UtilityModule.LoadDocument(Me._formState.Document, path, 635, 617)

                    ' Each "prop" element of the loaded document later becomes a branch under the
                    ' server node.
                    propertyNodes = UserPrintReport.SelectNodeList(Me._formState.Document, "prop", 784, 790)

                    tree = GetTreeView()
                    PrintPreviewHelper.SetImageList(tree, Me.ImageList1, 673, 739)
                    ' Existing nodes are cleared first, so reloading replaces the tree instead of
                    ' appending to it.
                    ControlHelpers.ClearTreeNodes(PrintPreviewBuilder3.GetNodes(tree, 67, 25), 740, 709)
                    TraceLogger.BeginTreeUpdate(tree, 632, 592)
                    ' Set right after suspension, so an exception from here on still gets a
                    ' matching EndUpdate in Finally.
                    treeUpdating = True
                    tree = Nothing

                    serverNode = RolePrinter.AddTreeNode(PrintPreviewBuilder3.GetNodes(GetTreeView(), 562, 616), ApplicationRolePrinter.GetServerName(PrintGlobals.CurrentServer, 980, 932), ApplicationRolePrinter.GetServerName(PrintGlobals.CurrentServer, 147, 227), 12, 12, 898, 921)

                    ' This anchor marks the root as the server itself. HasPlaceholder False
                    ' records that it carries no placeholder child.
                    anchor.SmoObject = PrintGlobals.CurrentServer
                    anchor.NodeType = LanguageRegistry.DecodeString(757240115, 4)
                    anchor.HasPlaceholder = False

                    smoServer = PrintGlobals.CurrentServer
                    ' Every call names an SMO type and the property names to set up for it. For
                    ' example, Database objects get Name and Owner.
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType([Default]), New String() {"Name"}, 686, 740)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(BackupDevice), New String() {"Name"}, 711, 653)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(Check), New String() {"Name", "QualifiedName", "TextBody", "IsEnabled", "IsNotForReplication", EncodedStrings.LookupString(1149208882, 4)}, 620, 550)

                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(Column), New String() {"DefaultConstraint", "Default", "Rule", "DataType", "ForeignKeys", "UserDefinedDataTypeSchema", "InPrimaryKey", "UDDTName", "DefaultSchema", "EdmType", "IsEncrypted", "UserDefinedDataTypeDatabase", "Properties", "RuleSchema", "RuleDatabase", "DefaultDatabase", "InFullTextIndex"}, 272, 346)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(Credential), New String() {"Name"}, 108, 38)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(Database), New String() {"Name", "Owner"}, 909, 967)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(DatabaseRole), New String() {"Owner"}, 184, 242)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(DefaultConstraint), New String() {"Column"}, 592, 538)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(ExtendedProperty), New String() {"Value", "Name"}, 170, 224)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(ForeignKey), New String() {"Name", "Columns", "ReferencedTable"}, 371, 313)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(ForeignKeyColumn), New String() {"ReferencedColumn"}, 484, 430)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(FullTextCatalog), New String() {"Name"}, 565, 639)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(Index), New String() {"Name", "IndexKeyType", "IndexedColumns", "CompactLargeObjects"}, 880, 826)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(IndexedColumn), New String() {"Name"}, 228, 174)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(Login), New String() {"Name"}, 926, 980)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(Microsoft.SqlServer.Management.Smo.View), New String() {"Schema", "Name", "TextBody", "TextHeader"}, 269, 327)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(PartitionFunction), New String() {"Name"}, 254, 180)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(PartitionScheme), New String() {"Name"}, 463, 389)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(Rule), New String() {"Schema"}, 847, 773)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(Microsoft.SqlServer.Management.Smo.Schema), New String() {"Owner"}, 470, 412)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(ServerRole), New String() {"Name"}, 448, 394)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(SqlAssembly), New String() {"Schema"}, 216, 146)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(StoredProcedure), New String() {"Schema", "Name", "TextBody", "TextHeader"}, 677, 751)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(SymmetricKey), New String() {"Owner"}, 987, 913)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(Table), New String() {"Schema", "Name", "TextBody", "TextHeader"}, 96, 42)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(Trigger), New String() {"TextBody"}, 728, 658)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(User), New String() {"Name"}, 955, 1009)
                    PrintPreviewHelper.InitDefaultFields(smoServer, GetType(UserDefinedDataType), New String() {"Owner"}, 115, 57)
                    ' Uses SMO's SetDefaultInitFields directly, so properties such as Schema,
                    ' Name, TextBody and TextHeader are fetched together when UserDefinedFunction
                    ' collections are populated.
                    smoServer.SetDefaultInitFields(GetType(UserDefinedFunction), New String() {"Schema", "Name", "TextBody", "TextHeader"})
                    smoServer = Nothing

                    serverNode.Tag = anchor
                    ' Key is the server name plus "_Prop_node". The caption comes from the form's
                    ' message table with the server name inserted, and image index 28 is used for
                    ' both normal and selected states.
                    propertiesNode = serverNode.Nodes.Add(PrintGlobals.CurrentServer.Name & "_Prop_node", PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ViewPrinter.ResolveText(1555214861, 5), New Object() {PrintGlobals.CurrentServer.Name}), 28, 28)
                    propertiesNode.ForeColor = Color.RoyalBlue

                    ' A fresh AnchorSettings is created so the properties node does not share, and
                    ' later overwrite, the object already stored in the server node's Tag.
                    anchor = New PrintGlobals.AnchorSettings
                    anchor.SmoObject = PrintGlobals.CurrentServer
                    anchor.NodeType = LanguageRegistry.DecodeString(757240540, 1)
                    anchor.HasPlaceholder = False
                    anchor.Anchor = Nothing
                    propertiesNode.Tag = anchor

                    For Each propertyNode As XmlNode In propertyNodes
                        ' Every element is added beneath serverNode, after the properties node.
                        ' The two trailing True arguments are passed unchanged for each element.
                        Me.AddXmlNodes(CType(propertyNode, XmlElement), serverNode, Nothing, True, True)
                    Next
                    serverNode.Expand()
                    ' The first child expanded here is the properties node, the first node added
                    ' under the server.
                    serverNode.FirstNode.Expand()

                    GetTreeView().EndUpdate()
                    ' Cleared after EndUpdate so the Finally block does not end the update a
                    ' second time.
                    treeUpdating = False
                End If
            End If

            If Me._formState.selectedNode Is Nothing Then
                PrintGlobals.Logger.WriteLog(ObjectPrintPreview.DecodeString(273801944, 7))
                ' The guard avoids an index error when nothing was built, for example when
                ' disconnected or when the file is missing.
                If GetTreeView().Nodes.Count > 0 Then
                    GetTreeView().SelectedNode = GetTreeView().Nodes(0)
                End If
            Else
                ' The remembered node is logged, expanded and made the selection, so the user
                ' returns to that spot after a reload.
                PrintGlobals.Logger.WriteLog(PrintPreviewBuilder2.DecodeString(1710163848, 3) & Me._formState.selectedNode.Text.Trim())
                Me._formState.selectedNode.Expand()
                GetTreeView().SelectedNode = Me._formState.selectedNode
            End If

            Me._formState.IsLoading = False

        Catch ex As Exception
            ' The exception is logged and not rethrown, so callers return normally and IsLoading
            ' may remain True.
            PrintGlobals.LogError(ex, TheStartNodeText)
        Finally
            ' Runs on every path, restoring the cursor whether or not loading succeeded.
            Me.Cursor = Cursors.Default
            If treeUpdating Then
                GetTreeView().EndUpdate()
            End If
        End Try

    End Sub

#End Region

End Class
