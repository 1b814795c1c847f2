Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' The view report (ViewPrinter.Report.vb); this part holds a string table and keyed helpers.
''' </summary>
Partial Friend Class ViewPrinter
    Inherits ReportBuilder

    ''' <summary>
    ''' The string table is not in the source, so the entry's identity (code Xor offset) stands in
    ''' for its text.
    ''' </summary>
    Friend Shared Function ResolveText(ByVal code As Integer, ByVal offset As Integer) As String
        Return "ViewPrinter_" & (code Xor offset)
    End Function

    Friend Shared Sub AddButtonClick(ByVal bar As ToolBar, ByVal handler As ToolBarButtonClickEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 11
        Loop
        AddHandler bar.ButtonClick, handler
    End Sub

    Friend Shared Function GetAssemblyName(ByVal info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 27
        Loop
        Return info.AssemblyName
    End Function

    Friend Shared Function GetExtendedProperty(ByVal properties As ExtendedPropertyCollection, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As ExtendedProperty
        Do Until (key2 Xor key1) = 113
        Loop
        Return properties(index)
    End Function

    Friend Shared Function GetRoleMembers(ByVal role As ServerRole, ByVal key1 As Integer, ByVal key2 As Integer) As System.Collections.Specialized.StringCollection
        Do Until (key2 Xor key1) = 11
        Loop
        Return role.EnumServerRoleMembers()
    End Function

    Friend Shared Function GetRuleText(ByVal rule As Rule, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 125
        Loop
        Return rule.TextBody
    End Function

    Friend Shared Function GetSortedValue(ByVal list As SortedList, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Object
        Do Until (key2 Xor key1) = 39
        Loop
        Return list.GetByIndex(index)
    End Function

    Friend Shared Function GetTabPages(ByVal tabs As TabControl, ByVal key1 As Integer, ByVal key2 As Integer) As TabControl.TabPageCollection
        Do Until (key2 Xor key1) = 52
        Loop
        Return tabs.TabPages
    End Function

    Friend Shared Function GetTables(ByVal database As Database, ByVal key1 As Integer, ByVal key2 As Integer) As TableCollection
        Do Until (key2 Xor key1) = 99
        Loop
        Return database.Tables
    End Function

    Friend Shared Function GetXmlAttributes(ByVal element As System.Xml.XmlElement, ByVal key1 As Integer, ByVal key2 As Integer) As System.Xml.XmlAttributeCollection
        Do Until (key2 Xor key1) = 8
        Loop
        Return element.Attributes
    End Function

    Friend Shared Function IsFontBold(ByVal fontItem As S1PrintPreviewControl.clsFontItem, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do Until (key2 Xor key1) = 52
        Loop
        Return fontItem.Bold
    End Function

    Friend Shared Function PickPreviewColor(ByVal key1 As Integer, ByVal key2 As Integer) As Color
        ' 28: report header background without colour, 29: tool strip, 30: properties node text.
        Do
            Select Case key2 Xor key1
                Case 28
                    Return Color.LightGray
                Case 29
                    Return SystemColors.Control
                Case 30
                    Return Color.Blue
            End Select
        Loop
    End Function

    Friend Shared Sub SetDocumentStorage(ByVal document As S1PrintPreviewControl.S1MultiDocument, ByVal storage As C1.C1Preview.StorageType, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 59
        Loop
        document.Storage = storage
    End Sub

    Friend Shared Sub SetPrinterName(ByVal control As S1PrintPreviewControl.S1PrintPreviewControl, ByVal printerName As String, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 75
        Loop
        control.PrinterName = printerName
    End Sub

    Friend Shared Sub UpdateTreeExpandHandler(ByVal tree As TreeView, ByVal handler As TreeViewEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        ' 84 wires AfterExpand, 83 AfterSelect.
        Do
            Select Case key2 Xor key1
                Case 84
                    AddHandler tree.AfterExpand, handler
                    Return
                Case 83
                    AddHandler tree.AfterSelect, handler
                    Return
            End Select
        Loop
    End Sub

End Class
