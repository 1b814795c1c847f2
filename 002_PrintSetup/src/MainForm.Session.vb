' Sets up the main window of a print tool and starts its session, and keeps the saved window
' bounds up to date as the window moves. The Load handler builds the shared PrintGlobals objects
' (logger, user options, message catalog, culture), applies localized text, syncs the data file
' with the installed copy and restores the saved size. The Shown handler runs after Load: it
' checks registration, opens the query window, sets _formState.isPrinting and connects. The
' Resize, ResizeEnd and Move handlers copy bounds into UserOptions.Dimensions only once isPrinting
' is True. Option Compare Text makes the = and <> string comparisons below case-insensitive.
Option Compare Text

Partial Friend NotInheritable Class MainForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once before Shown. Every step is inside one Try, so a failure at any point logs the
    ''' exception and skips the rest of the setup.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim routineName As String = LanguageRegistry.DecodeString(757235932, 5)
        Dim productName As String = LanguageRegistry.DecodeString(757235933, 4)
        Dim messageFile As String = Nothing
        Dim dataValue As String = Nothing
        Dim installValue As String = Nothing
        Dim tracker As WeakObjectTracker = Nothing
        Dim installedFonts As System.Drawing.Text.InstalledFontCollection

        Try

            ' Keeps the bounds handlers from recording while Height and Width are restored further
            ' down, because those assignments raise Resize.
            _formState.isPrinting = False
            ' routineName is reassigned as setup moves on, so the Catch block logs the name of the
            ' step that was running.
            routineName = LanguageRegistry.DecodeString(757240174, 4)

            PrintGlobals.Logger = New TraceLogger()
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208977, 4), ViewPrinter.ResolveText(1555215067, 5), LanguageRegistry.DecodeString(757235933, 4))

            ImageResources.SetLabelText(Label2, LanguageRegistry.DecodeString(757235928, 1), 259, 322)
            ImageResources.SetLabelText(Label1, LanguageRegistry.DecodeString(757235933, 4), 135, 198)
            ImageResources.SetLabelText(Label3, LanguageRegistry.DecodeString(757235928, 1), 872, 809)

            routineName = ObjectPrintPreview.DecodeString(273801813, 5)
            installedFonts = New System.Drawing.Text.InstalledFontCollection()
            ' Empties ComboBox1's items before it is filled again.
            UserPrintReport.GetToolStripItems(ComboBox1, 113, 40).Clear()

            PrintGlobals.UserOptions = New ReportSettings()
            PrintGlobals.MessageCatalog = New SQLServerPrint.clsMessages()
            ' The culture is taken from the current thread.
            PrintGlobals.UsCulture = RolePrintPreview.GetCurrentCulture(PrintPreviewCache.GetCurrentThread(179, 241), 408, 475)

            messageFile = ObjectPrintPreview.GetCultureName(PrintGlobals.UsCulture, 74, 123)
            messageFile = ObjectPrintPreview.DecodeString(273804819, 1)

            'Load the message catalog; without it the application cannot run
            If Not PrintGlobals.MessageCatalog.LoadDocument(messageFile, False) Then
                ' The shown message is built by putting messageFile into a text template.
                ObjectAccessors.ShowMessageBox(TablePrintReport.ReplaceText(EncodedStrings.LookupString(1149213286, 6), messageFile, EncodedStrings.LookupString(1149213271, 5), 87, 85), MsgBoxStyle.Critical, Nothing, 816, 878)
                ReportWriter.PumpMessagesOrExit(927, 929)
            End If

            PrintGlobals.MessageCatalog.ApplyFormAccess(PrintGlobals.enFORM_IDS.FORM_MAIN, CType(Me, System.Windows.Forms.Control), True)
            PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_COMMON, ObjectPrintPreview.DecodeResourceString(676699361, 0), New Object() {GetVersionString()})

            'Tool tips for the toolbar buttons
            UtilityModule.SetToolTipText(ButtonEighth, PrintGlobals.GetFormMessageById(PrintGlobals.enFORM_IDS.FORM_MAIN, LanguageRegistry.DecodeString(757240013, 6), New Object() {}), 179, 220)
            UtilityModule.SetToolTipText(ButtonFirst, PrintGlobals.GetFormMessageById(PrintGlobals.enFORM_IDS.FORM_MAIN, EncodedStrings.LookupString(1149213022, 5), New Object() {}), 136, 231)
            UtilityModule.SetToolTipText(ButtonThird, PrintGlobals.GetFormMessageById(PrintGlobals.enFORM_IDS.FORM_MAIN, LanguageRegistry.DecodeString(757239928, 4), New Object() {}), 318, 337)
            UtilityModule.SetToolTipText(ButtonSixth, PrintGlobals.GetFormMessageById(PrintGlobals.enFORM_IDS.FORM_MAIN, LanguageRegistry.DecodeString(757239887, 2), New Object() {}), 479, 432)
            UtilityModule.SetToolTipText(ButtonNinth, PrintGlobals.GetFormMessageById(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeString(273802331, 3), New Object() {}), 30, 113)
            UtilityModule.SetToolTipText(ToolButton2, PrintGlobals.GetFormMessageById(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeResourceString(676696346, 1), New Object() {}), 229, 138)
            TraceLogger.SetItemText(ToolButton3, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeResourceString(676697361, 3), New Object() {}), 350, 345)
            UtilityModule.SetToolTipText(ToolButton3, PrintGlobals.GetFormMessageById(PrintGlobals.enFORM_IDS.FORM_MAIN, ObjectPrintPreview.DecodeResourceString(676697370, 8), New Object() {}), 690, 733)
            UtilityModule.SetToolTipText(ButtonSecond, PrintGlobals.GetFormMessageById(PrintGlobals.enFORM_IDS.FORM_MAIN, ViewPrinter.ResolveText(1555214605, 7), New Object() {}), 372, 283)
            UtilityModule.SetToolTipText(ButtonFifth, PrintGlobals.GetFormMessageById(PrintGlobals.enFORM_IDS.FORM_MAIN, ViewPrinter.ResolveText(1555214703, 8), New Object() {}), 517, 618)
            UtilityModule.SetToolTipText(ButtonFourth, PrintGlobals.GetFormMessageById(PrintGlobals.enFORM_IDS.FORM_MAIN, EncodedStrings.LookupString(1149212953, 2), New Object() {}), 423, 456)
            UtilityModule.SetToolTipText(ButtonSeventh, PrintGlobals.GetFormMessageById(PrintGlobals.enFORM_IDS.FORM_MAIN, PrintPreviewBuilder2.DecodeString(1710163503, 2), New Object() {}), 120, 23)

            'Window title with product name and version
            ControlHelpers.SetFormTitle(Me, PrintGlobals.FormatMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_MAIN, ViewPrinter.ResolveText(1555216833, 0), New Object() {}), New Object() {My.MyComputer.GetProductTitle(RolePrinter.GetAssemblyInfo(My.Application, 770, 889), 904, 1017), EncodedStrings.VersionToString(ObjectDetailsPrinter.GetAssemblyVersion(RolePrinter.GetAssemblyInfo(My.Application, 219, 160), 61, 84), 255, 129)}), 625, 535)

            'Make sure the data file is present and up to date
            If ObjectAccessors.CheckFileExists(PrintGlobals.GetDataPath(), 728, 684) Then
                ' When the data file exists, values extracted from it and from the installed copy
                ' are compared. Under Option Compare Text, values that differ only in letter case,
                ' such as "ABC" and "abc", count as equal and nothing is saved.
                tracker = New WeakObjectTracker()
                dataValue = tracker.ExtractValue(PrintGlobals.GetDataPath())
                installValue = tracker.ExtractValue(PrintGlobals.GetInstallPath())
                If dataValue <> installValue Then
                    tracker.Save(PrintGlobals.GetDataPath(), PrintGlobals.GetDataPath())
                End If
            Else
                ' If there is no data file, the installed copy is copied to the data path.
                TypeResolver.CopyFile(PrintGlobals.GetInstallPath(), PrintGlobals.GetDataPath(), 480, 411)
            End If

            PrintGlobals.ReportXml = New System.Xml.XmlDocument()
            ' Clears the dirty flag of the newly created options before they are configured.
            PrintGlobals.UserOptions._isDirty = False

            ' If configuration fails, only a message box naming the product is shown, and none of
            ' the layout steps run.
            If PrintGlobals.UserOptions.ConfigurePrintSettings(LanguageRegistry.DecodeString(757235932, 5)) Then

                ' Logging stays on only when the options report that they were initialized.
                PrintGlobals.Logger.Enabled = PrintGlobals.UserOptions._isInitialized

                'Restore the saved size and layout
                Me.Height = PrintGlobals.UserOptions.Dimensions.Height
                Me.Width = PrintGlobals.UserOptions.Dimensions.Width
                ' Panel1MinSize is set to 100 after the stored splitter distance is applied.
                GetSplitContainer().SplitterDistance = PrintGlobals.UserOptions.Dimensions.SplitterDistance
                GetSplitContainer().Panel1MinSize = 100
                ' The session starts disconnected. InitializeSession connects later.
                PrintGlobals.UserOptions.Printing.State = PrintGlobals.enApplicationStates.STATE_DISCONNECTED

                PrintGlobals.HasErrors = False
                Label2.Visible = False
                LoadToolbarImages()

                Me.Show()
                ' The splitter distance is applied again after Show, so the visible form ends with
                ' the stored value.
                GetSplitContainer().SplitterDistance = PrintGlobals.UserOptions.Dimensions.SplitterDistance
            Else
                MsgBox(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_COMMON, LanguageRegistry.DecodeString(757240150, 6), New Object() {productName}), MsgBoxStyle.OkOnly, Nothing)
            End If

        Catch ex As Exception
            ' Exceptions are logged, not rethrown, so the form stays open even when setup fails
            ' partway.
            PrintGlobals.LogError(ex, routineName)
        End Try

    End Sub


    ''' <summary>
    ''' UserOptions stays Nothing until OnFormLoad creates it, so this check guards events raised
    ''' earlier. Bounds are stored only after InitializeSession sets isPrinting. Width comes
    ''' straight from the form; Top, Left and Height come from helper calls.
    ''' </summary>
    Private Sub CaptureWindowBounds(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd

        If Not PrintGlobals.UserOptions Is Nothing Then
            If _formState.isPrinting Then
                With PrintGlobals.UserOptions
                    .Dimensions.Top = ApplicationRolePrinter.GetControlMetric(Me, 667, 722)
                    .Dimensions.Left = ApplicationRolePrinter.GetControlMetric(Me, 92, 20)
                    .Dimensions.Height = DatabaseReportPrinter.GetHeight(Me, 628, 627)
                    .Dimensions.Width = Width
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the same four Dimensions values as CaptureWindowBounds, with the same two guards,
    ''' each time the size changes.
    ''' </summary>
    Public Sub OnWindowResized(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize

        If Not PrintGlobals.UserOptions Is Nothing Then
            If _formState.isPrinting Then
                With PrintGlobals.UserOptions
                    .Dimensions.Top = ApplicationRolePrinter.GetControlMetric(Me, 649, 704)
                    .Dimensions.Left = ApplicationRolePrinter.GetControlMetric(Me, 567, 639)
                    .Dimensions.Height = DatabaseReportPrinter.GetHeight(Me, 718, 713)
                    .Dimensions.Width = Width
                End With
            End If
        End If

    End Sub


    ''' <summary>
    ''' Checks the registration, opens the query window and connects to the server.
    ''' </summary>
    Private Sub InitializeSession(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim productCode As PrintGlobals.PRODUCT_CODES
        Dim routineName As String = LanguageRegistry.DecodeString(757235931, 2)

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208980, 1), EncodedStrings.LookupString(1149213354, 1), LanguageRegistry.DecodeString(757235933, 4))
            PrintGlobals.Logger.WriteLog(ObjectPrintPreview.DecodeResourceString(676696330, 3))
            PrintGlobals.ShowHeaders = False

            ' The registration lookup returns an Int32, which is cast to PRODUCT_CODES. A result
            ' of zero matches neither code checked next.
            productCode = CType(LookupProductIndex(PrintGlobals.UserOptions.Connection.UserName, PrintGlobals.UserOptions.Connection.SerialNumber), PrintGlobals.PRODUCT_CODES)

            ' Only these two product codes mark the connection as registered and turn on headers.
            ' Any other code opens ConnectForm.
            If productCode = PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_SQLServerPrint2012 Or productCode = PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_SQLServerPrint2012_UPGRADE Then
                PrintGlobals.UserOptions.Connection.IsRegistered = True
                PrintGlobals.ShowHeaders = True
            Else
                Dim connectDialog As New ConnectForm()
                ReportPreviewBuilder.ShowDialogResult(connectDialog, 366, 271)
            End If

            ' This is tested after both branches, so ButtonSeventh is hidden whenever IsRegistered
            ' is True at this point.
            If PrintGlobals.UserOptions.Connection.IsRegistered Then
                LicenseValidator.SetItemVisible(ButtonSeventh, False, 391, 451)
            End If

            ' The new query window is kept in _formState.gridRenderState and shown through a
            ' helper.
            _formState.gridRenderState = New QueryForm()
            ObjectDetailsPrintForm.ShowOrRefresh(_formState.gridRenderState, 508, 417)

            ' Pending messages are processed before and after a pause of 2000, so the query window
            ' can draw before the connection starts.
            PrintGlobals.DoEvents()
            TocBuilder.Pause(2000, 549, 591)
            PrintGlobals.DoEvents()

            ' From here on, Move and Resize events record the window bounds. It is set just before
            ' ConnectToServer.
            _formState.isPrinting = True
            ConnectToServer()

            UtilityModule.SetCurrentCursor(PrintPreviewPane.GetWaitCursor(605, 636), 592, 556)
            TraceLogger.SetItemText(StatusLabel3, ObjectPrintPreview.DecodeResourceString(676696365, 1), 786, 789)

            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, routineName)
        Finally
            ' Finally restores the default cursor and resets the status text, even if connecting
            ' throws.
            Me.Cursor = Cursors.Default
            StatusLabel3.Text = ViewPrinter.ResolveText(1555215050, 5)
        End Try

    End Sub


    ''' <summary>
    ''' Same rule as the other bounds handlers: bounds are recorded only when the options exist and
    ''' isPrinting is True.
    ''' </summary>
    Private Sub OnWindowMoved(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move

        If Not PrintGlobals.UserOptions Is Nothing Then
            If _formState.isPrinting Then
                With PrintGlobals.UserOptions
                    .Dimensions.Top = ApplicationRolePrinter.GetControlMetric(Me, 941, 996)
                    .Dimensions.Left = ApplicationRolePrinter.GetControlMetric(Me, 711, 655)
                    .Dimensions.Height = DatabaseReportPrinter.GetHeight(Me, 969, 974)
                    .Dimensions.Width = Width
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns a default value when the attribute is absent. Because the empty Catch swallows any
    ''' exception, a failed read also returns that default.
    ''' </summary>
    Private Function ReadXmlAttribute(ByVal element As System.Xml.XmlElement, ByVal attributeName As String) As String

        Dim hasAttribute As Boolean
        Dim value As String = ObjectPrintPreview.DecodeResourceString(676695754, 5)

        Try

            hasAttribute = RolePrinter.HasXmlAttribute(element, attributeName, 233, 170)

            If hasAttribute Then
                value = LicenseValidator.GetXmlAttribute(element, attributeName, 984, 1006)
            End If

        Catch ex As Exception
        End Try

        Return value

    End Function


    Private Function LookupProductIndex(ByVal registeredName As String, ByVal registrationKey As String) As Int32

        ' The result is zero unless ShowMessage sets ProductCode.
        _formState.ProductCode = 0
        ' Reads the user name and serial number from the stored options, not from the parameters.
        ' The serial number goes through ResolveString before ShowMessage, which may set
        ' _formState.ProductCode.
        ShowMessage(PrintGlobals.UserOptions.Connection.UserName, SQLServerPrint.clsMessages.ResolveString(PrintGlobals.UserOptions.Connection.SerialNumber, 843, 889))

        Return _formState.ProductCode

    End Function


    ''' <summary>
    ''' Walks up from a tree node and returns the first node whose tag has the given key.
    ''' </summary>
    Private Function FindTreeNode(ByVal startNode As TreeNode, ByVal key As String) As TreeNode

        ' The start node itself is checked first, then each parent in turn. If no node's tag
        ' matches, the loop ends when node becomes Nothing, and Nothing is returned.
        Dim node As TreeNode = startNode
        Dim settings As PrintGlobals.AnchorSettings

        Do While node IsNot Nothing

            ' Each tag is cast with CType, so a node whose tag is not an AnchorSettings makes the
            ' cast fail.
            settings = CType(PrintPreviewBuilder2.GetNodeTag(node, 485, 459), PrintGlobals.AnchorSettings)

            ' The comparison ignores letter case. With a key of "database", a parent tagged
            ' "Database" is returned.
            If settings.NodeType = key Then Exit Do

            node = PrintPreviewBuilder3.GetParentNode(node, 127, 121)

        Loop

        Return node

    End Function


    ''' <summary>
    ''' Helper function returns Version Info string to display on forms.
    ''' </summary>
    ''' <returns >String</returns>
    Private Function GetVersionString() As String

        ' Fills a format string with the major version (read through TocBuilder), the minor
        ' version and the build number. For assembly version 3.1.240 the values passed are 3, 1
        ' and 240.
        Return String.Format(ObjectPrintPreview.DecodeString(273804351, 1), TocBuilder.GetMajorVersion(ObjectDetailsPrinter.GetAssemblyVersion(RolePrinter.GetAssemblyInfo(My.Application, 409, 482), 91, 50), 173, 158), ObjectDetailsPrinter.GetAssemblyVersion(RolePrinter.GetAssemblyInfo(My.Application, 861, 806), 836, 813).Minor, My.Application.Info.Version.Build)

    End Function

End Class
