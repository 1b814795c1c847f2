Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Private _formState As ObjectDetailsPrintForm.MainFormControls

    Friend WithEvents openButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents printSetupButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents closeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents statusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents imageList As System.Windows.Forms.ImageList
    Friend WithEvents pageCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents viewModeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents zoomLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents separator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents previewLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents titleLabel As System.Windows.Forms.Label
    Friend WithEvents logoBox As System.Windows.Forms.PictureBox
    Friend WithEvents infoLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents infoLabel As System.Windows.Forms.Label
    Friend WithEvents nameLabel As System.Windows.Forms.Label
    Friend WithEvents propertyGrid As System.Windows.Forms.PropertyGrid
    Friend WithEvents contextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents commandToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents copyButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents cutButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents separator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pasteButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents separator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents undoButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents redoButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents boldButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents separator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents italicButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents separator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents underlineButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents fontCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents colorButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents previewPanel As System.Windows.Forms.Panel
    Friend WithEvents previewStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents colorModeCheck As System.Windows.Forms.CheckBox
End Class
