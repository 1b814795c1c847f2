' Builds a printable report of one SQL Server instance inside a preview document, using SMO
' objects as the data source. The constructor creates one render area, attaches it to the document
' body and hands it to the base builder. Every section method later appends its grids to that same
' area, so sections appear in the order PrintObjectDetails calls them. Most sections log their
' entry, return early when the shared cancel flag is set, gather SMO properties, options or
' permissions into a SortedList, and emit grid rows that are registered with the base builder.
' Each section catches and logs its own exceptions, so one failing section does not stop the ones
' after it. The class ends with thin shared wrappers over single property reads or writes, and a
' lookup of database permission flags by a pair of keys.
Option Compare Text

Imports System.Runtime.InteropServices
Imports Microsoft.SqlServer.Management.Smo
Imports S1PrintPreviewControl
Imports SQLServerPrint

''' <summary>
''' Friend and NotInheritable: it is usable only inside this assembly and cannot be subclassed. All
''' rendering bookkeeping goes through members inherited from ReportBuilder, such as Initialize,
''' RegisterRenderObject, RenderErrorMessage and AppendLine.
''' </summary>
Friend NotInheritable Class ServerPrintReport
    Inherits ReportBuilder

    ''' <summary>
    ''' The render area every section writes into. It is assigned once in the constructor. Each
    ''' method that builds a grid reads it twice: as the owner passed to CreateRenderGrid, and as
    ''' the parent the finished grid is added to.
    ''' </summary>
    Private m_oRender As RolePrintPreview.RenderHolder

    ''' <summary>
    ''' Must complete before any Print method runs, because it is the only place the render area is
    ''' created. It wraps a new render area around the document and passes it to the base builder
    ''' through Initialize. It then adds the area to the child collection returned for the document
    ''' body, so anything the sections append to the area ends up in the body.
    ''' </summary>
    Friend Sub New(ByVal oDocument As S1PrintDocument, ByVal oForm As System.Windows.Forms.Form, ByVal oIndex As PrintIndexBuilder, ByVal oToc As TocBuilder)
        Dim oArea As New S1RenderArea(oDocument)
        m_oRender.RenderArea = oArea
        Me.Initialize(oDocument, m_oRender.RenderArea, oForm, oIndex, oToc)
        ImageResources.GetDocumentChildren(oDocument.Body, 65, 62).Add(CType(m_oRender.RenderArea, C1.C1Preview.RenderObject))
    End Sub

    Friend Sub PrintObjectDetails(ByVal oServer As Server, ByVal oNode As TreeNode)
        'Prints the server and all its details
        Dim oOptions As PrintGlobals.SortedListHolder
        Dim sNodeText As String
        ' Each method declares its sProc before the Try so that the Catch block can log under that
        ' procedure name even when the very first statement fails.
        Dim sProc As String = LanguageRegistry.DecodeString(757235928, 1)
        Dim oGrid As S1RenderGrid

        Try
            ' Every method here records a logger entry before doing any work. That entry is
            ' written even if the method later fails or returns on cancel.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207201, 3), ObjectPrintPreview.DecodeString(273804308, 2), LanguageRegistry.DecodeString(757235934, 7))

            sNodeText = LanguageRegistry.DecodeString(757235933, 4)
            ' These shared globals are set before the cancel check. Even a cancelled run therefore
            ' leaves CurrentPrinting set, CurrentObject pointing at this server and
            ' CurrentDatabase cleared.
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' The options entry is keyed by the type name of the server object. Its detail flags
            ' decide below whether page setup starts a new page and whether the generic property
            ' list is printed.
            oOptions = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(oServer, 1019, 949))

            PrintGlobals.CurrentDatabase = Nothing
            PrintGlobals.CurrentObject = oServer
            ' When IsOutputCancelled is True, the method returns here. Nothing is rendered and the
            ' closing DoEvents call is skipped.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            oGrid = PrintGlobals.CreateRenderGrid(m_oRender.RenderArea)
            ' Page setup receives only the boolean from the print-on-new-page detail flag, and it
            ' runs before the node heading and any section output.
            Me.ApplyPageSetup(oOptions.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            Me.RenderTreeNode(oNode, oServer, True, sNodeText)
            ' The generic property list is optional. The six server sections below always run
            ' unless an earlier step throws.
            If oOptions.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                Me.RenderProperties(oServer)
            End If

            ' The sections run in a fixed order: information properties, settings, user options,
            ' configuration, permissions and process data. Their grids are appended to the render
            ' area in that same order.
            Me.PrintServerProperties(oServer)
            Me.PrintSettings(oServer)
            Me.PrintServerSettings(oServer)
            Me.PrintConfigurations(oServer)
            ' The permission array is built here and passed in. If this call returned Nothing,
            ' reading Length inside PrintServerPermissions would throw. That section's own handler
            ' would log the error and only the permissions output would be lost.
            Me.PrintServerPermissions(UserPrintReport.EnumServerPermissionList(oServer, 771, 857))
            Me.PrintDataTables(oServer)
            ' One AppendLine runs before DoEvents and another after it; both come after every
            ' section has finished adding to the render area.
            Me.AppendLine(LanguageRegistry.DecodeString(757235930, 3))

            PrintGlobals.DoEvents()
            oServer = Nothing
            oGrid = Nothing
            Me.AppendLine(LanguageRegistry.DecodeString(757235933, 4))

        Catch ex As Exception
            ' Any exception from the setup steps or from a call outside the section methods is
            ' logged here. The method then returns normally to its caller either way.
            PrintGlobals.LogError(ex, sProc)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one row of a grantee's permission grid with five cells: the formatted permission
    ''' label, the grantor, and the grant, with-grant and deny texts derived from oInfo. The three
    ''' state strings are ByRef, so each call overwrites the caller's variables. All three are
    ''' recomputed from oInfo on every call, so nothing carries over from a previous row. sGrantee
    ''' is also ByRef but is never changed here.
    ''' </summary>
    Private Sub AppendPermissionRow(ByVal sPermission As String, _
        ByVal oGrid As S1RenderGrid, _
        ByRef sGrantee As String, _
        ByVal oInfo As ServerPermissionInfo, _
        ByRef sDeny As String, _
        ByRef sGrant As String, _
        ByRef sWithGrant As String _
        )
        'Outputs a single permission row for a grantee
        Dim oCell As C1.C1Preview.RenderObject = Nothing
        Dim sProc As String = LanguageRegistry.DecodeString(757235921, 8)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207205, 7), ObjectPrintPreview.DecodeResourceString(676699458, 3), LanguageRegistry.DecodeString(757235932, 5))

            ' Each of the three texts picks one of two strings, depending on whether the state
            ' equals Deny, GrantWithGrant or Grant respectively. A PermissionState holds a single
            ' value, so at most one of the three tests is true for any row.
            sDeny = TablePrintReport.ConvertToString(ColorEventArgs.SelectIf(oInfo.PermissionState = PermissionState.Deny, EncodedStrings.LookupString(1149210092, 4), LanguageRegistry.DecodeString(757235928, 1), 301, 355), 220, 242)
            sWithGrant = TablePrintReport.ConvertToString(ColorEventArgs.SelectIf(oInfo.PermissionState = PermissionState.GrantWithGrant, EncodedStrings.LookupString(1149210091, 3), LanguageRegistry.DecodeString(757235929, 0), 889, 823), 944, 926)
            sGrant = TablePrintReport.ConvertToString(ColorEventArgs.SelectIf(oInfo.PermissionState = PermissionState.Grant, EncodedStrings.LookupString(1149210089, 1), LanguageRegistry.DecodeString(757235930, 3), 36, 106), 613, 587)

            ' The comparison string is the same one passed as the second choice when sWithGrant
            ' was built. Whenever the with-grant text holds something other than that string, the
            ' grant cell is made to show the with-grant text as well.
            If Not (PrintPreviewBuilder2.CompareStrings(sWithGrant, LanguageRegistry.DecodeString(757235929, 0), True, 800, 795) = 0) Then
                sGrant = sWithGrant
            End If

            'Actually output the data
            oCell = oGrid.AppendCellText(New String() { _
                PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder3.ConcatStrings(PrintPreviewBuilder2.DecodeString(1710165889, 5), sPermission, 380, 267), New Object() {}), _
                PrintPreviewBuilder3.GetGrantor(oInfo, 20, 99), _
                sGrant, _
                sWithGrant, _
                sDeny})

            ' The row is closed only after all five cells are appended. The label cell is
            ' registered under the raw sPermission, not under the formatted label text.
            oGrid.InsertRow()
            Me.RegisterRenderObject(sPermission, oCell)

        Catch ex As Exception
            ' A failure here loses only this row. The exception does not reach
            ' PrintGranteePermissions, so its loop goes on to the next permission check.
            PrintGlobals.LogError(ex, sProc)
        End Try
    End Sub

    ''' <summary>
    ''' Scans the whole permission array for entries whose grantee matches sGrantee. For each match,
    ''' it runs a series of helper checks on the entry's permission set and appends one row for
    ''' every check that passes. One entry can therefore yield several rows, and entries for other
    ''' grantees add none. This is what lets PrintServerPermissions pass the full array for every
    ''' grantee.
    ''' </summary>
    Private Sub PrintGranteePermissions(ByVal oGrid As S1RenderGrid, ByVal sGrantee As String, ByVal oArray() As ServerPermissionInfo)
        'Prints the individual permissions grid of one grantee
        Dim oSet As ServerPermissionSet
        Dim sProc As String = LanguageRegistry.DecodeString(757235935, 6)
        ' These three values are only seeds. AppendPermissionRow assigns all of them through ByRef
        ' before any of them is written into a cell.
        Dim sDeny As String = LanguageRegistry.DecodeString(757235935, 6)
        Dim sWithGrant As String = LanguageRegistry.DecodeString(757235934, 7)
        Dim sGrant As String = LanguageRegistry.DecodeString(757235934, 7)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207206, 4), ObjectPrintPreview.DecodeString(273804488, 4), LanguageRegistry.DecodeString(757235921, 8))

            For Each oInfo As ServerPermissionInfo In oArray
                ' The permission set is read once per entry and reused by every check below,
                ' including for entries that then fail the grantee test.
                oSet = ReportWriter.GetPermissionType(oInfo, 735, 672)
                ' Only entries whose grantee comparison returns 0 against the requested grantee
                ' reach the checks.
                If PrintPreviewBuilder2.CompareStrings(RolePrintPreview.GetGrantee(oInfo, 656, 706), sGrantee, True, 314, 257) = 0 Then
                    If ObjectDetailsPrinter.GetServerPermission(oSet, 917, 988) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeResourceString(676698694, 5), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If RolePrinter.GetServerPermission(oSet, 603, 592) Then
                        Me.AppendPermissionRow(PrintPreviewBuilder2.DecodeString(1710165908, 0), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ControlHelpers.HasServerPermission(oSet, 925, 970) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeString(273804270, 2), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ColorEventArgs.IsServerPermissionGranted(oSet, 930, 910) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeResourceString(676698734, 8), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ColorEventArgs.IsServerPermissionGranted(oSet, 183, 154) Then
                        Me.AppendPermissionRow(PrintPreviewBuilder2.DecodeString(1710166011, 4), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ControlHelpers.HasServerPermission(oSet, 675, 763) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeString(273804273, 0), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ObjectDetailsPrinter.GetServerPermission(oSet, 568, 626) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeResourceString(676698641, 4), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ControlHelpers.HasServerPermission(oSet, 459, 402) Then
                        Me.AppendPermissionRow(PrintPreviewBuilder2.DecodeString(1710165960, 4), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If PrintIndexBuilder.HasServerPermission(oSet, 663, 703) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeString(273803806, 3), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If SchemaPrintReport.CanAlterServerState(oSet, 283, 274) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeResourceString(676698634, 6), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ColorEventArgs.IsServerPermissionGranted(oSet, 502, 472) Then
                        Me.AppendPermissionRow(PrintPreviewBuilder2.DecodeString(1710165976, 4), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ColorEventArgs.IsServerPermissionGranted(oSet, 992, 975) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeString(273803822, 0), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ColorEventArgs.IsServerPermissionGranted(oSet, 789, 805) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeResourceString(676698680, 3), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ControlHelpers.HasServerPermission(oSet, 571, 609) Then
                        Me.AppendPermissionRow(PrintPreviewBuilder2.DecodeString(1710165032, 4), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ColorEventArgs.IsServerPermissionGranted(oSet, 286, 303) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeString(273803838, 5), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ControlHelpers.HasServerPermission(oSet, 933, 1022) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeResourceString(676699093, 1), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If RolePrinter.GetServerPermission(oSet, 711, 715) Then
                        Me.AppendPermissionRow(PrintPreviewBuilder2.DecodeString(1710165050, 5), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If PrintIndexBuilder.HasServerPermission(oSet, 415, 438) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeString(273803848, 3), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If PrintIndexBuilder.HasServerPermission(oSet, 90, 112) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeResourceString(676699077, 5), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If RolePrinter.GetServerPermission(oSet, 832, 845) Then
                        Me.AppendPermissionRow(PrintPreviewBuilder2.DecodeString(1710165010, 8), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ControlHelpers.HasServerPermission(oSet, 1005, 945) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeString(273803869, 1), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If PrintIndexBuilder.HasServerPermission(oSet, 93, 118) Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeResourceString(676699111, 4), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If ControlHelpers.HasServerPermission(oSet, 129, 220) Then
                        Me.AppendPermissionRow(PrintPreviewBuilder2.DecodeString(1710165091, 2), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    ' The last two checks read ViewAnyDefinition and ViewServerState directly from
                    ' the SMO permission set instead of through a helper. They follow the same
                    ' one-row-per-true-flag pattern.
                    If oSet.ViewAnyDefinition Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeString(273803862, 1), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                    If oSet.ViewServerState Then
                        Me.AppendPermissionRow(ObjectPrintPreview.DecodeResourceString(676699030, 6), oGrid, sGrantee, oInfo, sDeny, sGrant, sWithGrant)
                    End If
                End If
            Next

        Catch ex As Exception
            ' An exception while walking the array skips the remaining entries for this grantee.
            ' The caller still closes the partly filled grid and adds it to the render area.
            PrintGlobals.LogError(ex, sProc)
        End Try
    End Sub

    ''' <summary>
    ''' Prints one grid per grantee key. A SortedList keyed by grantee name holds the first
    ''' permission entry stored for each grantee. Each stored entry supplies the heading text, and
    ''' its grantee name drives a PrintGranteePermissions call over the full array. Unlike the other
    ''' sections, this method has no IsOutputCancelled check.
    ''' </summary>
    Friend Sub PrintServerPermissions(ByVal oArray() As ServerPermissionInfo)
        'Prints permissions details
        Dim htSrvPerms As SortedList
        Dim i As Integer
        Dim oInfo As ServerPermissionInfo
        Dim oGrid As S1RenderGrid
        Dim oFont As C1.C1Preview.Style
        Dim oHeading As C1.C1Preview.RenderObject
        Dim sProc As String = LanguageRegistry.DecodeString(757235934, 7)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207204, 6), LanguageRegistry.DecodeString(757238056, 7), LanguageRegistry.DecodeString(757235935, 6))

            htSrvPerms = New SortedList
            ' The heading style is fetched once from the print document behind the render area,
            ' using the ParamLabels font. It is then reused for every grantee heading.
            oFont = PrintPreviewPane.GetFontStyle(ObjectAccessors.GetPrintDocument(m_oRender.RenderArea, 128, 205), S1PrintPreviewControl.enFonts.ParamLabels, 903, 977)

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210103, 3), New Object() {}))

            ' With an empty array, only header text is added and no grantee grid is built.
            If oArray.Length = 0 Then
                Me.AddHeaderText()
            Else
                'Loop through all permissions, create sorted list of grantees
                For Each oPerm As ServerPermissionInfo In oArray
                    ' An entry is added only when the check on its grantee key returns False. Any
                    ' exception from the insert itself is dropped, so the loop moves on to the
                    ' next entry.
                    Try
                        If Not clsMessages.SortedListContains(htSrvPerms, RolePrintPreview.GetGrantee(oPerm, 344, 266), 454, 389) Then
                            ObjectPrintPreview.AddSorted(htSrvPerms, RolePrintPreview.GetGrantee(oPerm, 403, 449), oPerm, 349, 292)
                        End If
                    Catch exDuplicate As Exception
                        'Duplicate grantee found
                    End Try
                Next

                'Loop permission grantees
                For i = 0 To PrintPreviewBuilder.GetSortedCount(htSrvPerms, 765, 729) - 1
                    ' A new grid is made for each grantee and is added to the render area only
                    ' after its rows are filled.
                    oGrid = PrintGlobals.CreateRenderGrid(m_oRender.RenderArea)
                    oInfo = CType(ViewPrinter.GetSortedValue(htSrvPerms, i, 559, 520), ServerPermissionInfo)

                    'Grantee name
                    oHeading = Me.CreateRenderObject( _
                        PrintIndexBuilder.ConcatStrings(RolePrintPreview.GetGrantee(oInfo, 923, 969), ObjectPrintPreview.DecodeString(273804500, 4), TablePrintReport.EnumToString(CType(My.MyComputer.GetGranteeType(oInfo, 388, 412), System.Enum), 885, 883), LanguageRegistry.DecodeString(757236407, 7), 272, 338), _
                        oFont, _
                        ApplicationRolePrinter.ToUnit(ObjectPrintPreview.DecodeString(273804352, 3), 255, 172), _
                        ApplicationRolePrinter.ToUnit(ViewPrinter.ResolveText(1555218329, 5), 334, 285), _
                        ApplicationRolePrinter.ToUnit(ObjectPrintPreview.DecodeResourceString(676699223, 7), 518, 597))
                    Me.RegisterRenderObject(TablePrintReport.EnumToString(CType(My.MyComputer.GetGranteeType(oInfo, 332, 340), System.Enum), 584, 590), oHeading)

                    With oGrid
                        ' Column formats and headings are set before any row is appended, and each
                        ' is built from its own format message.
                        .ColumnFormats(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757236896, 4), New Object() {}))
                        .ColumnHeadings(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218332, 6), New Object() {}))

                        'Sort out the perms
                        Me.PrintGranteePermissions(oGrid, oInfo.Grantee, oArray)
                        .InsertRow()
                    End With

                    'add to section
                    CType(m_oRender.RenderArea, C1.C1Preview.RenderObject).Children.Add(CType(oGrid, C1.C1Preview.RenderObject))
                Next
            End If

        Catch ex As Exception
            PrintGlobals.LogError(ex, sProc)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the server information properties as a two-column name/value grid. The properties are
    ''' first loaded into a SortedList keyed by property name, then read back by index so the rows
    ''' follow key order. A property whose value is Nothing gets a fixed placeholder text instead of
    ''' a converted value.
    ''' </summary>
    Friend Sub PrintServerProperties(ByVal oServer As Server)
        'Prints the server information properties
        Dim i As Integer
        Dim oGrid As S1RenderGrid
        Dim oProperty As [Property]
        Dim htProperties As SortedList
        Dim oCell As C1.C1Preview.RenderObject
        Dim sValue As String
        Dim oOptions As PrintGlobals.SortedListHolder
        Dim sProc As String = LanguageRegistry.DecodeString(757235921, 8)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207210, 8), ObjectPrintPreview.DecodeResourceString(676699019, 5), LanguageRegistry.DecodeString(757235929, 0))

            htProperties = New SortedList
            ' The cancel check comes after the list is created but before any heading or grid is
            ' rendered, so a cancelled run adds nothing for this section.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeString(273803902, 5), New Object() {}))
            oOptions = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(oServer, 1017, 951))

            oGrid = PrintGlobals.CreateRenderGrid(m_oRender.RenderArea)
            With oGrid
                ' Two columns are defined, each by one SetGridColumn call with a heading from a
                ' format message, before any row exists.
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218234, 8), New Object() {}), 102, 93)
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210220, 2), New Object() {}), 77, 113)

                'Sort the properties by name
                For Each oProperty In TablePrintReport.GetProperties(TraceLogger.GetServerInformation(oServer, 109, 17), 111, 24)
                    ObjectPrintPreview.AddSorted(htProperties, ControlHelpers.GetPropertyName(oProperty, 454, 399), oProperty, 178, 203)
                Next

                ' An empty list skips this loop entirely, and the grid is still added with only
                ' its columns set up.
                For i = 0 To PrintPreviewBuilder.GetSortedCount(htProperties, 807, 771) - 1
                    oProperty = CType(ViewPrinter.GetSortedValue(htProperties, i, 995, 964), [Property])
                    ' The value is fetched twice: once for the Nothing test and once more for the
                    ' text conversion.
                    If PrintPreviewPane.GetPropertyValue(oProperty, 91, 44) Is Nothing Then
                        sValue = LanguageRegistry.DecodeString(757235935, 6)
                    Else
                        sValue = LanguageRegistry.ToText(PrintPreviewPane.GetPropertyValue(oProperty, 939, 988), 661, 668)
                    End If

                    ' The cell shows the escaped name from GetPropertyName. The registration key
                    ' is the escaped oProperty.Name, read directly from the property.
                    oCell = PrintPreviewHelper.AppendCellText(oGrid, New String() {PrintGlobals.EscapeHtml(ControlHelpers.GetPropertyName(oProperty, 48, 121)), sValue}, 227, 218)
                    Me.RegisterRenderObject(PrintGlobals.EscapeHtml(oProperty.Name), oCell)
                    .InsertRow()
                Next
            End With

            CType(m_oRender.RenderArea, C1.C1Preview.RenderObject).Children.Add(CType(oGrid, C1.C1Preview.RenderObject))

        Catch ex As Exception
            PrintGlobals.LogError(ex, sProc)
        End Try
    End Sub

    ''' <summary>
    ''' Prints every configuration option as a row with its name and description, followed by a row
    ''' holding a nested grid of that option's details. Options are ordered through a SortedList
    ''' keyed by display name, which is filled before the outer grid is created. DoEvents runs once,
    ''' after the whole grid has been added.
    ''' </summary>
    Friend Sub PrintConfigurations(ByVal oServer As Server)
        'Prints the server configuration options
        Dim i As Integer
        Dim oGrid As S1RenderGrid
        Dim oDetails As S1RenderGrid
        Dim oConfig As ConfigProperty
        Dim htConfigs As SortedList
        Dim oCell As C1.C1Preview.RenderObject
        Dim sValue As String
        Dim oOptions As PrintGlobals.SortedListHolder
        Dim sProc As String = LanguageRegistry.DecodeString(757235931, 2)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207207, 5), ViewPrinter.ResolveText(1555216756, 0), LanguageRegistry.DecodeString(757235928, 1))

            htConfigs = New SortedList
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149207220, 4), New Object() {}))
            oOptions = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(oServer, 726, 664))

            'Sort the options by name
            For Each oConfig In LicenseValidator.GetConfigProperties(oServer.Configuration, 300, 364)
                ObjectPrintPreview.AddSorted(htConfigs, PrintPreviewHelper.GetDisplayName(oConfig, 907, 969), oConfig, 26, 99)
            Next

            oGrid = PrintGlobals.CreateRenderGrid(m_oRender.RenderArea)
            With oGrid
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555216736, 2), New Object() {}), 50, 9)
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149207172, 4), New Object() {}), 147, 175)

                ' Each pass produces two rows in the outer grid. The first holds the name and
                ' description; the second holds a single text cell followed by the nested detail
                ' grid.
                For i = 0 To PrintPreviewBuilder.GetSortedCount(htConfigs, 432, 404) - 1
                    oConfig = CType(ViewPrinter.GetSortedValue(htConfigs, i, 479, 504), ConfigProperty)
                    If PrintPreviewHelper.GetDisplayName(oConfig, 294, 356) Is Nothing Then
                        sValue = LanguageRegistry.DecodeString(757235934, 7)
                    Else
                        sValue = ReportWriter.NormalizeValue(PrintPreviewHelper.GetDisplayName(oConfig, 238, 172), 844, 801)
                    End If

                    ' The display name fills the first cell and also serves as the key under which
                    ' that cell is registered.
                    oCell = PrintPreviewHelper.AppendCellText(oGrid, New String() {PrintPreviewHelper.GetDisplayName(oConfig, 988, 926), TocBuilder.GetConfigDescription(oConfig, 296, 351)}, 969, 1008)
                    Me.RegisterRenderObject(PrintPreviewHelper.GetDisplayName(oConfig, 635, 569), oCell)

                    'Details of the option
                    oDetails = PrintGlobals.CreateRenderGrid(m_oRender.RenderArea)
                    With oDetails
                        LicenseValidator.SetGridColumn(oDetails, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218230, 4), New Object() {}), 206, 245)
                        LicenseValidator.SetGridColumn(oDetails, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210217, 7), New Object() {}), 106, 86)

                        ' The detail grid gets six label/value pairs, each closed by its own row
                        ' insert, so every option shows six detail rows. Each value is converted
                        ' with ToString.
                        PrintPreviewHelper.AppendCellText(oDetails, New String() {ObjectPrintPreview.DecodeResourceString(676699041, 1), DatabaseReportPrinter.GetConfigValue(oConfig, 169, 223).ToString()}, 164, 157)
                        PrintPreviewBuilder2.InsertGridRow(oDetails, 131, 165)
                        PrintPreviewHelper.AppendCellText(oDetails, New String() {EncodedStrings.LookupString(1149207393, 6), PrintPreviewBuilder3.GetConfigValue(oConfig, 904, 991).ToString()}, 909, 948)
                        PrintPreviewBuilder2.InsertGridRow(oDetails, 711, 737)
                        PrintPreviewHelper.AppendCellText(oDetails, New String() {ObjectPrintPreview.DecodeResourceString(676698963, 0), ObjectPrintPreview.GetMinimum(oConfig, 462, 506).ToString()}, 208, 233)
                        PrintPreviewBuilder2.InsertGridRow(oDetails, 913, 951)
                        PrintPreviewHelper.AppendCellText(oDetails, New String() {EncodedStrings.LookupString(1149207401, 2), PrintPreviewBuilder3.GetConfigValue(oConfig, 925, 965).ToString()}, 818, 779)
                        PrintPreviewBuilder2.InsertGridRow(oDetails, 246, 208)
                        PrintPreviewHelper.AppendCellText(oDetails, New String() {ObjectPrintPreview.DecodeResourceString(676698972, 5), PrintPreviewBuilder3.IsAdvancedProperty(oConfig, 997, 997).ToString()}, 383, 326)
                        .InsertRow()
                        ' IsDynamic is read directly from the SMO ConfigProperty rather than
                        ' through a helper.
                        .AppendCellText(New String() {EncodedStrings.LookupString(1149207410, 3), oConfig.IsDynamic.ToString()})
                        .InsertRow()
                        ' The bottom padding is a C1 Unit converted from a decoded string through
                        ' CType, and it applies to the whole detail grid.
                        CType(oDetails, C1.C1Preview.RenderObject).Style.Padding.Bottom = CType(LanguageRegistry.DecodeString(757238031, 6), C1.C1Preview.Unit)
                    End With

                    .InsertRow()
                    oCell = .AppendCellText(New String() {LanguageRegistry.DecodeString(757235934, 7)})
                    .AppendCellObject(CType(oDetails, C1.C1Preview.RenderObject))
                    .InsertRow()
                Next

                ' The outer grid joins the render area only after every option and its nested grid
                ' are in place.
                CType(m_oRender.RenderArea, C1.C1Preview.RenderObject).Children.Add(CType(oGrid, C1.C1Preview.RenderObject))
            End With

            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, sProc)
        End Try
    End Sub

    ''' <summary>
    ''' Same layout, ordering, placeholder and escaping rules as PrintServerProperties. Here the
    ''' properties come from the object returned by SchemaPrintReport.GetServerSettings.
    ''' </summary>
    Friend Sub PrintSettings(ByVal oServer As Server)
        'Prints the server settings properties
        Dim i As Integer
        Dim oGrid As S1RenderGrid
        Dim oProperty As [Property]
        Dim htProperties As SortedList
        Dim oCell As C1.C1Preview.RenderObject
        Dim sValue As String
        Dim oOptions As PrintGlobals.SortedListHolder
        Dim sProc As String = LanguageRegistry.DecodeString(757235929, 0)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207203, 1), ObjectPrintPreview.DecodeString(273803919, 6), LanguageRegistry.DecodeString(757235935, 6))

            htProperties = New SortedList
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710165104, 7), New Object() {}))
            oOptions = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(oServer, 450, 396))

            oGrid = PrintGlobals.CreateRenderGrid(m_oRender.RenderArea)
            With oGrid
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218228, 6), New Object() {}), 586, 625)
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210222, 0), New Object() {}), 4, 56)

                'Sort the properties by name
                For Each oProperty In TablePrintReport.GetProperties(SchemaPrintReport.GetServerSettings(oServer, 412, 434), 693, 706)
                    ObjectPrintPreview.AddSorted(htProperties, ControlHelpers.GetPropertyName(oProperty, 608, 553), oProperty, 737, 664)
                Next

                For i = 0 To PrintPreviewBuilder.GetSortedCount(htProperties, 886, 850) - 1
                    oProperty = CType(ViewPrinter.GetSortedValue(htProperties, i, 942, 905), [Property])
                    If PrintPreviewPane.GetPropertyValue(oProperty, 618, 541) Is Nothing Then
                        sValue = LanguageRegistry.DecodeString(757235933, 4)
                    Else
                        sValue = LanguageRegistry.ToText(PrintPreviewPane.GetPropertyValue(oProperty, 11, 124), 805, 812)
                    End If

                    ' The cell text uses GetPropertyName and the registration key uses
                    ' oProperty.Name. Both are passed through EscapeHtml.
                    oCell = .AppendCellText(New String() {PrintGlobals.EscapeHtml(ControlHelpers.GetPropertyName(oProperty, 414, 471)), sValue})
                    Me.RegisterRenderObject(PrintGlobals.EscapeHtml(oProperty.Name), oCell)
                    .InsertRow()
                Next
            End With

            CType(m_oRender.RenderArea, C1.C1Preview.RenderObject).Children.Add(CType(oGrid, C1.C1Preview.RenderObject))

        Catch ex As Exception
            PrintGlobals.LogError(ex, sProc)
        End Try
    End Sub

    ''' <summary>
    ''' Same as PrintSettings, except that it reads the properties of the object returned by
    ''' TypeResolver.GetServerUserOptions.
    ''' </summary>
    Friend Sub PrintServerSettings(ByVal oServer As Server)
        'Prints the server user options properties
        Dim i As Integer
        Dim oGrid As S1RenderGrid
        Dim oProperty As [Property]
        Dim htProperties As SortedList
        Dim oCell As C1.C1Preview.RenderObject
        Dim sValue As String
        Dim oOptions As PrintGlobals.SortedListHolder
        Dim sProc As String = LanguageRegistry.DecodeString(757235935, 6)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207206, 4), EncodedStrings.LookupString(1149207365, 0), LanguageRegistry.DecodeString(757235921, 8))

            htProperties = New SortedList
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238027, 4), New Object() {}))
            oOptions = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(oServer, 29, 83))

            oGrid = PrintGlobals.CreateRenderGrid(m_oRender.RenderArea)
            With oGrid
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218230, 4), New Object() {}), 893, 838)
                LicenseValidator.SetGridColumn(oGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210214, 8), New Object() {}), 356, 344)

                'Sort the properties by name
                For Each oProperty In TablePrintReport.GetProperties(TypeResolver.GetServerUserOptions(oServer, 23, 16), 305, 326)
                    ObjectPrintPreview.AddSorted(htProperties, ControlHelpers.GetPropertyName(oProperty, 570, 627), oProperty, 861, 804)
                Next

                For i = 0 To PrintPreviewBuilder.GetSortedCount(htProperties, 527, 555) - 1
                    oProperty = CType(ViewPrinter.GetSortedValue(htProperties, i, 165, 130), [Property])
                    If PrintPreviewPane.GetPropertyValue(oProperty, 191, 200) Is Nothing Then
                        sValue = LanguageRegistry.DecodeString(757235933, 4)
                    Else
                        sValue = LanguageRegistry.ToText(PrintPreviewPane.GetPropertyValue(oProperty, 771, 884), 102, 111)
                    End If

                    oCell = .AppendCellText(New String() {PrintGlobals.EscapeHtml(ControlHelpers.GetPropertyName(oProperty, 857, 784)), sValue})
                    Me.RegisterRenderObject(PrintGlobals.EscapeHtml(oProperty.Name), oCell)
                    .InsertRow()
                Next
            End With

            CType(m_oRender.RenderArea, C1.C1Preview.RenderObject).Children.Add(CType(oGrid, C1.C1Preview.RenderObject))

        Catch ex As Exception
            PrintGlobals.LogError(ex, sProc)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the server process table through RolePrintPreview.GetServerProcesses. When the row
    ''' count is zero, it adds header text instead of process output.
    ''' </summary>
    Friend Sub PrintDataTables(ByVal oServer As Server)
        'Prints the server process data
        Dim oTable As DataTable
        Dim oRow As DataRow
        Dim oColumn As DataColumn
        Dim oOptions As PrintGlobals.SortedListHolder
        Dim htList As SortedList
        Dim sProc As String = LanguageRegistry.DecodeString(757235930, 3)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207200, 2), PrintPreviewBuilder2.DecodeString(1710165079, 6), LanguageRegistry.DecodeString(757235935, 6))

            htList = New SortedList
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' The section heading is rendered before the process table is fetched, so it appears
            ' even when the fetch throws.
            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238524, 1), New Object() {}))
            oOptions = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(oServer, 294, 360))

            oTable = RolePrintPreview.GetServerProcesses(oServer, 482, 480)
            If My.MyComputer.GetRowCount(PrintPreviewBuilder.GetRows(oTable, 877, 892), 306, 356) = 0 Then
                Me.AddHeaderText()
            Else
                For Each oRow In PrintPreviewBuilder.GetRows(oTable, 807, 822)
                    For Each oColumn In ObjectAccessors.GetDataColumns(TypeResolver.GetRowTable(oRow, 967, 936), 939, 935)
                    Next
                Next
            End If

        Catch ex As Exception
            PrintGlobals.LogError(ex, sProc)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for DBNull.Value. A plain Nothing gives False, so a caller that must treat
    ''' both as empty has to test for Nothing separately.
    ''' </summary>
    Friend Shared Function IsNullValue(ByVal oValue As Object, ByVal iKey1 As Integer, ByVal iKey2 As Integer) As Boolean
        Return IsDBNull(oValue)
    End Function

    ''' <summary>
    ''' Like the other single-line wrappers below it, this reads neither key argument and only
    ''' forwards one property access.
    ''' </summary>
    Friend Shared Function GetDocumentBody(ByVal oDocument As C1.C1Preview.C1PrintDocument, ByVal iKey1 As Integer, ByVal iKey2 As Integer) As C1.C1Preview.DocumentBody
        Return oDocument.Body
    End Function

    Friend Shared Function GetSchemaName(ByVal oSchema As Schema, ByVal iKey1 As Integer, ByVal iKey2 As Integer) As String
        Return oSchema.Name
    End Function

    ''' <summary>
    ''' Returns the state stored on the SMO PermissionInfo. This is the same kind of value
    ''' AppendPermissionRow compares against Deny, Grant and GrantWithGrant.
    ''' </summary>
    Friend Shared Function GetPermissionState(ByVal oInfo As PermissionInfo, ByVal iKey1 As Integer, ByVal iKey2 As Integer) As PermissionState
        Return oInfo.PermissionState
    End Function

    Friend Shared Sub SetFontBackground(ByVal oItem As S1PrintPreviewControl.clsFontItem, ByVal sBackground As String, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        oItem.Background = sBackground
    End Sub

    ''' <summary>
    ''' Picks one of eleven DatabasePermissionSet flags by the Xor of the two keys, so only the
    ''' combined value matters and argument order does not. For example, iKey1 = 3 and iKey2 = 71
    ''' give 3 Xor 71 = 68 and return AlterAnyAssembly. The pair 0 and 78 gives 78 and returns
    ''' CreateView. Any result outside 68 to 78 returns False whatever the set holds.
    ''' </summary>
    Friend Shared Function GetDatabasePermission(ByVal oSet As DatabasePermissionSet, ByVal iKey1 As Integer, ByVal iKey2 As Integer) As Boolean
        Select Case iKey2 Xor iKey1
            Case 68
                Return oSet.AlterAnyAssembly
            Case 69
                Return oSet.AlterAnyDatabaseDdlTrigger
            Case 70
                Return oSet.AlterAnyFulltextCatalog
            Case 71
                Return oSet.AlterAnyMessageType
            Case 72
                Return oSet.Authenticate
            Case 73
                Return oSet.BackupLog
            Case 74
                Return oSet.ConnectReplication
            Case 75
                Return oSet.CreateContract
            Case 76
                Return oSet.CreateDatabase
            Case 77
                Return oSet.CreateRole
            Case 78
                Return oSet.CreateView
            Case Else
                Return False
        End Select
    End Function

    Friend Shared Sub SetTabStop(ByVal oLink As LinkLabel, ByVal bTabStop As Boolean, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        oLink.TabStop = bTabStop
    End Sub

    Friend Shared Sub SetBackgroundImage(ByVal oControl As Control, ByVal oImage As Image, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        oControl.BackgroundImage = oImage
    End Sub

    ''' <summary>
    ''' Count reflects the collection at the moment of the call; a Nothing collection throws here.
    ''' </summary>
    Friend Shared Function GetCount(ByVal oCollection As System.Collections.Specialized.StringCollection, ByVal iKey1 As Integer, ByVal iKey2 As Integer) As Integer
        Return oCollection.Count
    End Function

    ''' <summary>
    ''' Returns the SMO Configuration object of the server. PrintConfigurations reads
    ''' oServer.Configuration directly instead of calling this.
    ''' </summary>
    Friend Shared Function GetConfiguration(ByVal oServer As Server, ByVal iKey1 As Integer, ByVal iKey2 As Integer) As Microsoft.SqlServer.Management.Smo.Configuration
        Return oServer.Configuration
    End Function

    ''' <summary>
    ''' Row and column counts are passed unchanged to the grid's CellSpan.
    ''' </summary>
    Friend Shared Sub SetCellSpan(ByVal oGrid As S1RenderGrid, ByVal iRows As Integer, ByVal iColumns As Integer, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        oGrid.CellSpan(iRows, iColumns)
    End Sub

    ''' <summary>
    ''' RemoveHandler detaches only a handler equal to the given delegate. Passing a delegate that
    ''' was never attached leaves existing handlers in place and raises no error.
    ''' </summary>
    Friend Shared Sub RemoveCheckStateHandler(ByVal oCheck As CheckBox, ByVal oHandler As EventHandler, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        RemoveHandler oCheck.CheckStateChanged, oHandler
    End Sub

    ''' <summary>
    ''' SetShowHelp changes whether the help provider shows help for this one control only.
    ''' </summary>
    Friend Shared Sub SetControlShowHelp(ByVal oHelp As HelpProvider, ByVal oControl As Control, ByVal bShow As Boolean, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        oHelp.SetShowHelp(oControl, bShow)
    End Sub

    Friend Shared Sub SetItemTag(ByVal oItem As ToolStripItem, ByVal oTag As Object, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        oItem.Tag = oTag
    End Sub

    ''' <summary>
    ''' The SplitContainer setter rejects distances outside the allowed panel range by throwing, and
    ''' nothing here catches that.
    ''' </summary>
    Friend Shared Sub SetSplitterDistance(ByVal oSplit As SplitContainer, ByVal iDistance As Integer, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        oSplit.SplitterDistance = iDistance
    End Sub

    ''' <summary>
    ''' Environment.MachineName is the NetBIOS name of the computer running this process, not the
    ''' name of the SQL Server being printed.
    ''' </summary>
    Friend Shared Function GetMachineName(ByVal iKey1 As Integer, ByVal iKey2 As Integer) As String
        Return Environment.MachineName
    End Function

    ''' <summary>
    ''' Sets only the Enabled flag of the given menu item.
    ''' </summary>
    Friend Shared Sub ReportGlobals(ByVal oItem As ToolStripMenuItem, ByVal bEnabled As Boolean, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        oItem.Enabled = bEnabled
    End Sub

    Friend Shared Sub SetPageHeight(ByVal oSettings As C1.C1Preview.C1PageSettings, ByVal oHeight As C1.C1Preview.Unit, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        oSettings.Height = oHeight
    End Sub

    Friend Shared Function GetNodeCount(ByVal oNodes As TreeNodeCollection, ByVal iKey1 As Integer, ByVal iKey2 As Integer) As Integer
        Return oNodes.Count
    End Function

    ''' <summary>
    ''' Document, index and flag are passed straight through to AddDocument in the same order.
    ''' </summary>
    Friend Shared Sub AddDocumentToMulti(ByVal oMulti As S1MultiDocument, ByVal oDocument As S1PrintDocument, ByVal iIndex As Integer, ByVal bFlag As Boolean, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        oMulti.AddDocument(oDocument, iIndex, bFlag)
    End Sub

    ''' <summary>
    ''' AppDomain.SetData stores the value under sName for the whole application domain, replacing
    ''' any earlier value with that name. GetData reads it back.
    ''' </summary>
    Friend Shared Sub SetDomainData(ByVal oDomain As AppDomain, ByVal sName As String, ByVal oData As Object, ByVal iKey1 As Integer, ByVal iKey2 As Integer)
        oDomain.SetData(sName, oData)
    End Sub

    ''' <summary>
    ''' LayoutKind.Auto lets the runtime arrange the two string fields freely. It also means the
    ''' structure cannot be marshaled to unmanaged code.
    ''' </summary>
    <StructLayout(LayoutKind.Auto)>
    Friend Structure LabelValuePair
        Friend Label As String
        Friend Value As String
    End Structure

End Class
