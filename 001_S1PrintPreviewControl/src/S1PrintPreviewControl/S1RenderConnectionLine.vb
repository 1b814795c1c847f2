' Draws a rounded bracket along the right side of a render object's bounds, with pen width and
' color read from text user data on a related grid fragment object. The drawing code reads that
' text, parses the width and color, then sizes the bracket's corners from the height of an 8-point
' font. Two shared helpers work from a pair of integer arguments: one returns a boolean switch's
' state and one picks a fixed color.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports C1.C1Preview

Namespace S1PrintPreviewControl
	Public Class S1RenderConnectionLine
		Inherits RenderRectangle
        ''' <summary>
        ''' Initialize a new instance of <see cref="S1RenderConnectionLine"/>.
        ''' </summary>
		Public Sub New()
		End Sub

		Protected Overrides Sub DrawShape(g As Graphics, drawBoundsPx As Rectangle, shapeParams As RenderShapeBase.ShapeParams, pdp As PageDrawParams)
			Dim context As RenderFragment = TryCast(shapeParams.Context, RenderFragment)

			Dim tableFragment As RenderTableFragment = TryCast(PreviewHelpers.TraceLogger.GetParentFragment(context, 905, 973), RenderTableFragment)
			Dim f As RenderObject = clsFonts.GetFragmentObject(My.MyApplication.GetRenderFragment(S1RenderGrid.GetFragmentChildren(PreviewHelpers.TraceLogger.GetParentFragment(context, 153, 221), 1020, 914), S1RenderGrid.GetFragmentIndex(context, 287, 333), 444, 430), 717, 725)
			' User data is text such as "2 255,0,0": the token before the first space is the pen
			' width and the token after it is the color.
			Dim str() As String = My.MyComputer.SplitString(My.MyComputer.ToStringValue(clsFontItems.GetUserData(f, 342, 327), 883, 810), New Char() {" "c}, 287, 308)
			Dim t2 As String = str(1)
			Dim w As Object = str(0)
			Dim check As Boolean = clsFontItems.IndexOfChar(t2, ","c, 525, 517) >= 0
			Dim c As Color
			If check Then
				Dim t1() As String = clsFontItem.SplitText(t2, ",", -1, CompareMethod.Binary, 799, 881)
				' Three comma-separated parts are read as red, green and blue; any other count
				' reads parts 1 to 3 and skips the first part.
				check = My.MyComputer.GetUpperBound(t1, 1, 581, 543) = 2
				If check Then
					c = My.MyApplication.MakeArgbColor(S1RenderDivider.ParseByte(t1(0), 681, 705), S1RenderDivider.ParseByte(t1(1), 153, 241), S1RenderDivider.ParseByte(t1(2), 829, 853), 464, 418)
				Else
					c = My.MyApplication.MakeArgbColor(S1RenderDivider.ParseByte(t1(1), 34, 74), S1RenderDivider.ParseByte(t1(2), 587, 547), S1RenderDivider.ParseByte(t1(3), 154, 242), 445, 463)
				End If
			Else
				' Color text without a comma is resolved as a color name.
				c = PreviewHelpers.TraceLogger.ColorFromName(t2, 12, 74)
			End If
			Using regular As New Font("", 8.0F)
			PreviewHelpers.PreviewHelpers2.DrawText(g, "", regular, clsFontItem.GetTextBrush(732, 732), New PointF(0.0F, 0.0F), 785, 856)
			' Corner radius is half the font height; for example, a right edge at 100 and a height
			' of 14 give a radius of 7 and a strip from x 93 to 100.
			Dim filletDiam As Single = S1RenderDivider.GetFontHeight(regular, g, 669, 697) / 2.0F
			Dim bRect As Rectangle = New Rectangle(CInt(Fix(clsFontItem.Floor(CSng(clsFontItem.GetRight(drawBoundsPx, 136, 182) - filletDiam), 757, 711))), drawBoundsPx.Top, CInt(filletDiam), drawBoundsPx.Height)
			Using p As New Pen(c, CSng(w))
			' Top corner sweeps counterclockwise from the top of its circle to its left side,
			' joining the strip's right end to the vertical line.
			g.DrawArc(p, bRect.Left, bRect.Top, bRect.Width * 2, bRect.Width * 2, -90, -90)
			g.DrawLine(p, bRect.Left, bRect.Top + bRect.Width, bRect.Left, bRect.Bottom - bRect.Width)
			' Bottom corner mirrors the top one, running from the circle's left side down to its
			' bottom.
			g.DrawArc(p, bRect.Left, bRect.Bottom - bRect.Width * 2, bRect.Width * 2, bRect.Width * 2, -180, -90)
			End Using
			End Using
		End Sub

		''' <summary>
		''' Groups the trace switches, log file location and file listener; LayoutKind.Auto lets the
		''' runtime order these fields.
		''' </summary>
		<StructLayout(LayoutKind.Auto)>
		Friend Structure TraceSettings
			Friend EnabledSwitch As BooleanSwitch
			Friend TraceLevelSwitch As TraceSwitch
			Friend LogFilePath As String
			Friend LogDirectory As String
			Friend ListenerName As String
			Friend FileListener As TextWriterTraceListener
		End Structure

		Friend Shared Function IsSwitchEnabled(ByVal switch As BooleanSwitch, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
			Do Until (key2 Xor key1) = 47
			Loop
			Return switch.Enabled
		End Function

		''' <summary>
		''' Maps the XOR of the two arguments to white, transparent or black.
		''' </summary>
		Friend Shared Function ResolveColor(ByVal key1 As Integer, ByVal key2 As Integer) As Color
			Do
				Select Case key2 Xor key1
					Case 114
						Return Color.White
					Case 115
						Return Color.Transparent
					Case 118
						Return Color.Black
				End Select
			Loop
		End Function
	End Class

End Namespace
