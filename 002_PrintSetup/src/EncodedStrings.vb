Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' One option value of a settings section (name and value, keyed by the name in the section's
''' Items list); also holds a string table and keyed helpers.
''' </summary>
Friend NotInheritable Class EncodedStrings

    Friend PrimaryText As String
    Friend SecondaryText As String

    ''' <summary>
    ''' The string table is not in the source, so the entry's identity (code Xor offset) stands in
    ''' for its text.
    ''' </summary>
    Friend Shared Function LookupString(ByVal code As Integer, ByVal offset As Integer) As String
        Return "EncodedStrings_" & (code Xor offset)
    End Function

    ''' <summary>
    ''' Its codes lie in the range of ObjectPrintPreview.DecodeResourceString.
    ''' </summary>
    Friend Shared Function LookupSecondaryString(ByVal code As Integer, ByVal offset As Integer) As String
        Return ObjectPrintPreview.DecodeResourceString(code, offset)
    End Function

    Friend Shared Sub AddSelectionHandler(ByVal list As ListBox, ByVal handler As EventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 107
        Loop
        AddHandler list.SelectedIndexChanged, handler
    End Sub

    Friend Shared Function GetChildren(ByVal renderObject As C1.C1Preview.RenderObject, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.RenderObjectCollection
        Do Until (key2 Xor key1) = 10
        Loop
        Return renderObject.Children
    End Function

    Friend Shared Function GetOwnedObjects(ByVal user As User, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Sdk.Sfc.Urn()
        Do Until (key2 Xor key1) = 91
        Loop
        Return user.EnumOwnedObjects()
    End Function

    Friend Shared Function GetPageSettings(ByVal layout As C1.C1Preview.PageLayout, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.C1PageSettings
        Do Until (key2 Xor key1) = 121
        Loop
        Return layout.PageSettings
    End Function

    Friend Shared Function GetRoleName(ByVal role As DatabaseRole, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 5
        Loop
        Return role.Name
    End Function

    Friend Shared Function GetSystemColor(ByVal key1 As Integer, ByVal key2 As Integer) As Color
        ' 23: index letter headings, 24: toolbar image key and header texts, 25: combo selection.
        Do
            Select Case key2 Xor key1
                Case 23
                    Return SystemColors.HotTrack
                Case 24
                    Return SystemColors.ControlText
                Case 25
                    Return SystemColors.Highlight
            End Select
        Loop
    End Function

    Friend Shared Function GetToolStripItems(ByVal strip As ToolStrip, ByVal key1 As Integer, ByVal key2 As Integer) As ToolStripItemCollection
        Do Until (key2 Xor key1) = 45
        Loop
        Return strip.Items
    End Function

    Friend Shared Sub SetAmbientParent(ByVal style As C1.C1Preview.Style, ByVal parent As C1.C1Preview.Style, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 98
        Loop
        style.AmbientParent = parent
    End Sub

    Friend Shared Function VersionToString(ByVal version As Version, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 126
        Loop
        Return version.ToString()
    End Function

End Class
