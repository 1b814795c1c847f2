' Builds print overlays for a preview document and restores tree view expansion from a list of
' paths in a file. BuildHeaderOverlay puts a one-column table of styled text rows in a render area
' and sets it as the page layout overlay. ApplyWatermark registers an image in the document's
' dictionary when it is absent and sets an area holding that image as the watermark.
' ImportDataFile reads distinct lines into a hashtable, expands the tree nodes whose full paths
' prefix each line, then hands the table to WalkTreeNodes. The print and import routines log on
' entry and send exceptions raised inside their Try blocks to PrintGlobals.LogError with a
' procedure label; Option Compare Text makes the = and <> string comparisons here
' case-insensitive.
Option Compare Text

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Menu Click Events"

    Private Sub OpenSettingsForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsMenu.Click
        Dim frmKey As New ProductKeyForm

        ' ShowDialog blocks the menu handler until the user closes the form, and its result is
        ' ignored.
        frmKey.ShowDialog()
    End Sub

#End Region
#Region "Print Events"

    ''' <summary>
    ''' Builds the header only when the document passes IsDocumentReady; otherwise the document's
    ''' existing overlay is left unchanged.
    ''' </summary>
    Private Sub BuildHeaderOverlay(ByVal doc As S1PrintPreviewControl.S1PrintDocument)

        ' Procedure label passed to LogError so a failure can be traced to this routine.
        Dim strProc As String = LanguageRegistry.DecodeString(757235930, 3)
        Dim raSection As New C1.C1Preview.RenderArea

        PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208977, 4), ObjectPrintPreview.DecodeResourceString(676696005, 4), LanguageRegistry.DecodeString(757235932, 5))

        Try

            If My.MyComputer.IsDocumentReady(doc, 442, 409) Then

#Region "Print Header"

                Dim rt As New C1.C1Preview.RenderTable
                ' Each call adds three new child styles under the document's root style, one for
                ' title, caption and body text.
                Dim rcTitle As C1.C1Preview.Style = doc.Style.Children.Add()
                Dim rcStyle As C1.C1Preview.Style = doc.Style.Children.Add()
                Dim rcText As C1.C1Preview.Style = doc.Style.Children.Add()

                ' Title
                rcTitle.BackColor = UserPrintReport.PickColor(964, 998)
                rcTitle.Font = New Font(ObjectPrintPreview.DecodeString(273801370, 7), 28.0F)
                rcTitle.TextColor = EncodedStrings.GetSystemColor(567, 559)

                ' Caption
                rcStyle.BackColor = UserPrintReport.PickColor(496, 466)
                rcStyle.Font = New Font(ObjectPrintPreview.DecodeString(273801361, 7), 10.0F)
                rcStyle.TextColor = EncodedStrings.GetSystemColor(341, 333)

                ' Text
                rcText.BackColor = UserPrintReport.PickColor(658, 688)
                rcText.Font = New Font(ObjectPrintPreview.DecodeString(273801365, 3), 8.0F)
                rcText.TextColor = TypeResolver.GetTextColor(535, 513)

                ' The decoded strings are cast to Unit by CType, so a value Unit cannot parse
                ' raises an exception that ends up in the Catch below.
                rt.Y = CType(ObjectPrintPreview.DecodeString(273801386, 4), C1.C1Preview.Unit)
                rt.Width = CType(ViewPrinter.ResolveText(1555215132, 5), C1.C1Preview.Unit)

                ' Rows 0 to 5 of column 0 are filled: row 0 uses the title style, row 4 the
                ' caption style, the rest the text style, and rows 3 and 5 show the same text.
                rt.Cells(0, 0).RenderObject = New C1.C1Preview.RenderText(ObjectPrintPreview.DecodeResourceString(676696038, 3), rcTitle)
                rt.Cells(1, 0).RenderObject = New C1.C1Preview.RenderText(ObjectPrintPreview.DecodeResourceString(676695961, 7), rcText)
                rt.Cells(2, 0).RenderObject = New C1.C1Preview.RenderText(ViewPrinter.ResolveText(1555215110, 0), rcText)
                rt.Cells(3, 0).RenderObject = New C1.C1Preview.RenderText(ViewPrinter.ResolveText(1555217442, 2), rcText)
                rt.Cells(4, 0).RenderObject = New C1.C1Preview.RenderText(PrintGlobals.CollapseSpaces(EncodedStrings.LookupString(1149213625, 0)), rcStyle)
                rt.Cells(5, 0).RenderObject = New C1.C1Preview.RenderText(ViewPrinter.ResolveText(1555217442, 2), rcText)
                rt.Cols(0).Width = CType(EncodedStrings.LookupString(1149213584, 0), C1.C1Preview.Unit)

                ' Format Grid
                rt.Style.FlowAlign = C1.C1Preview.FlowAlignEnum.Center
                ' Padding and spacing are zeroed so rows sit flush, and every cell edge gets a
                ' 1-point dark gray line.
                rt.Style.Padding.All = 0
                rt.Style.Spacing.All = 0
                rt.Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center
                rt.Style.Borders.All = New C1.C1Preview.LineDef(New C1.C1Preview.Unit(1, C1.C1Preview.UnitTypeEnum.Point), Color.DarkGray)

                raSection.Children.Add(rt)

                ' Assigning the overlay replaces any earlier one, so running this twice does not
                ' stack headers.
                doc.PageLayout.Overlay = raSection
#End Region
            End If

        Catch ex As Exception
            PrintGlobals.LogError(ex, strProc)
        End Try
    End Sub

    ''' <summary>
    ''' Sets a centred image watermark unless the margins option is off or the cover sheet is being
    ''' printed.
    ''' </summary>
    Private Sub ApplyWatermark(ByVal doc As S1PrintPreviewControl.S1PrintDocument)

        Dim raSection As C1.C1Preview.RenderArea
        Dim rcImage As C1.C1Preview.RenderImage
        Dim blnEnabled As Boolean
        Dim strProc As String = LanguageRegistry.DecodeString(757235931, 2)

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208979, 6), ObjectPrintPreview.DecodeString(273801399, 3), LanguageRegistry.DecodeString(757235929, 0))

            ' VB And does not short-circuit, so ResolveString runs on the margins text even when
            ' the option is disabled.
            blnEnabled = PrintGlobals.UserOptions.Margins.Enabled And Not (SQLServerPrint.clsMessages.ResolveString(PrintGlobals.UserOptions.Margins.Text, 71, 117) = LanguageRegistry.DecodeString(757235929, 0))

            ' Do not print watermark if we are printing the cover sheet
            If blnEnabled Then
                If Not (PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_COVERSHEET) Then
                    With doc
                        raSection = New C1.C1Preview.RenderArea
                        rcImage = New C1.C1Preview.RenderImage

                        ' Width and height are cast from the same decoded string, giving a square
                        ' area.
                        raSection.Width = CType(ObjectPrintPreview.DecodeString(273801422, 8), C1.C1Preview.Unit)
                        raSection.Height = CType(ObjectPrintPreview.DecodeString(273801422, 8), C1.C1Preview.Unit)

                        ' Register the image once per document
                        If TocBuilder.FindIndexByName(.Dictionary, LanguageRegistry.DecodeString(757239541, 7), 897, 952) < 0 Then
                            ' The image data comes from the margins text option and is stored in
                            ' the document dictionary so later calls only need its name.
                            My.MyComputer.AddDictionaryImage(doc, LanguageRegistry.DecodeString(757239542, 4), PrintGlobals.UserOptions.Margins.Text, 128, 234)
                        End If

                        ' The render image refers to the dictionary entry by name instead of
                        ' carrying its own image data.
                        rcImage.ImageName = ViewPrinter.ResolveText(1555215199, 6)
                        rcImage.Style.FlowAlign = C1.C1Preview.FlowAlignEnum.Center
                        rcImage.Y = CType(PrintPreviewBuilder2.DecodeString(1710164295, 0), C1.C1Preview.Unit)
                        raSection.Children.Add(rcImage)

                        ' When either check fails this line is skipped and any watermark already
                        ' on the document stays.
                        .PageLayout.Watermark = raSection
                    End With
                End If
            End If

        Catch ex As Exception
            PrintGlobals.LogError(ex, strProc)
        End Try

    End Sub

#End Region
#Region "Routines"
    ''' <summary>
    ''' Restores tree expansion from a file whose lines are tree paths, then passes the distinct
    ''' lines to WalkTreeNodes.
    ''' </summary>
    Private Sub ImportDataFile(ByVal strFileName As String)

        Dim intFile As Integer
        Dim i As Integer
        Dim en As IDictionaryEnumerator
        Dim strValue As String
        Dim strPath As String
        Dim tnChild As TreeNode
        Dim tnNode As TreeNode
        Dim arrParts() As String
        Dim strLine As String
        Dim strProc As String = LanguageRegistry.DecodeString(757235929, 0)
        Dim objMap As New Hashtable

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208978, 7), EncodedStrings.LookupString(1149213597, 7), LanguageRegistry.DecodeString(757235928, 1))

            ' A missing file triggers an open dialog; if the user cancels, strFileName keeps its
            ' original value.
            If Not System.IO.File.Exists(strFileName) Then

                With Me.OpenFileDialog1

                    .Filter = ObjectPrintPreview.DecodeString(273801437, 0)
                    .FilterIndex = 2
                    .Filter = ObjectPrintPreview.DecodeResourceString(676695968, 5)
                    .CheckFileExists = True
                    .Title = My.Application.Info.AssemblyName & ViewPrinter.ResolveText(1555215180, 1)

                    If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        strFileName = .FileName
                    End If

                End With

            End If

            ' The file is read only when the name differs from this decoded value, a comparison
            ' made case-insensitive by Option Compare Text.
            If strFileName <> LanguageRegistry.DecodeString(757235930, 3) Then

                intFile = FreeFile()
                FileOpen(intFile, strFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

                ' Read each line into the hash table
                i = 1
                ' Each line is both key and value; Hashtable.Add throws on a repeated key and that
                ' exception is swallowed, so each distinct line is kept once.
                Do While Not EOF(intFile)
                    strLine = LineInput(intFile)
                    Try
                        objMap.Add(strLine, strLine)
                    Catch exDuplicate As Exception
                    End Try
                    i += 1
                Loop

                If objMap.Count >= 0 Then

                    ' A Hashtable enumerates in no set order, so lines are not processed in file
                    ' order.
                    en = objMap.GetEnumerator()

                    While en.MoveNext()

                        PrintGlobals.Logger.WriteLog(CStr(ObjectPrintPreview.DecodeString(273809152, 6) & en.Value))

                        strValue = CStr(en.Value)
                        ' Late-bound call on the stored line, with its result cast to String(); a
                        ' result that is not a string array throws and ends the whole import in
                        ' the outer Catch.
                        arrParts = CType(CallByName(objMap(en.Value), EncodedStrings.LookupString(1149213811, 4), CallType.Get, ViewPrinter.ResolveText(1555215907, 4)), String())

                        strPath = arrParts(0)
                        ' The TreeNodeCollection string indexer looks up a root node by its Name
                        ' key and returns Nothing when no node has that key.
                        tnNode = Me.GetTreeView.Nodes(strPath)

                        If Not tnNode Is Nothing Then

                            PrintGlobals.Logger.WriteLog(ViewPrinter.ResolveText(1555215176, 2) & tnNode.FullPath)
                            tnNode.Expand()
                            tnChild = tnNode.FirstNode

                            ' Walks parts 1 to Length-2, so the last part is never matched; with
                            ' four parts i takes 1 and 2, reusing the line counter i.
                            For i = 1 To arrParts.Length - 2

                                strPath = strPath & ViewPrinter.ResolveText(1555215907, 4) & arrParts(i)
                                PrintGlobals.Logger.WriteLog(ViewPrinter.ResolveText(1555213495, 8) & strPath)

                                ' Scans siblings of tnChild, moving to the next sibling before
                                ' each test; when none match, tnChild ends as Nothing and later
                                ' parts only extend strPath in the log.
                                Do While Not tnChild Is Nothing

                                    PrintGlobals.Logger.WriteLog(LanguageRegistry.DecodeString(757240732, 7) & tnChild.FullPath)
                                    tnChild = tnChild.NextNode

                                    If Not tnChild Is Nothing Then

                                        PrintGlobals.Logger.WriteLog(LanguageRegistry.DecodeString(757240734, 5) & tnChild.FullPath)

                                        ' The whole line is compared against the candidate's full
                                        ' path; on a match the node is expanded, the walk descends
                                        ' to its first child and moves to the next part.
                                        If strValue.StartsWith(tnChild.FullPath) Then

                                            PrintGlobals.Logger.WriteLog(ViewPrinter.ResolveText(1555215183, 5) & tnChild.FullPath)
                                            tnChild.Expand()
                                            strPath = tnChild.FullPath
                                            tnChild = tnChild.FirstNode
                                            Exit Do

                                        End If

                                    End If

                                Loop

                            Next

                        End If

                    End While

                    ' Nodes(0) throws when the tree has no root nodes, and that exception goes to
                    ' the outer Catch.
                    Me.WalkTreeNodes(Me.GetTreeView.Nodes(0), objMap)

                End If

                ' Releases the file number taken from FreeFile.
                FileClose(intFile)

            End If

        Catch ex As Exception
            PrintGlobals.LogError(ex, strProc)
        End Try

    End Sub
#End Region

End Class
