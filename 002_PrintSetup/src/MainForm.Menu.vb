' Partial MainForm logic that syncs tree node check marks with a set of paths, routes menu
' commands to report actions, and connects or disconnects the server while enabling or disabling
' the toolbar, buttons and menus. Connect and disconnect share
' PrintGlobals.UserOptions.Printing.State and PrintGlobals.CurrentServer, and ConnectToServer
' calls DisconnectFromServer first when already connected. Option Compare Text makes every plain =
' or <> string comparison here case-insensitive, including the last command check in
' OnMenuItemClick.
Option Compare Text

Partial Friend NotInheritable Class MainForm
    Inherits Form

    ''' <summary>
    ''' Recursively applies checkedNodes to a subtree. A node whose full path is a key gets checked
    ''' and expanded, but only when it is not already checked. Any other node is unchecked. An
    ''' exception is logged per call, so a failure at one node skips that node's children but not
    ''' its siblings.
    ''' </summary>
    Private Sub WalkTreeNodes(ByVal node As TreeNode, ByVal checkedNodes As Hashtable)
        Dim methodName As String = LanguageRegistry.DecodeString(757235928, 1)
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208980, 1), ObjectPrintPreview.DecodeString(273801780, 3), LanguageRegistry.DecodeString(757235930, 3))
            ' The lookup key is the node's full path, so two nodes with the same text under
            ' different parents are handled independently.
            If ReportWriter.ContainsEntry(checkedNodes, PrintPreviewBuilder.GetNodeFullPath(node, 1021, 1023), 61, 76) Then
                If Not ReportPreviewBuilder.GetChecked(node, 332, 315) Then
                    DatabaseReportPrinter.SetChecked(node, True, 139, 136)
                    LicenseValidator.ExpandTreeNode(node, 62, 83)
                End If
            Else
                DatabaseReportPrinter.SetChecked(node, False, 366, 365)
            End If
            ' Depth-first: each child and its whole subtree are finished before the next child.
            For Each childNode As TreeNode In My.MyComputer.GetChildNodes(node, 590, 621)
                WalkTreeNodes(childNode, checkedNodes)
            Next
        Catch ex As Exception
            PrintGlobals.LogError(ex, methodName)
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks the node, clears the Anchor of its tag settings, then repeats on each parent until
    ''' the root. Whatever checkedState holds, the node is always set to unchecked; checkedState is
    ''' only passed up the chain. A Nothing node returns at once, which also ends the climb past the
    ''' root.
    ''' </summary>
    Private Sub SetNodeChecked(ByVal node As TreeNode, ByVal checkedState As Boolean)
        Dim methodName As String = LanguageRegistry.DecodeString(757235935, 6)
        Try
            If node IsNot Nothing Then
                DatabaseReportPrinter.SetChecked(node, False, 944, 947)
                ' The tag is cast to AnchorSettings, so a node whose tag holds another type throws
                ' here, and the exception is logged. Its parents are then left unchanged.
                Dim settings As PrintGlobals.AnchorSettings = CType(PrintPreviewBuilder2.GetNodeTag(node, 943, 897), PrintGlobals.AnchorSettings)
                settings.Anchor = Nothing
                ' The changed settings are written back to the tag, so the cleared Anchor is what
                ' the node keeps.
                RolePrinter.SetTag(node, settings, 870, 857)
            Else
                Return
            End If
            ' The parent is checked before recursing, so the climb can stop here as well as at the
            ' Nothing guard.
            If Not PrintPreviewBuilder.IsNumericOrNothing(PrintPreviewBuilder3.GetParentNode(node, 84, 82), 443, 475) Then
                SetNodeChecked(PrintPreviewBuilder3.GetParentNode(node, 689, 695), checkedState)
            End If
        Catch ex As Exception
            PrintGlobals.LogError(ex, methodName)
        End Try
    End Sub

    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As EventArgs)
        LoadDatabases()
    End Sub

    ''' <summary>
    ''' Maps the clicked item's Tag text to one action. Nothing runs unless the toolbar helper
    ''' returns True. A tag that matches no command does nothing.
    ''' </summary>
    Private Sub OnMenuItemClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The implicit cast of sender throws if the event is wired to a control that is not a
        ' ToolStripMenuItem.
        Dim item As ToolStripMenuItem = sender
        If ObjectDetailsPrintForm.FocusOrGetEnabled(Me.ToolStrip1, 629, 605) Then
            Dim command As String = LanguageRegistry.ToText(PrintPreviewBuilder2.GetItemTag(item, 726, 670), 356, 365)
            If PrintPreviewBuilder2.CompareStrings(command, PrintPreviewBuilder2.DecodeString(1710162229, 2), True, 881, 842) = 0 Then
                PreviewReport()
            ElseIf PrintPreviewBuilder2.CompareStrings(command, ObjectPrintPreview.DecodeString(273802542, 0), True, 215, 236) = 0 Then
                PrintReport()
            ElseIf PrintPreviewBuilder2.CompareStrings(command, PrintPreviewBuilder2.DecodeString(1710163737, 2), True, 493, 470) = 0 Then
                ExportData()
            ElseIf PrintPreviewBuilder2.CompareStrings(command, PrintPreviewBuilder2.DecodeString(1710163733, 7), True, 826, 769) = 0 Then
                RunReport()
            ElseIf command = PrintPreviewBuilder2.DecodeString(1710162276, 7) Then
                ShowAboutBox()
            End If
        End If
        item = Nothing
    End Sub

    Private Sub ShowAboutBox()
        ' Using disposes the dialog once the modal call returns, including on exceptions.
        Using aboutForm As New MainForm2()
            ReportPreviewBuilder.ShowDialogResult(aboutForm, 801, 832)
        End Using
    End Sub

    ''' <summary>
    ''' Swaps in a wait cursor, drops any live connection, and shows a new PageSetup dialog with the
    ''' toolbar disabled. It then reads the state again to decide which controls to enable. Finally
    ''' restores the saved cursor on every path.
    ''' </summary>
    Private Sub ConnectToServer()
        Dim previousCursor As Cursor
        Dim methodName As String
        Dim result As DialogResult
        methodName = LanguageRegistry.DecodeString(757235932, 5)
        previousCursor = My.MyComputer.GetCursor(Me, 787, 864)
        PrintPreviewCache.SetCursor(Me, PrintPreviewPane.GetWaitCursor(578, 611), 476, 503)
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208980, 1), ObjectPrintPreview.DecodeString(273801793, 5), LanguageRegistry.DecodeString(757235934, 7))
            ' Disconnecting first means the dialog always starts from the disconnected state and a
            ' cleared tree.
            If PrintGlobals.UserOptions.Printing.State = PrintGlobals.enApplicationStates.STATE_CONNECTED Then
                DisconnectFromServer()
            End If
            PageSetup = New PageSetup()
            PageSetup.Initialize(False)
            TocBuilder.SetControlEnabled(Me.ToolStrip, False, 432, 394)
            ' Lets pending UI messages run so the disabled toolbar repaints before the modal
            ' dialog blocks.
            PrintGlobals.DoEvents()
            result = ReportPreviewBuilder.ShowDialogResult(PageSetup, 757, 660)
            If result = Windows.Forms.DialogResult.OK Then
                ' The title and toolbar are restored only when the state is CONNECTED and the
                ' connection is reported open. A connected state with a closed connection still
                ' loads the tree below but leaves the toolbar disabled.
                If PrintGlobals.UserOptions.Printing.State = PrintGlobals.enApplicationStates.STATE_CONNECTED AndAlso PrintPreviewPane.IsConnectionOpen(TypeResolver.GetConnectionContext(PrintGlobals.CurrentServer, 555, 557), 700, 682) Then
                    PrintGlobals.DoEvents()
                    If PrintGlobals.CurrentServer IsNot Nothing Then
                        ControlHelpers.SetFormTitle(Me, TablePrintReport.ReplaceText(My.MyComputer.GetAssemblyTitle(RolePrinter.GetAssemblyInfo(My.Application, 870, 797), 827, 842), ObjectPrintPreview.DecodeResourceString(676696341, 4), ApplicationRolePrinter.GetServerName(PrintGlobals.CurrentServer, 580, 564), 865, 867), 642, 740)
                        TocBuilder.SetControlEnabled(Me.ToolStrip, True, 972, 1014)
                    End If
                End If
                ' The state is read again instead of reusing the check above, so tree loading and
                ' menu enabling depend only on the state.
                If PrintGlobals.UserOptions.Printing.State = PrintGlobals.enApplicationStates.STATE_CONNECTED Then
                    LoadObjectTree()
                    ApplicationRolePrinter.SetItemEnabled(ButtonThird, True, 302, 351)
                    ApplicationRolePrinter.SetItemEnabled(ButtonSixth, True, 680, 729)
                    ApplicationRolePrinter.SetItemEnabled(ButtonSecond, True, 506, 395)
                    ApplicationRolePrinter.SetItemEnabled(ButtonFifth, True, 522, 635)
                    ApplicationRolePrinter.SetItemEnabled(ButtonFourth, True, 204, 189)
                    ApplicationRolePrinter.SetItemEnabled(ButtonFirst, True, 150, 231)
                    ServerPrintReport.ReportGlobals(Me.MenuItem1, True, 97, 18)
                    ServerPrintReport.ReportGlobals(Me.ToolsMenu, True, 891, 776)
                    ServerPrintReport.ReportGlobals(Me.InsertMenu, True, 309, 326)
                    ServerPrintReport.ReportGlobals(Me.EditMenu, True, 592, 547)
                    ServerPrintReport.ReportGlobals(Me.HelpMenu, True, 88, 43)
                    ServerPrintReport.ReportGlobals(WindowMenu, True, 470, 421)
                    ServerPrintReport.ReportGlobals(Me.FormatMenu, True, 655, 764)
                End If
            End If
            ' Runs on both OK and Cancel. After a cancel that followed a disconnect, the state is
            ' DISCONNECTED and every button and menu is turned off. When the state is neither
            ' value, the controls keep their current settings.
            If PrintGlobals.UserOptions.Printing.State = PrintGlobals.enApplicationStates.STATE_DISCONNECTED Then
                ApplicationRolePrinter.SetItemEnabled(ButtonThird, False, 499, 386)
                ButtonSixth.Enabled = False
                ButtonSecond.Enabled = False
                ButtonFifth.Enabled = False
                ButtonFourth.Enabled = False
                ButtonFirst.Enabled = False
                Me.MenuItem1.Enabled = False
                Me.ToolsMenu.Enabled = False
                Me.InsertMenu.Enabled = False
                Me.EditMenu.Enabled = False
                Me.HelpMenu.Enabled = False
                WindowMenu.Enabled = False
                Me.FormatMenu.Enabled = False
            End If
        Catch ex As Exception
            PrintGlobals.LogError(ex, methodName)
        Finally
            Cursor = previousCursor
        End Try
    End Sub

    ''' <summary>
    ''' Tears down a session in a fixed order: save options, mark the state DISCONNECTED, clear the
    ''' tree, property grid and labels, disable the controls, then close the server connection. An
    ''' exception partway through is logged and skips the later steps, so CurrentServer can stay
    ''' set.
    ''' </summary>
    Private Sub DisconnectFromServer()
        Dim previousCursor As Cursor
        Dim methodName As String
        methodName = LanguageRegistry.DecodeString(757235932, 5)
        previousCursor = My.MyComputer.GetCursor(Me, 631, 516)
        PrintPreviewCache.SetCursor(Me, PrintPreviewPane.GetWaitCursor(748, 717), 710, 749)
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208980, 1), EncodedStrings.LookupString(1149213070, 5), LanguageRegistry.DecodeString(757235934, 7))
            ' Options are saved before the state changes, so the file holds the settings from
            ' while connected.
            PrintGlobals.UserOptions.SaveToFile(LanguageRegistry.DecodeString(757235932, 5))
            PrintGlobals.UserOptions.Printing.State = PrintGlobals.enApplicationStates.STATE_DISCONNECTED

            ' Clearing the tree first keeps nodes from the old server from being used after the
            ' connection is gone.
            ControlHelpers.ClearTreeNodes(PrintPreviewBuilder3.GetNodes(GetTreeView(), 134, 220), 160, 129)

            TocBuilder.SetControlEnabled(Me.ToolStrip, False, 732, 742)
            PrintPreviewHelper.SetSelectedObject(Me.PropertyGrid1, Nothing, 923, 948)
            ImageResources.SetLabelText(Me.Label1, LanguageRegistry.DecodeString(757235921, 8), 96, 33)
            ImageResources.SetLabelText(Me.Label3, LanguageRegistry.DecodeString(757235935, 6), 569, 632)
            ImageResources.SetLabelText(Me.Label2, LanguageRegistry.DecodeString(757235921, 8), 336, 273)
            ApplicationRolePrinter.SetItemEnabled(ButtonFirst, False, 937, 984)
            ApplicationRolePrinter.SetItemEnabled(ButtonThird, False, 985, 936)

            ApplicationRolePrinter.SetItemEnabled(ButtonSixth, False, 1017, 904)
            ApplicationRolePrinter.SetItemEnabled(ButtonSecond, False, 402, 483)

            ApplicationRolePrinter.SetItemEnabled(ButtonFifth, False, 165, 212)
            ApplicationRolePrinter.SetItemEnabled(ButtonFourth, False, 477, 428)


            ServerPrintReport.ReportGlobals(Me.MenuItem1, False, 902, 1013)
            ServerPrintReport.ReportGlobals(Me.ToolsMenu, False, 276, 359)

            ServerPrintReport.ReportGlobals(Me.InsertMenu, False, 820, 839)
            Me.EditMenu.Enabled = False

            Me.HelpMenu.Enabled = False
            WindowMenu.Enabled = False

            Me.FormatMenu.Enabled = False
            If PrintGlobals.CurrentServer IsNot Nothing Then

                ' The connection is closed only when a server object exists. CurrentServer is then
                ' set to Nothing so later checks see no server.
                PrintGlobals.CurrentServer.ConnectionContext.Disconnect()

            End If
            PrintGlobals.CurrentServer = Nothing
        Catch ex As Exception
            PrintGlobals.LogError(ex, methodName)
        Finally
            Cursor = previousCursor
        End Try
    End Sub
    ''' <summary>
    ''' Export goes through the shared ExecuteOutput path with the EXPORT output type.
    ''' </summary>
    Private Sub ExportData()
        ExecuteOutput(PrintGlobals.enOutputType.EXPORT, False)

    End Sub


    ''' <summary>
    ''' Opens a help topic on this form rather than setting a status text. The topic path joins the
    ''' assembly's directory, a decoded string, the assembly name and another decoded string, in
    ''' that order.
    ''' </summary>
    Private Sub ShowStatusMessage()
        Dim methodName As String = LanguageRegistry.DecodeString(757235934, 7)
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208983, 2), PrintPreviewBuilder2.DecodeString(1710163816, 0), LanguageRegistry.DecodeString(757235928, 1))

            PrintPreviewHelper.ShowHelpTopic(Me, PrintIndexBuilder.ConcatStrings(TraceLogger.GetDirectoryPath(RolePrinter.GetAssemblyInfo(My.Application, 949, 974), 234, 228), ViewPrinter.ResolveText(1555215909, 2), ViewPrinter.GetAssemblyName(RolePrinter.GetAssemblyInfo(My.Application, 350, 293), 951, 940), PrintPreviewBuilder2.DecodeString(1710162677, 5), 363, 297), 739, 705)

        Catch ex As Exception
            PrintGlobals.LogError(ex, methodName)
        End Try
    End Sub


End Class
