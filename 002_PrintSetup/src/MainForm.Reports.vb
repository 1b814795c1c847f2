' Handles the form's report, database-reload, product-key and closing actions. Each handler logs
' its entry, runs its steps inside a Try and sends any exception to PrintGlobals.LogError, so
' failures are logged rather than raised to the caller. The report and closing paths share
' _formState.fontList, a PrintPreviewForm that is created on first use and set to Nothing once it
' is dismissed or the form closes. PrintGlobals.UserOptions and CurrentServer are shared across
' handlers and are cleared only when the form closes.
Imports Microsoft.SqlServer.Management.Smo

Partial Friend NotInheritable Class MainForm
    Inherits Form

    ''' <summary>
    ''' Builds the preview form if none exists, writes the current options to a computed path, then
    ''' shows the form modally and saves or reconfigures the options depending on how the dialog was
    ''' closed.
    ''' </summary>
    Private Sub RunReport()
        Dim procName As String = LanguageRegistry.DecodeString(757235935, 6)
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208981, 0), LanguageRegistry.DecodeString(757240190, 0), LanguageRegistry.DecodeString(757235935, 6))

            ' ReDim with upper bound 1 leaves a fresh two-element array (indices 0 and 1), so page
            ' numbers from an earlier run are discarded.
            ReDim PrintGlobals.PageNumbers(1)

            Try
                Dim StrInfo As String

                ' A splash form stays up while the preview form is constructed and its option tabs
                ' are loaded, and DoEvents between the steps lets it repaint; later runs reuse the
                ' existing form and skip this.
                If _formState.fontList Is Nothing Then
                    Dim splash As New SplashForm()
                    ObjectDetailsPrintForm.ShowOrRefresh(splash, 813, 880)

                    PrintGlobals.DoEvents()

                    _formState.fontList = New PrintPreviewForm()
                    PrintGlobals.DoEvents()
                    _formState.fontList.LoadOptionsTabs()

                    PrintGlobals.DoEvents()
                    PrintPreviewBuilder3.DisposeComponent(splash, 116, 13)
                End If

                StrInfo = LanguageRegistry.DecodeString(757235930, 3)
                StrInfo = DatabaseReportPrinter.CombinePath(ObjectAccessors.GetTempFolder(955, 989), PrintPreviewBuilder3.ConcatStrings(ViewPrinter.GetAssemblyName(RolePrinter.GetAssemblyInfo(My.Application, 838, 829), 971, 976), ViewPrinter.ResolveText(1555217696, 4), 155, 236), 642, 654)

                ' The options are written to StrInfo before the dialog opens, so the cancel branch
                ' can still hand that same path to the tracker.
                PrintGlobals.UserOptions.SaveToFile(StrInfo)

                Select Case ReportPreviewBuilder.ShowDialogResult(_formState.fontList, 141, 236)
                    Case DialogResult.OK
                        ' On OK the options are saved to a fixed path and the form reference is
                        ' released, so the next run builds a new preview form.
                        PrintGlobals.UserOptions.SaveToFile(LanguageRegistry.DecodeString(757235931, 2))

                        _formState.fontList = Nothing
                    Case Else
                        Dim tracker As New WeakObjectTracker()

                        ' Any result other than OK passes the pre-dialog file and the data path to
                        ' WeakObjectTracker, then sets the dirty flag to False before the print
                        ' settings are reconfigured.
                        tracker.Save(StrInfo, PrintGlobals.GetDataPath())
                        tracker = Nothing

                        PrintGlobals.UserOptions._isDirty = False
                        PrintGlobals.UserOptions.ConfigurePrintSettings(LanguageRegistry.DecodeString(757235928, 1))

                        _formState.fontList = Nothing
                End Select
            Catch ex As Exception
                ' The inner handler logs failures from the dialog work, so the outer one only sees
                ' errors from the logging call or the ReDim.
                PrintGlobals.LogError(ex, procName)
            End Try
        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    Private Sub PreviewReport()
        ' Shows a preview with False as the second argument; PreviewReportAndExit is the same call
        ' with True.
        Me.ExecuteOutput(PrintGlobals.enOutputType.PREVIEW, False)
    End Sub

    Private Sub PreviewReportAndExit()
        Dim procName As String = LanguageRegistry.DecodeString(757235928, 1)
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208979, 6), ViewPrinter.ResolveText(1555215084, 8), LanguageRegistry.DecodeString(757235930, 3))

            Me.ExecuteOutput(PrintGlobals.enOutputType.PREVIEW, True)
        Catch ex As Exception
            ' The exception is passed to RecordError and LogError, and then ClearVbError is
            ' called.
            ApplicationRolePrinter.RecordError(ex, 972, 1019)
            PrintGlobals.LogError(ex, procName)
            SQLServerPrint.ColorEventArgs.ClearVbError(607, 568)
        End Try
    End Sub

    Private Sub PrintReport()
        Me.ExecuteOutput(PrintGlobals.enOutputType.Print, False)
    End Sub


    Friend Sub LoadDatabases()
        Dim procName As String = LanguageRegistry.DecodeString(757235932, 5)
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208976, 5), EncodedStrings.LookupString(1149213087, 3), LanguageRegistry.DecodeString(757235929, 0))

            ' Runs only in the connected state; in any other state the call does nothing.
            If PrintGlobals.UserOptions.Printing.State = PrintGlobals.enApplicationStates.STATE_CONNECTED Then
                Dim StrInfo As String
                StrInfo = RolePrinter.GetExecutableOrTempPath(659, 738)
                ' The tree is saved to StrInfo before the reconnect, and that same path is read
                ' back by ImportDataFile only after LoadObjectTree has rebuilt the tree.
                SaveTreeToFile(StrInfo)

                LicenseValidator.RefreshServer(PrintGlobals.CurrentServer, 316, 328)

                ' The connection context is disconnected and then connected again before each
                ' database is refreshed.
                UtilityModule.DisconnectManager(TypeResolver.GetConnectionContext(PrintGlobals.CurrentServer, 190, 184), 223, 190)

                UserPrintReport.ConnectSession(TypeResolver.GetConnectionContext(PrintGlobals.CurrentServer, 835, 837), 822, 842)

                Dim db As Database
                Dim databaseEnumerator As IEnumerator = UtilityModule.EnumerateCollection(ObjectAccessors.GetDatabases(PrintGlobals.CurrentServer, 475, 470), 807, 851)
                Try
                    While databaseEnumerator.MoveNext()
                        db = CType(databaseEnumerator.Current, Database)
                        UserPrintReport.RefreshDatabase(db, 793, 864)
                    End While
                Finally
                    ' The enumerator is disposed in Finally when it implements IDisposable, as For
                    ' Each would do, even if a refresh throws.
                    If TypeOf databaseEnumerator Is IDisposable Then
                        CType(databaseEnumerator, IDisposable).Dispose()
                    End If
                End Try

                LoadObjectTree()

                ImportDataFile(StrInfo)
            End If
        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try

    End Sub

    Private Sub ShowAboutBox2()
        Dim procName As String = LanguageRegistry.DecodeString(757235921, 8)
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208978, 7), PrintPreviewBuilder2.DecodeString(1710163823, 8), LanguageRegistry.DecodeString(757235935, 6))

            Dim keyForm As New ProductKeyForm()
            ' Shows the product key form modally; its dialog result is not used.
            ReportPreviewBuilder.ShowDialogResult(keyForm, 454, 423)
        Catch ex As Exception
            ApplicationRolePrinter.RecordError(ex, 183, 128)
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If PrintGlobals.UserOptions IsNot Nothing Then
            ' The window position, size and splitter distance are stored only when options exist
            ' and isPrinting is set.
            If _formState.isPrinting Then
                With PrintGlobals.UserOptions
                    .Dimensions.Left = ApplicationRolePrinter.GetControlMetric(Me, 306, 379)
                    .Dimensions.Top = ApplicationRolePrinter.GetControlMetric(Me, 912, 984)
                    .Dimensions.Height = DatabaseReportPrinter.GetHeight(Me, 957, 954)
                    .Dimensions.Width = ApplicationRolePrinter.GetControlMetric(Me, 988, 923)
                    .Dimensions.SplitterDistance = TypeResolver.GetSplitterDistance(GetSplitContainer(), 217, 144)
                End With
            End If
        End If

        If _formState.fontList IsNot Nothing Then
            ' Closes an open preview form so it does not outlive the main form.
            RolePrintPreview.CloseForm(_formState.fontList, 322, 358)

            _formState.fontList = Nothing
        End If

        PrintGlobals.UserOptions.SaveToFile(LanguageRegistry.DecodeString(757235931, 2))

        DisconnectFromServer()

        ' The globals are cleared only after the options have been saved.
        PrintGlobals.UserOptions = Nothing
        PrintGlobals.MessageCatalog = Nothing
        PrintGlobals.CurrentServer = Nothing
    End Sub

End Class
