Partial Class PrintPreviewForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents ImageListTree As System.Windows.Forms.ImageList
	Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
	Friend WithEvents ToolTipInfo As System.Windows.Forms.ToolTip
	Friend WithEvents ImageListToolbar As System.Windows.Forms.ImageList
	Friend WithEvents OpenFileDialogBox As System.Windows.Forms.OpenFileDialog
	Friend WithEvents StatusBarMain As System.Windows.Forms.StatusBar
	Friend WithEvents StatusBarPanelText As System.Windows.Forms.StatusBarPanel
	Friend WithEvents ToolBarButtonPrint As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButtonSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonClose As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonZoom As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonPage As System.Windows.Forms.ToolBarButton
    Friend WithEvents ServerDirectoryEntry As System.DirectoryServices.DirectoryEntry
    Friend WithEvents ComboBoxServers As System.Windows.Forms.ComboBox
    Friend WithEvents TabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPageLayout As System.Windows.Forms.TabPage
    Friend WithEvents TabPageGeneral As System.Windows.Forms.TabPage
    Friend WithEvents TabPageFonts As System.Windows.Forms.TabPage
    Friend WithEvents TabPageColors As System.Windows.Forms.TabPage
    Friend WithEvents ListViewObjects As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderName As System.Windows.Forms.ColumnHeader
    Friend WithEvents TableLayoutMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelHeader As System.Windows.Forms.Label
    Friend WithEvents GroupBoxDetails As System.Windows.Forms.GroupBox
    Friend WithEvents LabelPageSize As System.Windows.Forms.Label
    Friend WithEvents ComboBoxPageSize As System.Windows.Forms.ComboBox
    Friend WithEvents NumericMargin As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelMarginUnit As System.Windows.Forms.Label
    Friend WithEvents LabelTop As System.Windows.Forms.Label
    Friend WithEvents LabelBottom As System.Windows.Forms.Label
    Friend WithEvents LabelLeft As System.Windows.Forms.Label
    Friend WithEvents NumericTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericBottom As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBoxMargins As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBoxPreview As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButtonPortrait As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonLandscape As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBoxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ComboBoxOrientation As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxHeaders As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxHeaderFont As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFooterFont As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxTitleFont As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents LabelSubtitle As System.Windows.Forms.Label
    Friend WithEvents LabelFooter As System.Windows.Forms.Label
    Friend WithEvents GroupBoxFooter As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxFontFamily As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxFontStyle As System.Windows.Forms.ComboBox
    Friend WithEvents LabelFontName As System.Windows.Forms.Label
#End Region
End Class
