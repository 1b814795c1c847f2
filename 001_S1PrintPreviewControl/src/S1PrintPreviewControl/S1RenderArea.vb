' Builds print content on a C1 RenderArea: it measures text, builds three-part page header and
' footer tables, appends text blocks and draws horizontal rules. Measuring and rules go through
' the body of the linked S1PrintDocument, while the Paragraph overloads add to this area's own
' children. The constructor that takes a document stores it and creates a child of the document's
' root style as CurrentStyle. TextHeight and TextWidth measure with CurrentStyle. The shared
' helpers at the end only proceed once key1 Xor key2 reaches a required value.
Imports System.ComponentModel
Imports System.Drawing
Imports C1.C1Preview

Namespace S1PrintPreviewControl
Public Class S1RenderArea
    Inherits RenderArea

#Region "Declarations"

    ''' <summary>
    ''' Set by the constructor or the property. The parameterless constructor leaves it Nothing, so
    ''' assign it before measuring, building rules or setting headers.
    ''' </summary>
    Private _S1PrintDocument As S1PrintDocument
    ''' <summary>
    ''' Replaced on each StartParagraph call.
    ''' </summary>
    Private _CurrParagraph As RenderParagraph
    ''' <summary>
    ''' Default style for the TextHeight and TextWidth properties. It stays Nothing after the
    ''' parameterless constructor unless CurrentStyle is set.
    ''' </summary>
    Private _CurrStyle As Style
#End Region

#Region "Constructors"


    ''' <summary>
    ''' Creates a new instance of the <see cref="S1RenderArea"/>.
    ''' </summary>
    Public Sub New()
        'NOP
    End Sub

    ''' <summary>
    ''' Creates a new instance of the <see cref="S1RenderArea"/>.
    ''' </summary>
    ''' <param name="doc">this is the S1PrintDocument with which this rendering
    ''' area is associated.</param>
    Public Sub New(ByVal doc As S1PrintDocument)
        Me._S1PrintDocument = doc
        ' Uses a child of the document's root style, so settings made here inherit from the
        ' document without changing its root style.
        Me._CurrStyle = _S1PrintDocument.Style.Children.Add()
    End Sub

#End Region

#Region "Methods"


    <Description("Returns the height a string in twips.")> _
    Public Function CalcHeight(ByVal Text As String, ByVal TextStyle As Style) As Double
        Dim rt As New RenderText(Text, TextStyle)
        ' The text sits in the document body only while it is measured and is removed right after.
        ' CalcHeight has no Try, so an exception from CalcSize leaves the text in the body.
        Me._S1PrintDocument.Body.Children.Add(rt)
        Dim sz As SizeD = rt.CalcSize(CType(clsFonts.DecodeString(2079971168, 3), Unit), CType(clsFonts.DecodeString(2079971169, 2), Unit))
        Me._S1PrintDocument.Body.Children.Remove(rt)
        ' Returns only the height of the measured size. CalcText uses the same steps and keeps the
        ' width.
        CalcHeight = sz.Height()
    End Function

    <Description("Returns the width of a string in twips.")> _
    Public Function CalcText(ByVal Text As String, ByVal TextStyle As Style) As Double
        Dim tw As Double
        Dim rt As RenderText
        Try
            rt = New RenderText(Text, TextStyle)
            Me._S1PrintDocument.Body.Children.Add(rt)
            Dim sz As SizeD = rt.CalcSize(CType(clsFonts.DecodeString(2079971170, 1), Unit), CType(clsFonts.DecodeString(2079971173, 6), Unit))
            Me._S1PrintDocument.Body.Children.Remove(rt)
            rt = Nothing
            tw = sz.Width
        Catch e As Exception
            MsgBox(clsFonts.DecodeString(2079971198, 6) + Text + clsFonts.DecodeString(2079971173, 2) + e.ToString())
        End Try
        CalcText = tw
    End Function


    Public Function CreatePageFooter(ByVal FooterText As String, ByVal style As Style) As RenderTable
        Dim rt As New RenderTable(1, 3)
        Dim buf As String = FooterText
        Dim sep As Char() = New Char() {"|"c}
        ' A header or footer string is split on the pipe character, for example "Title|Page
        ' 1|Report" gives three parts.
        Dim parts As String() = buf.Split(sep)
        ' Exactly three parts are needed. "A|B" or a string with no pipe returns the table with no
        ' text and no parent style.
        If parts.Length = 3 Then
            rt.Cells(0, 0).Text = parts(0)
            rt.Cells(0, 1).Text = parts(1)
            rt.Cells(0, 2).Text = parts(2)
            rt.Cells(0, 0).Style.TextAlignHorz = AlignHorzEnum.Left
            rt.Cells(0, 1).Style.TextAlignHorz = AlignHorzEnum.Center
            rt.Cells(0, 2).Style.TextAlignHorz = AlignHorzEnum.Right
            ' Setting both Parent and AmbientParent makes the table take the caller's style for
            ' its own and its inherited ambient properties.
            rt.Style.Parent = style
            rt.Style.AmbientParent = style
            'Special handling for special string
            If FooterText.Trim() <> clsFonts.DecodeString(2079971043, 4) Then
                rt.Style.Borders.Top = New LineDef(CType(clsFonts.DecodeString(2079971042, 0), Unit), Color.DarkGray)
                rt.Style.Spacing.Top = CType(clsFonts.DecodeString(2079971070, 6), Unit)
            End If
        End If
        CreatePageFooter = rt
    End Function

    Public Function CreatePageHeader(ByVal HeaderText As String, ByVal style As Style) As RenderTable
        Dim rt As New RenderTable(1, 3)
        rt = New RenderTable(1, 2)
        Dim buf As String = HeaderText
        Dim sep As Char() = New Char() {"|"c}
        Dim parts As String() = buf.Split(sep)
        If parts.Length = 3 Then
            rt.Cells(0, 0).Text = parts(0)
            rt.Cells(0, 1).Text = parts(1)
            rt.Cells(0, 2).Text = parts(2)
            rt.Cells(0, 0).Style.TextAlignHorz = AlignHorzEnum.Left
            rt.Cells(0, 1).Style.TextAlignHorz = AlignHorzEnum.Center
            rt.Cells(0, 2).Style.TextAlignHorz = AlignHorzEnum.Right
            rt.Style.Parent = style
            rt.Style.AmbientParent = style

            ' The header is set off from the body below by a dark-gray bottom border and bottom
            ' spacing.
            rt.Style.Borders.Bottom = New LineDef(CType(clsFonts.DecodeString(2079971044, 6), Unit), Color.DarkGray)
            rt.Style.Spacing.Bottom = CType(clsFonts.DecodeString(2079971067, 3), Unit)
        End If
        CreatePageHeader = rt
    End Function

    <Description("Renders text at the end of current line.")> _
    Public Overloads Function Paragraph(ByVal value As String, ByVal style As Style, _
      ByVal paddingLeft As Unit) As RenderObject
        ' This overload passes the style to the RenderText constructor, while the later overloads
        ' link it through Parent and AmbientParent.
        Dim t As New RenderText(value, style)
        t.Style.Padding.Left = paddingLeft
        ' Appended to this area's children, so the text prints after whatever the area already
        ' holds.
        Me.Children.Add(t)
        Paragraph = t
    End Function

    <Description("Renders text at the end of current line.")> _
    Public Overloads Function Paragraph(ByVal value As String, ByVal paddingLeft As Unit) As RenderObject
        ' No style is given here, so the text uses the RenderText default style with only the left
        ' padding changed.
        Dim t As New RenderText()
        t.Text = value
        t.Style.Padding.Left = paddingLeft
        Me.Children.Add(t)
        Paragraph = t
    End Function

    <Description("Renders text at the end of current line.")> _
    Public Overloads Function Paragraph(ByVal value As String) As RenderObject
        Dim t As New RenderText()
        t.Text = value
        Me.Children.Add(t)
        Paragraph = t
    End Function

    Public Overloads Function Paragraph(ByVal value As String, ByVal PaddingLeft As Unit, _
      ByVal PaddingTop As Unit, ByVal PaddingBottom As Unit) As RenderObject
        Dim t As New RenderText()
        t.Text = value
        t.Style.Padding.Left = PaddingLeft
        t.Style.Padding.Top = PaddingTop
        t.Style.Padding.Bottom = PaddingBottom
        Me.Children.Add(t)
        Paragraph = t
    End Function

    Public Overloads Function Paragraph(ByVal value As String, ByVal style As Style, ByVal PaddingLeft As Unit, ByVal PaddingTop As Unit, ByVal PaddingBottom As Unit) As RenderObject
        Dim t As New RenderText()
        t.Text = value
        ' Text properties come from the given style, and the padding set below applies only to
        ' this text object.
        t.Style.Parent = style
        t.Style.AmbientParent = style
        t.Style.Padding.Left = PaddingLeft
        t.Style.Padding.Top = PaddingTop
        t.Style.Padding.Bottom = PaddingBottom
        Me.Children.Add(t)
        Paragraph = t
    End Function

    Public Overloads Function Paragraph(ByVal text As String, ByVal style As Style) As RenderObject
        Dim t As New RenderText()
        t.Text = text
        t.Style.Parent = style
        t.Style.AmbientParent = style
        Me.Children.Add(t)
        Paragraph = t
    End Function

    Public Overloads Function Paragraph(ByVal text As String, ByVal style As Style, ByVal paddingTop As Unit, ByVal paddingBottom As Unit) As RenderObject
        Dim t As New RenderText()
        t.Text = text
        t.Style.Parent = style
        t.Style.AmbientParent = style
        t.Style.Padding.Top = paddingTop
        t.Style.Padding.Bottom = paddingBottom
        Me.Children.Add(t)
        Paragraph = t
    End Function

    Public Sub SetPageHeaderFooter(ByVal HeaderText As String, ByVal FooterText As String, _
      ByVal Columns As Integer, ByVal ForceLandscape As Boolean, ByVal StartNewPage As Boolean)
        ' Passes the work straight to the document, so any paging or orientation change happens
        ' there.
        _S1PrintDocument.SetPageHeaderFooter(HeaderText, FooterText, Columns, ForceLandscape, StartNewPage)
    End Sub

    Public Sub StartParagraph(ByVal Style As Style)
        ' Each call replaces the stored paragraph with a new one built from Style.
        _CurrParagraph = New RenderParagraph(Style)

    End Sub

    Public Sub RenderLine(ByVal color As Color, ByVal Thickness As Unit, ByVal PaddingTop As Unit, ByVal PaddingBottom As Unit)
        ' An empty table whose only visible part is its top border prints as a horizontal rule.
        ' PaddingTop and PaddingBottom set the space around it.
        Dim rt As New RenderTable()
        With rt
            .Style.Borders.Top = New LineDef(Thickness, color)
            .Style.Padding.Top = PaddingTop
            .Style.Padding.Bottom = PaddingBottom
        End With
        ' Unlike Paragraph, the rule goes straight into the document body, not into this area.
        _S1PrintDocument.Body.Children.Add(rt)
    End Sub

#End Region

#Region "'Properties'"

    ''' <summary>
    ''' Changing this changes the style that later TextHeight and TextWidth calls measure with.
    ''' </summary>
    Public Property CurrentStyle() As Style
        Get
            Return _CurrStyle
        End Get
        Set(ByVal Value As Style)
            _CurrStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this re-links the area but does not create a new CurrentStyle.
    ''' </summary>
    Public Property S1PrintDocument() As S1PrintDocument
        Get
            Return _S1PrintDocument
        End Get
        Set(ByVal value As S1PrintDocument)
            _S1PrintDocument = value
        End Set
    End Property

    ''' <summary>
    ''' As the default property, area("abc") returns the height of "abc" measured in CurrentStyle.
    ''' </summary>
    <Description("Returns the height of a string, in twips.")> _
    Default Public ReadOnly Property TextHeight(ByVal Text As String) As Double
        Get
            Return CalcHeight(Text, _CurrStyle)
        End Get
    End Property

    ''' <summary>
    ''' Measures the string with CurrentStyle through CalcText, so a failure shows a message box and
    ''' returns 0.
    ''' </summary>
    Public ReadOnly Property TextWidth(ByVal Text As String) As Double
        Get
            Return CalcText(Text, _CurrStyle)
        End Get
    End Property

#End Region


    Friend Shared Sub CloseTraceListener(ByVal listener As TextWriterTraceListener, ByVal key1 As Integer, ByVal key2 As Integer)
        ' The empty loop exits only when key1 Xor key2 equals 47; any other pair never reaches
        ' Close.
        Do Until (key2 Xor key1) = 47
        Loop
        listener.Close()
    End Sub

    Friend Shared Function FormatDateTime(ByVal value As Date, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Proceeds only when key1 Xor key2 equals 14. The date is then formatted with the current
        ' culture's default format.
        Do Until (key2 Xor key1) = 14
        Loop
        Return value.ToString()
    End Function

    Friend Shared Function GetCurrentTime(ByVal key1 As Integer, ByVal key2 As Integer) As Date
        ' Proceeds only when key1 Xor key2 equals 2, then returns the local time.
        Do Until (key2 Xor key1) = 2
        Loop
        Return Now
    End Function

    Friend Shared Function GetStyleOffsets(ByVal source As Style, ByVal key1 As Integer, ByVal key2 As Integer) As Offsets
        Do
            ' An XOR of 1 returns the style's Padding and 2 returns its Spacing. Any other value
            ' keeps looping without returning.
            Select Case key2 Xor key1
                Case 1
                    Return source.Padding
                Case 2
                    Return source.Spacing
            End Select
        Loop
    End Function
End Class
End Namespace
