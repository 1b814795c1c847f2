Option Compare Text

Imports System.Xml

Friend NotInheritable Class PrintPreviewCache
    Private _settings As My.MyComputer.ComputerSettings
    Friend IncludeContents As Boolean
    Friend IncludeIndex As Boolean

    ''' <summary>
    ''' Entries is created here, so LoadEntries, GetEntry, GetValues and ClearEntries can use it on
    ''' any instance without a null check.
    ''' </summary>
    Public Sub New()
        _settings.Title = EncodedStrings.LookupString(1149209125, 3)
        _settings.Entries = New SortedList()
    End Sub

    ''' <summary>
    ''' Builds one group: the caller's items list is stored as given, and a fresh list maps each
    ''' element's name attribute to a TocEntry whose Enabled flag comes from comparing a second
    ''' attribute with a fixed string.
    ''' </summary>
    Friend Sub LoadEntries(ByVal name As String, ByVal items As SortedList, ByVal nodes As XmlNodeList)
        Dim holder As PrintGlobals.SortedListHolder = Nothing
        holder.Title = name
        holder.Items = items
        ' The default SortedList comparer ignores Option Compare Text, so names that differ only
        ' in case stay separate keys.
        Dim names As New SortedList()
        If nodes IsNot Nothing Then
            ' Every node must be an XmlElement, or the cast throws. A Nothing list leaves the
            ' group with no names.
            For Each element As XmlElement In nodes
                Dim entry As PrintGlobals.TocEntry = Nothing
                ' GetAttribute returns an empty string for a missing attribute, so two elements
                ' without a name share the same key.
                entry.Name = element.GetAttribute(ObjectPrintPreview.DecodeResourceString(676699784, 7))
                ' Option Compare Text makes this comparison case-insensitive.
                entry.Enabled = (element.GetAttribute(EncodedStrings.LookupString(1149209147, 8)) = ObjectPrintPreview.DecodeResourceString(676699831, 1))
                ' A repeated name attribute throws ArgumentException.
                names.Add(entry.Name, entry)
            Next
        End If
        holder.Names = names
        ' Loading a group name twice throws until ClearEntries runs.
        _settings.Entries.Add(name, holder)
    End Sub

    Public ReadOnly Property GetEntry(ByVal name As String) As PrintGlobals.SortedListHolder
        Get
            ' An unknown name does not throw.
            Return CType(_settings.Entries(name), PrintGlobals.SortedListHolder)
        End Get
    End Property

    Public ReadOnly Property GetValues() As ICollection
        Get
            ' Names come back in sorted key order.
            Return _settings.Entries.Keys
        End Get
    End Property

    ''' <summary>
    ''' Emptying the list lets LoadEntries reuse group names, and the title set in New is kept.
    ''' </summary>
    Public Sub ClearEntries()
        _settings.Entries.Clear()
    End Sub

    Friend Shared Function Enumerators(ByVal value As Double, ByVal power As Double, ByVal key1 As Integer, ByVal key2 As Integer) As Double
        ' Returns only when key2 Xor key1 is 81, and the keys never change inside, so any other
        ' pair never returns; for example key1 80 and key2 1 pass, and value 2 with power 3 then
        ' gives 8.
        Do Until (key2 Xor key1) = 81
        Loop
        Return value ^ power
    End Function

    Friend Shared Function GetCurrentThread(ByVal key1 As Integer, ByVal key2 As Integer) As System.Threading.Thread
        ' Same gate, needing an XOR of 66, for example key1 64 and key2 2.
        Do Until (key2 Xor key1) = 66
        Loop
        Return System.Threading.Thread.CurrentThread
    End Function

    Friend Shared Function GetForeground(ByVal fontItem As S1PrintPreviewControl.clsFontItem, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Needs key2 Xor key1 equal to 67 before Foreground is read.
        Do Until (key2 Xor key1) = 67
        Loop
        Return fontItem.Foreground
    End Function

    Friend Shared Function GetParagraph(ByVal area As S1PrintPreviewControl.S1RenderArea, ByVal text As String, ByVal style As C1.C1Preview.Style, ByVal paddingLeft As C1.C1Preview.Unit, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.RenderObject
        ' Needs an XOR of 117 before the area builds the paragraph.
        Do Until (key2 Xor key1) = 117
        Loop
        Return area.Paragraph(text, style, paddingLeft)
    End Function

    Friend Shared Function GetParentDatabase(ByVal user As Microsoft.SqlServer.Management.Smo.User, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Smo.Database
        ' Needs an XOR of 66, the same value GetCurrentThread needs.
        Do Until (key2 Xor key1) = 66
        Loop
        Return user.Parent
    End Function

    Friend Shared Sub SetCursor(ByVal control As Control, ByVal cursor As Cursor, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Needs an XOR of 43 before the cursor is set.
        Do Until (key2 Xor key1) = 43
        Loop
        control.Cursor = cursor
    End Sub

    Friend Shared Sub SetSelectedText(ByVal box As RichTextBox, ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Needs an XOR of 117, after which the text replaces the current selection.
        Do Until (key2 Xor key1) = 117
        Loop
        box.SelectedText = text
    End Sub

    Friend Shared Sub ToggleUpdate(ByVal combo As ComboBox, ByVal key1 As Integer, ByVal key2 As Integer)
        ' 71 starts a refill (BeginUpdate), 72 ends it (EndUpdate).
        Do
            ' An XOR other than 71 or 72 matches no case, so the loop never returns.
            Select Case key2 Xor key1
                Case 71
                    combo.BeginUpdate()
                    Return
                Case 72
                    combo.EndUpdate()
                    Return
            End Select
        Loop
    End Sub
End Class
