Namespace My

    Partial Friend Class MyComputer

        ''' <summary>
        ''' The option-section cache: its title and its entries by section name.
        ''' </summary>
        Friend Structure ComputerSettings
            Friend Title As String
            Friend Entries As SortedList
        End Structure

        Friend Shared Sub AddDictionaryImage(ByVal document As S1PrintPreviewControl.S1PrintDocument, ByVal key As String, ByVal fileName As String, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 106
            Loop
            document.AddImage(key, fileName)
        End Sub

        Friend Shared Function GetAssemblyTitle(ByVal info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do Until (key2 Xor key1) = 113
            Loop
            Return info.Title
        End Function

        Friend Shared Function GetChildNodes(ByVal node As TreeNode, ByVal key1 As Integer, ByVal key2 As Integer) As TreeNodeCollection
            Do Until (key2 Xor key1) = 35
            Loop
            Return node.Nodes
        End Function

        Friend Shared Function GetCursor(ByVal target As Control, ByVal key1 As Integer, ByVal key2 As Integer) As Cursor
            Do Until (key2 Xor key1) = 115
            Loop
            Return target.Cursor
        End Function

        Friend Shared Function GetGranteeType(ByVal info As Microsoft.SqlServer.Management.Smo.ServerPermissionInfo, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Smo.PrincipalType
            Do Until (key2 Xor key1) = 24
            Loop
            Return info.GranteeType
        End Function

        Friend Shared Function GetProductTitle(ByVal info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do Until (key2 Xor key1) = 113
            Loop
            Return info.ProductName
        End Function

        Friend Shared Function GetPropertyString(ByVal item As Microsoft.SqlServer.Management.Smo.Property, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do Until (key2 Xor key1) = 31
            Loop
            Return CStr(item.Value)
        End Function

        Friend Shared Function GetPropertyText(ByVal item As Microsoft.SqlServer.Management.Smo.Property, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do Until (key2 Xor key1) = 31
            Loop
            Return CStr(item.Value)
        End Function

        Friend Shared Function GetRowCount(ByVal rows As DataRowCollection, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
            Do Until (key2 Xor key1) = 86
            Loop
            Return rows.Count
        End Function

        Friend Shared Function GetRowField(ByVal row As DataRow, ByVal columnName As String, ByVal key1 As Integer, ByVal key2 As Integer) As Object
            Do Until (key2 Xor key1) = 117
            Loop
            Return row(columnName)
        End Function

        Friend Shared Function IsDefaultFileGroup(ByVal group As Microsoft.SqlServer.Management.Smo.FileGroup, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
            Do Until (key2 Xor key1) = 72
            Loop
            Return group.IsDefault
        End Function

        ''' <summary>
        ''' Reserved is set on the document when headers are not shown, that is while the product
        ''' is not registered.
        ''' </summary>
        Friend Shared Function IsDocumentReady(ByVal document As S1PrintPreviewControl.S1PrintDocument, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
            Do Until (key2 Xor key1) = 35
            Loop
            Return document.Reserved
        End Function

        Friend Shared Function OpenLogWriter(ByVal path As String, ByVal key1 As Integer, ByVal key2 As Integer) As System.IO.StreamWriter
            Do Until (key2 Xor key1) = 107
            Loop
            Return System.IO.File.AppendText(path)
        End Function

        Friend Shared Sub SetControlText(ByVal target As Control, ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 87
            Loop
            target.Text = text
        End Sub

        Friend Shared Sub SetSelectedIndex(ByVal tabs As TabControl, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 123
            Loop
            tabs.SelectedIndex = index
        End Sub
    End Class
End Namespace
