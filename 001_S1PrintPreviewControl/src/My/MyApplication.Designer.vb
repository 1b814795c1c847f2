Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports C1.C1Preview
Imports C1.C1Preview.Export
Imports C1.Win.C1Preview
Imports Microsoft.VisualBasic.CompilerServices

Namespace My

    Partial Friend Class MyApplication

        Shared Sub New()
            S1PrintPreviewControl.S1RenderGrid.InitializeStatics()
        End Sub

        Friend Shared Function GetTempDirectory(ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do While (key2 Xor key1) <> 48
            Loop
            Return Path.GetTempPath()
        End Function

        Friend Shared Sub RecordProjectError(ByVal ex As Exception, ByVal key1 As Integer, ByVal key2 As Integer)
            Do While (key2 Xor key1) <> 26
            Loop
            ProjectData.SetProjectError(ex)
        End Sub

        Friend Shared Function GetObjectType(ByVal value As Object, ByVal key1 As Integer, ByVal key2 As Integer) As Type
            Do While (key2 Xor key1) <> 55
            Loop
            Return value.GetType()
        End Function

        Friend Shared Sub ApplyPreviewPaneFlags(ByVal pane As C1PreviewPane, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
            Do
                Select Case key2 Xor key1
                    Case 103
                        pane.ShowPrintableArea = value
                        Return
                    Case 102
                        pane.IntegrateExternalTools = value
                        Return
                End Select
            Loop
        End Sub

        Friend Shared Sub ToggleLongOperationHandler(ByVal document As C1MultiDocument, ByVal handler As LongOperationEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
            Do
                Select Case key2 Xor key1
                    Case 16
                        AddHandler document.LongOperation, handler
                        Return
                    Case 15
                        RemoveHandler document.LongOperation, handler
                        Return
                End Select
            Loop
        End Sub

        Friend Shared Sub AssignStyleParent(ByVal target As Style, ByVal parent As Style, ByVal key1 As Integer, ByVal key2 As Integer)
            Do
                Select Case key2 Xor key1
                    Case 107
                        target.AmbientParent = parent
                        Return
                    Case 106
                        target.Parent = parent
                        Return
                End Select
            Loop
        End Sub

        Friend Shared Function GetStyleBorders(ByVal source As Style, ByVal key1 As Integer, ByVal key2 As Integer) As IBorders
            Do While (key2 Xor key1) <> 56
            Loop
            Return source.Borders
        End Function

        Friend Shared Function GetRenderFragment(ByVal fragments As RenderFragmentCollection, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As RenderFragment
            Do While (key2 Xor key1) <> 18
            Loop
            Return fragments(index)
        End Function

        Friend Shared Function GetCurrentCulture(ByVal thread As Thread, ByVal key1 As Integer, ByVal key2 As Integer) As CultureInfo
            Do While (key2 Xor key1) <> 54
            Loop
            Return thread.CurrentCulture
        End Function

        Friend Shared Function MakeArgbColor(ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Color
            Do While (key2 Xor key1) <> 114
            Loop
            Return Color.FromArgb(red, green, blue)
        End Function

        Friend Shared Function SelectTableRowCount(ByVal fragment As RenderTableFragment, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
            Do
                Select Case key2 Xor key1
                    Case 117
                        Return fragment.RowCount
                    Case 118
                        Return fragment.BottomFooterRowCount
                    Case 119
                        Return fragment.TopHeaderRowCount
                End Select
            Loop
        End Function

        Friend Shared Function ShowMessageBox(ByVal prompt As Object, ByVal buttons As MsgBoxStyle, ByVal title As Object, ByVal key1 As Integer, ByVal key2 As Integer) As MsgBoxResult
            Do While (key2 Xor key1) <> 11
            Loop
            Return MsgBox(prompt, buttons, title)
        End Function

        Friend Shared Function GetPrinterSettings(ByVal dialog As PrintDialog, ByVal key1 As Integer, ByVal key2 As Integer) As PrinterSettings
            Do While (key2 Xor key1) <> 100
            Loop
            Return dialog.PrinterSettings
        End Function

        Friend Shared Function GetPdfExportProvider(ByVal key1 As Integer, ByVal key2 As Integer) As PdfExportProvider
            Do While (key2 Xor key1) <> 1
            Loop
            Return ExportProviders.PdfExportProvider
        End Function

        Friend Shared Function ColorFromWin32(ByVal win32Color As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Color
            Do While (key2 Xor key1) <> 86
            Loop
            Return ColorTranslator.FromWin32(win32Color)
        End Function
    End Class
End Namespace
