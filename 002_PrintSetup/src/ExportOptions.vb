''' <summary>
''' The progress and output window of a running preview, print or export. Cancel raises
''' Cancelled, which MainForm.CancelOutput handles by setting the abort flag that every report
''' builder reads.
''' </summary>
Partial Friend NotInheritable Class ExportOptions

    Friend Event Cancelled(ByVal cancel As Boolean)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Text = My.Application.Info.Title

    End Sub

    Friend Sub AddOutputLine(ByVal text As String)
        Me.outputTextBox.AppendText(text & Environment.NewLine)
    End Sub

    Friend Sub AddStep(ByVal text As String, ByVal imageIndex As Integer, ByVal status As String)
        Me.stepList.Items.Add(text, imageIndex).SubItems.Add(status)
    End Sub

    ''' <summary>
    ''' Every tree node counts, grouping nodes too, so the count may pass the maximum, which is
    ''' the number of selected objects; the bar then stays full.
    ''' </summary>
    Friend Sub SetProgress(ByVal value As Integer)
        Me.progressBar.Value = Math.Min(value, Me.progressBar.Maximum)
    End Sub

    Friend Sub SetProgressMaximum(ByVal value As Integer)
        Me.progressBar.Maximum = value
    End Sub

    Friend Function GetProgressBar() As System.Windows.Forms.ProgressBar
        Return Me.progressBar
    End Function

    ''' <summary>The waiting bar, hidden once the objects are counted.</summary>
    Friend Function GetProgressPanel() As Panel
        Return Me.progressPanel
    End Function

    ''' <summary>The list of the steps after the objects (contents, index).</summary>
    Friend Function GetStatusControl() As ListView
        Return Me.stepList
    End Function

    Private Sub cancelBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cancelBtn.Click
        Me.cancelBtn.Enabled = False
        RaiseEvent Cancelled(True)
    End Sub

End Class
