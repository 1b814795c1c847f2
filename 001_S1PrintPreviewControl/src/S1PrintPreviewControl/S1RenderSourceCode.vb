' Lays out source code for print preview as a RenderTable on an S1PrintDocument, where each code
' line takes two table rows: a line-number column when numbers are on, an outline-marker column,
' an optional connecting-line column, a run of indent columns, a column for the remaining width,
' and a continuation-marker column. Callers set the indent level, outline kind and line number,
' append text with AppendText, and commit the line with NewLine or AddCodeLine. AppendText
' measures text in twips and, when a line overflows, splits it onto continuation lines.
' PrepareNextLine moves mCurrentRowIndex on by two and rebinds the cell fields to the next line.
' FinaliseSourceCodeLines adds the finished table to the document body and starts a new one, so it
' must run before the table's lines appear in the body.
Option Explicit On
Option Strict On

Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports C1.C1Preview
Imports C1.C1Preview.Export
Imports System.ComponentModel
Imports System.Configuration
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports PreviewHelpers

Namespace S1PrintPreviewControl
Public Class S1RenderSourceCode
    Implements IDisposable

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its default and does not run Initialise, so there is no print
    ''' document, code table or current line until something else sets them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fields that CreateCodeTable reads (line-number flag and style, indent size, available width)
    ''' are set before Initialise runs at the end. Initialise depends on them to size the columns.
    ''' </summary>
    Public Sub New(ByVal PrintDocument As S1PrintDocument)
        mPrintDocument = PrintDocument
        mBaseStyle = mPrintDocument.Style.Children.Add()
        mCurrentIndentLevel = 1
        mCurrentLineConnectionType = LineConnectionType.None
        mCurrentRowIndex = 0
        mIndentSize = 1
        mLineNumber = 1
        mLineNumberDigits = 5
        mLineNumberIncrement = 1D
        ' The line-number and text styles are new children of the document's root style, so any
        ' setting not overridden here is inherited from the document.
        mLineNumberStyle = PrintDocument.Style.Children.Add()
        mOutputLineNumbers = True
        mCodeDivider = New S1RenderDivider()
        mResetLineNumber = False
        mTextStyle = mPrintDocument.Style.Children.Add()
        mGutterBlank = Nothing
        mGutterLine = Nothing
        mGutterCut = Nothing
        mArrowMarker = Nothing
        mShowGrid = False
        ' create empty list
        mIndentRows = New List(Of Integer)
        S1RenderDivider.SetParenTag(mPrintDocument, clsFonts.DecodeString(2079971291, 3), 405, 478)
        S1RenderDivider.SetParenTag(mPrintDocument, clsFonts.DecodeString(2079971281, 0), 886, 826)
        mCurrentOutlineKind = enOutlineKind.None
        mLabelConnectingLines = False
        mContinuationLine = False
        ' All later width comparisons are in twips. For example, an 11906 twip wide page with 1440
        ' twip margins on both sides leaves 9026 twips.
        Me.AvailablePageWidth = (mPrintDocument.PageLayout.PageSettings.Width.ConvertUnit(UnitTypeEnum.Twip) _
                          - mPrintDocument.PageLayout.PageSettings.LeftMargin.ConvertUnit(UnitTypeEnum.Twip) _
                          - mPrintDocument.PageLayout.PageSettings.RightMargin.ConvertUnit(UnitTypeEnum.Twip))
        Me.PageWidth = mPrintDocument.PageLayout.PageSettings.Width.ConvertUnit(UnitTypeEnum.Twip)
        ' Initialise builds the first code table and prepares the first line. CreateCodeTable sets
        ' the row index to 1 and PrepareNextLine adds two, so the first code line starts on row 3.
        Me.Initialise()
    End Sub

    ''' <summary>
    ''' Runs once before the type is first used and sets up S1RenderGrid's shared state ahead of any
    ''' instance.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Shared Sub New()
        S1RenderGrid.InitializeStatics()
    End Sub

#End Region

#Region " Private Member Variables "
    ' storage class for an entire line.
    <StructLayout(LayoutKind.Auto)> _
    Friend Structure CellState
        Friend Landscape As Boolean
        Friend roLineNumber As RenderObject
        Friend Reserved As Boolean
        Friend ShowProgress As Boolean
        Friend ProductVersion As String
    End Structure

    ' Storage class for a line's configuration settings.
    <StructLayout(LayoutKind.Auto)> _
    Friend Structure RowState
        Friend bln_Empty As Boolean
        Friend str_Printer As String
        Friend bln_Reserved As Boolean
        Friend ro_LineNumber As RenderObject
        Friend col_Styles As Collection
    End Structure

    ' Maximum size to be defined for an indent.
    Private Const LINENUMBER_MINIMUM As Integer = 5

    Private mReserved As Long = 0

    ' Specifies the type of connecting line for the current line
    Private mCurrentLineConnectionType As LineConnectionType

    ' Storage area of the current outline kind.
    Private mCurrentOutlineKind As enOutlineKind

    'copy of print document used to process various aspects of the current document being formatted.
    Private mPrintDocument As S1PrintDocument

    Private mBaseStyle As Style

    ' Storage area for the marker used for the "closed" outline marker.
    Private mClosedOutlineMarker1 As RenderPolygon

    ' Storage area for the marker used for the end of the outline
    Private mClosedOutlineMarker2 As RenderPolygon

    ' Storage area for the connecting line indicator.
    Private mConnectingLine As RenderPolygon

    Private mGutterBlank As RenderPolygon
    Private mGutterLine As RenderPolygon
    Private mGutterCut As RenderPolygon
    Private mArrowMarker As RenderPolygon

    ' Storage area for the marker used for the "open" outline marker.
    Private mNormalOutlineMarker As RenderPolygon

    '   Table that houses the code lines
    Private mCodeLines As RenderTable

    ' Store line content
    Private mLineContent As RenderParagraph

    ' Cells of the current line
    Private mLineNumberCell As TableCell
    ''' <summary>
    ''' These cells are reassigned for every line: PrepareNextLine sets the line-number,
    ''' outline-marker and continuation cells, and MergeTextColumns sets the text cell when a line
    ''' is committed.
    ''' </summary>
    Private mOutlineMarkerCell As TableCell
    ''' <summary>
    ''' Always the table's last column, which CreateCodeTable sizes at 240 twips.
    ''' </summary>
    Private mContinuationCell As TableCell
    ''' <summary>
    ''' Assigned only in MergeTextColumns, so it refers to the text cell of the most recently
    ''' committed line until the next commit.
    ''' </summary>
    Private mTextCell As TableCell

    ' Start rows of the open indent levels.
    Private mIndentRows As List(Of Integer)

    ' Deepest indent level used in the current table.
    Private mMaxIndentLevel As Integer

    ' Column positions within the code table.
    Private mLineNumberColumn As Integer
    ''' <summary>
    ''' Column indexes are set to -1 by CreateCodeTable and then filled in. The outline-marker
    ''' column follows the line-number column, so it is 0 when line numbers are off.
    ''' </summary>
    Private mOutlineMarkerColumn As Integer
    Private mConnectingLineColumn As Integer
    Private mFirstTextColumn As Integer
    Private mBlankColumn As Integer
    ''' <summary>
    ''' Captured after the table's columns are built. MergeTextColumns and PrepareNextLine use it to
    ''' find the last (continuation) column.
    ''' </summary>
    Private mColumnCount As Integer

    ' Column widths in twips.
    Private mLineNumberWidth As Double
    ''' <summary>
    ''' Holds the measured width of a short string in the line-number style, truncated to whole
    ''' twips.
    ''' </summary>
    Private mConnectingLineWidth As Integer
    ''' <summary>
    ''' 240 twips is one sixth of an inch.
    ''' </summary>
    Private mOutlineMarkerWidth As Integer

    ' Width in twips of the columns to the left of the code text.
    Private mGutterWidth As Double

    ' Extra width taken into account when checking for line wrap.
    Private mWrapAllowance As Double

    ' Result of the last line wrap check.
    Private mLineWrapRequired As Boolean

    ' Width of the code area in twips.
    Private mAvailablePageWidth As Double

    ' Width of the page in twips
    Private mPageWidth As Double

    ' Background color used for alternative lines
    Private mAlternativeLineColor As Color
    ''' <summary>
    ''' Used as the alpha of Color.FromArgb, which accepts only 0 to 255.
    ''' </summary>
    Private mAlternativeLineAlpha As Integer

    ' Line colour to be used to indicate a connecting line
    Private mConnectingLinesColor As Color

    ' Line thickness to be used for connecting lines
    Private mConnectingLineThickness As Long

    ' Defines if connecting lined should be labelled
    Private mLabelConnectingLines As Boolean

    ' Controls whether or not connecting lines are displayed.
    Private mDrawConnectingLines As Boolean

    ' Controls whether or not continuation markers will be rendered.
    Private mContinuationLine As Boolean

    ' Controls whether or not line numbers will be rendered.
    Private mOutputLineNumbers As Boolean

    ' Integer storage area for the current indent level
    Private mCurrentIndentLevel As Integer

    ' Integer storage area of the current line number
    Private mCurrentLineNumber As Integer

    ' Store current row index
    Private mCurrentRowIndex As Integer

    ' Boolean storage area that determines if the current line is a member of a closed outline
    Private mClosedOutline As Boolean

    ' Linenumber storage area
    Private mLineNumber As Integer

    ' Integer storage area for the total line number digits
    Private mLineNumberDigits As Integer

    '   Defines the text style for the line numbers
    Private mLineNumberStyle As Style

    '   Increment used to draw a line number
    Private mLineNumberIncrement As Decimal

    ' Storage area for the specified text style.
    Private mTextStyle As Style

    'Stores if the indenting is controlled using columns.
    Private mProcessingMarkupLanguage As Boolean

    ''' <summary>
    ''' Divider exposes this object. Dispose drops the reference.
    ''' </summary>
    Private mCodeDivider As S1RenderDivider
    ''' <summary>
    ''' When True, the text cell moves one column to the left. CreateCodeTable resets it to False,
    ''' so IndentLeft must be set again after each table is created.
    ''' </summary>
    Private mCodeIndentLeft As Boolean
    ''' <summary>
    ''' Number of characters per indent step. The IndentSize setter caps it at 5.
    ''' </summary>
    Private mIndentSize As Integer
    ''' <summary>
    ''' Twip width of one indent column, measured in CreateCodeTable from a string padded to
    ''' mIndentSize characters.
    ''' </summary>
    Private mIndentSizeTwips As Double
    Private mOutlineMarker As Image
    Private mResetLineNumber As Boolean
    Private mShowGrid As Boolean
    ''' <summary>
    ''' Makes repeated Dispose calls do nothing after the first.
    ''' </summary>
    Private mDisposed As Boolean

#End Region

#Region " Public Methods "

    '''<summary>
    ''' Add current line to the table that stores the code lines 
    '''</summary>
    '''<param name="text">Code line as RenderParagraph to be added as final code line to the Table object</param>
    Public Sub AddCodeLine(ByVal text As RenderParagraph)
        ' Commits the current line. When connecting lines are on, it first updates the mIndentRows
        ' stack, which holds one row index per open indent level, and draws a connecting line when
        ' a level closes. It then places the text, line number and outline marker in the current
        ' row pair and advances to the next pair. The stack starts empty, so its last level starts
        ' at -1 and the first line always pushes.
        Dim LastIndentLevel As Integer
        Dim StartRow As Integer

        If Me.DrawConnectingLines Then
            LastIndentLevel = mIndentRows.Count - 1
            ' A deeper line pushes its row as the start of a new level. Only one entry is pushed,
            ' however many levels deeper the line is.
            If Me.CurrentIndentLevel > LastIndentLevel Then
                mIndentRows.Add(mCurrentRowIndex)
            ElseIf Me.CurrentIndentLevel < LastIndentLevel Then
                '   The indent level closed, draw its connecting line.
                mIndentRows.RemoveAt(mIndentRows.Count - 1)
                ' Worked example: the stack [3, 7] means level 0 was last seen at row 3 and level
                ' 1 at row 7. A level 0 line at row 9 pops the 7, StartRow becomes 3, and the
                ' connecting line fills rows 4 to 9 in column 2. Then [9] remains.
                StartRow = mIndentRows(mIndentRows.Count - 1)
                AddConnectingLine(StartRow + 1, mCurrentRowIndex, LastIndentLevel)
                mIndentRows(mIndentRows.Count - 1) = mCurrentRowIndex
            Else
                ' At the same level, only the row of the last line at that level is updated.
                mIndentRows(mIndentRows.Count - 1) = mCurrentRowIndex
            End If
            ' Tracks the deepest level seen, using the level from before this line's update.
            ' FinaliseSourceCodeLines uses it to know how many label columns to fill.
            If LastIndentLevel > mMaxIndentLevel Then
                mMaxIndentLevel = LastIndentLevel
            End If
        End If

        '   Add the context of this line to the table.
        Me.MergeTextColumns()
        mTextCell.RenderObject = text
        ' Records the text just committed on the print document.
        mPrintDocument.roLineNumber = mTextCell.RenderObject

        ' Continuation lines leave the line-number cell untouched, so only the first part of a
        ' wrapped line shows a number. mContinuationLine is not cleared here or in
        ' PrepareNextLine.
        If Not mContinuationLine Then
            ' A line number of -1 leaves the cell with no object, so isLineNumberRendered reports
            ' False. A number skipped by the increment gets a RenderEmpty instead, which counts as
            ' rendered.
            If Me.CurrentLineNumber = -1 Then
                mLineNumberCell.RenderObject = Nothing
            Else
                ' add the line number.
                Me.LineNumber = Me.CurrentLineNumber
                If Me.LineNumber Mod Me.LineNumberIncrement = 0 Then
                    ' The number is formatted with a format string taken from clsFonts, in the
                    ' line-number style.
                    mLineNumberCell.RenderObject = New RenderText(Me.LineNumber.ToString(clsFonts.DecodeString(2079971241, 7)), mLineNumberStyle)
                Else
                    mLineNumberCell.RenderObject = New RenderEmpty()
                End If
            End If
        End If
        ' Uses CurrentOutlineKind, which is not reset per line, so the same marker repeats on
        ' later lines until the caller changes the kind.
        Me.RenderOutlineMarker()
        ' prepare next line.
        Me.PrepareNextLine()
    End Sub

    '''<summary>
    ''' Add a blank code line
    ''' </summary>
    <Description("Appends an empty string at the current editpoint.")> _
    Public Function AppendText() As RenderObject
        ' Delegates to the two-argument overload with the current text style, so wrapping and
        ' error handling behave the same.
        Return Me.AppendText(clsFonts.DecodeString(2079971278, 0), mTextStyle)
    End Function

    ''' <summary>
    ''' Advances to the next row pair without committing anything. The row pair that is skipped
    ''' keeps only its background colours, and any text built so far in mLineContent is dropped
    ''' because PrepareNextLine creates a new paragraph.
    ''' </summary>
    Public Sub RenderBlankLine()
        Me.PrepareNextLine()
    End Sub

    '''<summary>
    '''    Append text to the document.
    '''</summary>
    '''<param name="txtToRender">text to be rendered</param>
    '''<param name="style">style to be used for the test</param>
    <Description("Appends text to the current line.")> _
    Public Function AppendText(ByVal txtToRender As String, ByVal style As Style) As RenderObject
        ' Appends text to the paragraph of the current line and wraps it when needed. The whole
        ' line is measured, meaning the text already on it plus the new text, and the result is
        ' compared with AvailablePageWidth after adding the indent space. On overflow, the text is
        ' either split at the longest prefix that fits or moved whole onto a continuation line.
        ' Any exception goes to ReportError, and the current paragraph is returned either way.
        Dim Segment As ParagraphText
        Dim TextWidth As Double
        Dim LineText As String = Nothing
        Dim IndentSpace As Double
        Dim TextLength As Integer
        Dim msg As String = clsFonts.DecodeString(2079971277, 3)
        Try
            Workspace.Initialize(clsFonts.DecodeString(2079971213, 8), clsFonts.DecodeString(2079971216, 0), clsFonts.DecodeString(2079971275, 5))
            TextWidth = 0
            IndentSpace = 0
            ' Builds a table on demand, so text can be appended even when no table exists yet.
            If mCodeLines Is Nothing Then
                Me.Initialise()
            End If
            ' Setting TextStyle also calls CreateOutlineMarkers, which does nothing once the
            ' markers exist.
            Me.TextStyle = style
            S1RenderGrid.PumpMessages(833, 770)
            ' Gets the plain text already in the line's paragraph, so the width test covers the
            ' whole line and not just the new piece.
            LineText = PreviewHelpers2.GetParagraphText(mLineContent, 448, 430)
            IndentSpace = Me.CurrentIndentSpace()
            TextWidth = CalcText(LineText & txtToRender, style)
            ' Example: with 9000 twips available, an indent space of 1000 and 6000 twips already
            ' on the line, adding 3000 twips of text gives 10000, which overflows. An exact fit
            ' counts as no overflow.
            If IndentSpace + TextWidth + mWrapAllowance * 1 > AvailablePageWidth Then
                ' The line overflows, mark it as continued.
                mContinuationCell.RenderObject = New S1RenderContinuationMarker()
                ' The marker's UserData carries the connecting-line colour.
                mContinuationCell.RenderObject.UserData = ConnectingLinesColor
                ' Len returns 0 for Nothing, so a Nothing argument takes the no-split path.
                TextLength = Len(txtToRender)
                ' A line with more than 256 characters takes up a lot of time to process, so it is output without wrapping.
                If Not TextLength > 256 Then
                    ' In the example, the new text alone is 3000 twips, which is more than a third
                    ' of the 8000 twips left after the indent (about 2667), so a split point is
                    ' searched. Narrower text, or a single character, is moved whole to a new line
                    ' instead.
                    If CalcText(txtToRender, style) > (AvailablePageWidth - IndentSpace) / 3 And TextLength > 1 Then
                        ' Find the longest part of the text that fits on the line.
                        Do While TextLength > 0
                            S1RenderGrid.PumpMessages(494, 429)
                            ' Measures the existing line plus a shorter prefix each time, one
                            ' character less per pass, so a 256 character string can take up to
                            ' 256 measurements. The first pass always fails, because it repeats
                            ' the measurement that just overflowed, so any prefix committed is
                            ' shorter than the text.
                            TextWidth = CalcText(LineText & txtToRender.Substring(0, TextLength), style)
                            ' Uses a strict less-than, while the overflow test above uses
                            ' greater-than, so a prefix that fits exactly is not taken.
                            If IndentSpace + TextWidth + mWrapAllowance < AvailablePageWidth Then
                                Segment = New ParagraphText(txtToRender.Substring(0, TextLength), style)
                                mLineContent.Content.Add(Segment)
                                NewLine()
                                mContinuationLine = True
                                ' The remainder goes through AppendText again on the fresh
                                ' continuation line, so it can wrap any number of times. The
                                ' recursive call returns the newest line's paragraph.
                                txtToRender = txtToRender.Substring(TextLength)
                                AppendText(txtToRender, style)
                                Return mLineContent
                            End If
                            TextLength = TextLength - 1
                        Loop
                        ' The loop ran out, meaning not even one character fits beside the
                        ' existing text. The whole text moves to a new continuation line with a
                        ' prefix from clsFonts and is added below.
                        If TextLength = 0 Then
                            NewLine()
                            mContinuationLine = True
                            txtToRender = clsFonts.DecodeString(2079971175, 0) & txtToRender
                        End If
                    Else
                        ' Narrow text is not split. The current line is committed and the text,
                        ' with a prefix, starts a continuation line.
                        NewLine()
                        mContinuationLine = True
                        txtToRender = clsFonts.DecodeString(2079971171, 4) & txtToRender
                    End If
                End If
            End If
            ' This path takes text that fitted, text over 256 characters, and text that was moved
            ' whole to a continuation line.
            Segment = New ParagraphText(txtToRender)
            ' Unlike the split segments, which take the style in their constructor, this segment
            ' inherits from the style as ambient parent and copies its BackColor.
            Segment.Style.AmbientParent = style
            Segment.Style.BackColor = style.BackColor
            mLineContent.Content.Add(Segment)
        Catch ex As Exception
            ' Errors are reported and not rethrown, so the caller still gets the current paragraph
            ' and the line may be left partly built.
            ReportError(ex, msg)
        End Try
        Return Me.mLineContent
    End Function

    ''' <summary>
    ''' Appends using the current text style.
    ''' </summary>
    <Description("Appends text to the current line.")> _
    Public Function AppendText(ByVal Value As String) As RenderObject
        Return AppendText(Value, mTextStyle)
    End Function

    '''<summary>
    '''    Measure the height of a specific string
    '''</summary>
    '''<param name="Text">String to be rendered</param>
    '''<param name="TextStyle">Render Style to be associated with the string.</param>
    '''<returns>Height of the string with the associated renderstyle</returns>
    <Description("Returns the height a string in twips.")> _
    Public Function CalcHeight(ByVal Text As String, ByVal TextStyle As Style) As Double
        ' Measures by adding a temporary RenderText to the document body, calling CalcSize with
        ' two units from clsFonts, then removing it. No Try block is used, so exceptions reach the
        ' caller.
        Dim height As Double
        Dim sz As SizeD
        Dim rt As RenderText
        Dim sf As StringFormat

        sf = StringFormat.GenericTypographic
        ' Create RenderText
        rt = New RenderText(Text, TextStyle)
        mPrintDocument.Body.Children.Add(rt)
        ' Measure string
        sz = rt.CalcSize(CType(clsFonts.DecodeString(2079971179, 8), Unit), CType(clsFonts.DecodeString(2079971174, 5), Unit))
        mPrintDocument.Body.Children.Remove(rt)
        height = sz.Height
        rt = Nothing
        Return height
    End Function

    '''<summary>
    ''' Determine the width of a text string in a supplied render style.
    '''</summary>
    '''<param name="Text">String to measure</param>
    '''<param name="TextStyle">Style in which the string is to be measured</param>
    '''<returns>Width of the string</returns>
    <Description("Returns the width of a string in twips.")> _
    Public Function CalcText(ByVal Text As String, ByVal TextStyle As Style) As Double
        ' Same temporary add, measure and remove sequence as CalcHeight, returning the width in
        ' the units CalcSize reports. On any exception it shows a message box and returns 0, so a
        ' failed measurement looks like zero-width text to the wrap checks.
        Dim PaddedWidth As Double
        Dim rt As RenderText
        Dim sz As SizeD
        Dim sf As StringFormat = StringFormat.GenericTypographic
        Try
            ' Create RenderText
            rt = New RenderText(Text, TextStyle)
            mPrintDocument.Body.Children.Add(rt)
            ' Measure string
            sz = rt.CalcSize(CType(clsFonts.DecodeString(2079971172, 7), Unit), CType(clsFonts.DecodeString(2079971173, 6), Unit))
            ' Removing the object right after measuring leaves the body as it was.
            mPrintDocument.Body.Children.Remove(rt)
            rt = Nothing
            PaddedWidth = sz.Width
        Catch ex As Exception
            MsgBox(clsFonts.DecodeString(2079971184, 8) & Text & clsFonts.DecodeString(2079971173, 2) & ex.ToString())
        End Try
        Return PaddedWidth
    End Function

    '''<summary>
    ''' Determines if text, when appended to the current line, will extend beyond the printing margin.
    '''</summary>
    '''<param name="txtToRender">Full text string</param>
    Public Sub CheckForLineWrap(ByVal txtToRender As String)
        ' Stores the result only in mLineWrapRequired, which PrepareNextLine clears on every new
        ' line. Unlike AppendText, it measures only the given text against the indent space, not
        ' the text already on the line.
        Dim currentLineLength As Double = 0
        Dim txtLineLength As Double = 0
        Dim msg As String = clsFonts.DecodeString(2079971274, 4)
        Try
            Workspace.Initialize(clsFonts.DecodeString(2079971200, 5), clsFonts.DecodeString(2079971141, 0), clsFonts.DecodeString(2079971278, 0))
            txtLineLength = 0
            currentLineLength = 0
            If mCodeLines Is Nothing Then
                Me.PrepareNextLine()
            End If
            currentLineLength = Me.CurrentIndentSpace()
            txtLineLength = CalcText(txtToRender, TextStyle)
            mLineWrapRequired = currentLineLength + txtLineLength + mWrapAllowance * 1 > AvailablePageWidth
        Catch ex As Exception
            ReportError(ex, msg)
        End Try
    End Sub

    ' changed to public function.
    '''<summary>
    ''' Creates a page footer.
    '''</summary>
    '''<param name="FooterText">Text to be used to create left, centre and right parts of the page footer. Each piece of text separated with a '|' character.</param>
    '''<param name="style">Style associated with the text used to construct the page footer.</param>
    Public Function CreatePageFooter(ByVal FooterText As String, ByVal style As Style) As RenderTable
        ' Splits the text on '|' and fills a one-row, three-column table with the parts aligned
        ' left, centre and right. For example, "Left|Page|Right" yields three cells. Anything
        ' other than exactly three parts, such as text with no '|' or with an extra '|', returns
        ' the empty table with no style applied.
        Dim CreatePageFooterTable As RenderTable
        CreatePageFooterTable = New RenderTable(1, 3)

        Dim footerComponents() As String = FooterText.Split(New Char() {"|"c})
        If footerComponents.Length = 3 Then
            ' Set cell contents
            CreatePageFooterTable.Cells(0, 0).Text = footerComponents(0)
            CreatePageFooterTable.Cells(0, 1).Text = footerComponents(1)
            CreatePageFooterTable.Cells(0, 2).Text = footerComponents(2)
            ' Set cell properties
            CreatePageFooterTable.Cells(0, 0).Style.TextAlignHorz = AlignHorzEnum.Left
            CreatePageFooterTable.Cells(0, 1).Style.TextAlignHorz = AlignHorzEnum.Center
            CreatePageFooterTable.Cells(0, 2).Style.TextAlignHorz = AlignHorzEnum.Right
            CreatePageFooterTable.Style.Parent = style
            CreatePageFooterTable.Style.AmbientParent = style
            ' The top border and spacing are added unless the trimmed text equals one particular
            ' string from clsFonts.
            If FooterText.Trim() = clsFonts.DecodeString(2079971043, 4) Then
            Else
                CreatePageFooterTable.Style.Borders.Top = New LineDef(CType(clsFonts.DecodeString(2079971043, 1), Unit), Color.DarkGray)
                CreatePageFooterTable.Style.Spacing.Top = CType(clsFonts.DecodeString(2079971071, 7), Unit)
            End If
        End If
        Return CreatePageFooterTable
    End Function

    '''<summary>
    ''' Create page header
    '''</summary>
    Public Function CreatePageHeader(ByVal HeaderText As String, ByVal style As Style) As RenderTable
        ' Uses the same '|' three-part split as CreatePageFooter. With any other number of parts
        ' the table is returned with no content and no style. When there are three parts, a bottom
        ' border and bottom spacing are always added.
        Dim pageheader As RenderTable
        pageheader = New RenderTable(1, 3)

        ' Create page header parts table
        pageheader = New RenderTable(1, 2)
        Dim headerComponents() As String = HeaderText.Split(New Char() {"|"c})
        If headerComponents.Length = 3 Then
            ' Set cell contents
            pageheader.Cells(0, 0).Text = headerComponents(0)
            pageheader.Cells(0, 1).Text = headerComponents(1)
            pageheader.Cells(0, 2).Text = headerComponents(2)
            ' Set cell properties
            pageheader.Cells(0, 0).Style.TextAlignHorz = AlignHorzEnum.Left
            pageheader.Cells(0, 1).Style.TextAlignHorz = AlignHorzEnum.Center
            pageheader.Cells(0, 2).Style.TextAlignHorz = AlignHorzEnum.Right
            pageheader.Style.Parent = style
            pageheader.Style.AmbientParent = style
            '   margin at the bottom.
            pageheader.Style.Borders.Bottom = New LineDef(CType(clsFonts.DecodeString(2079971041, 3), Unit), Color.DarkGray)
            pageheader.Style.Spacing.Bottom = CType(clsFonts.DecodeString(2079971067, 3), Unit)
        End If
        Return pageheader
    End Function

    '''<summary>
    ''' Draw a divider line.
    ''' </summary>
    '''<param name="Color">Line Color.</param>
    '''<param name="Thickness">Line thickness.</param>
    Public Sub DrawDividerLine(ByVal color As Color, ByVal Thickness As Short)
        ' A zero or negative thickness becomes 1. The border is put on top of the paragraph of the
        ' line being built, so the divider appears above that line. Nothing happens when there is
        ' no current paragraph.
        If Thickness <= 0 Then
            Thickness = 1
        End If
        If mLineContent IsNot Nothing Then
            mLineContent.Style.Borders.Top = New LineDef(CType(Thickness.ToString() & clsFonts.DecodeString(2079971056, 6), Unit), color)
        End If
    End Sub

    '''<summary>Finalises the rendered lines block and attaches it to the body of the document.</summary>
    Public Sub FinaliseSourceCodeLines()
        ' Closes the current table. When line numbers are on, column 0 gets a right border and
        ' right alignment. When labelling is on, label objects go into row 0 and into the prepared
        ' but unused row pair after the last line. The table is then added to the body and a new
        ' table is started. Nothing happens when no table exists.
        Dim LabelGroup As TableVectorGroup
        Dim IndentColumn As Integer
        Dim LastColumn As Integer

        If mCodeLines IsNot Nothing Then
            If mOutputLineNumbers Then
                With mCodeLines.Cells(mCurrentRowIndex, 0)
                    With mCodeLines.Cols(0)
                        .Style.Borders.Right = New LineDef(CType(clsFonts.DecodeString(2079971019, 7), Unit), TraceLogger.GetStyleColor(mLineNumberStyle, 93, 114))
                        .Style.TextAlignHorz = AlignHorzEnum.Right
                    End With
                End With
            End If
            If LabelConnectingLines And DrawConnectingLines Then
                ' Row 0 is never used for a code line, because CreateCodeTable reserves it, so it
                ' holds the top labels.
                LabelGroup = mCodeLines.RowGroups(0, 1)
                clsFontItem.SetGroupFlag(LabelGroup, True, 995, 1007)
                LabelGroup.Style.Font = New Font(clsFonts.DecodeString(2079971010, 6), 6.0F, FontStyle.Bold)
                mCodeLines.Rows(0).Height = CType(clsFonts.DecodeString(2079971039, 0), Unit)
                ' mCurrentRowIndex already points past the last committed line, since AddCodeLine
                ' always prepares the next pair, so this row holds the bottom labels.
                LabelGroup = mCodeLines.RowGroups(mCurrentRowIndex, 1)
                clsFontItem.SetGroupFlag(LabelGroup, True, 525, 512)
                LabelGroup.Style.Font = New Font(clsFonts.DecodeString(2079971008, 4), 6.0F, FontStyle.Bold)
                mCodeLines.Rows(mCurrentRowIndex).Height = CType(clsFonts.DecodeString(2079971036, 3), Unit)
                mCodeLines.Cells(0, 0).Style.Borders.Right = New LineDef(CType(clsFonts.DecodeString(2079971018, 6), Unit), Color.Transparent)
                mCodeLines.Cells(mCurrentRowIndex, 0).Style.Borders.Right = New LineDef(CType(clsFonts.DecodeString(2079971023, 3), Unit), Color.Transparent)
                ' One label column per indent level up to the deepest recorded, starting at column
                ' 1.
                LastColumn = mMaxIndentLevel + 1
                For IndentColumn = 1 To LastColumn
                    mCodeLines.Cells(0, IndentColumn).RenderObject = New s1RenderConnectionLineLabel()
                    mCodeLines.Cells(mCurrentRowIndex, IndentColumn).RenderObject = New s1RenderConnectionLineLabel()
                Next
            End If
            ' Add CodeLines table to body and start a new table.
            mPrintDocument.Body.Children.Add(mCodeLines)
            ' The new table resets the row index to 1 and the column layout, so settings such as
            ' IndentLeft must be applied again for the new table.
            mCodeLines = Me.CreateCodeTable(True)
            Me.PrepareNextLine()
        End If
    End Sub

    ''' <summary>
    ''' The doc argument is not used. This only flushes the current table into the body.
    ''' </summary>
    Public Sub Generate(ByVal doc As Object)
        ' Add final Line
        Me.FinaliseSourceCodeLines()
    End Sub

    '''<summary>
    '''    Initialises the renderer ready for creating the source code.
    '''</summary>
    Public Sub Initialise()
        ' create code level table
        mCodeLines = Me.CreateCodeTable(True)
        ' The order matters: the table must exist before PrepareNextLine binds cells in it.
        ' Calling this again replaces the current table without adding it to the body.
        Me.CreateOutlineMarkers()
        ' prepare next line.
        Me.PrepareNextLine()
        ' A new table always starts with a numbered, non-continuation line.
        mContinuationLine = False
    End Sub

    '''<summary>
    ''' Get the last rendered paragraph object.
    ''' </summary>
    <Description("Get the last rendered paragraph object into the text part of the line.")> _
    Public Function LastRenderedObject() As RenderObject
        ' Returns the paragraph of the line being built. After NewLine this is the new empty
        ' paragraph, not the one just committed.
        Return mLineContent
    End Function

    '''<summary>
    ''' Merges row columns that contain the line text.
    '''</summary>
    <Description("Merges row columns that contain the line text.")> _
    Public Sub MergeTextColumns()
        ' Chooses the text cell for the current line at column CurrentIndentLevel plus
        ' mFirstTextColumn, minus one when IndentLeft is set. The cell spans to just before the
        ' continuation column and covers both rows of the line.
        Dim ColumnShift As Integer
        Dim Method As String
        Method = clsFonts.DecodeString(2079971273, 7)
        Workspace.Initialize(clsFonts.DecodeString(2079971201, 4), clsFonts.DecodeString(2079971037, 8), clsFonts.DecodeString(2079971274, 4))
        ColumnShift = 0
        If mCodeIndentLeft Then
            ColumnShift = 1
        End If
        Try
            ' Example: first text column 3, indent level 1 and 20 columns. The cell at column 4
            ' spans 15 columns, covering columns 4 to 18 and leaving 19 for the continuation
            ' marker. When the span would be 1 or less, no span is set.
            If mColumnCount - 1 - (mCurrentIndentLevel + mFirstTextColumn) > 1 Then
                With mCodeLines.Cells(mCurrentRowIndex, mCurrentIndentLevel + mFirstTextColumn - ColumnShift)
                    .SpanCols = mColumnCount - 1 - (mCurrentIndentLevel + mFirstTextColumn - ColumnShift)
                End With
            End If
            mTextCell = mCodeLines.Cells(mCurrentRowIndex, mCurrentIndentLevel + mFirstTextColumn - ColumnShift)
            mTextCell.SpanRows = 2
        Catch ex As Exception
            ReportError(ex, Method)
        End Try
    End Sub

    '''<summary>
    ''' Flushes the current contents of the current line and prepares the next line.
    ''' </summary>
    <Description("Flushes the current contents of the current line and prepares the next line.")> _
    Public Sub NewLine()
        ' The paragraph is committed as it is. AddCodeLine then prepares the next line.
        AddCodeLine(mLineContent)
    End Sub

    '''<summary>
    ''' Adds new page to the canvas.
    '''</summary>
    <Description("Add new page to the canvas.")> _
    Public Sub NewPage()
        ' Adds an empty object with a page break straight to the body. Lines still in the current
        ' table reach the body only when FinaliseSourceCodeLines runs, so they come after this
        ' break. After Initialise the row index is at least 3, so the break is normally added.
        Dim r As RenderEmpty
        Dim msg As String = clsFonts.DecodeString(2079971274, 4)
        Try
            Workspace.Initialize(clsFonts.DecodeString(2079971205, 0), clsFonts.DecodeString(2079970979, 5), clsFonts.DecodeString(2079971275, 5))
            If mCurrentRowIndex > 0 Then
                ' Force the following output to start on a new page.
                r = New RenderEmpty()
                r.BreakBefore = BreakEnum.Page
                mPrintDocument.Body.Children.Add(r)
            End If
        Catch ex As Exception
            ReportError(ex, msg)
        End Try
    End Sub

    '''<summary>
    ''' Render an image into the text area of the current line
    ''' </summary>
    Public Sub RenderImageInTextArea(ByVal Filename As String)
        ' Replaces the content of the most recently committed line's text cell with the image. A
        ' missing or unreadable file is passed to ReportError. Image.FromFile keeps the file open
        ' for as long as the image exists.
        Dim rtr As RenderArea
        Dim rtImage As RenderImage
        Dim msg As String = clsFonts.DecodeString(2079971278, 0)
        Try
            Workspace.Initialize(clsFonts.DecodeString(2079971205, 0), clsFonts.DecodeString(2079970950, 3), clsFonts.DecodeString(2079971274, 4))
            rtr = New RenderArea()
            rtImage = New RenderImage()
            rtImage.Image = Image.FromFile(Filename)
            rtImage.Style.FlowAlignChildren = FlowAlignEnum.Center
            rtr.Children.Add(rtImage)
            mTextCell.RenderObject = rtr
        Catch ex As Exception
            ReportError(ex, msg)
        End Try
    End Sub

    '''<summary>
    ''' Render a line number.
    '''</summary>
    <Description("Render line number.")> _
    Public Sub RenderLineNumber(ByVal NewLineNumber As Integer)
        ' Only stores the number. It is drawn when the line is committed, and -1 leaves the cell
        ' blank.
        CurrentLineNumber = NewLineNumber
    End Sub

    ''' <summary>
    ''' Uses CurrentOutlineKind, which stays set across lines.
    ''' </summary>
    Public Sub RenderOutlineMarker()
        RenderOutlineMarker(CurrentOutlineKind)
    End Sub

    ''' <summary>
    ''' Puts a clone of the matching marker template into the outline cell, so each line owns its
    ''' polygon and the templates stay unchanged. Closed sets isClosedOutline to True and the other
    ''' drawn kinds set it to False. OutlineArrow and unknown kinds leave the cell and the flag as
    ''' they are.
    ''' </summary>
    <Description("Render Outline marker.")> _
    Public Sub RenderOutlineMarker(ByVal OutlineKind As enOutlineKind)
        Dim ShowMethod As String = clsFonts.DecodeString(2079971275, 5)
        Try
            Workspace.Initialize(clsFonts.DecodeString(2079971207, 2), clsFonts.DecodeString(2079970925, 0), clsFonts.DecodeString(2079971278, 0))
            If mClosedOutlineMarker1 Is Nothing Then
                Me.CreateOutlineMarkers()
            End If
            Select Case OutlineKind
                Case enOutlineKind.ConnectingLine
                    mOutlineMarkerCell.RenderObject = DirectCast(mConnectingLine.Clone(), RenderObject)
                    isClosedOutline = False
                Case enOutlineKind.Open
                    mOutlineMarkerCell.RenderObject = DirectCast(mNormalOutlineMarker.Clone(), RenderObject)
                    isClosedOutline = False
                Case enOutlineKind.Closed
                    mOutlineMarkerCell.RenderObject = DirectCast(mClosedOutlineMarker1.Clone(), RenderObject)
                    isClosedOutline = True
                Case enOutlineKind.EndOutline
                    mOutlineMarkerCell.RenderObject = DirectCast(mClosedOutlineMarker2.Clone(), RenderObject)
                    isClosedOutline = False
                Case enOutlineKind.OutlineArrow
                Case Else
            End Select
        Catch ex As Exception
            ReportError(ex, ShowMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Applies split behaviour to a row group that starts at StartRowIndex with EndRowIndex -
    ''' StartRowIndex - 1 rows. For example, 3 and 9 give five rows starting at row 3. Nothing
    ''' happens when there is no table or the end index is beyond the row count.
    ''' </summary>
    Public Sub SetRowGroupPageSplitBehaviour(ByVal StartRowIndex As Integer, ByVal EndRowIndex As Integer, ByVal SplitBehaviour As SplitBehaviorEnum)
        If Me.mCodeLines Is Nothing = False Then
            If EndRowIndex <= Me.mCodeLines.Rows.Count Then
                Me.mCodeLines.RowGroups(StartRowIndex, EndRowIndex - StartRowIndex - 1).SplitBehavior = SplitBehaviour
            End If
        End If
    End Sub

    ''' <summary>
    ''' The break is set on the paragraph of the line being built, which lives inside a table cell.
    ''' </summary>
    Public Sub StartCurrentTextOnNewPage()
        Me.mLineContent.BreakBefore = BreakEnum.Page
    End Sub

#End Region

#Region " Public Properties "

    '''<summary>Gets or sets the background color used for alternative lines.</summary>
    Public Property AlternativeLineColor() As Color
        Get
            Return mAlternativeLineColor
        End Get
        Set(ByVal value As Color)
            mAlternativeLineColor = value
        End Set
    End Property

    ' Gets or sets the alpha value of the background color used for alternative lines.
    Public Property AlternativeLineColorAlphaBlend() As Decimal
        Get
            Return mAlternativeLineAlpha
        End Get
        Set(ByVal value As Decimal)
            ' CInt rounds to the nearest even number at .5, so 127.5 gives 128 and 128.5 also
            ' gives 128. The value must end up between 0 and 255 for Color.FromArgb in
            ' PrepareNextLine.
            mAlternativeLineAlpha = CInt(value)
        End Set
    End Property

    '''<summary>Returns page width after margins have been subtracted.</summary>
    <Description("Returns page width after margins have been subtracted.")> _
    Public Property AvailablePageWidth() As Double
        Get
            Return mAvailablePageWidth
        End Get
        Set(ByVal value As Double)
            ' Set by the constructor from the page settings. CreateCodeTable and the wrap checks
            ' read it, so a change only affects column widths when the next table is created.
            mAvailablePageWidth = value
        End Set
    End Property

    '''<summary>Returns or sets the color for connecting lines.</summary>
    <Description("Returns or sets the color for connecting lines.")> _
    Public Property ConnectingLinesColor() As Color
        Get
            Return mConnectingLinesColor
        End Get
        Set(ByVal value As Color)
            mConnectingLinesColor = value
        End Set
    End Property

    '''<summary>Returns or sets the line thickness for connecting lines.</summary>
    <Description("Returns or sets the line thickness for connecting lines.")> _
    Public Property ConnectingLinesThickness() As Long
        Get
            Return mConnectingLineThickness
        End Get
        Set(ByVal value As Long)
            mConnectingLineThickness = value
        End Set
    End Property

    '''<summary>Get set current indent level</summary>
    <Description("Get set current indent level")> _
    Public Property CurrentIndentLevel() As Integer
        Get
            Return mCurrentIndentLevel
        End Get
        Set(ByVal value As Integer)
            ' In markup mode every line is kept at level 0, so connecting lines never open a
            ' level. Otherwise negative values are clamped to 0.
            If ProcessingMarkupLanguage = True Then
                mCurrentIndentLevel = 0
            Else
                mCurrentIndentLevel = value
                If mCurrentIndentLevel < 0 Then
                    mCurrentIndentLevel = 0
                End If
            End If
        End Set
    End Property

    '''<summary>Get set the type of connecting line for the current line</summary>
    <Description("Get set the type of connecting line for the current line")> _
    Public Property CurrentLineConnectionType() As LineConnectionType
        Get
            Return mCurrentLineConnectionType
        End Get
        Set(ByVal value As LineConnectionType)
            mCurrentLineConnectionType = value
        End Set
    End Property

    ' Gets or sets the number of the current line.
    Public Property CurrentLineNumber() As Integer
        Get
            Return mCurrentLineNumber
        End Get
        Set(ByVal value As Integer)
            ' -1 means the line-number cell is left empty on commit.
            mCurrentLineNumber = value
        End Set
    End Property

    Public Property CurrentOutlineKind() As enOutlineKind
        Get
            Return mCurrentOutlineKind
        End Get
        Set(ByVal value As enOutlineKind)
            mCurrentOutlineKind = value
        End Set
    End Property

    ''' <summary>
    ''' First row of the pair that belongs to the line being built.
    ''' </summary>
    Public ReadOnly Property CurrentRowIndex() As Integer
        Get
            Return mCurrentRowIndex
        End Get
    End Property

    ' The divider used to draw a divider line between code statements and code divisions in general.
    Public ReadOnly Property Divider() As S1RenderDivider
        Get
            Return Me.mCodeDivider
        End Get
    End Property

    '''<summary>Returns or sets is connecting lines are to be drawn.</summary>
    <Description("Returns or sets is connecting lines are to be drawn.")> _
    Public Property DrawConnectingLines() As Boolean
        Get
            Return mDrawConnectingLines
        End Get
        Set(ByVal value As Boolean)
            ' Read by CreateCodeTable when it decides on the connecting-line column, and by
            ' AddCodeLine on every commit. Changing it between table creations changes how the
            ' columns line up.
            mDrawConnectingLines = value
        End Set
    End Property

    ''' <summary>
    ''' CreateCodeTable clears this, so it has to be set after Initialise or
    ''' FinaliseSourceCodeLines.
    ''' </summary>
    Public WriteOnly Property IndentLeft() As Boolean
        Set(ByVal value As Boolean)
            Me.mCodeIndentLeft = value
        End Set
    End Property

    '''<summary>
    ''' The indent size is an integer that defines the number of characters indented by each tab position.
    ''' </summary>
    Public Property IndentSize() As Integer
        Get
            Return mIndentSize
        End Get
        Set(ByVal value As Integer)
            ' Values above 5 are reduced to 5. There is no lower bound. The value is used the next
            ' time CreateCodeTable measures the indent width.
            If value > LINENUMBER_MINIMUM Then value = LINENUMBER_MINIMUM
            mIndentSize = value
        End Set
    End Property

    '''<summary>Get/set indent size in twips</summary>
    <Description("Get/set indent size in twips")> _
    Private Property IndentWidth() As Double
        Get
            Return mIndentSizeTwips
        End Get
        Set(ByVal value As Double)
            mIndentSizeTwips = value
        End Set
    End Property

    '''<summary>Returns or sets is the current line is a closed Outline.</summary>
    <Description("Returns or sets is the current line is a closed Outline.")> _
    Public Property isClosedOutline() As Boolean
        Get
            Return mClosedOutline
        End Get
        Set(ByVal value As Boolean)
            ' RenderOutlineMarker sets this and PrepareNextLine clears it for each new line.
            mClosedOutline = value
        End Set
    End Property

    '''<summary>Returns if the current line had a line number drawn next to it.</summary>
    Public ReadOnly Property isLineNumberRendered() As Boolean
        Get
            '   Determine if a line number had already been added to this line.
            If mLineNumberCell Is Nothing = True Then
                isLineNumberRendered = False
            Else
                ' A RenderEmpty placed for a number skipped by the increment counts as rendered.
                ' Only a line number of -1 leaves the cell empty.
                isLineNumberRendered = mLineNumberCell.RenderObject IsNot Nothing
            End If
        End Get
    End Property

    '''<summary>Returns or sets is connecting lines are to be labelled.</summary>
    Public Property LabelConnectingLines() As Boolean
        Get
            Return mLabelConnectingLines
        End Get
        Set(ByVal value As Boolean)
            mLabelConnectingLines = value
        End Set
    End Property

    Public Property LineNumber() As Integer
        Get
            Return mLineNumber
        End Get
        Set(ByVal value As Integer)
            ' Set from CurrentLineNumber each time a numbered line is committed.
            mLineNumber = value
        End Set
    End Property

    Public Property LineNumberDigits() As Integer
        Get
            Return mLineNumberDigits
        End Get
        Set(ByVal value As Integer)
            mLineNumberDigits = value
        End Set
    End Property

    ''' <summary>
    ''' Only lines whose number is a multiple of this value show a number. It must not be zero.
    ''' </summary>
    Public Property LineNumberIncrement() As Decimal
        Get
            Return mLineNumberIncrement
        End Get
        Set(ByVal value As Decimal)
            mLineNumberIncrement = value
        End Set
    End Property

    '''<summary>Returns or sets the style for the line numbers</summary>
    <Browsable(False), Description("Returns or sets the text color used for line numbers")> _
    Public Property LineNumberStyle() As Style
        Get
            Return mLineNumberStyle
        End Get
        Set(ByVal value As Style)
            mLineNumberStyle = value
        End Set
    End Property

    '''<summary>Sets the image to be used for rendering the Outlines.</summary>
    <Description("Sets the image to be used for rendering the Outlines.")> _
    Public WriteOnly Property OutlineMarkerImage() As Image
        Set(ByVal value As Image)
            Me.mOutlineMarker = value
        End Set
    End Property

    ''' <summary>
    ''' CreateCodeTable reads this when choosing columns, so a change takes effect with the next
    ''' table.
    ''' </summary>
    Public Property OutputLineNumbers() As Boolean
        Get
            Return mOutputLineNumbers
        End Get
        Set(ByVal value As Boolean)
            mOutputLineNumbers = value
        End Set
    End Property

    '''<summary>Returns page width.</summary>
    <Description("Returns page width after margins have been subtracted.")> _
    Public Property PageWidth() As Double
        Get
            Return mPageWidth
        End Get
        Set(ByVal value As Double)
            mPageWidth = value
        End Set
    End Property

    ''' <summary>
    ''' The document passed to the constructor, or Nothing after the parameterless constructor.
    ''' </summary>
    Public ReadOnly Property PrintDocument() As S1PrintDocument
        Get
            Return mPrintDocument
        End Get
    End Property

    '''<summary> Return and sets if the indenting is controlled using columns. </summary>
    <Description("Return and sets if the indenting is controlled using columns.")> _
    Public Property ProcessingMarkupLanguage() As Boolean
        Get
            Return mProcessingMarkupLanguage
        End Get
        Set(ByVal value As Boolean)
            ' In markup mode CreateCodeTable leaves out the connecting-line column and creates
            ' only two indent columns, and CurrentIndentLevel always stores 0.
            mProcessingMarkupLanguage = value
        End Set
    End Property

    Public Property ResetLineNumber() As Boolean
        Get
            Return mResetLineNumber
        End Get
        Set(ByVal value As Boolean)
            mResetLineNumber = value
        End Set
    End Property

    Public WriteOnly Property ShowGrid() As Boolean
        Set(ByVal value As Boolean)
            mShowGrid = value
        End Set
    End Property

    '''<summary>Get current text style</summary>
    Public Property TextStyle() As Style
        Get
            Return mTextStyle
        End Get
        Set(ByVal value As Style)
            ' CreateOutlineMarkers builds its templates only once, so a new style does not rebuild
            ' existing markers.
            mTextStyle = value
            Me.CreateOutlineMarkers()
        End Set
    End Property

    Public WriteOnly Property Trace() As Boolean
        Set(ByVal value As Boolean)
            ' Only forwards the flag to Workspace.
            Workspace.SetTraceEnabled(value)
        End Set
    End Property

    ''' <summary>
    ''' When True, AddCodeLine leaves the line-number cell as it is. AppendText sets it when it
    ''' wraps, and only Initialise or this setter clears it.
    ''' </summary>
    Public Property ContinuationLine() As Boolean
        Get
            Return mContinuationLine
        End Get
        Set(ByVal value As Boolean)
            mContinuationLine = value
        End Set
    End Property

#End Region

#Region " Private Methods "

    '''<summary>
    ''' Draws the connecting line of an indent level that has been closed.
    '''</summary>
    Private Sub AddConnectingLine(ByVal TopRow As Integer, ByVal BottomRow As Integer, ByVal IndentLevel As Integer)
        ' Draws a vertical connecting line in column IndentLevel + 1 spanning TopRow to BottomRow
        ' inclusive, so rows 4 to 9 give a span of 6. The colour text comes from
        ' LineColor.ToString() through the substring helpers. For some colours it is rebuilt from
        ' the four channel values read through TraceLogger.GetColorChannel.
        Dim LineColor As Color
        Dim ConnectionLine As S1RenderConnectionLine
        Dim ColorText As String
        Dim LineCell As TableCell
        Dim ColorName As String
        Dim ColorParts() As String

        LineColor = ConnectingLinesColor
        ColorName = SubstringBetween(LineColor.ToString(), clsFonts.DecodeString(2079971246, 4))
        ColorText = SubstringBefore(ColorName, clsFonts.DecodeString(2079971256, 4))
        If ColorText.StartsWith(clsFonts.DecodeString(2079971248, 8)) Then
            ColorParts = New String(6) {}
            ColorParts(0) = TraceLogger.GetColorChannel(LineColor, 503, 409).ToString()
            ColorParts(1) = clsFonts.DecodeString(2079971254, 1)
            ColorParts(2) = TraceLogger.GetColorChannel(LineColor, 602, 565).ToString()
            ColorParts(3) = clsFonts.DecodeString(2079971249, 6)
            ColorParts(4) = TraceLogger.GetColorChannel(LineColor, 124, 12).ToString()
            ColorParts(5) = clsFonts.DecodeString(2079971263, 8)
            ColorParts(6) = TraceLogger.GetColorChannel(LineColor, 756, 645).ToString()
            ColorText = String.Concat(ColorParts)
        End If
        ConnectionLine = New S1RenderConnectionLine()
        ConnectionLine.Width = Unit.Empty
        ConnectionLine.Height = Unit.Empty
        ' Thickness and colour text are passed to the S1RenderConnectionLine as a formatted string
        ' in UserData.
        ConnectionLine.UserData = String.Format(clsFonts.DecodeString(2079971251, 0), ConnectingLinesThickness, ColorText)
        ' Allows the tall spanning cell to break across pages.
        ConnectionLine.SplitVertBehavior = SplitBehaviorEnum.SplitIfNeeded
        LineCell = mCodeLines.Cells(TopRow, IndentLevel + 1)
        LineCell.SpanRows = BottomRow - TopRow + 1
        LineCell.RenderObject = ConnectionLine
    End Sub

    '''<summary>
    ''' Create table to manage lines.
    '''</summary>
    <Description("Create table to manage lines.")> _
    Private Function CreateCodeTable(Optional ByVal ReserveFirstRow As Boolean = True) As RenderTable
        ' Builds an empty code table and works out its column layout from the current settings,
        ' resetting the row index, the deepest indent level and the current paragraph. Any
        ' exception goes to ReportError and the partly set up table is still returned.
        Dim Method As String
        Dim ReturnCodeTable As RenderTable ' table to return to calling function
        Dim AvailableWidth As Integer
        Dim IndentColumn As Integer
        Dim RemainingWidth As Integer
        Dim IndentCount As Integer

        Method = clsFonts.DecodeString(2079971275, 5)
        ReturnCodeTable = New RenderTable()
        Try
            mLineNumberColumn = -1
            mOutlineMarkerColumn = -1
            mConnectingLineColumn = -1
            mFirstTextColumn = -1
            mBlankColumn = -1
            mGutterWidth = 0
            mCodeIndentLeft = False
            mShowGrid = False
            mConnectingLineWidth = 1
            mOutlineMarkerWidth = 240
            ' The connecting-line column width is the measured width of a short string in the
            ' line-number style, truncated to whole twips. It replaces the 1 assigned above.
            mConnectingLineWidth = CInt(CalcText(clsFonts.DecodeString(2079971156, 2), mLineNumberStyle))
            ' Line number column
            If mOutputLineNumbers Then
                mLineNumberColumn = 0
                ' The line-number column is as wide as a sample string measured in the line-number
                ' style.
                mLineNumberWidth = CalcText(clsFonts.DecodeString(2079971109, 8), mLineNumberStyle)
                With ReturnCodeTable.Cols(mLineNumberColumn)
                    .Width = New Unit(mLineNumberWidth, UnitTypeEnum.Twip)
                    .SizingMode = TableSizingModeEnum.Fixed
                    clsFontItems.SetStyleFlag(.Style, False, 61, 2)
                    .Style.TextAlignHorz = AlignHorzEnum.Right
                    S1RenderArea.GetStyleOffsets(.Style, 532, 533).Left = CType(0, Unit)
                    S1RenderArea.GetStyleOffsets(.Style, 10, 11).Right = CType(clsFonts.DecodeString(2079971111, 3), Unit)
                End With
                mGutterWidth = mGutterWidth + mLineNumberWidth
            End If
            ' Outline marker column
            mOutlineMarkerColumn = mLineNumberColumn + 1
            With ReturnCodeTable.Cols(mOutlineMarkerColumn)
                .Width = New Unit(mOutlineMarkerWidth, UnitTypeEnum.Twip)
                .SizingMode = TableSizingModeEnum.Fixed
            End With
            mGutterWidth = mGutterWidth + mOutlineMarkerWidth
            mFirstTextColumn = mOutlineMarkerColumn + 1
            ' Connecting line column
            If Not ProcessingMarkupLanguage Then
                If mDrawConnectingLines Then
                    mConnectingLineColumn = mOutlineMarkerColumn + 1
                    mFirstTextColumn = mConnectingLineColumn + 1
                    With ReturnCodeTable.Cols(mConnectingLineColumn)
                        .Width = New Unit(mConnectingLineWidth, UnitTypeEnum.Twip)
                        .SizingMode = TableSizingModeEnum.Fixed
                    End With
                    mGutterWidth = mGutterWidth + mConnectingLineWidth
                End If
            End If
            mGutterWidth = mGutterWidth + 240
            '   Calculate blank space available for code.
            AvailableWidth = CInt(AvailablePageWidth - mGutterWidth - 240)
            ' The indent width is the width of a string padded with 'F' to IndentSize characters,
            ' measured in the line-number style.
            Me.IndentWidth = CalcText(clsFonts.DecodeString(2079971277, 3).PadRight(mIndentSize, "F"c), mLineNumberStyle)
            If ProcessingMarkupLanguage Then
                IndentCount = 2
            Else
                ' Integer division: 7586 twips with a 480 twip indent gives 15. An indent width
                ' below 0.5 twips rounds to 0 and the division throws, which is reported.
                IndentCount = CInt(AvailableWidth \ CLng(Me.IndentWidth))
            End If
            ' Continuing the example, 7586 - 15 * 480 leaves 386 twips for the remaining-width
            ' column.
            RemainingWidth = CInt(AvailableWidth - Me.IndentWidth * IndentCount)
            isClosedOutline = False
            If ReserveFirstRow Then
                ' Starts at 1 so that the first PrepareNextLine lands on row 3, leaving row 0 free
                ' for connecting-line labels.
                mCurrentRowIndex = 1
            End If
            With ReturnCodeTable
                S1RenderArea.GetStyleOffsets(.Style, 118, 116).All = CType(clsFonts.DecodeString(2079971104, 2), Unit)
                .Style.TextAlignVert = AlignVertEnum.Center
                S1RenderArea.GetStyleOffsets(.Style, 381, 380).All = CType(clsFonts.DecodeString(2079971111, 5), Unit)
                S1RenderArea.GetStyleOffsets(.CellStyle, 592, 594).All = CType(clsFonts.DecodeString(2079971104, 2), Unit)
                S1RenderArea.GetStyleOffsets(.CellStyle, 726, 724).All = CType(clsFonts.DecodeString(2079971114, 8), Unit)
                clsFontItems.SetStyleFlag(.Style, True, 761, 710)
                .Style.LineSpacing = 100.0F
                .SplitHorzBehavior = SplitBehaviorEnum.SplitIfLarge
                mShowGrid = False
                If mShowGrid Then
                    ReturnCodeTable.Style.GridLines.All = New LineDef(New Unit(0.25, UnitTypeEnum.Point), Color.GhostWhite)
                End If
                ' Indent columns
                For IndentColumn = mFirstTextColumn To IndentCount
                    ' The loop bound is a column index, not a count, so with first text column 3
                    ' and an indent count of 15, columns 3 to 15 become indent columns. The
                    ' remaining-width column then goes at 16 and the continuation column at 17.
                    .Cols(IndentColumn).Width = New Unit(Me.IndentWidth, UnitTypeEnum.Twip)
                    .Cols(IndentColumn).SizingMode = TableSizingModeEnum.Auto
                Next
                ' Remaining width and continuation marker column
                .Cols(IndentColumn).Width = New Unit(RemainingWidth, UnitTypeEnum.Twip)
                .Cols(IndentColumn).SizingMode = TableSizingModeEnum.Auto
                ' The last column is the 240 twip continuation-marker column that PrepareNextLine
                ' binds as mContinuationCell.
                .Cols(IndentColumn + 1).Width = New Unit(240, UnitTypeEnum.Twip)
                .Cols(IndentColumn + 1).SizingMode = TableSizingModeEnum.Auto
            End With
            ' In the example this is 18 columns. MergeTextColumns and PrepareNextLine rely on the
            ' continuation column being the last one.
            mColumnCount = ReturnCodeTable.Cols.Count
            mMaxIndentLevel = 0
            mLineContent = New RenderParagraph()
        Catch ex As Exception
            ReportError(ex, Method)
        End Try
        Return ReturnCodeTable
    End Function

    '''<summary>
    ''' Creates the polygons used for the outline markers and the connecting line.
    '''</summary>
    Private Sub CreateOutlineMarkers()
        ' Builds the four marker templates only once, guarded by the open marker being Nothing.
        ' Later calls, including those from the TextStyle setter, do nothing. Each polygon has
        ' Line.Closed set to False, so it is drawn as the listed point path. The open and closed
        ' markers repeat their first point to close their outline explicitly.
        Dim MarkerLeft As String
        Dim MarkerSize As String
        Dim MarkerMiddle As String
        Dim MarkerTop As String

        If mNormalOutlineMarker Is Nothing Then
            MarkerSize = clsFonts.DecodeString(2079971120, 8)
            MarkerMiddle = clsFonts.DecodeString(2079971123, 3)
            MarkerLeft = clsFonts.DecodeString(2079971104, 4)
            MarkerTop = clsFonts.DecodeString(2079971081, 1)

            ' Open outline marker
            mNormalOutlineMarker = New RenderPolygon()
            With mNormalOutlineMarker
                .Width = Unit.Empty
                .Height = Unit.Empty
                .Line.Points = New UnitPoint() { _
                    New UnitPoint(CType(MarkerLeft, Unit), CType(MarkerTop, Unit)), _
                    New UnitPoint(CType(MarkerLeft & MarkerSize, Unit), CType(MarkerTop, Unit)), _
                    New UnitPoint(CType(MarkerLeft & MarkerSize, Unit), CType(MarkerTop & MarkerSize, Unit)), _
                    New UnitPoint(CType(MarkerLeft, Unit), CType(MarkerTop & MarkerSize, Unit)), _
                    New UnitPoint(CType(MarkerLeft, Unit), CType(MarkerTop, Unit)), _
                    New UnitPoint(CType(MarkerLeft, Unit), CType(MarkerTop & MarkerMiddle, Unit)), _
                    New UnitPoint(CType(MarkerLeft & MarkerSize, Unit), CType(MarkerTop & MarkerMiddle, Unit))}
                ' The open and end markers take their colours from
                ' S1RenderConnectionLine.ResolveColor. The closed marker and the connecting line
                ' use fixed SlateGray 2 twip lines.
                TraceLogger.SetStyleColor(.Style, S1RenderConnectionLine.ResolveColor(471, 421), 432, 457)
                .Style.ShapeLine = New LineDef(CType(clsFonts.DecodeString(2079971093, 2), Unit), S1RenderConnectionLine.ResolveColor(380, 266))
                .Line.Closed = False
                .SplitVertBehavior = SplitBehaviorEnum.SplitIfLarge
            End With

            ' End of outline marker
            mClosedOutlineMarker2 = New RenderPolygon()
            With mClosedOutlineMarker2
                .Width = Unit.Empty
                .Height = Unit.Empty
                .Line.Points = New UnitPoint() { _
                    New UnitPoint(CType(MarkerLeft & MarkerMiddle, Unit), CType(0, Unit)), _
                    New UnitPoint(CType(MarkerLeft & MarkerMiddle, Unit), CType(clsFonts.DecodeString(2079971048, 4), Unit)), _
                    New UnitPoint(CType(MarkerLeft & MarkerSize, Unit), CType(clsFonts.DecodeString(2079971051, 7), Unit))}
                TraceLogger.SetStyleColor(.Style, S1RenderConnectionLine.ResolveColor(40, 90), 599, 558)
                .Style.ShapeLine = New LineDef(CType(clsFonts.DecodeString(2079971093, 2), Unit), S1RenderConnectionLine.ResolveColor(341, 291))
                .Line.Closed = False
                .SplitVertBehavior = SplitBehaviorEnum.SplitIfLarge
            End With

            ' Closed outline marker
            mClosedOutlineMarker1 = New RenderPolygon()
            With mClosedOutlineMarker1
                .Width = Unit.Empty
                .Height = Unit.Empty
                .Line.Points = New UnitPoint() { _
                    New UnitPoint(CType(MarkerLeft, Unit), CType(MarkerTop, Unit)), _
                    New UnitPoint(CType(MarkerLeft & MarkerSize, Unit), CType(MarkerTop, Unit)), _
                    New UnitPoint(CType(MarkerLeft & MarkerSize, Unit), CType(MarkerTop & MarkerSize, Unit)), _
                    New UnitPoint(CType(MarkerLeft, Unit), CType(MarkerTop & MarkerSize, Unit)), _
                    New UnitPoint(CType(MarkerLeft, Unit), CType(MarkerTop, Unit)), _
                    New UnitPoint(CType(MarkerLeft & MarkerMiddle, Unit), CType(MarkerTop, Unit)), _
                    New UnitPoint(CType(MarkerLeft & MarkerMiddle, Unit), CType(MarkerTop & MarkerSize, Unit)), _
                    New UnitPoint(CType(MarkerLeft, Unit), CType(MarkerTop & MarkerSize, Unit)), _
                    New UnitPoint(CType(MarkerLeft, Unit), CType(MarkerTop & MarkerMiddle, Unit)), _
                    New UnitPoint(CType(MarkerLeft & MarkerSize, Unit), CType(MarkerTop & MarkerMiddle, Unit))}
                .Style.BackColor = Color.Transparent
                .Style.ShapeLine = New LineDef(New Unit(2, UnitTypeEnum.Twip), Color.SlateGray)
                .Line.Closed = False
                .SplitVertBehavior = SplitBehaviorEnum.SplitIfLarge
            End With

            ' Connecting line
            mConnectingLine = New RenderPolygon()
            With mConnectingLine
                .Width = Unit.Empty
                .Height = Unit.Empty
                .Line.Points = New UnitPoint() { _
                    New UnitPoint(CType(MarkerLeft & MarkerMiddle, Unit), CType(0, Unit)), _
                    New UnitPoint(CType(MarkerLeft & MarkerMiddle, Unit), CType(clsFonts.DecodeString(2079971044, 8), Unit))}
                .Style.BackColor = Color.Transparent
                .Style.ShapeLine = New LineDef(New Unit(2, UnitTypeEnum.Twip), Color.SlateGray)
                .Line.Closed = False
                .SplitVertBehavior = SplitBehaviorEnum.SplitIfLarge
            End With
        End If
    End Sub

    '''<summary>
    ''' Returns the current indent as a width
    '''</summary>
    Private Function CurrentIndentSpace() As Double
        ' Example: a gutter of 1200 and an indent width of 480 at level 2 give 1200 + 480 * 3 =
        ' 2640 twips.
        Return mGutterWidth + Me.IndentWidth * (mCurrentIndentLevel + 1)
    End Function

    '''<summary>
    ''' Prepare next line.
    ''' </summary>
    <Description("Prepare next line.")> _
    Private Sub PrepareNextLine()
        ' Advances to the next two-row line and binds its line-number, outline-marker and
        ' continuation cells, each spanning both rows. It sets the rows' background and starts a
        ' new paragraph. The line-number and outline cells are always columns 0 and 1.
        Dim Method As String = clsFonts.DecodeString(2079971278, 0)
        Try
            Workspace.Initialize(clsFonts.DecodeString(2079971207, 2), clsFonts.DecodeString(2079971007, 7), clsFonts.DecodeString(2079971272, 6))
            ' Each line takes two rows.
            mCurrentRowIndex = mCurrentRowIndex + 2
            mLineNumberCell = mCodeLines.Cells(mCurrentRowIndex, 0)
            mLineNumberCell.SpanRows = 2
            mOutlineMarkerCell = mCodeLines.Cells(mCurrentRowIndex, 1)
            mOutlineMarkerCell.SpanRows = 2
            mContinuationCell = mCodeLines.Cells(mCurrentRowIndex, mColumnCount - 1)
            mContinuationCell.SpanRows = 2
            mCodeLines.Rows(mCurrentRowIndex).Style.TextAlignVert = AlignVertEnum.Top
            ' When AlternativeLineColor equals either of two resolved colours, every line gets the
            ' same fixed pair of row colours and no alternation takes place.
            If AlternativeLineColor = S1RenderConnectionLine.ResolveColor(207, 189) Or AlternativeLineColor = S1RenderConnectionLine.ResolveColor(34, 81) Then
                TraceLogger.SetStyleColor(mCodeLines.Rows(mCurrentRowIndex).Style, S1RenderConnectionLine.ResolveColor(963, 945), 170, 211)
                TraceLogger.SetStyleColor(mCodeLines.Rows(mCurrentRowIndex + 1).Style, S1RenderConnectionLine.ResolveColor(317, 335), 257, 376)
            ElseIf (mCurrentRowIndex - 1) Mod 4 = 0 Then
                TraceLogger.SetStyleColor(mCodeLines.Rows(mCurrentRowIndex).Style, Color.FromArgb(30, S1RenderConnectionLine.ResolveColor(31, 108)), 421, 476)
                mCodeLines.Rows(mCurrentRowIndex + 1).Style.BackColor = Color.FromArgb(30, Color.White)
            Else
                ' An alpha outside 0 to 255 makes Color.FromArgb throw. The error is reported and
                ' the new paragraph below is then not created.
                mCodeLines.Rows(mCurrentRowIndex).Style.BackColor = Color.FromArgb(CInt(AlternativeLineColorAlphaBlend), AlternativeLineColor)
                mCodeLines.Rows(mCurrentRowIndex + 1).Style.BackColor = Color.FromArgb(CInt(AlternativeLineColorAlphaBlend), AlternativeLineColor)
            End If
            ' Setup next line
            mLineContent = New RenderParagraph()
            mLineWrapRequired = False
            mClosedOutline = False
        Catch ex As Exception
            ReportError(ex, Method)
        End Try
    End Sub

#End Region

#Region " Shared Helpers "

    ''' <summary>
    ''' Returns whether the regex matches anywhere in the text. The two key arguments are ignored,
    ''' as in most of the helpers below.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function MatchesPattern(ByVal pattern As Regex, ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return pattern.IsMatch(text)
    End Function

    ''' <summary>
    ''' Calls Dispose on the component.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Sub DisposeComponent(ByVal item As Component, ByVal key1 As Integer, ByVal key2 As Integer)
        item.Dispose()
    End Sub

    ''' <summary>
    ''' Upper-cases using the given culture's casing rules, so the result can differ between
    ''' cultures for the same input.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function ToUpperCase(ByVal text As String, ByVal culture As CultureInfo, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return text.ToUpper(culture)
    End Function

    ''' <summary>
    ''' Asc returns the code in the current ANSI code page, so characters outside ASCII can give
    ''' different values on different systems.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function GetAsciiCode(ByVal character As Char, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Return Asc(character)
    End Function

    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function StartsWithText(ByVal text As String, ByVal value As String, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return text.StartsWith(value)
    End Function

    ''' <summary>
    ''' Returns Unit.Empty, the value the markers use for automatic width and height.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function GetEmptyUnit(ByVal key1 As Integer, ByVal key2 As Integer) As Unit
        Return Unit.Empty
    End Function

    <System.Security.SecuritySafeCritical()> _
    Friend Shared Sub SetUserData(ByVal item As RenderObject, ByVal data As Object, ByVal key1 As Integer, ByVal key2 As Integer)
        item.UserData = data
    End Sub

    ''' <summary>
    ''' Returns a synchronized wrapper around the settings.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function SynchronizeSettings(ByVal settings As SettingsBase, ByVal key1 As Integer, ByVal key2 As Integer) As SettingsBase
        Return SettingsBase.Synchronized(settings)
    End Function

    ''' <summary>
    ''' Returns the index that the collection's Add gives back.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function AddRenderObject(ByVal items As RenderObjectCollection, ByVal item As RenderObject, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Return items.Add(item)
    End Function

    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function GetPageLayouts(ByVal document As C1PrintDocument, ByVal key1 As Integer, ByVal key2 As Integer) As DocumentPageLayouts
        Return document.PageLayouts
    End Function

    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function GetTableColumn(ByVal columns As TableColCollection, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As TableCol
        Return columns(index)
    End Function

    ''' <summary>
    ''' Returns whether the printer settings name a valid printer.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function IsPrinterValid(ByVal settings As System.Drawing.Printing.PrinterSettings, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return settings.IsValid
    End Function

    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function GetPaperKind(ByVal size As System.Drawing.Printing.PaperSize, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Return size.RawKind
    End Function

    ''' <summary>
    ''' Returns the value in hexadecimal when key2 Xor key1 equals 75, for example 255 as "FF", and
    ''' in decimal otherwise.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function FormatValue(ByVal value As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As String
        If (key2 Xor key1) = 75 Then
            Return Hex(value)
        End If
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Checks the VB Collection by key. Collection keys compare without regard to case.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function CollectionContains(ByVal items As Collection, ByVal key As String, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Return items.Contains(key)
    End Function

    <System.Security.SecuritySafeCritical()> _
    Friend Shared Sub ApplyResourceValues(ByVal resources As ComponentResourceManager, ByVal value As Object, ByVal objectName As String, ByVal key1 As Integer, ByVal key2 As Integer)
        resources.ApplyResources(value, objectName)
    End Sub

    ''' <summary>
    ''' The returned image keeps its file open until it is disposed.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function LoadImageFile(ByVal fileName As String, ByVal key1 As Integer, ByVal key2 As Integer) As Image
        Return Image.FromFile(fileName)
    End Function

    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function GetPreviewActions(ByVal control As C1.Win.C1Preview.C1PrintPreviewControl, ByVal key1 As Integer, ByVal key2 As Integer) As C1.Win.C1Preview.C1PreviewActionFlags
        Return control.AvailablePreviewActions
    End Function

    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function GetRowGroups(ByVal table As RenderTable, ByVal key1 As Integer, ByVal key2 As Integer) As TableVectorGroupCollection
        Return table.RowGroups
    End Function

    <System.Security.SecuritySafeCritical()> _
    Friend Shared Sub SetPageOrientation(ByVal settings As System.Drawing.Printing.PageSettings, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        If (key2 Xor key1) = 61 Then
            settings.Color = value
        Else
            settings.Landscape = value
        End If
    End Sub

    ''' <summary>
    ''' Assigns the document to the exporter.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Sub SetExportDocument(ByVal target As Exporter, ByVal document As Object, ByVal key1 As Integer, ByVal key2 As Integer)
        target.Document = document
    End Sub

    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function GetCurrentAssembly(ByVal key1 As Integer, ByVal key2 As Integer) As [Assembly]
        Return [Assembly].GetExecutingAssembly()
    End Function

    ''' <summary>
    ''' RequestingAssembly can be Nothing when the runtime does not know which assembly made the
    ''' request.
    ''' </summary>
    <System.Security.SecuritySafeCritical()> _
    Friend Shared Function GetRequestingAssembly(ByVal args As ResolveEventArgs, ByVal key1 As Integer, ByVal key2 As Integer) As [Assembly]
        Return args.RequestingAssembly
    End Function

    <System.Security.SecuritySafeCritical()> _
    Friend Shared Sub SetDomainData(ByVal domain As AppDomain, ByVal name As String, ByVal data As Object, ByVal key1 As Integer, ByVal key2 As Integer)
        domain.SetData(name, data)
    End Sub

#End Region

#Region " IDisposable Support "

    ''' <summary>
    ''' Standard dispose pattern. Finalization is suppressed because all cleanup happens in
    ''' Dispose(Boolean).
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only the divider reference is released. The print document and the render objects are not
    ''' touched. mDisposed is set on every call, so later calls skip the release step.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not mDisposed Then
            If disposing Then
                ' free other state (managed objects).
                mCodeDivider = Nothing
            End If
        End If
        mDisposed = True
    End Sub

#End Region

End Class
End Namespace
