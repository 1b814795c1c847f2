' Fills a tree node on demand with the SQL Server objects it stands for, using SMO. PopulateNode
' reads the node's AnchorSettings tag, removes the placeholder child, then picks a branch by the
' tag's NodeType string. Server-level branches read PrintGlobals.CurrentServer directly.
' Database-level folders get the owning Database from the tag of the node that FindTreeNode
' returns. Each child added carries its own AnchorSettings, and folders meant to be filled later
' get HasPlaceholder set plus one dummy child. SetNodeState simply forwards to PopulateNode, and
' Option Compare Text makes the Select Case string matches ignore case.
Option Compare Text

Imports System.Xml
Imports Microsoft.SqlServer.Management.Smo

Partial Friend NotInheritable Class MainForm
    Inherits Form

#Region " Objetos de SMO "

    ''' <summary>
    ''' Runs on the UI thread and blocks it while SMO enumerates a collection, so the wait cursor
    ''' and the temporary caption suffix are the only feedback. When expand is False, most branches
    ''' leave the node collapsed, but the databases branch always expands it. A failure anywhere in
    ''' the body is logged with errorContext and stops the fill. Children already added stay in the
    ''' tree, and the node text, the cursor and tree painting are still restored.
    ''' </summary>
    Private Sub PopulateNode(ByVal node As TreeNode, Optional ByVal expand As Boolean = False)

        ' Holds the caption for the Finally block to put back; once the body starts it is replaced
        ' by the node's real text.
        Dim originalText As String = LanguageRegistry.DecodeString(757235931, 2)
        ' Context label handed to LogError if anything throws. Only the databases branch refines
        ' it, once per database, so a failure there is logged against the caption being built at
        ' that moment.
        Dim errorContext As String = LanguageRegistry.DecodeString(757235930, 3)
        ' Reused throughout: first for the node being filled, then as a scratch value reset to
        ' Nothing for each child added.
        Dim nodeInfo As PrintGlobals.AnchorSettings = Nothing
        Dim databaseNode As TreeNode = Nothing
        ' Saved so the Finally block restores whatever cursor was showing before, not just the
        ' default one.
        Dim previousCursor As Cursor = Me.Cursor

        ' Shared across branches: db comes either from the server's database loop or from the tag
        ' found through FindTreeNode, and childNode, xmlConfig and xmlNodes are reused for every
        ' object added.
        Dim db As Database
        Dim childNode As TreeNode
        Dim xmlConfig As XmlNode
        Dim xmlNodes As XmlNodeList
        Dim databaseText As String

        Me.Cursor = Cursors.WaitCursor

        Try
            ' Logs the start of a fill before anything in the tree is touched.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208983, 2), PrintPreviewBuilder2.DecodeString(1710163044, 4), LanguageRegistry.DecodeString(757235928, 1))

            originalText = node.Text
            ' Appends a localized suffix from GetFormMessage to the caption while loading; the
            ' Finally block restores originalText, so the suffix does not outlive the call, even
            ' on failure.
            node.Text = node.Text & LanguageRegistry.DecodeString(757235800, 0) & PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, LanguageRegistry.DecodeString(757240339, 7), New Object() {})

            ' Quito el nodo de relleno
            nodeInfo = CType(node.Tag, PrintGlobals.AnchorSettings)
            nodeInfo.HasPlaceholder = False
            ' AnchorSettings is used as a value type here (it is reset to Nothing and then
            ' assigned field by field), so the tag holds a copy and the cleared HasPlaceholder
            ' flag only sticks because the edited copy is stored back into Tag.
            node.Tag = nodeInfo

            ' Removes the first child, which for an unloaded node is the dummy entry. The Count
            ' check keeps a node with no children from throwing, and because this runs before any
            ' branch adds children, no real child added by this call can be the one removed.
            If node.Nodes.Count > 0 Then
                node.Nodes.RemoveAt(0)
            End If

            ' DoEvents runs before BeginUpdate so the tree can repaint the changed caption and
            ' show the wait cursor; after BeginUpdate, painting is held until EndUpdate in
            ' Finally.
            PrintGlobals.DoEvents()
            ' Suspends redrawing while many nodes are added; the matching EndUpdate sits in
            ' Finally so an exception cannot leave the tree frozen.
            GetTreeView().BeginUpdate()

            ' Branches on the node-type string stored in the tag, with case ignored under Option
            ' Compare Text. A type with no matching Case falls to Case Else, which only reports it
            ' on the status label.
            Select Case nodeInfo.NodeType

                '-----------------------
                ' Bases de datos
                '-----------------------
                Case ObjectPrintPreview.DecodeString(273801488, 7)

                    ' Settings for the optional system-databases folder, declared as Nothing so
                    ' every field starts at its default before the ones below are set.
                    Dim systemDatabasesInfo As PrintGlobals.AnchorSettings = Nothing
                    Dim systemDatabasesNode As TreeNode

                    nodeInfo = CType(node.Parent.Tag, PrintGlobals.AnchorSettings)

                    ' The system-databases folder is added only when the check box is checked. It
                    ' is created empty, with HasPlaceholder True and one dummy child, so the tree
                    ' shows it as expandable and its databases are loaded by a later call.
                    If GetCheckBox1().Checked Then
                        systemDatabasesNode = node.Nodes.Add(node.FullPath & LanguageRegistry.DecodeString(757240327, 2), EncodedStrings.LookupString(1149213447, 3), 2, 2)
                        systemDatabasesInfo.SmoObject = Nothing
                        systemDatabasesInfo.HasPlaceholder = True
                        systemDatabasesInfo.NodeType = ObjectPrintPreview.DecodeResourceString(676695621, 5)
                        systemDatabasesInfo.Anchor = Nothing
                        systemDatabasesNode.Tag = systemDatabasesInfo
                        ' The dummy child's caption is a localized message; as the first child, it
                        ' is the entry removed at the start of the call that fills this folder.
                        systemDatabasesNode.Nodes.Add(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeResourceString(676695670, 8), New Object() {}))
                    End If

                    ' Visits every database on the current server. Databases flagged
                    ' IsSystemObject are skipped in this loop and listed only under the
                    ' system-databases folder.
                    For Each db In PrintGlobals.CurrentServer.Databases

                        ' Default caption for a database whose Version is not in the list tested
                        ' below; such a database keeps this caption unchanged.
                        databaseText = LanguageRegistry.DecodeString(757235935, 6)

                        Try
                            ' errorContext is set before the reads below, so a failure inside this
                            ' Try, or one that escapes later, is logged against the caption known
                            ' at that point.
                            errorContext = ViewPrinter.ResolveText(1555215290, 3) & databaseText

                            ' Only the listed Version values get a caption formatted with db.Name
                            ' and db.Status, with the pattern chosen by compatibility level. For
                            ' example, Version 611 with CompatibilityLevel.Version100 uses the
                            ' third pattern. Version 611 with any level outside 80 to 110 uses the
                            ' Else pattern, which adds a third argument from GetFormMessage. Any
                            ' other Version keeps the default caption.
                            If db.Version = 539 Or db.Version = 611 Or db.Version = 612 Or db.Version = 655 Or db.Version = 661 Or db.Version = 706 Then
                                If db.CompatibilityLevel = CompatibilityLevel.Version80 Then
                                    databaseText = String.Format(ObjectPrintPreview.DecodeString(273804463, 3), db.Name, db.Status)
                                ElseIf db.CompatibilityLevel = CompatibilityLevel.Version90 Then
                                    databaseText = String.Format(ObjectPrintPreview.DecodeString(273804456, 4), db.Name, db.Status)
                                ElseIf db.CompatibilityLevel = CompatibilityLevel.Version100 Then
                                    databaseText = String.Format(ObjectPrintPreview.DecodeString(273804458, 6), db.Name, db.Status)
                                ElseIf db.CompatibilityLevel = CompatibilityLevel.Version110 Then
                                    databaseText = String.Format(ObjectPrintPreview.DecodeString(273804457, 5), db.Name, db.Status)
                                Else
                                    databaseText = String.Format(ObjectPrintPreview.DecodeString(273801231, 6), db.Name, db.Status, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ViewPrinter.ResolveText(1555215259, 3), New Object() {}))
                                End If
                            End If

                        Catch ex As Exception
                            ' Reading Version or CompatibilityLevel can throw for some databases.
                            ' Instead of aborting the whole list, the caption falls back to a
                            ' pattern with name, status and a localized message, and the loop
                            ' carries on to the next database.
                            databaseText = String.Format(ObjectPrintPreview.DecodeString(273801225, 0), db.Name, db.Status, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ViewPrinter.ResolveText(1555215263, 7), New Object() {}))
                        End Try

                        ' Refresh reloads the SMO object's properties before IsSystemObject,
                        ' Status and IsAccessible are read below; the caption above was built from
                        ' the values held before the refresh.
                        db.Refresh()
                        errorContext = ObjectPrintPreview.DecodeString(273801242, 0) & databaseText

                        ' Only non-system databases are added to this node; system databases
                        ' appear solely in the system-databases folder.
                        If Not db.IsSystemObject Then

                            ' The configuration node is selected from the form's XML document for
                            ' every user database. It is used only further down, to add folders
                            ' for databases at compatibility levels 90, 100 or 110.
                            xmlConfig = _formState.Document.SelectSingleNode(PrintPreviewBuilder2.DecodeString(1710163023, 6))

                            ' The key joins the parent's FullPath, a separator and the database
                            ' name; the caption is the label computed above; 3 is both the image
                            ' and the selected-image index.
                            databaseNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215910, 1) & db.Name, databaseText, 3, 3)

                            ' Reset so the settings built for this database start from defaults
                            ' rather than from the previous database's values.
                            nodeInfo = Nothing
                            ' Logs each user database name next to the normalized database name
                            ' from the printing options, before the default-database test below.
                            PrintGlobals.Logger.WriteLog(ViewPrinter.ResolveText(1555215245, 4) & db.Name & PrintPreviewBuilder2.DecodeString(1710163113, 3) & TraceLogger.NormalizeText(PrintGlobals.UserOptions.Printing.DatabaseName, 558, 634) & ViewPrinter.ResolveText(1555218411, 1))

                            ' Base de datos por defecto
                            If String.Equals(TraceLogger.NormalizeText(db.Name, 24, 76), TraceLogger.NormalizeText(PrintGlobals.UserOptions.Printing.DatabaseName, 877, 825), StringComparison.OrdinalIgnoreCase) Then
                                PrintGlobals.Logger.WriteLog(LanguageRegistry.DecodeString(757240823, 1))
                                ' Remembered so the database named in the connection options
                                ' can be found later. Both names pass through NormalizeText
                                ' and are compared ordinally, ignoring case. If no database
                                ' matches, selectedNode keeps the value it had before.
                                _formState.selectedNode = databaseNode
                            End If

                            ' A database whose status is anything other than Normal gets no child
                            ' folders.
                            If Not (db.Status = DatabaseStatus.Normal) Then

                                nodeInfo.SmoObject = db
                                nodeInfo.HasPlaceholder = False
                                nodeInfo.NodeType = ViewPrinter.ResolveText(1555214970, 2)
                                nodeInfo.Anchor = Nothing

                            ElseIf db.Version = 539 Or db.Version = 611 Or db.Version = 612 Or db.Version = 655 Or db.Version = 661 Or db.Version = 706 Then

                                ' The settings carry the Database itself. The subfolder branches
                                ' below later read SmoObject from a tag like this and cast it back
                                ' to Database with DirectCast.
                                nodeInfo.SmoObject = db
                                nodeInfo.HasPlaceholder = False
                                nodeInfo.NodeType = ViewPrinter.ResolveText(1555214974, 6)
                                nodeInfo.Anchor = Nothing

                                ' An inaccessible database is drawn in a distinct color and gets
                                ' no children.
                                If Not db.IsAccessible Then
                                    databaseNode.ForeColor = TypeResolver.GetInaccessibleColor(66, 87)
                                Else
                                    Dim propertiesNode As TreeNode
                                    Dim propertiesInfo As PrintGlobals.AnchorSettings

                                    ' Adds a properties entry under the database. Its key is the
                                    ' database path, the server name and a suffix, and its caption
                                    ' is a localized message that takes db.Name as its only
                                    ' argument; 28 is its image index.
                                    propertiesNode = databaseNode.Nodes.Add(databaseNode.FullPath & ViewPrinter.ResolveText(1555215911, 0) & PrintGlobals.CurrentServer.Name & ObjectPrintPreview.DecodeString(273801927, 4), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ViewPrinter.ResolveText(1555214861, 5), New Object() {db.Name}), 28, 28)
                                    propertiesNode.ForeColor = ViewPrinter.PickPreviewColor(852, 842)

                                    ' Reset to Nothing first so no field carries over. It holds
                                    ' the same Database as its parent, but its own NodeType and no
                                    ' dummy child.
                                    propertiesInfo = Nothing
                                    propertiesInfo.SmoObject = db
                                    propertiesInfo.NodeType = LanguageRegistry.DecodeString(757240447, 6)
                                    propertiesInfo.HasPlaceholder = False
                                    propertiesInfo.Anchor = Nothing
                                    propertiesNode.Tag = propertiesInfo

                                    With databaseNode
                                        ' Stores the database's settings on its node; the
                                        ' subfolder branches below read SmoObject from the Tag of
                                        ' the node FindTreeNode returns and cast it to Database,
                                        ' which needs a tag like this one.
                                        .Tag = nodeInfo

                                        ' Only compatibility levels 90, 100 and 110 get the
                                        ' XML-driven child folders; Version80 and every other
                                        ' level end up with the properties entry alone.
                                        If db.CompatibilityLevel = CompatibilityLevel.Version90 Or db.CompatibilityLevel = CompatibilityLevel.Version100 Or db.CompatibilityLevel = CompatibilityLevel.Version110 Then
                                            ' Each selected node is passed to AddXmlNodes with
                                            ' this database node as parent. DirectCast requires
                                            ' every selected node to be an XmlElement and throws
                                            ' otherwise.
                                            xmlNodes = xmlConfig.SelectNodes(PrintPreviewBuilder2.DecodeString(1710163962, 6))
                                            For Each settingNode As XmlNode In xmlNodes
                                                AddXmlNodes(DirectCast(settingNode, XmlElement), databaseNode, Nothing, True, True)
                                            Next
                                        End If
                                    End With
                                End If

                            End If

                        End If

                    Next

                    ' Unlike the other branches, the database list is expanded whether or not
                    ' expand was requested.
                    node.Expand()


                '-----------------------
                ' Bases de datos del sistema
                '-----------------------
                Case ObjectPrintPreview.DecodeResourceString(676695620, 4)

                    nodeInfo = CType(node.Parent.Parent.Tag, PrintGlobals.AnchorSettings)

                    ' Lists only databases flagged IsSystemObject. Each is captioned by its bare
                    ' name, with no version or status label, and gets the XML-driven folders with
                    ' no status, version, accessibility or compatibility test.
                    For Each db In PrintGlobals.CurrentServer.Databases

                        If db.IsSystemObject Then

                            ' Looked up again for each system database; the result feeds the
                            ' SelectNodes call a few lines below.
                            xmlConfig = _formState.Document.SelectSingleNode(PrintPreviewBuilder2.DecodeString(1710163017, 0))

                            databaseNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215909, 2) & db.Name, db.Name, 3, 3)

                            ' Reset before filling so each system database node gets its own
                            ' settings, with the Database stored for the subfolder branches to
                            ' recover.
                            nodeInfo = Nothing
                            nodeInfo.SmoObject = db
                            nodeInfo.HasPlaceholder = False
                            nodeInfo.NodeType = ViewPrinter.ResolveText(1555214974, 6)
                            nodeInfo.Anchor = Nothing

                            With databaseNode
                                .Tag = nodeInfo
                            End With

                            xmlNodes = xmlConfig.SelectNodes(PrintPreviewBuilder2.DecodeString(1710163956, 8))
                            For Each settingNode As XmlNode In xmlNodes
                                ' As in the user-database branch, each selected XmlElement is
                                ' handed to AddXmlNodes with this database node as parent.
                                AddXmlNodes(DirectCast(settingNode, XmlElement), databaseNode, Nothing, True, True)
                            Next

                        End If

                    Next

                    ' Expands the node held in databaseNode, which is the last system database
                    ' added by the loop, not the folder itself.
                    databaseNode.Expand()


                '-----------------------
                ' Tablas
                '-----------------------
                Case LanguageRegistry.DecodeString(757240781, 4)

                    Dim systemTablesNode As TreeNode = Nothing
                    Dim systemTablesInfo As PrintGlobals.AnchorSettings = Nothing

                    ' FindTreeNode is given this node and a node-type string. The Tag of the node
                    ' it returns must hold AnchorSettings whose SmoObject is a Database, or the
                    ' DirectCast on the next line throws.
                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214974, 6)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' With the check box checked, a system-tables folder is added first, so it
                    ' sits above the user tables. It gets one dummy child and HasPlaceholder True,
                    ' and the loop below also places the system tables in it directly.
                    If GetCheckBox1().Checked Then
                        systemTablesNode = node.Nodes.Add(node.FullPath & ObjectPrintPreview.DecodeResourceString(676695658, 0), PrintPreviewBuilder2.DecodeString(1710163130, 8), 2, 2)
                        systemTablesNode.Nodes.Add(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeResourceString(676695672, 6), New Object() {}))
                        systemTablesInfo.SmoObject = Nothing
                        systemTablesInfo.HasPlaceholder = True
                        systemTablesInfo.NodeType = ViewPrinter.ResolveText(1555215335, 0)
                        systemTablesInfo.Anchor = Nothing
                        systemTablesNode.Tag = systemTablesInfo
                    End If

                    ' Every table gets settings reset to Nothing so nothing from the previous
                    ' table leaks in. System tables go under the system-tables folder only when
                    ' the check box is checked and are left out otherwise; all other tables go
                    ' directly under this node.
                    For Each tbl As Table In db.Tables

                        nodeInfo = Nothing
                        nodeInfo.SmoObject = tbl
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = Nothing

                        If tbl.IsSystemObject Then
                            ' systemTablesNode was created under this same condition, so it is set
                            ' whenever this branch is taken.
                            If GetCheckBox1().Checked Then
                                childNode = systemTablesNode.Nodes.Add(systemTablesNode.FullPath & ViewPrinter.ResolveText(1555215905, 6) & tbl.Schema & PrintPreviewBuilder2.DecodeString(1710164813, 5) & tbl.Name, tbl.Schema & PrintPreviewBuilder2.DecodeString(1710164814, 6) & tbl.Name, 10, 10)
                                childNode.Tag = nodeInfo
                            End If
                        Else
                            ' The key is the parent path, a separator, the schema, a separator and
                            ' the name. The caption joins schema and name, so schema dbo and table
                            ' Orders give dbo, the separator, then Orders; 10 is the table image
                            ' index.
                            childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215907, 4) & tbl.Schema & PrintPreviewBuilder2.DecodeString(1710164811, 3) & tbl.Name, tbl.Schema & PrintPreviewBuilder2.DecodeString(1710164815, 7) & tbl.Name, 10, 10)
                            childNode.Tag = nodeInfo
                        End If

                    Next

                    ' The system folder is expanded before its parent, so both open together when
                    ' expand is True.
                    If expand Then
                        If systemTablesNode IsNot Nothing Then
                            systemTablesNode.Expand()
                        End If
                        node.Expand()
                    End If


                '-----------------------
                ' Vistas
                '-----------------------
                Case ObjectPrintPreview.DecodeString(273801289, 1)

                    Dim systemViewsNode As TreeNode = Nothing
                    Dim systemViewsInfo As PrintGlobals.AnchorSettings = Nothing

                    ' Same kind of lookup as the tables branch, with a different node-type string;
                    ' the Database from the returned tag supplies db.Views.
                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214971, 3)).Tag, PrintGlobals.AnchorSettings)
                    nodeInfo.HasPlaceholder = False
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' Builds the system-views folder the same way as the system-tables one: one
                    ' dummy child, HasPlaceholder True, and it is filled directly by the loop
                    ' below.
                    If GetCheckBox1().Checked Then
                        systemViewsNode = node.Nodes.Add(node.FullPath & LanguageRegistry.DecodeString(757240772, 4), EncodedStrings.LookupString(1149213458, 3), 2, 2)
                        systemViewsNode.Nodes.Add(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeResourceString(676695675, 5), New Object() {}))
                        systemViewsInfo.SmoObject = Nothing
                        systemViewsInfo.HasPlaceholder = True
                        systemViewsInfo.NodeType = ViewPrinter.ResolveText(1555215333, 2)
                        systemViewsInfo.Anchor = Nothing
                        systemViewsNode.Tag = systemViewsInfo
                    End If

                    ' Views follow the same split as tables: system views are kept, under their
                    ' folder, only when the check box is checked. Views use image index 1.
                    For Each vw As Microsoft.SqlServer.Management.Smo.View In db.Views

                        nodeInfo = Nothing
                        nodeInfo.SmoObject = vw
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = Nothing

                        If vw.IsSystemObject Then
                            If GetCheckBox1().Checked Then
                                childNode = systemViewsNode.Nodes.Add(systemViewsNode.FullPath & ViewPrinter.ResolveText(1555215905, 6) & vw.Schema & PrintPreviewBuilder2.DecodeString(1710164814, 6) & vw.Name, vw.Schema & PrintPreviewBuilder2.DecodeString(1710164813, 5) & vw.Name, 1, 1)
                                childNode.Tag = nodeInfo
                            End If
                        Else
                            childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215906, 5) & vw.Schema & PrintPreviewBuilder2.DecodeString(1710164800, 8) & vw.Name, vw.Schema & PrintPreviewBuilder2.DecodeString(1710164814, 6) & vw.Name, 1, 1)
                            childNode.Tag = nodeInfo
                        End If

                    Next

                    If expand Then
                        If systemViewsNode IsNot Nothing Then
                            systemViewsNode.Expand()
                        End If
                        node.Expand()
                    End If


                '-----------------------
                ' Procedimientos Almacenados
                '-----------------------
                Case ObjectPrintPreview.DecodeString(273801284, 4)

                    Dim systemProceduresNode As TreeNode = Nothing
                    Dim systemProceduresInfo As PrintGlobals.AnchorSettings = Nothing

                    ' Procedures follow the same lookup and split as tables and views.
                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214972, 4)).Tag, PrintGlobals.AnchorSettings)
                    nodeInfo.HasPlaceholder = False
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    If GetCheckBox1().Checked Then
                        systemProceduresNode = node.Nodes.Add(node.FullPath & LanguageRegistry.DecodeString(757240752, 1), EncodedStrings.LookupString(1149213671, 5), 2, 2)
                        systemProceduresNode.Nodes.Add(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeResourceString(676695672, 6), New Object() {}))
                        systemProceduresInfo.SmoObject = Nothing
                        systemProceduresInfo.HasPlaceholder = True
                        systemProceduresInfo.NodeType = ObjectPrintPreview.DecodeResourceString(676695570, 8)
                        systemProceduresInfo.Anchor = Nothing
                        systemProceduresNode.Tag = systemProceduresInfo
                    End If

                    For Each proc As StoredProcedure In db.StoredProcedures

                        nodeInfo = Nothing
                        nodeInfo.SmoObject = proc
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = Nothing

                        If proc.IsSystemObject Then
                            If GetCheckBox1().Checked Then
                                ' Unlike tables and views, procedure keys are schema, separator
                                ' and name only, without the parent's FullPath; the same holds for
                                ' user procedures below.
                                childNode = systemProceduresNode.Nodes.Add(proc.Schema & PrintPreviewBuilder2.DecodeString(1710164813, 5) & proc.Name, proc.Schema & PrintPreviewBuilder2.DecodeString(1710164811, 3) & proc.Name, 7, 7)
                                childNode.Tag = nodeInfo
                            End If
                        Else
                            childNode = node.Nodes.Add(proc.Schema & PrintPreviewBuilder2.DecodeString(1710164808, 0) & proc.Name, proc.Schema & PrintPreviewBuilder2.DecodeString(1710164811, 3) & proc.Name, 7, 7)
                            childNode.Tag = nodeInfo
                        End If

                    Next

                    If expand Then
                        If systemProceduresNode IsNot Nothing Then
                            systemProceduresNode.Expand()
                        End If
                        node.Expand()
                    End If


                '-----------------------
                ' Funciones
                '-----------------------
                Case EncodedStrings.LookupString(1149213692, 4)

                    ' Functions use the same lookup pattern with their own node-type string.
                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214968, 0)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    Dim systemFunctionsNode As TreeNode = Nothing
                    Dim systemFunctionsInfo As PrintGlobals.AnchorSettings = Nothing

                    db = DirectCast(nodeInfo.SmoObject, Database)

                    If GetCheckBox1().Checked Then
                        systemFunctionsNode = node.Nodes.Add(node.FullPath & LanguageRegistry.DecodeString(757240753, 0), EncodedStrings.LookupString(1149213643, 7), 2, 2)
                        systemFunctionsNode.Nodes.Add(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeResourceString(676695674, 4), New Object() {}))
                        systemFunctionsInfo.SmoObject = Nothing
                        systemFunctionsInfo.HasPlaceholder = True
                        systemFunctionsInfo.NodeType = ObjectPrintPreview.DecodeResourceString(676695600, 3)
                        systemFunctionsInfo.Anchor = Nothing
                        systemFunctionsNode.Tag = systemFunctionsInfo
                    End If

                    ' System functions use image 9 and user functions image 26; otherwise the
                    ' split matches the other object folders, with keys built from schema and name
                    ' alone.
                    For Each func As UserDefinedFunction In db.UserDefinedFunctions

                        nodeInfo = Nothing
                        nodeInfo.SmoObject = func
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = Nothing

                        If func.IsSystemObject Then
                            If GetCheckBox1().Checked Then
                                childNode = systemFunctionsNode.Nodes.Add(func.Schema & PrintPreviewBuilder2.DecodeString(1710164813, 5) & func.Name, func.Schema & PrintPreviewBuilder2.DecodeString(1710164812, 4) & func.Name, 9, 9)
                                childNode.Tag = nodeInfo
                            End If
                        Else
                            childNode = node.Nodes.Add(func.Schema & PrintPreviewBuilder2.DecodeString(1710164812, 4) & func.Name, func.Schema & PrintPreviewBuilder2.DecodeString(1710164814, 6) & func.Name, 26, 26)
                            childNode.Tag = nodeInfo
                        End If

                    Next

                    If expand Then
                        If systemFunctionsNode IsNot Nothing Then
                            systemFunctionsNode.Expand()
                        End If
                        node.Expand()
                    End If


                '-----------------------
                ' Triggers de la Base de Datos
                '-----------------------
                Case ObjectPrintPreview.DecodeResourceString(676695587, 3)

                    ' Database DDL triggers have no system folder.
                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214970, 2)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    For Each ddlTrigger As DatabaseDdlTrigger In db.Triggers
                        ' Triggers flagged IsSystemObject are skipped whatever the check box says.
                        ' Each remaining trigger is captioned with a fixed prefix before its name
                        ' and uses image 25.
                        If Not ddlTrigger.IsSystemObject Then
                            nodeInfo = Nothing
                            nodeInfo.SmoObject = ddlTrigger
                            nodeInfo.HasPlaceholder = False
                            nodeInfo.Anchor = Nothing
                            childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215908, 3) & ddlTrigger.Name, PrintPreviewBuilder2.DecodeString(1710164809, 1) & ddlTrigger.Name, 25, 25)
                            childNode.Tag = nodeInfo
                        End If
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Ensamblados de SQL
                '-----------------------
                Case EncodedStrings.LookupString(1149213659, 2)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214970, 2)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' Every assembly in the database is listed with no system filter, keyed by
                    ' path and name, with image 27.
                    For Each sqlAsm As SqlAssembly In db.Assemblies
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = sqlAsm
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215919, 8) & sqlAsm.Name, sqlAsm.Name, 27, 27)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Tipos de datos de usuario
                '-----------------------
                Case EncodedStrings.LookupString(1149213611, 7)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214972, 4)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' User data types are listed with no system filter, keyed by path and name,
                    ' with image 8.
                    For Each udt As UserDefinedDataType In db.UserDefinedDataTypes
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = udt
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215911, 0) & udt.Name, udt.Name, 8, 8)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Rules
                '-----------------------
                Case ViewPrinter.ResolveText(1555215319, 3)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214975, 7)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' Every rule is added with the same key pattern, with image 24.
                    For Each dbRule As Microsoft.SqlServer.Management.Smo.Rule In db.Rules
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = dbRule
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215905, 6) & dbRule.Name, dbRule.Name, 24, 24)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Defaults
                '-----------------------
                Case ViewPrinter.ResolveText(1555215327, 3)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214971, 3)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' [Default] is bracketed because Default is a Visual Basic keyword. Defaults
                    ' use image 19.
                    For Each dbDefault As [Default] In db.Defaults
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = dbDefault
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215910, 1) & dbDefault.Name, dbDefault.Name, 19, 19)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Catalogo de texto completo
                '-----------------------
                Case ViewPrinter.ResolveText(1555215305, 8)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214969, 1)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' Full-text catalogs are added with the one-argument Add overload, so each
                    ' gets its name as caption, no key and the tree's default image.
                    For Each catalog As FullTextCatalog In db.FullTextCatalogs
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = catalog
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(catalog.Name)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Esquemas de particiones
                '-----------------------
                Case PrintPreviewBuilder2.DecodeString(1710163082, 8)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214974, 6)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' Partition schemes use the same caption-only Add as full-text catalogs.
                    For Each scheme As PartitionScheme In db.PartitionSchemes
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = scheme
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(scheme.Name)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Funciones de particiones
                '-----------------------
                Case ViewPrinter.ResolveText(1555215162, 8)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214960, 8)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' Partition functions are likewise added by name only, without key or image.
                    For Each partitionFunc As PartitionFunction In db.PartitionFunctions
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = partitionFunc
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(partitionFunc.Name)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Usuarios
                '-----------------------
                Case PrintPreviewBuilder2.DecodeString(1710163088, 7)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214975, 7)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' Database users are keyed by path and name, with image 11.
                    For Each dbUser As User In db.Users
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = dbUser
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215904, 7) & dbUser.Name, dbUser.Name, 11, 11)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Roles de aplicación
                '-----------------------
                Case PrintPreviewBuilder2.DecodeString(1710163180, 3)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214970, 2)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' Application roles use image 13, the same image as database and server roles.
                    For Each appRole As ApplicationRole In db.ApplicationRoles
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = appRole
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215905, 6) & appRole.Name, appRole.Name, 13, 13)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Roles de base de datos
                '-----------------------
                Case PrintPreviewBuilder2.DecodeString(1710163194, 6)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214970, 2)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' Every database role is listed, with no system filter.
                    For Each dbRole As DatabaseRole In db.Roles
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = dbRole
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215911, 0) & dbRole.Name, dbRole.Name, 13, 13)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Esquemas
                '-----------------------
                Case PrintPreviewBuilder2.DecodeString(1710163149, 1)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214968, 0)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' Schemas are listed with no system filter, with image 6.
                    For Each dbSchema As Schema In db.Schemas
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = dbSchema
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215909, 2) & dbSchema.Name, dbSchema.Name, 6, 6)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Claves simetricas
                '-----------------------
                Case ObjectPrintPreview.DecodeString(273801296, 3)

                    nodeInfo = CType(FindTreeNode(node, ViewPrinter.ResolveText(1555214970, 2)).Tag, PrintGlobals.AnchorSettings)
                    db = DirectCast(nodeInfo.SmoObject, Database)

                    ' Symmetric keys are keyed by path and name, with image 14.
                    For Each symKey As SymmetricKey In db.SymmetricKeys
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = symKey
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215910, 1) & symKey.Name, symKey.Name, 14, 14)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Logins
                '-----------------------
                Case ObjectPrintPreview.DecodeString(273801323, 8)

                    ' Server-level branches need no FindTreeNode lookup because they enumerate
                    ' PrintGlobals.CurrentServer directly; logins use image 5.
                    For Each srvLogin As Login In PrintGlobals.CurrentServer.Logins
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = srvLogin
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215909, 2) & srvLogin.Name, srvLogin.Name, 5, 5)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Roles del servidor
                '-----------------------
                Case PrintPreviewBuilder2.DecodeString(1710165880, 3)

                    ' Server roles are listed with image 13.
                    For Each srvRole As ServerRole In PrintGlobals.CurrentServer.Roles
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = srvRole
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215919, 8) & srvRole.Name, srvRole.Name, 13, 13)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Servidores vinculados
                '-----------------------
                Case ObjectPrintPreview.DecodeString(273801339, 7)

                    ' Linked servers are added by name only, like the full-text catalogs, so they
                    ' have no key or image.
                    For Each linked As LinkedServer In PrintGlobals.CurrentServer.LinkedServers
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = linked
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(linked.Name)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '-----------------------
                ' Credenciales
                '-----------------------
                Case ObjectPrintPreview.DecodeResourceString(676696024, 7)

                    ' Credentials are keyed by path and name, with image 17.
                    For Each cred As Credential In PrintGlobals.CurrentServer.Credentials
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = cred
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215919, 8) & cred.Name, cred.Name, 17, 17)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '----------------------
                ' Dispositivos de Backups
                '----------------------
                Case ViewPrinter.ResolveText(1555215137, 8)

                    ' Backup devices are keyed by path and name, with image 16.
                    For Each dev As BackupDevice In PrintGlobals.CurrentServer.BackupDevices
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = dev
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215906, 5) & dev.Name, dev.Name, 16, 16)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                '----------------------
                ' Triggers del servidor
                '----------------------
                Case ObjectPrintPreview.DecodeString(273801359, 3)

                    ' Unlike the database trigger branch, server DDL triggers are all listed with
                    ' no IsSystemObject filter; they use image 19.
                    For Each srvTrigger As ServerDdlTrigger In PrintGlobals.CurrentServer.Triggers
                        nodeInfo = Nothing
                        nodeInfo.SmoObject = srvTrigger
                        nodeInfo.HasPlaceholder = False
                        nodeInfo.Anchor = Nothing
                        childNode = node.Nodes.Add(node.FullPath & ViewPrinter.ResolveText(1555215905, 6) & srvTrigger.Name, srvTrigger.Name, 19, 19)
                        childNode.Tag = nodeInfo
                    Next

                    If expand Then
                        node.Expand()
                    End If


                Case Else
                    ' An unknown node type adds no children. Because the placeholder was already
                    ' removed and HasPlaceholder cleared, the node ends up empty, and the status
                    ' label shows a prefix followed by the unmatched type string.
                    StatusLabel1.Text = PrintPreviewBuilder2.DecodeString(1710163166, 4) & nodeInfo.NodeType

            End Select

        Catch ex As Exception
            ' Any exception not handled by the per-database Try lands here. It is logged with the
            ' current errorContext and not rethrown, so the caller carries on as if the fill had
            ' finished.
            PrintGlobals.LogError(ex, errorContext)

        Finally
            ' Always restored, whether the fill succeeded, failed or fell to Case Else, so the
            ' loading suffix never stays on the caption.
            node.Text = originalText
            Me.Cursor = previousCursor
            ' Pairs with BeginUpdate, so the tree repaints with everything added so far, even
            ' after a failure.
            GetTreeView().EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the children of a node that is still unloaded; the callers test that first.
    ''' </summary>
    Private Sub SetNodeState(ByVal node As TreeNode, ByVal expand As Boolean)
        ' Forwards both arguments unchanged; in most branches the expand flag decides whether the
        ' filled node is opened.
        PopulateNode(node, expand)
    End Sub

#End Region

End Class
