' Collects a file path in a modal dialog and hands it, with the data path, to a
' WeakObjectTracker's Save; a True result closes the dialog with OK. The path is either the
' install path, when the overwrite box is checked, or one the user types or browses to. The
' tracker is created on Load, before OK can use it. While it is attached, each Changed event it
' raises is recorded and exported to the log.
Imports System.IO

Partial Friend NotInheritable Class PrintOptionsForm
    ''' <summary>
    ''' Passed as the first argument to every Logger.Record call; nothing in this file assigns it.
    ''' </summary>
    Private fileName As String = ""

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private WithEvents parentForm As WeakObjectTracker

    Private Sub frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing this WithEvents field detaches the Changed handler, so no log entries follow the
        ' close.
        Me.parentForm = Nothing
    End Sub

    Private Sub frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' When this changes the value, CheckedChanged fills in the install path and locks path
        ' entry.
        Me.overwriteCheck.Checked = True
        Me.infoLabel.Text = ""
        Me.logoBox.Visible = False
        ' Must exist before OK is clicked, because insertHandler calls Save on it.
        Me.parentForm = New WeakObjectTracker
    End Sub

    Private Sub browseHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles browseButton.Click
        Dim title As String = "Browse for Image File"
        Try
            PrintGlobals.Logger.Record(fileName, "", "")
            With Me.fileDialog
                .Filter = "Bitmaps (*.bmp)|*.bmp"
                .FilterIndex = 2
                .Filter = ""
                .CheckFileExists = True
                .Title = ""
                ' Only an OK result copies the chosen path, so cancelling keeps the current text.
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.pathTextBox.Text = .FileName
                End If
            End With
        Catch e0 As Exception
            ' Exceptions from the dialog are logged under the title and not rethrown.
            PrintGlobals.LogError(e0, title)
        End Try
    End Sub

    Private Sub cancelHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles cancelBtn.Click
        ' Setting DialogResult closes the modal form.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub overwriteCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles overwriteCheck.CheckedChanged
        If Me.overwriteCheck.Checked Then
            Me.pathTextBox.Text = PrintGlobals.GetInstallPath()
            Me.pathTextBox.Enabled = False
            Me.browseButton.Enabled = False
        Else
            Me.pathTextBox.Text = ""
            Me.pathTextBox.Enabled = True
            Me.browseButton.Enabled = True
        End If
    End Sub

    Private Sub insertHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles okButton.Click
        ' File.Exists returns False for a blank or missing path, which leads to the warning
        ' branch.
        If File.Exists(Me.pathTextBox.Text) Then
            Try
                Me.infoLabel.Text = ""
                Me.logoBox.Visible = True
                ' Lets the cleared label and the shown logo repaint before Save runs.
                PrintGlobals.DoEvents()
                If Trim(Me.pathTextBox.Text) = "" Then
                    MsgBox(String.Format(""), MsgBoxStyle.Information)
                    Me.pathTextBox.Focus()
                ElseIf Me.parentForm.Save(Me.pathTextBox.Text, PrintGlobals.GetDataPath()) Then
                    PrintGlobals.DoEvents()
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            Catch E0 As Exception
                Me.infoLabel.Text = ""
                Me.logoBox.Visible = False
                MsgBox(String.Format("", Me.pathTextBox.Text, E0.ToString()), MsgBoxStyle.Information)
            End Try
        Else
            Me.infoLabel.Text = ""
            Me.logoBox.Visible = False
            MsgBox(String.Format("", Me.pathTextBox.Text), MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Each event's four parts go into one exported log entry.
    ''' </summary>
    Private Sub parentForm_Change(ByVal part1 As String, ByVal part2 As String, ByVal part3 As String, ByVal part4 As String) Handles parentForm.Changed
        PrintGlobals.Logger.Record(fileName, "", "")
        PrintGlobals.Logger.ExportLog(String.Format("", part1, part2, part3, part4))
    End Sub
End Class
