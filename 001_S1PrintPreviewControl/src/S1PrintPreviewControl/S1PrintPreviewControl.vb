Imports System.Drawing.Printing
Imports C1.Win.C1Preview

Namespace S1PrintPreviewControl
''' <summary>
''' The library's preview control: shows an S1MultiDocument, prints it and saves (exports) it.
''' </summary>
Public Class S1PrintPreviewControl
    Inherits C1PrintPreviewControl

    Public AllowPrint As Boolean = True
    Public AllowSave As Boolean = True
    Public ColorMode As Boolean = True
    Public Landscape As Boolean
    Public PaperKInd As PaperKind = PaperKind.Letter
    Public ExportFileName As String
    ''' <summary>The printer that Print uses; a print to file is set here too.</summary>
    Public ReadOnly PrinterSettings As New PrinterSettings

    Public Property PrinterName As String
        Get
            Return PrinterSettings.PrinterName
        End Get
        Set(ByVal value As String)
            If value <> "" Then PrinterSettings.PrinterName = value
        End Set
    End Property

    ''' <summary>The document that Print and Save send out.</summary>
    Public Property PrintDocument As S1MultiDocument

    Public Property S1MultiDocument As S1MultiDocument
        Get
            Return PrintDocument
        End Get
        Set(ByVal value As S1MultiDocument)
            PrintDocument = value
        End Set
    End Property

    Public Property NavigationPanel As Boolean
        Get
            Return NavigationPanelVisible
        End Get
        Set(ByVal value As Boolean)
            NavigationPanelVisible = value
        End Set
    End Property

    Public Property ShowNavigationPanel As Boolean
        Get
            Return NavigationPanelVisible
        End Get
        Set(ByVal value As Boolean)
            NavigationPanelVisible = value
        End Set
    End Property

    Public Property ShowToolBars As Boolean
        Get
            Return ToolBars.Visible
        End Get
        Set(ByVal value As Boolean)
            ToolBars.Visible = value
        End Set
    End Property

    Public Property ZoomMode As ZoomModeEnum
        Get
            Return PreviewPane.ZoomMode
        End Get
        Set(ByVal value As ZoomModeEnum)
            PreviewPane.ZoomMode = value
        End Set
    End Property

    Public Property ZoomFactor As Double
        Get
            Return PreviewPane.ZoomFactor
        End Get
        Set(ByVal value As Double)
            PreviewPane.ZoomFactor = value
        End Set
    End Property

    Public Sub ShowDocument(ByVal document As S1MultiDocument)
        PrintDocument = document
        Me.Document = document
    End Sub

    ''' <summary>
    ''' Prints the document on PrinterSettings, after the print dialog when showDialog is set.
    ''' </summary>
    Public Sub Print(ByVal showDialog As Boolean)
        If Not AllowPrint Then Return
        If showDialog Then
            Using dialog As New PrintDialog
                dialog.PrinterSettings = PrinterSettings
                dialog.AllowPrintToFile = True
                If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
            End Using
        End If
        PrintDocument.Print(PrinterSettings)
    End Sub

    Public Sub Save(ByVal fileName As String)
        If AllowSave Then PrintDocument.Export(fileName)
    End Sub
End Class
End Namespace
