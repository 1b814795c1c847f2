Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' Keyed helpers: each spins until key2 Xor key1 equals its own constant, then does its one
''' call.
''' </summary>
Friend NotInheritable Class TypeResolver

    Friend Shared Sub AddDocument(ByVal multiDocument As S1PrintPreviewControl.S1MultiDocument, ByVal document As S1PrintPreviewControl.S1PrintDocument, ByVal ensureEvenPages As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 41
        Loop
        multiDocument.AddDocument(document, ensureEvenPages)
    End Sub

    Friend Shared Sub AddNodeMouseClickHandler(ByVal tree As TreeView, ByVal handler As TreeNodeMouseClickEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 50
        Loop
        AddHandler tree.NodeMouseClick, handler
    End Sub

    Friend Shared Sub CopyFile(ByVal sourceFile As String, ByVal targetFile As String, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 123
        Loop
        System.IO.File.Copy(sourceFile, targetFile)
    End Sub

    Friend Shared Function GetColor(ByVal key1 As Integer, ByVal key2 As Integer) As Color
        Do Until (key2 Xor key1) = 20
        Loop
        Return Color.Transparent
    End Function

    Friend Shared Function GetConnectionContext(ByVal server As Server, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Common.ServerConnection
        Do Until (key2 Xor key1) = 6
        Loop
        Return server.ConnectionContext
    End Function

    Friend Shared Function GetInaccessibleColor(ByVal key1 As Integer, ByVal key2 As Integer) As Color
        Do Until (key2 Xor key1) = 21
        Loop
        Return SystemColors.GrayText
    End Function

    Friend Shared Function GetLowerBound(ByVal values As Array, ByVal rank As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 56
        Loop
        Return LBound(values, rank)
    End Function

    Friend Shared Function GetRowTable(ByVal row As DataRow, ByVal key1 As Integer, ByVal key2 As Integer) As DataTable
        Do Until (key2 Xor key1) = 111
        Loop
        Return row.Table
    End Function

    Friend Shared Function GetServerUserOptions(ByVal server As Server, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Smo.UserOptions
        Do Until (key2 Xor key1) = 7
        Loop
        Return server.UserOptions
    End Function

    Friend Shared Function GetSplitterDistance(ByVal container As SplitContainer, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 73
        Loop
        Return container.SplitterDistance
    End Function

    Friend Shared Function GetSystemColor(ByVal key1 As Integer, ByVal key2 As Integer) As Color
        Do Until (key2 Xor key1) = 19
        Loop
        Return SystemColors.Control
    End Function

    Friend Shared Function GetTableAt(ByVal tables As DataTableCollection, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As DataTable
        Do Until (key2 Xor key1) = 3
        Loop
        Return tables(index)
    End Function

    Friend Shared Function GetTableName(ByVal table As Table, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 69
        Loop
        Return table.Name
    End Function

    Friend Shared Function GetTables(ByVal data As DataSet, ByVal key1 As Integer, ByVal key2 As Integer) As DataTableCollection
        Do Until (key2 Xor key1) = 65
        Loop
        Return data.Tables
    End Function

    Friend Shared Function GetTextColor(ByVal key1 As Integer, ByVal key2 As Integer) As Color
        Do Until (key2 Xor key1) = 22
        Loop
        Return Color.Black
    End Function

    Friend Shared Function GetTraceListeners(ByVal key1 As Integer, ByVal key2 As Integer) As TraceListenerCollection
        Do Until (key2 Xor key1) = 109
        Loop
        Return System.Diagnostics.Trace.Listeners
    End Function

    Friend Shared Sub SetStartLine(ByVal code As S1PrintPreviewControl.S1RenderSourceCode, ByVal lineNumber As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 81
        Loop
        code.RenderLineNumber(lineNumber)
    End Sub

    Friend Shared Sub SetStartLineNumber(ByVal code As S1PrintPreviewControl.S1RenderSourceCode, ByVal lineNumber As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 81
        Loop
        code.CurrentLineNumber = lineNumber
    End Sub

End Class
