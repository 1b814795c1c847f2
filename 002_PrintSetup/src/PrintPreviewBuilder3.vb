' Builds the optional cover section of a print preview. AppendRenderedContent gives the target
' render area a new-page layout with an empty header and footer. When the user's header options
' name a file, it then adds either a centered image or a rich-text block loaded from that file.
' For text covers, WriteLine swaps fixed placeholders for the current date, time, server name and
' database name, and InsertFormattedText then replaces each delimited tag with its resolved string
' before the RTF becomes a RenderRichText child of the area. The remaining shared members are thin
' wrappers that set or return one property or call one library routine, and the two structures
' only group fields.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Microsoft.SqlServer.Management.Smo

Friend NotInheritable Class PrintPreviewBuilder3

    ''' <summary>
    ''' Gets its Text in the constructor and is passed as the first argument of Logger.Record when
    ''' AppendRenderedContent starts.
    ''' </summary>
    Private db As ObjectPrintPreview.PrintLabel

    Public Sub New()
        db.Text = EncodedStrings.LookupString(1149210079, 2)
    End Sub

    ''' <summary>
    ''' Replaces occurrences of Value in myRTB with FormatString by calling FindText repeatedly and
    ''' running SetSelectedText after each hit, so the text shrinks or grows as placeholders are
    ''' filled.
    ''' </summary>
    Private Sub WriteLine(ByRef myRTB As System.Windows.Forms.RichTextBox, ByVal Value As String, ByVal FormatString As String)
        Dim Idx As Integer
        Dim myFind As Boolean

        Idx = 1
        ' Idx starts at 1 only so the body runs at least once; any FindText result that is not
        ' positive ends the loop.
        Do While Idx > 0
            Idx = PrintPreviewPane.FindText(myRTB, Value, RichTextBoxFinds.None, 522, 587)
            myFind = Idx >= 0
            If myFind Then
                ' Runs only for a match, writing FormatString over the current selection.
                PrintPreviewCache.SetSelectedText(myRTB, FormatString, 298, 351)
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Expands delimited tags in rtb. Each opening delimiter is paired with the next closing
    ''' delimiter after it, and the text between them is passed to ResolveString. When that yields a
    ''' value, the whole tag, delimiters included, is overwritten; tags that resolve to Nothing stay
    ''' in the text.
    ''' </summary>
    Friend Sub InsertFormattedText(ByRef rtb As System.Windows.Forms.RichTextBox)
        Dim searching As Boolean
        Dim endPos As Integer
        Dim startPos As Integer
        ' These decoded starting values are overwritten inside the loop before tagText and
        ' replacement are read.
        Dim tagText As String = LanguageRegistry.DecodeString(757235932, 5)
        Dim separator As String = LanguageRegistry.DecodeString(757235931, 2)
        Dim replacement As String = LanguageRegistry.DecodeString(757235921, 8)

        searching = True
        startPos = 1
        Do While searching
            ' Searches from startPos; a negative result means no further opening delimiter and
            ' ends the scan.
            startPos = RolePrintPreview.FindText(rtb, ObjectPrintPreview.DecodeString(273805133, 1), startPos, RichTextBoxFinds.None, 494, 398)
            If startPos >= 0 Then
                ' The closer is searched for from the character after the opener; a result of 0 or
                ' less stops the whole scan and leaves any later text as it is.
                endPos = RolePrintPreview.FindText(rtb, ObjectPrintPreview.DecodeString(273805132, 0), startPos + 1, RichTextBoxFinds.None, 264, 360)
                If endPos <= 0 Then
                    searching = False
                ElseIf endPos > startPos + 1 Then
                    ' Worked example: an opener at 10 and a closer at 15 select the inner text
                    ' from 11 with length 15 - 10 - 1 = 4.
                    ObjectPrintPreview.SetTextSelection(rtb, startPos + 1, 885, 830)
                    SetSelectionLength(rtb, endPos - startPos - 1, 241, 150)
                    tagText = SQLServerPrint.clsMessages.GetSelectedText(rtb, 327, 353)
                    ' The selection then widens to the full tag, start 10 and length 15 - 10 + 1 =
                    ' 6, so the replacement also removes both delimiters.
                    ObjectPrintPreview.SetTextSelection(rtb, startPos, 354, 297)
                    SetSelectionLength(rtb, endPos - startPos + 1, 314, 349)
                    replacement = SQLServerPrint.clsMessages.ResolveString(tagText, 917, 934)
                    If replacement IsNot Nothing Then
                        ' startPos is not moved, so the next search begins at the first character
                        ' of the inserted text.
                        rtb.SelectedText = replacement
                    Else
                        ' Stepping one character past the opener keeps the same unresolved tag
                        ' from being found again.
                        startPos = startPos + 1
                    End If
                End If
            Else
                searching = False
            End If
        Loop
    End Sub

#Region "TopLevel DataRetrieval and ReportAssembly"

    ''' <summary>
    ''' Adds the cover content to area in a fixed order: it logs, sets up the page layout, and then
    ''' adds the optional file-based content. Exceptions from the layout setup or the option checks
    ''' are logged under methodName. Failures while reading or rendering the header file are shown
    ''' to the user in a message box instead.
    ''' </summary>
    Friend Sub AppendRenderedContent(ByRef area As S1PrintPreviewControl.S1RenderArea)

        Dim newPage As C1.C1Preview.LayoutChangeNewPage
        Dim pageLayout As C1.C1Preview.PageLayout
        Dim imageArea As C1.C1Preview.RenderArea
        Dim coverImage As C1.C1Preview.RenderImage

        Dim methodName As String = LanguageRegistry.DecodeString(757235935, 6)
        Dim separator As String = LanguageRegistry.DecodeString(757235931, 2)
        Dim sourceName As String = LanguageRegistry.DecodeString(757235935, 6)
        Dim fileText As String

        Dim coverText As New System.Windows.Forms.RichTextBox
        Dim richText As C1.C1Preview.RenderRichText = Nothing

        Try
            PrintGlobals.Logger.Record(db.Text, PrintPreviewBuilder2.DecodeString(1710164349, 7), LanguageRegistry.DecodeString(757235928, 1))
            ' Set before the header file is examined, so it stays True even when no cover content
            ' is added.
            PrintGlobals.ShowFooters = True
            pageLayout = New C1.C1Preview.PageLayout
            ' The first layout has an empty header and footer. It is installed as the layout
            ' change before area, so it takes effect from the page where area starts.
            SQLServerPrint.clsMessages.SetPageHeader(pageLayout, New C1.C1Preview.RenderEmpty, 1017, 950)
            TablePrintReport.SetPageFooter(pageLayout, New C1.C1Preview.RenderEmpty, 915, 950)
            newPage = New C1.C1Preview.LayoutChangeNewPage(pageLayout)
            PrintPreviewPane.SetLayoutChangeBefore(area, newPage, 424, 494)
            UtilityModule.SetPageNested(newPage, True, 207, 186)
            ' The nested new page gets a fresh PageLayout whose page settings are copied from the
            ' page layout of the area's print document, and whose header and footer are then also
            ' set empty.
            RolePrinter.SetPageLayout(newPage, New C1.C1Preview.PageLayout, 443, 480)
            ApplicationRolePrinter.SetPageSettings(PrintPreviewPane.GetPageLayout(newPage, 768, 812), EncodedStrings.GetPageSettings(ObjectDetailsPrinter.GetPageLayout(ObjectAccessors.GetPrintDocument(area, 22, 91), 212, 200), 906, 1011), 135, 174)
            TablePrintReport.SetPageFooter(PrintPreviewPane.GetPageLayout(newPage, 501, 473), New C1.C1Preview.RenderEmpty, 600, 637)
            SQLServerPrint.clsMessages.SetPageHeader(PrintPreviewPane.GetPageLayout(newPage, 214, 250), New C1.C1Preview.RenderEmpty, 420, 491)
            ' No forced break before or after area; a page break after is added only for an image
            ' cover with PageBreakAfter set.
            PrintPreviewPane.SetBreakBefore(area, C1.C1Preview.BreakEnum.None, 868, 891)
            TocBuilder.SetBreakAfter(area, C1.C1Preview.BreakEnum.None, 319, 347)

            ' Content is added only when the header option is enabled and the resolved file name
            ' differs from the decoded value it is compared with; And evaluates both operands, so
            ' ResolveString runs even when the option is off.
            If PrintGlobals.UserOptions.Header.Enabled And Not (PrintPreviewBuilder2.CompareStrings(SQLServerPrint.clsMessages.ResolveString(PrintGlobals.UserOptions.Header.FileName, 100, 86), LanguageRegistry.DecodeString(757235931, 2), False, 569, 514) = 0) Then
                ' A second decoded value is also excluded before the file is opened.
                If Not PrintGlobals.EqualsText(PrintGlobals.UserOptions.Header.FileName, PrintPreviewBuilder2.DecodeString(1710164297, 6)) Then
                    Try
                        fileText = LanguageRegistry.DecodeString(757235930, 3)
                        ' The file name's suffix picks the branch: one suffix is handled as an
                        ' image, and every other name goes down the text path.
                        If UserPrintReport.EndsWithText(PrintGlobals.UserOptions.Header.FileName, LanguageRegistry.DecodeString(757236856, 8), 690, 691) Then
                            imageArea = New C1.C1Preview.RenderArea
                            coverImage = New C1.C1Preview.RenderImage
                            ObjectDetailsPrintForm.SetImage(coverImage, SchemaPrintReport.LoadImageFile(PrintGlobals.UserOptions.Header.FileName, 957, 914), 404, 488)
                            ObjectPrintPreview.SetFlowAlign(ReportPreviewBuilder.GetStyle(coverImage, 982, 918), C1.C1Preview.FlowAlignEnum.Center, 183, 171)
                            ' The vertical offset comes from a decoded unit string converted by
                            ' ToUnit.
                            ObjectAccessors.SetObjectY(coverImage, ApplicationRolePrinter.ToUnit(PrintPreviewBuilder2.DecodeString(1710164295, 0), 612, 567), 610, 567)
                            ' The image is wrapped in its own RenderArea, which is then appended
                            ' to the children of area.
                            PrintPreviewBuilder2.AddRenderObject(EncodedStrings.GetChildren(imageArea, 518, 524), coverImage, 106, 107)
                            PrintPreviewBuilder2.AddRenderObject(EncodedStrings.GetChildren(area, 923, 913), imageArea, 646, 647)
                            If PrintGlobals.UserOptions.Header.PageBreakAfter Then
                                TocBuilder.SetBreakAfter(area, C1.C1Preview.BreakEnum.Page, 539, 639)
                            End If
                        Else
                            ' Plain-text and rich-text files are loaded by their own suffixes; a
                            ' name with neither suffix leaves coverText empty, yet an empty
                            ' rich-text block is still added below.
                            If UserPrintReport.EndsWithText(PrintGlobals.UserOptions.Header.FileName, ObjectPrintPreview.DecodeResourceString(676699179, 7), 1012, 1013) Then
                                ObjectAccessors.LoadRichTextFile(coverText, PrintGlobals.UserOptions.Header.FileName, RichTextBoxStreamType.PlainText, 619, 570)
                            ElseIf UserPrintReport.EndsWithText(PrintGlobals.UserOptions.Header.FileName, ObjectPrintPreview.DecodeString(273804034, 2), 366, 367) Then
                                ObjectAccessors.LoadRichTextFile(coverText, PrintGlobals.UserOptions.Header.FileName, RichTextBoxStreamType.RichText, 291, 370)
                            End If

                            ' Each call fills one placeholder with the current time in a different
                            ' format; the first four take the time from GetCurrentTime, the last
                            ' two from Now directly.
                            Call WriteLine(coverText, EncodedStrings.LookupString(1149210027, 6), ReportWriter.FormatDate(SchemaPrintReport.GetCurrentTime(24, 49), DateFormat.GeneralDate, 379, 298))
                            Call WriteLine(coverText, PrintPreviewBuilder2.DecodeString(1710164390, 6), ReportWriter.FormatDate(SchemaPrintReport.GetCurrentTime(458, 483), DateFormat.LongDate, 264, 345))
                            Call WriteLine(coverText, LanguageRegistry.DecodeString(757236845, 4), ReportWriter.FormatDate(SchemaPrintReport.GetCurrentTime(530, 571), DateFormat.ShortDate, 196, 149))
                            Call WriteLine(coverText, ObjectPrintPreview.DecodeResourceString(676699615, 8), ReportWriter.FormatDate(SchemaPrintReport.GetCurrentTime(256, 297), DateFormat.LongTime, 351, 270))
                            Call WriteLine(coverText, ViewPrinter.ResolveText(1555218384, 2), FormatDateTime(Now, DateFormat.ShortTime))
                            Call WriteLine(coverText, ObjectPrintPreview.DecodeString(273804047, 8), CStr(Now))

                            ' With no current server a decoded fallback text is written, otherwise
                            ' the server's Name; the two branches look for different decoded
                            ' placeholders, and the database check below works the same way.
                            If PrintGlobals.CurrentServer Is Nothing Then
                                Call WriteLine(coverText, PrintPreviewBuilder2.DecodeString(1710164407, 5), EncodedStrings.LookupString(1149210045, 1))
                            Else
                                Call WriteLine(coverText, PrintPreviewBuilder2.DecodeString(1710164403, 1), PrintGlobals.CurrentServer.Name)
                            End If

                            If PrintGlobals.CurrentDatabase Is Nothing Then
                                Call WriteLine(coverText, LanguageRegistry.DecodeString(757236836, 2), EncodedStrings.LookupString(1149210044, 0))
                            Else
                                Call WriteLine(coverText, LanguageRegistry.DecodeString(757236839, 1), PrintGlobals.CurrentDatabase.Name)
                            End If

                            ' Tags are expanded only after the fixed placeholders are filled, and
                            ' the resulting Rtf, formatting included, becomes the rendered block.
                            Me.InsertFormattedText(coverText)
                            richText = New C1.C1Preview.RenderRichText(coverText.Rtf)
                            area.Children.Add(richText)
                        End If
                    Catch ex As Exception
                        ' Shows the file name and the full exception text; because the error is
                        ' caught here, the outer handler does not log it.
                        MsgBox(ObjectPrintPreview.DecodeResourceString(676699614, 7) & PrintGlobals.UserOptions.Header.FileName & ObjectPrintPreview.DecodeString(273804053, 4) & ex.ToString(), MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.MsgBoxSetForeground)
                    End Try
                End If
            End If

        Catch ex As Exception
            ' Only failures outside the inner file-handling block reach this handler.
            PrintGlobals.LogError(ex, methodName)
        End Try

    End Sub

#End Region

    Friend Shared Sub SetCipherMode(ByVal algorithm As SymmetricAlgorithm, ByVal mode As CipherMode, ByVal key1 As Integer, ByVal key2 As Integer)
        algorithm.Mode = mode
    End Sub

    ''' <summary>
    ''' Returns the equality test when key2 Xor key1 is 66 and the greater-than test otherwise;
    ''' textCompare True makes string operands compare without regard to case.
    ''' </summary>
    Friend Shared Function CompareObjects(ByVal left As Object, ByVal right As Object, ByVal textCompare As Boolean, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        If (key2 Xor key1) = 66 Then
            Return Microsoft.VisualBasic.CompilerServices.Operators.ConditionalCompareObjectEqual(left, right, textCompare)
        End If
        Return Microsoft.VisualBasic.CompilerServices.Operators.ConditionalCompareObjectGreater(left, right, textCompare)
    End Function

    ''' <summary>
    ''' Under &amp;, a Nothing operand acts as an empty string, so the result is never Nothing.
    ''' </summary>
    Friend Shared Function ConcatStrings(ByVal first As String, ByVal second As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return first & second
    End Function

    ''' <summary>
    ''' With limit -1 Split returns every piece; a positive limit caps the count and leaves the
    ''' remainder in the last element, so splitting "a,b,c" on "," with limit 2 gives "a" and "b,c".
    ''' </summary>
    Friend Shared Function SplitText(ByVal text As String, ByVal delimiter As String, ByVal limit As Integer, ByVal compare As CompareMethod, ByVal key1 As Integer, ByVal key2 As Integer) As String()
        Return Split(text, delimiter, limit, compare)
    End Function

    ''' <summary>
    ''' When key2 Xor key1 is 89, number is treated as an open file number and the next line read
    ''' from that file is returned; otherwise CStr formats it, so 42 gives "42".
    ''' </summary>
    Friend Shared Function ConvertIntToString(ByVal number As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As String
        If (key2 Xor key1) = 89 Then
            Return LineInput(number)
        End If
        Return CStr(number)
    End Function

    ''' <summary>
    ''' Hex yields uppercase digits without padding, so 10 becomes "A" and 255 becomes "FF".
    ''' </summary>
    Friend Shared Function ToHexString(ByVal value As Byte, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return Hex(value)
    End Function

    Friend Shared Sub SetSelectionLength(ByVal rtb As RichTextBox, ByVal length As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        rtb.SelectionLength = length
    End Sub

    Friend Shared Function GetBorders(ByVal style As C1.C1Preview.Style, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.IBorders
        Return style.Borders
    End Function

    Friend Shared Function GetFontSize(ByVal style As C1.C1Preview.Style, ByVal key1 As Integer, ByVal key2 As Integer) As Single
        Return style.FontSize
    End Function

    Friend Shared Function GetGrantor(ByVal permission As PermissionInfo, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return permission.Grantor
    End Function

    Friend Shared Function GetDatabaseOptions(ByVal database As Database, ByVal key1 As Integer, ByVal key2 As Integer) As DatabaseOptions
        Return database.DatabaseOptions
    End Function

    Friend Shared Sub SetButtonBackColor(ByVal button As ButtonBase, ByVal color As Color, ByVal key1 As Integer, ByVal key2 As Integer)
        button.BackColor = color
    End Sub

    Friend Shared Function GetControls(ByVal panel As TableLayoutPanel, ByVal key1 As Integer, ByVal key2 As Integer) As TableLayoutControlCollection
        Return panel.Controls
    End Function

    Friend Shared Function GetNodes(ByVal tree As TreeView, ByVal key1 As Integer, ByVal key2 As Integer) As TreeNodeCollection
        Return tree.Nodes
    End Function

    ''' <summary>
    ''' A key2 Xor key1 of 88 selects the option's Maximum; any other pair returns its RunValue, the
    ''' value currently in use.
    ''' </summary>
    Friend Shared Function GetConfigValue(ByVal configProperty As ConfigProperty, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        If (key2 Xor key1) = 88 Then
            Return configProperty.Maximum
        End If
        Return configProperty.RunValue
    End Function

    Friend Shared Function IsAdvancedProperty(ByVal configProperty As ConfigProperty, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return configProperty.IsAdvanced
    End Function

    Friend Shared Function GetDataType(ByVal parameter As ParameterBase, ByVal key1 As Integer, ByVal key2 As Integer) As DataType
        Return parameter.DataType
    End Function

    Friend Shared Sub SetFormBorderStyle(ByVal form As Form, ByVal borderStyle As FormBorderStyle, ByVal key1 As Integer, ByVal key2 As Integer)
        form.FormBorderStyle = borderStyle
    End Sub

    Friend Shared Sub SetLeft(ByVal control As Control, ByVal value As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        control.Left = value
    End Sub

    Friend Shared Sub SetFormattingEnabled(ByVal control As ListControl, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        control.FormattingEnabled = value
    End Sub

    Friend Shared Function GetSecondPanel(ByVal container As SplitContainer, ByVal key1 As Integer, ByVal key2 As Integer) As SplitterPanel
        Return container.Panel2
    End Function

    Friend Shared Sub SetText(ByVal rtb As RichTextBox, ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer)
        rtb.Text = text
    End Sub

    Friend Shared Sub SetListBackColor(ByVal list As ListBox, ByVal color As Color, ByVal key1 As Integer, ByVal key2 As Integer)
        list.BackColor = color
    End Sub

    ''' <summary>
    ''' Returns Nothing for a root node.
    ''' </summary>
    Friend Shared Function GetParentNode(ByVal node As TreeNode, ByVal key1 As Integer, ByVal key2 As Integer) As TreeNode
        Return node.Parent
    End Function

    ''' <summary>
    ''' The component must not be used after this call.
    ''' </summary>
    Friend Shared Sub DisposeComponent(ByVal component As Component, ByVal key1 As Integer, ByVal key2 As Integer)
        component.Dispose()
    End Sub

    Friend Shared Function GetPartitionSchemes(ByVal database As Database, ByVal key1 As Integer, ByVal key2 As Integer) As PartitionSchemeCollection
        Return database.PartitionSchemes
    End Function

    Friend Shared Sub ClearItems(ByVal items As ToolStripItemCollection, ByVal key1 As Integer, ByVal key2 As Integer)
        items.Clear()
    End Sub

    Friend Shared Sub SetChecked(ByVal item As ListViewItem, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        item.Checked = value
    End Sub

    Friend Shared Function GetClickedNode(ByVal args As TreeNodeMouseClickEventArgs, ByVal key1 As Integer, ByVal key2 As Integer) As TreeNode
        Return args.Node
    End Function

    ''' <summary>
    ''' ToArray copies the entire stream contents regardless of the current Position.
    ''' </summary>
    Friend Shared Function GetBytes(ByVal stream As MemoryStream, ByVal key1 As Integer, ByVal key2 As Integer) As Byte()
        Return stream.ToArray()
    End Function

    ''' <summary>
    ''' Holds references to a form's controls as one value; LayoutKind.Auto lets the runtime order
    ''' the fields, so this structure cannot be marshaled to unmanaged code.
    ''' </summary>
    <StructLayout(LayoutKind.Auto)>
    Friend Structure FormControls
        Friend Components As IContainer
        Friend HeaderLabel As Label
        Friend FooterLabel As Label
        Friend DateLabel As Label
        Friend TitleTextBox As TextBox
        Friend NotesTextBox As TextBox
        Friend NameLabel As Label
        Friend FontComboBox As ComboBox
        Friend LogoPictureBox As PictureBox
        Friend HelpProvider As HelpProvider
        Friend SizeComboBox As ComboBox
        Friend MainLayoutPanel As TableLayoutPanel
        Friend ButtonLayoutPanel As TableLayoutPanel
        Friend OptionsLayoutPanel As TableLayoutPanel
        Friend MarginLabel As Label
        Friend MarginNumeric As NumericUpDown
        Friend WidthLabel As Label
        Friend WidthTextBox As TextBox
        Friend LeftLabel As Label
        Friend CancelButton As Button
        Friend ShowGridCheckBox As CheckBox
        Friend PreviewGroupBox As GroupBox
        Friend PreviewLayoutPanel As TableLayoutPanel
        Friend OkButton As Button
        Friend ApplyButton As Button
        Friend HelpButton As Button
        Friend PreviewPictureBox As PictureBox
        Friend StatusLabel As Label
        Friend MarginGroupBox As GroupBox
    End Structure

    <StructLayout(LayoutKind.Auto)>
    Friend Structure ItemBuffer
        Friend Items As LicenseValidator.KeySlots()
        Friend Count As Integer
    End Structure

End Class
