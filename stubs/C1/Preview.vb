' Stand-in for ComponentOne's document/preview component: the preview control, which shows a document's text lines.
Imports C1.C1Preview

Namespace C1.Win.C1Preview

    <Flags>
    Public Enum C1PreviewActionFlags
        None = 0
    End Enum

    ''' <summary>Zoom modes; 3 is the number the code writes for a whole page.</summary>
    Public Enum ZoomModeEnum
        WholePage = 3
    End Enum

    Public Class PreviewPages
        Friend Sub New()
        End Sub
    End Class

    ''' <summary>Paints the document's text lines, one under the other, scaled by ZoomFactor.</summary>
    Public Class C1PreviewPane
        Inherits ScrollableControl

        Private Const TextMargin As Integer = 8
        Private _document As Object
        Private _zoomFactor As Double = 1.0

        Public Property ZoomMode As ZoomModeEnum
        Public Property ShowPrintableArea As Boolean
        Public Property IntegrateExternalTools As Boolean
        Public ReadOnly Property Pages As New PreviewPages

        Public Sub New()
            BackColor = Color.White
            AutoScroll = True
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Friend Property Document As Object
            Get
                Return _document
            End Get
            Set(ByVal value As Object)
                _document = value
                AutoScrollPosition = Point.Empty
                Invalidate()
            End Set
        End Property

        Public Property ZoomFactor As Double
            Get
                Return _zoomFactor
            End Get
            Set(ByVal value As Double)
                _zoomFactor = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim lines As List(Of String) = DocumentText.Lines(_document)
            Using font As New Font(Me.Font.FontFamily, CSng(Me.Font.SizeInPoints * Math.Max(_zoomFactor, 0.1)))
                Dim lineHeight As Single = font.GetHeight(e.Graphics)
                Dim contentHeight As Integer = CInt(lineHeight * lines.Count) + 2 * TextMargin
                If AutoScrollMinSize.Height <> contentHeight Then AutoScrollMinSize = New Size(0, contentHeight)
                Dim first As Integer = Math.Max(0, CInt(Math.Floor((-AutoScrollPosition.Y - TextMargin) / lineHeight)))
                Dim y As Single = AutoScrollPosition.Y + TextMargin + first * lineHeight
                ' Table cells are separated by tabs; a tab stop every 12 em lines them up.
                Using brush As New SolidBrush(ForeColor), format As New StringFormat
                    format.SetTabStops(0, New Single() {font.Size * 12})
                    For i As Integer = first To lines.Count - 1
                        If y > ClientSize.Height Then Exit For
                        e.Graphics.DrawString(lines(i), font, brush, TextMargin, y, format)
                        y += lineHeight
                    Next
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>A preview: the pane showing Document, a navigation panel and the toolbar settings.</summary>
    Public Class C1PrintPreviewControl
        Inherits Panel

        Private ReadOnly _pane As New C1PreviewPane With {.Dock = DockStyle.Fill}
        Private ReadOnly _navigationPanel As New Panel With {.Dock = DockStyle.Left, .Width = 160, .Visible = False}
        Private _navigationPanelVisible As Boolean

        Public Property AvailablePreviewActions As C1PreviewActionFlags
        Public ReadOnly Property ToolBars As New PreviewToolBars

        Public Sub New()
            Controls.Add(_pane)
            Controls.Add(_navigationPanel)
        End Sub

        ''' <summary>The shown document, a C1PrintDocument or a C1MultiDocument.</summary>
        Public Property Document As Object
            Get
                Return _pane.Document
            End Get
            Set(ByVal value As Object)
                _pane.Document = value
            End Set
        End Property

        Public ReadOnly Property PreviewPane As C1PreviewPane
            Get
                Return _pane
            End Get
        End Property

        Public ReadOnly Property PreviewNavigationPanel As Control
            Get
                Return _navigationPanel
            End Get
        End Property

        Public Property NavigationPanelVisible As Boolean
            Get
                Return _navigationPanelVisible
            End Get
            Set(ByVal value As Boolean)
                _navigationPanelVisible = value
                _navigationPanel.Visible = value
            End Set
        End Property

        Public Class PreviewToolBar
            Public Property Visible As Boolean = True

            Friend Sub New()
            End Sub
        End Class

        Public Class ZoomToolBar
            Inherits PreviewToolBar

            Public ReadOnly Property ZoomIn As New ToolStripButton
            Public ReadOnly Property ZoomInTool As ToolStripItem = New ToolStripButton

            Friend Sub New()
            End Sub
        End Class

        Public Class PreviewToolBars
            Public Property Visible As Boolean = True
            Public ReadOnly Property File As New PreviewToolBar
            Public ReadOnly Property Navigation As New PreviewToolBar
            Public ReadOnly Property Page As New PreviewToolBar
            Public ReadOnly Property Text As New PreviewToolBar
            Public ReadOnly Property Zoom As New ZoomToolBar

            Friend Sub New()
            End Sub
        End Class
    End Class

End Namespace
