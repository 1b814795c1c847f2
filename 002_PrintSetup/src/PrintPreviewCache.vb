Option Compare Text

Imports System.Xml

Friend NotInheritable Class PrintPreviewCache
    Private _settings As My.MyComputer.ComputerSettings

    Public Sub New()
        _settings.Title = EncodedStrings.LookupString(1149209125, 3)
        _settings.Entries = New SortedList()
    End Sub

    Friend Sub LoadEntries(ByVal name As String, ByVal items As SortedList, ByVal nodes As XmlNodeList)
        Dim holder As PrintGlobals.SortedListHolder = Nothing
        holder.SetTitle(name)
        holder.SetItems(items)
        Dim names As New SortedList()
        If nodes IsNot Nothing Then
            ' Every node must be an XmlElement, or the cast throws. A Nothing list leaves the
            ' group with no names.
            For Each element As XmlElement In nodes
                Dim entry As PrintGlobals.TocEntry = Nothing
                entry.Name = element.GetAttribute(ObjectPrintPreview.DecodeResourceString(676699784, 7))
                ' Option Compare Text makes this comparison case-insensitive.
                entry.Selected = (element.GetAttribute(EncodedStrings.LookupString(1149209147, 8)) = ObjectPrintPreview.DecodeResourceString(676699831, 1))
                ' A repeated name attribute throws ArgumentException.
                names.Add(entry.Name, entry)
            Next
        End If
        holder.SetNames(names)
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

    Public Sub ClearEntries()
        _settings.Entries.Clear()
    End Sub
End Class
