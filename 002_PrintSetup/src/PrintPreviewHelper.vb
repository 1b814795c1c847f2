Imports System.Drawing.Printing
Imports Microsoft.SqlServer.Management.Smo

Friend NotInheritable Class PrintPreviewHelper
    Inherits ReportBuilder

    ''' <summary>
    ''' Holds the render area the constructor creates and adds to the document body, so
    ''' GetRenderRegistry later draws into that same area.
    ''' </summary>
    Private holder As RolePrintPreview.RenderHolder

    ''' <summary>
    ''' Passes the document, owner form, index builder and table-of-contents builder to the
    ''' inherited Initialize together with the new render area.
    ''' </summary>
    Friend Sub New(ByVal document As S1PrintPreviewControl.S1PrintDocument, ByVal owner As Form, ByVal index As PrintIndexBuilder, ByVal toc As TocBuilder)

        holder.RenderArea = New S1PrintPreviewControl.S1RenderArea(document)

        ' RenderArea must exist before Initialize, which receives it, and joins the document body
        ' only afterwards.
        Initialize(document, holder.RenderArea, owner, index, toc)

        document.Body.Children.Add(holder.RenderArea)

    End Sub
    ''' <summary>
    ''' Logs entry and checks for cancellation before and after switching the print stage. It then
    ''' puts a grid in the shared render area, renders the summary text and appends a closing line.
    ''' </summary>
    Friend Sub GetRenderRegistry()

        Dim skip As Boolean
        ' procName is kept only to tag any exception logged by the Catch block.
        Dim procName As String = LanguageRegistry.DecodeString(757235932, 5)
        Try
            Dim objectType As String
            Dim caption As String
            Dim fontItem As S1PrintPreviewControl.clsFontItem
            Dim grid As S1PrintPreviewControl.S1RenderGrid

            ' The log record is written before any cancellation check, so it appears even when
            ' nothing is printed.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209899, 4), ObjectPrintPreview.DecodeString(273804311, 1), LanguageRegistry.DecodeString(757235933, 4))
            objectType = LanguageRegistry.DecodeString(757235928, 1)
            caption = LanguageRegistry.DecodeString(757235933, 4)
            ' This first check runs before CurrentPrinting changes, so cancelling here leaves the
            ' previous printing stage in place.
            skip = PrintGlobals.IsOutputCancelled
            If skip Then
                Return
            End If

            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS

            ' The flag is read again after CurrentPrinting changes, so returning here leaves
            ' CurrentPrinting at object details with nothing rendered.
            skip = PrintGlobals.IsOutputCancelled
            If skip Then
                Return
            End If

            ' The grid is created inside holder.RenderArea, the area the constructor attached to
            ' the document body.
            grid = PrintGlobals.CreateRenderGrid(holder.RenderArea)
            ' GetSummaryText supplies the clipboard text or the built-in string, and that text is
            ' rendered as one block.
            RenderTextBlock(GetSummaryText())

            PrintGlobals.DoEvents()
            grid = Nothing
            fontItem = Nothing
            AppendLine(LanguageRegistry.DecodeString(757235929, 0))

        Catch ee As Exception
            ' Exceptions are logged under procName and not rethrown, so callers never see a failed
            ' render.
            PrintGlobals.LogError(ee, procName)
        End Try

    End Sub
    ''' <summary>
    ''' Clipboard text, when present, always replaces the built-in string; Windows Forms clipboard
    ''' calls need an STA thread.
    ''' </summary>
    Private Function GetSummaryText() As String

        Dim text As String
        If Clipboard.ContainsText() Then
            text = Clipboard.GetText()
        Else
            text = LanguageRegistry.DecodeString(757235934, 7)
        End If

        Return text
    End Function

    Friend Shared Function AppendCellText(ByVal grid As S1PrintPreviewControl.S1RenderGrid, ByVal texts As String(), ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.RenderObject
        ' Neither key changes inside the loop, so it ends only when key2 Xor key1 equals 57, e.g.
        ' key1 = 1 and key2 = 56. Any other pair keeps the call spinning.
        Do Until (key2 Xor key1) = 57
        Loop
        Return grid.AppendCellText(texts)
    End Function

    Friend Shared Function GetDisplayName(ByVal config As ConfigProperty, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Returns only for keys that Xor to 66, e.g. key1 = 2 and key2 = 64.
        Do Until (key2 Xor key1) = 66
        Loop
        Return config.DisplayName
    End Function

    Friend Shared Function GetEditorFontItems(ByVal fonts As S1PrintPreviewControl.clsFonts, ByVal key1 As Integer, ByVal key2 As Integer) As S1PrintPreviewControl.clsFontItems
        ' Continues only when the keys Xor to 98, e.g. 2 and 96.
        Do Until (key2 Xor key1) = 98
        Loop
        Return fonts.CurrentFontItems
    End Function

    Friend Shared Function GetExtendedProperties(ByVal check As Check, ByVal key1 As Integer, ByVal key2 As Integer) As ExtendedPropertyCollection
        ' Needs keys that Xor to 92, e.g. 28 and 64.
        Do Until (key2 Xor key1) = 92
        Loop
        Return check.ExtendedProperties
    End Function

    Friend Shared Function GetHashtableCount(ByVal table As Hashtable, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        ' Needs keys that Xor to 112, e.g. 16 and 96.
        Do Until (key2 Xor key1) = 112
        Loop
        Return table.Count
    End Function

    Friend Shared Function GetParentDatabase(ByVal table As Table, ByVal key1 As Integer, ByVal key2 As Integer) As Database
        Do Until (key2 Xor key1) = 1
        Loop
        ' In SMO a table's Parent is the Database that contains it.
        Return table.Parent
    End Function

    Friend Shared Function GetPermissionType(ByVal permission As DatabasePermissionInfo, ByVal key1 As Integer, ByVal key2 As Integer) As DatabasePermissionSet
        ' Needs keys that Xor to 52, e.g. 4 and 48.
        Do Until (key2 Xor key1) = 52
        Loop
        Return permission.PermissionType
    End Function

    Friend Shared Function GetStringAt(ByVal list As System.Collections.Specialized.StringCollection, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 77
        Loop
        ' The StringCollection indexer throws ArgumentOutOfRangeException when index is below zero
        ' or not below Count.
        Return list(index)
    End Function

    Friend Shared Function GetStringEnumerator(ByVal list As System.Collections.Specialized.StringCollection, ByVal key1 As Integer, ByVal key2 As Integer) As System.Collections.Specialized.StringEnumerator
        ' Needs keys that Xor to 124, e.g. 4 and 120.
        Do Until (key2 Xor key1) = 124
        Loop
        Return list.GetEnumerator()
    End Function

    Friend Shared Function GetTypeName(ByVal value As Object, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 78
        Loop
        ' The Visual Basic TypeName function returns "Nothing" when value is Nothing.
        Return TypeName(value)
    End Function

    Friend Shared Sub InitDefaultFields(ByVal server As Server, ByVal objectType As Type, ByVal fields As String(), ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 74
        Loop
        ' SMO uses these field names as the properties it loads up front for objects of objectType
        ' fetched through this server; keys must Xor to 74, e.g. 10 and 64.
        server.SetDefaultInitFields(objectType, fields)
    End Sub

    Friend Shared Sub SetFontBold(ByVal style As C1.C1Preview.Style, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 119
        Loop
        ' Needs keys that Xor to 119, e.g. 7 and 112.
        style.FontBold = value
    End Sub

    ''' <summary>
    ''' key2 Xor key1 picks the index: 49 sets ImageIndex and 50 SelectedImageIndex.
    ''' </summary>
    Friend Shared Sub SetImageIndex(ByVal node As TreeNode, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        Do
            ' The unchanged keys are re-evaluated on every pass, so the loop leaves only through
            ' one of the two Returns. For example, key1 = 48 and key2 = 2 gives 50.
            Select Case key2 Xor key1
                Case 49
                    node.ImageIndex = index
                    Return
                Case 50
                    node.SelectedImageIndex = index
                    Return
            End Select
        Loop
    End Sub

    Friend Shared Sub SetImageList(ByVal tree As TreeView, ByVal images As ImageList, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 66
        Loop
        ' Needs keys that Xor to 66, the same constant GetDisplayName uses.
        tree.ImageList = images
    End Sub

    Friend Shared Sub SetSelectedObject(ByVal grid As PropertyGrid, ByVal value As Object, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 47
        Loop
        ' Needs keys that Xor to 47, e.g. 15 and 32.
        grid.SelectedObject = value
    End Sub

    Friend Shared Sub ShowHelpTopic(ByVal parent As Control, ByVal url As String, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 34
        Loop
        ' Help.ShowHelp opens url with parent as the owner control; keys must Xor to 34, e.g. 2
        ' and 32.
        Help.ShowHelp(parent, url)
    End Sub
End Class
