Imports System.Drawing.Printing

Namespace S1PrintPreviewControl
Public Class S1MultiDocument
    Inherits C1.C1Preview.C1MultiDocument

#Region " Members "

    Private _mergeData As S1RenderSourceCode.CellState
    Private _printerSettings As New PrinterSettings()

#End Region

#Region " S1MultiDocument "
    ''' <summary>
    ''' Initializes a new instance of <see cref="S1MultiDocument" /> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.DoEvents = True
        Me.Landscape = False
        Me._mergeData.ShowProgress = False
    End Sub

#End Region

#Region " properties "


    ''' <summary>
    ''' Gets or sets the renderobject of linenumber.
    ''' </summary>
	Public Property roLineNumber() As C1.C1Preview.RenderObject
		Get
			Return Me._mergeData.roLineNumber
		End Get
		Set(ByVal value As C1.C1Preview.RenderObject)
			Me._mergeData.roLineNumber = value
		End Set
	End Property

    ''' <summary>
    ''' Gets value which indicates if the S1MultiDocument is ready.
    ''' </summary>
	Public ReadOnly Property Ready() As Boolean
		Get
			' True only while BusyState is Ready, so it is false during any generation.
			Return Me.BusyState = C1.C1Preview.BusyStateEnum.Ready
		End Get
    End Property

    ''' <summary>
    ''' Gets or sets the value indicating if  to layout the n R1 pages or not.
    ''' </summary>
	Public Property Landscape() As Boolean
		Get
			Return Me._mergeData.Landscape
		End Get
		Set(ByVal value As Boolean)
			Me._mergeData.Landscape = value
		End Set
	End Property

    ''' <summary>
    ''' Gets or sets the value indicatin if the page in S1MultiDocument will continue to reserve or not.
    ''' </summary>
	Public Property Reserved() As Boolean
		Get
			Return Me._mergeData.Reserved
		End Get
		Set(ByVal value As Boolean)
			Me._mergeData.Reserved = value
		End Set
	End Property

    ''' <summary>
    ''' Gets list of installed printers.
    ''' </summary>
    <System.ComponentModel.Description("Get the list of installed printers.")> _
	Public Function InstalledPrinters() As Collection
		Dim col As New Collection()
		For i As Integer = 0 To PrinterSettings.InstalledPrinters.Count - 1
			Dim s As String = PrinterSettings.InstalledPrinters(i)
			' Each printer name is also its key. A repeated name would make Add throw, and lookups
			' by name work on the returned collection.
			col.Add(s, s, Nothing, Nothing)
		Next i
		Return col
	End Function

    ''' <summary>
    ''' Gets list of papersizes supported by the installed current printer.
    ''' </summary>
    ''' <param name="PrinterName">The name of the installed printer.</param>
    ''' <returns>Returns a collection of <see cref="PaperSize" /> supported by the named printer.</returns>
    <System.ComponentModel.Description("Get the list of papersizes supported by the installed current printer.")> _
    Public Function PaperSizes(ByVal PrinterName As String) As Collection
        Dim col As New Collection()

        Dim doc As New System.Drawing.Printing.PrintDocument()
        Dim prs As New PrinterSettings()
        prs.PrinterName = PrinterName
        ' An unknown printer name leaves the collection empty instead of throwing.
        If prs.IsValid Then
            For Each ps As PaperSize In prs.PaperSizes
                ' Enum.IsDefined drops sizes whose Kind is not a named PaperKind value, so custom
                ' or driver-specific sizes are left out.
                If [Enum].IsDefined(ps.Kind.GetType(), ps.Kind) Then
                    ' The key is the numeric Kind as text, for example "9". Only the first size of
                    ' each Kind is kept, because Add throws on a duplicate key.
                    If Not col.Contains(CStr(ps.Kind)) Then
                        col.Add(ps, CStr(ps.Kind), Nothing, Nothing)
                    End If
                End If
            Next ps
        End If
        doc.Dispose()
        prs = Nothing

        Return col
    End Function

    ''' <summary>
    ''' Gets or sets the name of the current printer.
    ''' </summary>
    <System.ComponentModel.Description("Get/set the name of the current printer.")> _
	Public Property Printer() As String
		Get
			' The stored settings start on the system default printer, so this returns the
			' default printer's name until another printer is set.
			Return Me._printerSettings.PrinterName
		End Get
		Set(ByVal value As String)
			Me._printerSettings.PrinterName = value
		End Set
	End Property

    ''' <summary>
    ''' Gets the list of installed printers.
    ''' </summary>
    <System.ComponentModel.Description("Returns a list of installed printers.")> _
    Public ReadOnly Property Printers() As Collection
        Get
            Dim col As New Collection()
            For i As Integer = 0 To PrinterSettings.InstalledPrinters.Count - 1
                Dim s As String = PrinterSettings.InstalledPrinters(i)
                col.Add(s, s, Nothing, Nothing)
            Next i
            Return col
        End Get
    End Property


    ''' <summary>
    ''' Gets or sets the version of the current S1PrintPreviewControl.
    ''' </summary>	
	Public Property ProductVersion() As String
		Get
			Return Me._mergeData.ProductVersion
		End Get
		Set(ByVal value As String)
			Me._mergeData.ProductVersion = value
		End Set
	End Property

    ''' <summary>
    ''' Gets or sets the showprogress when the s1Printpreview displays pages that are not rendered yet.
    ''' </summary>
	Public Property ShowProgress() As Boolean
		Get
			Return Me._mergeData.ShowProgress
		End Get
		Set(ByVal value As Boolean)
			Me._mergeData.ShowProgress = value
		End Set
	End Property


#End Region

#Region " add and merge "

    Private Sub AddEmpty(ByVal doc As S1PrintDocument)
        Dim renderpage As New C1.C1Preview.RenderEmpty()
        renderpage.ResolvedScript = ""
        doc.Body.Children.Add(renderpage)
        doc.Body.Children.Add(New C1.C1Preview.RenderEmpty())
    End Sub

    Public Sub MakeEvenPages(ByVal doc As S1PrintDocument)
        ' Always appends two empty render objects, whatever the document's current page count is.
        Me.AddEmpty(doc)
    End Sub

    Public Sub AddDocument(ByVal doc As S1PrintDocument, ByVal EnsureEvenPages As Boolean)
        If EnsureEvenPages Then
            Me.AddEmpty(doc)
        End If
        Me.Items.Add(doc)
        doc = Nothing
        ' Forces a full collection and waits for finalizers, so every call blocks until both are
        ' done.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Public Sub AddDocument(ByVal doc As S1PrintDocument, ByVal Index As Integer, ByVal EnsureEvenPages As Boolean)
        ' Only this overload copies the inserted document's Landscape setting onto the container.
        ' The other AddDocument overload leaves Landscape unchanged.
        Me._mergeData.Landscape = doc.Landscape
        If EnsureEvenPages Then
            Me.AddEmpty(doc)
        End If
        Me.Items.Insert(Index, doc)
        doc = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub


#End Region

End Class
End Namespace
