' Stand-in for ComponentOne's document/preview component: export, and the text lines that preview, export and print show.
Imports System.Drawing.Printing
Imports C1.C1Preview

Namespace C1.C1Preview.Export

    Public Class PdfExportProvider
        Friend Sub New()
        End Sub
    End Class

    Public NotInheritable Class ExportProviders
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property PdfExportProvider As New PdfExportProvider
    End Class

    Public Class Exporter
        Public Event LongOperation As LongOperationEventHandler

        Public Property Document As Object

        Friend Sub New()
        End Sub
    End Class

End Namespace

Namespace C1.C1Preview

    ''' <summary>A document's content as plain lines of text, in order.</summary>
    Friend Module DocumentText

        ''' <summary>The lines of a C1PrintDocument, or of each document of a C1MultiDocument in turn.</summary>
        Friend Function Lines(ByVal document As Object) As List(Of String)
            Dim result As New List(Of String)
            If TypeOf document Is C1PrintDocument Then
                AddLines(DirectCast(document, C1PrintDocument).Body, result)
            ElseIf TypeOf document Is C1MultiDocument Then
                For Each item As C1MultiDocumentItem In DirectCast(document, C1MultiDocument).Items.Items
                    AddLines(item.Document.Body, result)
                Next
            End If
            Return result
        End Function

        Private Sub AddText(ByVal text As String, ByVal result As List(Of String))
            If text IsNot Nothing Then result.AddRange(text.Replace(vbCrLf, vbLf).Split(CChar(vbLf), CChar(vbCr)))
        End Sub

        Private Sub AddLines(ByVal item As RenderObject, ByVal result As List(Of String))
            If TypeOf item Is RenderText Then
                AddText(DirectCast(item, RenderText).Text, result)
            ElseIf TypeOf item Is RenderParagraph Then
                result.Add(DirectCast(item, RenderParagraph).Text)
            ElseIf TypeOf item Is RenderRichText Then
                Using box As New RichTextBox
                    box.Rtf = DirectCast(item, RenderRichText).Rtf
                    AddText(box.Text, result)
                End Using
            ElseIf TypeOf item Is RenderTable Then
                Dim table As RenderTable = DirectCast(item, RenderTable)
                For Each row As TableRow In table.Rows.Items
                    Dim texts As New List(Of String)
                    For Each col As TableCol In table.Cols.Items
                        Dim cell As TableCell = Nothing
                        If Not row.Cells.TryGetValue(col, cell) Then
                            texts.Add("")
                        ElseIf cell.RenderObject IsNot Nothing Then
                            Dim inner As New List(Of String)
                            AddLines(cell.RenderObject, inner)
                            texts.Add(String.Join(" ", inner))
                        Else
                            texts.Add(cell.Text)
                        End If
                    Next
                    result.Add(String.Join(vbTab, texts).TrimEnd(CChar(vbTab)))
                Next
            ElseIf TypeOf item Is RenderIndex Then
                For Each entry As IndexEntry In DirectCast(item, RenderIndex).Entries.Items
                    result.Add(entry.Text)
                Next
            End If
            For Each child As RenderObject In item.Children.Items
                AddLines(child, result)
            Next
        End Sub

        ''' <summary>
        ''' Prints the lines: to settings.PrintFileName when PrintToFile is set (asked for, as the
        ''' system asks, when it is empty), else on the printer, failing as .NET does when that
        ''' printer is not there.
        ''' </summary>
        Friend Sub Print(ByVal lines As List(Of String), ByVal settings As PrinterSettings)
            If settings.PrintToFile Then
                Dim fileName As String = settings.PrintFileName
                If String.IsNullOrEmpty(fileName) Then
                    Using dialog As New SaveFileDialog
                        If dialog.ShowDialog() <> DialogResult.OK Then Return
                        fileName = dialog.FileName
                    End Using
                End If
                IO.File.WriteAllLines(fileName, lines)
                Return
            End If
            If Not settings.IsValid Then Throw New InvalidPrinterException(settings)
            Dim index As Integer = 0
            Using document As New PrintDocument, font As New Font(FontFamily.GenericSansSerif, 10)
                document.PrinterSettings = settings
                AddHandler document.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        Dim y As Single = e.MarginBounds.Top
                        Dim lineHeight As Single = font.GetHeight(e.Graphics)
                        Do
                            e.Graphics.DrawString(lines(index), font, Brushes.Black, e.MarginBounds.Left, y)
                            index += 1
                            y += lineHeight
                        Loop While index < lines.Count AndAlso y + lineHeight <= e.MarginBounds.Bottom
                        e.HasMorePages = index < lines.Count
                    End Sub
                If lines.Count > 0 Then document.Print()
            End Using
        End Sub
    End Module

End Namespace
