<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintPreviewForm2
    Inherits System.Windows.Forms.Form
    Friend WithEvents IconImages As System.Windows.Forms.ImageList
    Friend Shadows WithEvents Menu As System.Windows.Forms.MainMenu
    Friend WithEvents ToolbarImages As System.Windows.Forms.ImageList
    Friend WithEvents HelpTips As System.Windows.Forms.ToolTip
    Friend WithEvents PreviewControl As S1PrintPreviewControl.S1PrintPreviewControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintPreviewForm2))
        Me.PreviewControl = New S1PrintPreviewControl.S1PrintPreviewControl()
        Me.SuspendLayout()
        '
        'PreviewControl
        '
        Me.PreviewControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewControl.Document = Nothing
        Me.PreviewControl.ExportFileName = Nothing
        Me.PreviewControl.Location = New System.Drawing.Point(0, 0)
        Me.PreviewControl.Name = "C1PrintPreview1"
        Me.PreviewControl.NavigationPanelVisible = True
        Me.PreviewControl.PrintDocument = Nothing
        Me.PreviewControl.ShowToolBars = True
        Me.PreviewControl.Size = New System.Drawing.Size(896, 602)
        Me.PreviewControl.TabIndex = 0
        Me.PreviewControl.ZoomFactor = 0.316783577169519
        Me.PreviewControl.ZoomMode = C1.Win.C1Preview.ZoomModeEnum.WholePage
        '
        'PrintPreviewForm2
        '
        Me.ClientSize = New System.Drawing.Size(896, 602)
        Me.Controls.Add(Me.PreviewControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "formPreview"
        Me.ResumeLayout(False)

    End Sub
End Class
