' Builds the form's context-menu entries and reacts to tree selection by filling a property grid
' and labels with data about the selected node. The WithEvents fields let other members attach
' Handles clauses, and the three events use parameterless delegates, so subscribers receive no
' sender or arguments. AddMenuItem either appends a separator or a clickable item routed to
' OnMenuItemClick. ShowNodeCount runs on every AfterSelect and restores the cursor however it
' ends.
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintCheckBox As CheckBox
    Private WithEvents ViewOptions As PrintPreviewForm2
    Private WithEvents ExportOptions As ExportOptions
    Private WithEvents PageSetup As PageSetup
    Private WithEvents Document As S1PrintPreviewControl.S1MultiDocument
    Private WithEvents Model As DocumentModel

    Friend Event BeforePrint As OptionsPanelType
    Friend Event AfterPrint As ExportEventHandler
    Friend Event Progress As ProgressEventHandler

    Friend Delegate Sub OptionsPanelType()
    Friend Delegate Sub ExportEventHandler()
    Friend Delegate Sub ProgressEventHandler()

    ''' <summary>
    ''' Each getter returns the current field value unchanged, which is Nothing until the field is
    ''' assigned.
    ''' </summary>
    Private Function GetExportOptions() As ExportOptions
        Return ExportOptions
    End Function

    Private Function GetViewOptions() As PrintPreviewForm2
        Return ViewOptions
    End Function

    Private Function GetDocument() As S1PrintPreviewControl.S1MultiDocument
        Return Document
    End Function

    Private Function GetTreeView() As TreeView
        Return TreeView
    End Function

    Private Function GetCheckBox1() As CheckBox
        Return CheckBox1
    End Function

    Private Function GetSplitContainer() As SplitContainer
        Return SplitContainer
    End Function

    Private Sub AddMenuItem(ByVal key As String, ByVal caption As String, Optional ByVal image As Bitmap = Nothing, _
                            Optional ByVal checkOnClick As Boolean = True)
        Dim item As ToolStripMenuItem
        Dim separator As ToolStripSeparator

        ' When key matches this decoded value, only a separator is added, and caption, image and
        ' checkOnClick are ignored.
        If ImageResources.IsEqualTo(key, PrintPreviewBuilder2.DecodeString(1710163748, 1), 604, 622) Then
            separator = New ToolStripSeparator()
            ApplicationRolePrinter.AddToolStripItem(EncodedStrings.GetToolStripItems(ReportPreviewBuilder.GetContextMenuStrip(Me, 52, 8), 615, 586), separator, 498, 464)
        Else
            item = New ToolStripMenuItem()
            TraceLogger.SetItemText(item, caption, 998, 993)

            ServerPrintReport.SetItemTag(item, key, 669, 698)
            ServerPrintReport.ReportGlobals(item, checkOnClick, 292, 343)

            If image IsNot Nothing Then
                TocBuilder.SetItemImage(item, image, 409, 501)
                ' Pixels in Color.Red are drawn transparent, so menu images must use red for their
                ' background.
                item.ImageTransparentColor = Color.Red
            End If

            ' Each call adds a new item and a new handler, so repeating a key yields duplicate
            ' entries that all go to OnMenuItemClick.
            Me.ContextMenuStrip.Items.Add(item)
            AddHandler item.Click, AddressOf OnMenuItemClick
        End If
    End Sub

    Private Sub ShowNodeCount(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView.AfterSelect
        Dim errorSource As String = PrintPreviewBuilder2.DecodeString(1710163763, 2)
        ' The cursor is saved so that Finally can put it back even after a caught exception.
        Dim previousCursor As Cursor = Me.Cursor
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208989, 8), PrintPreviewBuilder2.DecodeString(1710163713, 8), LanguageRegistry.DecodeString(757235935, 6))
            PrintPreviewCache.SetCursor(Me, PrintPreviewPane.GetWaitCursor(40, 9), 737, 714)

            ' CType throws InvalidCastException if the node's value is another type; the Catch
            ' below logs it.
            Dim settings As PrintGlobals.AnchorSettings = CType(PrintPreviewBuilder2.GetNodeTag(ControlHelpers.GetTreeEventNode(e, 881, 825), 736, 718), PrintGlobals.AnchorSettings)
            PrintPreviewHelper.SetSelectedObject(PropertyGrid1, SQLServerPrint.ColorEventArgs.BoxedValueOf(settings.SmoObject, 643, 746), 26, 53)

            ImageResources.SetLabelText(Label1, ReportPreviewBuilder.GetNodeText(ControlHelpers.GetTreeEventNode(e, 250, 178), 422, 448), 113, 48)
            ImageResources.SetLabelText(Label3, PrintPreviewBuilder.GetNodeFullPath(ControlHelpers.GetTreeEventNode(e, 1016, 944), 344, 346), 199, 134)

            ' GetNodeCount(False) counts only direct children: a node with 3 children, each
            ' holding 2, reports 3, not 9.
            Label2.Text = PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeString(273801766, 3), New Object() {e.Node.GetNodeCount(False)})
            ' Label2 is shown only when every step above succeeds; otherwise it keeps its earlier
            ' state.
            Label2.Visible = True
        Catch ex As Exception
            ' The exception is logged and swallowed, so a failed selection never reaches the
            ' caller.
            PrintGlobals.LogError(ex, errorSource)
        Finally
            Me.Cursor = previousCursor
        End Try
    End Sub

End Class
