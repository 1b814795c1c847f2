' Draws a down arrow in a table cell when a connection line in that cell's column runs past the
' last row of the current table fragment. A shared StringFormat, built once in the shared
' constructor, places the arrow right-aligned and vertically centered without wrapping. DrawShape
' uses GetTableFragmentEndRow to turn a fragment index into a table row, then searches upward in
' the column for a cell. It also relies on the shared IsInitialized flag: a column-2 cell sets the
' flag, and any failed check clears it. Other columns therefore draw only while the flag is still
' set by an earlier column-2 cell.
Imports C1.C1Preview

Namespace S1PrintPreviewControl
Public Class s1RenderConnectionLineLabel
    Inherits RenderRectangle
    Protected Shared s_DrawStringFormat As StringFormat

    Shared Sub New()
        s_DrawStringFormat = New StringFormat(StringFormatFlags.LineLimit Or StringFormatFlags.NoWrap)
        s_DrawStringFormat.Alignment = StringAlignment.Far
        s_DrawStringFormat.LineAlignment = StringAlignment.Center
    End Sub

    ''' <summary>
    ''' The result is the sum of each fragment's row count up to the given index, minus repeated
    ''' header rows in later fragments, minus one. Example: fragment 0 spans 0..10 and fragment 1
    ''' spans 10..18 with one header row. For index 1 this gives 10 + (8 - 1) - 1 = 16. An index of
    ''' -1 skips the loop and returns -1.
    ''' </summary>
    Protected Function GetTableFragmentEndRow(renderTable As RenderTable, indexInRenderObject As Integer) As Integer
        Dim endRow As Integer = 0
        Dim indexInRenderTable As Integer = indexInRenderObject
        Dim indexInFragment As Integer = 0

        While indexInFragment <= indexInRenderTable
            Dim tableFragment As RenderTableFragment = CType(renderTable.Fragments(indexInFragment), RenderTableFragment)
            endRow += tableFragment.EndRowIndex - tableFragment.StartRowIndex
            If indexInFragment > 0 Then
                endRow -= tableFragment.HeaderRows
            End If
            indexInFragment += 1
        End While
        Return endRow - 1
    End Function

    Protected Overloads Overrides Sub DrawShape(g As Graphics, drawBoundsPx As Rectangle, shapeParams As RenderShapeBase.ShapeParams, pdp As PageDrawParams)
        If TableCell Is Nothing Then
            Return
        End If

        Const txt As String = "↓"

        Dim fragment As RenderFragment = TryCast(shapeParams.Context, RenderFragment)
        Dim tableFragment As RenderTableFragment = TryCast(fragment.Parent, RenderTableFragment)
        If tableFragment Is Nothing Then
            Return
        End If

        If TableCell.Col = 2 Then
            BasPrintPreviewMain.IsInitialized = True
        End If

        If Not BasPrintPreviewMain.IsInitialized Then
            Return
        End If

        Dim endRow As Integer
        ' A row-0 cell measures against the previous fragment's end, which is -1 for the first
        ' fragment.
        If TableCell.Row = 0 Then
            endRow = GetTableFragmentEndRow(tableFragment.RenderTable, tableFragment.Index - 1)
        Else
            endRow = GetTableFragmentEndRow(tableFragment.RenderTable, tableFragment.Index)
        End If

        Dim cell As C1.C1Preview.TableCell = Nothing
        ' The search starts two rows past the end row and walks up to the first cell the table
        ' returns for this column.
        Dim r As Integer = endRow + 2
        While r >= 0 AndAlso cell Is Nothing
            cell = tableFragment.RenderTable.Cells(r, TableCell.Col)
            r -= 1
        End While

        If cell Is Nothing Then
            BasPrintPreviewMain.IsInitialized = False
            Return
        End If

        If Not TypeOf cell.RenderObject Is S1RenderConnectionLine Then
            BasPrintPreviewMain.IsInitialized = False
            Return
        End If

        ' The arrow is drawn only when the span reaches past endRow+1. With endRow 16 and a cell
        ' at row 10, a span of 9 gives 17 and draws, while a span of 8 gives 16 and stops.
        If cell.Row + cell.RowSpan - 2 <= endRow Then
            BasPrintPreviewMain.IsInitialized = False
            Return
        End If

        ' Because the text is right-aligned, shrinking the width keeps the arrow 16 pixels in from
        ' the right edge.
        drawBoundsPx.Width = drawBoundsPx.Width - 16
        Dim text As String = txt

        Dim drawFont As Font = Style.Font
        Dim textColor As Color = Style.TextColor
        Using drawStringBrush As Brush = New SolidBrush(textColor)
            g.DrawString(text, drawFont, drawStringBrush, drawBoundsPx, s_DrawStringFormat)
        End Using
    End Sub
End Class
End Namespace
