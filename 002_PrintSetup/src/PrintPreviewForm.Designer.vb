Partial Class PrintPreviewForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents TreeImages As System.Windows.Forms.ImageList
	Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog
	Friend WithEvents Tooltip As System.Windows.Forms.ToolTip
	Friend WithEvents ToolbarImages As System.Windows.Forms.ImageList
	Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
	Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
	Friend WithEvents StatusPanel As System.Windows.Forms.StatusBarPanel
	Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonZoom As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonPage As System.Windows.Forms.ToolBarButton
    Friend WithEvents DirectoryEntry As System.DirectoryServices.DirectoryEntry
    Friend WithEvents ProfileCombo As System.Windows.Forms.ComboBox
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTab As System.Windows.Forms.TabPage
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents TabPage08 As System.Windows.Forms.TabPage
    Friend WithEvents NetworkTab As System.Windows.Forms.TabPage
    Friend WithEvents ItemList As System.Windows.Forms.ListView
    Friend WithEvents ItemColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents LayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox60 As System.Windows.Forms.GroupBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents ThemeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents IntervalUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents TimeoutLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents RetryUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents DelayUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PortUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PreviewPicture As System.Windows.Forms.PictureBox
    Friend WithEvents FirstRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SecondRadio As System.Windows.Forms.RadioButton
    Friend WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents AlignCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FontCombo As System.Windows.Forms.ComboBox
    Friend WithEvents SizeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ScaleCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents FooterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox20 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox18 As System.Windows.Forms.ComboBox
    Friend WithEvents BorderCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
#End Region
End Class
