' Holds the form's control fields and a set of private functions that each return one of those
' controls to the rest of this partial class. The fields are declared WithEvents, so event
' handlers bound with Handles clauses follow whichever object is currently assigned to the field.
' Each accessor returns the field's current object, the same instance the form displays, and not a
' copy, since controls are reference types. An accessor returns Nothing if it runs before its
' field has been assigned. Beyond the fields declared here, the accessors also reach controls that
' other parts of the partial class declare, such as RetryUpDown, MainTabs and ItemList.
Partial Friend NotInheritable Class PrintPreviewForm
    Inherits System.Windows.Forms.Form


#Region "Windows Form Designer generated code "


    ''' <summary>
    ''' Most fields are Friend, so code anywhere in the assembly can reach them; the few declared
    ''' Private can be reached only from within this class.
    ''' </summary>
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents ImageList03 As System.Windows.Forms.ImageList
    Friend WithEvents Button63 As System.Windows.Forms.Button
    Friend WithEvents Button62 As System.Windows.Forms.Button
    ''' <summary>
    ''' Only this class can use the save dialog; its result and path must be read through code in
    ''' this class.
    ''' </summary>
    Private WithEvents SaveFileDialog06 As System.Windows.Forms.SaveFileDialog


    Friend WithEvents Label07 As System.Windows.Forms.Label
    Friend WithEvents LoggingTab As System.Windows.Forms.TabPage
    Friend WithEvents ToolBar09 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButtonRefresh As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonExport As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents NoteTitleLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' These pickers are of the SQLServerPrint.ColorPicker type rather than a standard WinForms
    ''' control, so their events and properties come from that type and not from the Windows Forms
    ''' library.
    ''' </summary>
    Friend WithEvents ColorPicker55 As SQLServerPrint.ColorPicker
    Friend WithEvents ListBox16 As System.Windows.Forms.ListBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents ComboBox30 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents LanguageCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TreeView21 As System.Windows.Forms.TreeView
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The preview surface is a S1PrintPreviewControl; GetPrintPreviewControl25 returns this same
    ''' field to the rest of the class.
    ''' </summary>
    Friend WithEvents PrintPreviewControl25 As S1PrintPreviewControl.S1PrintPreviewControl
    Private WithEvents GroupBox49 As System.Windows.Forms.GroupBox
    Friend WithEvents ColorPicker57 As SQLServerPrint.ColorPicker
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents ColorCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage31 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox26 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox45 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox35 As System.Windows.Forms.CheckBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents TabPage38 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox39 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox40 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents Button42 As System.Windows.Forms.Button
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Private WithEvents GroupBox51 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox47 As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown46 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox33 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox48 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox44 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Private WithEvents GroupBox53 As System.Windows.Forms.GroupBox
    Private WithEvents Label28 As System.Windows.Forms.Label
    Private WithEvents GroupBox32 As System.Windows.Forms.GroupBox

    Friend WithEvents Button04 As System.Windows.Forms.Button
    Friend WithEvents Button05 As System.Windows.Forms.Button
    Friend WithEvents ColorPicker15 As SQLServerPrint.ColorPicker
    Friend WithEvents ColorPicker27 As SQLServerPrint.ColorPicker
    Friend WithEvents ColorPicker58 As SQLServerPrint.ColorPicker
    Friend WithEvents SecurityGroup As System.Windows.Forms.GroupBox
    Friend WithEvents AlignLabel As System.Windows.Forms.Label
    Friend WithEvents Label01 As System.Windows.Forms.Label
    Friend WithEvents Label02 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label

#End Region

    ' Control accessors for the controls the code reaches through GetX(); the first/second colour
    ' pair is the highlight picker (ColorPicker55) and the alternate colour picker (ColorPicker57).
    Private Function GetTreeView21() As TreeView
        ' Each accessor below is a plain field read with no checks or side effects, so calling it
        ' repeatedly costs nothing and always reflects later reassignments of the field.
        Return TreeView21
    End Function
    Private Function GetRetryUpDown() As NumericUpDown
        Return RetryUpDown
    End Function
    Private Function GetPortUpDown() As NumericUpDown
        Return PortUpDown
    End Function
    Private Function GetIntervalUpDown() As NumericUpDown
        Return IntervalUpDown
    End Function
    Private Function GetDelayUpDown() As NumericUpDown
        Return DelayUpDown
    End Function
    ''' <summary>
    ''' NumericUpDown46 is declared in this file, unlike the other up-down controls returned just
    ''' above.
    ''' </summary>
    Private Function GetNumericUpDown46() As NumericUpDown
        Return NumericUpDown46
    End Function
    Private Function GetToolBar09() As ToolBar
        Return ToolBar09
    End Function
    Private Function GetListBox16() As ListBox
        Return ListBox16
    End Function
    Private Function GetComboBox20() As ComboBox
        Return ComboBox20
    End Function
    Private Function GetComboBox18() As ComboBox
        Return ComboBox18
    End Function
    Private Function GetComboBox30() As ComboBox
        Return ComboBox30
    End Function
    Private Function GetMainTabs() As TabControl
        Return MainTabs
    End Function
    Private Function GetLanguageCombo() As ComboBox
        Return LanguageCombo
    End Function
    Private Function GetThemeCombo() As ComboBox
        Return ThemeCombo
    End Function
    ''' <summary>
    ''' The return type is fully qualified because the preview control lives in the
    ''' S1PrintPreviewControl namespace, which has the same name as its class.
    ''' </summary>
    Private Function GetPrintPreviewControl25() As S1PrintPreviewControl.S1PrintPreviewControl
        Return PrintPreviewControl25
    End Function
    Private Function GetColorPicker15() As SQLServerPrint.ColorPicker
        Return ColorPicker15
    End Function
    ''' <summary>
    ''' Callers that work with the colour pair go through these first/second accessors, so pointing
    ''' a role at a different picker only means changing the returned field here.
    ''' </summary>
    Private Function GetFirstColorPicker() As SQLServerPrint.ColorPicker
        Return ColorPicker55
    End Function
    Private Function GetSecondColorPicker() As SQLServerPrint.ColorPicker
        Return ColorPicker57
    End Function
    ''' <summary>
    ''' The captions match the pickers by position: Label54 is returned alongside ColorPicker55 and
    ''' Label56 alongside ColorPicker57, so swapping one pair's order without the other would
    ''' mislabel the pickers.
    ''' </summary>
    Private Function GetFirstColorCaption() As Label
        Return Label54
    End Function
    Private Function GetSecondColorCaption() As Label
        Return Label56
    End Function
    ''' <summary>
    ''' The radio buttons follow the same first/second naming as the colour accessors above.
    ''' </summary>
    Private Function GetFirstRadio() As RadioButton
        Return FirstRadio
    End Function
    Private Function GetSecondRadio() As RadioButton
        Return SecondRadio
    End Function
    ''' <summary>
    ''' The list is returned as a ListView, so callers get the full ListView API (items, columns,
    ''' selection) directly from the field.
    ''' </summary>
    Private Function GetItemList() As ListView
        Return ItemList
    End Function
End Class
