' A table render object for C1 preview documents that is filled like a text layout. Callers define
' columns with a format string, write a heading row, then append cells or whole rows of
' separator-delimited text. A row and column cursor (m_CurrentRow, m_CurrentColumn) is shared by
' every fill method: ColumnHeadings moves it to row 1, InsertRow moves it to a new last row, and
' the append methods advance the column. Each ParamArray overload joins its arguments with the
' column separator and passes the result to the single-string overload, which splits it again.
' Shared helpers register an assembly-resolve handler and wrap access to render fragments behind a
' key check.
Imports System.Runtime.CompilerServices
Imports C1.C1Preview
Imports C1.Win.C1Preview

Namespace S1PrintPreviewControl
Public Class S1RenderGrid
    Inherits RenderTable
    Dim m_sColSepText As String = "|"
    Dim m_objOutputCanvas As S1RenderArea
    Dim m_CurrentRow As Integer
    Dim m_CurrentColumn As Integer
    ''' <summary>
    ''' Both separators are set only by the canvas constructor; the empty constructor leaves them at
    ''' the default Char.
    ''' </summary>
    Dim m_sColSep As Char
    Dim m_sRowSep As Char
    Dim m_Style As Style
    Dim m_TextStyle As Style


    ''' <summary>
    ''' Leaves the canvas, both styles and both separators unset, so HeaderStyle and TextStyle are
    ''' Nothing until they are assigned.
    ''' </summary>
    Sub New()
    End Sub

    Sub New(ByVal objOutputCanvas As S1RenderArea)
        m_objOutputCanvas = objOutputCanvas
        m_sRowSep = vbLf
        m_sColSep = "|"
        m_CurrentColumn = 0
        m_CurrentRow = 0
        ' Each grid gets its own pair of new child styles under the document's root style, so they
        ' inherit from the document style.
        m_Style = m_objOutputCanvas.S1PrintDocument.Style.Children.Add()
        m_TextStyle = m_objOutputCanvas.S1PrintDocument.Style.Children.Add()
    End Sub

    ''' <summary>
    ''' Replaces the content of the cell at the cursor without advancing the cursor.
    ''' </summary>
    Public Function CellText(ByVal Text As String) As RenderObject
        Dim rt As RenderText
        rt = New RenderText(Text)
        Me.Cells(m_CurrentRow, m_CurrentColumn).RenderObject = rt
        Return rt
    End Function

    ''' <summary>
    ''' Writes into the current row at an explicit column and leaves the cursor where it is.
    ''' </summary>
    Public Function CellText(ByVal col As Integer, ByVal Text As String) As RenderObject
        Dim rt As RenderText
        rt = New RenderText(Text)
        Me.Cells(m_CurrentRow, col).RenderObject = rt
        Return rt
    End Function

    ''' <summary>
    ''' Corresponds with the style property for the current cell.
    ''' </summary>
    Public ReadOnly Property CurrentCellStyle() As Style
        Get
            ' Looks one column back, at the cell the last append wrote before it advanced the
            ' cursor; at column 0 this asks for index -1.
            Return Me.Cells(m_CurrentRow, m_CurrentColumn - 1).Style
        End Get
    End Property

    ''' <summary>
    ''' Corresponds with the style property of the ctllayout component.
    ''' </summary>
    Public Property HeaderStyle() As Style
        Get
            HeaderStyle = m_Style
        End Get
        Set(ByVal Value As Style)
            m_Style = Value
        End Set
    End Property

    Public Property TextStyle() As Style
        Get
            Return m_TextStyle
        End Get
        Set(ByVal Value As Style)
            m_TextStyle = Value
        End Set
    End Property

    Public Function AppendCellText(ByVal ParamArray Texts() As String) As RenderObject
        Dim I As Integer
        Dim aParts() As String
        Dim sText As String
        Dim sRecord As String
        Dim rt As RenderText

        sRecord = ""
        rt = Nothing
        ' Joining and then splitting means one argument that contains separators fills several
        ' cells. Example: AppendCellText("a|b", "c") becomes "a|b|c" and fills columns c, c+1 and
        ' c+2, leaving the cursor at c+3. With no arguments it still writes one empty cell.
        For Each sText In Texts
            If sRecord = "" Then
                sRecord = sText
            Else
                sRecord = sRecord & m_sColSep & sText
            End If
        Next
        aParts = sRecord.Split(m_sColSep)
        For I = 0 To aParts.Length - 1
            rt = New RenderText(aParts(I), TextStyle)
            ' The padding is adjusted on the side that matches the cell's own CellStyle alignment.
            If Me.Cells(CurrentRowIndex, CurrentColumnIndex).CellStyle.TextAlignHorz = AlignHorzEnum.Left Then
                rt.Style.Padding.Left = ""
            ElseIf Me.Cells(CurrentRowIndex, CurrentColumnIndex).CellStyle.TextAlignHorz = AlignHorzEnum.Right Then
                rt.Style.Padding.Right = ""
            End If
            Me.Cells(CurrentRowIndex, CurrentColumnIndex).RenderObject = rt
            ' Lets a row that is too tall for the page be split across pages.
            Me.Rows(CurrentRowIndex).SplitBehavior = SplitBehaviorEnum.SplitIfLarge
            CurrentColumnIndex = CurrentColumnIndex + 1
        Next
        Return rt
    End Function

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub AppendCellObject(ByVal ro As RenderObject)
        ' Takes any render object, not just text, and advances the cursor by one column like
        ' AppendCellText.
        Me.Cells(CurrentRowIndex, CurrentColumnIndex).RenderObject = ro
        CurrentColumnIndex += 1
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub CellBackColor(ByVal Column As Integer, ByVal clr As System.Drawing.Color)
        ' This and the following Cell* setters act on the current row at a given column and never
        ' move the cursor.
        Me.Cells(m_CurrentRow, Column).CellStyle.BackColor = clr
    End Sub

    ''' <summary>
    ''' Corrsponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub CellSpan(ByVal Column As Integer, ByVal SpanCount As Integer)
        ' Makes the cell at Column cover SpanCount columns of the current row.
        Me.Cells(m_CurrentRow, Column).SpanCols = SpanCount
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub CellTextAlignHorz(ByVal Column As Integer, ByVal Alignment As AlignHorzEnum)
        Me.Cells(m_CurrentRow, Column).CellStyle.TextAlignHorz = Alignment
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub CellWordWrap(ByVal Column As Integer, ByVal WordWrap As Boolean)
        Me.Cells(m_CurrentRow, Column).CellStyle.WordWrap = WordWrap
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub ColumnFormats(ByVal ParamArray args() As String)
        Dim sFormats As String
        Dim sFormatString As String

        sFormats = ""
        For Each sFormatString In args
            If sFormats = "" Then
                sFormats = sFormatString
            Else
                sFormats = sFormats & m_sColSep & sFormatString
            End If
        Next
        ' Each argument is formatted as one column, unless it contains the separator itself.
        ColumnFormats(sFormats)
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub ColumnFormats(ByVal ColumnFormat As String)
        Dim I As Integer
        Dim aParts() As String
        Dim sCurFormat As String
        Dim sCur As Char
        Dim lLoop As Integer
        Dim lLength As Integer
        Dim sText As String
        Dim sStyle As Style
        Dim bNoWrap As Boolean

        bNoWrap = False
        aParts = ColumnFormat.Split(m_sColSep)
        sText = ""
        ' Every call inserts a new row at the top for headings and pushes existing rows down, so
        ' call this once, before ColumnHeadings writes into row 0.
        Me.Rows.Insert(0, 1)
        ' The heading row takes its style from HeaderStyle.
        Me.RowGroups(0, 1).Style.Parent = HeaderStyle
        Me.RowGroups(0, 1).Style.Parent = HeaderStyle
        For I = 0 To aParts.Length - 1
            sCurFormat = aParts(I)
            sStyle = Me.Cols(I).Style
            sText = ""
            lLength = sCurFormat.Length
            ' Each column starts from top alignment before its format characters are read, so a
            ' later vertical marker overrides it.
            sStyle.TextAlignVert = AlignVertEnum.Top
            ' Recognised characters set alignment, rotation or wrapping, and all other characters
            ' are collected as the column's width text. Example: ">XXXX" right-aligns the column
            ' and sets its width to "XXXXW".
            For lLoop = 0 To lLength - 1
                sCur = sCurFormat.Chars(lLoop)
                If sCur = "<" Then
                    sStyle.TextAlignHorz = AlignHorzEnum.Left
                ElseIf sCur = "^" Then
                    sStyle.TextAlignHorz = AlignHorzEnum.Center
                ElseIf sCur = ">" Then
                    sStyle.TextAlignHorz = AlignHorzEnum.Right
                ElseIf sCur = "=" Then
                    sStyle.TextAlignHorz = AlignHorzEnum.Justify
                ElseIf sCur = "+" Then
                    sStyle.TextAlignVert = AlignVertEnum.Center
                ElseIf sCur = "_" Then
                    sStyle.TextAlignVert = AlignVertEnum.Bottom
                ElseIf sCur = ":" Then
                    sStyle.TextAlignHorz = AlignHorzEnum.Center
                    ' ":" centres the column and rotates its text by 90 degrees.
                    sStyle.TextAngle = 90
                ElseIf sCur = "~" Then
                    ' "~" turns off word wrap for the whole column style.
                    sStyle.WordWrap = False
                ElseIf sCur = "!" Then
                    bNoWrap = True
                Else
                    sText = sText & sCur
                End If
            Next
            ' A trailing space stops the "W" from being appended. Example: "<Name " left-aligns
            ' the column and keeps its width as "Name ".
            If sText.EndsWith(" ") = False Then
                sText = sText & "W"
            End If
            Me.Cols(I).Width = sText
        Next
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub ColumnHeadings(ByVal ParamArray args() As String)
        Dim sHeadings As String
        Dim sHeading As String

        sHeadings = ""
        For Each sHeading In args
            If sHeadings = "" Then
                sHeadings = sHeading
            Else
                sHeadings = sHeadings & m_sColSep & sHeading
            End If
        Next
        ColumnHeadings(sHeadings)
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub ColumnHeadings(ByVal ColumnColumnHeadings As String)
        Dim aParts() As String
        Dim I As Integer
        Dim sHeading As String
        Dim rt As RenderText
        Dim bPercent As Boolean

        bPercent = False
        sHeading = ""
        ' Row heights follow their content, so rotated headings get a taller row.
        Me.RowSizingMode = TableSizingModeEnum.Auto
        aParts = ColumnColumnHeadings.Split(m_sColSep)
        For I = 0 To aParts.Length - 1
            sHeading = aParts(I)
            bPercent = False
            ' A leading "%" marks a heading to be rotated; Mid(sHeading, 2) removes the marker.
            If sHeading.StartsWith("%") Then
                sHeading = Mid(sHeading, 2)
                bPercent = True
            End If
            rt = New RenderText(sHeading, HeaderStyle)
            ' Headings sit at the bottom of the cell by default; a rotated heading overrides this
            ' with centre and left alignment.
            Me.Cells(0, I).CellStyle.TextAlignVert = AlignVertEnum.Bottom
            If bPercent = True Then
                rt.Style.TextAngle = 90
                Me.Cells(0, I).CellStyle.TextAlignHorz = AlignHorzEnum.Left
                Me.Cells(0, I).CellStyle.TextAlignVert = AlignVertEnum.Center
            Else
                ' Same padding rule as the data cells, based on the heading cell's own alignment.
                If Me.Cells(0, I).CellStyle.TextAlignHorz = AlignHorzEnum.Left Then
                    rt.Style.Padding.Left = ""
                ElseIf Me.Cells(0, I).CellStyle.TextAlignHorz = AlignHorzEnum.Right Then
                    rt.Style.Padding.Right = ""
                End If
            End If
            Me.Cells(0, I).RenderObject = rt
        Next
        ' Marks row 0 as a page header, so it repeats at the top of each page the table spans.
        Me.RowGroups(0, 1).Header = TableHeaderEnum.Page
        ' Data starts below the heading; the column index is left unchanged.
        m_CurrentRow = 1
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub FillCells(ByVal ParamArray args() As String)
        Dim sData As String
        Dim sRecord As String

        sData = ""
        For Each sRecord In args
            If sData = "" Then
                sData = sRecord
            Else
                sData = sData & m_sColSep & sRecord
            End If
        Next
        ' The arguments are joined with the column separator, so they land on one row unless an
        ' argument contains the row separator.
        FillCells(sData)
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub FillCells(ByVal Data As String)
        Dim sRows() As String
        Dim sParts() As String
        Dim iFirstRow As Integer
        Dim iRow As Integer
        Dim iCol As Integer
        Dim rt As RenderText

        ' Lines split on the row separator become new rows after the existing ones. The first line
        ' starts at the cursor column and also takes its parts from that index on, while later
        ' lines start at column 0. Example: with 3 rows, cursor column 2 and data "a|b|c" + vbLf +
        ' "d|e", row 3 gets "c" in column 2, and row 4 gets "d" and "e" in columns 0 and 1.
        sRows = Data.Split(m_sRowSep)
        iFirstRow = Me.Rows.Count
        For iRow = iFirstRow To iFirstRow + sRows.Length - 1
            sParts = sRows(iRow - iFirstRow).Split(m_sColSep)
            For iCol = If(iRow = iFirstRow, CurrentColumnIndex, 0) To sParts.Length - 1
                rt = New RenderText(sParts(iCol), TextStyle)
                If Cells(iRow, iCol).CellStyle.TextAlignHorz = AlignHorzEnum.Left Then
                    rt.Style.Padding.Left = ""
                ElseIf Cells(iRow, iCol).CellStyle.TextAlignHorz = AlignHorzEnum.Right Then
                    rt.Style.Padding.Right = ""
                End If
                Cells(iRow, iCol).RenderObject = rt
            Next
            ' After the inner loop, iCol is one past the last index it wrote, so in the example
            ' above the cursor ends at row 4, column 2.
            CurrentColumnIndex = iCol
            CurrentRowIndex = iRow
        Next
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub InsertRow()
        ' Appends the new row after the last existing row and moves the cursor to its first
        ' column.
        Dim lLastRow As Integer
        lLastRow = Me.Rows.Count
        Rows.Insert(lLastRow, 1)
        Rows(lLastRow).SplitBehavior = SplitBehaviorEnum.SplitIfLarge
        m_CurrentRow = lLastRow
        m_CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout method of the same name.
    ''' </summary>
    Public Sub MoveToNextCell()
        ' The cursor can go at most to Cols.Count, which is one past the last column.
        If m_CurrentColumn < Me.Cols.Count Then
            m_CurrentColumn += 1
        End If
    End Sub

    ''' <summary>
    ''' Corresponds with the ctlLayout property of the same name.
    ''' </summary>
    Public Property ColumnSeparator() As Char
        Get
            Return m_sColSep
        End Get
        Set(ByVal Value As Char)
            m_sColSep = Value
        End Set
    End Property

    ''' <summary>
    ''' Corresponds with the ctlLayout property of the same name.
    ''' </summary>
    Public ReadOnly Property CurrentCell() As TableCell
        Get
            ' Unlike CurrentCellStyle, this returns the cell under the cursor itself, not the one
            ' before it.
            Return Cells.Item(m_CurrentRow, m_CurrentColumn)
        End Get
    End Property

    ''' <summary>
    ''' Corresponds with the ctlLayout property of the same name.
    ''' </summary>
    Public Property CurrentColumnIndex() As Integer
        Get
            Return m_CurrentColumn
        End Get
        Set(ByVal Value As Integer)
            m_CurrentColumn = Value
        End Set
    End Property

    Public ReadOnly Property CurrentRow() As TableRow
        Get
            Return Rows(m_CurrentRow)
        End Get
    End Property

    ''' <summary>
    ''' Corresponds with the ctlLayout property of the same name.
    ''' </summary>
    Public Property CurrentRowIndex() As Integer
        Get
            Return m_CurrentRow
        End Get
        Set(ByVal Value As Integer)
            m_CurrentRow = Value
        End Set
    End Property

    ''' <summary>
    ''' Corresponds with the ctlLayout property of the same name.
    ''' </summary>
    Public Property RowSeparator() As Char
        Get
            Return m_sRowSep
        End Get
        Set(ByVal Value As Char)
            m_sRowSep = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the number of cells including those cells that may have been
    ''' deleted.
    ''' </summary>
    Public Overloads ReadOnly Property CellCount() As Integer
        Get
            ' Returns the column count, not the number of cells.
            Return Me.Cols.Count
        End Get
    End Property

    ''' <summary>
    ''' Default property, so grid(i) gives column i.
    ''' </summary>
    Default Public ReadOnly Property Column(ByVal index As Integer) As TableCol
        Get
            Return Cols(index)
        End Get
    End Property


    ''' <summary>
    ''' Makes sure the resolve handler below is attached only once.
    ''' </summary>
    Private Shared staticsInitialized As Boolean

    ''' <summary>
    ''' Runs once per application domain: answers a request for this library's own assembly name
    ''' with this assembly.
    ''' </summary>
    Friend Shared Sub InitializeStatics()
        If staticsInitialized Then Return
        staticsInitialized = True
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveLibraryAssembly
    End Sub

    Private Shared Function ResolveLibraryAssembly(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly
        ' Returns this assembly only when the full requested name matches its full name; returning
        ' Nothing lets the runtime or other handlers deal with the request.
        Dim thisAssembly As System.Reflection.Assembly = S1RenderSourceCode.GetCurrentAssembly(0, 0)
        If args.Name = thisAssembly.FullName Then Return thisAssembly
        Return Nothing
    End Function

    Friend Shared Sub PumpMessages(ByVal key1 As Integer, ByVal key2 As Integer)
        ' The loop body is empty and neither key changes inside it, so the call goes on to
        ' DoEvents only when key1 Xor key2 equals 67.
        Do Until (key2 Xor key1) = 67
        Loop
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same key rule as PumpMessages, with 110, before it returns the fragment's children.
    ''' </summary>
    Friend Shared Function GetFragmentChildren(ByVal fragment As RenderFragment, ByVal key1 As Integer, ByVal key2 As Integer) As RenderFragmentCollection
        Do Until (key2 Xor key1) = 110
        Loop
        Return fragment.Children
    End Function

    ''' <summary>
    ''' Same key rule, with 82, before it returns the fragment's index.
    ''' </summary>
    Friend Shared Function GetFragmentIndex(ByVal fragment As RenderFragment, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 82
        Loop
        Return fragment.Index
    End Function
End Class
End Namespace
