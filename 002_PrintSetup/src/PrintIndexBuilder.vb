' Collects index terms while a document is laid out and renders them as an index area. Each
' AddIndexEntry call anchors one paragraph and records it as an occurrence of its term, and
' BuildPreviewArea later turns the collected terms into a styled RenderIndex. BuildPreviewArea
' reads only what earlier AddIndexEntry calls stored, so all entries must be added first. The
' shared helpers each wrap a single call behind a check on two integer keys.
Imports C1.C1Preview

Friend NotInheritable Class PrintIndexBuilder

    Private m_sIndexTitle As String = EncodedStrings.LookupString(1149207118, 7)
    ''' <summary>
    ''' Keyed by the exact entry text, so repeated text shares one IndexEntry and gains another
    ''' occurrence rather than a duplicate entry.
    ''' </summary>
    Private m_dictionaryIndexEntries As New Dictionary(Of String, IndexEntry)

    '-------------------------------------------------------------------------
    Friend Sub AddIndexEntry(ByVal sIndexEntry As String, ByVal roParagraph As RenderObject)
        Dim linkTargetAnchor As C1Anchor
        ' With the index option off nothing is recorded, and BuildPreviewArea then produces an
        ' index with no entries.
        If Not PrintGlobals.UserOptions.Sections.IncludeIndex Then
            Return
        End If
        linkTargetAnchor = Nothing
        ' If index entry is first seen, add a new index entry to the dictionary
        If Not m_dictionaryIndexEntries.ContainsKey(sIndexEntry) Then
            m_dictionaryIndexEntries.Add(sIndexEntry, New IndexEntry(sIndexEntry))
        End If

        ' Create an anchor on the paragraph of the render document
        linkTargetAnchor = New C1Anchor(PrintPreviewBuilder2.FormatString(EncodedStrings.LookupString(1149207074, 5), LanguageRegistry.GetHash(roParagraph, 108, 32), sIndexEntry, 1003, 896))
        ImageResources.AddAnchor(ObjectPrintPreview.GetAnchors(roParagraph, 898, 1022), linkTargetAnchor, 803, 775)

        ' Add index occurrence pointing to the paragraph on the page
        m_dictionaryIndexEntries(sIndexEntry).Occurrences.Add(New IndexEntryOccurrence(New C1LinkTargetAnchor(linkTargetAnchor.Name)))
    End Sub

    '-------------------------------------------------------------------------
    Friend Function BuildPreviewArea(ByVal rptDoc As S1PrintPreviewControl.S1PrintDocument) As S1PrintPreviewControl.S1RenderArea

        ' Builds the index area in a fixed order: log and page header/footer, then heading and
        ' entry styles, then the entries. The area is returned even after an exception, holding
        ' whatever was added before the failure.
        Dim ievIndex As IndexEntry
        Dim indARendr As RenderIndex
        Dim rreArea As S1PrintPreviewControl.S1RenderArea
        Dim sErrorTitle As String = LanguageRegistry.DecodeString(757235932, 5)

        indARendr = New RenderIndex
        rreArea = New S1PrintPreviewControl.S1RenderArea(rptDoc)

        Try
            PrintGlobals.Logger.Record(m_sIndexTitle, ObjectPrintPreview.DecodeString(273804306, 4), LanguageRegistry.DecodeString(757235932, 5))
            ObjectAccessors.ApplyPageHeaderFooter(rreArea, PrintPreviewBuilder2.DecodeString(1710165870, 3), PrintGlobals.BuildSystemInfo(), 3, False, True, 688, 707)
            PrintGlobals.ShowFooters = True
            PrintGlobals.DoEvents()

            ' Letter headings
            ObjectDetailsPrinter.SetFontName(UserPrintReport.GetHeadingStyle(indARendr, 758, 728), EncodedStrings.LookupString(1149207086, 3), 446, 511)
            ObjectAccessors.SetStyleFontSize(UserPrintReport.GetHeadingStyle(indARendr, 680, 646), 12.0F, 485, 418)
            PrintPreviewHelper.SetFontBold(UserPrintReport.GetHeadingStyle(indARendr, 12, 34), True, 638, 521)
            If ImageResources.GetColorMode(PrintGlobals.UserOptions.Fonts, 820, 883) Then
                RolePrinter.SetTextColor(UserPrintReport.GetHeadingStyle(indARendr, 928, 910), EncodedStrings.GetSystemColor(277, 258), 354, 291)
            Else
                RolePrinter.SetTextColor(UserPrintReport.GetHeadingStyle(indARendr, 1005, 963), ObjectAccessors.GetThemeColor(95, 4), 589, 524)
            End If
            ' Sets the space above each letter heading, converted from a stored measurement.
            ReportPreviewBuilder.GetPadding(UserPrintReport.GetHeadingStyle(indARendr, 195, 237), 198, 165).Top = ApplicationRolePrinter.ToUnit(LanguageRegistry.DecodeString(757238092, 7), 252, 175)

            ' Index entries
            ObjectDetailsPrinter.SetFontName(SchemaPrintReport.GetIndexEntryStyle(PrintPreviewBuilder2.GetEntryStyles(indARendr, 426, 410), 0, 977, 987), EncodedStrings.LookupString(1149207087, 2), 37, 100)
            ObjectAccessors.SetStyleFontSize(SchemaPrintReport.GetIndexEntryStyle(PrintPreviewBuilder2.GetEntryStyles(indARendr, 749, 733), 0, 250, 240), 8.0F, 607, 536)
            ' Level 0 is the top entry level; only that level is styled here.
            SchemaPrintReport.GetIndexEntryStyle(PrintPreviewBuilder2.GetEntryStyles(indARendr, 680, 664), 0, 90, 80).TextColor = Color.Black

            indARendr.RunIn = True
            ' With a space as the fill character, right-aligned page numbers are preceded by blank
            ' space instead of leader characters.
            indARendr.PageNumbersAtRight = True
            indARendr.FillChar = " "c

            ' The index is attached before entries are added; the entries still appear because
            ' they go into the same RenderIndex object.
            rreArea.Children.Add(indARendr)

            ' Add every entry that has occurrences
            For Each ievIndex In m_dictionaryIndexEntries.Values
                ' Entries with no occurrences are skipped, so terms without a link target never
                ' print.
                If ievIndex.HasOccurrences Then
                    indARendr.Entries.Add(ievIndex)
                End If
            Next

        Catch ex12 As Exception
            PrintGlobals.LogError(ex12, sErrorTitle)
        End Try
        Return rreArea

    End Function

    Friend Shared Sub AddTraceListener(ByVal listeners As TraceListenerCollection, ByVal listener As TraceListener, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Callers must pass keys whose Xor is 120; the loop re-tests unchanged values, so any
        ' other pair never reaches the Add.
        Do Until (key2 Xor key1) = 120
        Loop
        listeners.Add(listener)
    End Sub

    Friend Shared Function ConcatStrings(ByVal first As String, ByVal second As String, ByVal third As String, ByVal fourth As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Proceeds only when key2 Xor key1 is 66, e.g. 64 and 2.
        Do Until (key2 Xor key1) = 66
        Loop
        Return String.Concat(first, second, third, fourth)
    End Function

    Friend Shared Function CreateParagraph(ByVal area As S1PrintPreviewControl.S1RenderArea, ByVal text As String, ByVal paddingLeft As Unit, ByVal key1 As Integer, ByVal key2 As Integer) As RenderObject
        ' Proceeds only when the keys Xor to 33; the paragraph uses the given left padding.
        Do Until (key2 Xor key1) = 33
        Loop
        Return area.Paragraph(text, paddingLeft)
    End Function

    Friend Shared Function GetConstraintText(ByVal constraint As Microsoft.SqlServer.Management.Smo.DefaultConstraint, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Proceeds only when the keys Xor to 101, then returns the constraint's text.
        Do Until (key2 Xor key1) = 101
        Loop
        Return constraint.Text
    End Function

    Friend Shared Function GetIndexKeyType(ByVal index As Microsoft.SqlServer.Management.Smo.Index, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Smo.IndexKeyType
        ' Proceeds only when the keys Xor to 20.
        Do Until (key2 Xor key1) = 20
        Loop
        Return index.IndexKeyType
    End Function

    Friend Shared Function GetMappingUserName(ByVal mapping As Microsoft.SqlServer.Management.Smo.DatabaseMapping, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Proceeds only when the keys Xor to 114.
        Do Until (key2 Xor key1) = 114
        Loop
        Return mapping.UserName
    End Function

    Friend Shared Function HasServerPermission(ByVal permissions As Microsoft.SqlServer.Management.Smo.ServerPermissionSet, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do
            ' The Xor of the keys picks the permission: 40 AlterResources, 41
            ' CreateDdlEventNotification, 42 CreateEndpoint, 43 ExternalAccessAssembly; any other
            ' value loops without returning.
            Select Case key2 Xor key1
                Case 40
                    Return permissions.AlterResources
                Case 41
                    Return permissions.CreateDdlEventNotification
                Case 42
                    Return permissions.CreateEndpoint
                Case 43
                    Return permissions.ExternalAccessAssembly
            End Select
        Loop
    End Function

    Friend Shared Function ToLowerName(ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Proceeds only when the keys Xor to 114, e.g. 100 and 22; lowercasing uses the current
        ' culture.
        Do Until (key2 Xor key1) = 114
        Loop
        Return text.ToLower()
    End Function
End Class
