Imports System.Drawing.Printing
Imports Microsoft.SqlServer.Management.Smo

Friend NotInheritable Class PrintPreviewHelper
    Inherits ReportBuilder

    Private holder As RolePrintPreview.RenderHolder

    Friend Sub New(ByVal document As S1PrintPreviewControl.S1PrintDocument, ByVal owner As Form, ByVal index As PrintIndexBuilder, ByVal toc As TocBuilder)

        holder.RenderArea = New S1PrintPreviewControl.S1RenderArea(document)

        ' RenderArea must exist before Initialize, which receives it, and joins the document body
        ' only afterwards.
        Initialize(document, holder.RenderArea, owner, index, toc)

        document.Body.Children.Add(holder.RenderArea)

    End Sub
    Friend Sub GetRenderRegistry()

        Dim skip As Boolean
        Dim procName As String = LanguageRegistry.DecodeString(757235932, 5)
        Try
            Dim objectType As String
            Dim caption As String
            Dim fontItem As S1PrintPreviewControl.clsFontItem
            Dim grid As S1PrintPreviewControl.S1RenderGrid

            PrintGlobals.Logger.WriteEntry(EncodedStrings.LookupString(1149209899, 4), ObjectPrintPreview.DecodeString(273804311, 1), LanguageRegistry.DecodeString(757235933, 4))
            objectType = LanguageRegistry.DecodeString(757235928, 1)
            caption = LanguageRegistry.DecodeString(757235933, 4)
            skip = PrintGlobals.IsConnected
            If skip Then
                Return
            End If

            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS

            ' The flag is read again after CurrentPrinting changes, so returning here leaves
            ' CurrentPrinting at object details with nothing rendered.
            skip = PrintGlobals.IsConnected
            If skip Then
                Return
            End If

            grid = PrintGlobals.CreateRenderGrid(holder.RenderArea)
            RenderTextBlock(GetSummaryText())

            PrintGlobals.InitializeSettings()
            grid = Nothing
            fontItem = Nothing
            AppendLine(LanguageRegistry.DecodeString(757235929, 0))

        Catch ee As Exception
            ' Exceptions are logged under procName and not rethrown, so callers never see a failed
            ' render.
            PrintGlobals.LogError(ee, procName)
        End Try

    End Sub
    ''' <summary>
    ''' Clipboard text, when present, always replaces the built-in string; Windows Forms clipboard
    ''' calls need an STA thread.
    ''' </summary>
    Private Function GetSummaryText() As String

        Dim text As String
        If Clipboard.ContainsText() Then
            text = Clipboard.GetText()
        Else
            text = LanguageRegistry.DecodeString(757235934, 7)
        End If

        Return text
    End Function
End Class
