' Wraps single operations on XML documents, SQL Server management objects, print layout objects,
' Windows Forms controls and diagnostics switches as Friend module members. Each member forwards
' its arguments to one library call or property and returns the result unchanged. The members
' share no state. The only ordering is that the module constructor runs once before any member is
' first used.
Imports System.Xml
Imports System.Drawing.Design
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports C1.C1Preview

Friend Module UtilityModule

    ''' <summary>
    ''' Runs once, before the first access to any member of the module, so the resolver is
    ''' registered ahead of every wrapper call.
    ''' </summary>
    Sub New()
        ApplicationRolePrinter.RegisterResourceResolver()
    End Sub

    Friend Sub LoadDocument(ByVal XMLData As XmlDocument, ByVal fileName As String, ByVal key1 As Integer, ByVal key2 As Integer)
        ' XmlDocument.Load replaces the document's existing content with the parsed file; a
        ' missing or malformed file throws an exception instead of returning.
        XMLData.Load(fileName)
    End Sub

    Friend Function GetObjectName(ByVal smoObject As NamedSmoObject, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return smoObject.Name
    End Function

    Friend Function GetAssemblyParent(ByVal sqlAssembly As SqlAssembly, ByVal key1 As Integer, ByVal key2 As Integer) As Database
        Return sqlAssembly.Parent
    End Function

    Friend Sub SetPageNested(ByVal NewPage As LayoutChangeNewPage, ByVal nested As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        NewPage.Nested = nested
    End Sub

    Friend Function GetPrimaryScreen(ByVal key1 As Integer, ByVal key2 As Integer) As Screen
        Return Screen.PrimaryScreen
    End Function

    Friend Function EnumerateCollection(ByVal collection As SmoCollectionBase, ByVal key1 As Integer, ByVal key2 As Integer) As IEnumerator
        Return collection.GetEnumerator()
    End Function

    Friend Function ReadTriggerDelete(ByVal trigger As Trigger, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return trigger.Delete
    End Function

    Friend Function ReadTriggerInsert(ByVal trigger As Trigger, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return trigger.Insert
    End Function

    Friend Function GetBoundDataTypes(ByVal ruleBase As DefaultRuleBase, ByVal key1 As Integer, ByVal key2 As Integer) As SqlSmoObject()
        Return ruleBase.EnumBoundDataTypes()
    End Function

    Friend Sub SortList(ByVal list As ArrayList, ByVal key1 As Integer, ByVal key2 As Integer)
        ' ArrayList.Sort compares elements through their IComparable implementations, so a list
        ' mixing types that cannot compare with each other throws InvalidOperationException.
        list.Sort()
    End Sub

    Friend Function GetBoundColumns(ByVal dataType As UserDefinedDataType, ByVal key1 As Integer, ByVal key2 As Integer) As SqlSmoObject()
        Return dataType.EnumBoundColumns()
    End Function

    Friend Function GetRowValue(ByVal row As DataRow, ByVal columnIndex As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Object
        ' Indexes the row by zero-based column position; an index below zero or at least the
        ' column count throws IndexOutOfRangeException.
        Return row(columnIndex)
    End Function

    Friend Function GetIndexName(ByVal index As Index, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return index.Name
    End Function

    Friend Sub SetSwitchEnabled(ByVal booleanSwitch As BooleanSwitch, ByVal enabled As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        booleanSwitch.Enabled = enabled
    End Sub

    Friend Function EditUsingEditor(ByVal editor As UITypeEditor, ByVal provider As IServiceProvider, ByVal value As Object, ByVal key1 As Integer, ByVal key2 As Integer) As Object
        ' The editor may hand back the same object or a new one, so callers must keep the returned
        ' value rather than assume the passed value changed in place.
        Return editor.EditValue(provider, value)
    End Function

    Friend Sub SetToolTipText(ByVal item As ToolStripItem, ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer)
        item.ToolTipText = text
    End Sub

    Friend Sub RemoveNodeMouseHoverHandler(ByVal treeView As TreeView, ByVal handler As TreeNodeMouseHoverEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        ' RemoveHandler matches by delegate equality, so only a delegate equal to one added
        ' earlier is detached; any other is ignored without error.
        RemoveHandler treeView.NodeMouseHover, handler
    End Sub

    Friend Sub AddBeforeExpandHandler(ByVal treeView As TreeView, ByVal handler As TreeViewCancelEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Every call adds another subscription, so passing the same handler twice makes it run
        ' twice for each expansion.
        AddHandler treeView.BeforeExpand, handler
    End Sub

    Friend Sub RemoveSizeChangedHandler(ByVal control As Control, ByVal handler As EventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        RemoveHandler control.SizeChanged, handler
    End Sub

    Friend Sub DisconnectManager(ByVal manager As ConnectionManager, ByVal key1 As Integer, ByVal key2 As Integer)
        manager.Disconnect()
    End Sub

    ' Sets the current cursor.
    Friend Sub SetCurrentCursor(ByVal cursor As System.Windows.Forms.Cursor, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Cursor.Current is shared, so this changes the cursor for the whole application rather
        ' than for one control.
        System.Windows.Forms.Cursor.Current = cursor
    End Sub

    Friend Function IsNodeExpanded(ByVal node As TreeNode, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return node.IsExpanded
    End Function

    ''' <summary>
    ''' The members start at 1, so a CryptoAction left at its default of zero matches neither
    ''' member.
    ''' </summary>
    Friend Enum CryptoAction
        ActionEncrypt = 1
        ActionDecrypt = 2
    End Enum

End Module
