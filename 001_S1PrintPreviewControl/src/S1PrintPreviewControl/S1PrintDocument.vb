' Sets up a C1 print document with fixed page defaults, lists printers and paper sizes, builds
' three-part header and footer tables, and keeps a registry of text styles made from font items.
' Styles live in two collections: styleItems, keyed by font token name, and col_Styles inside
' classProperties, keyed by an upper-cased "font|size|textcolour|backcolour|bold" signature.
' SetStyles rebuilds both from a clsFonts set and AddStyle adds one entry, while the getStyle
' overloads read them back. The font-taking constructor calls SetStyles before anything else can
' ask for a style, so SetPageHeaderFooter's header style lookup only succeeds once styles have
' been loaded.
Imports C1.C1Preview

Namespace S1PrintPreviewControl
Public Class S1PrintDocument
    Inherits C1PrintDocument

    ''' <summary>
    ''' Style objects keyed by font token name (the FontFor of an item, or a key from the font item
    ''' set), one entry per key; getStyle(enFonts) reads it by enum member name.
    ''' </summary>
    Friend styleItems As Collection

    ''' <summary>
    ''' Backing store for IsEmpty, Reserved, Printer and roLineNumber, and for the col_Styles
    ''' signature collection used by AddStyle, SetStyles and getStyle.
    ''' </summary>
    Private classProperties As S1RenderSourceCode.RowState

#Region " Ready, Printers, Printer, Landscape "
    ''' <summary>
    ''' Sets Letter portrait colour pages with 2 cm margins, twips units and "{{" "}}" tags, but
    ''' loads no styles, so getStyle finds nothing until SetStyles is called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Must exist before any style is added, since AddStyle and SetStyles call Contains and Add
        ' on it without a null check.
        Me.classProperties.col_Styles = New Collection
        Me.styleItems = New Collection
        ' Set The Printers Default Values
        With Me.PageLayouts.Default.PageSettings
            .Color = True
            .Landscape = False
            .PaperKind = Printing.PaperKind.Letter
            .LeftMargin = New Unit(2, UnitTypeEnum.Cm)
            .RightMargin = New Unit(2, UnitTypeEnum.Cm)
            .TopMargin = New Unit(2, UnitTypeEnum.Cm)
            .BottomMargin = New Unit(2, UnitTypeEnum.Cm)
        End With
        Me.DoEvents = True
        Me.PageLayouts.PrintHeaderOnFirstPage = True
        With Me
            .PageLayouts.PrintHeaderOnFirstPage = True
            .TagOpenParen = "{{"
            .TagCloseParen = "}}"
            .ResolvedUnit = UnitTypeEnum.Twips
            .DefaultUnit = UnitTypeEnum.Twips
            ' These two are assigned through the class name, so they are shared settings that
            ' apply to every C1PrintDocument in the process, not only this instance.
            C1PrintDocument.UsePrinterForDefaultPageSettings = True
            C1PrintDocument.MeasurementDevice = MeasurementDeviceEnum.Screen
        End With
        ' The flag is stored in classProperties and is only changed through the IsEmpty property.
        Me.IsEmpty = True
    End Sub

    ''' <summary>
    ''' Same page defaults as the parameterless constructor, except that the close tag is "{{/}}".
    ''' It then loads styles from Fonts and can put a blank lead-in page before the body.
    ''' </summary>
    Public Sub New(ByVal Fonts As clsFonts, ByVal StartOnOddPage As Boolean)
        MyBase.New()
        Me.classProperties.col_Styles = New Collection
        Me.styleItems = New Collection
        ' Set The Printers Default Values
        With Me.PageLayouts.Default.PageSettings
            .Color = True
            .Landscape = False
            .PaperKind = Printing.PaperKind.Letter
            .LeftMargin = New Unit(2, UnitTypeEnum.Cm)
            .RightMargin = New Unit(2, UnitTypeEnum.Cm)
            .TopMargin = New Unit(2, UnitTypeEnum.Cm)
            .BottomMargin = New Unit(2, UnitTypeEnum.Cm)
        End With
        Me.DoEvents = True
        Me.PageLayouts.PrintHeaderOnFirstPage = True
        Me.PageLayouts.PrintHeaderOnFirstPage = True

        ' Set Up The Default Font Types etc.
        With Me
            .TagOpenParen = "{{"
            .TagCloseParen = "{{/}}"
            .ResolvedUnit = UnitTypeEnum.Twips
            .DefaultUnit = UnitTypeEnum.Twips
            C1PrintDocument.UsePrinterForDefaultPageSettings = True
            C1PrintDocument.MeasurementDevice = MeasurementDeviceEnum.Screen
        End With

        ' Styles must be loaded here, before callers use getStyle or SetPageHeaderFooter, which
        ' both read styleItems.
        Me.SetStyles(Fonts)
        Me.IsEmpty = True
        If StartOnOddPage Then Me.AddEmptyPageAtStart()
    End Sub

    ''' <summary>
    ''' Both inserts go to index 0, so the body ends as [roEmpty, plain RenderEmpty, existing
    ''' content...]. The page break after roEmpty moves everything after it to the next page.
    ''' </summary>
    Private Sub AddEmptyPageAtStart()
        Dim roEmpty As New RenderEmpty
        roEmpty.Name = ""
        roEmpty.BreakAfter = BreakEnum.Page
        ' make a new page
        Me.Body.Children.Insert(0, New RenderEmpty)
        Me.Body.Children.Insert(0, roEmpty)
    End Sub

    Public Property IsEmpty() As Boolean
        Get
            Return Me.classProperties.bln_Empty
        End Get
        Set(ByVal Value As Boolean)
            Me.classProperties.bln_Empty = Value
        End Set
    End Property

    <System.ComponentModel.Description("Get the list of installed printers.")> _
    Public Function InstalledPrinters() As Collection
        ' Keys are the printer names themselves, so an entry can be fetched by name. A repeated
        ' name would make Collection.Add throw.
        Dim collection As New Collection, n As Integer, strPrinterName As String
        For n = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
            strPrinterName = Printing.PrinterSettings.InstalledPrinters(n)
            collection.Add(strPrinterName, strPrinterName)
        Next
        Return collection
    End Function

    <System.ComponentModel.Description("Returns a list of installed printers.")> _
    Public ReadOnly Property Printers() As Collection
        Get
            ' A fresh collection is built by enumerating the installed printers on every read of
            ' this property.
            Dim collection As New Collection, n As Integer, strPrinterName As String
            For n = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
                strPrinterName = Printing.PrinterSettings.InstalledPrinters(n)
                collection.Add(strPrinterName, strPrinterName)
            Next
            Return collection
        End Get
    End Property

    ''' <summary>
    ''' Only a printer name that PrinterSettings reports as valid is enumerated; any other name
    ''' gives an empty collection.
    ''' </summary>
    <System.ComponentModel.Description("Get the list of papersizes supported by the installed current printer.")> _
    Public Function PaperSizes(ByVal PrinterName As String) As Collection
        ' Returns a list of paper sizes supported by the printer with the specified name
        Dim Items As New Collection, PDoc As New Printing.PrintDocument
        Dim PSet As New Printing.PrinterSettings
        Dim PSize As Printing.PaperSize

        PSet.PrinterName = PrinterName

        If PSet.IsValid Then
            For Each PSize In PSet.PaperSizes
                ' Sizes whose Kind is not a defined PaperKind member are skipped. The key is the
                ' numeric kind as a string, e.g. Letter (1) is stored under "1", and only the
                ' first size of each kind is kept.
                If [Enum].IsDefined(PSize.Kind.GetType, PSize.Kind) Then
                    If Not Items.Contains(CStr(PSize.Kind)) Then
                        Items.Add(PSize, CStr(PSize.Kind))
                    End If
                End If
            Next
        End If

        PDoc.Dispose()
        PSet = Nothing
        ' Return the Collection
        Return Items
    End Function

    ''' <summary>
    ''' Header and footer text are each "left|centre|right". Both use the TOKEN_Page_Header style.
    ''' The header gets a bottom rule through clsTable2 and the footer a top rule through clsTable.
    ''' Columns adds that many layout columns, so zero or less adds none.
    ''' </summary>
    Public Sub SetPageHeaderFooter(ByVal HeaderText As String, ByVal FooterText As String, _
                                   ByVal Columns As Integer, ByVal ForceLandscape As Boolean, ByVal StartNewPage As Boolean)
        Dim x As Integer

        ' If styles were never loaded, getStyle shows a message box and returns Nothing, and the
        ' table is then given no style parent.
        Me.PageLayout.PageHeader = Me.clsTable2(HeaderText, Me.getStyle(enFonts.TOKEN_Page_Header))
        Me.PageLayout.PageFooter = Me.clsTable(FooterText, Me.getStyle(enFonts.TOKEN_Page_Header))
        ' Set the Column Count
        For x = 1 To Columns
            Me.PageLayout.Columns.Add()
        Next
        ' Force Landscape Printing Hack
        If (ForceLandscape) Then
            ' Only forces landscape on; passing False leaves the current orientation as it is.
            Me.PageLayout.PageSettings.Landscape = True
        End If
    End Sub

    <System.ComponentModel.Description("Returns true if c1Printer is ready for use.")> _
    Public ReadOnly Property Ready() As Boolean
        Get
            ' True only while the base document's BusyState equals Ready, e.g. not while it is
            ' generating.
            Return (Me.BusyState = BusyStateEnum.Ready)
        End Get
    End Property

    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Description("Returns or sets the paper orientation.")> _
    <System.ComponentModel.Browsable(False)> _
    Public Property Landscape() As Boolean
        Get
            ' Goes through PageLayout.PageSettings, whereas the constructors write
            ' PageLayouts.Default.PageSettings.
            Return Me.PageLayout.PageSettings.Landscape
        End Get
        Set(ByVal Value As Boolean)
            Me.PageLayout.PageSettings.Landscape = Value
        End Set
    End Property

    <System.ComponentModel.Description("Returns or sets the color mode on color printers.")> _
    Public Property ColorMode() As Boolean
        Get
            Return Me.PageLayout.PageSettings.Color
        End Get
        Set(ByVal Value As Boolean)
            Me.PageLayout.PageSettings.Color = Value
        End Set
    End Property

#End Region

#Region " Reserved Or Not "
    Public Property Reserved() As Boolean
        Get
            ' A stored flag only; nothing in this class reads it.
            Return Me.classProperties.bln_Reserved
        End Get
        Set(ByVal Value As Boolean)
            Me.classProperties.bln_Reserved = Value
        End Set
    End Property
#End Region

#Region " RenderObject As LineNumber "
    Public Property roLineNumber() As RenderObject
        Get
            ' Stored for callers; this class neither creates nor renders it.
            Return Me.classProperties.ro_LineNumber
        End Get
        Set(ByVal Value As RenderObject)
            Me.classProperties.ro_LineNumber = Value
        End Set
    End Property
#End Region

#Region " Margins "
    <System.ComponentModel.Description("Returns or sets the left margin, in twips.")> _
    Public Property MarginLeft() As Unit
        Get
            ' Returns whatever Unit was set, with its own unit type, e.g. 2 cm after construction
            ' rather than a twips number.
            Return Me.PageLayout.PageSettings.LeftMargin
        End Get
        Set(ByVal Value As Unit)
            Me.PageLayout.PageSettings.LeftMargin = Value
        End Set
    End Property

    <System.ComponentModel.Description("Returns or sets the right margin, in twips.")> _
    Public Property MarginRight() As Unit
        Get
            Return Me.PageLayout.PageSettings.RightMargin
        End Get
        Set(ByVal Value As Unit)
            Me.PageLayout.PageSettings.RightMargin = Value
        End Set
    End Property

    <System.ComponentModel.Description("Returns or sets the Top margin, in twips.")> _
    Public Property MarginTop() As Unit
        Get
            Return Me.PageLayout.PageSettings.TopMargin
        End Get
        Set(ByVal Value As Unit)
            Me.PageLayout.PageSettings.TopMargin = Value
        End Set
    End Property

    <System.ComponentModel.Description("Returns or sets the Bottom margin, in twips.")> _
    Public Property MarginBottom() As Unit
        Get
            Return Me.PageLayout.PageSettings.BottomMargin
        End Get
        Set(ByVal Value As Unit)
            Me.PageLayout.PageSettings.BottomMargin = Value
        End Set
    End Property
#End Region

    <System.ComponentModel.Description("Returns whether a given page size is available on the current printer.")> _
    Public Property PaperKind() As System.Drawing.Printing.PaperKind
        Get
            ' Read and written as given, with no check against the sizes listed by PaperSizes.
            Return Me.PageLayout.PageSettings.PaperKind
        End Get
        Set(ByVal Value As System.Drawing.Printing.PaperKind)
            Me.PageLayout.PageSettings.PaperKind = Value
        End Set
    End Property

#Region " Render Using Printer Text Color and Backcolor "

    <System.ComponentModel.Description("Returns or sets the color used to print text.")> _
    Public Property TextColor() As System.Drawing.Color
        Get
            ' Root document style. AddStyle and SetStyles add their styles as children of this
            ' same Style.
            Return Me.Style.TextColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me.Style.TextColor = Value
        End Set
    End Property

#End Region

    <System.ComponentModel.Description("Get/set the name of the current printer.")> _
    Public Property Printer() As String
        Get
            ' Stored name only; setting it does not change any PrinterSettings in this class.
            Return Me.classProperties.str_Printer
        End Get
        Set(ByVal Value As String)
            Me.classProperties.str_Printer = Value
        End Set
    End Property

#Region " AddImage - S1PrintDocument "
    Public Sub AddImage(ByVal key As String, ByVal filename As String)
        ' First registration wins. A later call with an existing key is ignored, and the file is
        ' not even opened.
        If Me.Dictionary.IndexOf(key) < 0 Then
            Me.Dictionary.Add(New DictionaryImage(key, Drawing.Image.FromFile(filename)))
        End If
    End Sub

    Public Sub AddImage(ByVal key As String, ByVal image As Drawing.Image)
        If (Me.Dictionary.IndexOf(key) < 0) Then
            Me.Dictionary.Add(New DictionaryImage(key, image))
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds one child style from a font item and registers it under FontFor, replacing any
    ''' earlier style for that token. In col_Styles it is added only if its signature is new, so an
    ''' older style with the same look keeps the signature. Errors are passed to ReportError and not
    ''' rethrown.
    ''' </summary>
    Public Sub AddStyle(ByVal objFontItem As clsFontItem, ByVal ColorMode As Boolean)
        Const STR_PROCNAME As String = "addStyle"
        Try
            Dim NewStyle As C1.C1Preview.Style
            Dim strStyleName As String
            '
            ' add style to stylesheet
            '
            NewStyle = Me.Style.Children.Add()
            '
            With NewStyle
                .FontName = objFontItem.Name
                .FontSize = objFontItem.Size
                .FontItalic = objFontItem.Italic
                .FontBold = objFontItem.Bold
                .FontUnderline = objFontItem.Underline
                ' An empty background becomes transparent and pure white is made transparent too.
                ' With colour off, every style prints as black text on a transparent background
                ' whatever the item says.
                If objFontItem.Background = "" Then
                    .BackColor = System.Drawing.Color.Transparent
                Else
                    .BackColor = Me.TranslateColor(objFontItem.Background)
                End If
                .TextColor = Me.TranslateColor(objFontItem.Foreground)
                If .BackColor = System.Drawing.Color.White Then
                    .BackColor = System.Drawing.Color.Transparent
                End If
                If Not ColorMode Then
                    .TextColor = System.Drawing.Color.Black
                    .BackColor = System.Drawing.Color.Transparent
                End If
            End With
            ' add style to the dictionary
            '
            If Me.styleItems.Contains(objFontItem.FontFor) Then Me.styleItems.Remove(objFontItem.FontFor)
            Me.styleItems.Add(NewStyle, objFontItem.FontFor)
            '
            strStyleName = String.Format("{0}|{1}|{2}|{3}|{4}", NewStyle.FontName, NewStyle.FontSize, _
                                         NewStyle.TextColor.Name, NewStyle.BackColor.Name, NewStyle.FontBold).ToUpper()
            If Not Me.classProperties.col_Styles.Contains(strStyleName) Then
                Me.classProperties.col_Styles.Add(NewStyle, strStyleName)
            End If
            '
        Catch Exp As Exception
            ReportError(Exp, STR_PROCNAME)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a one-row, three-cell table only when the text splits into exactly three parts, e.g.
    ''' "Page 1||Title" gives left "Page 1", an empty centre and right "Title". Any other count
    ''' returns the empty table with no style or border.
    ''' </summary>
    Private Function clsTable(ByVal FieldText As String, ByVal FieldStyle As C1.C1Preview.Style) As RenderTable
        Dim objTable As RenderTable
        '
        objTable = New RenderTable(1, 3)
        Dim arrInserts() As String
        ' Array of tokens and replacements.
        arrInserts = FieldText.Split("|"c)
        '
        If arrInserts.Length = 3 Then
            objTable.Cells(0, 0).Text = arrInserts(0)
            objTable.Cells(0, 1).Text = arrInserts(1)
            objTable.Cells(0, 2).Text = arrInserts(2)
            '
            With objTable
                .Cells(0, 0).Style.TextAlignHorz = AlignHorzEnum.Left
                .Cells(0, 1).Style.TextAlignHorz = AlignHorzEnum.Center
                .Cells(0, 2).Style.TextAlignHorz = AlignHorzEnum.Right
                ' Parent and AmbientParent both point at the given style, so the cells take its
                ' font and colours.
                .Style.Parent = FieldStyle
                .Style.AmbientParent = FieldStyle
                If FieldText.Trim <> "" Then
                    .Style.Borders.Top = New LineDef(CType("1.75", Unit), Drawing.Color.DarkGray)
                    .Style.Spacing.Top = CType("0.1", Unit)
                End If
                '
            End With
        End If
        '
        Return objTable
        '
    End Function
    '
    Private Function clsTable2(ByVal FieldText As String, ByVal FieldStyle As C1.C1Preview.Style) As RenderTable
        '
        Dim objTable As RenderTable
        '
        objTable = New RenderTable(1, 3)
        objTable = New RenderTable(1, 2)
        '
        Dim arrInserts() As String
        ' Array of tokens and replacement.
        arrInserts = FieldText.Split("|"c)
        '
        If arrInserts.Length = 3 Then
            objTable.Cells(0, 0).Text = arrInserts(0)
            objTable.Cells(0, 1).Text = arrInserts(1)
            objTable.Cells(0, 2).Text = arrInserts(2)
            '
            With objTable
                .Cells(0, 0).Style.TextAlignHorz = AlignHorzEnum.Left
                .Cells(0, 1).Style.TextAlignHorz = AlignHorzEnum.Center
                .Cells(0, 2).Style.TextAlignHorz = AlignHorzEnum.Right
                '
                .Style.Parent = FieldStyle
                .Style.AmbientParent = FieldStyle
                ' The header table is ruled along its bottom edge with no bottom spacing, while
                ' the footer from clsTable is ruled along its top.
                .Style.Borders.Bottom = New LineDef(CType("0.4", Unit), Drawing.Color.DarkGray)
                .Style.Spacing.Bottom = CType("0", Unit)
            End With
        End If
        '
        Return objTable
        '
    End Function
    '
    Public Function getStyle(ByVal Foreground As String, ByVal Background As String, _
                             ByVal Bold As Boolean, ByVal ColorMode As Boolean) As C1.C1Preview.Style

        ' Builds a "fore|back|bold" key with all spaces removed and scans col_Styles in insertion
        ' order. It returns the first style whose colour names and bold flag match without regard
        ' to case, e.g. "Black|Transparent|True". If nothing matches it returns Nothing without a
        ' message.
        Dim strProcName As String = "GetStyle"
        '
        Dim pstr_Style As String, pobj_Style As C1.C1Preview.Style = Nothing
        '
        Try
            '
            ' if colormode is off
            ' set style for printing in black and white.
            '
            ' Styles made without colour keep a transparent background (AddStyle, SetStyles).
            If Not ColorMode Then
                Foreground = Drawing.Color.Black.Name
                Background = Drawing.Color.Transparent.Name
            End If
            '
            If Background = "" Then Background = "Transparent"
            '
            pstr_Style = Replace(String.Format("{0}|{1}|{2}", Foreground, Background, Bold).Trim, " ", "")
            ' The key is put into the name passed to ReportError, so a failure report shows which
            ' style was being sought.
            strProcName = String.Format("GetStyle({0})", pstr_Style)
            '
            ' The stored keys also name the font and size, so a style is matched on the parts this
            ' key holds: its colours and bold setting.
            For Each pobj_Item As C1.C1Preview.Style In Me.classProperties.col_Styles
                If String.Format("{0}|{1}|{2}", pobj_Item.TextColor.Name, pobj_Item.BackColor.Name, pobj_Item.FontBold).ToUpper() = pstr_Style.ToUpper() Then
                    pobj_Style = pobj_Item
                    Exit For
                End If
            Next
            '
        Catch Exp As System.Exception
            ReportError(Exp, strProcName)
        End Try

        Return pobj_Style
    End Function
    '
    Public Function getStyle(ByVal objFontItem As clsFontItem, ByVal ColorMode As Boolean) As C1.C1Preview.Style
        ' Looks up a full five-part key and, on a miss, creates the style through AddStyle and
        ' returns it from styleItems. Later calls with the same item can then hit the stored
        ' style.
        Dim STR_PROCNAME As String = "getStyle"
        Dim pstr_Style As String
        Dim pobj_Style As C1.C1Preview.Style = Nothing
        Try
            '
            ' if colormode is off
            ' set style for printing in black and white.
            '
            If Not ColorMode Then
                objFontItem.Foreground = Drawing.Color.Black.Name
                objFontItem.Background = Drawing.Color.White.Name
            End If
            '
            pstr_Style = Replace(String.Format("{0}|{1}|{2}|{3}|{4}", objFontItem.Name, objFontItem.Size, objFontItem.Foreground, _
                        objFontItem.Background, objFontItem.Bold).Trim, " ", "")
            STR_PROCNAME = String.Format("getStyle({0})", pstr_Style)
            '
            If Me.classProperties.col_Styles.Contains(pstr_Style) Then
                pobj_Style = CType(Me.classProperties.col_Styles(pstr_Style), C1.C1Preview.Style)
            Else
                Me.AddStyle(objFontItem, ColorMode)
                ' This relies on AddStyle storing the style in styleItems under the item's FontFor
                ' key. If the key is missing, the Collection indexer throws, the catch reports it,
                ' and Nothing is returned.
                pobj_Style = CType(Me.styleItems(objFontItem.FontFor), C1.C1Preview.Style)
            End If
            '
        Catch Exp As Exception
            ReportError(Exp, STR_PROCNAME)
        End Try
        Return pobj_Style
    End Function

    ''' <summary>
    ''' Looks up the style stored under the enum member's name. TOKEN_Manuals falls back to
    ''' TOKEN_Body and TOKEN_Keyboard to TOKEN_Standard. A miss on the first lookup is swallowed,
    ''' but a miss on the fallback throws and is reported.
    ''' </summary>
    Public Function getStyle(ByVal StyleId As enFonts) As C1.C1Preview.Style

        Const strProcName As String = "GetStyle"

        Dim pstr_Style As String, pobj_Style As C1.C1Preview.Style = Nothing

        Try

            pstr_Style = [Enum].GetName(GetType(enFonts), StyleId).Trim
            '
            Try
                ' The inner Try turns a missing key into Nothing, so the fallback below can run
                ' instead of jumping straight to the outer catch.
                pobj_Style = CType(Me.styleItems(pstr_Style), C1.C1Preview.Style)
            Catch
            End Try
            '
            If (pobj_Style Is Nothing) Then

                If pstr_Style = "TOKEN_Manuals" Then

                    pstr_Style = "TOKEN_Body"

                    pobj_Style = CType(Me.styleItems(pstr_Style), C1.C1Preview.Style)

                ElseIf pstr_Style = "TOKEN_Keyboard" Then

                    pstr_Style = "TOKEN_Standard"

                    pobj_Style = CType(Me.styleItems(pstr_Style), C1.C1Preview.Style)
                End If

            End If

        Catch Exp As System.Exception
            ReportError(Exp, strProcName)
        End Try

        If (pobj_Style Is Nothing) Then
            ' Shown for any lookup that ends with no style, including when SetStyles was never
            ' called. The caller still receives Nothing.
            MsgBox(String.Format("No styles detected in StyleSheet StyleId:= {0}. Use Current StyleSheet?", StyleId), _
                   MsgBoxStyle.Exclamation)
        End If

        Return pobj_Style

    End Function

    ''' <summary>
    ''' Rebuilds the whole registry. It clears styleItems, col_Styles and the root style's children,
    ''' then makes one child style for each key of the current font items. The enumerator is fetched
    ''' before the Try, so a failure there goes straight to the caller instead of to ReportError.
    ''' </summary>
    Public Sub SetStyles(ByVal objFonts As clsFonts)
        Const STR_PROCNAME As String = "SetStyles"
        Dim enumerator As System.Collections.IDictionaryEnumerator = Nothing
        Dim Additions As clsFontItems = Nothing
        '
        Additions = objFonts.CurrentFontItems
        enumerator = DirectCast(Additions.Keys.GetEnumerator, System.Collections.IDictionaryEnumerator)
        Try
            Dim oFontItem As clsFontItem
            Dim oSourceFont As clsFontItem
            Dim oBodyFont As clsFontItem
            Dim newstyle As C1.C1Preview.Style = Nothing
            Dim tmpStyleName As String
            '
            ' remove all from styles collection
            '
            Me.styleItems.Clear()
            Me.classProperties.col_Styles.Clear()
            Me.Style.Children.Clear()
            '
            oSourceFont = Additions([Enum].GetName(GetType(enFonts), enFonts.TOKEN_Source_Code).ToUpper(BasPrintPreviewMain.Culture))
            ' The body font's text colour is used below to replace white-like text colours when
            ' printer fonts and colours are in use.
            oBodyFont = Additions("TOKEN_Body")
            '
            While enumerator.MoveNext
                oFontItem = Additions(CStr(enumerator.Key))
                newstyle = Me.Style.Children.Add()
                With newstyle
                    .FontName = oFontItem.Name
                    .FontSize = oFontItem.Size
                    .FontItalic = oFontItem.Italic
                    .FontBold = oFontItem.Bold
                    .FontUnderline = oFontItem.Underline
                    ' Set Background Color
                    If oFontItem.Background = "" Then
                        .BackColor = System.Drawing.Color.Transparent
                    Else
                        .BackColor = Me.TranslateColor(oFontItem.Background)
                    End If
                    ' Set Text Color
                    .TextColor = Me.TranslateColor(oFontItem.Foreground)
                    ' Some Render Styles override.
                    Select Case objFonts.ColorUsing
                        ' In printer fonts-and-colours mode, five near-white background names
                        ' (exact string match) become transparent. Other modes only clear exact
                        ' Color.White. For example, "Snow" stays Snow outside printer mode.
                        Case enColorUsing.PRINTER_FONTS_AND_COLORS
                            If oFontItem.Background = "White" Or oFontItem.Background = "WhiteSmoke" Or oFontItem.Background = "Snow" _
                               Or oFontItem.Background = "GhostWhite" Or oFontItem.Background = "FloralWhite" Then
                                .BackColor = System.Drawing.Color.Transparent
                            End If
                        Case Else
                            If .BackColor = System.Drawing.Color.White Then
                                .BackColor = System.Drawing.Color.Transparent
                            End If
                    End Select
                    Select Case objFonts.ColorUsing
                        Case enColorUsing.PRINTER_FONTS_AND_COLORS
                            ' White-like text would sit on the now transparent background, so it
                            ' takes the body font's text colour instead.
                            If oFontItem.Foreground = "White" Or oFontItem.Foreground = "WhiteSmoke" Or oFontItem.Foreground = "Snow" _
                               Or oFontItem.Foreground = "GhostWhite" Or oFontItem.Foreground = "FloralWhite" Then
                                .TextColor = Me.TranslateColor(oBodyFont.Foreground)
                            End If
                    End Select
                    '
                    If objFonts.ColorMode = False Then
                        ' Colour off overrides every rule above: black text on a transparent
                        ' background.
                        .TextColor = System.Drawing.Color.Black
                        .BackColor = System.Drawing.Color.Transparent
                    End If
                    '
                End With
                '
                ' add style to stylesheet
                '
                Me.styleItems.Add(newstyle, CStr(enumerator.Key))
                ' Every key gets its own styleItems entry, but two tokens with identical font,
                ' size, colours and bold share one col_Styles signature, and the first one stays
                ' stored.
                tmpStyleName = String.Format("{0}|{1}|{2}|{3}|{4}", newstyle.FontName, newstyle.FontSize, _
                                             newstyle.TextColor.Name, newstyle.BackColor.Name, newstyle.FontBold).ToUpper()
                If Not Me.classProperties.col_Styles.Contains(tmpStyleName) Then
                    Me.classProperties.col_Styles.Add(newstyle, tmpStyleName)
                End If
            End While
            '
        Catch Exp As Exception
            '
            ReportError(Exp, STR_PROCNAME)
            '
        End Try
    End Sub


    ''' <summary>
    ''' Numbers are read as Win32 colour values, e.g. "255" gives red because the low byte is red.
    ''' Names go through Color.FromName, and "#" values go through FromHtml, e.g. "#FF0000" gives
    ''' red. Anything else yields WhiteSmoke.
    ''' </summary>
    Public Function TranslateColor(ByVal Value As String) As System.Drawing.Color
        Dim strColor As String
        strColor = Value.Trim
        If IsNumeric(Value) Then
            Return System.Drawing.ColorTranslator.FromWin32(CInt(strColor))
        ElseIf IsAlpha(Value) Then
            Return System.Drawing.Color.FromName(strColor)
        ElseIf Value.StartsWith("#") Then
            Return System.Drawing.ColorTranslator.FromHtml(strColor)
        End If
        Return Drawing.Color.WhiteSmoke
    End Function
End Class
End Namespace
