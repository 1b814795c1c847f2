<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.progressPanel = New System.Windows.Forms.Panel()
        Me.waitBar = New System.Windows.Forms.ProgressBar()
        Me.progressBar = New System.Windows.Forms.ProgressBar()
        Me.stepList = New System.Windows.Forms.ListView()
        Me.stepColumn = New System.Windows.Forms.ColumnHeader()
        Me.statusColumn = New System.Windows.Forms.ColumnHeader()
        Me.outputTextBox = New System.Windows.Forms.TextBox()
        Me.cancelBtn = New System.Windows.Forms.Button()
        Me.progressPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'progressPanel
        '
        Me.progressPanel.Controls.Add(Me.waitBar)
        Me.progressPanel.Location = New System.Drawing.Point(12, 12)
        Me.progressPanel.Name = "progressPanel"
        Me.progressPanel.Size = New System.Drawing.Size(396, 23)
        Me.progressPanel.TabIndex = 0
        '
        'waitBar
        '
        Me.waitBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.waitBar.Name = "waitBar"
        Me.waitBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.waitBar.TabIndex = 0
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(12, 41)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(396, 23)
        Me.progressBar.TabIndex = 1
        '
        'stepList
        '
        Me.stepList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.stepColumn, Me.statusColumn})
        Me.stepList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.stepList.Location = New System.Drawing.Point(12, 70)
        Me.stepList.Name = "stepList"
        Me.stepList.Size = New System.Drawing.Size(396, 60)
        Me.stepList.TabIndex = 2
        Me.stepList.View = System.Windows.Forms.View.Details
        Me.stepList.Visible = False
        '
        'stepColumn
        '
        Me.stepColumn.Width = 260
        '
        'statusColumn
        '
        Me.statusColumn.Width = 110
        '
        'outputTextBox
        '
        Me.outputTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.outputTextBox.Location = New System.Drawing.Point(12, 136)
        Me.outputTextBox.Multiline = True
        Me.outputTextBox.Name = "outputTextBox"
        Me.outputTextBox.ReadOnly = True
        Me.outputTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.outputTextBox.Size = New System.Drawing.Size(396, 120)
        Me.outputTextBox.TabIndex = 3
        '
        'cancelBtn
        '
        Me.cancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cancelBtn.Location = New System.Drawing.Point(333, 265)
        Me.cancelBtn.Name = "cancelBtn"
        Me.cancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.cancelBtn.TabIndex = 4
        Me.cancelBtn.Text = "Cancel"
        '
        'ExportOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cancelBtn
        Me.ClientSize = New System.Drawing.Size(420, 300)
        Me.ControlBox = False
        Me.Controls.Add(Me.progressPanel)
        Me.Controls.Add(Me.progressBar)
        Me.Controls.Add(Me.stepList)
        Me.Controls.Add(Me.outputTextBox)
        Me.Controls.Add(Me.cancelBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "ExportOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.progressPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents progressPanel As System.Windows.Forms.Panel
    Friend WithEvents waitBar As System.Windows.Forms.ProgressBar
    Friend WithEvents progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents stepList As System.Windows.Forms.ListView
    Friend WithEvents stepColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents statusColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents outputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents cancelBtn As System.Windows.Forms.Button
End Class
