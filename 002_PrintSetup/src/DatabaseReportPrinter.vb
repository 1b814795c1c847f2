' Builds the printed report for one SQL Server database, read through SMO, into a print-preview
' document. The constructor creates one render area, passes it to the base ReportBuilder
' initialization and adds it to the document body. Each section method appends its grid to that
' same area, so sections appear in the order they are called. PrintDatabase drives a run: it
' records the database as the current object in PrintGlobals, stops early when output is
' cancelled, applies page setup and the tree node, then calls the sections in a fixed order, each
' catching and logging its own errors. Option Compare Text makes the property-name and grantee
' comparisons below case-insensitive.
Option Compare Text

Imports Microsoft.SqlServer.Management.Smo
Imports SQLServerPrint

''' <summary>
''' Sealed subclass of ReportBuilder. One instance owns one render area in one document, and nothing
''' resets that area, so each further PrintDatabase call on the same instance appends more grids
''' after the earlier ones.
''' </summary>
Friend NotInheritable Class DatabaseReportPrinter
    Inherits ReportBuilder

#Region "Fields"

    ''' <summary>
    ''' Holds the render area created in the constructor. Section methods create their grids against
    ''' renderHolder.RenderArea and add them to its Children, so the order of section calls in
    ''' PrintDatabase is the order of output in the document.
    ''' </summary>
    Private renderHolder As RolePrintPreview.RenderHolder

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The runtime runs a shared constructor once, before the first instance is created or a shared
    ''' member is used. The resolver registration therefore happens before any report of this type
    ''' is built.
    ''' </summary>
    <System.Security.SecuritySafeCritical>
    Shared Sub New()
        ApplicationRolePrinter.RegisterResourceResolver()
    End Sub

    ''' <summary>
    ''' Constructor for the report
    ''' </summary>
    Friend Sub New(ByVal document As S1PrintPreviewControl.S1PrintDocument, ByVal mainForm As Form, ByVal indexBuilder As PrintIndexBuilder, ByVal contentsBuilder As TocBuilder)

        ' Created for the same document the constructor receives, so it can be added to that
        ' document's body below.
        Dim renderArea As S1PrintPreviewControl.S1RenderArea

        'Create the render area of this report
        renderArea = New S1PrintPreviewControl.S1RenderArea(document)
        ' Stored before Initialize is called, so the base class and every later section method
        ' read the same render area object back from renderHolder.
        renderHolder.RenderArea = renderArea

        'Initialize the base class
        Initialize(document, renderHolder.RenderArea, mainForm, indexBuilder, contentsBuilder)

        'Add the render area to the document body
        ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(document, 618, 549), 219, 164).Add(renderHolder.RenderArea)

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Prints the report on a single database
    ''' </summary>
    Friend Sub PrintDatabase(ByVal db As Database, ByVal parentNode As TreeNode)

        Dim settings As PrintGlobals.SortedListHolder
        Dim nodeText As String
        Dim printProperties As Boolean
        ' Each method keeps its own decoded name here. LogError receives it in the Catch block, so
        ' a logged failure is tied to the method that raised it.
        Dim functionName As String = LanguageRegistry.DecodeString(757235921, 8)
        Dim fontItem As S1PrintPreviewControl.clsFontItem
        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim objectList As ArrayList

        ' This Try covers the cancel check, page setup, the tree node and the argument expressions
        ' of the section calls. Errors thrown inside a section method are caught by that method
        ' and do not reach this Catch.
        Try

            ' The log entry is written before the cancel check, so a cancelled run still records
            ' that this method was entered.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149210150, 2), ObjectPrintPreview.DecodeString(273804306, 4), LanguageRegistry.DecodeString(757235931, 2))

            objectList = New ArrayList
            ' Passed as the last argument to RenderTreeNode, together with the parent tree node
            ' and the database.
            nodeText = LanguageRegistry.DecodeString(757235932, 5)

            'Trigger a new page is about to be started
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' The options entry is looked up by the type name of the database object. In this
            ' method its detail flags decide whether page setup asks for a new page and whether
            ' the user-chosen property section is printed.
            settings = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(db, 783, 833))

            ' CurrentDatabase and CurrentObject are set before the IsOutputCancelled check, so they
            ' point to this database even when nothing is rendered.
            PrintGlobals.CurrentDatabase = db
            PrintGlobals.CurrentObject = db

            ' While PrintGlobals.IsOutputCancelled is True, nothing is rendered. Each section method
            ' repeats the same check except PrintDatabasePermissions.
            If PrintGlobals.IsOutputCancelled Then
                ' Returning here leaves CurrentPrinting, CurrentDatabase and CurrentObject already
                ' set, while no page setup, tree node or section is produced.
                Return
            End If

            grid = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)

            ' Page setup receives only whether the print-on-new-page detail is enabled for
            ' databases. It runs before RenderTreeNode and before any section output.
            ApplyPageSetup(settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))
            ' The database's tree node under parentNode is rendered before any section grid, so
            ' the node precedes the section output of this database.
            RenderTreeNode(parentNode, db, True, nodeText)

            'Check to see if we want to print the chosen properties
            printProperties = settings.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties)
            ' PrintCustomProperties is the only section that depends on a detail flag. Every
            ' section called after it runs whatever the options entry holds, subject only to its
            ' own cancel check.
            If printProperties Then
                PrintCustomProperties(db)
            End If

            ' Sections run in a fixed order: option properties, data and log files, file groups,
            ' storage options, permissions, then general properties. Because each section catches
            ' its own errors, a failure in one still lets the following sections print.
            PrintOptionProperties(db)
            PrintDataAndLogFiles(db)
            PrintFileGroups(db)

            PrintStorageOptions(db)
            ' GetDatabasePermissions is evaluated here, inside this method's Try. If it throws,
            ' control jumps to the Catch below, so PrintGeneralProperties and the closing lines
            ' are skipped and the error is logged under this method's name.
            PrintDatabasePermissions(ObjectPrintPreview.GetDatabasePermissions(db, 906, 946))

            ' General properties come last, after the permission grids.
            PrintGeneralProperties(db)
            ' A line of text follows the last section grid. A second AppendLine follows after
            ' DoEvents below.
            AppendLine(LanguageRegistry.DecodeString(757235929, 0))

            ' PrintFileGroups and PrintDataAndLogFiles also call DoEvents when they
            ' finish without error.
            PrintGlobals.DoEvents()

            db = Nothing
            grid = Nothing
            fontItem = Nothing
            AppendLine(LanguageRegistry.DecodeString(757235928, 1))

        Catch ex As Exception
            ' Exceptions are logged and not rethrown, so a caller cannot tell from this method
            ' whether the database printed completely.
            PrintGlobals.LogError(ex, functionName)
        End Try

    End Sub

    ''' <summary>
    ''' Writes out the general properties of the database
    ''' </summary>
    Private Sub PrintGeneralProperties(ByVal db As Database)

        Dim index As Integer
        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim prop As [Property]
        Dim selectedProperties As SortedList
        Dim propertyName As String
        Dim functionName As String = LanguageRegistry.DecodeString(757235928, 1)
        Dim settings As PrintGlobals.SortedListHolder
        Dim valueText As String

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149210147, 7), EncodedStrings.LookupString(1149210161, 1), LanguageRegistry.DecodeString(757235928, 1))

            ' Created before the cancel check, so it exists even on the early return. It is keyed
            ' by property name.
            selectedProperties = New SortedList

            ' Cancelled output returns before the heading text is rendered, so this section leaves
            ' nothing in the document.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' The heading comes from GetFormMessage for the OUTPUT_LAYOUT form with an empty
            ' argument array and is rendered through RenderErrorMessage before the grid is built.
            RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757236773, 0), New Object() {}))

            settings = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(db, 874, 804))

            ' The grid is built against the shared render area but attached only at the end, after
            ' all rows are filled. An exception before that point leaves the grid out of the
            ' document.
            grid = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)
            With grid

                ' Two columns are defined, matching the two cells of each row appended below: the
                ' property name and its value text.
                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218229, 7), New Object() {}), 773, 830)
                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210218, 4), New Object() {}), 246, 202)

                'Gather the properties to print
                For Each prop In TablePrintReport.GetProperties(db, 858, 813)

                    ' The name is read once per property and matched against the fixed list below.
                    ' Under Option Compare Text that match ignores case.
                    propertyName = ControlHelpers.GetPropertyName(prop, 640, 713)

                    Select Case propertyName
                        ' Only properties whose names appear in this list are kept. Any other
                        ' database property is left out of this section, even one the user chose,
                        ' since user choices are printed by PrintCustomProperties.
                        Case ObjectPrintPreview.DecodeResourceString(676699569, 5),
                             PrintPreviewBuilder2.DecodeString(1710164474, 5),
                             PrintPreviewBuilder2.DecodeString(1710164425, 0),
                             PrintPreviewBuilder2.DecodeString(1710164441, 7),
                             PrintPreviewBuilder2.DecodeString(1710165563, 1),
                             PrintPreviewBuilder2.DecodeString(1710165517, 7),
                             PrintPreviewBuilder2.DecodeString(1710165525, 7),
                             PrintPreviewBuilder2.DecodeString(1710165626, 1),
                             PrintPreviewBuilder2.DecodeString(1710165568, 1),
                             PrintPreviewBuilder2.DecodeString(1710165588, 3),
                             PrintPreviewBuilder2.DecodeString(1710165667, 7),
                             PrintPreviewBuilder2.DecodeString(1710165647, 6)
                            ' AddSorted stores the property under its name. The rows therefore
                            ' follow the sorted key order of the list rather than the order of the
                            ' database's property collection.
                            ObjectPrintPreview.AddSorted(selectedProperties, ControlHelpers.GetPropertyName(prop, 400, 473), prop, 959, 966)
                    End Select

                Next

                'Print them out
                For index = 0 To PrintPreviewBuilder.GetSortedCount(selectedProperties, 980, 1008) - 1

                    ' The index runs from 0 to count minus 1. With no matching properties the body
                    ' never runs, and an empty two-column grid is still attached below.
                    prop = CType(ViewPrinter.GetSortedValue(selectedProperties, index, 742, 705), [Property])

                    ' A Nothing value is replaced by a fixed text, so ToString is only called on a
                    ' value that exists.
                    If PrintPreviewPane.GetPropertyValue(prop, 18, 101) Is Nothing Then
                        valueText = LanguageRegistry.DecodeString(757235933, 4)
                    Else
                        valueText = prop.Value.ToString()
                    End If

                    ' The property name goes through EscapeHtml before it fills the first cell.
                    ' InsertRow follows each AppendCellText, giving one grid row per property.
                    .AppendCellText(New String() {PrintGlobals.EscapeHtml(prop.Name), valueText})
                    .InsertRow()

                Next

            End With

            ' Attaching the grid last places it after the heading text rendered above.
            renderHolder.RenderArea.Children.Add(grid)

        Catch ex As Exception
            PrintGlobals.LogError(ex, functionName)
        End Try

    End Sub

    ''' <summary>
    ''' Writes out the option properties of the database
    ''' </summary>
    Private Sub PrintOptionProperties(ByVal db As Database)

        Dim index As Integer
        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim prop As [Property]
        Dim selectedProperties As SortedList
        Dim propertyName As String
        Dim functionName As String = LanguageRegistry.DecodeString(757235935, 6)
        Dim settings As PrintGlobals.SortedListHolder
        Dim valueText As String

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149210148, 0), PrintPreviewBuilder2.DecodeString(1710165653, 5), LanguageRegistry.DecodeString(757235930, 3))

            ' Created before the cancel check, like the lists in the other sections.
            selectedProperties = New SortedList

            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' Heading text for the option section, rendered before its grid in the same way as the
            ' general section.
            RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699474, 3), New Object() {}))

            settings = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(db, 572, 626))

            ' The grid joins the render area only after every row is filled, so an exception
            ' partway leaves it out.
            grid = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)
            With grid

                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218229, 7), New Object() {}), 105, 82)
                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210221, 3), New Object() {}), 601, 613)

                'Gather the properties to print
                For Each prop In TablePrintReport.GetProperties(db, 514, 629)

                    ' Matched against the list below, case-insensitively under Option Compare
                    ' Text.
                    propertyName = ControlHelpers.GetPropertyName(prop, 838, 783)

                    Select Case propertyName
                        ' Fixed list of option property names. A property outside it is not
                        ' printed here, whatever the user options hold.
                        Case ViewPrinter.ResolveText(1555218299, 5),
                             LanguageRegistry.DecodeString(757236759, 6),
                             LanguageRegistry.DecodeString(757236738, 3),
                             LanguageRegistry.DecodeString(757237233, 0),
                             LanguageRegistry.DecodeString(757237223, 7),
                             LanguageRegistry.DecodeString(757237200, 1),
                             LanguageRegistry.DecodeString(757237183, 5),
                             LanguageRegistry.DecodeString(757237175, 0),
                             LanguageRegistry.DecodeString(757237136, 8),
                             LanguageRegistry.DecodeString(757237127, 4),
                             LanguageRegistry.DecodeString(757237111, 4),
                             LanguageRegistry.DecodeString(757237095, 2),
                             LanguageRegistry.DecodeString(757237072, 2),
                             LanguageRegistry.DecodeString(757237051, 2),
                             LanguageRegistry.DecodeString(757237026, 2),
                             LanguageRegistry.DecodeString(757237014, 4),
                             LanguageRegistry.DecodeString(757237503, 6),
                             LanguageRegistry.DecodeString(757237482, 2),
                             LanguageRegistry.DecodeString(757237464, 3),
                             LanguageRegistry.DecodeString(757237449, 1),
                             LanguageRegistry.DecodeString(757237438, 1),
                             LanguageRegistry.DecodeString(757237412, 6),
                             LanguageRegistry.DecodeString(757237407, 1),
                             LanguageRegistry.DecodeString(757237379, 1),
                             LanguageRegistry.DecodeString(757237362, 4),
                             LanguageRegistry.DecodeString(757237346, 7),
                             LanguageRegistry.DecodeString(757237324, 4),
                             LanguageRegistry.DecodeString(757237297, 4),
                             LanguageRegistry.DecodeString(757237285, 1),
                             LanguageRegistry.DecodeString(757237271, 2),
                             LanguageRegistry.DecodeString(757237757, 6),
                             LanguageRegistry.DecodeString(757237737, 7),
                             LanguageRegistry.DecodeString(757237714, 2),
                             LanguageRegistry.DecodeString(757237697, 4),
                             LanguageRegistry.DecodeString(757237679, 7),
                             LanguageRegistry.DecodeString(757237652, 8),
                             LanguageRegistry.DecodeString(757237638, 1),
                             ViewPrinter.ResolveText(1555218086, 8),
                             ObjectPrintPreview.DecodeResourceString(676699285, 8)
                            ' Unlike the other sections, this adds with SortedList.Add directly.
                            ' SortedList.Add throws ArgumentException for a key already present;
                            ' the Catch below would log it, and the grid would then never be
                            ' attached.
                            selectedProperties.Add(prop.Name, prop)
                    End Select

                Next

                'Print them out
                For index = 0 To selectedProperties.Count - 1

                    ' GetByIndex returns entries in key order. Keys "Beta" and "Alpha" added in
                    ' that order come out as Alpha first, then Beta.
                    prop = CType(selectedProperties.GetByIndex(index), [Property])

                    ' A Nothing value gets a fixed text instead of ToString.
                    If prop.Value Is Nothing Then
                        valueText = LanguageRegistry.DecodeString(757235929, 0)
                    Else
                        valueText = prop.Value.ToString()
                    End If

                    ' One two-cell row per selected property. The name is escaped, and InsertRow
                    ' moves on to the next row.
                    .AppendCellText(New String() {PrintGlobals.EscapeHtml(prop.Name), valueText})
                    .InsertRow()

                Next

            End With

            ' Attached after all rows, following this section's heading.
            renderHolder.RenderArea.Children.Add(grid)

        Catch ex As Exception
            PrintGlobals.LogError(ex, functionName)
        End Try

    End Sub

    ''' <summary>
    ''' Writes out the properties that the user chose for databases
    ''' </summary>
    Private Sub PrintCustomProperties(ByVal db As Database)

        Dim index As Integer
        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim settings As PrintGlobals.SortedListHolder
        Dim prop As [Property]
        Dim selectedProperties As SortedList
        Dim functionName As String = LanguageRegistry.DecodeString(757235928, 1)
        Dim valueText As String

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149210146, 6), LanguageRegistry.DecodeString(757237616, 2), LanguageRegistry.DecodeString(757235932, 5))

            selectedProperties = New SortedList

            ' Checked after the list is created and the entry logged, as in the other sections.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218274, 8), New Object() {}))

            ' Here the options entry supplies the filter: its keys are the property names the user
            ' chose for databases.
            settings = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(db, 43, 101))

            grid = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)
            With grid

                ' Two columns, for the property name and its value.
                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218230, 4), New Object() {}), 27, 32)
                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210221, 3), New Object() {}), 184, 132)

                'Gather the chosen properties
                For Each prop In TablePrintReport.GetProperties(db, 936, 991)
                    ' ContainsKey matches each database property name against the chosen names. A
                    ' chosen name with no matching property produces no row, and an empty
                    ' selection yields an empty grid.
                    If settings.ContainsKey(ControlHelpers.GetPropertyName(prop, 643, 714)) Then
                        ' Stored by name, so rows come out in sorted key order.
                        ObjectPrintPreview.AddSorted(selectedProperties, ControlHelpers.GetPropertyName(prop, 615, 558), prop, 948, 973)
                    End If
                Next

                'Print them out
                For index = 0 To PrintPreviewBuilder.GetSortedCount(selectedProperties, 912, 948) - 1

                    ' Entries are read back by index in key order.
                    prop = CType(ViewPrinter.GetSortedValue(selectedProperties, index, 424, 399), [Property])

                    ' A fixed text is assigned when the value lookup returns Nothing. Otherwise
                    ' ToText converts the value.
                    If PrintPreviewPane.GetPropertyValue(prop, 584, 575) Is Nothing Then
                        valueText = LanguageRegistry.DecodeString(757235931, 2)
                    Else
                        valueText = LanguageRegistry.ToText(PrintPreviewPane.GetPropertyValue(prop, 860, 811), 658, 667)
                    End If

                    ' The cell text is chosen by a separate value lookup. A Nothing value puts a
                    ' fixed text in the value cell through PrintPreviewHelper.AppendCellText;
                    ' otherwise the value's ToString is written. In both branches the name cell is
                    ' escaped and one InsertRow follows.
                    If PrintPreviewPane.GetPropertyValue(prop, 139, 252) Is Nothing Then
                        PrintPreviewHelper.AppendCellText(grid, New String() {PrintGlobals.EscapeHtml(ControlHelpers.GetPropertyName(prop, 81, 24)), ViewPrinter.ResolveText(1555218182, 3)}, 507, 450)
                    Else
                        .AppendCellText(New String() {PrintGlobals.EscapeHtml(ControlHelpers.GetPropertyName(prop, 557, 612)), prop.Value.ToString()})
                    End If

                    .InsertRow()

                Next

            End With

            ' Attached after every row, so the grid follows the section heading.
            renderHolder.RenderArea.Children.Add(grid)

        Catch ex As Exception
            PrintGlobals.LogError(ex, functionName)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one permission row for a grantee to the grid
    ''' </summary>
    Private Sub AddPermissionRow(ByVal permissionName As String, ByVal grid As S1PrintPreviewControl.S1RenderGrid, ByRef grantee As String, ByVal permission As DatabasePermissionInfo, ByRef denyText As String, ByRef grantText As String, ByRef withGrantText As String)

        ' The three texts are ByRef, so the values computed here are also left in the caller's
        ' variables, where the next call overwrites them.
        Dim hasGrantOption As Boolean
        Dim functionName As String = LanguageRegistry.DecodeString(757235933, 4)

        Try

            ' Logged on every call, so one entry with several permission flags set writes several
            ' log records.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149210147, 7), ObjectPrintPreview.DecodeResourceString(676699456, 1), LanguageRegistry.DecodeString(757235921, 8))

            ' Each text is chosen by comparing the entry's permission state with one
            ' PermissionState value: Deny for the deny text, GrantWithGrant for the with-grant
            ' text, Grant for the grant text. An entry has a single state, so at most one
            ' comparison is true. For a GrantWithGrant entry only the with-grant comparison holds.
            denyText = TablePrintReport.ConvertToString(ColorEventArgs.SelectIf(ServerPrintReport.GetPermissionState(permission, 106, 4) = PermissionState.Deny, EncodedStrings.LookupString(1149210093, 5), LanguageRegistry.DecodeString(757235928, 1), 661, 731), 305, 287)
            withGrantText = TablePrintReport.ConvertToString(ColorEventArgs.SelectIf(ServerPrintReport.GetPermissionState(permission, 395, 485) = PermissionState.GrantWithGrant, EncodedStrings.LookupString(1149210080, 8), LanguageRegistry.DecodeString(757235932, 5), 729, 663), 6, 40)
            grantText = TablePrintReport.ConvertToString(ColorEventArgs.SelectIf(ServerPrintReport.GetPermissionState(permission, 943, 961) = PermissionState.Grant, EncodedStrings.LookupString(1149210090, 2), LanguageRegistry.DecodeString(757235932, 5), 521, 583), 286, 304)

            'A grant with grant option is also a grant
            hasGrantOption = withGrantText <> LanguageRegistry.DecodeString(757235921, 8)
            ' Under Option Compare Text the inequality above ignores case. When it holds,
            ' grantText takes withGrantText, so the grant cell repeats the with-grant text.
            If hasGrantOption Then
                grantText = withGrantText
            End If

            ' Five cells are appended: the form message for the concatenated label and
            ' permissionName, the grantor, then the grant, with-grant and deny texts. No row is
            ' inserted here; PrintDatabasePermissions inserts one after each grantee.
            grid.AppendCellText(New String() {PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder3.ConcatStrings(LanguageRegistry.DecodeString(757237594, 6), permissionName, 236, 155), New Object() {}), PrintPreviewBuilder3.GetGrantor(permission, 889, 782), grantText, withGrantText, denyText})

        Catch ex As Exception
            PrintGlobals.LogError(ex, functionName)
        End Try

    End Sub

    ''' <summary>
    ''' Writes out the database permissions of one grantee
    ''' </summary>
    Private Sub PrintGranteePermissions(ByVal grid As S1PrintPreviewControl.S1RenderGrid, ByVal grantee As String, ByVal permissions As DatabasePermissionInfo())

        Dim permissionSet As DatabasePermissionSet
        Dim permission As DatabasePermissionInfo
        Dim denyText As String
        Dim withGrantText As String
        Dim functionName As String
        Dim grantText As String

        ' These starting values never reach a cell, because AddPermissionRow assigns all three
        ' texts before reading them.
        functionName = LanguageRegistry.DecodeString(757235929, 0)
        denyText = LanguageRegistry.DecodeString(757235934, 7)
        withGrantText = LanguageRegistry.DecodeString(757235932, 5)
        grantText = LanguageRegistry.DecodeString(757235934, 7)

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149210146, 6), ObjectPrintPreview.DecodeString(273804484, 8), LanguageRegistry.DecodeString(757235934, 7))

            ' The whole array is scanned once for each grantee. With 3 grantees and 40 entries,
            ' that is 120 grantee comparisons.
            For Each permission In permissions

                ' The permission set is read for every entry, including entries that belong to
                ' another grantee and are skipped below.
                permissionSet = PrintPreviewHelper.GetPermissionType(permission, 405, 417)

                ' Under Option Compare Text this comparison ignores case, so grantee names that
                ' differ only in case are treated as the same grantee.
                If RolePrintPreview.GetGrantee(permission, 748, 702) = grantee Then

                    ' Each flag that is true adds its own row, in the order of these checks. One
                    ' entry with three flags set yields three rows that share the same state
                    ' texts.
                    If ObjectPrintPreview.HasDatabasePermission(permissionSet, 381, 359) Then
                        AddPermissionRow(PrintPreviewBuilder2.DecodeString(1710164263, 3), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 261, 365) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555218270, 2), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ServerPrintReport.GetDatabasePermission(permissionSet, 196, 128) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237582, 2), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 860, 821) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210131, 7), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ObjectPrintPreview.HasDatabasePermission(permissionSet, 41, 50) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216564, 2), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 406, 508) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237554, 3), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ServerPrintReport.GetDatabasePermission(permissionSet, 813, 872) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210340, 8), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If PrintPreviewBuilder.GetDatabasePermission(permissionSet, 93, 7) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216559, 3), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrinter.GetDatabasePermission(permissionSet, 719, 728) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237537, 3), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ServerPrintReport.GetDatabasePermission(permissionSet, 294, 352) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210315, 4), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ServerPrintReport.GetDatabasePermission(permissionSet, 700, 763) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216522, 2), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If PrintPreviewBuilder.GetDatabasePermission(permissionSet, 862, 773) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237534, 8), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If UserPrintReport.GetPermissionFlag(permissionSet, 749, 710) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210278, 3), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrinter.GetDatabasePermission(permissionSet, 766, 742) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216615, 1), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrinter.GetDatabasePermission(permissionSet, 467, 458) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757238007, 0), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If PrintPreviewBuilder.GetDatabasePermission(permissionSet, 306, 366) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210291, 5), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 89, 50) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216597, 3), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If PrintPreviewBuilder.GetDatabasePermission(permissionSet, 400, 461) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237987, 5), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ServerPrintReport.GetDatabasePermission(permissionSet, 95, 23) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210252, 8), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If UserPrintReport.GetPermissionFlag(permissionSet, 11, 39) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216586, 5), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ServerPrintReport.GetDatabasePermission(permissionSet, 958, 1015) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237973, 2), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If PrintPreviewBuilder.GetDatabasePermission(permissionSet, 546, 636) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210269, 8), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 117, 25) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149208697, 3), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ServerPrintReport.GetDatabasePermission(permissionSet, 327, 269) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237963, 8), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If UserPrintReport.GetPermissionFlag(permissionSet, 120, 85) Then
                        AddPermissionRow(ObjectPrintPreview.DecodeString(273804503, 2), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrinter.GetDatabasePermission(permissionSet, 401, 395) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216438, 8), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 870, 779) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237941, 3), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 126, 16) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210264, 0), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If UserPrintReport.GetPermissionFlag(permissionSet, 283, 309) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216416, 8), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ServerPrintReport.GetDatabasePermission(permissionSet, 274, 345) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237919, 6), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ServerPrintReport.GetDatabasePermission(permissionSet, 1003, 935) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210485, 7), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If PrintPreviewBuilder.GetDatabasePermission(permissionSet, 762, 677) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216389, 1), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If PrintPreviewBuilder.GetDatabasePermission(permissionSet, 417, 449) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237900, 4), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ObjectPrintPreview.HasDatabasePermission(permissionSet, 572, 544) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210436, 5), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If UserPrintReport.GetPermissionFlag(permissionSet, 811, 772) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216484, 7), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 627, 540) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237881, 1), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 734, 686) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210459, 2), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ObjectPrintPreview.HasDatabasePermission(permissionSet, 325, 344) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216466, 0), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrinter.GetDatabasePermission(permissionSet, 835, 856) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237867, 7), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ServerPrintReport.GetDatabasePermission(permissionSet, 227, 174) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210419, 4), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ObjectPrintPreview.HasDatabasePermission(permissionSet, 348, 322) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216454, 6), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If UserPrintReport.GetPermissionFlag(permissionSet, 460, 508) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237836, 7), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 956, 973) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210431, 5), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If UserPrintReport.GetPermissionFlag(permissionSet, 128, 177) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216823, 1), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ObjectPrintPreview.HasDatabasePermission(permissionSet, 139, 148) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237838, 8), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 520, 634) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210381, 6), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If UserPrintReport.GetPermissionFlag(permissionSet, 89, 107) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216803, 5), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If PrintPreviewBuilder.GetDatabasePermission(permissionSet, 703, 734) Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237801, 4), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If ServerPrintReport.GetDatabasePermission(permissionSet, 598, 536) Then
                        AddPermissionRow(EncodedStrings.LookupString(1149210395, 0), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If PrintPreviewBuilder.GetDatabasePermission(permissionSet, 587, 553) Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216790, 2), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 171, 216) Then
                        AddPermissionRow(ObjectPrintPreview.DecodeResourceString(676699156, 1), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If RolePrintPreview.HasDatabasePermission(permissionSet, 587, 575) Then
                        AddPermissionRow(PrintPreviewBuilder2.DecodeString(1710164286, 2), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If PrintPreviewBuilder.GetDatabasePermission(permissionSet, 959, 988) Then
                        AddPermissionRow(ObjectPrintPreview.DecodeString(273804521, 6), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    ' These final checks read the DatabasePermissionSet's own properties directly.
                    ' They add rows in the same way and come last for each entry.
                    If permissionSet.References Then
                        AddPermissionRow(ObjectPrintPreview.DecodeResourceString(676699161, 3), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If permissionSet.Select Then
                        AddPermissionRow(PrintPreviewBuilder2.DecodeString(1710164239, 5), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If permissionSet.Showplan Then
                        AddPermissionRow(ViewPrinter.ResolveText(1555216780, 4), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If permissionSet.SubscribeQueryNotifications Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237776, 8), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If permissionSet.TakeOwnership Then
                        AddPermissionRow(ObjectPrintPreview.DecodeString(273804538, 2), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If permissionSet.Update Then
                        AddPermissionRow(ObjectPrintPreview.DecodeResourceString(676699147, 4), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If permissionSet.ViewDatabaseState Then
                        AddPermissionRow(LanguageRegistry.DecodeString(757237764, 2), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If
                    If permissionSet.ViewDefinition Then
                        AddPermissionRow(PrintPreviewBuilder2.DecodeString(1710164225, 0), grid, grantee, permission, denyText, grantText, withGrantText)
                    End If

                End If

            Next

        Catch ex As Exception
            PrintGlobals.LogError(ex, functionName)
        End Try

    End Sub

    ''' <summary>
    ''' Writes out the database permissions grouped by grantee
    ''' </summary>
    Private Sub PrintDatabasePermissions(ByVal permissions As DatabasePermissionInfo())

        ' Groups entries by grantee and prints one block per grantee in the list's key order.
        ' An empty array prints the header text and no grid. Unlike the other sections, this
        ' method has no IsOutputCancelled check.
        Dim granteeList As SortedList
        Dim index As Integer
        Dim granteePermission As DatabasePermissionInfo
        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim permission As DatabasePermissionInfo
        Dim functionName As String = LanguageRegistry.DecodeString(757235921, 8)

        Try

            ' Logged before the heading, so even a failing run leaves an entry.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149210144, 4), ObjectPrintPreview.DecodeString(273804490, 6), LanguageRegistry.DecodeString(757235932, 5))

            granteeList = New SortedList

            ' The heading is rendered before the length test, so it appears whether or not there
            ' are permissions. If permissions is Nothing, reading Length throws, the Catch logs
            ' it, and only the heading remains.
            RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210100, 0), New Object() {}))

            If permissions.Length = 0 Then

                ' With no entries, AddHeaderText is called and no grid is created or attached.
                AddHeaderText()

            Else

                ' One grid is shared by all grantees. Their blocks follow each other in it rather
                ' than forming separate grids.
                grid = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)

                'Collect one entry per grantee
                For Each permission In permissions
                    ' The inner Try ignores an error on a single entry, so collection goes on with
                    ' the next entry.
                    Try
                        ' Only the first entry seen for each grantee is stored. For entries with
                        ' grantees A, B, A, the list holds A and B, keeping the first A entry.
                        If Not clsMessages.SortedListContains(granteeList, RolePrintPreview.GetGrantee(permission, 472, 394), 180, 247) Then
                            ObjectPrintPreview.AddSorted(granteeList, RolePrintPreview.GetGrantee(permission, 854, 772), permission, 634, 515)
                        End If
                    Catch addError As Exception
                    End Try
                Next

                'Print the permissions of each grantee
                For index = 0 To PrintPreviewBuilder.GetSortedCount(granteeList, 463, 491) - 1

                    ' Only this entry's grantee is used. PrintGranteePermissions rescans the full
                    ' array to find every entry for that grantee.
                    granteePermission = CType(ViewPrinter.GetSortedValue(granteeList, index, 493, 458), DatabasePermissionInfo)

                    ' The two column headers are set again for every grantee, on the same grid.
                    LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757236903, 3), New Object() {}), 269, 310)
                    LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218332, 6), New Object() {}), 407, 427)
                    PrintGranteePermissions(grid, RolePrintPreview.GetGrantee(granteePermission, 612, 566), permissions)
                    ' One row is inserted after each grantee's cells are appended.
                    PrintPreviewBuilder2.InsertGridRow(grid, 2, 36)

                Next

                ' Attached once, after every grantee has been written.
                renderHolder.RenderArea.Children.Add(grid)

            End If

        Catch ex As Exception
            PrintGlobals.LogError(ex, functionName)
        End Try

    End Sub

    ''' <summary>
    ''' Writes out the storage options of the database
    ''' </summary>
    Friend Sub PrintStorageOptions(ByVal db As Database)

        ' Reads properties from the database's options object, not from the database itself,
        ' filtered by the fixed list below. This method is Friend, so it can be called apart
        ' from PrintDatabase, and it does its own IsOutputCancelled check.
        Dim index As Integer
        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim prop As [Property]
        Dim selectedProperties As SortedList
        Dim propertyName As String
        Dim functionName As String = LanguageRegistry.DecodeString(757235930, 3)
        Dim settings As PrintGlobals.SortedListHolder
        Dim valueText As String

        Try

            ' Logged on entry, before the cancel check.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149210156, 8), EncodedStrings.LookupString(1149210605, 3), LanguageRegistry.DecodeString(757235930, 3))

            selectedProperties = New SortedList

            ' Callers other than PrintDatabase rely on this check as well, because it is the only
            ' guard in this method.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238252, 6), New Object() {}))

            ' The options entry for the database's type name.
            settings = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(db, 1014, 952))

            grid = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)
            With grid

                ' Two columns: the option name and its value.
                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218225, 3), New Object() {}), 418, 409)
                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210214, 8), New Object() {}), 277, 297)

                'Gather the database option properties
                For Each prop In ReportPreviewBuilder.GetProperties(PrintPreviewBuilder3.GetDatabaseOptions(db, 864, 892), 949, 1019)

                    ' Names come from the object returned by GetDatabaseOptions, so they are
                    ' matched against that object's property collection, not the database's.
                    propertyName = ControlHelpers.GetPropertyName(prop, 257, 328)

                    Select Case propertyName
                        ' Fixed list of storage option names. Only these options are printed, in
                        ' sorted name order.
                        Case LanguageRegistry.DecodeString(757238240, 4),
                             EncodedStrings.LookupString(1149210565, 3),
                             EncodedStrings.LookupString(1149210577, 2),
                             EncodedStrings.LookupString(1149210534, 8),
                             EncodedStrings.LookupString(1149210557, 5),
                             EncodedStrings.LookupString(1149210524, 3),
                             EncodedStrings.LookupString(1149206628, 7),
                             EncodedStrings.LookupString(1149206652, 0),
                             EncodedStrings.LookupString(1149206616, 6),
                             EncodedStrings.LookupString(1149206565, 4),
                             EncodedStrings.LookupString(1149206591, 5),
                             EncodedStrings.LookupString(1149206557, 3),
                             EncodedStrings.LookupString(1149206769, 1),
                             EncodedStrings.LookupString(1149206738, 0),
                             EncodedStrings.LookupString(1149206702, 3),
                             EncodedStrings.LookupString(1149206659, 2),
                             EncodedStrings.LookupString(1149206893, 8),
                             EncodedStrings.LookupString(1149206851, 4),
                             EncodedStrings.LookupString(1149206873, 5),
                             EncodedStrings.LookupString(1149206827, 4),
                             EncodedStrings.LookupString(1149206786, 6),
                             EncodedStrings.LookupString(1149206795, 2),
                             EncodedStrings.LookupString(1149206814, 7),
                             EncodedStrings.LookupString(1149207034, 4)
                            ' Stored by name; the rows follow sorted key order.
                            ObjectPrintPreview.AddSorted(selectedProperties, ControlHelpers.GetPropertyName(prop, 698, 755), prop, 809, 848)
                    End Select

                Next

                'Print them out
                For index = 0 To PrintPreviewBuilder.GetSortedCount(selectedProperties, 731, 767) - 1

                    ' Entries are read back by index, from 0 to count minus 1.
                    prop = CType(ViewPrinter.GetSortedValue(selectedProperties, index, 632, 607), [Property])

                    If PrintPreviewPane.GetPropertyValue(prop, 749, 666) Is Nothing Then
                        valueText = LanguageRegistry.DecodeString(757235921, 8)
                    Else
                        valueText = prop.Value.ToString()
                    End If

                    ' A Nothing value writes a fixed text in the value cell, so ToString is only
                    ' called on an existing value. Otherwise the value's ToString fills the cell.
                    If prop.Value Is Nothing Then
                        .AppendCellText(New String() {PrintGlobals.EscapeHtml(prop.Name), ViewPrinter.ResolveText(1555218183, 2)})
                    Else
                        .AppendCellText(New String() {PrintGlobals.EscapeHtml(prop.Name), prop.Value.ToString()})
                    End If

                    .InsertRow()

                Next

                ' The grid is attached inside the With block, still after every row has been
                ' inserted.
                renderHolder.RenderArea.Children.Add(grid)

            End With

        Catch ex As Exception
            PrintGlobals.LogError(ex, functionName)
        End Try

    End Sub

    ''' <summary>
    ''' Writes out the file groups of the database
    ''' </summary>
    Private Sub PrintFileGroups(ByVal db As Database)

        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim dbGroup As FileGroup
        Dim functionName As String = LanguageRegistry.DecodeString(757235934, 7)
        Dim settings As PrintGlobals.SortedListHolder
        Dim selectedProperties As SortedList

        Try

            ' Logged on entry, before the cancel check.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149210149, 1), PrintPreviewBuilder2.DecodeString(1710165753, 0), LanguageRegistry.DecodeString(757235934, 7))

            selectedProperties = New SortedList

            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' Heading text for the file group section.
            RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238225, 7), New Object() {}))

            settings = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(db, 517, 587))

            grid = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)

            ' Headers for this section's grid.
            LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeString(273804138, 5), New Object() {}), 9, 50)
            LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710165709, 3), New Object() {}), 699, 647)

            ' One row per file group, in the collection's order. A database with no file groups
            ' gets a grid with headers only.
            For Each dbGroup In LicenseValidator.GetFileGroups(db, 436, 405)

                ' Four cells: the group name, the number of files in the group, its read-only flag
                ' and the IsDefaultFileGroup result. Boolean ToString gives "True" or "False", so
                ' a read-only group that is not the default shows True, then False.
                PrintPreviewHelper.AppendCellText(grid, New String() {UtilityModule.GetObjectName(dbGroup, 808, 848), ObjectAccessors.GetCollectionCount(ObjectDetailsPrintForm.GetFiles(dbGroup, 790, 892), 716, 689).ToString(), TocBuilder.GetFileGroupReadOnly(dbGroup, 362, 319).ToString(), My.MyComputer.IsDefaultFileGroup(dbGroup, 245, 189).ToString()}, 695, 654)
                ' Inserts the row after the group's four cells.
                PrintPreviewBuilder2.InsertGridRow(grid, 184, 158)

            Next

            ' Attached after all group rows and before DoEvents.
            renderHolder.RenderArea.Children.Add(grid)

            ' DoEvents runs only when the section completes. An early return or an
            ' exception skips it.
            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, functionName)
        End Try

    End Sub

    ''' <summary>
    ''' Writes out the data files and log files of the database
    ''' </summary>
    Friend Sub PrintDataAndLogFiles(ByVal db As Database)

        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim dbFile As DataFile
        Dim dbGroup As FileGroup
        Dim dbLog As LogFile
        Dim functionName As String = LanguageRegistry.DecodeString(757235933, 4)
        Dim settings As PrintGlobals.SortedListHolder
        Dim selectedProperties As SortedList

        Try

            ' Logged on entry, before the cancel check.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149210149, 1), LanguageRegistry.DecodeString(757238212, 1), LanguageRegistry.DecodeString(757235932, 5))

            selectedProperties = New SortedList

            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' Heading text for the file section.
            RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699507, 2), New Object() {}))

            settings = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(db, 542, 592))

            grid = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)
            With grid

                ' Headers for the file grid.
                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149206984, 8), New Object() {}), 696, 643)
                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238203, 8), New Object() {}), 219, 231)

                'Data files per file group
                For Each dbGroup In LicenseValidator.GetFileGroups(db, 80, 113)
                    ' Data files are listed group by group, so every file of the first group comes
                    ' before those of the second. Log files follow after all data files.
                    For Each dbFile In ObjectDetailsPrintForm.GetFiles(dbGroup, 129, 235)

                        ' Five cells: the file name, a fixed text, the owning group's name, the
                        ' size, and a growth text. The growth text comes from ReplaceText applied
                        ' to the growth number as a string, with a decoded text and the growth
                        ' type's name as the other arguments.
                        PrintPreviewHelper.AppendCellText(grid, New String() {UtilityModule.GetObjectName(dbFile, 262, 382), LanguageRegistry.DecodeString(757238169, 1), UtilityModule.GetObjectName(dbGroup, 876, 788), ObjectDetailsPrinter.GetFileSize(dbFile, 862, 796).ToString(), TablePrintReport.ReplaceText(ApplicationRolePrinter.DoubleToString(ObjectDetailsPrintForm.GetGrowth(dbFile, 407, 452), 901, 950), PrintPreviewBuilder2.DecodeString(1710164871, 7), TablePrintReport.EnumToString(UserPrintReport.GetGrowthType(dbFile, 900, 931), 918, 912), 17, 19)}, 447, 390)
                        ' One row per data file.
                        PrintPreviewBuilder2.InsertGridRow(grid, 409, 447)

                    Next
                Next

                'Log files
                For Each dbLog In ControlHelpers.GetLogFiles(db, 338, 368)

                    ' Log rows use the same five-cell layout. Log files are read from the database
                    ' rather than from a file group, so a fixed text fills the group column. The
                    ' last cell joins the value from GetLogFileSize, a decoded separator and the
                    ' GrowthType name.
                    .AppendCellText(New String() {UtilityModule.GetObjectName(dbLog, 639, 519), ViewPrinter.ResolveText(1555216890, 7), LanguageRegistry.DecodeString(757235928, 1), ImageResources.GetLogFileSize(dbLog, 189, 145).ToString(), CStr(ImageResources.GetLogFileSize(dbLog, 71, 106)) & PrintPreviewBuilder2.DecodeString(1710164864, 0) & dbLog.GrowthType.ToString()})
                    .InsertRow()

                Next

            End With

            ' Attached after all data and log rows.
            renderHolder.RenderArea.Children.Add(grid)

            ' DoEvents runs only when the section completes. An early return or an
            ' exception skips it.
            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, functionName)
        End Try

    End Sub

#End Region

#Region "Helpers"

    ''' <summary>
    ''' The two integer parameters of this and every following helper are not read in the body. Each
    ''' helper forwards to a single member.
    ''' </summary>
    <System.Security.SecuritySafeCritical>
    Friend Shared Sub CheckSyncLock(ByVal lockObject As Object, ByVal key1 As Integer, ByVal key2 As Integer)
        ' This is the Visual Basic runtime check used by SyncLock. It raises ArgumentException
        ' when the object is a boxed value type.
        Microsoft.VisualBasic.CompilerServices.ObjectFlowControl.CheckForSyncLockOnValueType(lockObject)
    End Sub

    <System.Security.SecuritySafeCritical>
    Friend Shared Function GetDatabaseName(ByVal db As Database, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Returns the SMO database name.
        Return db.Name
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Sub SetBackColor(ByVal target As C1.C1Preview.Style, ByVal newColor As Color, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Sets the style's background color.
        target.BackColor = newColor
    End Sub

    <System.Security.SecuritySafeCritical>
    Friend Shared Function CombinePath(ByVal path1 As String, ByVal path2 As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Path.Combine adds a directory separator unless path1 already ends with one. If path2 is
        ' rooted, it returns path2 alone. On Windows, "reports" and "db.txt" give
        ' "reports\db.txt".
        Return System.IO.Path.Combine(path1, path2)
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Function ToInt64Value(ByVal value As Decimal, ByVal key1 As Integer, ByVal key2 As Integer) As Long
        ' CLng rounds a Decimal to the nearest whole number, with halves going to the even
        ' neighbour: 2.5 gives 2 and 3.5 gives 4. A value outside the Long range throws
        ' OverflowException.
        Return CLng(value)
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Sub SetText(ByVal target As C1.C1Preview.RenderText, ByVal newText As String, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Replaces the render text's content.
        target.Text = newText
    End Sub

    <System.Security.SecuritySafeCritical>
    Friend Shared Function GetFontId(ByVal fontItem As S1PrintPreviewControl.clsFontItem, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        ' Returns the font item's ID.
        Return fontItem.ID
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Function AppendSourceText(ByVal source As S1PrintPreviewControl.S1RenderSourceCode, ByVal sourceText As String, ByVal textStyle As C1.C1Preview.Style, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.RenderObject
        ' Returns the render object that AppendText creates for the text in the given style.
        Return source.AppendText(sourceText, textStyle)
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Function GetConfigValue(ByVal config As ConfigProperty, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        ' ConfigValue is the configured value of the SMO option, which can differ from its
        ' RunValue.
        Return config.ConfigValue
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Function GetTextHeader(ByVal udf As UserDefinedFunction, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Returns the TextHeader that SMO holds for the user-defined function.
        Return udf.TextHeader
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Function GetDefaultConstraint(ByVal tableColumn As Column, ByVal key1 As Integer, ByVal key2 As Integer) As DefaultConstraint
        Return tableColumn.DefaultConstraint
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Sub SetBorderStyle(ByVal target As Panel, ByVal newStyle As BorderStyle, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Sets the panel's border style.
        target.BorderStyle = newStyle
    End Sub

    <System.Security.SecuritySafeCritical>
    Friend Shared Function ToIntValue(ByRef handle As IntPtr, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        ' ToInt32 throws OverflowException in a 64-bit process when the handle's value does not
        ' fit in 32 bits. The ByRef handle is only read.
        Return handle.ToInt32()
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Function GetHeight(ByVal target As Control, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        ' Returns the control's current height in pixels.
        Return target.Height
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Sub AddFormClosing(ByVal target As Form, ByVal handler As FormClosingEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Each call attaches the handler again, so two calls with the same handler make it run
        ' twice per FormClosing event.
        AddHandler target.FormClosing, handler
    End Sub

    <System.Security.SecuritySafeCritical>
    Friend Shared Sub SetColumnCount(ByVal target As TableLayoutPanel, ByVal count As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        ' TableLayoutPanel rejects a negative count with ArgumentOutOfRangeException.
        target.ColumnCount = count
    End Sub

    <System.Security.SecuritySafeCritical>
    Friend Shared Sub SetPanelName(ByVal target As StatusBarPanel, ByVal newName As String, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Sets the panel's Name.
        target.Name = newName
    End Sub

    <System.Security.SecuritySafeCritical>
    Friend Shared Sub SetSpring(ByVal target As ToolStripStatusLabel, ByVal spring As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        ' With Spring set, the label takes up the remaining space on its StatusStrip.
        target.Spring = spring
    End Sub

    <System.Security.SecuritySafeCritical>
    Friend Shared Function GetNumericValue(ByVal target As NumericUpDown, ByVal key1 As Integer, ByVal key2 As Integer) As Decimal
        ' Value is a Decimal kept between the control's Minimum and Maximum.
        Return target.Value
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Sub SetChecked(ByVal node As TreeNode, ByVal isChecked As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Setting Checked on a node in a TreeView raises that view's BeforeCheck and AfterCheck
        ' events.
        node.Checked = isChecked
    End Sub

    <System.Security.SecuritySafeCritical>
    Friend Shared Function GetDdlTriggers(ByVal db As Database, ByVal key1 As Integer, ByVal key2 As Integer) As DatabaseDdlTriggerCollection
        ' Triggers on an SMO Database returns its collection of database-level DDL triggers.
        Return db.Triggers
    End Function

    <System.Security.SecuritySafeCritical>
    Friend Shared Function GetCurrentDomain(ByVal key1 As Integer, ByVal key2 As Integer) As AppDomain
        ' Returns the application domain the code runs in.
        Return AppDomain.CurrentDomain
    End Function

#End Region

#Region "Nested types"

    ''' <summary>
    ''' Auto layout lets the runtime arrange the fields. The structure groups a label with two
    ''' XmlDocument references.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto)>
    Friend Structure XmlDocumentPair
        Friend label As String
        Friend schemaDocument As System.Xml.XmlDocument
        Friend dataDocument As System.Xml.XmlDocument
    End Structure

    ''' <summary>
    ''' Holds a single Color. As a structure it is copied on assignment, so changing BackgroundTint
    ''' on a copy leaves the original unchanged.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto)>
    Friend Structure StyleColorHolder
        Friend BackgroundTint As Color
    End Structure

#End Region

End Class
