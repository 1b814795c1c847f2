Partial Friend NotInheritable Class PrintPreviewForm
    Inherits System.Windows.Forms.Form


#Region "Windows Form Designer generated code "


    Friend WithEvents LabelFontSize As System.Windows.Forms.Label
    Friend WithEvents LabelFontStyle As System.Windows.Forms.Label
    Friend WithEvents ImageListIcons As System.Windows.Forms.ImageList
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    ''' <summary>
    ''' Private, so only code inside this class can show the dialog or read the chosen file name.
    ''' </summary>
    Private WithEvents SaveFileDialogBox As System.Windows.Forms.SaveFileDialog


    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents TabPageFilter As System.Windows.Forms.TabPage
    ''' <summary>
    ''' ToolBarButton has no Click event. Clicks arrive through ToolBar.ButtonClick, and handlers
    ''' tell buttons apart by comparing e.Button to these fields.
    ''' </summary>
    Friend WithEvents ToolBarMain As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButtonRefresh As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonExport As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents LabelDescription As System.Windows.Forms.Label
    Friend WithEvents ColorPickerBackground As SQLServerPrint.ColorPicker
    Friend WithEvents ListBoxItems As System.Windows.Forms.ListBox
    Friend WithEvents LabelFilter As System.Windows.Forms.Label
    Friend WithEvents ComboBoxFilterType As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxIncludeSystem As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxSchemaFilter As System.Windows.Forms.ComboBox
    Friend WithEvents TreeViewObjects As System.Windows.Forms.TreeView
    Friend WithEvents PanelTree As System.Windows.Forms.Panel
    Friend WithEvents LabelTreeCaption As System.Windows.Forms.Label
    Friend WithEvents PanelPreview As System.Windows.Forms.Panel
    Friend WithEvents PrintPreviewMain As S1PrintPreviewControl.S1PrintPreviewControl
    Private WithEvents GroupBoxOptions As System.Windows.Forms.GroupBox
    Friend WithEvents ColorPickerForeground As SQLServerPrint.ColorPicker
    Friend WithEvents LabelForeColor As System.Windows.Forms.Label
    Friend WithEvents LabelBackColor As System.Windows.Forms.Label
    Friend WithEvents ComboBoxColorScheme As System.Windows.Forms.ComboBox
    Friend WithEvents TabPageAppearance As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxBorder As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxBorderVisible As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxHeader As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxShowHeader As System.Windows.Forms.CheckBox
    Friend WithEvents LabelHeaderText As System.Windows.Forms.Label
    Friend WithEvents ButtonBrowse As System.Windows.Forms.Button
    Friend WithEvents TabPageAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxScript As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxScriptEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxScriptPath As System.Windows.Forms.TextBox
    Friend WithEvents ButtonScriptBrowse As System.Windows.Forms.Button
    Friend WithEvents LabelScriptInfo As System.Windows.Forms.Label
    Private WithEvents GroupBoxPaging As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxPagingEnabled As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Value is a Decimal and must be converted explicitly to use it as a row count under Option
    ''' Strict. Setting it outside Minimum to Maximum throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents NumericRowsPerPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxShowRowNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxShowGridLines As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxGrid As System.Windows.Forms.GroupBox
    Friend WithEvents LabelGridCaption As System.Windows.Forms.Label
    Private WithEvents GroupBoxRows As System.Windows.Forms.GroupBox
    Private WithEvents LabelRowsCaption As System.Windows.Forms.Label
    Private WithEvents GroupBoxColumns As System.Windows.Forms.GroupBox

#End Region
End Class
