' Keeps the preview form's page-setup inputs and the printed preview in step, and adds header and
' text content to the preview document. Each Validate handler cancels its control's validation
' while the NumericUpDown value lies outside Minimum..Maximum. Each Apply handler then writes the
' control's value into PrintGlobals.UserOptions. For numeric margins it also rebuilds the preview,
' and it does nothing while PrintGlobals.IsLoadingSettings is set. The print methods append a
' table, grid text or paragraphs to _controls.RenderAreaMain using styles from
' _controls.PrintDocumentMain, logging each call first and swallowing exceptions after logging
' them.
Imports C1.C1Preview
Imports S1PrintPreviewControl

Partial Friend NotInheritable Class PrintPreviewForm
    Inherits Form
#Region "Declares"
#End Region
#Region "Events"

    ''' <summary>
    ''' Handles a selection in the style tree by expanding the chosen node, making it
    ''' _controls.TreeNodeRoot, opening its ancestors, applying its options and then handing
    ''' selection and focus back to the tree.
    ''' </summary>
    Private Sub OnStyleNodeSelected(sender As Object, e As TreeViewEventArgs)
        Dim oNode As TreeNode = e.Node
        Dim oRoot As TreeNode = oNode

        Do While True
            If oRoot.Parent Is Nothing Then Exit Do
            oRoot = oRoot.Parent
        Loop

        If Not oNode.IsExpanded Then
            oNode.Expand()
        End If

        ' Only a result of 0 or 1 changes the icon: image 0 while the node is expanded, image 1
        ' otherwise; any other result leaves ImageIndex as it was.
        Select Case ObjectPrintPreview.GetNodeLevelOrImage(oNode, 75, 38)
            Case 0, 1
                If oNode.IsExpanded Then
                    oNode.ImageIndex = 0
                Else
                    oNode.ImageIndex = 1
                End If
        End Select

        _controls.TreeNodeRoot = oNode
        If Not oNode.Parent Is Nothing Then
            ' ExpandNodeTree starts at the parent, so a top-level node, which has no parent, skips
            ' this step.
            ExpandNodeTree(oNode.Parent)
        End If

        ' ApplyNodeOptions runs after TreeNodeRoot is set, and the tree's selection is then set to
        ' that same node.
        ApplyNodeOptions(oNode)
        GetTreeView21().SelectedNode = _controls.TreeNodeRoot
        GetTreeView21().Focus()

    End Sub
    ''' <summary>
    ''' Cancelling keeps focus in the control and stops its Validated handler from running, so an
    ''' out-of-range value never reaches the stored options.
    ''' </summary>
    Private Sub ValidateLeftMargin(sender As System.Object, e As System.ComponentModel.CancelEventArgs)
        Dim objControl As NumericUpDown = GetRetryUpDown()
        ' Example: with Minimum 0, Maximum 10 and Value 12, the second test is true, so e.Cancel
        ' becomes True; a Value of 0 or 10 passes.
        Dim bHasError As Boolean = objControl.Value < objControl.Minimum Or objControl.Value > objControl.Maximum

        If bHasError = True Then
            e.Cancel = True
        End If
        objControl = Nothing

    End Sub
    ''' <summary>
    ''' This runs after validation. While PrintGlobals.IsLoadingSettings is set, nothing is stored and the
    ''' preview is not rebuilt. It reads GetRetryUpDown, the control that ValidateLeftMargin checks
    ''' and that loading fills with the top margin, and stores the top margin.
    ''' </summary>
    Private Sub ApplyLeftMargin(sender As System.Object, e As System.EventArgs)

        Dim nValue As Decimal
        If PrintGlobals.IsLoadingSettings = False Then
            nValue = GetRetryUpDown().Value
            PrintGlobals.UserOptions.PageSetup.Margins.Top = nValue
            BuildReportPreview(False)
        End If

    End Sub
    ''' <summary>
    ''' Copies TextBox34's text into the header file name; unlike the numeric handlers, it does not
    ''' rebuild the preview.
    ''' </summary>
    Private Sub ApplyTopMargin(sender As Object, e As EventArgs)
        If PrintGlobals.IsLoadingSettings = False Then PrintGlobals.UserOptions.Header.FileName = TextBox34.Text

    End Sub
    ''' <summary>
    ''' Applies the same range check to GetIntervalUpDown, whose value ApplyRightMargin stores as
    ''' the right margin.
    ''' </summary>
    Private Sub ValidateTopMargin(sender As System.Object, e As System.ComponentModel.CancelEventArgs)
        Dim objControl As NumericUpDown = GetIntervalUpDown()
        Dim bHasError As Boolean = objControl.Value < objControl.Minimum Or objControl.Value > objControl.Maximum

        If bHasError = True Then
            e.Cancel = True
        End If
        objControl = Nothing

    End Sub
    ''' <summary>
    ''' Skipped during settings load, so loading can fill GetIntervalUpDown without writing it back
    ''' or rebuilding the preview.
    ''' </summary>
    Private Sub ApplyRightMargin(sender As System.Object, e As System.EventArgs)

        Dim nValue As Decimal
        If PrintGlobals.IsLoadingSettings = False Then
            nValue = GetIntervalUpDown().Value
            PrintGlobals.UserOptions.PageSetup.Margins.Right = nValue
            BuildReportPreview(False)
        End If

    End Sub

    ''' <summary>
    ''' Cancels validation when GetNumericUpDown46 is outside its own Minimum..Maximum range.
    ''' </summary>
    Private Sub ValidateRightMargin(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim objControl As NumericUpDown = GetNumericUpDown46()
        Dim bHasError As Boolean = objControl.Value < objControl.Minimum Or objControl.Value > objControl.Maximum

        If bHasError = True Then
            e.Cancel = True
        End If
        objControl = Nothing

    End Sub

    ''' <summary>
    ''' Guards GetDelayUpDown, the control that ApplyBottomMargin reads for the bottom margin.
    ''' </summary>
    Private Sub ValidateBottomMargin(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim objControl As NumericUpDown = GetDelayUpDown()
        Dim bHasError As Boolean = objControl.Value < objControl.Minimum Or objControl.Value > objControl.Maximum

        If bHasError = True Then
            e.Cancel = True
        End If
        objControl = Nothing

    End Sub
    ''' <summary>
    ''' Stores GetDelayUpDown's value as the bottom margin and rebuilds the preview, except while
    ''' settings are loading.
    ''' </summary>
    Private Sub ApplyBottomMargin(sender As Object, e As EventArgs)

        Dim nValue As Decimal
        If PrintGlobals.IsLoadingSettings = False Then
            nValue = GetDelayUpDown().Value
            PrintGlobals.UserOptions.PageSetup.Margins.Bottom = nValue
            BuildReportPreview(False)
        End If

    End Sub
    ''' <summary>
    ''' Guards GetPortUpDown, the control that ApplyLineWidth reads.
    ''' </summary>
    Private Sub ValidateLineWidth(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim objControl As NumericUpDown = GetPortUpDown()
        Dim bHasError As Boolean = objControl.Value < objControl.Minimum Or objControl.Value > objControl.Maximum

        If bHasError = True Then
            e.Cancel = True
        End If
        objControl = Nothing

    End Sub
    ''' <summary>
    ''' Writes GetPortUpDown's value to the left page margin, not to a line width, then rebuilds the
    ''' preview.
    ''' </summary>
    Private Sub ApplyLineWidth(sender As Object, e As EventArgs)

        Dim nValue As Decimal
        If PrintGlobals.IsLoadingSettings = False Then
            nValue = GetPortUpDown().Value
            PrintGlobals.UserOptions.PageSetup.Margins.Left = nValue
            BuildReportPreview(False)
        End If

    End Sub

    ''' <summary>
    ''' Stores TextBox41's text as the font family name, with no preview rebuild.
    ''' </summary>
    Private Sub ApplyFontFamily(sender As Object, e As System.EventArgs)
        If PrintGlobals.IsLoadingSettings = False Then PrintGlobals.UserOptions.Fonts.FamilyName = TextBox41.Text
    End Sub

#End Region
#Region "Print "

    ''' <summary>
    ''' Builds a one-column, three-row table: the server name, then a formatted message with the
    ''' database name and date, then the user. It adds the table to the main render area.
    ''' </summary>
    Public Sub AddStyledRow(sServerName As String, sDataBaseName As String, sUser As String, sDate As String)

        Dim sFunction As String = LanguageRegistry.DecodeString(757235932, 5)
        Dim sAs As String = LanguageRegistry.DecodeString(757235935, 6)
        Dim sBorder As String = LanguageRegistry.DecodeString(757235931, 2)
        Dim sFont As String = LanguageRegistry.DecodeString(757235928, 1)

        Dim oTable As RenderTable
        Dim oCell As TableCell, oCell1 As TableCell, oCell2 As TableCell
        Dim oFont As Style

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209003, 6), ObjectPrintPreview.DecodeResourceString(676699265, 2), LanguageRegistry.DecodeString(757235921, 8))

            oTable = New RenderTable

            oCell = oTable.Cells(0, 0)
            oCell1 = oTable.Cells(1, 0)

            With oTable
                ' The bottom border's colour comes from the saved margin border colour, parsed
                ' through PrintGlobals.ParseColor.
                .Style.Borders.Bottom = New LineDef(CType(LanguageRegistry.DecodeString(757235807, 3), Unit), PrintGlobals.ParseColor(PrintGlobals.UserOptions.Margins.BorderColor))

                With oCell
                    ' Setting both Parent and AmbientParent makes the cell inherit both ordinary
                    ' and ambient style properties from StyleHeader. The overrides set afterwards
                    ' take precedence over those inherited values.
                    .Style.Parent = _controls.StyleHeader
                    .Style.AmbientParent = _controls.StyleHeader
                    .Text = sServerName
                End With

                oFont = _controls.PrintDocumentMain.getStyle(enFonts.Bold)

                With oCell1
                    .Style.Parent = _controls.StyleHeader
                    .Style.AmbientParent = _controls.StyleHeader
                    ' Row 1 takes its size from the bold font style but has bold switched off, so
                    ' it matches that size at normal weight.
                    .Style.FontSize = oFont.FontSize
                    .Style.FontBold = False
                    .Text = PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_PREVIEW, ObjectPrintPreview.DecodeString(273804369, 8), sDataBaseName, sDate)
                End With
            End With

            oCell2 = oTable.Cells(2, 0)

            oFont = _controls.PrintDocumentMain.getStyle(enFonts.Normal)
            With oCell2
                .Style.Parent = _controls.StyleHeader
                .Style.AmbientParent = _controls.StyleHeader
                ' Row 2 takes both size and text colour from the normal font style.
                .Style.FontSize = oFont.FontSize
                .Style.TextColor = oFont.TextColor
                .Style.FontBold = False
                .Text = sUser
            End With

            ' The table is added only after every row is filled, so an exception before this point
            ' leaves the render area unchanged.
            _controls.RenderAreaMain.Children.Add(oTable)

        Catch oEx As Exception
            ' The exception is logged under sFunction and not rethrown, so callers cannot tell
            ' that the row was not added.
            PrintGlobals.LogError(oEx, sFunction)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a fixed label and then sContent to the grid, giving the content the normal font's
    ''' colour and its own bottom padding, then adds a new row. There is no Try block here, so
    ''' errors reach the caller.
    ''' </summary>
    Private Sub SetGridCellText(ByVal sqlGrid As S1RenderGrid, ByVal sContent As String)
        Dim cColorWord As Color
        Dim tBorder As Unit
        Dim oFont As Style
        Dim aOpening() As String

        With sqlGrid

            ServerPrintReport.SetCellSpan(sqlGrid, 1, 2, 538, 559)

            aOpening = New String() {LanguageRegistry.DecodeString(757235792, 8)}
            .AppendCellText(aOpening)
            ' The current colour and padding are saved before being changed, so the label keeps
            ' the grid's existing style and the restore below can put it back.
            cColorWord = .TextStyle.TextColor
            tBorder = .TextStyle.Padding.Bottom
            oFont = _controls.PrintDocumentMain.getStyle(enFonts.Normal)
            .TextStyle.TextColor = oFont.TextColor

            .TextStyle.Padding.Bottom = CType(ObjectPrintPreview.DecodeString(273804446, 1), Unit)
            aOpening = New String() {sContent}
            .AppendCellText(aOpening)

            ' Restoring here means text appended later uses the grid's previous colour and padding
            ' rather than the content's overrides.
            .TextStyle.TextColor = cColorWord
            .TextStyle.Padding.Bottom = tBorder
            .InsertRow()

        End With
    End Sub

    ''' <summary>
    ''' Adds sText as one paragraph in the regular font style, passing two parsed Unit values and
    ''' two integers to ReportPreviewBuilder.AddParagraph.
    ''' </summary>
    Private Sub ShowRegularFontPreview(ByVal sText As String)
        Dim oFont As Style
        Dim sFunction As String = LanguageRegistry.DecodeString(757235930, 3)
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208997, 8), EncodedStrings.LookupString(1149209915, 3), LanguageRegistry.DecodeString(757235921, 8))
            oFont = _controls.PrintDocumentMain.getStyle(enFonts.Regular)
            ReportPreviewBuilder.AddParagraph(_controls.RenderAreaMain, sText, oFont, _
                 CType(ObjectPrintPreview.DecodeString(273804353, 2), Unit), _
                 CType(ObjectPrintPreview.DecodeString(273804354, 1), Unit), 854, 848)
        Catch oEx As Exception
            ' Failures are logged and swallowed, so the paragraph is simply missing from the
            ' preview.
            PrintGlobals.LogError(oEx, sFunction)
        End Try

    End Sub

    ''' <summary>
    ''' Works like ShowRegularFontPreview but uses the bold font style and its own Unit and integer
    ''' arguments.
    ''' </summary>
    Private Sub ShowBoldFontPreview(ByVal sText As String)
        Dim oFont As Style
        Dim sFunction As String = LanguageRegistry.DecodeString(757235934, 7)
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208997, 8), LanguageRegistry.DecodeString(757240050, 1), LanguageRegistry.DecodeString(757235932, 5))
            oFont = _controls.PrintDocumentMain.getStyle(enFonts.Bold)
            ReportPreviewBuilder.AddParagraph(_controls.RenderAreaMain, sText, oFont, _
                 CType(ObjectPrintPreview.DecodeString(273804359, 4), Unit), _
                 CType(ObjectPrintPreview.DecodeString(273804357, 6), Unit), 447, 441)
        Catch oEx As Exception
            PrintGlobals.LogError(oEx, sFunction)
        End Try

    End Sub
#End Region
End Class
