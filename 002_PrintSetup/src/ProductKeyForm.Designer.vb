<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductKeyForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductKeyForm))
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.KeyTextBox = New System.Windows.Forms.TextBox()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.VersionLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.MainGroupBox = New System.Windows.Forms.GroupBox()
        Me.ExpiryLabel = New System.Windows.Forms.Label()
        Me.ProductKeyTextBox = New System.Windows.Forms.TextBox()
        Me.SerialTextBox = New System.Windows.Forms.TextBox()
        Me.PreviewPicture = New System.Windows.Forms.PictureBox()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.LayoutPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainGroupBox.SuspendLayout()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderLabel
        '
        resources.ApplyResources(Me.HeaderLabel, "lblLicenseText")
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.HeaderLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HeaderLabel.Name = "lblLicenseText"
        '
        'DetailLabel
        '
        resources.ApplyResources(Me.DetailLabel, "lblProduct")
        Me.DetailLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DetailLabel.Name = "lblProduct"
        '
        'MessageLabel
        '
        resources.ApplyResources(Me.MessageLabel, "Label2")
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.MessageLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MessageLabel.Name = "Label2"
        '
        'KeyTextBox
        '
        Me.KeyTextBox.AcceptsReturn = True
        resources.ApplyResources(Me.KeyTextBox, "txtTotalLicensedUsers")
        Me.KeyTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.KeyTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.KeyTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyTextBox.Name = "txtTotalLicensedUsers"
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.CancelButton, "cmdCancel")
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Name = "cmdCancel"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.SystemColors.Control
        Me.OkButton.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.OkButton, "cmdOK")
        Me.OkButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OkButton.Name = "cmdOK"
        Me.OkButton.UseVisualStyleBackColor = False
        '
        'VersionLabel
        '
        resources.ApplyResources(Me.VersionLabel, "linksTo")
        Me.VersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.VersionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.VersionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VersionLabel.Name = "linksTo"
        '
        'InfoLabel
        '
        resources.ApplyResources(Me.InfoLabel, "lblLegalHal")
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.InfoLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InfoLabel.Name = "lblLegalHal"
        Me.InfoLabel.UseWaitCursor = True
        '
        'LayoutPanel
        '
        resources.ApplyResources(Me.LayoutPanel, "TableLayoutPanel1")
        Me.LayoutPanel.Controls.Add(Me.OkButton, 0, 0)
        Me.LayoutPanel.Controls.Add(Me.CancelButton, 1, 0)
        Me.LayoutPanel.Name = "TableLayoutPanel1"
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BackgroundImage = ImageResources.GetRefreshIcon()
        resources.ApplyResources(Me.LogoPictureBox, "PictureBox1")
        Me.LogoPictureBox.Name = "PictureBox1"
        Me.LogoPictureBox.TabStop = False
        '
        'MainGroupBox
        '
        Me.MainGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.MainGroupBox.Controls.Add(Me.ExpiryLabel)
        Me.MainGroupBox.Controls.Add(Me.ProductKeyTextBox)
        Me.MainGroupBox.Controls.Add(Me.SerialTextBox)
        Me.MainGroupBox.Controls.Add(Me.MessageLabel)
        Me.MainGroupBox.Controls.Add(Me.HeaderLabel)
        Me.MainGroupBox.Controls.Add(Me.KeyTextBox)
        Me.MainGroupBox.Controls.Add(Me.DetailLabel)
        resources.ApplyResources(Me.MainGroupBox, "grpLicenceInfo")
        Me.MainGroupBox.ForeColor = System.Drawing.Color.Black
        Me.MainGroupBox.Name = "grpLicenceInfo"
        Me.MainGroupBox.TabStop = False
        '
        'ExpiryLabel
        '
        resources.ApplyResources(Me.ExpiryLabel, "Label5")
        Me.ExpiryLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExpiryLabel.Name = "Label5"
        '
        'ProductKeyTextBox
        '
        resources.ApplyResources(Me.ProductKeyTextBox, "txtEndUser")
        Me.ProductKeyTextBox.Name = "txtEndUser"
        '
        'SerialTextBox
        '
        resources.ApplyResources(Me.SerialTextBox, "txtSerialNumber")
        Me.SerialTextBox.Name = "txtSerialNumber"
        '
        'PreviewPicture
        '
        resources.ApplyResources(Me.PreviewPicture, "PictureBox2")
        Me.PreviewPicture.BackColor = System.Drawing.Color.DarkRed
        Me.PreviewPicture.Name = "PictureBox2"
        Me.PreviewPicture.TabStop = False
        '
        'DetailsGroup
        '
        resources.ApplyResources(Me.DetailsGroup, "GroupBox4")
        Me.DetailsGroup.Controls.Add(Me.LayoutPanel)
        Me.DetailsGroup.Name = "GroupBox4"
        Me.DetailsGroup.TabStop = False
        '
        'ProductKeyForm
        '
        Me.AcceptButton = Me.OkButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.DetailsGroup)
        Me.Controls.Add(Me.PreviewPicture)
        Me.Controls.Add(Me.MainGroupBox)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmRegister"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.LayoutPanel.ResumeLayout(False)
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainGroupBox.ResumeLayout(False)
        Me.MainGroupBox.PerformLayout()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailsGroup.ResumeLayout(False)
        Me.DetailsGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents KeyTextBox As System.Windows.Forms.TextBox
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents LayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MainGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ProductKeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SerialTextBox As System.Windows.Forms.TextBox
    Private WithEvents PreviewPicture As System.Windows.Forms.PictureBox
    Private WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ExpiryLabel As System.Windows.Forms.Label

End Class
