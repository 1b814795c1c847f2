' Renders a SQL Server schema into a print-preview document and holds support code used by the
' wider print program. The instance constructor creates one render area, passes it to the base
' ReportBuilder and attaches it to the document body. PrintSchemaObject then fills that area in a
' fixed order: header, owned objects, permissions, properties and extended properties, each gated
' by the user's section options. PrintOwnedObjects orders the owned objects into a SortedList
' before writing a two-column grid, and the cancel flag is re-read between steps.
' LoadEmbeddedAssembly turns an embedded, XOR-masked, deflated byte array into an assembly cached
' in AppDomain data, and the structures group form controls by value.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Sdk.Sfc
Imports S1PrintPreviewControl

Friend NotInheritable Class SchemaPrintReport
    Inherits ReportBuilder

    ''' <summary>
    ''' Holds the single render area created by the constructor; both print routines add their
    ''' output into it, so an instance prints into one place for its whole life.
    ''' </summary>
    Private renderState As RolePrintPreview.RenderHolder

    Friend Sub New(ByVal document As S1PrintDocument, ByVal ownerForm As Form, ByVal indexBuilder As PrintIndexBuilder, ByVal toc As TocBuilder)
        Dim area As New S1RenderArea(document)
        ' The area must be stored before Initialize runs, because Initialize is handed the field
        ' rather than the local; reversing the two lines would pass the field's empty value to the
        ' base class.
        renderState.RenderArea = area
        Me.Initialize(document, renderState.RenderArea, ownerForm, indexBuilder, toc)
        ' The area is attached to the document body only after Initialize, so the base class is
        ' set up before any content can be rendered into an area that is already part of the
        ' document.
        ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(document, 914, 989), 889, 774).Add(renderState.RenderArea)
    End Sub

    ''' <summary>
    ''' Runs once per application domain, before the first instance is built or a shared member is
    ''' used, so the call below comes ahead of any printing done by this class.
    ''' </summary>
    Shared Sub New()
        ApplicationRolePrinter.RegisterResourceResolver()
    End Sub

#Region "Friends"
    '-------------------------------------------------------------------------------
    'DESCRIPTION:	Print the selected schema with its owned objects, permissions,
    '               properties and extended properties
    'ARGUMENTS:	schema  - the schema to print
    '           node    - tree node of the schema
    '-------------------------------------------------------------------------------
    Friend Sub PrintSchemaObject(ByVal schema As Schema, ByVal node As TreeNode)

        Dim options As PrintGlobals.SortedListHolder
        Dim sectionName As String
        ' Kept for both logging calls so an error can be traced to this routine.
        Dim routineName As String = LanguageRegistry.DecodeString(757235930, 3)
        Dim grid As S1RenderGrid

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207293, 4), ObjectPrintPreview.DecodeString(273804309, 3), LanguageRegistry.DecodeString(757235934, 7))

            sectionName = LanguageRegistry.DecodeString(757235928, 1)

            ' Each return on IsOutputCancelled keeps whatever was already rendered. It also skips
            ' the DoEvents call at the end, and the shared CurrentPrinting,
            ' CurrentDatabase and CurrentObject values stay as set.
            If PrintGlobals.IsOutputCancelled Then Return

            ' Set before the first render call, so shared code reading CurrentPrinting sees
            ' object-detail mode for the whole schema.
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' Options are chosen by the schema's type name, so every schema shares one entry of
            ' detail switches.
            options = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(schema, 642, 716))

            ' CurrentDatabase and CurrentObject are shared globals, which is why they are filled
            ' before the header and sections that may read them are rendered.
            PrintGlobals.CurrentDatabase = RolePrintPreview.GetSchemaDatabase(schema, 342, 280)
            PrintGlobals.CurrentObject = schema

            If PrintGlobals.IsOutputCancelled Then Return

            grid = PrintGlobals.CreateRenderGrid(renderState.RenderArea)
            ' The new-page switch is applied before RenderTreeNode, so it takes effect ahead of
            ' the schema header rather than in the middle of the sections.
            Me.ApplyPageSetup(options.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            'Show headers
            Me.RenderTreeNode(node, schema, True, sectionName)

            If PrintGlobals.IsOutputCancelled Then Return

            ' The cancel flag is read again here and at the permissions and extended-properties
            ' checks, so a cancel raised while owned objects print stops those later sections; the
            ' properties section at the next check runs whenever its option is set. With And, both
            ' operands are evaluated.
            If options.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOwnedObjects) And Not PrintGlobals.IsOutputCancelled Then
                Me.PrintOwnedObjects(schema)
            End If

            If options.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintPermissions) And Not PrintGlobals.IsOutputCancelled Then
                Me.RenderPermissionList(ObjectDetailsPrintForm.EnumPermissions(schema, 723, 757))
            End If

            If options.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                Me.RenderProperties(schema)
            End If

            ' The outer count check guarantees index 0 exists for the inner test, which matters
            ' because And evaluates the GetExtendedProperty call even when the count is not 1.
            If ObjectAccessors.GetCollectionCount(GetExtendedProperties(schema, 1003, 998), 912, 1005) > 0 Then
                ' The section is skipped only for exactly one extended property whose name matches
                ' the resource string. Example: zero properties skip at the outer test; one
                ' property named as that string skips here; one differently named property, or two
                ' of any name, go on to the option check below.
                If Not (ObjectAccessors.GetCollectionCount(GetExtendedProperties(schema, 693, 696), 992, 925) = 1 And PrintPreviewBuilder2.CompareStrings(UtilityModule.GetObjectName(ViewPrinter.GetExtendedProperty(GetExtendedProperties(schema, 898, 911), 0, 561, 576), 56, 64), ObjectPrintPreview.DecodeResourceString(676699353, 3), True, 289, 282) = 0) Then
                    If options.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsOutputCancelled Then
                        Me.RenderExtendedProperties(schema)
                    End If
                End If
            End If

            Me.AppendLine(LanguageRegistry.DecodeString(757235932, 5))
            PrintGlobals.DoEvents()
            ' Schema and grid are local copies, so clearing them releases only this routine's
            ' references; the caller's schema object is untouched.
            schema = Nothing

            'Release resources
            grid = Nothing
            Me.AppendLine(LanguageRegistry.DecodeString(757235935, 6))

        Catch ex As Exception
            ' Any exception is logged under routineName and swallowed, so the caller cannot tell a
            ' failed schema from a completed one; partial output stays in the document.
            PrintGlobals.LogError(ex, routineName)
        End Try
    End Sub

#End Region

#Region "Privates"
    '-------------------------------------------------------------------------------
    'DESCRIPTION:	Print the objects owned by the schema, sorted by name
    'ARGUMENTS:	schema  - the schema whose objects are printed
    '-------------------------------------------------------------------------------
    Private Sub PrintOwnedObjects(ByVal schema As Schema)

        Dim urns As Urn()
        Dim sortedUrns As SortedList
        Dim index As Integer
        Dim urn As Urn
        Dim cell As C1.C1Preview.RenderObject
        Dim grid As S1RenderGrid
        ' Both Catch blocks below log under this one name.
        Dim routineName As String = LanguageRegistry.DecodeString(757235931, 2)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207288, 1), EncodedStrings.LookupString(1149207253, 2), LanguageRegistry.DecodeString(757235928, 1))

            sortedUrns = New SortedList

            If PrintGlobals.IsOutputCancelled Then Return

            ' Written before the object list is enumerated, so it appears even when enumeration
            ' later fails.
            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710165898, 1), New Object() {}))

            Try
                ' An exception from the enumeration, including Length on a missing array, is
                ' handled by the inner Catch, after which the outer code still calls DoEvents.
                urns = RolePrinter.EnumerateOwnedObjects(schema, 820, 892)

                'Check if the object count is zero
                If urns.Length = 0 Then
                    ' With no owned objects no grid is created, and AddHeaderText is used instead.
                    Me.AddHeaderText()
                Else
                    grid = PrintGlobals.CreateRenderGrid(renderState.RenderArea)
                    ' Two columns are defined, matching the two-element text array filled for each
                    ' row below.
                    LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676698710, 0), New Object() {}), 375, 332)
                    LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeString(273804225, 7), New Object() {}), 758, 714)

                    'Sort the URNs of the owned objects by name
                    For index = 0 To urns.Length - 1
                        urn = urns(index)
                        ' Each URN is stored under one of its own attributes as the key; the print
                        ' loop reads entries by index, so output follows key order, not
                        ' enumeration order.
                        ObjectPrintPreview.AddSorted(sortedUrns, ObjectPrintPreview.GetUrnAttribute(urn, ObjectPrintPreview.DecodeResourceString(676699789, 2), 732, 693), urn, 785, 872)
                    Next

                    'Print all objects
                    For index = 0 To PrintPreviewBuilder.GetSortedCount(sortedUrns, 526, 554) - 1
                        ' Index access on the sorted list returns values in ascending key order;
                        ' for keys B, A, C the rows print A, B, C.
                        urn = CType(ViewPrinter.GetSortedValue(sortedUrns, index, 446, 409), Urn)
                        ' The first cell text comes from a URN attribute fetched with a different
                        ' resource argument than the sort key, and the second is the URN type
                        ' passed through NormalizeValue.
                        cell = PrintPreviewHelper.AppendCellText(grid, New String() {ObjectPrintPreview.GetUrnAttribute(urn, ObjectPrintPreview.DecodeResourceString(676699783, 8), 680, 705), ReportWriter.NormalizeValue(ObjectPrintPreview.GetUrnType(urn, 485, 449), 12, 97)}, 638, 583)
                        ' The cell is registered under the same attribute used as the sort key in
                        ' the first loop, so each printed row can be looked up by that value.
                        Me.RegisterRenderObject(ObjectPrintPreview.GetUrnAttribute(urn, ObjectPrintPreview.DecodeResourceString(676699789, 2), 820, 861), cell)
                        ' A row is inserted after each object's cells are filled, giving one grid
                        ' row per owned object.
                        PrintPreviewBuilder2.InsertGridRow(grid, 928, 902)
                    Next

                    ' The grid is added only after every row is built. An exception inside the
                    ' loop is logged by the inner Catch, and then nothing of the
                    ' owned-object list appears.
                    renderState.RenderArea.Children.Add(grid)
                End If
            Catch ex As Exception
                ' Inner failures are logged here so that DoEvents below still runs for this
                ' routine.
                PrintGlobals.LogError(ex, routineName)
            End Try

            ' Lets the application process pending messages, such as a cancel request, before the
            ' caller moves on.
            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, routineName)
        End Try

    End Sub

#End Region

#Region "Helpers"
    ''' <summary>
    ''' Given a resolve request, returns the embedded assembly only when the requested name is among
    ''' its manifest resource names; the decoded assembly and its name table are cached in AppDomain
    ''' data under keys derived from nameGuid, so the decoding runs once per domain.
    ''' </summary>
    Friend Shared Function LoadEmbeddedAssembly(ByVal args As ResolveEventArgs, ByVal resourceField As RuntimeFieldHandle, ByVal resourceLength As Integer, ByVal nameGuid As String, ByVal offset As Integer) As System.Reflection.Assembly
        Dim thisAssembly As System.Reflection.Assembly
        Dim dataKey As String
        Dim domain As AppDomain
        Dim resourceNames As Dictionary(Of String, String)
        Dim loadedAssembly As System.Reflection.Assembly
        Dim data As Byte()
        Dim position As Integer
        Dim output As System.IO.MemoryStream
        Dim buffer As Byte()
        Dim count As Integer
        Dim names As String()
        Dim nameIndex As Integer

        ' A zero or negative length means there is nothing to decode, and the request is declined
        ' at once.
        If resourceLength <= 0 Then Return Nothing

        thisAssembly = LicenseValidator.GetThisAssembly(90, 15)
        ' Requests for which AreDifferentAssemblies reports a requester other than this assembly
        ' are declined without touching the cache.
        If RolePrintPreview.AreDifferentAssemblies(UserPrintReport.GetRequestingAssembly(args, 103, 126), thisAssembly, 481, 411) Then
            Return Nothing
        End If

        ' Two AppDomain slots are used: nameGuid holds the resource-name dictionary, and nameGuid
        ' joined with a fixed suffix holds the loaded assembly.
        dataKey = ReportWriter.JoinStrings(nameGuid, EncodedStrings.LookupSecondaryString(676699862, 0), 882, 776)
        domain = DatabaseReportPrinter.GetCurrentDomain(600, 586)
        resourceNames = CType(ReportWriter.GetAppData(domain, nameGuid, 740, 725), Dictionary(Of String, String))

        ' A stored dictionary means an earlier call already took the load path, so the assembly is
        ' read back from its slot instead of being decoded again.
        If resourceNames IsNot Nothing Then
            loadedAssembly = CType(domain.GetData(dataKey), System.Reflection.Assembly)
        Else
            resourceNames = New Dictionary(Of String, String)
            ' The dictionary is published before decoding starts, so any nested call made while
            ' the bytes are loaded sees it and takes the cached branch instead of starting a
            ' second decode.
            ServerPrintReport.SetDomainData(domain, nameGuid, resourceNames, 890, 863)
            data = New Byte(resourceLength - 1) {}
            TocBuilder.InitializeArrayFromHandle(data, resourceField, 517, 603)
            For position = 0 To resourceLength - 1
                ' Each byte is XORed with the low eight bits of position plus offset. With offset
                ' 5, byte 0 uses mask 5 and byte 251 uses mask 0, since 256 And 255 is 0. XOR with
                ' the same mask is its own inverse.
                data(position) = data(position) Xor CByte((position + offset) And 255)
            Next

            output = New System.IO.MemoryStream
            ' The deflate stream wraps the unmasked bytes; leaveOpen is True, so disposing the
            ' inflater at End Using leaves the inner memory stream open.
            Using inflater As New System.IO.Compression.DeflateStream(New System.IO.MemoryStream(data), System.IO.Compression.CompressionMode.Decompress, True)
                ' Decompression is copied in 1 KB chunks until a read returns 0, which marks the
                ' end of the deflated data.
                buffer = New Byte(1023) {}
                count = TablePrintReport.ReadStream(inflater, buffer, 0, buffer.Length, 695, 765)
                Do While count > 0
                    ImageResources.WriteBytes(output, buffer, 0, count, 789, 855)
                    count = TablePrintReport.ReadStream(inflater, buffer, 0, buffer.Length, 695, 765)
                Loop
            End Using

            ' The assembly is loaded from the collected bytes with no symbol bytes and with
            ' evidence taken from this assembly.
            loadedAssembly = LoadAssemblyBytes(PrintPreviewBuilder3.GetBytes(output, 387, 424), Nothing, ObjectPrintPreview.GetEvidence(thisAssembly, 912, 940), 100, 95)
            domain.SetData(dataKey, loadedAssembly)
            ' Every manifest resource name is stored as both key and value; assigning through the
            ' indexer means a repeated name overwrites rather than throws.
            names = loadedAssembly.GetManifestResourceNames()
            For nameIndex = 0 To names.Length - 1
                resourceNames(names(nameIndex)) = names(nameIndex)
            Next
        End If

        ' Dictionary keys use the default comparer, so args.Name must match a resource name
        ' exactly, including case; Option Compare Text does not apply to ContainsKey.
        If resourceNames.ContainsKey(args.Name) Then
            Return loadedAssembly
        End If
        Return Nothing
    End Function

    Friend Shared Function FindText(ByVal text As String, ByVal search As String, ByVal compare As CompareMethod, ByVal token1 As Integer, ByVal token2 As Integer) As Integer
        ' Returns the 1-based position of search, or 0 when it is absent; the explicit compare
        ' argument overrides the file's Option Compare Text.
        Return InStr(text, search, compare)
    End Function

    Friend Shared Function GetCurrentTime(ByVal token1 As Integer, ByVal token2 As Integer) As DateTime
        ' Now is local time, not UTC.
        Return Now
    End Function

    Friend Shared Function LoadImageFile(ByVal path As String, ByVal token1 As Integer, ByVal token2 As Integer) As Image
        ' Image.FromFile keeps the file locked until the returned image is disposed.
        Return Image.FromFile(path)
    End Function

    Friend Shared Sub AddMouseMoveHandler(ByVal target As Control, ByVal handler As MouseEventHandler, ByVal token1 As Integer, ByVal token2 As Integer)
        AddHandler target.MouseMove, handler
    End Sub

    Friend Shared Function GetTextContent(ByVal textObject As C1.C1Preview.RenderText, ByVal token1 As Integer, ByVal token2 As Integer) As String
        Return textObject.Text
    End Function

    Friend Shared Sub SetLinkText(ByVal link As LinkLabel, ByVal text As String, ByVal token1 As Integer, ByVal token2 As Integer)
        link.Text = text
    End Sub

    Friend Shared Function GetIndexEntryStyle(ByVal styles As C1.C1Preview.IndexEntryStyles, ByVal level As Integer, ByVal token1 As Integer, ByVal token2 As Integer) As C1.C1Preview.Style
        Return styles(level)
    End Function

    Friend Shared Function GetExtendedProperties(ByVal target As Schema, ByVal token1 As Integer, ByVal token2 As Integer) As ExtendedPropertyCollection
        Return target.ExtendedProperties
    End Function

    Friend Shared Function CanAlterServerState(ByVal permissions As ServerPermissionSet, ByVal token1 As Integer, ByVal token2 As Integer) As Boolean
        Return permissions.AlterServerState
    End Function

    Friend Shared Function GetServerSettings(ByVal target As Server, ByVal token1 As Integer, ByVal token2 As Integer) As Microsoft.SqlServer.Management.Smo.Settings
        Return target.Settings
    End Function

    Friend Shared Function GetGridTextStyle(ByVal grid As S1RenderGrid, ByVal token1 As Integer, ByVal token2 As Integer) As C1.C1Preview.Style
        Return grid.TextStyle
    End Function

    Friend Shared Function FormatDateTime(ByVal value As DateTime, ByVal token1 As Integer, ByVal token2 As Integer) As String
        ' CStr formats with the current culture, so the text varies between machines with
        ' different regional settings.
        Return CStr(value)
    End Function

    Friend Shared Sub SetButtonAutoSize(ByVal button As ButtonBase, ByVal value As Boolean, ByVal token1 As Integer, ByVal token2 As Integer)
        button.AutoSize = value
    End Sub

    Friend Shared Function GetRowStyles(ByVal panel As TableLayoutPanel, ByVal token1 As Integer, ByVal token2 As Integer) As TableLayoutRowStyleCollection
        Return panel.RowStyles
    End Function

    Friend Shared Sub SetTreeCheckBoxes(ByVal tree As TreeView, ByVal value As Boolean, ByVal token1 As Integer, ByVal token2 As Integer)
        tree.CheckBoxes = value
    End Sub

    Friend Shared Function GetPaperSizes(ByVal document As S1PrintDocument, ByVal printerName As String, ByVal token1 As Integer, ByVal token2 As Integer) As Collection
        Return document.PaperSizes(printerName)
    End Function

    Friend Shared Function FormatDecimal(ByVal value As Decimal, ByVal token1 As Integer, ByVal token2 As Integer) As String
        ' CStr uses the current culture's decimal separator, so 1.5 may print as 1,5.
        Return CStr(value)
    End Function

    Friend Shared Sub SetMarginTop(ByVal document As S1PrintDocument, ByVal value As C1.C1Preview.Unit, ByVal token1 As Integer, ByVal token2 As Integer)
        document.MarginTop = value
    End Sub

    Friend Shared Function TextEquals(ByVal text As String, ByVal other As String, ByVal comparison As StringComparison, ByVal token1 As Integer, ByVal token2 As Integer) As Boolean
        ' Calling Equals on text means a Nothing text raises NullReferenceException, while a
        ' Nothing other simply returns False.
        Return text.Equals(other, comparison)
    End Function

    Friend Shared Function IsDatabaseAccessible(ByVal target As Database, ByVal token1 As Integer, ByVal token2 As Integer) As Boolean
        Return target.IsAccessible
    End Function

    Friend Shared Sub SetNodeForeColor(ByVal node As TreeNode, ByVal value As Color, ByVal token1 As Integer, ByVal token2 As Integer)
        node.ForeColor = value
    End Sub

    Friend Shared Function IsProcedureSystemObject(ByVal procedure As StoredProcedure, ByVal token1 As Integer, ByVal token2 As Integer) As Boolean
        Return procedure.IsSystemObject
    End Function

    Friend Shared Sub AddItemCheckedHandler(ByVal list As ListView, ByVal handler As ItemCheckedEventHandler, ByVal token1 As Integer, ByVal token2 As Integer)
        AddHandler list.ItemChecked, handler
    End Sub

    Friend Shared Function GetDocumentDictionary(ByVal document As C1.C1Preview.C1PrintDocument, ByVal token1 As Integer, ByVal token2 As Integer) As C1.C1Preview.Dictionary
        Return document.Dictionary
    End Function

    Friend Shared Function LoadAssemblyBytes(ByVal rawAssembly As Byte(), ByVal rawSymbols As Byte(), ByVal evidence As System.Security.Policy.Evidence, ByVal token1 As Integer, ByVal token2 As Integer) As System.Reflection.Assembly
        ' Loads the assembly from raw bytes; rawSymbols may be Nothing when no debug symbols
        ' accompany it.
        Return System.Reflection.Assembly.Load(rawAssembly, rawSymbols, evidence)
    End Function
#End Region

#Region "Control holders"
    ''' <summary>
    ''' Auto layout lets the runtime order the fields; as a structure, assigning or passing it by
    ''' value copies every field, so changes to a copy never reach the original.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto)>
    Friend Structure ToolbarControls
        Friend ImageListSmall As ImageList
        Friend MainMenuBar As MainMenu
        Friend ImageListLarge As ImageList
        Friend ToolTipHelper As ToolTip
        Friend PreviewControl As Global.S1PrintPreviewControl.S1PrintPreviewControl
        Friend IsBusy As Boolean
    End Structure

    ''' <summary>
    ''' A value type like ToolbarControls: a copy shares the same control objects but not the
    ''' Boolean flags or later field assignments.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto)>
    Friend Structure FormControls
        Friend Components As System.ComponentModel.IContainer
        Friend ImageListTree As ImageList
        Friend FolderBrowser As FolderBrowserDialog
        Friend ToolTipInfo As ToolTip
        Friend ImageListToolbar As ImageList
        Friend OpenFileDialogBox As OpenFileDialog
        Friend StatusBarMain As StatusBar
        Friend StatusBarPanelText As StatusBarPanel
        Friend ToolBarButtonPrint As ToolBarButton
        Friend ToolBarButtonSave As ToolBarButton
        Friend ToolBarButtonClose As ToolBarButton
        Friend ToolBarButtonOpen As ToolBarButton
        Friend ToolBarButtonZoom As ToolBarButton
        Friend ToolBarButtonPage As ToolBarButton
        Friend ServerDirectoryEntry As System.DirectoryServices.DirectoryEntry
        Friend ComboBoxServers As ComboBox
        Friend TabControlMain As TabControl
        Friend TabPageLayout As TabPage
        Friend TabPageGeneral As TabPage
        Friend TabPageFonts As TabPage
        Friend TabPageColors As TabPage
        Friend ListViewObjects As ListView
        Friend ColumnHeaderName As ColumnHeader
        Friend TableLayoutMain As TableLayoutPanel
        Friend LabelHeader As Label
        Friend GroupBoxDetails As GroupBox
        Friend LabelPageSize As Label
        Friend ComboBoxPageSize As ComboBox
        Friend NumericMargin As NumericUpDown
        Friend LabelMarginUnit As Label
        Friend LabelTop As Label
        Friend LabelBottom As Label
        Friend LabelLeft As Label
        Friend NumericTop As NumericUpDown
        Friend NumericBottom As NumericUpDown
        Friend NumericLeft As NumericUpDown
        Friend GroupBoxMargins As GroupBox
        Friend PictureBoxPreview As PictureBox
        Friend RadioButtonPortrait As RadioButton
        Friend RadioButtonLandscape As RadioButton
        Friend PictureBoxLogo As PictureBox
        Friend ComboBoxOrientation As ComboBox
        Friend GroupBoxHeaders As GroupBox
        Friend ComboBoxHeaderFont As ComboBox
        Friend ComboBoxFooterFont As ComboBox
        Friend ComboBoxTitleFont As ComboBox
        Friend LabelTitle As Label
        Friend LabelSubtitle As Label
        Friend LabelFooter As Label
        Friend GroupBoxFooter As GroupBox
        Friend ComboBoxFontFamily As ComboBox
        Friend ComboBoxFontSize As ComboBox
        Friend ComboBoxFontStyle As ComboBox
        Friend LabelFontName As Label
        Friend LabelFontSize As Label
        Friend LabelFontStyle As Label
        Friend ImageListIcons As ImageList
        Friend ButtonOk As Button
        Friend ButtonCancel As Button
        Friend SaveFileDialogBox As SaveFileDialog
        Friend LabelStatus As Label
        Friend TabPageFilter As TabPage
        Friend ToolBarMain As ToolBar
        Friend ToolBarButtonRefresh As ToolBarButton
        Friend ToolBarButtonExport As ToolBarButton
        Friend ToolBarButtonHelp As ToolBarButton
        Friend LabelCount As Label
        Friend LabelDescription As Label
        Friend ColorPickerBackground As SQLServerPrint.ColorPicker
        Friend ListBoxItems As ListBox
        Friend LabelFilter As Label
        Friend ComboBoxFilterType As ComboBox
        Friend CheckBoxIncludeSystem As CheckBox
        Friend ComboBoxSchemaFilter As ComboBox
        Friend TreeViewObjects As TreeView
        Friend PanelTree As Panel
        Friend LabelTreeCaption As Label
        Friend PanelPreview As Panel
        Friend PrintPreviewMain As Global.S1PrintPreviewControl.S1PrintPreviewControl
        Friend GroupBoxOptions As GroupBox
        Friend ColorPickerForeground As SQLServerPrint.ColorPicker
        Friend LabelForeColor As Label
        Friend LabelBackColor As Label
        Friend ComboBoxColorScheme As ComboBox
        Friend TabPageAppearance As TabPage
        Friend GroupBoxBorder As GroupBox
        Friend CheckBoxBorderVisible As CheckBox
        Friend TextBoxHeader As TextBox
        Friend CheckBoxShowHeader As CheckBox
        Friend LabelHeaderText As Label
        Friend ButtonBrowse As Button
        Friend TabPageAdvanced As TabPage
        Friend GroupBoxScript As GroupBox
        Friend CheckBoxScriptEnabled As CheckBox
        Friend TextBoxScriptPath As TextBox
        Friend ButtonScriptBrowse As Button
        Friend LabelScriptInfo As Label
        Friend GroupBoxPaging As GroupBox
        Friend CheckBoxPagingEnabled As CheckBox
        Friend NumericRowsPerPage As NumericUpDown
        Friend CheckBoxShowRowNumbers As CheckBox
        Friend CheckBoxShowGridLines As CheckBox
        Friend GroupBoxGrid As GroupBox
        Friend LabelGridCaption As Label
        Friend GroupBoxRows As GroupBox
        Friend LabelRowsCaption As Label
        Friend GroupBoxColumns As GroupBox
        Friend GroupBoxHeaderRows As GroupBox
        Friend LabelHeaderRows As Label
        Friend LabelColumns As Label
        Friend ColorPickerGridLine As SQLServerPrint.ColorPicker
        Friend ColorPickerGridBack As SQLServerPrint.ColorPicker
        Friend LabelGridLineColor As Label
        Friend LabelGridBackColor As Label
        Friend ColorPickerHeader As SQLServerPrint.ColorPicker
        Friend ButtonApply As Button
        Friend ButtonReset As Button
        Friend TreeNodeRoot As TreeNode
        Friend FontKeys As Collection
        ''' <summary>
        ''' The three flags start False in a new instance, since structure fields take their type's
        ''' default value.
        ''' </summary>
        Friend IsLoaded As Boolean
        Friend IsDirty As Boolean
        Friend IsPreviewMode As Boolean
        Friend StyleHeader As C1.C1Preview.Style
        Friend StyleFooter As C1.C1Preview.Style
        Friend StyleBody As C1.C1Preview.Style
        Friend StyleGrid As C1.C1Preview.Style
        Friend PrintDocumentMain As S1PrintDocument
        Friend RenderAreaMain As S1RenderArea
        Friend RenderSourceCode As S1RenderSourceCode
    End Structure
#End Region

End Class
