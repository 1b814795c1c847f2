' Builds a hyperlinked table of contents in a print-preview render area from a TreeView whose
' nodes each carry a PrintGlobals.AnchorSettings in their Tag. The constructor stores the tree, a
' title and an empty SortedList in the shared dt state. BuildToc then sets the page header and
' footer, creates dt.Toc and adds it to the area before walking the tree. AddTocEntry relies on
' dt.Toc already existing, so BuildToc is the only safe entry point. The remaining shared members
' are one-line pass-throughs to framework and SQL Server management object properties.
Imports System.Resources
Imports C1.C1Preview

Friend NotInheritable Class TocBuilder
    ''' <summary>
    ''' Shared state for the constructor, BuildToc and AddTocEntry: the title, section list,
    ''' navigation tree and the RenderToc being filled.
    ''' </summary>
    Private dt As ObjectAccessors.PreviewState

    ''' <summary>
    ''' Depth-first pre-order search: returns the node itself if its anchor is set, otherwise the
    ''' first anchored descendant in child order, or Nothing if the whole subtree has no anchor. A
    ''' Tag that is not AnchorSettings raises InvalidCastException.
    ''' </summary>
    Friend Function FindAnchoredNode(node As TreeNode) As TreeNode
        Dim settings As PrintGlobals.AnchorSettings = CType(node.Tag, PrintGlobals.AnchorSettings)
        Dim anchor As C1Anchor = settings.Anchor
        If anchor IsNot Nothing Then
            Return node
        End If
        For Each child As TreeNode In node.Nodes
            Dim found As TreeNode = FindAnchoredNode(child)
            If found IsNot Nothing Then
                Return found
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds one entry per node whose subtree holds an anchor, then recurses into every child. A
    ''' node without its own anchor takes the anchor of its first anchored descendant. For example,
    ''' an unanchored root with an anchored child "A" yields a level-1 entry and a level-2 entry,
    ''' both linking to "A".
    ''' </summary>
    Private Sub AddTocEntry(node As TreeNode, area As S1PrintPreviewControl.S1RenderArea)
        Dim settings As PrintGlobals.AnchorSettings = CType(node.Tag, PrintGlobals.AnchorSettings)
        If settings.Anchor Is Nothing Then
            ' The node itself was just found unanchored, so this search effectively starts at its
            ' children.
            Dim anchoredNode As TreeNode = FindAnchoredNode(node)
            If anchoredNode IsNot Nothing Then
                Dim anchoredSettings As PrintGlobals.AnchorSettings = CType(anchoredNode.Tag, PrintGlobals.AnchorSettings)
                settings.Anchor = anchoredSettings.Anchor
            End If
        End If
        If settings.Anchor IsNot Nothing Then
            ' TreeNode.Level is 0 for root nodes, so TOC levels start at 1.
            dt.Toc.AddItem(node.Text, New C1Hyperlink(New C1LinkTargetAnchor(settings.Anchor.Name)), node.Level + 1)
        End If
        ' Children are visited even when this node produced no entry, which keeps the TOC order
        ' matching the tree's pre-order.
        For Each child As TreeNode In node.Nodes
            AddTocEntry(child, area)
        Next
    End Sub

    Private Sub AddTocEntries(tree As TreeView, area As S1PrintPreviewControl.S1RenderArea)
        For Each node As TreeNode In tree.Nodes
            AddTocEntry(node, area)
        Next
    End Sub

    ''' <summary>
    ''' Any exception is logged under procName and swallowed, so a failure part way through can
    ''' leave a TOC that is already attached to the area but only partly filled.
    ''' </summary>
    Friend Sub BuildToc(ByRef area As S1PrintPreviewControl.S1RenderArea)
        Dim tocStyle As Style = Nothing
        Dim procName As String = LanguageRegistry.DecodeString(757235931, 2)
        Try
            PrintGlobals.Logger.Record(dt.ReportTitle, ObjectPrintPreview.DecodeString(273804318, 8), LanguageRegistry.DecodeString(757235929, 0))
            tocStyle = PrintPreviewPane.GetFontStyle(ObjectAccessors.GetPrintDocument(area, 939, 998), S1PrintPreviewControl.enFonts.BodyText, 731, 653)
            dt.PrintDocument = ObjectAccessors.GetPrintDocument(area, 205, 128)
            Dim headerTemplate As String = EncodedStrings.LookupString(1149207583, 1)
            Dim datePattern As String = EncodedStrings.LookupString(1149208596, 2)
            ' Replace substitutes every occurrence of the pattern produced by ReplaceDateTokens in
            ' the header template.
            Dim header As String = Replace(headerTemplate, PrintGlobals.ReplaceDateTokens(datePattern), PrintPreviewBuilder2.DecodeString(1710165270, 5))
            Dim printedAt As DateTime = DateTime.Now
            ' The print time uses DateTime.ToString with no format, so it follows the current
            ' culture's general date and time pattern.
            ObjectAccessors.ApplyPageHeaderFooter(area, header, printedAt.ToString() & PrintPreviewBuilder2.DecodeString(1710165345, 7), 0, False, True, 1001, 922)
            ' On a tree with no root nodes this index throws, and the Catch turns that into a
            ' logged failure with no TOC added.
            Dim firstNode As TreeNode = dt.NavigationTree.Nodes(0)
            ' The TOC must exist before AddTocEntries runs, because every entry is added through
            ' dt.Toc.
            dt.Toc = New RenderToc()
            ' Both the parent and the ambient parent are set to the body-text style, so entries
            ' inherit its font unless a style overrides it.
            dt.Toc.Style.Parent = tocStyle
            dt.Toc.Style.AmbientParent = tocStyle
            ' The string is converted through Unit's conversion, and a value it cannot parse
            ' throws into the Catch below.
            dt.Toc.LevelSpacing = CType(PrintPreviewBuilder2.DecodeString(1710165334, 8), Unit)
            DirectCast(area, RenderObject).Children.Add(dt.Toc)
            AddTocEntries(dt.NavigationTree, area)
        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    ''' <summary>
    ''' Assumes every node in the tree has an AnchorSettings Tag, because FindAnchoredNode and
    ''' AddTocEntry cast each Tag without checking.
    ''' </summary>
    Friend Sub New(tree As TreeView)
        dt.ReportTitle = ObjectPrintPreview.DecodeString(273803673, 7)
        dt.SectionList = New SortedList()
        dt.NavigationTree = tree
    End Sub

    ''' <summary>
    ''' Runs once, before the first instance is created or any shared member is used.
    ''' </summary>
    Shared Sub New()
        ApplicationRolePrinter.RegisterResourceResolver()
    End Sub

    ''' <summary>
    ''' Although the value is passed ByRef, it is only read here.
    ''' </summary>
    Friend Shared Function FormatDate(ByRef value As DateTime, format As String, key1 As Integer, key2 As Integer) As String
        Return value.ToString(format)
    End Function

    Friend Shared Sub SetBreakAfter(obj As RenderObject, value As BreakEnum, key1 As Integer, key2 As Integer)
        obj.BreakAfter = value
    End Sub

    Friend Shared Function GetMajorVersion(version As Version, key1 As Integer, key2 As Integer) As Integer
        Return version.Major
    End Function

    Friend Shared Sub SetUseWaitCursor(control As Control, value As Boolean, key1 As Integer, key2 As Integer)
        control.UseWaitCursor = value
    End Sub

    Friend Shared Function GetCellStyle(cell As TableCell, key1 As Integer, key2 As Integer) As Style
        Return cell.Style
    End Function

    Friend Shared Sub RemoveLinkClickedHandler(link As LinkLabel, handler As LinkLabelLinkClickedEventHandler, key1 As Integer, key2 As Integer)
        RemoveHandler link.LinkClicked, handler
    End Sub

    Friend Shared Function GetFileGroupReadOnly(fileGroup As Microsoft.SqlServer.Management.Smo.FileGroup, key1 As Integer, key2 As Integer) As Boolean
        Return fileGroup.ReadOnly
    End Function

    Friend Shared Function GetParentDatabase(procedure As Microsoft.SqlServer.Management.Smo.StoredProcedure, key1 As Integer, key2 As Integer) As Microsoft.SqlServer.Management.Smo.Database
        Return procedure.Parent
    End Function

    Friend Shared Function GetColumnId(column As Microsoft.SqlServer.Management.Smo.Column, key1 As Integer, key2 As Integer) As Integer
        Return column.ID
    End Function

    Friend Shared Function GetConfigDescription(configProperty As Microsoft.SqlServer.Management.Smo.ConfigProperty, key1 As Integer, key2 As Integer) As String
        Return configProperty.Description
    End Function

    Friend Shared Function IsIndexClustered(sqlIndex As Microsoft.SqlServer.Management.Smo.Index, key1 As Integer, key2 As Integer) As Boolean
        Return sqlIndex.IsClustered
    End Function

    Friend Shared Function GetKeyModifiers(args As KeyEventArgs, key1 As Integer, key2 As Integer) As Keys
        Return args.Modifiers
    End Function

    Friend Shared Function GetForeignKeyColumnName(column As Microsoft.SqlServer.Management.Smo.ForeignKeyColumn, key1 As Integer, key2 As Integer) As String
        Return column.Name
    End Function

    Friend Shared Function GetResourceObject(manager As ResourceManager, name As String, key1 As Integer, key2 As Integer) As Object
        Return manager.GetObject(name)
    End Function

    Friend Shared Sub SetControlWidth(control As Control, width As Integer, key1 As Integer, key2 As Integer)
        control.Width = width
    End Sub

    Friend Shared Sub SetPreviewDocument(preview As S1PrintPreviewControl.S1PrintPreviewControl, document As S1PrintPreviewControl.S1MultiDocument, key1 As Integer, key2 As Integer)
        preview.Document = document
    End Sub

    Friend Shared Sub SetControlEnabled(control As Control, value As Boolean, key1 As Integer, key2 As Integer)
        control.Enabled = value
    End Sub

    Friend Shared Sub SetItemImage(item As ToolStripItem, image As System.Drawing.Image, key1 As Integer, key2 As Integer)
        item.Image = image
    End Sub

    Friend Shared Sub SetConnectionPassword(settings As Microsoft.SqlServer.Management.Common.ConnectionSettings, password As String, key1 As Integer, key2 As Integer)
        settings.Password = password
    End Sub

    Friend Shared Sub RemoveAfterSelectHandler(tree As TreeView, handler As TreeViewEventHandler, key1 As Integer, key2 As Integer)
        RemoveHandler tree.AfterSelect, handler
    End Sub

    Friend Shared Sub SetItemHeight(comboBox As ComboBox, height As Integer, key1 As Integer, key2 As Integer)
        comboBox.ItemHeight = height
    End Sub

    ''' <summary>
    ''' Blocks the calling thread, so called on the UI thread it freezes the window for the whole
    ''' interval.
    ''' </summary>
    Friend Shared Sub Pause(milliseconds As Integer, key1 As Integer, key2 As Integer)
        System.Threading.Thread.Sleep(milliseconds)
    End Sub

    Friend Shared Sub SetComboText(comboBox As ComboBox, text As String, key1 As Integer, key2 As Integer)
        comboBox.Text = text
    End Sub

    Friend Shared Sub SetNodeText(node As TreeNode, text As String, key1 As Integer, key2 As Integer)
        node.Text = text
    End Sub

    Friend Shared Function GetColorHtml(color As System.Drawing.Color, key1 As Integer, key2 As Integer) As String
        ' Named colors come back as their name, such as Red, and other colors as a #RRGGBB hex
        ' string.
        Return System.Drawing.ColorTranslator.ToHtml(color)
    End Function

    Friend Shared Function GetProcedureName(procedure As Microsoft.SqlServer.Management.Smo.StoredProcedure, key1 As Integer, key2 As Integer) As String
        Return procedure.Name
    End Function

    Friend Shared Function FindIndexByName(collection As NamedCollection, name As String, key1 As Integer, key2 As Integer) As Integer
        Return collection.IndexOfName(name)
    End Function

    Friend Shared Function GetClickedButton(args As ToolBarButtonClickEventArgs, key1 As Integer, key2 As Integer) As ToolBarButton
        Return args.Button
    End Function

    Friend Shared Function GetButtonTag(button As ToolBarButton, key1 As Integer, key2 As Integer) As Object
        Return button.Tag
    End Function

    Friend Shared Sub InitializeArrayFromHandle(target As Array, fieldHandle As RuntimeFieldHandle, key1 As Integer, key2 As Integer)
        ' Copies the static data behind the field handle into the array, so the array's element
        ' type and size must match that data or the runtime throws.
        System.Runtime.CompilerServices.RuntimeHelpers.InitializeArray(target, fieldHandle)
    End Sub
End Class
