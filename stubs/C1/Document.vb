' Stand-in for ComponentOne's document/preview component: documents, page layouts, dictionary, anchors, index and contents.
Imports System.Drawing.Printing

Namespace C1.C1Preview

    Public Delegate Sub LongOperationEventHandler(ByVal sender As Object, ByVal e As LongOperationEventArgs)

    Public Class LongOperationEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal complete As Double)
            Me.Complete = complete
        End Sub

        ''' <summary>The part done, 0 to 1.</summary>
        Public ReadOnly Property Complete As Double
    End Class

    ''' <summary>A document: a body of render objects, styles and page layouts.</summary>
    Public Class C1PrintDocument
        Inherits System.ComponentModel.Component

        Public Shared Property MeasurementDevice As MeasurementDeviceEnum
        Public Shared Property UsePrinterForDefaultPageSettings As Boolean

        Public Property DoEvents As Boolean
        Public Property DefaultUnit As UnitTypeEnum = UnitTypeEnum.Inch
        Public Property ResolvedUnit As UnitTypeEnum = UnitTypeEnum.Inch
        Public Property TagOpenParen As String
        Public Property TagCloseParen As String
        Public ReadOnly Property Style As New Style
        Public ReadOnly Property Body As DocumentBody
        Public ReadOnly Property Dictionary As New Dictionary
        Public ReadOnly Property DocumentInfo As New DocumentInfo
        Public ReadOnly Property PageLayouts As New DocumentPageLayouts

        Public Sub New()
            Body = New DocumentBody(Me)
        End Sub

        Public ReadOnly Property PageLayout As PageLayout
            Get
                Return PageLayouts.Default
            End Get
        End Property

        ''' <summary>Generating lays out nothing here, so the document is always ready.</summary>
        Public ReadOnly Property BusyState As BusyStateEnum
            Get
                Return BusyStateEnum.Ready
            End Get
        End Property

    End Class

    ''' <summary>A sequence of documents shown and printed as one.</summary>
    Public Class C1MultiDocument
        Inherits System.ComponentModel.Component

        Public Event LongOperation As LongOperationEventHandler

        Public Property DoEvents As Boolean
        Public Property Storage As StorageType
        Public ReadOnly Property Items As New C1MultiDocumentItemCollection

        Public ReadOnly Property BusyState As BusyStateEnum
            Get
                Return BusyStateEnum.Ready
            End Get
        End Property

        ''' <summary>Lays out nothing; reports the operation as complete.</summary>
        Public Sub Generate()
            RaiseEvent LongOperation(Me, New LongOperationEventArgs(1.0))
        End Sub

        ''' <summary>Writes the documents' text lines to the file, in UTF-8.</summary>
        Public Sub Export(ByVal fileName As String)
            IO.File.WriteAllLines(fileName, DocumentText.Lines(Me))
        End Sub

        Public Sub Print(ByVal settings As PrinterSettings)
            DocumentText.Print(DocumentText.Lines(Me), settings)
        End Sub
    End Class

    Public Class C1MultiDocumentItem
        Friend ReadOnly Document As C1PrintDocument

        Friend Sub New(ByVal document As C1PrintDocument)
            Me.Document = document
        End Sub
    End Class

    Public Class C1MultiDocumentItemCollection
        Friend ReadOnly Items As New List(Of C1MultiDocumentItem)

        Friend Sub New()
        End Sub

        Public Function Add(ByVal document As C1PrintDocument) As C1MultiDocumentItem
            Return Insert(Items.Count, document)
        End Function

        Public Function Insert(ByVal index As Integer, ByVal document As C1PrintDocument) As C1MultiDocumentItem
            Dim item As New C1MultiDocumentItem(document)
            Items.Insert(index, item)
            Return item
        End Function
    End Class

    Public Class DocumentInfo
        Public Property Author As String
        Public Property Creator As String
        Public Property Title As String
        Public Property Subject As String

        Friend Sub New()
        End Sub
    End Class

    Public Class DocumentPageLayouts
        Public Property PrintHeaderOnFirstPage As Boolean
        Public ReadOnly Property [Default] As New PageLayout

        Friend Sub New()
        End Sub
    End Class

    Public Class PageLayout
        Public Property PageSettings As New C1PageSettings
        Public Property PageHeader As RenderObject
        Public Property PageFooter As RenderObject
        Public Property Overlay As RenderObject
        Public Property Watermark As RenderObject
        Public ReadOnly Property Columns As New PageColumnDefs
    End Class

    Public Class PageColumnDef
        Friend Sub New()
        End Sub
    End Class

    Public Class PageColumnDefs
        Private ReadOnly _items As New List(Of PageColumnDef)

        Friend Sub New()
        End Sub

        Public Function Add() As PageColumnDef
            Dim column As New PageColumnDef
            _items.Add(column)
            Return column
        End Function
    End Class

    ''' <summary>Paper and margins; the paper kind gives the size, Landscape swaps its sides.</summary>
    Public Class C1PageSettings
        Private _paperKind As PaperKind = PaperKind.Letter
        Private _width As Unit = New Unit(8.5, UnitTypeEnum.Inch)
        Private _height As Unit = New Unit(11, UnitTypeEnum.Inch)

        Public Property Color As Boolean = True
        Public Property Landscape As Boolean
        Public Property LeftMargin As Unit = New Unit(1, UnitTypeEnum.Inch)
        Public Property RightMargin As Unit = New Unit(1, UnitTypeEnum.Inch)
        Public Property TopMargin As Unit = New Unit(1, UnitTypeEnum.Inch)
        Public Property BottomMargin As Unit = New Unit(1, UnitTypeEnum.Inch)

        Friend Sub New()
        End Sub

        Public Property PaperKind As PaperKind
            Get
                Return _paperKind
            End Get
            Set(ByVal value As PaperKind)
                _paperKind = value
                Select Case value
                    Case PaperKind.Letter : SetSize(8.5, 11, UnitTypeEnum.Inch)
                    Case PaperKind.Legal : SetSize(8.5, 14, UnitTypeEnum.Inch)
                    Case PaperKind.Executive : SetSize(7.25, 10.5, UnitTypeEnum.Inch)
                    Case PaperKind.Tabloid : SetSize(11, 17, UnitTypeEnum.Inch)
                    Case PaperKind.A3 : SetSize(297, 420, UnitTypeEnum.Mm)
                    Case PaperKind.A4 : SetSize(210, 297, UnitTypeEnum.Mm)
                    Case PaperKind.A5 : SetSize(148, 210, UnitTypeEnum.Mm)
                End Select
            End Set
        End Property

        Private Sub SetSize(ByVal width As Double, ByVal height As Double, ByVal units As UnitTypeEnum)
            _width = New Unit(width, units)
            _height = New Unit(height, units)
        End Sub

        Public Property Width As Unit
            Get
                Return If(Landscape, _height, _width)
            End Get
            Set(ByVal value As Unit)
                If Landscape Then _height = value Else _width = value
            End Set
        End Property

        Public Property Height As Unit
            Get
                Return If(Landscape, _width, _height)
            End Get
            Set(ByVal value As Unit)
                If Landscape Then _width = value Else _height = value
            End Set
        End Property
    End Class

    Public Class LayoutChangeBase
        Public Property PageLayout As PageLayout

        Friend Sub New()
        End Sub
    End Class

    Public Class LayoutChangeNewPage
        Inherits LayoutChangeBase

        Public Property Nested As Boolean

        Public Sub New(ByVal pageLayout As PageLayout)
            Me.PageLayout = pageLayout
        End Sub
    End Class

    Public Class DictionaryItem
        Friend ReadOnly Name As String

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class DictionaryImage
        Inherits DictionaryItem

        Friend ReadOnly Image As Image

        Public Sub New(ByVal name As String, ByVal image As Image)
            MyBase.New(name)
            Me.Image = image
        End Sub
    End Class

    Public Class NamedCollection
        Friend ReadOnly Items As New List(Of DictionaryItem)

        Friend Sub New()
        End Sub

        Public Function IndexOfName(ByVal name As String) As Integer
            Return Items.FindIndex(Function(item) item.Name = name)
        End Function
    End Class

    ''' <summary>The named images of a document.</summary>
    Public Class Dictionary
        Inherits NamedCollection

        Friend Sub New()
        End Sub

        Public Function Add(ByVal item As DictionaryItem) As Integer
            Items.Add(item)
            Return Items.Count - 1
        End Function

        Public Function IndexOf(ByVal name As String) As Integer
            Return IndexOfName(name)
        End Function
    End Class

    Public Class C1Anchor
        Public ReadOnly Property Name As String

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class C1AnchorCollection
        Private ReadOnly _items As New List(Of C1Anchor)

        Friend Sub New()
        End Sub

        Public Function Add(ByVal anchor As C1Anchor) As Integer
            _items.Add(anchor)
            Return _items.Count - 1
        End Function
    End Class

    ''' <summary>A link target: the anchor of the given name.</summary>
    Public Class C1LinkTargetAnchor
        Friend ReadOnly AnchorName As String

        Public Sub New(ByVal anchorName As String)
            Me.AnchorName = anchorName
        End Sub
    End Class

    Public Class C1Hyperlink
        Friend ReadOnly Target As C1LinkTargetAnchor

        Public Sub New(ByVal target As C1LinkTargetAnchor)
            Me.Target = target
        End Sub
    End Class

    ''' <summary>The table of contents; each item is a line of text indented by its level.</summary>
    Public Class RenderToc
        Inherits RenderArea

        Public Property LevelSpacing As Unit

        Public Sub AddItem(ByVal text As String, ByVal link As C1Hyperlink, ByVal level As Integer)
            Children.Add(New RenderText(New String(" "c, 4 * Math.Max(level - 1, 0)) & text))
        End Sub
    End Class

    Public Class IndexEntryOccurrence
        Friend ReadOnly Target As C1LinkTargetAnchor

        Public Sub New(ByVal target As C1LinkTargetAnchor)
            Me.Target = target
        End Sub
    End Class

    Public Class IndexEntryOccurrenceCollection
        Friend ReadOnly Items As New List(Of IndexEntryOccurrence)

        Friend Sub New()
        End Sub

        Public Function Add(ByVal occurrence As IndexEntryOccurrence) As Integer
            Items.Add(occurrence)
            Return Items.Count - 1
        End Function
    End Class

    Public Class IndexEntry
        Friend ReadOnly Text As String

        Public ReadOnly Property Occurrences As New IndexEntryOccurrenceCollection

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Public ReadOnly Property HasOccurrences As Boolean
            Get
                Return Occurrences.Items.Count > 0
            End Get
        End Property
    End Class

    Public Class IndexEntryCollection
        Friend ReadOnly Items As New List(Of IndexEntry)

        Friend Sub New()
        End Sub

        Public Function Add(ByVal entry As IndexEntry) As Integer
            Items.Add(entry)
            Return Items.Count - 1
        End Function
    End Class

    ''' <summary>The styles of the index entries, one per level, made on first use.</summary>
    Public Class IndexEntryStyles
        Private ReadOnly _items As New List(Of Style)

        Friend Sub New()
        End Sub

        Default Public ReadOnly Property Item(ByVal level As Integer) As Style
            Get
                While _items.Count <= level
                    _items.Add(New Style)
                End While
                Return _items(level)
            End Get
        End Property
    End Class

    ''' <summary>An alphabetical index; its entries are lines of text.</summary>
    Public Class RenderIndex
        Inherits RenderArea

        Public Property RunIn As Boolean
        Public Property PageNumbersAtRight As Boolean
        Public Property FillChar As Char
        Public ReadOnly Property Entries As New IndexEntryCollection
        Public ReadOnly Property EntryStyles As New IndexEntryStyles
        Public ReadOnly Property HeadingStyle As New Style
    End Class

End Namespace
