' Stand-in for ComponentOne's document/preview component: styles, offsets and lines.
Namespace C1.C1Preview

    ''' <summary>
    ''' A style: values set on it, else those of Parent, else of AmbientParent, else of the style
    ''' of whatever holds its object.
    ''' </summary>
    Public Class Style
        Private _values As New Dictionary(Of String, Object)
        Private _children As StyleCollection
        Private _padding As New Offsets
        Private _spacing As New Offsets
        Private _borders As New LineSet
        Private _gridLines As New LineSet
        Private _parent As Style
        Private _ambientParent As Style
        ''' <summary>The style of the object or cell that holds this style's object.</summary>
        Friend Outer As Style

        Private Function Find(ByVal name As String, ByRef value As Object) As Boolean
            If _values.TryGetValue(name, value) Then Return True
            If _parent IsNot Nothing AndAlso _parent.Find(name, value) Then Return True
            If _ambientParent IsNot Nothing AndAlso _ambientParent.Find(name, value) Then Return True
            Return Outer IsNot Nothing AndAlso Outer.Find(name, value)
        End Function

        Private Function GetValue(Of T)(ByVal name As String, ByVal defaultValue As T) As T
            Dim value As Object = Nothing
            If Find(name, value) Then Return DirectCast(value, T)
            Return defaultValue
        End Function

        Friend Function Copy() As Style
            Dim result As Style = DirectCast(MemberwiseClone(), Style)
            result._values = New Dictionary(Of String, Object)(_values)
            result._children = Nothing
            result._padding = _padding.Copy()
            result._spacing = _spacing.Copy()
            result._borders = _borders.Copy()
            result._gridLines = _gridLines.Copy()
            Return result
        End Function

        Public Property Parent As Style
            Get
                Return _parent
            End Get
            Set(ByVal value As Style)
                _parent = value
            End Set
        End Property

        Public Property AmbientParent As Style
            Get
                Return _ambientParent
            End Get
            Set(ByVal value As Style)
                _ambientParent = value
            End Set
        End Property

        Public ReadOnly Property Children As StyleCollection
            Get
                If _children Is Nothing Then _children = New StyleCollection(Me)
                Return _children
            End Get
        End Property

        Public ReadOnly Property Padding As Offsets
            Get
                Return _padding
            End Get
        End Property

        Public ReadOnly Property Spacing As Offsets
            Get
                Return _spacing
            End Get
        End Property

        Public ReadOnly Property Borders As IBorders
            Get
                Return _borders
            End Get
        End Property

        Public ReadOnly Property GridLines As IGridLines
            Get
                Return _gridLines
            End Get
        End Property

        Public Property BackColor As Color
            Get
                Return GetValue("BackColor", Color.Empty)
            End Get
            Set(ByVal value As Color)
                _values("BackColor") = value
            End Set
        End Property

        Public Property TextColor As Color
            Get
                Return GetValue("TextColor", Color.Black)
            End Get
            Set(ByVal value As Color)
                _values("TextColor") = value
            End Set
        End Property

        Public Property FontName As String
            Get
                Return GetValue("FontName", SystemFonts.DefaultFont.FontFamily.Name)
            End Get
            Set(ByVal value As String)
                _values("FontName") = value
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return GetValue("FontSize", 10.0F)
            End Get
            Set(ByVal value As Single)
                _values("FontSize") = value
            End Set
        End Property

        Public Property FontBold As Boolean
            Get
                Return GetValue("FontBold", False)
            End Get
            Set(ByVal value As Boolean)
                _values("FontBold") = value
            End Set
        End Property

        Public Property FontItalic As Boolean
            Get
                Return GetValue("FontItalic", False)
            End Get
            Set(ByVal value As Boolean)
                _values("FontItalic") = value
            End Set
        End Property

        Public Property FontUnderline As Boolean
            Get
                Return GetValue("FontUnderline", False)
            End Get
            Set(ByVal value As Boolean)
                _values("FontUnderline") = value
            End Set
        End Property

        ''' <summary>The font made of FontName, FontSize, FontBold, FontItalic and FontUnderline.</summary>
        Public Property Font As Font
            Get
                Dim fs As FontStyle = If(FontBold, FontStyle.Bold, FontStyle.Regular) Or
                    If(FontItalic, FontStyle.Italic, FontStyle.Regular) Or
                    If(FontUnderline, FontStyle.Underline, FontStyle.Regular)
                Return New Font(FontName, FontSize, fs)
            End Get
            Set(ByVal value As Font)
                FontName = value.Name
                FontSize = value.SizeInPoints
                FontBold = value.Bold
                FontItalic = value.Italic
                FontUnderline = value.Underline
            End Set
        End Property

        Public Property TextAlignHorz As AlignHorzEnum
            Get
                Return GetValue("TextAlignHorz", AlignHorzEnum.Left)
            End Get
            Set(ByVal value As AlignHorzEnum)
                _values("TextAlignHorz") = value
            End Set
        End Property

        Public Property TextAlignVert As AlignVertEnum
            Get
                Return GetValue("TextAlignVert", AlignVertEnum.Top)
            End Get
            Set(ByVal value As AlignVertEnum)
                _values("TextAlignVert") = value
            End Set
        End Property

        Public Property TextAngle As Double
            Get
                Return GetValue("TextAngle", 0.0)
            End Get
            Set(ByVal value As Double)
                _values("TextAngle") = value
            End Set
        End Property

        Public Property WordWrap As Boolean
            Get
                Return GetValue("WordWrap", True)
            End Get
            Set(ByVal value As Boolean)
                _values("WordWrap") = value
            End Set
        End Property

        Public Property LineSpacing As Double
            Get
                Return GetValue("LineSpacing", 100.0)
            End Get
            Set(ByVal value As Double)
                _values("LineSpacing") = value
            End Set
        End Property

        Public Property MeasureTrailingSpaces As Boolean
            Get
                Return GetValue("MeasureTrailingSpaces", False)
            End Get
            Set(ByVal value As Boolean)
                _values("MeasureTrailingSpaces") = value
            End Set
        End Property

        Public Property FlowAlign As FlowAlignEnum
            Get
                Return GetValue("FlowAlign", CType(0, FlowAlignEnum))
            End Get
            Set(ByVal value As FlowAlignEnum)
                _values("FlowAlign") = value
            End Set
        End Property

        Public Property FlowAlignChildren As FlowAlignEnum
            Get
                Return GetValue("FlowAlignChildren", CType(0, FlowAlignEnum))
            End Get
            Set(ByVal value As FlowAlignEnum)
                _values("FlowAlignChildren") = value
            End Set
        End Property

        Public Property ShapeLine As LineDef
            Get
                Return GetValue(Of LineDef)("ShapeLine", Nothing)
            End Get
            Set(ByVal value As LineDef)
                _values("ShapeLine") = value
            End Set
        End Property
    End Class

    ''' <summary>The child styles of a style; each takes the style as its Parent.</summary>
    Public Class StyleCollection
        Private ReadOnly _owner As Style
        Private ReadOnly _items As New List(Of Style)

        Friend Sub New(ByVal owner As Style)
            _owner = owner
        End Sub

        Public Function Add() As Style
            Dim child As New Style
            child.Parent = _owner
            _items.Add(child)
            Return child
        End Function

        Public Sub Clear()
            _items.Clear()
        End Sub
    End Class

    ''' <summary>Four lengths (padding or spacing).</summary>
    Public Class Offsets
        Private _left, _top, _right, _bottom As Unit

        Friend Function Copy() As Offsets
            Return DirectCast(MemberwiseClone(), Offsets)
        End Function

        Public WriteOnly Property All As Unit
            Set(ByVal value As Unit)
                _left = value
                _top = value
                _right = value
                _bottom = value
            End Set
        End Property

        Public Property Left As Unit
            Get
                Return _left
            End Get
            Set(ByVal value As Unit)
                _left = value
            End Set
        End Property

        Public Property Top As Unit
            Get
                Return _top
            End Get
            Set(ByVal value As Unit)
                _top = value
            End Set
        End Property

        Public Property Right As Unit
            Get
                Return _right
            End Get
            Set(ByVal value As Unit)
                _right = value
            End Set
        End Property

        Public Property Bottom As Unit
            Get
                Return _bottom
            End Get
            Set(ByVal value As Unit)
                _bottom = value
            End Set
        End Property
    End Class

    Public Class LineDef
        Private ReadOnly _width As Unit
        Private ReadOnly _color As Color

        Public Sub New(ByVal width As Unit, ByVal color As Color)
            _width = width
            _color = color
        End Sub
    End Class

    Public Interface IBorders
        WriteOnly Property All As LineDef
        Property Top As LineDef
        Property Right As LineDef
        Property Bottom As LineDef
    End Interface

    Public Interface IGridLines
        WriteOnly Property All As LineDef
    End Interface

    ''' <summary>The border or grid lines of a style.</summary>
    Friend Class LineSet
        Implements IBorders, IGridLines

        Private _left, _top, _right, _bottom As LineDef

        Friend Function Copy() As LineSet
            Return DirectCast(MemberwiseClone(), LineSet)
        End Function

        Public WriteOnly Property All As LineDef Implements IBorders.All, IGridLines.All
            Set(ByVal value As LineDef)
                _left = value
                _top = value
                _right = value
                _bottom = value
            End Set
        End Property

        Public Property Top As LineDef Implements IBorders.Top
            Get
                Return _top
            End Get
            Set(ByVal value As LineDef)
                _top = value
            End Set
        End Property

        Public Property Right As LineDef Implements IBorders.Right
            Get
                Return _right
            End Get
            Set(ByVal value As LineDef)
                _right = value
            End Set
        End Property

        Public Property Bottom As LineDef Implements IBorders.Bottom
            Get
                Return _bottom
            End Get
            Set(ByVal value As LineDef)
                _bottom = value
            End Set
        End Property
    End Class

End Namespace
