' Holds the settings for a divider: a kind value kept in its own field, and a line color and
' thickness passed through to a LineSettings value. Dispose only sets that value's IsDisposed
' flag. Three shared helpers read a font height, parse a byte, or set a parenthesis tag on an
' S1PrintDocument. Each helper carries on only when its two integer keys XOR to a set number.
Imports System.Drawing

Namespace S1PrintPreviewControl
Public Class S1RenderDivider
    Implements IDisposable
#Region "Fields"
    '------------
	Private Dim m_internalDivider As DIVIDER_Kind

	Private Dim m_divider As PreviewHelpers.ConversionHelper.LineSettings
#End Region

#Region "Interfaces, Virtuals"
    '-----------------------------'
    'Interface subs and functions'
    'Overriden, inherited, etc...'
    '-----------------------------'

	Public Enum DIVIDER_Kind As Integer
        ''' <summary>
        ''' MIN and MAX bound the three real kinds, but the Kind setter stores any value without
        ''' checking it.
        ''' </summary>
        MIN = 0
		DIVIDER_NONE = 1
		DIVIDER_LINE = 2
		DIVIDER_NEW_PAGE = 3
        MAX = 4
    End Enum

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		If Not Me.m_divider.IsDisposed Then
			If disposing Then
			End If
		End If
		' The flag is set on every call, so a repeat call only writes True again.
		Me.m_divider.IsDisposed = True
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Me.Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

#End Region

    Public Property Kind As DIVIDER_Kind
        Set(value As DIVIDER_Kind)
            Me.m_internalDivider = value
        End Set
        Get
            Return Me.m_internalDivider
        End Get
    End Property

	Public Property LineColor As Color
		Set(value As Color)
			Me.m_divider.LineColor = value
		End Set
		Get
			Return Me.m_divider.LineColor
		End Get
	End Property

	Public Property LineThickness As Single
		Set(value As Single)
			Me.m_divider.LineThickness = value
		End Set
		Get
			Return Me.m_divider.LineThickness
		End Get
	End Property

	Friend Shared Function GetFontHeight(ByVal font As Font, ByVal graphics As Graphics, ByVal key1 As Integer, ByVal key2 As Integer) As Single
		' Returns only when key1 Xor key2 equals 36; any other pair loops forever.
		Do Until (key2 Xor key1) = 36
		Loop
		Return font.GetHeight(graphics)
	End Function

	Friend Shared Function ParseByte(ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As Byte
		' Same rule as GetFontHeight, with 104 as the required XOR.
		Do Until (key2 Xor key1) = 104
		Loop
		Return Byte.Parse(text)
	End Function

	Friend Shared Sub SetParenTag(ByVal document As S1PrintDocument, ByVal value As String, ByVal key1 As Integer, ByVal key2 As Integer)
		Do
			' An XOR of 75 sets the opening tag and 76 sets the closing tag; any other result
			' never returns.
			Select Case key2 Xor key1
				Case 75
					document.TagOpenParen = value
					Return
				Case 76
					document.TagCloseParen = value
					Return
			End Select
		Loop
	End Sub
End Class
End Namespace
