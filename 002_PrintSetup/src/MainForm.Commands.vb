' Wires the form's toolbar buttons and menu items to form operations and saves the checked parts
' of the tree view to a text file. Most handlers log through PrintGlobals.Logger.Record, call one
' form method, and pass any exception with a procedure name to PrintGlobals.LogError, so errors
' are logged rather than raised. SaveTreeToFile picks a file name, opens it through a FreeFile
' number, and hands that number to the recursive PrintNodes, which writes the tree starting at the
' first root node. LoadToolbarImages rebuilds the form's context menu and gives the same menu to
' the tree view. Option Compare Text makes string comparisons here, such as the file name check,
' case-insensitive.
Option Compare Text

Partial Friend Class MainForm
    Inherits Form

#Region " Treeview Support "

#Region " Enumerators "

    ''' <summary>
    ''' Members run 0 to 28 with Blank at 0, so inserting or reordering a member changes the number
    ''' any stored or compared value means.
    ''' </summary>
    Friend Enum TreeviewImages As Integer
        Blank = 0
        View = 1
        ClosedFolder = 2
        Database = 3
        DatabaseRole = 4
        Login = 5
        Schema = 6
        StoredProcedure = 7
        SystemDataType = 8
        SystemFunction = 9
        Table = 10
        User = 11
        Server = 12
        Role = 13
        SymmetricKey = 14
        ActivityMonitor = 15
        BackupDevice = 16
        Credential = 17
        DatabaseMail = 18
        [Default] = 19
        ExtendedStoredProcedure = 20
        Provider = 21
        SQLMail = 22
        SQLServerLog = 23
        Rule = 24
        Trigger = 25
        UserDefinedFunction = 26
        Assembly = 27
        Details = 28
    End Enum

#End Region

#Region " Tree Sub Routines "

    ''' <summary>
    ''' Walks the subtree depth-first, writing a node's full path before any of its children's
    ''' paths. An unchecked node is not written, but its children are still visited.
    ''' </summary>
    Private Sub PrintNodes(node As TreeNode, fileNumber As Integer)
        Dim childNode As TreeNode
        Dim procedureName As String = LanguageRegistry.DecodeString(757235930, 3)

        Try
            ' This logging call runs once for every node visited, not once per save.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208982, 3), PrintPreviewBuilder2.DecodeString(1710163152, 6), LanguageRegistry.DecodeString(757235934, 7))

            If node.Checked Then
                ' FullPath joins the node's ancestors' texts with the tree view's PathSeparator,
                ' and PrintLine adds a line ending.
                PrintLine(fileNumber, node.FullPath)
            End If

            For Each childNode In node.Nodes
                PrintNodes(childNode, fileNumber)
            Next

        Catch ex As Exception
            PrintGlobals.LogError(ex, procedureName)
        End Try
    End Sub

    ''' <summary>
    ''' Only top-level nodes are reset; their descendants keep their Checked state and Tag. There is
    ''' no Try here, so a failing cast of Tag reaches the click event.
    ''' </summary>
    Private Sub PopulateNodeTags(sender As Object, e As EventArgs) Handles ToolButton3.Click
        Dim index As Integer
        Dim settings As PrintGlobals.AnchorSettings

        ' VB evaluates the For upper bound once, so the node count is read before the loop starts.
        For index = 0 To GetTreeView().Nodes.Count - 1
            GetTreeView().Nodes(index).Checked = False

            settings = CType(GetTreeView().Nodes(index).Tag, PrintGlobals.AnchorSettings)
            settings.Anchor = Nothing
            ' The changed settings are written back to Tag, so the cleared Anchor reaches the node
            ' even if AnchorSettings is a value type.
            GetTreeView().Nodes(index).Tag = settings
        Next
    End Sub

#End Region

#Region " Other Sub Routines "

    ''' <summary>
    ''' If CheckFileExists returns False for the given name, the user picks a name in the save
    ''' dialog; cancelling leaves the name unchanged.
    ''' </summary>
    Private Sub SaveTreeToFile(fileName As String)
        Dim fileNumber As Integer
        Dim saveDialog As SaveFileDialog
        Dim procedureName As String = LanguageRegistry.DecodeString(757235932, 5)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208989, 8), LanguageRegistry.DecodeString(757240710, 6), LanguageRegistry.DecodeString(757235934, 7))

            If Not ObjectAccessors.CheckFileExists(fileName, 321, 309) Then
                ' This is the form's own dialog component; setting the local variable to Nothing
                ' later only drops this reference.
                saveDialog = SaveFileDialog1
                ApplicationRolePrinter.SetFileFilter(saveDialog, ObjectPrintPreview.DecodeString(273801429, 8), 470, 465)
                ' FilterIndex is one-based, so 2 selects the second description and pattern pair
                ' in the filter set by the call above.
                saveDialog.FilterIndex = 2
                ApplicationRolePrinter.SetFileFilter(saveDialog, ObjectPrintPreview.DecodeResourceString(676695971, 6), 315, 307)
                saveDialog.CheckPathExists = True
                RolePrintPreview.SetFileDialogText(saveDialog, ViewPrinter.GetAssemblyName(My.Application.Info, 561, 554) & ViewPrinter.ResolveText(1555215182, 3), 144, 219)

                If saveDialog.ShowDialog() = DialogResult.OK Then
                    fileName = saveDialog.FileName
                End If

                saveDialog = Nothing
            End If

            ' A file is written only when the name differs from this decoded value, compared
            ' case-insensitively.
            If fileName <> LanguageRegistry.DecodeString(757235930, 3) Then
                fileNumber = FreeFile()

                ' Output mode creates the file or truncates an existing one before any node is
                ' written.
                FileOpen(fileNumber, fileName, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

                Try
                    ' Only the first root node's subtree is saved. If the tree has no nodes,
                    ' Nodes(0) throws, the Finally still closes the file just opened, and the
                    ' outer Catch logs the error.
                    PrintNodes(GetTreeView().Nodes(0), fileNumber)
                Finally
                    FileClose(fileNumber)
                End Try
            End If

        Catch ex As Exception
            PrintGlobals.LogError(ex, procedureName)
        End Try
    End Sub

    Protected Sub LoadToolbarImages()
        Dim procedureName As String = LanguageRegistry.DecodeString(757235932, 5)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208979, 6), ObjectPrintPreview.DecodeResourceString(676695982, 1), LanguageRegistry.DecodeString(757235929, 0))

            ' Clearing first keeps repeated calls from adding the same nine items again.
            Me.ContextMenuStrip.Items.Clear()

            ' Only the first three items get an icon; the rest pass Nothing as their image.
            AddMenuItem(ObjectPrintPreview.DecodeString(273802536, 6), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeString(273802540, 2), New Object() {}), ImageResources.GetHelpIcon(), True)
            AddMenuItem(PrintPreviewBuilder2.DecodeString(1710162226, 5), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, PrintPreviewBuilder2.DecodeString(1710162225, 6), New Object() {}), ImageResources.GetSearchIcon(), True)
            AddMenuItem(LanguageRegistry.DecodeString(757235957, 1), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, LanguageRegistry.DecodeString(757235955, 7), New Object() {}), ImageResources.GetCloseIcon(), True)
            AddMenuItem(PrintPreviewBuilder2.DecodeString(1710163745, 4), ObjectPrintPreview.DecodeResourceString(676699826, 0), Nothing, True)
            AddMenuItem(ObjectPrintPreview.DecodeString(273809168, 5), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeString(273809210, 4), New Object() {}), Nothing, True)
            AddMenuItem(PrintPreviewBuilder2.DecodeString(1710163744, 5), ObjectPrintPreview.DecodeResourceString(676699828, 6), Nothing, True)
            AddMenuItem(LanguageRegistry.DecodeString(757238254, 4), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, LanguageRegistry.DecodeString(757238242, 8), New Object() {}), Nothing, True)
            AddMenuItem(PrintPreviewBuilder2.DecodeString(1710163749, 0), ObjectPrintPreview.DecodeResourceString(676699824, 2), Nothing, True)
            AddMenuItem(PrintPreviewBuilder2.DecodeString(1710162273, 2), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, PrintPreviewBuilder2.DecodeString(1710162272, 3), New Object() {}), Nothing, True)

            ' The tree view now shares the form's menu instance, so both show the same items.
            GetTreeView().ContextMenuStrip = Me.ContextMenuStrip

        Catch ex As Exception
            PrintGlobals.LogError(ex, procedureName)
        End Try
    End Sub

#End Region

#Region " Event Handlers "

    Private Sub SyncFormState(sender As Object, e As EventArgs) Handles SplitContainer.SplitterMoved
        ' Splitter moves are saved to the user options only while isPrinting is set; otherwise the
        ' new distance is not kept.
        If _formState.isPrinting Then
            PrintGlobals.UserOptions.Dimensions.SplitterDistance = GetSplitContainer().SplitterDistance
        End If
    End Sub

    Private Sub OnConnectClick(sender As Object, e As EventArgs) Handles ButtonEighth.Click
        Dim procedureName As String = LanguageRegistry.DecodeString(757235930, 3)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208981, 0), ObjectPrintPreview.DecodeString(273809257, 0), LanguageRegistry.DecodeString(757235931, 2))

            ConnectToServer()
        Catch ex As Exception
            PrintGlobals.LogError(ex, procedureName)
        End Try
    End Sub

    Private Sub RunWithWaitCursor(sender As Object, e As EventArgs) Handles ButtonFirst.Click
        Dim previousCursor As Cursor
        Dim procedureName As String

        procedureName = LanguageRegistry.DecodeString(757235933, 4)
        previousCursor = Me.Cursor

        ' The previous cursor is saved first, and the Finally restores it even when
        ' DisconnectFromServer throws.
        Me.Cursor = Cursors.WaitCursor

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208989, 8), ObjectPrintPreview.DecodeString(273801796, 0), LanguageRegistry.DecodeString(757235930, 3))

            DisconnectFromServer()
        Catch ex As Exception
            PrintGlobals.LogError(ex, procedureName)
        Finally
            Me.Cursor = previousCursor
        End Try
    End Sub

    Private Sub ReloadDatabases(sender As Object, e As EventArgs) Handles ButtonThird.Click
        Dim procedureName As String = LanguageRegistry.DecodeString(757235929, 0)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208978, 7), PrintPreviewBuilder2.DecodeString(1710163236, 7), LanguageRegistry.DecodeString(757235921, 8))

            ExportData()
        Catch ex As Exception
            PrintGlobals.LogError(ex, procedureName)
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only if attached with AddHandler.
    ''' </summary>
    Private Sub OnSettingsClick(sender As Object, e As EventArgs)
        ShowStatusMessage()
    End Sub

    Private Sub RefreshIfConnected(sender As Object, e As EventArgs) Handles ButtonNinth.Click
        ' Without a current server nothing is loaded. With no Try here, an error from
        ' LoadDatabases reaches the click event.
        If PrintGlobals.CurrentServer IsNot Nothing Then
            LoadDatabases()
        End If
    End Sub

    ''' <summary>
    ''' The menu item and toolbar button share this handler, so both run the same import call.
    ''' </summary>
    Private Sub OnExportClick(sender As Object, e As EventArgs) Handles FormatMenu.Click, ButtonSixth.Click
        Dim procedureName As String = LanguageRegistry.DecodeString(757235928, 1)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208979, 6), LanguageRegistry.DecodeString(757235931, 2), LanguageRegistry.DecodeString(757235931, 2))

            ImportDataFile(LanguageRegistry.DecodeString(757235935, 6))
        Catch ex As Exception
            PrintGlobals.LogError(ex, procedureName)
        End Try
    End Sub

    ''' <summary>
    ''' The save dialog only opens when CheckFileExists returns False for this decoded name.
    ''' </summary>
    Private Sub OnSaveClick(sender As Object, e As EventArgs) Handles InsertMenu.Click, ButtonSecond.Click
        Dim procedureName As String = LanguageRegistry.DecodeString(757235935, 6)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208980, 1), ObjectPrintPreview.DecodeString(273809276, 7), LanguageRegistry.DecodeString(757235933, 4))

            SaveTreeToFile(LanguageRegistry.DecodeString(757235932, 5))
        Catch ex As Exception
            PrintGlobals.LogError(ex, procedureName)
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Handles clause and calls RunReport only when attached elsewhere with
    ''' AddHandler.
    ''' </summary>
    Private Sub OnPrintClick(sender As Object, e As EventArgs)
        Dim procedureName As String = LanguageRegistry.DecodeString(757235934, 7)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208976, 5), PrintPreviewBuilder2.DecodeString(1710163251, 1), LanguageRegistry.DecodeString(757235929, 0))

            RunReport()
        Catch ex As Exception
            PrintGlobals.LogError(ex, procedureName)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike most handlers, this one neither logs nor catches, so a PreviewReport error reaches
    ''' the click event.
    ''' </summary>
    Private Sub OnHelpClick(sender As Object, e As EventArgs) Handles ButtonFifth.Click
        PreviewReport()
    End Sub

    Private Sub OnCloseClick(sender As Object, e As EventArgs) Handles ButtonFourth.Click
        Dim procedureName As String = LanguageRegistry.DecodeString(757235931, 2)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208989, 8), ObjectPrintPreview.DecodeResourceString(676695897, 3), LanguageRegistry.DecodeString(757235921, 8))

            PrintReport()
        Catch ex As Exception
            PrintGlobals.LogError(ex, procedureName)
        End Try
    End Sub

    Private Sub OnRenameClick(sender As Object, e As EventArgs) Handles ButtonSeventh.Click
        Dim procedureName As String = LanguageRegistry.DecodeString(757235932, 5)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208981, 0), PrintPreviewBuilder2.DecodeString(1710163250, 0), LanguageRegistry.DecodeString(757235931, 2))

            ShowAboutBox2()
        Catch ex As Exception
            PrintGlobals.LogError(ex, procedureName)
        End Try
    End Sub

#End Region

#End Region

End Class
