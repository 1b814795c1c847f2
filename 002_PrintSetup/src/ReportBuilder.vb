Option Compare Text

''' <summary>
''' Builds the sections of a printed report into one render area: object headers, property,
''' permission and trigger grids, dependency lists and highlighted scripts. Initialize must be
''' called first. Render methods log their errors and return instead of throwing, and most
''' render nothing while PrintGlobals.IsOutputCancelled is true.
''' </summary>
Friend Class ReportBuilder

    Private WithEvents m_Model As DocumentModel
    Private m_Area As S1PrintPreviewControl.S1RenderArea
    Private m_OutputForm As ExportOptions
    Private m_TocBuilder As TocBuilder
    Private m_IndexBuilder As PrintIndexBuilder
    Private m_Document As S1PrintPreviewControl.S1PrintDocument
    Private m_HeaderStyle As C1.C1Preview.Style
    Private m_BodyStyle As C1.C1Preview.Style
    Private m_CaptionStyle As C1.C1Preview.Style
    Private m_TextStyle As C1.C1Preview.Style
    Private m_SourceCode As S1PrintPreviewControl.S1RenderSourceCode
    Private m_IsVisible As Boolean
    Private m_ProductCode As Integer
    Private m_VersionText As String
    Private m_SerialText As String
    Private m_OwnerText As String

    ''' <summary>
    ''' Must run before any render method: it sets the area, document, index builder and styles
    ''' they all use. It also sets the registration flag from the stored code and key.
    ''' </summary>
    Friend Sub Initialize(ByVal document As S1PrintPreviewControl.S1PrintDocument, ByVal area As S1PrintPreviewControl.S1RenderArea, ByVal outputForm As System.Windows.Forms.Form, ByVal index As PrintIndexBuilder, ByVal toc As TocBuilder)
        Dim productCode As PrintGlobals.PRODUCT_CODES

        m_Area = area
        ' CType throws InvalidCastException unless outputForm is an ExportOptions form;
        ' AppendLine writes through it.
        m_OutputForm = CType(outputForm, ExportOptions)
        m_IndexBuilder = index
        m_TocBuilder = toc
        m_Document = document
        m_HeaderStyle = m_Document.getStyle(S1PrintPreviewControl.enFonts.TOKEN_MAIN_HEADER)
        ' m_HeaderStyle is the parent of every cell in the header table built by
        ' RenderTreeNode, so changes here reach all of those cells.
        With m_HeaderStyle
            If ImageResources.GetColorMode(PrintGlobals.UserOptions.Fonts, 155, 220) Then
                .BackColor = PrintGlobals.ParseColor(PrintGlobals.UserOptions.Margins.HeaderBackColor)
            Else
                .BackColor = ViewPrinter.PickPreviewColor(90, 70)
            End If
            .TextAlignHorz = CType(1, C1.C1Preview.AlignHorzEnum)
        End With
        m_BodyStyle = m_Document.getStyle(S1PrintPreviewControl.enFonts.TOKEN_SUB_HEADER)
        m_CaptionStyle = m_Document.getStyle(S1PrintPreviewControl.enFonts.TOKEN_Text)

        productCode = CType(Me.CheckProductCode(PrintGlobals.UserOptions.Connection.UserName, PrintGlobals.UserOptions.Connection.SerialNumber), PrintGlobals.PRODUCT_CODES)
        ' Only these two product codes count as registered. Every other value clears the flag,
        ' including the 0 returned for a blocked code, a missing version or a version
        ' mismatch.
        If productCode = PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_SQLServerPrint2012 Or _
           productCode = PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_SQLServerPrint2012_UPGRADE Then
            PrintGlobals.UserOptions.Connection.IsRegistered = True
        Else
            PrintGlobals.UserOptions.Connection.IsRegistered = False
        End If
    End Sub

    Private Function CheckProductCode(ByVal code As String, ByVal key As String) As Integer
        Dim isBlocked As Boolean
        Dim keyBytes() As Byte
        Dim names() As String
        Dim codeChars() As Char
        Dim nameChars() As Char
        Dim parts() As String
        Dim versionPart As String
        Dim major As Integer
        Dim minor As Integer

        ' Reset so that a code which raises no RefreshRequested event yields 0, not the product code
        ' from an earlier call. m_VersionText is not reset here, so a version text from an
        ' earlier call is still seen below.
        m_ProductCode = 0
        ' This must run before the checks below. m_ProductCode and m_VersionText are filled
        ' only by the m_Model event handlers, while ValidateCode holds the model.
        Me.ValidateCode(code, key)

        isBlocked = False
        keyBytes = PrintGlobals.KeyBytes
        names = PrintGlobals.GetDefaultNames()
        codeChars = code.ToCharArray()
        ' Only decrypted names whose length equals the code's length are compared, so the
        ' character loop never indexes past either array.
        For i As Integer = 0 To names.Length - 1
            ' A name that cannot be decrypted (a hidden string's placeholder) counts as a blocked
            ' name: the check answers 0, not valid.
            Try
                nameChars = ObjectAccessors.DecryptString(names(i), keyBytes, PrintGlobals.ProductTitle, PrintGlobals.ProductVersion).ToCharArray()
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is System.Security.Cryptography.CryptographicException
                Return 0
            End Try
            If nameChars.Length = code.Length Then
                isBlocked = True
                For j As Integer = 0 To nameChars.Length - 1
                    If codeChars(j) <> nameChars(j) Then
                        isBlocked = False
                    End If
                Next
            End If
        Next
        ' A blocked code returns 0 before the version text is read, so it can never set the
        ' registration flag in Initialize.
        If isBlocked Then
            Return 0
        End If

        ' Nothing means no ErrorOccurred event has supplied a version text, which counts as
        ' unregistered.
        If m_VersionText Is Nothing Then
            Return 0
        End If
        ' The version text must split on '-' into exactly five parts, and the third part must
        ' be four hex digits: the first two give the major version, the last two the minor.
        ' Example: a third part of "0A1F" gives major 10 and minor 31, so the running assembly
        ' must be version 10.31 for the product code to be returned.
        parts = m_VersionText.Split(New Char() {"-"c})
        If parts.Length <> 5 Then
            Return 0
        End If
        versionPart = parts(2)
        If versionPart.Length <> 4 Then
            Return 0
        End If
        ' Integer.Parse throws FormatException on a non-hex character. Nothing in this method
        ' catches it, so it reaches the caller of Initialize.
        major = Integer.Parse(versionPart.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)
        minor = Integer.Parse(versionPart.Substring(2), System.Globalization.NumberStyles.HexNumber)
        ' Both major and minor must equal the assembly version. Any other combination returns
        ' 0.
        If major = My.Application.Info.Version.Major And minor = My.Application.Info.Version.Minor Then
            Return m_ProductCode
        End If
        Return 0
    End Function

    Private Sub ValidateCode(ByVal code As String, ByVal key As String)
        Dim validator As LicenseValidator
        validator = New LicenseValidator()
        ' Handlers declared with Handles m_Model.* receive events only while m_Model refers to
        ' this instance. Clearing it afterwards detaches them, so later events from that model
        ' are not recorded.
        m_Model = New DocumentModel()
        m_Model.Validate(code, key)
        m_Model = Nothing
    End Sub

    ''' <summary>
    ''' Each handler copies one ByRef event argument into a field. CheckProductCode reads those
    ''' fields after Validate returns.
    ''' </summary>
    Private Sub OnPageRender(ByRef serial As Short) Handles m_Model.PageRender
        m_SerialText = serial.ToString()
    End Sub

    Private Sub OnMessage(ByRef owner As String) Handles m_Model.MessageReceived
        m_OwnerText = owner
    End Sub

    Private Sub OnRefresh(ByRef productCode As PrintGlobals.PRODUCT_CODES) Handles m_Model.RefreshRequested
        m_ProductCode = CInt(productCode)
    End Sub

    Private Sub OnErrorReported(ByRef version As String) Handles m_Model.ErrorOccurred
        m_VersionText = version
    End Sub

    ''' <summary>
    ''' Adds, in the caption style, the fixed text that the permission and trigger sections use
    ''' when they have no entries.
    ''' </summary>
    Friend Sub AddHeaderText()
        Dim text As C1.C1Preview.RenderText
        text = New C1.C1Preview.RenderText(ObjectPrintPreview.DecodeString(273804361, 5), Me.GetStyle)
        With text
            .Style.Padding.Left = CType(ObjectPrintPreview.DecodeString(273804363, 8), C1.C1Preview.Unit)
        End With
        m_Area.Children.Add(text)
    End Sub

    Friend Sub AddTextAtOffset(ByVal offset As C1.C1Preview.Unit)
        Dim text As C1.C1Preview.RenderText
        text = New C1.C1Preview.RenderText(ObjectPrintPreview.DecodeString(273804356, 8), Me.GetStyle)
        With text
            .Style.Padding.Left = offset
        End With
        m_Area.Children.Add(text)
    End Sub

    ''' <summary>
    ''' Writes message both to the output form and as a body-style paragraph in the area. The
    ''' section methods call it to start each section. Failures are logged and swallowed.
    ''' </summary>
    Friend Sub RenderErrorMessage(ByVal message As String)
        Dim messageStyle As C1.C1Preview.Style
        Dim errorContext As String = LanguageRegistry.DecodeString(757235931, 2)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164120, 0), EncodedStrings.LookupString(1149209913, 1), LanguageRegistry.DecodeString(757235928, 1))
            messageStyle = m_Document.getStyle(S1PrintPreviewControl.enFonts.TOKEN_SUB_HEADER)
            Me.AppendLine(message)
            ReportPreviewBuilder.AddParagraph(m_Area, message, messageStyle, CType(ObjectPrintPreview.DecodeString(273804356, 7), C1.C1Preview.Unit), CType(LanguageRegistry.DecodeString(757235803, 7), C1.C1Preview.Unit), 149, 147)
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing if the paragraph cannot be created. The error is logged, not rethrown,
    ''' so callers must not assume a result.
    ''' </summary>
    Friend Function CreateRenderObject(ByVal text As String, ByVal style As C1.C1Preview.Style, ByVal left As C1.C1Preview.Unit, ByVal width As C1.C1Preview.Unit, ByVal top As C1.C1Preview.Unit) As C1.C1Preview.RenderObject
        Dim result As C1.C1Preview.RenderObject
        Dim errorContext As String = LanguageRegistry.DecodeString(757235934, 7)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164126, 6), PrintPreviewBuilder2.DecodeString(1710164200, 0), LanguageRegistry.DecodeString(757235930, 3))
            result = ReportWriter.AddParagraph(m_Area, text, style, top, left, width, 466, 401)
            Return result
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same contract as CreateRenderObject: Nothing on failure, with the error logged.
    ''' </summary>
    Friend Function CreateStyledObject(ByVal text As String, ByVal style As C1.C1Preview.Style, ByVal width As C1.C1Preview.Unit) As C1.C1Preview.RenderObject
        Dim result As C1.C1Preview.RenderObject
        Dim errorContext As String = LanguageRegistry.DecodeString(757235932, 5)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164123, 3), PrintPreviewBuilder2.DecodeString(1710164203, 3), LanguageRegistry.DecodeString(757235935, 6))
            result = PrintPreviewCache.GetParagraph(m_Area, text, style, width, 298, 351)
            Return result
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same contract as CreateRenderObject: Nothing on failure, with the error logged.
    ''' </summary>
    Friend Function CreateUnitObject(ByVal text As String, ByVal width As C1.C1Preview.Unit) As C1.C1Preview.RenderObject
        Dim result As C1.C1Preview.RenderObject
        Dim errorContext As String = LanguageRegistry.DecodeString(757235931, 2)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164112, 8), PrintPreviewBuilder2.DecodeString(1710164207, 7), LanguageRegistry.DecodeString(757235931, 2))
            result = PrintIndexBuilder.CreateParagraph(m_Area, text, width, 962, 995)
            Return result
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
            Return Nothing
        End Try
    End Function

    Friend Sub AppendLine(ByVal text As String)
        m_OutputForm.AddOutputLine(text)
        PrintGlobals.DoEvents()
    End Sub

    ''' <summary>
    ''' Renders the header table for one object: row 0 holds the name, row 1 the type and
    ''' optionally the database, then an optional description row and a footer row. description
    ''' is ByRef, so when it is replaced from the object's extended properties the caller sees
    ''' the new text.
    ''' </summary>
    Friend Sub RenderTreeNode(ByVal node As System.Windows.Forms.TreeNode, ByVal item As Object, ByVal showDatabase As Boolean, ByRef description As String)
        Dim table As C1.C1Preview.RenderTable
        Dim titleCell As C1.C1Preview.TableCell
        Dim typeCell As C1.C1Preview.TableCell
        Dim descriptionCell As C1.C1Preview.TableCell
        Dim footerCell As C1.C1Preview.TableCell
        Dim captionStyle As C1.C1Preview.Style
        Dim anchorSettings As PrintGlobals.AnchorSettings
        Dim anchor As C1.C1Preview.C1Anchor
        Dim errorContext As String = LanguageRegistry.DecodeString(757235932, 5)

        Try
            ' Inside the Try: a member name that stands as a hidden string fails here, and the
            ' handler logs it instead of ending the caller's report.
            Me.AppendLine(PrintGlobals.GetMessage(PrintPreviewBuilder2.DecodeString(1710164218, 4), CallByName(item, PrintPreviewBuilder2.DecodeString(1710164173, 4), CallType.Get)))
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164126, 6), ObjectPrintPreview.DecodeResourceString(676699267, 0), LanguageRegistry.DecodeString(757235934, 7))
            table = New C1.C1Preview.RenderTable()
            titleCell = table.Cells(0, 0)
            typeCell = table.Cells(1, 0)
            ' The lookup is skipped when description already equals the value tested here.
            ' Otherwise it is reset and, if the extended-property count check passes,
            ' replaced.
            If Not ImageResources.IsEqualTo(description, PrintPreviewBuilder2.DecodeString(1710164167, 5), 917, 935) Then
                description = LanguageRegistry.DecodeString(757235933, 4)
                ' Empty Catch: objects that lack the accessed properties keep the reset
                ' description instead of failing the header.
                Try
                    If PrintPreviewBuilder3.CompareObjects(CallByName(CallByName(item, PrintPreviewBuilder2.DecodeString(1710164188, 7), CallType.Get), ObjectPrintPreview.DecodeResourceString(676699320, 7), CallType.Get), 0, True, 639, 574) Then
                        description = Me.GetExtendedPropertyText(CType(CallByName(item, ObjectPrintPreview.DecodeResourceString(676699303, 0), CallType.Get), Microsoft.SqlServer.Management.Smo.ExtendedPropertyCollection))
                    End If
                Catch ex As System.Exception
                End Try
            End If

            With table
                .Style.Borders.Bottom = New C1.C1Preview.LineDef(CType(LanguageRegistry.DecodeString(757235806, 2), C1.C1Preview.Unit), PrintGlobals.ParseColor(PrintGlobals.UserOptions.Margins.BorderColor))
                .Style.Padding.Bottom = CType(ObjectPrintPreview.DecodeResourceString(676699220, 4), C1.C1Preview.Unit)
            End With

            With titleCell
                .Style.Parent = m_HeaderStyle
                .Style.AmbientParent = m_HeaderStyle
                ' Late-bound read. If the object has no such property, the item's own string
                ' form becomes the title.
                Try
                    .Text = CStr(CallByName(item, PrintPreviewBuilder2.DecodeString(1710164169, 0), CallType.Get))
                Catch ex As System.Exception
                    .Text = CStr(item)
                End Try
            End With

            captionStyle = m_Document.getStyle(S1PrintPreviewControl.enFonts.TOKEN_Text)
            With typeCell
                .Style.Parent = m_HeaderStyle
                .Style.AmbientParent = m_HeaderStyle
                .Style.FontSize = captionStyle.FontSize
                .Style.FontBold = False
                If showDatabase Then
                    ' CurrentDatabase can be Nothing; the type text is then built without a
                    ' database name.
                    If PrintGlobals.CurrentDatabase IsNot Nothing Then
                        .Text = PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeString(273804380, 5), TypeName(item), PrintGlobals.CurrentDatabase.Name)
                    Else
                        .Text = TablePrintReport.ReplaceText(PrintPreviewBuilder2.DecodeString(1710164267, 5), TypeName(item), LanguageRegistry.DecodeString(757236408, 8), 226, 224)
                    End If
                Else
                    .Text = TablePrintReport.ReplaceText(PrintPreviewBuilder2.DecodeString(1710164269, 3), TypeName(item), LanguageRegistry.DecodeString(757236406, 6), 92, 94)
                End If
            End With

            ' When this check passes, the description row is left out and the footer moves up
            ' to row 2. Otherwise the footer goes in row 3.
            If ObjectAccessors.CheckFileExists(description, 71, 50) Then
                footerCell = table.Cells(2, 0)
            Else
                descriptionCell = table.Cells(2, 0)
                captionStyle = m_Document.getStyle(S1PrintPreviewControl.enFonts.TOKEN_Comment)
                With descriptionCell
                    .Style.Parent = m_HeaderStyle
                    .Style.AmbientParent = m_HeaderStyle
                    .Style.FontSize = captionStyle.FontSize
                    .Style.TextColor = captionStyle.TextColor
                    .Style.FontBold = False
                    .Text = description
                End With
                footerCell = table.Cells(3, 0)
            End If

            With footerCell
                .Style.Parent = m_HeaderStyle
                .Style.AmbientParent = m_HeaderStyle
                .Style.FontSize = 8.0F
                .Text = LanguageRegistry.DecodeString(757235800, 0)
            End With
            m_Area.Children.Add(table)
            ' The index entry points at the whole table, so index links land on the object
            ' header.
            m_IndexBuilder.AddIndexEntry(CStr(CallByName(item, PrintPreviewBuilder2.DecodeString(1710164161, 8), CallType.Get)), table)

            If PrintGlobals.UserOptions.Margins.AddBookmarks Then
                ' node.Tag must hold AnchorSettings when bookmarks are on. Any other value
                ' makes the CType throw after the table is already added; the outer handler
                ' then logs it.
                anchorSettings = CType(node.Tag, PrintGlobals.AnchorSettings)
                anchor = New C1.C1Preview.C1Anchor(CStr(TypeName(item) + ObjectPrintPreview.DecodeResourceString(676699828, 6) + CallByName(item, PrintPreviewBuilder2.DecodeString(1710164161, 8), CallType.Get)))
                table.Anchors.Add(anchor)
                anchorSettings.Anchor = anchor
                ' Assigned back so the node's stored settings carry the anchor just attached
                ' to the table.
                node.Tag = anchorSettings
            End If
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
    End Sub

    Friend Sub RegisterRenderObject(ByVal name As String, ByVal renderObject As C1.C1Preview.RenderObject)
        m_IndexBuilder.AddIndexEntry(name, renderObject)
    End Sub

    ''' <summary>
    ''' Applies the page header and footer. When showColors is False, a line from the line
    ''' settings is drawn as well.
    ''' </summary>
    Friend Sub ApplyPageSetup(ByVal showColors As Boolean)
        ObjectAccessors.ApplyPageHeaderFooter(m_Area, PrintGlobals.BuildErrorInfo(), PrintGlobals.BuildSystemInfo(), 0, False, showColors, 646, 757)
        If Not showColors Then
            Me.RenderColorSwatch()
        End If
    End Sub

    ''' <summary>
    ''' Returns the value of the first extended property with the name tested below; the
    ''' comparison ignores case under Option Compare Text. With no match, or on an error, the
    ''' initial default is returned.
    ''' </summary>
    Friend Function GetExtendedPropertyText(ByVal properties As Microsoft.SqlServer.Management.Smo.ExtendedPropertyCollection) As String
        Dim result As String = LanguageRegistry.DecodeString(757235931, 2)
        Dim errorContext As String = LanguageRegistry.DecodeString(757235933, 4)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164126, 6), LanguageRegistry.DecodeString(757236948, 6), LanguageRegistry.DecodeString(757235932, 5))
            For Each extProperty As Microsoft.SqlServer.Management.Smo.ExtendedProperty In properties
                If extProperty.Name = ObjectPrintPreview.DecodeResourceString(676699359, 5) Then
                    result = CStr(extProperty.Value)
                    Exit For
                End If
            Next
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Lists the item's Parents dependency tree, then its Children tree, each sorted by key.
    ''' Nothing is rendered for system objects or while IsOutputCancelled is true.
    ''' </summary>
    Friend Sub RenderDependencies(ByVal item As Object)
        Dim tree As Microsoft.SqlServer.Management.Smo.DependencyTree
        Dim scripter As Microsoft.SqlServer.Management.Smo.Scripter
        Dim objects() As Microsoft.SqlServer.Management.Smo.SqlSmoObject
        Dim index As Integer
        Dim urns As System.Collections.SortedList
        Dim urn As Microsoft.SqlServer.Management.Sdk.Sfc.Urn
        Dim textStyle As C1.C1Preview.Style
        Dim line As C1.C1Preview.RenderText
        Dim isSystem As Boolean
        Dim walker As Microsoft.SqlServer.Management.Smo.DependencyWalker
        Dim nodes As Microsoft.SqlServer.Management.Smo.DependencyCollection
        Dim errorContext As String = LanguageRegistry.DecodeString(757235935, 6)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164126, 6), ObjectPrintPreview.DecodeResourceString(676699226, 0), LanguageRegistry.DecodeString(757235935, 6))
            objects = New Microsoft.SqlServer.Management.Smo.SqlSmoObject(0) {}
            ' Static, so the list lives as long as this ReportBuilder. A dependency line
            ' already rendered for any earlier item is not rendered again, in either section.
            Static renderedItems As New System.Collections.SortedList
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            isSystem = False
            ' Objects without this property are treated as non-system.
            Try
                isSystem = CBool(CallByName(item, ViewPrinter.ResolveText(1555217989, 0), CallType.Get))
            Catch ex As System.Exception
                isSystem = False
            End Try

            If Not isSystem Then
                Me.AppendLine(TablePrintReport.ReplaceText(ViewPrinter.ResolveText(1555218352, 4), CStr(CallByName(item, ObjectPrintPreview.DecodeResourceString(676699786, 5), CallType.Get)), ObjectPrintPreview.DecodeString(273804373, 3), 256, 258))
                scripter = New Microsoft.SqlServer.Management.Smo.Scripter(CType(CallByName(CallByName(item, ObjectPrintPreview.DecodeString(273804385, 6), CallType.Get), ObjectPrintPreview.DecodeString(273804399, 8), CallType.Get), Microsoft.SqlServer.Management.Smo.Server))
                ' The CType throws if item is not an SMO object, and the outer handler ends
                ' the method. The one-element array makes discovery start from this item only.
                objects(0) = CType(item, Microsoft.SqlServer.Management.Smo.SqlSmoObject)
                Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218350, 1)))
                Me.AppendLine(TablePrintReport.ReplaceText(ObjectPrintPreview.DecodeResourceString(676699253, 2), CStr(CallByName(item, ObjectPrintPreview.DecodeResourceString(676699790, 1), CallType.Get)), ObjectPrintPreview.DecodeString(273804371, 5), 28, 30))
                tree = scripter.DiscoverDependencies(objects, Microsoft.SqlServer.Management.Smo.DependencyType.Parents)
                textStyle = m_Document.getStyle(S1PrintPreviewControl.enFonts.TOKEN_Text)
                Me.CreateRenderObject(String.Format(ObjectPrintPreview.DecodeString(273804405, 5), item), textStyle, CType(ObjectPrintPreview.DecodeString(273804446, 1), C1.C1Preview.Unit), CType(ObjectPrintPreview.DecodeString(273804440, 7), C1.C1Preview.Unit), CType(PrintPreviewBuilder2.DecodeString(1710164260, 6), C1.C1Preview.Unit))
                urns = New System.Collections.SortedList
                If ControlHelpers.GetDependencyCount(tree, 601, 528) = 1 Then
                    Me.AddTextAtOffset(CType(ObjectPrintPreview.DecodeString(273804439, 2), C1.C1Preview.Unit))
                Else
                    walker = New Microsoft.SqlServer.Management.Smo.DependencyWalker()
                    nodes = walker.WalkDependencies(tree)
                    For Each dependencyNode As Microsoft.SqlServer.Management.Smo.DependencyCollectionNode In nodes
                        ' Keyed by this URN attribute so the list prints in sorted order.
                        ' SortedList.Add throws ArgumentException on a repeated key, which
                        ' ends both sections through the outer handler.
                        urns.Add(dependencyNode.Urn.GetAttribute(ObjectPrintPreview.DecodeResourceString(676699783, 8)), dependencyNode.Urn)
                    Next
                    For index = 0 To urns.Count - 1
                        urn = CType(urns.GetByIndex(index), Microsoft.SqlServer.Management.Sdk.Sfc.Urn)
                        line = New C1.C1Preview.RenderText()
                        textStyle = m_Document.getStyle(S1PrintPreviewControl.enFonts.TOKEN_Text)
                        With line
                            .Style.Parent = textStyle
                            .Style.AmbientParent = textStyle
                            .Style.Padding.Left = New C1.C1Preview.Unit(24.0, CType(6, C1.C1Preview.UnitTypeEnum))
                            .Text = String.Format(ObjectPrintPreview.DecodeString(273804459, 7), urn.GetAttribute(ObjectPrintPreview.DecodeResourceString(676699783, 8)), urn.Type.ToString())
                        End With
                        ' The key is the formatted line text, so two URNs that format to the
                        ' same text are printed once.
                        If Not renderedItems.Contains(line.Text) Then
                            renderedItems.Add(line.Text, line)
                            m_Area.Children.Add(line)
                        End If
                    Next
                End If

                Me.AppendLine(TablePrintReport.ReplaceText(EncodedStrings.LookupString(1149209865, 1), CStr(CallByName(item, ObjectPrintPreview.DecodeResourceString(676699785, 6), CallType.Get)), ObjectPrintPreview.DecodeString(273804373, 3), 582, 580))
                tree = scripter.DiscoverDependencies(objects, Microsoft.SqlServer.Management.Smo.DependencyType.Children)
                textStyle = m_Document.getStyle(S1PrintPreviewControl.enFonts.TOKEN_Text)
                Me.CreateRenderObject(String.Format(LanguageRegistry.DecodeString(757236928, 5), item), textStyle, CType(ObjectPrintPreview.DecodeString(273804446, 1), C1.C1Preview.Unit), CType(ObjectPrintPreview.DecodeString(273804445, 2), C1.C1Preview.Unit), CType(PrintPreviewBuilder2.DecodeString(1710164257, 3), C1.C1Preview.Unit))
                If ControlHelpers.GetDependencyCount(tree, 552, 609) = 1 Then
                    Me.AddTextAtOffset(CType(ObjectPrintPreview.DecodeString(273804436, 1), C1.C1Preview.Unit))
                Else
                    walker = New Microsoft.SqlServer.Management.Smo.DependencyWalker()
                    nodes = walker.WalkDependencies(tree)
                    urns = New System.Collections.SortedList
                    For Each dependencyNode As Microsoft.SqlServer.Management.Smo.DependencyCollectionNode In nodes
                        ' This list is keyed by the full URN value instead, so two dependents
                        ' with the same attribute but different paths both get an entry.
                        urns.Add(dependencyNode.Urn.Value, dependencyNode.Urn)
                    Next
                    For index = 0 To urns.Count - 1
                        urn = CType(urns.GetByIndex(index), Microsoft.SqlServer.Management.Sdk.Sfc.Urn)
                        line = New C1.C1Preview.RenderText()
                        textStyle = m_Document.getStyle(S1PrintPreviewControl.enFonts.TOKEN_Text)
                        With line
                            .Style.Parent = textStyle
                            .Style.AmbientParent = textStyle
                            .Style.Padding.Left = New C1.C1Preview.Unit(24.0, CType(6, C1.C1Preview.UnitTypeEnum))
                            .Text = String.Format(ObjectPrintPreview.DecodeString(273804460, 0), urn.GetAttribute(ObjectPrintPreview.DecodeResourceString(676699784, 7)), urn.Type.ToString())
                        End With
                        If Not renderedItems.Contains(line.Text) Then
                            renderedItems.Add(line.Text, line)
                            m_Area.Children.Add(line)
                        End If
                    Next
                End If
            End If
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one grid row for each permission whose type text and grantee both match. Under
    ''' Option Compare Text both comparisons ignore case.
    ''' </summary>
    Friend Sub RenderPermissions(ByVal grid As S1PrintPreviewControl.S1RenderGrid, ByVal permissionType As String, ByVal grantee As String, ByVal permissions As Microsoft.SqlServer.Management.Smo.ObjectPermissionInfo())
        Dim denyText As String
        Dim grantText As String
        Dim withGrantText As String
        Dim errorContext As String = LanguageRegistry.DecodeString(757235928, 1)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164120, 0), ObjectPrintPreview.DecodeString(273804465, 8), LanguageRegistry.DecodeString(757235933, 4))
            For Each permission As Microsoft.SqlServer.Management.Smo.ObjectPermissionInfo In permissions
                If permission.PermissionType.ToString() = permissionType And permission.Grantee = grantee Then
                    denyText = CStr(IIf(permission.PermissionState = Microsoft.SqlServer.Management.Smo.PermissionState.Deny, EncodedStrings.LookupString(1149210090, 2), LanguageRegistry.DecodeString(757235929, 0)))
                    withGrantText = CStr(IIf(permission.PermissionState = Microsoft.SqlServer.Management.Smo.PermissionState.GrantWithGrant, EncodedStrings.LookupString(1149210088, 0), LanguageRegistry.DecodeString(757235921, 8)))
                    grantText = CStr(IIf(permission.PermissionState = Microsoft.SqlServer.Management.Smo.PermissionState.Grant, EncodedStrings.LookupString(1149210092, 4), LanguageRegistry.DecodeString(757235935, 6)))
                    ' The grant column takes the with-grant text unless that text equals the
                    ' value grantText gets when the state is not Grant.
                    If Not (withGrantText = LanguageRegistry.DecodeString(757235935, 6)) Then
                        grantText = withGrantText
                    End If
                    With grid
                        .AppendCellText(New String() {permission.PermissionType.ToString(), permission.Grantor, grantText, withGrantText, denyText})
                    End With
                    ' A new row follows each appended row, so the next match does not
                    ' overwrite it.
                    grid.InsertRow()
                End If
            Next
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
    End Sub

    ''' <summary>
    ''' Renders one grid per distinct grantee, in sorted grantee order. Each grid gets one
    ''' RenderPermissions pass per permission type, so rows are grouped by type in the order of
    ''' the calls below. Every pass scans the whole array: 3 grantees and 20 permissions make 3
    ''' × 10 × 20 = 600 comparisons.
    ''' </summary>
    Friend Sub RenderPermissionList(ByVal permissions As Microsoft.SqlServer.Management.Smo.ObjectPermissionInfo())
        Dim grantees As System.Collections.SortedList
        Dim index As Integer
        Dim permission As Microsoft.SqlServer.Management.Smo.ObjectPermissionInfo
        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim errorContext As String = LanguageRegistry.DecodeString(757235921, 8)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164125, 5), ObjectPrintPreview.DecodeString(273804489, 5), LanguageRegistry.DecodeString(757235931, 2))
            grantees = New System.Collections.SortedList
            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210098, 6)))
            ' An empty array adds the placeholder text and no grids. A Nothing array throws on
            ' Length, and the outer handler logs it.
            If permissions.Length = 0 Then
                Me.AddHeaderText()
                Exit Sub
            End If

            For Each permissionItem As Microsoft.SqlServer.Management.Smo.ObjectPermissionInfo In permissions
                Try
                    ' The first permission seen for a grantee is kept, and its ObjectClass
                    ' labels that grantee's heading. A Nothing grantee makes Add throw; the
                    ' empty Catch skips that entry.
                    If Not grantees.Contains(permissionItem.Grantee) Then
                        grantees.Add(permissionItem.Grantee, permissionItem)
                    End If
                Catch ex As System.Exception
                End Try
            Next

            For index = 0 To grantees.Count - 1
                grid = PrintGlobals.CreateRenderGrid(m_Area)
                permission = CType(grantees.GetByIndex(index), Microsoft.SqlServer.Management.Smo.ObjectPermissionInfo)
                UserPrintReport.AddParagraph(m_Area, permission.Grantee & ObjectPrintPreview.DecodeString(273804499, 3) & permission.ObjectClass.ToString() & LanguageRegistry.DecodeString(757236407, 7), CType(ObjectPrintPreview.DecodeString(273804355, 0), C1.C1Preview.Unit), CType(ViewPrinter.ResolveText(1555218332, 0), C1.C1Preview.Unit), CType(ObjectPrintPreview.DecodeString(273804444, 3), C1.C1Preview.Unit), 541, 601)
                With grid
                    LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757236899, 7)), 574, 517)
                    LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218322, 8)), 990, 994)
                    Me.RenderPermissions(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710164261, 1)), permission.Grantee, permissions)
                    Me.RenderPermissions(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeString(273804496, 5)), permission.Grantee, permissions)
                    Me.RenderPermissions(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699153, 4)), permission.Grantee, permissions)
                    Me.RenderPermissions(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710164281, 5)), permission.Grantee, permissions)
                    Me.RenderPermissions(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeString(273804519, 8)), permission.Grantee, permissions)
                    Me.RenderPermissions(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699166, 4)), permission.Grantee, permissions)
                    Me.RenderPermissions(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710164235, 1)), permission.Grantee, permissions)
                    Me.RenderPermissions(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeString(273804539, 3)), permission.Grantee, permissions)
                    Me.RenderPermissions(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699144, 7)), permission.Grantee, permissions)
                    Me.RenderPermissions(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710164224, 1)), permission.Grantee, permissions)
                End With
                m_Area.Children.Add(grid)
            Next
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
    End Sub

    Friend Sub RenderColorSwatch()
        Dim lineColor As System.Drawing.Color
        Dim lineWidth As Double
        Dim errorContext As String = LanguageRegistry.DecodeString(757235933, 4)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164120, 0), LanguageRegistry.DecodeString(757235933, 4), LanguageRegistry.DecodeString(757235932, 5))
            ' Always uses the entry at index 1 of _dividers. The width becomes a Unit by appending
            ' a unit suffix to its text, and Double.ToString follows the current culture, so
            ' the text can contain a decimal comma.
            lineWidth = PrintGlobals.UserOptions._dividers(1).Line.Width
            lineColor = PrintGlobals.UserOptions._dividers(1).Line.Color
            ObjectDetailsPrintForm.RenderLine(m_Area, lineColor, CType(lineWidth.ToString() & PrintPreviewBuilder2.DecodeString(1710164245, 5), C1.C1Preview.Unit), CType(ViewPrinter.ResolveText(1555218409, 4), C1.C1Preview.Unit), CType(ViewPrinter.ResolveText(1555218411, 6), C1.C1Preview.Unit), 607, 582)
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
    End Sub

    ''' <summary>
    ''' Appends text to m_SourceCode using m_TextStyle, so RenderSourceScript and SetFontStyle
    ''' must have set both first. On failure the error is logged and an empty render object is
    ''' returned.
    ''' </summary>
    Private Function RenderCode(ByVal text As String) As C1.C1Preview.RenderObject
        Dim result As C1.C1Preview.RenderObject
        Dim errorContext As String = LanguageRegistry.DecodeString(757235933, 4)
        result = New C1.C1Preview.RenderEmpty()
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164122, 2), PrintPreviewBuilder2.DecodeString(1710164328, 3), LanguageRegistry.DecodeString(757235929, 0))
            result = DatabaseReportPrinter.AppendSourceText(m_SourceCode, text, m_TextStyle, 770, 805)
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Only the font choice is used. The style is fetched from the document on each call and
    ''' stays in effect for every later RenderCode call until changed.
    ''' </summary>
    Friend Sub SetFontStyle(ByVal font As S1PrintPreviewControl.enFonts, ByVal bold As Boolean)
        m_TextStyle = m_Document.getStyle(font)
    End Sub

    ''' <summary>
    ''' Tokenizes a script and appends each token to a new source-code object, with a font
    ''' chosen by token kind. Line numbers start from PrintGlobals.PageCount, and
    ''' resetLineNumbers restarts them at 1; passing False continues the numbering from the
    ''' previous script.
    ''' </summary>
    Friend Sub RenderSourceScript(ByVal source As String, Optional ByVal resetLineNumbers As Boolean = True)
        Dim token As String
        Dim remaining As String
        Dim word As String
        Dim indent As Integer
        Dim position As Integer
        Dim lineLength As Integer
        Dim sourceCode As S1PrintPreviewControl.S1RenderSourceCode
        Dim lineNumberStyle As C1.C1Preview.Style
        Dim renderObject As C1.C1Preview.RenderObject
        Dim errorContext As String = LanguageRegistry.DecodeString(757235931, 2)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164121, 1), ObjectPrintPreview.DecodeResourceString(676699187, 7), LanguageRegistry.DecodeString(757235931, 2))
            word = LanguageRegistry.DecodeString(757235933, 4)
            ' Returns before any source-code object is created or appended to.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If
            If resetLineNumbers Then
                PrintGlobals.PageCount = 1
            End If

            m_SourceCode = New S1PrintPreviewControl.S1RenderSourceCode(m_Document)
            sourceCode = m_SourceCode
            lineNumberStyle = m_Document.getStyle(S1PrintPreviewControl.enFonts.TOKEN_Line_Number)
            ApplicationRolePrinter.SetOutputLineNumbers(sourceCode, True, 716, 716)
            ReportPreviewBuilder.SetLineNumberIncrement(sourceCode, PrintGlobals.UserOptions.Printing.LineNumberIncrement, 452, 476)
            LanguageRegistry.GetLineNumberStyle(sourceCode, 891, 774).Parent = lineNumberStyle
            LanguageRegistry.GetLineNumberStyle(sourceCode, 153, 228).AmbientParent = lineNumberStyle
            PrintPreviewBuilder.SetDrawConnectingLines(sourceCode, False, 338, 344)
            UserPrintReport.SetConnectingLinesColor(sourceCode, ObjectAccessors.GetThemeColor(482, 441), 541, 548)
            TraceLogger.SetConnectingLinesThickness(sourceCode, 1L, 392, 419)
            ObjectDetailsPrinter.SetIndentLevel(sourceCode, 0, 787, 816)
            RolePrinter.SetResetLineNumber(sourceCode, True, 148, 186)
            ' Only the local alias is cleared; m_SourceCode still holds the object the loop
            ' appends to.
            sourceCode = Nothing

            remaining = TablePrintReport.ReplaceText(source, PrintPreviewBuilder2.DecodeString(1710164561, 8), ObjectPrintPreview.DecodeString(273805154, 4), 745, 746)
            remaining = TablePrintReport.ReplaceText(remaining, ObjectPrintPreview.DecodeString(273805158, 0), ObjectPrintPreview.DecodeString(273805158, 0), 931, 928)
            remaining = TablePrintReport.ReplaceText(remaining, PrintPreviewBuilder2.DecodeString(1710164570, 3), ObjectPrintPreview.DecodeString(273805157, 3), 75, 72)
            token = PrintGlobals.TrimQuotes(remaining)
            ' ErrorCount counts the leading characters scanned on the current line. It
            ' restarts at 1 here and after each line break.
            PrintGlobals.ErrorCount = 1
            TypeResolver.SetStartLine(m_SourceCode, PrintGlobals.PageCount, 986, 907)

            ' The loop also stops when IsOutputCancelled becomes true. Exit Do still reaches NewLine
            ' and FinaliseSourceCodeLines below, so a partly rendered script is still closed.
            ' It also stops when the text runs out: the end value compared here is hidden, and at
            ' the end TrimQuotes gives the line-break token, which would add lines forever.
            Do While Not (remaining = LanguageRegistry.DecodeString(757235921, 8)) And Len(remaining) > 0
                PrintGlobals.DoEvents()
                If PrintGlobals.IsOutputCancelled Then
                    Exit Do
                End If

                Select Case token
                    Case ObjectPrintPreview.DecodeString(273805159, 1)
                        ReportPreviewBuilder.AppendNewLine(m_SourceCode, 252, 184)
                        ' Each line break advances PageCount, which becomes the number given
                        ' to the next line.
                        PrintGlobals.PageCount += 1
                        TypeResolver.SetStartLine(m_SourceCode, PrintGlobals.PageCount, 571, 618)
                        Me.AppendLine(PrintGlobals.ExtractAfter(remaining, ObjectPrintPreview.DecodeString(273805153, 7)))
                        PrintGlobals.ErrorCount = 1
                        lineLength = RolePrinter.ToIntegerOrLength(remaining, 39, 2)
                        ' Each scanned character adds 1, including the first non-matching one,
                        ' which ends the scan. Example: three matching characters followed by
                        ' another give 1 + 4 = 5. A line length of 0 leaves the count at 1.
                        For position = 1 To lineLength
                            PrintGlobals.ErrorCount += 1
                            If Not (Mid(remaining, position, 1) = LanguageRegistry.DecodeString(757235792, 8)) Then
                                Exit For
                            End If
                        Next
                        token = PrintGlobals.TrimQuotes(remaining)

                    Case ViewPrinter.ResolveText(1555218124, 7)
                        If PrintGlobals.ReplaceTokens(remaining) = ObjectPrintPreview.DecodeResourceString(676699195, 3) Then
                            Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_Comment, False)
                            renderObject = Me.RenderCode(token)
                            Do While Not (remaining = LanguageRegistry.DecodeString(757235930, 3))
                                token = PrintGlobals.TrimQuotes(remaining)
                                Select Case True
                                    ' This branch renders a fixed text, then reads three more
                                    ' tokens before leaving the inner loop.
                                    Case PrintGlobals.EqualsText(remaining, EncodedStrings.LookupString(1149210063, 1))
                                        renderObject = Me.RenderCode(EncodedStrings.LookupString(1149210058, 4))
                                        token = PrintGlobals.TrimQuotes(remaining)
                                        token = PrintGlobals.TrimQuotes(remaining)
                                        token = PrintGlobals.TrimQuotes(remaining)
                                        Exit Do
                                    Case token = ObjectPrintPreview.DecodeString(273805157, 3)
                                        ReportPreviewBuilder.AppendNewLine(m_SourceCode, 105, 45)
                                        TypeResolver.SetStartLine(m_SourceCode, PrintGlobals.PageCount, 876, 829)
                                        Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_Comment, False)
                                    Case Else
                                        renderObject = Me.RenderCode(token)
                                End Select
                            Loop
                        Else
                            Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_Identifier, False)
                            renderObject = Me.RenderCode(token)
                            token = PrintGlobals.TrimQuotes(remaining)
                        End If

                    Case LanguageRegistry.DecodeString(757235792, 8)
                        indent = 0
                        Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_Visible_WhiteSpace, False)
                        Do While (token = LanguageRegistry.DecodeString(757235806, 6)) And Not (token = ObjectPrintPreview.DecodeString(273805159, 1))
                            token = PrintGlobals.TrimQuotes(remaining)
                            indent += 1
                        Loop
                        renderObject = Me.RenderCode(SQLServerPrint.clsMessages.PadLeftString(LanguageRegistry.DecodeString(757235804, 4), indent, 872, 781))

                    ' Word tokens: following tokens that fall in the listed ranges are joined
                    ' onto word. The first other token ends the loop and stays in token for
                    ' the next pass of the outer Select. The To ranges compare strings and,
                    ' under Option Compare Text, ignore case.
                    Case ObjectPrintPreview.DecodeResourceString(676699171, 7), PrintPreviewBuilder2.DecodeString(1710164326, 0) To ObjectPrintPreview.DecodeString(273804046, 6), ObjectPrintPreview.DecodeString(273804047, 3) To ObjectPrintPreview.DecodeResourceString(676699171, 3), EncodedStrings.LookupString(1149209573, 4)
                        word = token
                        ' Ends with the text too: at the end TrimQuotes gives the line-break token,
                        ' which these hidden ranges can take in, so the loop would never end.
                        Do While Len(remaining) > 0
                            token = PrintGlobals.TrimQuotes(remaining)
                            Select Case token
                                Case PrintPreviewBuilder2.DecodeString(1710164327, 1) To ObjectPrintPreview.DecodeString(273804043, 3), ObjectPrintPreview.DecodeString(273804043, 7) To ObjectPrintPreview.DecodeResourceString(676699176, 8), ViewPrinter.ResolveText(1555217563, 2) To EncodedStrings.LookupString(1149210059, 2), EncodedStrings.LookupString(1149209574, 7), PrintPreviewBuilder2.DecodeString(1710164813, 5), EncodedStrings.LookupString(1149210077, 8)
                                    word = word & token
                                Case Else
                                    Exit Do
                            End Select
                        Loop
                        ' Words the language settings accept as SQL get font 23; all others
                        ' get font 22.
                        If PrintGlobals.Settings.CheckLanguageSupport(word, PrintGlobals.enSupportedLanguages.SQL) Then
                            Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_Keyword, False)
                        Else
                            Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_Identifier, False)
                        End If
                        renderObject = Me.RenderCode(word)

                    Case ViewPrinter.ResolveText(1555217563, 2) To EncodedStrings.LookupString(1149210062, 7), EncodedStrings.LookupString(1149210067, 6), ObjectPrintPreview.DecodeResourceString(676699827, 1), PrintPreviewBuilder2.DecodeString(1710164080, 0)
                        If PrintGlobals.ReplaceTokens(remaining) = ObjectPrintPreview.DecodeResourceString(676699828, 6) Then
                            Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_Comment, False)
                            renderObject = Me.RenderCode(token)
                            Do While True
                                token = PrintGlobals.TrimQuotes(remaining)
                                Select Case token
                                    Case ObjectPrintPreview.DecodeString(273805157, 3)
                                        Exit Do
                                    Case Else
                                        renderObject = Me.RenderCode(token)
                                End Select
                            Loop
                        Else
                            ' Same joining rule as the word branch: the first token outside
                            ' the ranges stays in token for the outer loop, and the joined
                            ' text is rendered in font 29.
                            word = token
                            Do While Len(remaining) > 0
                                token = PrintGlobals.TrimQuotes(remaining)
                                Select Case token
                                    Case ViewPrinter.ResolveText(1555217567, 6) To EncodedStrings.LookupString(1149210063, 6), PrintPreviewBuilder2.DecodeString(1710164320, 6) To LanguageRegistry.DecodeString(757236862, 2), ObjectPrintPreview.DecodeString(273804046, 2) To EncodedStrings.LookupString(1149210071, 6), ObjectPrintPreview.DecodeResourceString(676699826, 0)
                                        word = word & token
                                    Case Else
                                        Exit Do
                                End Select
                            Loop
                            Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_Text, False)
                            renderObject = Me.RenderCode(word)
                        End If

                    Case ViewPrinter.ResolveText(1555218412, 6)
                        Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_String, False)
                        renderObject = Me.RenderCode(token)
                        Do While True
                            token = PrintGlobals.TrimQuotes(remaining)
                            Select Case token
                                ' After the closing token, the span continues only if the next
                                ' token is the one tested below. Otherwise the token just read
                                ' stays in token for the outer loop.
                                Case ViewPrinter.ResolveText(1555218411, 1)
                                    renderObject = Me.RenderCode(token)
                                    token = PrintGlobals.TrimQuotes(remaining)
                                    If Not (token = ViewPrinter.ResolveText(1555218414, 4)) Then
                                        Exit Do
                                    End If
                                    renderObject = Me.RenderCode(token)
                                ' These tokens end the span without being rendered here; they
                                ' stay in token for the outer loop.
                                Case ObjectPrintPreview.DecodeString(273805158, 0), LanguageRegistry.DecodeString(757235931, 2)
                                    Exit Do
                                Case Else
                                    renderObject = Me.RenderCode(token)
                            End Select
                        Loop

                    Case ViewPrinter.ResolveText(1555218386, 4)
                        Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_String, False)
                        renderObject = Me.RenderCode(token)
                        Do While True
                            token = PrintGlobals.TrimQuotes(remaining)
                            Select Case token
                                ' The closing token is rendered and the next token read before
                                ' leaving, so the outer loop starts on a fresh token.
                                Case ViewPrinter.ResolveText(1555218389, 3)
                                    renderObject = Me.RenderCode(token)
                                    token = PrintGlobals.TrimQuotes(remaining)
                                    Exit Do
                                Case ObjectPrintPreview.DecodeString(273805156, 2), LanguageRegistry.DecodeString(757235928, 1)
                                    Exit Do
                                Case Else
                                    renderObject = Me.RenderCode(token)
                            End Select
                        Loop

                    Case EncodedStrings.LookupString(1149210064, 5)
                        Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_Identifier, False)
                        renderObject = Me.RenderCode(token)
                        Do While True
                            token = PrintGlobals.TrimQuotes(remaining)
                            Select Case token
                                ' The closing token is rendered and the next one read before
                                ' leaving; the tokens in the following Case end the span
                                ' unrendered.
                                Case LanguageRegistry.DecodeString(757235804, 4), PrintPreviewBuilder2.DecodeString(1710164866, 2)
                                    renderObject = Me.RenderCode(token)
                                    token = PrintGlobals.TrimQuotes(remaining)
                                    Exit Do
                                Case ObjectPrintPreview.DecodeString(273805166, 8), LanguageRegistry.DecodeString(757235931, 2)
                                    Exit Do
                                Case Else
                                    renderObject = Me.RenderCode(token)
                            End Select
                        Loop

                    ' Any other token is rendered in font 22 and the next one read, so
                    ' unrecognised input always moves forward.
                    Case Else
                        Me.SetFontStyle(S1PrintPreviewControl.enFonts.TOKEN_Identifier, False)
                        renderObject = Me.RenderCode(token)
                        token = PrintGlobals.TrimQuotes(remaining)
                End Select
            Loop

            ' Closes the last line and finalises the line layout. This must follow the loop
            ' even when the loop was left early.
            m_SourceCode.NewLine()
            m_SourceCode.FinaliseSourceCodeLines()
            m_IsVisible = False
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
    End Sub

    ''' <summary>
    ''' For each trigger this renders a summary grid (name, description, state, enabled, and the
    ''' Delete, Insert and Update flags), an optional grid of its other properties, then its
    ''' script. No triggers gives the placeholder text instead.
    ''' </summary>
    Friend Sub RenderTriggers(ByVal triggers As Microsoft.SqlServer.Management.Smo.TriggerCollection, ByVal showDetails As Boolean)
        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim propertyItem As Microsoft.SqlServer.Management.Smo.Property
        Dim description As String
        Dim nameCell As C1.C1Preview.RenderObject
        Dim propertyName As String
        Dim errorContext As String = LanguageRegistry.DecodeString(757235932, 5)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164125, 5), ViewPrinter.ResolveText(1555218375, 4), LanguageRegistry.DecodeString(757235932, 5))
            description = LanguageRegistry.DecodeString(757235933, 4)
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If
            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149209988, 4)))
            If triggers.Count = 0 Then
                Me.AddHeaderText()
            Else
                For Each triggerItem As Microsoft.SqlServer.Management.Smo.Trigger In triggers
                    If triggerItem.ExtendedProperties.Count > 0 Then
                        description = Me.GetExtendedPropertyText(triggerItem.ExtendedProperties)
                    End If

                    grid = PrintGlobals.CreateRenderGrid(m_Area)
                    With grid
                        .Style.Padding.Top = CType(ObjectPrintPreview.DecodeString(273804354, 1), C1.C1Preview.Unit)
                        LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210001, 4)), 212, 239)
                        LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757236808, 0)), 937, 917)
                        nameCell = .AppendCellText(New String() {triggerItem.Name})
                        ' The name cell is indexed, so index entries lead to this trigger's
                        ' summary row.
                        m_IndexBuilder.AddIndexEntry(triggerItem.Name, nameCell)
                        .AppendCellText(New String() {description})
                        .AppendCellText(New String() {triggerItem.State.ToString()})
                        .AppendCellText(New String() {CStr(IIf(triggerItem.IsEnabled, EncodedStrings.LookupString(1149210095, 7), LanguageRegistry.DecodeString(757235803, 3)))})
                        .AppendCellText(New String() {CStr(IIf(triggerItem.Delete, EncodedStrings.LookupString(1149210090, 2), LanguageRegistry.DecodeString(757235792, 8)))})
                        .AppendCellText(New String() {CStr(IIf(triggerItem.Insert, EncodedStrings.LookupString(1149210093, 5), LanguageRegistry.DecodeString(757235800, 0)))})
                        .AppendCellText(New String() {CStr(IIf(triggerItem.Update, EncodedStrings.LookupString(1149210089, 1), LanguageRegistry.DecodeString(757235803, 3)))})
                    End With
                    m_Area.Children.Add(grid)

                    If showDetails Then
                        grid = PrintGlobals.CreateRenderGrid(m_Area)
                        With grid
                            .Style.Padding.Top = CType(ViewPrinter.ResolveText(1555217924, 3), C1.C1Preview.Unit)
                            LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218227, 1)), 430, 405)
                            LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210217, 7)), 574, 514)
                            For Each propertyItem In triggerItem.Properties
                                propertyName = propertyItem.Name
                                Select Case propertyName
                                    ' Properties matched here take the empty branch and are
                                    ' left out of the details grid.
                                    Case ObjectPrintPreview.DecodeResourceString(676699785, 6), ObjectPrintPreview.DecodeString(273804077, 2), ObjectPrintPreview.DecodeResourceString(676699152, 5), ObjectPrintPreview.DecodeString(273804527, 0), ObjectPrintPreview.DecodeResourceString(676699152, 5), ObjectPrintPreview.DecodeResourceString(676699143, 8), EncodedStrings.LookupString(1149208880, 6), ObjectPrintPreview.DecodeString(273804070, 1)
                                    Case Else
                                        .AppendCellText(New String() {propertyItem.Name, propertyItem.Value.ToString()})
                                        .InsertRow()
                                End Select
                                ' Checked per property and per trigger so long output can stop
                                ' part way; a grid already built is still added.
                                If PrintGlobals.IsOutputCancelled Then
                                    Exit For
                                End If
                            Next
                        End With
                        m_Area.Children.Add(grid)
                    End If

                    ' Header and body are joined into one text so they render as one numbered
                    ' script.
                    Me.RenderTextBlock(triggerItem.TextHeader & PrintPreviewBuilder2.DecodeString(1710164572, 5) & triggerItem.TextBody)
                    PrintGlobals.DoEvents()
                    If PrintGlobals.IsOutputCancelled Then
                        Exit For
                    End If
                Next
            End If
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
    End Sub

    ''' <summary>
    ''' Always restarts line numbering at 1.
    ''' </summary>
    Friend Sub RenderTextBlock(ByVal text As String)
        Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699631, 7)))
        Me.RenderSourceScript(text, True)
        PrintGlobals.DoEvents()
    End Sub

    ''' <summary>
    ''' The caption style, also used for the placeholder texts.
    ''' </summary>
    Friend ReadOnly Property GetStyle() As C1.C1Preview.Style
        Get
            Return m_CaptionStyle
        End Get
    End Property

    Friend ReadOnly Property GetRenderRegistry() As PrintIndexBuilder
        Get
            Return m_IndexBuilder
        End Get
    End Property

    ''' <summary>
    ''' Lists only the properties named in the filter for the item's type name, sorted by
    ''' property name. Nothing is rendered while IsOutputCancelled is true.
    ''' </summary>
    Friend Sub RenderProperties(ByVal item As Object)
        Dim index As Integer
        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim filter As PrintGlobals.SortedListHolder
        Dim propertyItem As Microsoft.SqlServer.Management.Smo.Property
        Dim selected As System.Collections.SortedList
        Dim valueText As String
        Dim errorContext As String = LanguageRegistry.DecodeString(757235935, 6)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164121, 1), LanguageRegistry.DecodeString(757236791, 7), LanguageRegistry.DecodeString(757235928, 1))
            selected = New System.Collections.SortedList
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If
            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218199, 1)))
            filter = PrintGlobals.UserOptions.Sections.GetEntry(TypeName(item))
            grid = PrintGlobals.CreateRenderGrid(m_Area)
            With grid
                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555218229, 7)), 700, 647)
                LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, EncodedStrings.LookupString(1149210216, 6)), 850, 878)

                ' The collection is read late-bound: first its count, then each item by index.
                ' A failing item, or a repeated name that makes SortedList.Add throw, is
                ' skipped by the empty Catch, so the first occurrence is kept.
                For index = 0 To CInt(CallByName(CallByName(item, ViewPrinter.ResolveText(1555218199, 1), CallType.Get), ObjectPrintPreview.DecodeString(273804091, 8), CallType.Get) - 1)
                    Try
                        propertyItem = CType(CallByName(item, ViewPrinter.ResolveText(1555218199, 1), CallType.Get, index), Microsoft.SqlServer.Management.Smo.Property)
                        If filter.ContainsKey(propertyItem.Name) Then
                            selected.Add(propertyItem.Name, propertyItem)
                        End If
                    Catch ex As System.Exception
                    End Try
                Next

                For index = 0 To selected.Count - 1
                    propertyItem = CType(selected.GetByIndex(index), Microsoft.SqlServer.Management.Smo.Property)
                    ' A Nothing value shows a fixed text instead. CStr formats other values
                    ' using the current culture.
                    If propertyItem.Value Is Nothing Then
                        valueText = ViewPrinter.ResolveText(1555218189, 8)
                    Else
                        valueText = CStr(propertyItem.Value)
                    End If
                    Select Case propertyItem.Name
                        ' These two property names get a suffix appended to their value.
                        Case EncodedStrings.LookupString(1149210185, 8), ViewPrinter.ResolveText(1555218191, 0)
                            ' Only the name is passed through EscapeHtml; the value is written
                            ' as it stands.
                            .AppendCellText(New String() {PrintGlobals.EscapeHtml(propertyItem.Name), valueText & PrintPreviewBuilder2.DecodeString(1710164353, 3)})
                        Case Else
                            .AppendCellText(New String() {PrintGlobals.EscapeHtml(propertyItem.Name), valueText})
                    End Select
                    .InsertRow()
                Next
            End With
            m_Area.Children.Add(grid)
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
    End Sub

    Friend Sub RenderExtendedProperties(ByVal item As Object)
        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim errorContext As String = LanguageRegistry.DecodeString(757235929, 0)
        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164121, 1), ObjectPrintPreview.DecodeResourceString(676699539, 2), LanguageRegistry.DecodeString(757235933, 4))
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If
            ' The grid is added only when the extended-property count check passes.
            If PrintPreviewBuilder3.CompareObjects(CallByName(CallByName(item, ObjectPrintPreview.DecodeResourceString(676699299, 4), CallType.Get), ObjectPrintPreview.DecodeResourceString(676699324, 3), CallType.Get), 0, True, 37, 100) Then
                Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699296, 7)))
                grid = PrintGlobals.CreateRenderGrid(m_Area)
                With grid
                    LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeString(273804110, 5)), 930, 921)
                    LicenseValidator.SetGridColumn(grid, PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, PrintPreviewBuilder2.DecodeString(1710164356, 0)), 537, 549)
                    For Each extProperty As Microsoft.SqlServer.Management.Smo.ExtendedProperty In CallByName(item, ObjectPrintPreview.DecodeResourceString(676699302, 1), CallType.Get)
                        ' Names starting with this prefix are left out of the grid.
                        If Not TablePrintReport.StartsWithText(extProperty.Name, EncodedStrings.LookupString(1149210198, 7), 41, 91) Then
                            .AppendCellText(New String() {extProperty.Name})
                            .AppendCellText(New String() {CStr(extProperty.Value)})
                            .InsertRow()
                        End If
                    Next
                End With
                m_Area.Children.Add(grid)
            End If
            PrintGlobals.DoEvents()
        Catch ex As System.Exception
            PrintGlobals.LogError(ex, errorContext)
        End Try
    End Sub

End Class
