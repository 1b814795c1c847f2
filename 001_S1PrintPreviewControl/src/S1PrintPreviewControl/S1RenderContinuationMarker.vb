' Draws a continuation marker in the area the render engine passes to DrawShape. The marker is a
' vertical line down the right side that turns left near the bottom, ending in a small filled
' triangle. Its color comes from the UserData of the child object this fragment renders, and its
' size comes from the pixel height of an 8-point font on the target Graphics. The corner-size
' field is recomputed on every draw, so its constructor values only hold until the first draw.
Imports C1.C1Preview

Namespace S1PrintPreviewControl
Public Class S1RenderContinuationMarker
    Inherits RenderRectangle
    ''' <summary>
    ''' Because this field is shared, each new instance resets it to zero for every instance.
    ''' </summary>
    Protected Shared sRowHeight As Decimal
    Private _startCorner As clsFonts.PaddingInfo

    Public Sub New()
        Me._startCorner.Width = 16
        Me._startCorner.Height = 16
        sRowHeight = 0D
    End Sub


    Protected Overloads Overrides Sub DrawShape(g As Graphics, drawBoundsPx As Rectangle, shapeParams As RenderShapeBase.ShapeParams, pdp As PageDrawParams)
        Dim fragment As RenderFragment = TryCast(shapeParams.Context, RenderFragment)
        Dim tableFragment As RenderTableFragment = TryCast(fragment.Parent, RenderTableFragment)

        Dim childObject As RenderObject = fragment.Parent.Children(fragment.Index).RenderObject

        Dim textColor As Color

        Dim o As Object = childObject.UserData

        ' When UserData is not Nothing it must hold a boxed Color, or the CType on the next branch
        ' throws; Nothing gives Color.Empty.
        If o Is Nothing Then
            textColor = Color.Empty
        Else
            textColor = CType(o, Color)
        End If
        Dim pen As Pen = New Pen(textColor, 1.0F)
        Dim font As Font = New Font("", 8.0F)
        g.DrawString("+", font, Brushes.Black, New PointF(0.0F, 0.0F))

        ' The corner unit is a quarter of the font's pixel height, so the marker scales with the
        ' output resolution: a 12 px line height gives a unit of 3.
        Dim scale As Single = font.GetHeight(g) / 4.0F


        Me._startCorner.Height = CInt(scale)
        Me._startCorner.Width = Me._startCorner.Height

        ' The right edge is pulled in by one corner unit so the vertical line sits inside the
        ' bounds.
        Dim drawBoundsRect As Rectangle = New Rectangle(drawBoundsPx.Left, drawBoundsPx.Top, drawBoundsPx.Width - Me._startCorner.Width, drawBoundsPx.Height)
        Dim startPoints As PointF() = New PointF(2) {}
        ' With bounds (0,0,100,50) and unit 3, these points are (97,3), (97,44) and (91,44): down
        ' the right edge, then two units left.
        startPoints(0) = New PointF(drawBoundsRect.Left + drawBoundsRect.Width, drawBoundsRect.Top + _startCorner.Width)
        startPoints(1) = New PointF(drawBoundsRect.Left + drawBoundsRect.Width, drawBoundsRect.Top + drawBoundsRect.Height - _startCorner.Width - _startCorner.Height)
        startPoints(2) = New PointF(drawBoundsRect.Left + drawBoundsRect.Width - _startCorner.Height * 2, drawBoundsRect.Top + drawBoundsRect.Height - _startCorner.Width - _startCorner.Height)

        g.DrawLines(pen, startPoints)

        Dim endCorners As PointF() = New PointF(3) {}
        ' With the same numbers, these points are (91,41), (91,47), (88,44) and (91,41) again.
        ' That is a left-pointing triangle whose tip is one unit beyond the end of the horizontal
        ' line, and the repeated first point closes the outline.
        endCorners(0) = New PointF(drawBoundsRect.Left + drawBoundsRect.Width - _startCorner.Height * 2, drawBoundsRect.Top + drawBoundsRect.Height - _startCorner.Width - _startCorner.Height * 2)
        endCorners(1) = New PointF(drawBoundsRect.Left + drawBoundsRect.Width - _startCorner.Height * 2, drawBoundsRect.Top + drawBoundsRect.Height - _startCorner.Width)
        endCorners(2) = New PointF(drawBoundsRect.Left + drawBoundsRect.Width - _startCorner.Height * 3, drawBoundsRect.Y + drawBoundsRect.Height - _startCorner.Width - _startCorner.Height)
        endCorners(3) = New PointF(drawBoundsRect.X + drawBoundsRect.Width - _startCorner.Height * 2, drawBoundsRect.Y + drawBoundsRect.Height - _startCorner.Width - _startCorner.Height * 2)

        Dim path As System.Drawing.Drawing2D.GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath(System.Drawing.Drawing2D.FillMode.Alternate)

        g.DrawPolygon(pen, endCorners)
        path.AddLines(endCorners)
        path.CloseFigure()

        Dim brush As SolidBrush = New SolidBrush(textColor)
        g.FillPath(brush, path)
        g.DrawLines(pen, endCorners)

        ' Every GDI object created in this method is disposed here, so each draw releases its own
        ' pen, path, brush and font.
        pen.Dispose()
        path.Dispose()
        brush.Dispose()
        font.Dispose()
    End Sub
End Class
End Namespace
