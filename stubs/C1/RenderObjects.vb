' Stand-in for ComponentOne's document/preview component: render objects.
Namespace C1.C1Preview

    ''' <summary>
    ''' A piece of document content. It holds what the code sets; nothing is laid out, so it has no
    ''' fragments.
    ''' </summary>
    Public MustInherit Class RenderObject
        Private _style As New Style
        Private _children As RenderObjectCollection
        Private _anchors As C1AnchorCollection
        Private _fragments As New RenderFragmentCollection
        Private _tableCell As TableCell
        ''' <summary>The object (area, table) that holds this one.</summary>
        Friend Container As RenderObject

        Public Property Name As String
        Public Property UserData As Object
        Public Property Width As Unit
        Public Property Height As Unit
        Public Property Y As Unit
        Public Property BreakBefore As BreakEnum
        Public Property BreakAfter As BreakEnum
        Public Property SplitHorzBehavior As SplitBehaviorEnum
        Public Property SplitVertBehavior As SplitBehaviorEnum
        Public Property LayoutChangeBefore As LayoutChangeBase
        Public Property ObjectResolvedScript As String

        Public ReadOnly Property Style As Style
            Get
                Return _style
            End Get
        End Property

        Public ReadOnly Property Children As RenderObjectCollection
            Get
                If _children Is Nothing Then _children = New RenderObjectCollection(Me)
                Return _children
            End Get
        End Property

        Public ReadOnly Property Anchors As C1AnchorCollection
            Get
                If _anchors Is Nothing Then _anchors = New C1AnchorCollection
                Return _anchors
            End Get
        End Property

        Public ReadOnly Property Fragments As RenderFragmentCollection
            Get
                Return _fragments
            End Get
        End Property

        ''' <summary>The table cell this object is the content of, if any.</summary>
        Public ReadOnly Property TableCell As TableCell
            Get
                Return _tableCell
            End Get
        End Property

        ''' <summary>Places this object in a container (Nothing: takes it out); its style then falls back on outerStyle.</summary>
        Friend Sub Attach(ByVal container As RenderObject, ByVal cell As TableCell, ByVal outerStyle As Style)
            Me.Container = container
            _tableCell = cell
            _style.Outer = outerStyle
        End Sub

        ''' <summary>The document whose body holds this object, if any.</summary>
        Friend Function FindDocument() As C1PrintDocument
            Dim item As RenderObject = Me
            While item IsNot Nothing
                If TypeOf item Is DocumentBody Then Return DirectCast(item, DocumentBody).Document
                item = item.Container
            End While
            Return Nothing
        End Function

        ''' <summary>A copy with its own style, no children and no place in a container.</summary>
        Public Function Clone() As Object
            Dim result As RenderObject = DirectCast(MemberwiseClone(), RenderObject)
            result.InitClone()
            Return result
        End Function

        Friend Overridable Sub InitClone()
            _style = _style.Copy()
            _children = Nothing
            _anchors = Nothing
            _fragments = New RenderFragmentCollection
            Attach(Nothing, Nothing, Nothing)
        End Sub
    End Class

    Public Class RenderObjectCollection
        Private ReadOnly _owner As RenderObject
        Friend ReadOnly Items As New List(Of RenderObject)

        Friend Sub New(ByVal owner As RenderObject)
            _owner = owner
        End Sub

        Public Function Add(ByVal item As RenderObject) As Integer
            Items.Add(item)
            item.Attach(_owner, Nothing, _owner.Style)
            Return Items.Count - 1
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal item As RenderObject)
            Items.Insert(index, item)
            item.Attach(_owner, Nothing, _owner.Style)
        End Sub

        Public Sub Remove(ByVal item As RenderObject)
            If Items.Remove(item) Then item.Attach(Nothing, Nothing, Nothing)
        End Sub
    End Class

    Public Class RenderArea
        Inherits RenderObject
    End Class

    Public Class DocumentBody
        Inherits RenderArea

        Friend ReadOnly Document As C1PrintDocument

        Friend Sub New(ByVal document As C1PrintDocument)
            Me.Document = document
            Style.Outer = document.Style
        End Sub
    End Class

    Public Class RenderEmpty
        Inherits RenderObject

        Public Property ResolvedScript As String
    End Class

    Public Class RenderImage
        Inherits RenderObject

        Public Property Image As Image
        Public Property ImageName As String
    End Class

    Public Class RenderRichText
        Inherits RenderObject

        Friend ReadOnly Rtf As String

        Public Sub New(ByVal rtf As String)
            Me.Rtf = rtf
        End Sub
    End Class

    Public Class RenderText
        Inherits RenderObject

        Private Shared ReadOnly s_Measure As Graphics = Graphics.FromImage(New Bitmap(1, 1))

        Public Property Text As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Public Sub New(ByVal text As String, ByVal style As Style)
            Me.Text = text
            Me.Style.Parent = style
        End Sub

        ''' <summary>
        ''' The size of the text with its padding, in the document's ResolvedUnit. Auto sizes give
        ''' the text's own size; a width given wraps the text within it.
        ''' </summary>
        Public Function CalcSize(ByVal width As Unit, ByVal height As Unit) As SizeD
            Dim document As C1PrintDocument = FindDocument()
            Dim documentUnit As UnitTypeEnum = If(document Is Nothing, UnitTypeEnum.Inch, document.DefaultUnit)
            Dim resultUnit As UnitTypeEnum = If(document Is Nothing, UnitTypeEnum.Inch, document.ResolvedUnit)
            Dim pad As Offsets = Style.Padding
            Dim padWidth As Double = pad.Left.ToPoints(documentUnit) + pad.Right.ToPoints(documentUnit)
            Dim padHeight As Double = pad.Top.ToPoints(documentUnit) + pad.Bottom.ToPoints(documentUnit)
            Dim format As StringFormat = DirectCast(StringFormat.GenericTypographic.Clone(), StringFormat)
            If Style.MeasureTrailingSpaces Then format.FormatFlags = format.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
            If Not Style.WordWrap Then format.FormatFlags = format.FormatFlags Or StringFormatFlags.NoWrap
            Dim layoutWidth As Single = 0
            If width.IsLength Then layoutWidth = CSng(Math.Max(width.ToPoints(documentUnit) - padWidth, 1))
            Dim measured As SizeF
            Using font As Font = Style.Font
                SyncLock s_Measure
                    s_Measure.PageUnit = GraphicsUnit.Point
                    measured = s_Measure.MeasureString(If(Text = "", " ", Text), font, New SizeF(layoutWidth, 0), format)
                End SyncLock
            End Using
            Dim w As Double = If(width.IsLength, width.ToPoints(documentUnit), If(Text = "", 0, measured.Width) + padWidth)
            Dim h As Double = If(height.IsLength, height.ToPoints(documentUnit), measured.Height + padHeight)
            Dim pointsPerUnit As Double = 72 * Unit.InchesPer(resultUnit)
            Return New SizeD(w / pointsPerUnit, h / pointsPerUnit)
        End Function
    End Class

    Public Class ParagraphObject
        Private ReadOnly _style As New Style

        Public ReadOnly Property Style As Style
            Get
                Return _style
            End Get
        End Property
    End Class

    Public Class ParagraphText
        Inherits ParagraphObject

        Friend ReadOnly Text As String

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Public Sub New(ByVal text As String, ByVal style As Style)
            Me.Text = text
            Me.Style.Parent = style
        End Sub
    End Class

    Public Class ParagraphObjectCollection
        Friend ReadOnly Items As New List(Of ParagraphObject)

        Friend Sub New()
        End Sub

        Public Function Add(ByVal item As ParagraphObject) As Integer
            Items.Add(item)
            Return Items.Count - 1
        End Function
    End Class

    Public Class RenderParagraph
        Inherits RenderObject

        Private ReadOnly _content As New ParagraphObjectCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal style As Style)
            Me.Style.Parent = style
        End Sub

        Public ReadOnly Property Content As ParagraphObjectCollection
            Get
                Return _content
            End Get
        End Property

        ''' <summary>The texts of the paragraph's pieces, joined.</summary>
        Public ReadOnly Property Text As String
            Get
                Dim result As New System.Text.StringBuilder
                For Each item As ParagraphObject In _content.Items
                    If TypeOf item Is ParagraphText Then result.Append(DirectCast(item, ParagraphText).Text)
                Next
                Return result.ToString()
            End Get
        End Property
    End Class

    ''' <summary>The drawing parameters of a page; pages are not drawn here.</summary>
    Public Class PageDrawParams
        Friend Sub New()
        End Sub
    End Class

    Public MustInherit Class RenderShapeBase
        Inherits RenderObject

        Public Class ShapeParams
            Friend Sub New()
            End Sub

            ''' <summary>The fragment being drawn.</summary>
            Public ReadOnly Property Context As Object
        End Class

        ''' <summary>Draws the shape into the given pixel bounds; the base draws nothing.</summary>
        Protected Overridable Sub DrawShape(ByVal g As Graphics, ByVal drawBoundsPx As Rectangle, ByVal shapeParams As ShapeParams, ByVal pdp As PageDrawParams)
        End Sub
    End Class

    Public Class RenderRectangle
        Inherits RenderShapeBase
    End Class

    Public Class PolygonProps
        Public Property Closed As Boolean
        Public Property Points As UnitPoint()
    End Class

    Public Class RenderPolygon
        Inherits RenderShapeBase

        Private _line As New PolygonProps

        Public ReadOnly Property Line As PolygonProps
            Get
                Return _line
            End Get
        End Property

        Friend Overrides Sub InitClone()
            MyBase.InitClone()
            _line = New PolygonProps With {.Closed = _line.Closed, .Points = If(_line.Points Is Nothing, Nothing, DirectCast(_line.Points.Clone(), UnitPoint()))}
        End Sub
    End Class

    ''' <summary>A part of a laid out object on a page; nothing is laid out here, so none is made.</summary>
    Public Class RenderFragment
        Friend Sub New()
        End Sub

        Public ReadOnly Property Parent As RenderFragment
        Public ReadOnly Property Children As New RenderFragmentCollection
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property RenderObject As RenderObject
    End Class

    Public Class RenderTableFragment
        Inherits RenderFragment

        Friend Sub New()
        End Sub

        Public ReadOnly Property RenderTable As RenderTable
        Public ReadOnly Property StartRowIndex As Integer
        Public ReadOnly Property EndRowIndex As Integer
        Public ReadOnly Property HeaderRows As Integer
        Public ReadOnly Property RowCount As Integer
        Public ReadOnly Property TopHeaderRowCount As Integer
        Public ReadOnly Property BottomFooterRowCount As Integer
    End Class

    Public Class RenderFragmentCollection
        Private ReadOnly _items As New List(Of RenderFragment)

        Friend Sub New()
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As RenderFragment
            Get
                Return _items(index)
            End Get
        End Property
    End Class

End Namespace
