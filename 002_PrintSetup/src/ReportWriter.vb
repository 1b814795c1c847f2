' Renders a SQL Server login's details into a C1 print preview document, using ReportBuilder for
' the shared rendering calls. The constructor creates one render area, passes it to the base class
' and attaches it to the document body, and every section then writes into that area.
' WriteLoginReport drives the report. It sets shared PrintGlobals state and renders the tree-node
' title. Then, according to the user's section switches, it prints server roles, database
' mappings, permissions and properties, and each mapping is followed by that user's database roles
' from PrintUserRoles. At the end of the class, a set of shared one-line helpers forwards to
' framework and SMO members.
Imports System.Collections.Specialized
Imports System.Configuration
Imports System.IO
Imports System.Security.Cryptography
Imports C1.C1Preview
Imports Microsoft.SqlServer.Management.Smo
Imports S1PrintPreviewControl

''' <summary>
''' Writes the report of a server login into the print preview document.
''' </summary>
Friend NotInheritable Class ReportWriter
    Inherits ReportBuilder

#Region " Data members "

    ''' <summary>
    ''' Holds the render area created in the constructor. Every section of the report adds its
    ''' content to this one area, which is itself a child of the document body.
    ''' </summary>
    Private renderHolder As RolePrintPreview.RenderHolder

#End Region

#Region " Construction "

    ''' <summary>
    ''' Runs once, before the first instance is created or any shared helper is called, so the
    ''' resource resolver is registered before any report renders.
    ''' </summary>
    Shared Sub New()
        ApplicationRolePrinter.RegisterResourceResolver()
    End Sub

    ''' <summary>
    ''' The render area has to exist before Initialize so that the base class and this class write
    ''' to the same area. It is attached to the document body only after initialization has
    ''' finished.
    ''' </summary>
    Friend Sub New(ByVal document As S1PrintDocument, ByVal ownerForm As Form, ByVal indexBuilder As PrintIndexBuilder, ByVal tocBuilder As TocBuilder)
        renderHolder.RenderArea = New S1RenderArea(document)
        Initialize(document, renderHolder.RenderArea, ownerForm, indexBuilder, tocBuilder)
        ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(document, 102, 41), 257, 382).Add(renderHolder.RenderArea)
    End Sub

#End Region

#Region " Interface "

    ''' <summary>
    ''' Prints the details of a login.
    ''' </summary>
    ''' <param name="oLogin">Login to print.</param>
    ''' <param name="oNode">Tree node of the login.</param>
    Friend Sub WriteLoginReport(ByVal oLogin As Login, ByVal oNode As TreeNode)
        Dim sProcName As String = LanguageRegistry.DecodeString(757235931, 2)
        Dim oFontItem As clsFontItem
        Dim oGrid As S1RenderGrid
        Dim oList As ArrayList
        Dim oOptions As PrintGlobals.SortedListHolder
        Dim sTitle As String

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207099, 5), ObjectPrintPreview.DecodeString(273804307, 5), LanguageRegistry.DecodeString(757235930, 3))
            oList = New ArrayList()
            sTitle = LanguageRegistry.DecodeString(757235933, 4)
            ' The shared PrintGlobals values set from here on are not restored when the method
            ' ends, whether it succeeds, exits early or fails.
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' Section switches are looked up by the login's type name, so all logins share one set
            ' of switches. Each IsDetailEnabled call below reads one switch from this entry.
            oOptions = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(oLogin, 112, 62))

            ' A login has no database, so CurrentDatabase is cleared. Otherwise a database from an
            ' earlier report would stay in the shared state next to this login.
            PrintGlobals.CurrentDatabase = Nothing
            PrintGlobals.CurrentObject = oLogin
            ' The exit is taken when IsOutputCancelled is True. CurrentDatabase and CurrentObject
            ' are already set at that point, so they stay set even though nothing is rendered.
            If PrintGlobals.IsOutputCancelled Then Exit Sub

            oGrid = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)
            ' Applied before anything is rendered, so the print-on-new-page switch decides where
            ' this login's report starts.
            ApplyPageSetup(oOptions.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))
            ' The title block from the tree node is rendered before any section, so every section
            ' follows it.
            RenderTreeNode(oNode, oLogin, True, sTitle)

            ' Sections run in a fixed order: server roles, mappings, permissions, then properties.
            ' The cancel flag is read again before each one, so a cancel during one section stops
            ' the later ones. VB And evaluates both operands.
            If oOptions.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintServerRoles) And Not PrintGlobals.IsOutputCancelled Then
                PrintServerRoles(oLogin)
            End If

            If oOptions.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintUserMapping) And Not PrintGlobals.IsOutputCancelled Then
                PrintDatabaseMappings(oLogin)
            End If

            If oOptions.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintSecurables) And Not PrintGlobals.IsOutputCancelled Then
                ' Permissions are fetched from the login and passed straight to the base renderer,
                ' with no sorting here.
                RenderPermissionList(PrintPreviewBuilder.GetLoginPermissions(oLogin, 841, 820))
            End If

            ' Properties are the only section printed without the IsOutputCancelled check.
            If oOptions.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                RenderProperties(oLogin)
            End If

            AppendLine(LanguageRegistry.DecodeString(757235930, 3))
            PrintGlobals.DoEvents()
            ' Login is passed ByVal, so clearing this reference does not affect the caller's
            ' variable.
            oLogin = Nothing

            oGrid = Nothing
            oFontItem = Nothing
            AppendLine(LanguageRegistry.DecodeString(757235928, 1))

        Catch ex As Exception
            ' Exceptions are logged and swallowed, so the caller never sees a failure.
            ' Whatever was rendered before the error stays in the document, and
            ' DoEvents is skipped.
            PrintGlobals.LogError(ex, sProcName)
        End Try
    End Sub

#End Region

#Region " Auxiliary "

    ''' <summary>
    ''' Prints the server roles of a login.
    ''' </summary>
    Private Sub PrintServerRoles(ByVal oLogin As Login)
        Dim sProcName As String = LanguageRegistry.DecodeString(757235935, 6)
        Dim oMembers As StringCollection
        Dim oRoles As SortedList
        Dim oStyle As Style
        Dim i As Integer
        Dim oRenderObject As RenderObject

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207096, 6), EncodedStrings.LookupString(1149207054, 3), LanguageRegistry.DecodeString(757235929, 0))
            ' Entries are read back from this SortedList by index, which follows key order rather
            ' than insertion order.
            oRoles = New SortedList()
            ' The flag is checked again even though the caller just checked it, so a cancel that
            ' arrives between sections is still honoured.
            If PrintGlobals.IsOutputCancelled Then Exit Sub

            ' The section heading is rendered before the members are read, so it appears even when
            ' the login has no roles.
            RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710165880, 3)))

            oMembers = UserPrintReport.ListLoginMembers(oLogin, 526, 556)
            ' With no member entries, AddHeaderText takes the place of the list and oRoles stays
            ' empty.
            If ServerPrintReport.GetCount(oMembers, 835, 894) = 0 Then
                AddHeaderText()
            Else
                For i = 0 To ServerPrintReport.GetCount(oMembers, 710, 763) - 1
                    ' Each entry is added under a key and a value taken from the same index.
                    ' Reading by index later follows key order, so three keys added as C, A, B
                    ' come back as A, B, C.
                    ObjectPrintPreview.AddSorted(oRoles, PrintPreviewHelper.GetStringAt(oMembers, i, 70, 11), PrintPreviewHelper.GetStringAt(oMembers, i, 807, 874), 374, 271)
                Next

                ' The text style is fetched once and reused for every role line in the loop below.
                oStyle = PrintPreviewPane.GetFontStyle(ObjectAccessors.GetPrintDocument(renderHolder.RenderArea, 1023, 946), enFonts.TOKEN_Text, 644, 722)

                For i = 0 To ServerPrintReport.GetCount(oMembers, 671, 674) - 1
                    ' Each pass renders the value at sorted position i and then registers the
                    ' object under that same entry's value.
                    oRenderObject = CreateStyledObject(TablePrintReport.ConvertToString(ViewPrinter.GetSortedValue(oRoles, i, 406, 433), 723, 765), oStyle, ApplicationRolePrinter.ToUnit(ObjectPrintPreview.DecodeString(273804355, 0), 801, 882))
                    RegisterRenderObject(CStr(oRoles.GetByIndex(i)), oRenderObject)
                Next
            End If

            ' This is reached only on the success path, so an exception skips it.
            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, sProcName)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the database roles of a user.
    ''' </summary>
    Private Sub PrintUserRoles(ByVal oUser As User, ByVal sDatabaseName As String)
        Dim sProcName As String = LanguageRegistry.DecodeString(757235931, 2)
        Dim oRoles As StringCollection
        Dim oStyle As Style
        Dim i As Integer
        Dim oRenderObject As RenderObject

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207094, 8), PrintPreviewBuilder2.DecodeString(1710165877, 0), LanguageRegistry.DecodeString(757235928, 1))
            ' The style is fetched before the IsOutputCancelled check, so it is read even when the
            ' method exits early.
            oStyle = PrintPreviewPane.GetFontStyle(ObjectAccessors.GetPrintDocument(renderHolder.RenderArea, 61, 112), enFonts.TOKEN_Text, 939, 1021)
            If PrintGlobals.IsOutputCancelled Then Exit Sub

            ' The roles are read before the heading is drawn, but they are printed only after it.
            oRoles = LicenseValidator.GetUserRoles(oUser, 603, 616)
            ' The heading is built by formatting a layout message with sDatabaseName, so each
            ' database's role block names its database.
            CreateStyledObject(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555216676, 2), sDatabaseName), oStyle, ApplicationRolePrinter.ToUnit(PrintPreviewBuilder2.DecodeString(1710165826, 5), 151, 196))

            ' An empty role list prints a single text line at an offset instead of role entries.
            If ServerPrintReport.GetCount(oRoles, 1001, 980) = 0 Then
                AddTextAtOffset(ApplicationRolePrinter.ToUnit(PrintPreviewBuilder2.DecodeString(1710165824, 7), 260, 343))
            Else
                oRenderObject = Nothing
                For i = 0 To ServerPrintReport.GetCount(oRoles, 531, 558) - 1
                    oRenderObject = CreateStyledObject(PrintPreviewHelper.GetStringAt(oRoles, i, 320, 269), oStyle, ApplicationRolePrinter.ToUnit(PrintPreviewBuilder2.DecodeString(1710165839, 8), 108, 63))
                    ' Bold is applied through the style obtained from each new render object,
                    ' after the object is created.
                    PrintPreviewHelper.SetFontBold(ReportPreviewBuilder.GetStyle(oRenderObject, 176, 240), True, 816, 839)
                    RegisterRenderObject(oRoles(i), oRenderObject)
                Next
            End If

            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, sProcName)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the databases a login is mapped to, with their users and roles.
    ''' </summary>
    Private Sub PrintDatabaseMappings(ByVal oLogin As Login)
        Dim sProcName As String = LanguageRegistry.DecodeString(757235934, 7)
        Dim oMappings As DatabaseMapping()
        Dim i As Integer
        Dim oDatabase As Database
        Dim oMapping As DatabaseMapping
        Dim oGrid As S1RenderGrid
        Dim oSortedMappings As SortedList
        Dim oUser As User
        Dim oCurrentGrid As S1RenderGrid
        Dim oOptions As PrintGlobals.SortedListHolder

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207094, 8), LanguageRegistry.DecodeString(757238086, 7), LanguageRegistry.DecodeString(757235930, 3))
            oSortedMappings = New SortedList()
            If PrintGlobals.IsOutputCancelled Then Exit Sub

            ' The section heading comes before the mappings are read, so it prints even when the
            ' login has no mappings.
            RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555216671, 5)))
            ' The options are read with the same type-name lookup that WriteLoginReport uses.
            oOptions = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(oLogin, 503, 441))

            oMappings = ReportPreviewBuilder.GetDatabaseMappings(oLogin, 223, 140)
            ' A Nothing array and an empty array are handled alike: both produce only the header
            ' text.
            If oMappings Is Nothing Then
                AddHeaderText()
            ElseIf oMappings.Length = 0 Then
                AddHeaderText()
            Else
                For i = 0 To oMappings.Length - 1
                    oMapping = oMappings(i)
                    ' Mappings are keyed by database name, so the loop below prints databases in
                    ' name order. For mappings named Sales and Archive, Archive is printed first.
                    ObjectPrintPreview.AddSorted(oSortedMappings, oMapping.DBName, oMapping, 354, 283)
                Next

                For i = 0 To PrintPreviewBuilder.GetSortedCount(oSortedMappings, 424, 396) - 1
                    ' Each database gets its own grid, so one table is rendered per mapping rather
                    ' than one shared table.
                    oGrid = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)
                    oCurrentGrid = oGrid
                    ' Top padding on the grid's style separates each table from the content above
                    ' it.
                    ReportPreviewBuilder.GetPadding(ReportPreviewBuilder.GetStyle(oCurrentGrid, 210, 146), 318, 349).Top = ApplicationRolePrinter.ToUnit(ObjectPrintPreview.DecodeString(273804357, 6), 907, 984)
                    LicenseValidator.SetGridColumn(oCurrentGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710165848, 0)), 113, 74)
                    LicenseValidator.SetGridColumn(oCurrentGrid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676698806, 2)), 523, 567)

                    oMapping = CType(ViewPrinter.GetSortedValue(oSortedMappings, i, 936, 911), DatabaseMapping)
                    ' The database is found on CurrentServer by the mapping's name, and the user
                    ' is found in it by the mapped user name. If either lookup yields nothing, a
                    ' later member access throws and the Catch ends the loop, so later databases
                    ' are not printed.
                    oDatabase = ApplicationRolePrinter.GetDatabaseByName(ObjectAccessors.GetDatabases(PrintGlobals.CurrentServer, 281, 276), oMapping.DBName, 57, 76)
                    oUser = ObjectPrintPreview.GetUser(PrintPreviewBuilder2.GetUsers(oDatabase, 332, 372), PrintIndexBuilder.GetMappingUserName(oMapping, 1015, 901), 2, 39)

                    ' One row holds the database name, the mapped user name and that user's
                    ' default schema.
                    oCurrentGrid.AppendCellText(New String() {oMapping.DBName, PrintIndexBuilder.GetMappingUserName(oMapping, 286, 364), oUser.DefaultSchema})
                    oCurrentGrid.InsertRow()
                    ' The grid is added to the render area only after its row is filled.
                    renderHolder.RenderArea.Children.Add(oGrid)

                    oCurrentGrid = Nothing
                    ' The roles follow each database's grid directly, so a mapping table and its
                    ' roles appear together in the output.
                    PrintUserRoles(oUser, oDatabase.Name)
                Next
            End If

            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, sProcName)
        End Try
    End Sub

#End Region

#Region " Shared helpers "

    ''' <summary>
    ''' Each helper here forwards to one framework or library member. Only NormalizeValue and
    ''' PumpMessagesOrExit read key1 and key2.
    ''' </summary>
    Friend Shared Function ContainsEntry(ByVal table As Hashtable, ByVal entryKey As Object, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return table.ContainsKey(entryKey)
    End Function

    Friend Shared Sub SaveSettings(ByVal settings As ApplicationSettingsBase, ByVal key1 As Integer, ByVal key2 As Integer)
        settings.Save()
    End Sub

    ''' <summary>
    ''' The key and IV lengths must be sizes the Rijndael algorithm accepts, otherwise
    ''' CreateDecryptor throws.
    ''' </summary>
    Friend Shared Function GetDecryptor(ByVal algorithm As RijndaelManaged, ByVal keyBytes As Byte(), ByVal ivBytes As Byte(), ByVal key1 As Integer, ByVal key2 As Integer) As ICryptoTransform
        Return algorithm.CreateDecryptor(keyBytes, ivBytes)
    End Function

    Friend Shared Function NormalizeValue(ByVal value As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' The case is chosen by the XOR of the two integers. For key1 100 and key2 15 the XOR is
        ' 107, giving lower case. For key1 100 and key2 8 it is 108, giving the directory part.
        Select Case key2 Xor key1
            Case 107
                Return value.ToLower()
            Case 108
                ' Path.GetDirectoryName drops the last path element, so C:\a\b.txt gives C:\a.
                Return Path.GetDirectoryName(value)
            Case Else
                ' ToString on a String returns the same text, and a Nothing value throws here.
                Return value.ToString()
        End Select
    End Function

    Friend Shared Function RunQuery(ByVal database As Database, ByVal query As String, ByVal key1 As Integer, ByVal key2 As Integer) As DataSet
        ' Runs the text against this database through SMO and returns every result set in one
        ' DataSet.
        Return database.ExecuteWithResults(query)
    End Function

    Friend Shared Function FormatDate(ByVal value As DateTime, ByVal dateFormat As DateFormat, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Uses the Visual Basic FormatDateTime function with the given named format.
        Return FormatDateTime(value, dateFormat)
    End Function

    Friend Shared Sub ClearList(ByVal list As SortedList, ByVal key1 As Integer, ByVal key2 As Integer)
        list.Clear()
    End Sub

    Friend Shared Sub PumpMessagesOrExit(ByVal key1 As Integer, ByVal key2 As Integer)
        ' When the XOR of the two integers is 62, for example key1 60 and key2 2, End stops the
        ' whole process at once. Any other pair only pumps pending window messages.
        If (key2 Xor key1) = 62 Then
            End
        Else
            Application.DoEvents()
        End If
    End Sub

    Friend Shared Function AddParagraph(ByVal area As S1RenderArea, ByVal text As String, ByVal paragraphStyle As Style, ByVal x As Unit, ByVal y As Unit, ByVal width As Unit, ByVal key1 As Integer, ByVal key2 As Integer) As RenderObject
        Return area.Paragraph(text, paragraphStyle, x, y, width)
    End Function

    Friend Shared Sub SetParentStyle(ByVal childStyle As Style, ByVal parentStyle As Style, ByVal key1 As Integer, ByVal key2 As Integer)
        childStyle.Parent = parentStyle
    End Sub

    Friend Shared Function GetVariantType(ByVal value As Object, ByVal key1 As Integer, ByVal key2 As Integer) As VariantType
        ' VarType reports the Visual Basic variant kind of the runtime value, for example
        ' VariantType.Integer for a boxed Integer.
        Return VarType(value)
    End Function

    Friend Shared Function GetExtendedProperties(ByVal role As DatabaseRole, ByVal key1 As Integer, ByVal key2 As Integer) As ExtendedPropertyCollection
        Return role.ExtendedProperties
    End Function

    Friend Shared Function GetPermissionType(ByVal permission As ServerPermissionInfo, ByVal key1 As Integer, ByVal key2 As Integer) As ServerPermissionSet
        Return permission.PermissionType
    End Function

    Friend Shared Function GetDataType(ByVal column As Column, ByVal key1 As Integer, ByVal key2 As Integer) As DataType
        Return column.DataType
    End Function

    Friend Shared Function GetDefaultValue(ByVal column As Column, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return column.Default
    End Function

    Friend Shared Function GetSchema(ByVal table As TableViewTableTypeBase, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return table.Schema
    End Function

    Friend Shared Sub ClearListeners(ByVal listeners As TraceListenerCollection, ByVal key1 As Integer, ByVal key2 As Integer)
        listeners.Clear()
    End Sub

    Friend Shared Sub SetImageAlign(ByVal button As ButtonBase, ByVal alignment As ContentAlignment, ByVal key1 As Integer, ByVal key2 As Integer)
        button.ImageAlign = alignment
    End Sub

    Friend Shared Sub SetFilterIndex(ByVal dialog As FileDialog, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        dialog.FilterIndex = index
    End Sub

    Friend Shared Sub SetBackColor(ByVal strip As ToolStrip, ByVal color As Color, ByVal key1 As Integer, ByVal key2 As Integer)
        strip.BackColor = color
    End Sub

    Friend Shared Sub AddItems(ByVal items As ToolStripItemCollection, ByVal newItems As ToolStripItem(), ByVal key1 As Integer, ByVal key2 As Integer)
        items.AddRange(newItems)
    End Sub

    Friend Shared Sub SetPanelWidth(ByVal panel As StatusBarPanel, ByVal width As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        panel.Width = width
    End Sub

    Friend Shared Sub SetPrinterName(ByVal document As S1PrintDocument, ByVal printerName As String, ByVal key1 As Integer, ByVal key2 As Integer)
        document.Printer = printerName
    End Sub

    Friend Shared Sub SetTextImageRelation(ByVal button As ButtonBase, ByVal relation As TextImageRelation, ByVal key1 As Integer, ByVal key2 As Integer)
        button.TextImageRelation = relation
    End Sub

    Friend Shared Sub SetBottomMargin(ByVal document As S1PrintDocument, ByVal margin As Unit, ByVal key1 As Integer, ByVal key2 As Integer)
        document.MarginBottom = margin
    End Sub

    Friend Shared Sub SetDecimalPlaces(ByVal upDown As NumericUpDown, ByVal places As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        upDown.DecimalPlaces = places
    End Sub

    Friend Shared Sub SetReadOnlyChecked(ByVal dialog As OpenFileDialog, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        dialog.ReadOnlyChecked = value
    End Sub

    Friend Shared Function IsSystemTrigger(ByVal trigger As DatabaseDdlTrigger, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return trigger.IsSystemObject
    End Function

    Friend Shared Function GetUserDefinedDataTypes(ByVal database As Database, ByVal key1 As Integer, ByVal key2 As Integer) As UserDefinedDataTypeCollection
        Return database.UserDefinedDataTypes
    End Function

    Friend Shared Sub DrawBorder(ByVal graphics As Graphics, ByVal pen As Pen, ByVal bounds As Rectangle, ByVal key1 As Integer, ByVal key2 As Integer)
        graphics.DrawRectangle(pen, bounds)
    End Sub

    Friend Shared Function FormatValue(ByVal value As Object, ByVal formatText As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Uses the Visual Basic Format function, so formatText follows Visual Basic format-string
        ' rules.
        Return Format(value, formatText)
    End Function

    Friend Shared Function JoinStrings(ByVal first As String, ByVal second As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' String.Concat treats Nothing as an empty string, so joining "a" with Nothing gives "a".
        Return String.Concat(first, second)
    End Function

    Friend Shared Function GetAppData(ByVal domain As AppDomain, ByVal name As String, ByVal key1 As Integer, ByVal key2 As Integer) As Object
        ' AppDomain.GetData returns Nothing when no data is stored under the name.
        Return domain.GetData(name)
    End Function

#End Region

End Class
