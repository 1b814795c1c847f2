''' <summary>
''' Restores and saves the preview window's position, size and zoom through the shared user options.
''' On load it sets the title, clears the previewing and busy flags, and applies the saved bounds.
''' On closing it writes the bounds and zoom back and saves the options to the data path.
''' </summary>
Friend NotInheritable Class PrintPreviewForm2

    Private IsBusy As Boolean

    Friend Sub New()
        InitializeComponent()
    End Sub

    Private Sub PrintPreviewForm2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stored as Left-Top-Height-Width, the order the load handler reads back, e.g.
        ' "10-20-400-500".
        PrintGlobals.UserOptions.PreviewSettings.PreviewBounds = Me.Left & "-" & Me.Top & "-" & Me.Height & "-" & Me.Width
        PrintGlobals.UserOptions.PreviewSettings.ZoomMode = Me.PreviewControl.ZoomMode
        PrintGlobals.UserOptions.SaveToFile(PrintGlobals.GetDataPath())

        Me.PreviewControl.Document = Nothing
    End Sub

    Private Sub PrintPreviewForm2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim procName As String = "PrintPreviewForm2_Load"
        Try
            PrintGlobals.Logger.Record("PrintPreviewForm2", "Load", "Start")

            Me.Text = PrintGlobals.FormatMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_PREVIEW, "TITLE", New Object() {}), New Object() {My.Application.Info.AssemblyName, My.Application.Info.Version.ToString()})

            PrintGlobals.IsPreviewing = False
            Me.IsBusy = False

            ' The appended "-" makes an empty setting split into two empty items, so the length
            ' check below skips it.
            Dim aBounds As String() = Split(PrintGlobals.UserOptions.PreviewSettings.PreviewBounds & "-", "-")
            ' All four parts are needed before any bound is applied.
            If aBounds.Length > 3 Then
                With Me
                    .Left = CInt(aBounds(0))
                    .Top = CInt(aBounds(1))
                    .Height = CInt(aBounds(2))
                    .Width = CInt(aBounds(3))

                    ' A height or width under 200 is replaced by 400 or 500, not by 200.
                    If .Left < 0 Then
                        .Left = 0
                    End If
                    If .Top < 0 Then
                        .Top = 0
                    End If
                    If .Height < 200 Then
                        .Height = 400
                    End If
                    If .Width < 200 Then
                        .Width = 500
                    End If
                End With
            End If

        Catch ex As Exception
            ' If CInt fails on a non-numeric part, the error is logged and any bounds already set
            ' stay.
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub
End Class
