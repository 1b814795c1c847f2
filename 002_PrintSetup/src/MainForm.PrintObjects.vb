' Builds a combined print preview of the database objects held in the form's tree items. It sets
' the shared printing mode, shows the progress form, and tells the SMO server which properties to
' prefetch for each object type, then walks the items in order. Each Table, View or
' StoredProcedure item opens a fresh print document, and each leaf item is scripted into whichever
' document is current. A finished document is appended to the one returned by GetDocument, and the
' current document is kept in the shared _formState.printDocument field, so the order of the items
' decides where each leaf's output lands.
Imports Microsoft.SqlServer.Management.Smo

Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub PrintObjects(ByVal outputType As PrintGlobals.enOutputType)
        ' procName names this routine in the error log written by the Catch block.
        Dim procName As String = LanguageRegistry.DecodeString(757235932, 5)
        Try
            Dim isFirst As Boolean
            Dim counter As Integer
            Dim info As PrintGlobals.AnchorSettings
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208976, 5), PrintPreviewBuilder2.DecodeString(1710162971, 3), LanguageRegistry.DecodeString(757235934, 7))

            counter = 0
            ' Other code reads this shared flag to learn that the current job prints object
            ' details.
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS

            ObjectDetailsPrintForm.ShowOrRefresh(GetExportOptions(), 277, 328)
            ObjectPrintPreview.SetControlCapture(GetExportOptions().GetProgressPanel(), False, 973, 998)

            ' The progress maximum equals the number of entries in _formState.Items, so seven
            ' entries give a maximum of seven.
            counter = _formState.Items.Count
            GetExportOptions().SetProgressMaximum(counter)

            ' SetDefaultInitFields makes SMO load the listed properties in the same query that
            ' first fills a collection of that type, so reading them later costs no extra server
            ' round trip per object. The setting applies only to objects loaded afterwards, so it
            ' must come before the loop.
            With PrintGlobals.CurrentServer
                .SetDefaultInitFields(GetType([Default]), ObjectPrintPreview.DecodeResourceString(676699786, 5))
                .SetDefaultInitFields(GetType(BackupDevice), ObjectPrintPreview.DecodeResourceString(676699786, 5))
                .SetDefaultInitFields(GetType(Check), ObjectPrintPreview.DecodeResourceString(676699788, 3), ObjectPrintPreview.DecodeString(273801875, 5), ObjectPrintPreview.DecodeResourceString(676695783, 5), PrintPreviewBuilder2.DecodeString(1710163798, 4), ObjectPrintPreview.DecodeString(273801899, 8), EncodedStrings.LookupString(1149208887, 1))
                .SetDefaultInitFields(GetType(Column), EncodedStrings.LookupString(1149213338, 5), ViewPrinter.ResolveText(1555214896, 7), LanguageRegistry.DecodeString(757240102, 8), ObjectPrintPreview.DecodeResourceString(676695751, 8), LanguageRegistry.DecodeString(757236042, 5), LanguageRegistry.DecodeString(757240082, 3), EncodedStrings.LookupString(1149213536, 4), ViewPrinter.ResolveText(1555214907, 3), LanguageRegistry.DecodeString(757240074, 0), PrintPreviewBuilder2.DecodeString(1710163884, 2), ObjectPrintPreview.DecodeResourceString(676699785, 6), ObjectPrintPreview.DecodeString(273801911, 8), ViewPrinter.ResolveText(1555214891, 2), ObjectPrintPreview.DecodeResourceString(676695705, 8), LanguageRegistry.DecodeString(757240569, 7), PrintPreviewBuilder2.DecodeString(1710163899, 3), EncodedStrings.LookupString(1149213553, 4))
                .SetDefaultInitFields(GetType(Credential), ObjectPrintPreview.DecodeResourceString(676699788, 3))
                .SetDefaultInitFields(GetType(Database), ObjectPrintPreview.DecodeResourceString(676699789, 2), LanguageRegistry.DecodeString(757237301, 0))
                .SetDefaultInitFields(GetType(DatabaseRole), ObjectPrintPreview.DecodeResourceString(676699787, 4))
                .SetDefaultInitFields(GetType(DefaultConstraint), EncodedStrings.LookupString(1149208887, 1))
                .SetDefaultInitFields(GetType(ExtendedProperty), ObjectPrintPreview.DecodeResourceString(676699788, 3), EncodedStrings.LookupString(1149213516, 6))
                .SetDefaultInitFields(GetType(ForeignKey), ObjectPrintPreview.DecodeResourceString(676699787, 4), ObjectPrintPreview.DecodeString(273801889, 2), ObjectPrintPreview.DecodeString(273801912, 7))
                .SetDefaultInitFields(GetType(ForeignKeyColumn), ObjectPrintPreview.DecodeResourceString(676699789, 2))
                .SetDefaultInitFields(GetType(FullTextCatalog), ObjectPrintPreview.DecodeResourceString(676699788, 3))
                .SetDefaultInitFields(GetType(Index), ObjectPrintPreview.DecodeResourceString(676699789, 2), LanguageRegistry.DecodeString(757240556, 3), EncodedStrings.LookupString(1149213526, 4), ViewPrinter.ResolveText(1555214871, 5))
                .SetDefaultInitFields(GetType(IndexedColumn), ObjectPrintPreview.DecodeResourceString(676699785, 6))
                .SetDefaultInitFields(GetType(Login), ObjectPrintPreview.DecodeResourceString(676699783, 8))
                .SetDefaultInitFields(GetType(Microsoft.SqlServer.Management.Smo.View), ObjectPrintPreview.DecodeResourceString(676699791, 0), ObjectPrintPreview.DecodeString(273801878, 0), LanguageRegistry.DecodeString(757237301, 0), ViewPrinter.ResolveText(1555214854, 7))
                .SetDefaultInitFields(GetType(PartitionFunction), ObjectPrintPreview.DecodeResourceString(676699787, 4))
                .SetDefaultInitFields(GetType(PartitionScheme), ObjectPrintPreview.DecodeResourceString(676699788, 3))
                .SetDefaultInitFields(GetType(Rule), ObjectPrintPreview.DecodeResourceString(676699785, 6))
                .SetDefaultInitFields(GetType(Schema), ObjectPrintPreview.DecodeResourceString(676699784, 7))
                .SetDefaultInitFields(GetType(ServerRole), ObjectPrintPreview.DecodeResourceString(676699789, 2))
                .SetDefaultInitFields(GetType(SqlAssembly), ObjectPrintPreview.DecodeResourceString(676699783, 8))
                .SetDefaultInitFields(GetType(StoredProcedure), ObjectPrintPreview.DecodeResourceString(676699788, 3), ObjectPrintPreview.DecodeString(273801874, 4), LanguageRegistry.DecodeString(757237299, 6), ViewPrinter.ResolveText(1555214854, 7))
                .SetDefaultInitFields(GetType(SymmetricKey), ObjectPrintPreview.DecodeResourceString(676699791, 0))
                ' True asks SMO to prefetch every property of Table objects rather than a named
                ' list.
                .SetDefaultInitFields(GetType(Table), True)
                .SetDefaultInitFields(GetType(Trigger), ObjectPrintPreview.DecodeResourceString(676699791, 0))
                .SetDefaultInitFields(GetType(User), ObjectPrintPreview.DecodeResourceString(676699790, 1))
                .SetDefaultInitFields(GetType(UserDefinedDataType), ObjectPrintPreview.DecodeResourceString(676699789, 2))
                .SetDefaultInitFields(GetType(UserDefinedFunction), ObjectPrintPreview.DecodeResourceString(676699783, 8), ObjectPrintPreview.DecodeString(273801875, 5), LanguageRegistry.DecodeString(757237297, 4), ViewPrinter.ResolveText(1555214850, 3))
            End With

            ' counter is reset here and becomes the running count passed to ScriptTreeNodes.
            counter = 0
            isFirst = True
            PrintGlobals.ShowFooters = False
            isFirst = False
            For Each node As TreeNode In _formState.Items
                ' If a Tag is not AnchorSettings, this cast throws and control jumps to the Catch
                ' block, which skips the final AddDocument.
                info = CType(node.Tag, PrintGlobals.AnchorSettings)

                ' Or evaluates all three TypeOf tests. A Nothing SmoObject fails every test and
                ' keeps the current document. Each table, view or stored procedure gets its own
                ' document, with page settings, watermark and header overlay applied again.
                If TypeOf info.SmoObject Is Table Or TypeOf info.SmoObject Is Microsoft.SqlServer.Management.Smo.View Or TypeOf info.SmoObject Is StoredProcedure Then
                    ' The outgoing document is appended before it is replaced. For the first such
                    ' item, the field holds whatever it held before the loop began.
                    If _formState.printDocument IsNot Nothing Then
                        GetDocument().AddDocument(_formState.printDocument, False)
                    End If

                    _formState.printDocument = New S1PrintPreviewControl.S1PrintDocument(PrintGlobals.UserOptions.Fonts, False)
                    ApplyPageSettings(_formState.printDocument)
                    ApplyWatermark(_formState.printDocument)
                    BuildHeaderOverlay(_formState.printDocument)
                End If

                ' Only nodes without children are scripted, while parent nodes of the three types
                ' above only open a new document.
                If node.FirstNode Is Nothing Then
                    ' If a leaf comes before any table, view or procedure, a document is created
                    ' here with the same setup steps, so ScriptTreeNodes always has a document to
                    ' write to.
                    If _formState.printDocument Is Nothing Then
                        _formState.printDocument = New S1PrintPreviewControl.S1PrintDocument(PrintGlobals.UserOptions.Fonts, False)
                        ApplyPageSettings(_formState.printDocument)
                        ApplyWatermark(_formState.printDocument)
                        BuildHeaderOverlay(_formState.printDocument)
                    End If

                    Call ScriptTreeNodes(node, counter)
                End If

                ' Cancellation is checked after each item, so the current item finishes before the
                ' loop stops.
                If PrintGlobals.IsOutputCancelled Then
                    Exit For
                End If
            Next

            ' Inside the loop a document is appended only when the next table, view or procedure
            ' replaces it. This call appends the last one, including after a cancel.
            GetDocument().AddDocument(_formState.printDocument, False)
        Catch ex As Exception
            ' Any failure is logged under procName and swallowed. The caller sees no exception,
            ' and documents not yet appended are left out of the preview.
            PrintGlobals.LogError(ex, procName)
        Finally
        End Try
    End Sub

End Class
