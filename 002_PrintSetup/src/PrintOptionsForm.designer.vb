<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintOptionsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintOptionsForm))
        Me.pathLabel = New System.Windows.Forms.Label()
        Me.pathTextBox = New System.Windows.Forms.TextBox()
        Me.browseButton = New System.Windows.Forms.Button()
        Me.cancelBtn = New System.Windows.Forms.Button()
        Me.optionsGroup = New System.Windows.Forms.GroupBox()
        Me.logoBox = New System.Windows.Forms.PictureBox()
        Me.infoLabel = New System.Windows.Forms.Label()
        Me.okButton = New System.Windows.Forms.Button()
        Me.overwriteCheck = New System.Windows.Forms.CheckBox()
        Me.fileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.optionsGroup.SuspendLayout()
        CType(Me.logoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pathLabel
        '
        Me.pathLabel.AutoSize = True
        Me.pathLabel.Location = New System.Drawing.Point(12, 11)
        Me.pathLabel.Name = "Label1"
        Me.pathLabel.Size = New System.Drawing.Size(52, 13)
        Me.pathLabel.TabIndex = 0
        Me.pathLabel.Text = "Image file "
        '
        'pathTextBox
        '
        Me.pathTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pathTextBox.Location = New System.Drawing.Point(12, 27)
        Me.pathTextBox.Name = "txtFilename"
        Me.pathTextBox.Size = New System.Drawing.Size(395, 20)
        Me.pathTextBox.TabIndex = 1
        '
        'browseButton
        '
        Me.browseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.browseButton.Location = New System.Drawing.Point(413, 24)
        Me.browseButton.Name = "cmdBrowse"
        Me.browseButton.Size = New System.Drawing.Size(23, 23)
        Me.browseButton.TabIndex = 2
        Me.browseButton.Text = "..."
        Me.browseButton.UseVisualStyleBackColor = True
        '
        'cancelBtn
        '
        Me.cancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cancelBtn.Location = New System.Drawing.Point(372, 16)
        Me.cancelBtn.Name = ""
        Me.cancelBtn.Size = New System.Drawing.Size(70, 24)
        Me.cancelBtn.TabIndex = 1
        Me.cancelBtn.Text = ""
        Me.cancelBtn.UseVisualStyleBackColor = True
        '
        'optionsGroup
        '
        Me.optionsGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optionsGroup.Controls.Add(Me.logoBox)
        Me.optionsGroup.Controls.Add(Me.infoLabel)
        Me.optionsGroup.Controls.Add(Me.okButton)
        Me.optionsGroup.Controls.Add(Me.cancelBtn)
        Me.optionsGroup.Location = New System.Drawing.Point(-6, 72)
        Me.optionsGroup.Name = "GroupBox1"
        Me.optionsGroup.Size = New System.Drawing.Size(458, 48)
        Me.optionsGroup.TabIndex = 4
        Me.optionsGroup.TabStop = False
        '
        'logoBox
        '
        Me.logoBox.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.logoBox.Location = New System.Drawing.Point(18, 16)
        Me.logoBox.Name = "PictureBox1"
        Me.logoBox.Size = New System.Drawing.Size(24, 24)
        Me.logoBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.logoBox.TabIndex = 83
        Me.logoBox.TabStop = False
        Me.logoBox.UseWaitCursor = True
        '
        'infoLabel
        '
        Me.infoLabel.Location = New System.Drawing.Point(48, 22)
        Me.infoLabel.Name = "lShow"
        Me.infoLabel.Size = New System.Drawing.Size(217, 23)
        Me.infoLabel.TabIndex = 2
        Me.infoLabel.Text = "Show Image"
        '
        'okButton
        '
        Me.okButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.okButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.okButton.Location = New System.Drawing.Point(296, 16)
        Me.okButton.Name = "cmdOK"
        Me.okButton.Size = New System.Drawing.Size(70, 24)
        Me.okButton.TabIndex = 0
        Me.okButton.Text = "OK"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'overwriteCheck
        '
        Me.overwriteCheck.AutoSize = True
        Me.overwriteCheck.Location = New System.Drawing.Point(12, 53)
        Me.overwriteCheck.Name = "chkSmallthumb"
        Me.overwriteCheck.Size = New System.Drawing.Size(159, 17)
        Me.overwriteCheck.TabIndex = 3
        Me.overwriteCheck.Text = "Is it a small thumbnail?"
        Me.overwriteCheck.UseVisualStyleBackColor = True
        '
        'fileDialog
        '
        Me.fileDialog.FileName = "OpenFileDialog1"
        '
        'PrintOptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 118)
        Me.Controls.Add(Me.overwriteCheck)
        Me.Controls.Add(Me.optionsGroup)
        Me.Controls.Add(Me.pathLabel)
        Me.Controls.Add(Me.browseButton)
        Me.Controls.Add(Me.pathTextBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ProcessPictureBoxForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inserting an Image"
        Me.TopMost = True
        Me.optionsGroup.ResumeLayout(False)
        Me.optionsGroup.PerformLayout()
        CType(Me.logoBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pathLabel As System.Windows.Forms.Label
    Private WithEvents pathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents browseButton As System.Windows.Forms.Button
    Friend WithEvents cancelBtn As System.Windows.Forms.Button
    Friend WithEvents okButton As System.Windows.Forms.Button
    Private WithEvents overwriteCheck As System.Windows.Forms.CheckBox
    Friend WithEvents optionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents logoBox As System.Windows.Forms.PictureBox
    Private WithEvents fileDialog As System.Windows.Forms.OpenFileDialog
    Private WithEvents infoLabel As System.Windows.Forms.Label
End Class
