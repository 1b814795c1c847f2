Partial Friend Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me._controls.Components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintPreviewForm))
        Me.ToolbarImages = New System.Windows.Forms.ImageList(Me._controls.Components)
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.Tooltip = New System.Windows.Forms.ToolTip(Me._controls.Components)
        Me.TreeImages = New System.Windows.Forms.ImageList(Me._controls.Components)
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.StatusBar = New System.Windows.Forms.StatusBar()
        Me.StatusPanel = New System.Windows.Forms.StatusBarPanel()
        Me.DirectoryEntry = New System.DirectoryServices.DirectoryEntry()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.ProfileCombo = New System.Windows.Forms.ComboBox()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.TabPage08 = New System.Windows.Forms.TabPage()
        Me.GroupBox49 = New System.Windows.Forms.GroupBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.ColorPicker55 = New SQLServerPrint.ColorPicker()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.ColorPicker57 = New SQLServerPrint.ColorPicker()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.ColorPicker58 = New SQLServerPrint.ColorPicker()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.ListBox16 = New System.Windows.Forms.ListBox()
        Me.ToolBar09 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton()
        Me.ComboBox20 = New System.Windows.Forms.ComboBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ComboBox18 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ColorPicker15 = New SQLServerPrint.ColorPicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GeneralTab = New System.Windows.Forms.TabPage()
        Me.GroupBox51 = New System.Windows.Forms.GroupBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.ThemeCombo = New System.Windows.Forms.ComboBox()
        Me.SecurityGroup = New System.Windows.Forms.GroupBox()
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.FirstRadio = New System.Windows.Forms.RadioButton()
        Me.SecondRadio = New System.Windows.Forms.RadioButton()
        Me.PreviewPicture = New System.Windows.Forms.PictureBox()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.LanguageCombo = New System.Windows.Forms.ComboBox()
        Me.PortUpDown = New System.Windows.Forms.NumericUpDown()
        Me.TimeoutLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.NoteTitleLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.RetryUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DelayUpDown = New System.Windows.Forms.NumericUpDown()
        Me.IntervalUpDown = New System.Windows.Forms.NumericUpDown()
        Me.NetworkTab = New System.Windows.Forms.TabPage()
        Me.GroupBox53 = New System.Windows.Forms.GroupBox()
        Me.FooterGroup = New System.Windows.Forms.GroupBox()
        Me.ColorCombo = New System.Windows.Forms.ComboBox()
        Me.BorderCombo = New System.Windows.Forms.ComboBox()
        Me.AlignCombo = New System.Windows.Forms.ComboBox()
        Me.AlignLabel = New System.Windows.Forms.Label()
        Me.Label01 = New System.Windows.Forms.Label()
        Me.Label02 = New System.Windows.Forms.Label()
        Me.ButtonGroup = New System.Windows.Forms.GroupBox()
        Me.ScaleCombo = New System.Windows.Forms.ComboBox()
        Me.FontCombo = New System.Windows.Forms.ComboBox()
        Me.SizeCombo = New System.Windows.Forms.ComboBox()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.TabPage31 = New System.Windows.Forms.TabPage()
        Me.GroupBox32 = New System.Windows.Forms.GroupBox()
        Me.CheckBox33 = New System.Windows.Forms.CheckBox()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.CheckBox35 = New System.Windows.Forms.CheckBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.TabPage38 = New System.Windows.Forms.TabPage()
        Me.GroupBox39 = New System.Windows.Forms.GroupBox()
        Me.CheckBox40 = New System.Windows.Forms.CheckBox()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.AdvancedTab = New System.Windows.Forms.TabPage()
        Me.GroupBox44 = New System.Windows.Forms.GroupBox()
        Me.CheckBox45 = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown46 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox47 = New System.Windows.Forms.CheckBox()
        Me.CheckBox48 = New System.Windows.Forms.CheckBox()
        Me.LoggingTab = New System.Windows.Forms.TabPage()
        Me.GroupBox60 = New System.Windows.Forms.GroupBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.ItemList = New System.Windows.Forms.ListView()
        Me.ItemColumn = New System.Windows.Forms.ColumnHeader()
        Me.GroupBox26 = New System.Windows.Forms.GroupBox()
        Me.ColorPicker27 = New SQLServerPrint.ColorPicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ComboBox30 = New System.Windows.Forms.ComboBox()
        Me.Label07 = New System.Windows.Forms.Label()
        Me.LayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ImageList03 = New System.Windows.Forms.ImageList(Me._controls.Components)
        Me.Button04 = New System.Windows.Forms.Button()
        Me.Button05 = New System.Windows.Forms.Button()
        Me.SaveFileDialog06 = New System.Windows.Forms.SaveFileDialog()
        Me.TreeView21 = New System.Windows.Forms.TreeView()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.PrintPreviewControl25 = New S1PrintPreviewControl.S1PrintPreviewControl()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.Button63 = New System.Windows.Forms.Button()
        CType(Me.StatusPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabs.SuspendLayout()
        Me.TabPage08.SuspendLayout()
        Me.GroupBox49.SuspendLayout()
        Me.GeneralTab.SuspendLayout()
        Me.GroupBox51.SuspendLayout()
        Me.SecurityGroup.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroup.SuspendLayout()
        CType(Me.PortUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RetryUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DelayUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IntervalUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NetworkTab.SuspendLayout()
        Me.GroupBox53.SuspendLayout()
        Me.FooterGroup.SuspendLayout()
        Me.ButtonGroup.SuspendLayout()
        Me.TabPage31.SuspendLayout()
        Me.GroupBox32.SuspendLayout()
        Me.TabPage38.SuspendLayout()
        Me.GroupBox39.SuspendLayout()
        Me.AdvancedTab.SuspendLayout()
        Me.GroupBox44.SuspendLayout()
        CType(Me.NumericUpDown46, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LoggingTab.SuspendLayout()
        Me.GroupBox60.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.SuspendLayout()
        Me.ToolbarImages.ImageStream = CType(resources.GetObject(PrintPreviewBuilder2.DecodeString(1710162695, 2)), System.Windows.Forms.ImageListStreamer)
        Me.ToolbarImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ToolbarImages.Images.SetKeyName(0, LanguageRegistry.DecodeString(757235928, 1))
        Me.ToolbarImages.Images.SetKeyName(1, LanguageRegistry.DecodeString(757235921, 8))
        Me.ToolbarImages.Images.SetKeyName(2, LanguageRegistry.DecodeString(757235930, 3))
        Me.ToolbarImages.Images.SetKeyName(3, LanguageRegistry.DecodeString(757235935, 6))
        Me.ToolbarImages.Images.SetKeyName(4, LanguageRegistry.DecodeString(757235934, 7))
        Me.ToolbarImages.Images.SetKeyName(5, LanguageRegistry.DecodeString(757235931, 2))
        Me.ToolbarImages.Images.SetKeyName(6, LanguageRegistry.DecodeString(757235928, 1))
        Me.ToolbarImages.Images.SetKeyName(7, LanguageRegistry.DecodeString(757235930, 3))
        Me.ToolbarImages.Images.SetKeyName(8, LanguageRegistry.DecodeString(757235930, 3))
        Me.ToolbarImages.Images.SetKeyName(9, LanguageRegistry.DecodeString(757235933, 4))
        Me.ToolbarImages.Images.SetKeyName(10, LanguageRegistry.DecodeString(757235934, 7))
        Me.ToolbarImages.Images.SetKeyName(11, LanguageRegistry.DecodeString(757235929, 0))
        Me.ToolbarImages.Images.SetKeyName(12, LanguageRegistry.DecodeString(757235928, 1))
        Me.ToolbarImages.Images.SetKeyName(13, LanguageRegistry.DecodeString(757235935, 6))
        Me.ToolbarImages.Images.SetKeyName(14, LanguageRegistry.DecodeString(757235928, 1))
        Me.ToolbarImages.Images.SetKeyName(15, LanguageRegistry.DecodeString(757235931, 2))
        Me.Tooltip.AutoPopDelay = 5000
        Me.Tooltip.ShowAlways = True
        Me.TreeImages.ImageStream = CType(resources.GetObject(PrintPreviewBuilder2.DecodeString(1710162792, 4)), System.Windows.Forms.ImageListStreamer)
        Me.TreeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.TreeImages.Images.SetKeyName(0, LanguageRegistry.DecodeString(757235921, 8))
        Me.TreeImages.Images.SetKeyName(1, LanguageRegistry.DecodeString(757235934, 7))
        Me.TreeImages.Images.SetKeyName(2, LanguageRegistry.DecodeString(757235933, 4))
        Me.TreeImages.Images.SetKeyName(3, LanguageRegistry.DecodeString(757235933, 4))
        Me.StatusBar.Location = New System.Drawing.Point(0, 795)
        Me.StatusBar.Name = LanguageRegistry.DecodeString(757238836, 7)
        Me.StatusBar.Padding = New System.Windows.Forms.Padding(3)
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusPanel})
        Me.StatusBar.Size = New System.Drawing.Size(997, 40)
        Me.StatusBar.TabIndex = 1
        Me.StatusPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusPanel.Name = ObjectPrintPreview.DecodeResourceString(676698110, 8)
        Me.StatusPanel.Width = 10
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.Location = New System.Drawing.Point(3, 6)
        Me.HeaderLabel.Name = ViewPrinter.ResolveText(1555216280, 6)
        Me.HeaderLabel.Size = New System.Drawing.Size(40, 13)
        Me.HeaderLabel.TabIndex = 0
        Me.HeaderLabel.Text = EncodedStrings.LookupString(1149208239, 0)
        Me.ProfileCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProfileCombo.FormattingEnabled = True
        Me.ProfileCombo.Location = New System.Drawing.Point(6, 22)
        Me.ProfileCombo.Name = LanguageRegistry.DecodeString(757238829, 7)
        Me.ProfileCombo.Size = New System.Drawing.Size(613, 21)
        Me.ProfileCombo.TabIndex = 1
        Me.MainTabs.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.TabPage08)
        Me.MainTabs.Controls.Add(Me.GeneralTab)
        Me.MainTabs.Controls.Add(Me.NetworkTab)
        Me.MainTabs.Controls.Add(Me.TabPage31)
        Me.MainTabs.Controls.Add(Me.TabPage38)
        Me.MainTabs.Controls.Add(Me.AdvancedTab)
        Me.MainTabs.Controls.Add(Me.LoggingTab)
        Me.MainTabs.ItemSize = New System.Drawing.Size(64, 20)
        Me.MainTabs.Location = New System.Drawing.Point(3, 375)
        Me.MainTabs.Margin = New System.Windows.Forms.Padding(0)
        Me.MainTabs.Name = PrintPreviewBuilder2.DecodeString(1710162764, 7)
        Me.MainTabs.SelectedIndex = 1
        Me.MainTabs.Size = New System.Drawing.Size(340, 411)
        Me.MainTabs.TabIndex = 2
        Me.TabPage08.Controls.Add(Me.GroupBox49)
        Me.TabPage08.Controls.Add(Me.Label17)
        Me.TabPage08.Location = New System.Drawing.Point(4, 4)
        Me.TabPage08.Name = PrintPreviewBuilder2.DecodeString(1710162755, 1)
        Me.TabPage08.Size = New System.Drawing.Size(332, 383)
        Me.TabPage08.TabIndex = 0
        Me.TabPage08.Text = ObjectPrintPreview.DecodeResourceString(676698104, 5)
        Me.TabPage08.UseVisualStyleBackColor = True
        Me.GroupBox49.Controls.Add(Me.Label54)
        Me.GroupBox49.Controls.Add(Me.ColorPicker55)
        Me.GroupBox49.Controls.Add(Me.Label56)
        Me.GroupBox49.Controls.Add(Me.ColorPicker57)
        Me.GroupBox49.Controls.Add(Me.Label50)
        Me.GroupBox49.Controls.Add(Me.ColorPicker58)
        Me.GroupBox49.Controls.Add(Me.Label59)
        Me.GroupBox49.Controls.Add(Me.ListBox16)
        Me.GroupBox49.Controls.Add(Me.ToolBar09)
        Me.GroupBox49.Controls.Add(Me.ComboBox20)
        Me.GroupBox49.Controls.Add(Me.CheckBox19)
        Me.GroupBox49.Controls.Add(Me.Label13)
        Me.GroupBox49.Controls.Add(Me.ComboBox18)
        Me.GroupBox49.Controls.Add(Me.Label14)
        Me.GroupBox49.Controls.Add(Me.ColorPicker15)
        Me.GroupBox49.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox49.Font = New System.Drawing.Font(ObjectPrintPreview.DecodeResourceString(676699993, 5), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox49.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox49.Name = EncodedStrings.LookupString(1149208240, 4)
        Me.GroupBox49.Size = New System.Drawing.Size(332, 383)
        Me.GroupBox49.TabIndex = 17
        Me.GroupBox49.TabStop = False
        Me.GroupBox49.Text = ObjectPrintPreview.DecodeResourceString(676698109, 0)
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(162, 246)
        Me.Label54.Name = ObjectPrintPreview.DecodeString(273803158, 0)
        Me.Label54.Size = New System.Drawing.Size(41, 13)
        Me.Label54.TabIndex = 25
        Me.Label54.Text = LanguageRegistry.DecodeString(757238819, 5)
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ColorPicker55.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorPicker55.Location = New System.Drawing.Point(165, 262)
        Me.ColorPicker55.Name = EncodedStrings.LookupString(1149208255, 6)
        Me.ColorPicker55.Size = New System.Drawing.Size(150, 23)
        Me.ColorPicker55.TabIndex = 26
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(12, 333)
        Me.Label56.Name = ObjectPrintPreview.DecodeString(273803199, 5)
        Me.Label56.Size = New System.Drawing.Size(67, 13)
        Me.Label56.TabIndex = 24
        Me.Label56.Text = LanguageRegistry.DecodeString(757238803, 3)
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ColorPicker57.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorPicker57.Location = New System.Drawing.Point(15, 349)
        Me.ColorPicker57.Name = ObjectPrintPreview.DecodeResourceString(676698093, 8)
        Me.ColorPicker57.Size = New System.Drawing.Size(144, 23)
        Me.ColorPicker57.TabIndex = 23
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(12, 246)
        Me.Label50.Name = ObjectPrintPreview.DecodeString(273803205, 7)
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(58, 13)
        Me.Label50.TabIndex = 17
        Me.Label50.Text = ObjectPrintPreview.DecodeResourceString(676698013, 0)
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ColorPicker58.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorPicker58.Location = New System.Drawing.Point(15, 307)
        Me.ColorPicker58.Name = ViewPrinter.ResolveText(1555216266, 7)
        Me.ColorPicker58.Size = New System.Drawing.Size(144, 23)
        Me.ColorPicker58.TabIndex = 22
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(12, 291)
        Me.Label59.Name = ObjectPrintPreview.DecodeResourceString(676697996, 3)
        Me.Label59.Size = New System.Drawing.Size(45, 13)
        Me.Label59.TabIndex = 21
        Me.Label59.Text = EncodedStrings.LookupString(1149208210, 6)
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ListBox16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox16.BackColor = System.Drawing.SystemColors.Window
        Me.ListBox16.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListBox16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListBox16.FormattingEnabled = True
        Me.ListBox16.Location = New System.Drawing.Point(15, 23)
        Me.ListBox16.Name = LanguageRegistry.DecodeString(757238797, 3)
        Me.ListBox16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListBox16.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox16.Size = New System.Drawing.Size(300, 173)
        Me.ListBox16.TabIndex = 1
        Me.ToolBar09.AutoSize = False
        Me.ToolBar09.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton10, Me.ToolBarButton11, Me.ToolBarButton12})
        Me.ToolBar09.ButtonSize = New System.Drawing.Size(23, 22)
        Me.ToolBar09.Divider = False
        Me.ToolBar09.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar09.DropDownArrows = True
        Me.ToolBar09.ImageList = Me.ToolbarImages
        Me.ToolBar09.Location = New System.Drawing.Point(227, 217)
        Me.ToolBar09.Name = PrintPreviewBuilder2.DecodeString(1710162773, 6)
        Me.ToolBar09.ShowToolTips = True
        Me.ToolBar09.Size = New System.Drawing.Size(88, 24)
        Me.ToolBar09.TabIndex = 8
        Me.ToolBar09.Wrappable = False
        Me.ToolBarButton10.ImageIndex = 0
        Me.ToolBarButton10.Name = EncodedStrings.LookupString(1149208218, 0)
        Me.ToolBarButton10.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton10.Tag = ObjectPrintPreview.DecodeResourceString(676699954, 0)
        Me.ToolBarButton11.ImageIndex = 4
        Me.ToolBarButton11.Name = EncodedStrings.LookupString(1149208423, 7)
        Me.ToolBarButton11.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton11.Tag = ViewPrinter.ResolveText(1555218124, 8)
        Me.ToolBarButton12.ImageIndex = 14
        Me.ToolBarButton12.Name = PrintPreviewBuilder2.DecodeString(1710162854, 6)
        Me.ToolBarButton12.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.ToolBarButton12.Tag = EncodedStrings.LookupString(1149209368, 5)
        Me.ComboBox20.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox20.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox20.FormattingEnabled = True
        Me.ComboBox20.Location = New System.Drawing.Point(15, 217)
        Me.ComboBox20.Name = ObjectPrintPreview.DecodeResourceString(676698042, 7)
        Me.ComboBox20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox20.Size = New System.Drawing.Size(144, 21)
        Me.ComboBox20.Sorted = True
        Me.ComboBox20.TabIndex = 4
        Me.CheckBox19.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox19.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox19.Location = New System.Drawing.Point(165, 307)
        Me.CheckBox19.Name = LanguageRegistry.DecodeString(757239288, 5)
        Me.CheckBox19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox19.Size = New System.Drawing.Size(134, 18)
        Me.CheckBox19.TabIndex = 16
        Me.CheckBox19.Text = ObjectPrintPreview.DecodeResourceString(676698031, 0)
        Me.CheckBox19.UseVisualStyleBackColor = False
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(12, 204)
        Me.Label13.Name = ObjectPrintPreview.DecodeString(273803222, 7)
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(38, 13)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = LanguageRegistry.DecodeString(757238506, 2)
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ComboBox18.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox18.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox18.FormattingEnabled = True
        Me.ComboBox18.Location = New System.Drawing.Point(165, 217)
        Me.ComboBox18.Name = ObjectPrintPreview.DecodeResourceString(676697937, 8)
        Me.ComboBox18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox18.Size = New System.Drawing.Size(52, 21)
        Me.ComboBox18.TabIndex = 7
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(162, 204)
        Me.Label14.Name = ObjectPrintPreview.DecodeString(273803241, 6)
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(30, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = LanguageRegistry.DecodeString(757239267, 6)
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ColorPicker15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorPicker15.Location = New System.Drawing.Point(15, 262)
        Me.ColorPicker15.Name = ObjectPrintPreview.DecodeResourceString(676697923, 8)
        Me.ColorPicker15.Size = New System.Drawing.Size(144, 23)
        Me.ColorPicker15.TabIndex = 11
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(174, 241)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0)
        Me.Label17.Name = ObjectPrintPreview.DecodeResourceString(676697978, 4)
        Me.Label17.Size = New System.Drawing.Size(34, 13)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = EncodedStrings.LookupString(1149208436, 0)
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.GeneralTab.Controls.Add(Me.GroupBox51)
        Me.GeneralTab.Location = New System.Drawing.Point(4, 4)
        Me.GeneralTab.Name = ObjectPrintPreview.DecodeString(273803258, 7)
        Me.GeneralTab.Size = New System.Drawing.Size(332, 383)
        Me.GeneralTab.TabIndex = 1
        Me.GeneralTab.Text = PrintPreviewBuilder2.DecodeString(1710162871, 6)
        Me.GeneralTab.UseVisualStyleBackColor = True
        Me.GroupBox51.Controls.Add(Me.Label52)
        Me.GroupBox51.Controls.Add(Me.ThemeCombo)
        Me.GroupBox51.Controls.Add(Me.SecurityGroup)
        Me.GroupBox51.Controls.Add(Me.OptionsGroup)
        Me.GroupBox51.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox51.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox51.Name = ObjectPrintPreview.DecodeResourceString(676697957, 0)
        Me.GroupBox51.Size = New System.Drawing.Size(332, 383)
        Me.GroupBox51.TabIndex = 15
        Me.GroupBox51.TabStop = False
        Me.GroupBox51.Text = PrintPreviewBuilder2.DecodeString(1710162820, 7)
        Me.Label52.Location = New System.Drawing.Point(20, 24)
        Me.Label52.Name = PrintPreviewBuilder2.DecodeString(1710162838, 8)
        Me.Label52.Size = New System.Drawing.Size(77, 18)
        Me.Label52.TabIndex = 17
        Me.Label52.Text = ViewPrinter.ResolveText(1555216379, 4)
        Me.ThemeCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThemeCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ThemeCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ThemeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ThemeCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ThemeCombo.FormattingEnabled = True
        Me.ThemeCombo.ItemHeight = 13
        Me.ThemeCombo.Location = New System.Drawing.Point(101, 21)
        Me.ThemeCombo.Name = PrintPreviewBuilder2.DecodeString(1710162919, 8)
        Me.ThemeCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ThemeCombo.Size = New System.Drawing.Size(219, 21)
        Me.ThemeCombo.TabIndex = 0
        Me.SecurityGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityGroup.Controls.Add(Me.LogoPicture)
        Me.SecurityGroup.Controls.Add(Me.FirstRadio)
        Me.SecurityGroup.Controls.Add(Me.SecondRadio)
        Me.SecurityGroup.Controls.Add(Me.PreviewPicture)
        Me.SecurityGroup.Location = New System.Drawing.Point(10, 54)
        Me.SecurityGroup.Name = EncodedStrings.LookupString(1149208446, 5)
        Me.SecurityGroup.Size = New System.Drawing.Size(310, 66)
        Me.SecurityGroup.TabIndex = 1
        Me.SecurityGroup.TabStop = False
        Me.SecurityGroup.Text = EncodedStrings.LookupString(1149208386, 8)
        Me.LogoPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.LogoPicture.Image = CType(resources.GetObject(PrintPreviewBuilder2.DecodeString(1710162938, 5)), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(188, 19)
        Me.LogoPicture.Name = LanguageRegistry.DecodeString(757239260, 1)
        Me.LogoPicture.Size = New System.Drawing.Size(32, 36)
        Me.LogoPicture.TabIndex = 195
        Me.LogoPicture.TabStop = False
        Me.FirstRadio.AutoSize = True
        Me.FirstRadio.Location = New System.Drawing.Point(91, 19)
        Me.FirstRadio.Name = ObjectPrintPreview.DecodeString(273802759, 6)
        Me.FirstRadio.Size = New System.Drawing.Size(58, 17)
        Me.FirstRadio.TabIndex = 0
        Me.FirstRadio.Text = PrintPreviewBuilder2.DecodeString(1710162910, 6)
        Me.FirstRadio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.SecondRadio.AutoSize = True
        Me.SecondRadio.Location = New System.Drawing.Point(91, 42)
        Me.SecondRadio.Name = ObjectPrintPreview.DecodeResourceString(676697877, 1)
        Me.SecondRadio.Size = New System.Drawing.Size(78, 17)
        Me.SecondRadio.TabIndex = 1
        Me.SecondRadio.Text = ObjectPrintPreview.DecodeString(273802795, 1)
        Me.PreviewPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.PreviewPicture.Image = CType(resources.GetObject(EncodedStrings.LookupString(1149208415, 4)), System.Drawing.Image)
        Me.PreviewPicture.Location = New System.Drawing.Point(188, 19)
        Me.PreviewPicture.Name = PrintPreviewBuilder2.DecodeString(1710162901, 0)
        Me.PreviewPicture.Size = New System.Drawing.Size(32, 32)
        Me.PreviewPicture.TabIndex = 194
        Me.PreviewPicture.TabStop = False
        Me.PreviewPicture.Visible = False
        Me.OptionsGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsGroup.Controls.Add(Me.PathLabel)
        Me.OptionsGroup.Controls.Add(Me.LanguageCombo)
        Me.OptionsGroup.Controls.Add(Me.PortUpDown)
        Me.OptionsGroup.Controls.Add(Me.TimeoutLabel)
        Me.OptionsGroup.Controls.Add(Me.NoteLabel)
        Me.OptionsGroup.Controls.Add(Me.NoteTitleLabel)
        Me.OptionsGroup.Controls.Add(Me.DescriptionLabel)
        Me.OptionsGroup.Controls.Add(Me.RetryUpDown)
        Me.OptionsGroup.Controls.Add(Me.DelayUpDown)
        Me.OptionsGroup.Controls.Add(Me.IntervalUpDown)
        Me.OptionsGroup.Location = New System.Drawing.Point(10, 126)
        Me.OptionsGroup.Name = LanguageRegistry.DecodeString(757239236, 0)
        Me.OptionsGroup.Size = New System.Drawing.Size(310, 112)
        Me.OptionsGroup.TabIndex = 2
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = LanguageRegistry.DecodeString(757239217, 6)
        Me.PathLabel.AutoSize = True
        Me.PathLabel.Location = New System.Drawing.Point(10, 24)
        Me.PathLabel.Name = ObjectPrintPreview.DecodeResourceString(676697858, 8)
        Me.PathLabel.Size = New System.Drawing.Size(59, 13)
        Me.PathLabel.TabIndex = 0
        Me.PathLabel.Text = ObjectPrintPreview.DecodeString(273802791, 1)
        Me.LanguageCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LanguageCombo.FormattingEnabled = True
        Me.LanguageCombo.Location = New System.Drawing.Point(91, 24)
        Me.LanguageCombo.Name = LanguageRegistry.DecodeString(757239207, 7)
        Me.LanguageCombo.Size = New System.Drawing.Size(198, 21)
        Me.LanguageCombo.TabIndex = 1
        Me.PortUpDown.DecimalPlaces = 2
        Me.PortUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.PortUpDown.Location = New System.Drawing.Point(91, 51)
        Me.PortUpDown.Maximum = New Decimal(New Integer() {51, 0, 0, 65536})
        Me.PortUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.PortUpDown.Name = ViewPrinter.ResolveText(1555216357, 8)
        Me.PortUpDown.Size = New System.Drawing.Size(57, 20)
        Me.PortUpDown.TabIndex = 3
        Me.PortUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PortUpDown.ThousandsSeparator = True
        Me.PortUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TimeoutLabel.AutoSize = True
        Me.TimeoutLabel.Location = New System.Drawing.Point(10, 78)
        Me.TimeoutLabel.Name = LanguageRegistry.DecodeString(757239186, 5)
        Me.TimeoutLabel.Size = New System.Drawing.Size(41, 13)
        Me.TimeoutLabel.TabIndex = 6
        Me.TimeoutLabel.Text = ViewPrinter.ResolveText(1555216337, 3)
        Me.TimeoutLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NoteLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Location = New System.Drawing.Point(192, 80)
        Me.NoteLabel.Name = EncodedStrings.LookupString(1149208379, 0)
        Me.NoteLabel.Size = New System.Drawing.Size(35, 13)
        Me.NoteLabel.TabIndex = 9
        Me.NoteLabel.Text = ObjectPrintPreview.DecodeResourceString(676697914, 7)
        Me.NoteTitleLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoteTitleLabel.AutoSize = True
        Me.NoteTitleLabel.Location = New System.Drawing.Point(192, 54)
        Me.NoteTitleLabel.Name = ObjectPrintPreview.DecodeResourceString(676697894, 4)
        Me.NoteTitleLabel.Size = New System.Drawing.Size(28, 13)
        Me.NoteTitleLabel.TabIndex = 4
        Me.NoteTitleLabel.Text = ObjectPrintPreview.DecodeString(273802805, 6)
        Me.NoteTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Location = New System.Drawing.Point(10, 53)
        Me.DescriptionLabel.Name = LanguageRegistry.DecodeString(757239167, 6)
        Me.DescriptionLabel.Size = New System.Drawing.Size(29, 13)
        Me.DescriptionLabel.TabIndex = 2
        Me.DescriptionLabel.Text = ViewPrinter.ResolveText(1555216325, 1)
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.RetryUpDown.DecimalPlaces = 2
        Me.RetryUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.RetryUpDown.Location = New System.Drawing.Point(91, 80)
        Me.RetryUpDown.Maximum = New Decimal(New Integer() {51, 0, 0, 65536})
        Me.RetryUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.RetryUpDown.Name = LanguageRegistry.DecodeString(757239153, 7)
        Me.RetryUpDown.Size = New System.Drawing.Size(57, 20)
        Me.RetryUpDown.TabIndex = 8
        Me.RetryUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RetryUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.DelayUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DelayUpDown.DecimalPlaces = 2
        Me.DelayUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.DelayUpDown.Location = New System.Drawing.Point(233, 78)
        Me.DelayUpDown.Maximum = New Decimal(New Integer() {51, 0, 0, 65536})
        Me.DelayUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.DelayUpDown.Name = ObjectPrintPreview.DecodeString(273802830, 5)
        Me.DelayUpDown.Size = New System.Drawing.Size(57, 20)
        Me.DelayUpDown.TabIndex = 7
        Me.DelayUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DelayUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.IntervalUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IntervalUpDown.DecimalPlaces = 2
        Me.IntervalUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.IntervalUpDown.Location = New System.Drawing.Point(233, 52)
        Me.IntervalUpDown.Maximum = New Decimal(New Integer() {51, 0, 0, 65536})
        Me.IntervalUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.IntervalUpDown.Name = LanguageRegistry.DecodeString(757239134, 6)
        Me.IntervalUpDown.Size = New System.Drawing.Size(57, 20)
        Me.IntervalUpDown.TabIndex = 5
        Me.IntervalUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.IntervalUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NetworkTab.Controls.Add(Me.GroupBox53)
        Me.NetworkTab.Location = New System.Drawing.Point(4, 4)
        Me.NetworkTab.Name = PrintPreviewBuilder2.DecodeString(1710161975, 4)
        Me.NetworkTab.Size = New System.Drawing.Size(332, 383)
        Me.NetworkTab.TabIndex = 2
        Me.NetworkTab.Text = ObjectPrintPreview.DecodeResourceString(676697306, 8)
        Me.NetworkTab.UseVisualStyleBackColor = True
        Me.GroupBox53.Controls.Add(Me.FooterGroup)
        Me.GroupBox53.Controls.Add(Me.ButtonGroup)
        Me.GroupBox53.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox53.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox53.Name = PrintPreviewBuilder2.DecodeString(1710161926, 3)
        Me.GroupBox53.Size = New System.Drawing.Size(332, 383)
        Me.GroupBox53.TabIndex = 2
        Me.GroupBox53.TabStop = False
        Me.GroupBox53.Text = ViewPrinter.ResolveText(1555216330, 7)
        Me.FooterGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FooterGroup.BackColor = System.Drawing.Color.Transparent
        Me.FooterGroup.Controls.Add(Me.ColorCombo)
        Me.FooterGroup.Controls.Add(Me.BorderCombo)
        Me.FooterGroup.Controls.Add(Me.AlignCombo)
        Me.FooterGroup.Controls.Add(Me.AlignLabel)
        Me.FooterGroup.Controls.Add(Me.Label01)
        Me.FooterGroup.Controls.Add(Me.Label02)
        Me.FooterGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FooterGroup.Location = New System.Drawing.Point(10, 24)
        Me.FooterGroup.Name = ViewPrinter.ResolveText(1555216184, 0)
        Me.FooterGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FooterGroup.Size = New System.Drawing.Size(310, 99)
        Me.FooterGroup.TabIndex = 0
        Me.FooterGroup.TabStop = False
        Me.FooterGroup.Text = EncodedStrings.LookupString(1149208208, 4)
        Me.ColorCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ColorCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ColorCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ColorCombo.FormattingEnabled = True
        Me.ColorCombo.Location = New System.Drawing.Point(91, 44)
        Me.ColorCombo.Name = ObjectPrintPreview.DecodeString(273802836, 8)
        Me.ColorCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ColorCombo.Size = New System.Drawing.Size(208, 21)
        Me.ColorCombo.TabIndex = 3
        Me.ColorCombo.Text = ObjectPrintPreview.DecodeString(273802847, 3)
        Me.BorderCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BorderCombo.BackColor = System.Drawing.SystemColors.Window
        Me.BorderCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BorderCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BorderCombo.FormattingEnabled = True
        Me.BorderCombo.Location = New System.Drawing.Point(91, 68)
        Me.BorderCombo.Name = ObjectPrintPreview.DecodeString(273802857, 7)
        Me.BorderCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BorderCombo.Size = New System.Drawing.Size(208, 21)
        Me.BorderCombo.Sorted = True
        Me.BorderCombo.TabIndex = 5
        Me.BorderCombo.Text = ObjectPrintPreview.DecodeString(273802854, 8)
        Me.AlignCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AlignCombo.BackColor = System.Drawing.SystemColors.Window
        Me.AlignCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.AlignCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AlignCombo.FormattingEnabled = True
        Me.AlignCombo.Location = New System.Drawing.Point(91, 20)
        Me.AlignCombo.Name = EncodedStrings.LookupString(1149208332, 6)
        Me.AlignCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AlignCombo.Size = New System.Drawing.Size(208, 21)
        Me.AlignCombo.Sorted = True
        Me.AlignCombo.TabIndex = 1
        Me.AlignLabel.AutoSize = True
        Me.AlignLabel.BackColor = System.Drawing.Color.Transparent
        Me.AlignLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.AlignLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AlignLabel.Location = New System.Drawing.Point(14, 70)
        Me.AlignLabel.Name = EncodedStrings.LookupString(1149208349, 7)
        Me.AlignLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AlignLabel.Size = New System.Drawing.Size(32, 13)
        Me.AlignLabel.TabIndex = 4
        Me.AlignLabel.Text = LanguageRegistry.DecodeString(757236294, 3)
        Me.AlignLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label01.AutoSize = True
        Me.Label01.BackColor = System.Drawing.Color.Transparent
        Me.Label01.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label01.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label01.Location = New System.Drawing.Point(14, 46)
        Me.Label01.Name = ObjectPrintPreview.DecodeResourceString(676697287, 5)
        Me.Label01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label01.Size = New System.Drawing.Size(38, 13)
        Me.Label01.TabIndex = 2
        Me.Label01.Text = EncodedStrings.LookupString(1149209273, 0)
        Me.Label01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label02.AutoSize = True
        Me.Label02.BackColor = System.Drawing.Color.Transparent
        Me.Label02.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label02.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label02.Location = New System.Drawing.Point(14, 24)
        Me.Label02.Name = EncodedStrings.LookupString(1149208554, 3)
        Me.Label02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label02.Size = New System.Drawing.Size(25, 13)
        Me.Label02.TabIndex = 0
        Me.Label02.Text = ViewPrinter.ResolveText(1555218173, 5)
        Me.Label02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonGroup.BackColor = System.Drawing.Color.Transparent
        Me.ButtonGroup.Controls.Add(Me.ScaleCombo)
        Me.ButtonGroup.Controls.Add(Me.FontCombo)
        Me.ButtonGroup.Controls.Add(Me.SizeCombo)
        Me.ButtonGroup.Controls.Add(Me.CaptionLabel)
        Me.ButtonGroup.Controls.Add(Me.SubtitleLabel)
        Me.ButtonGroup.Controls.Add(Me.FooterLabel)
        Me.ButtonGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonGroup.Location = New System.Drawing.Point(10, 138)
        Me.ButtonGroup.Name = LanguageRegistry.DecodeString(757239118, 6)
        Me.ButtonGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonGroup.Size = New System.Drawing.Size(310, 98)
        Me.ButtonGroup.TabIndex = 1
        Me.ButtonGroup.TabStop = False
        Me.ButtonGroup.Text = ObjectPrintPreview.DecodeResourceString(676697329, 1)
        Me.ScaleCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScaleCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ScaleCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ScaleCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ScaleCombo.FormattingEnabled = True
        Me.ScaleCombo.Location = New System.Drawing.Point(91, 44)
        Me.ScaleCombo.Name = ObjectPrintPreview.DecodeResourceString(676697314, 4)
        Me.ScaleCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScaleCombo.Size = New System.Drawing.Size(208, 21)
        Me.ScaleCombo.Sorted = True
        Me.ScaleCombo.TabIndex = 3
        Me.ScaleCombo.Text = ObjectPrintPreview.DecodeResourceString(676697313, 7)
        Me.FontCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FontCombo.BackColor = System.Drawing.SystemColors.Window
        Me.FontCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.FontCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FontCombo.FormattingEnabled = True
        Me.FontCombo.Location = New System.Drawing.Point(91, 20)
        Me.FontCombo.Name = ViewPrinter.ResolveText(1555216172, 0)
        Me.FontCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FontCombo.Size = New System.Drawing.Size(208, 21)
        Me.FontCombo.Sorted = True
        Me.FontCombo.TabIndex = 1
        Me.FontCombo.Text = ViewPrinter.ResolveText(1555216171, 7)
        Me.SizeCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SizeCombo.BackColor = System.Drawing.SystemColors.Window
        Me.SizeCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.SizeCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SizeCombo.FormattingEnabled = True
        Me.SizeCombo.Location = New System.Drawing.Point(91, 68)
        Me.SizeCombo.Name = ObjectPrintPreview.DecodeString(273802875, 4)
        Me.SizeCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeCombo.Size = New System.Drawing.Size(208, 21)
        Me.SizeCombo.Sorted = True
        Me.SizeCombo.TabIndex = 5
        Me.SizeCombo.Text = ObjectPrintPreview.DecodeString(273802875, 4)
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CaptionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CaptionLabel.Location = New System.Drawing.Point(14, 47)
        Me.CaptionLabel.Name = ViewPrinter.ResolveText(1555216148, 8)
        Me.CaptionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CaptionLabel.Size = New System.Drawing.Size(38, 13)
        Me.CaptionLabel.TabIndex = 2
        Me.CaptionLabel.Text = EncodedStrings.LookupString(1149209276, 5)
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubtitleLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.SubtitleLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SubtitleLabel.Location = New System.Drawing.Point(14, 24)
        Me.SubtitleLabel.Name = PrintPreviewBuilder2.DecodeString(1710162028, 3)
        Me.SubtitleLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SubtitleLabel.Size = New System.Drawing.Size(25, 13)
        Me.SubtitleLabel.TabIndex = 0
        Me.SubtitleLabel.Text = ViewPrinter.ResolveText(1555218175, 7)
        Me.SubtitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FooterLabel.AutoSize = True
        Me.FooterLabel.BackColor = System.Drawing.Color.Transparent
        Me.FooterLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FooterLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FooterLabel.Location = New System.Drawing.Point(14, 71)
        Me.FooterLabel.Name = ViewPrinter.ResolveText(1555216140, 2)
        Me.FooterLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FooterLabel.Size = New System.Drawing.Size(32, 13)
        Me.FooterLabel.TabIndex = 4
        Me.FooterLabel.Text = LanguageRegistry.DecodeString(757236289, 4)
        Me.FooterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage31.Controls.Add(Me.GroupBox32)
        Me.TabPage31.Location = New System.Drawing.Point(4, 4)
        Me.TabPage31.Name = EncodedStrings.LookupString(1149208571, 2)
        Me.TabPage31.Size = New System.Drawing.Size(332, 383)
        Me.TabPage31.TabIndex = 5
        Me.TabPage31.Text = LanguageRegistry.DecodeString(757239109, 1)
        Me.TabPage31.UseVisualStyleBackColor = True
        Me.GroupBox32.Controls.Add(Me.CheckBox33)
        Me.GroupBox32.Controls.Add(Me.TextBox34)
        Me.GroupBox32.Controls.Add(Me.CheckBox35)
        Me.GroupBox32.Controls.Add(Me.Label36)
        Me.GroupBox32.Controls.Add(Me.Button37)
        Me.GroupBox32.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox32.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox32.Name = ObjectPrintPreview.DecodeResourceString(676697244, 8)
        Me.GroupBox32.Size = New System.Drawing.Size(332, 383)
        Me.GroupBox32.TabIndex = 12
        Me.GroupBox32.TabStop = False
        Me.GroupBox32.Text = PrintPreviewBuilder2.DecodeString(1710162042, 5)
        Me.CheckBox33.AutoSize = True
        Me.CheckBox33.Location = New System.Drawing.Point(24, 91)
        Me.CheckBox33.Name = LanguageRegistry.DecodeString(757239089, 2)
        Me.CheckBox33.Size = New System.Drawing.Size(194, 17)
        Me.CheckBox33.TabIndex = 12
        Me.CheckBox33.Text = LanguageRegistry.DecodeString(757239070, 1)
        Me.CheckBox33.UseVisualStyleBackColor = True
        Me.TextBox34.AcceptsReturn = True
        Me.TextBox34.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox34.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox34.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox34.Location = New System.Drawing.Point(24, 66)
        Me.TextBox34.MaxLength = 0
        Me.TextBox34.Name = ViewPrinter.ResolveText(1555216251, 2)
        Me.TextBox34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox34.Size = New System.Drawing.Size(266, 20)
        Me.TextBox34.TabIndex = 1
        Me.CheckBox35.AutoSize = True
        Me.CheckBox35.Location = New System.Drawing.Point(10, 24)
        Me.CheckBox35.Name = EncodedStrings.LookupString(1149208541, 8)
        Me.CheckBox35.Size = New System.Drawing.Size(115, 17)
        Me.CheckBox35.TabIndex = 10
        Me.CheckBox35.Text = ObjectPrintPreview.DecodeResourceString(676697221, 1)
        Me.CheckBox35.UseVisualStyleBackColor = True
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(24, 48)
        Me.Label36.Name = ObjectPrintPreview.DecodeString(273802888, 8)
        Me.Label36.Size = New System.Drawing.Size(52, 13)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = EncodedStrings.LookupString(1149207865, 7)
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button37.BackColor = System.Drawing.SystemColors.Control
        Me.Button37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button37.Location = New System.Drawing.Point(300, 66)
        Me.Button37.Name = ObjectPrintPreview.DecodeString(273802912, 8)
        Me.Button37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button37.Size = New System.Drawing.Size(24, 21)
        Me.Button37.TabIndex = 2
        Me.Button37.Text = ObjectPrintPreview.DecodeResourceString(676698530, 8)
        Me.Button37.UseVisualStyleBackColor = False
        Me.TabPage38.Controls.Add(Me.GroupBox39)
        Me.TabPage38.Location = New System.Drawing.Point(4, 4)
        Me.TabPage38.Name = EncodedStrings.LookupString(1149208488, 7)
        Me.TabPage38.Size = New System.Drawing.Size(332, 383)
        Me.TabPage38.TabIndex = 6
        Me.TabPage38.Text = LanguageRegistry.DecodeString(757239543, 5)
        Me.TabPage38.UseVisualStyleBackColor = True
        Me.GroupBox39.Controls.Add(Me.CheckBox40)
        Me.GroupBox39.Controls.Add(Me.TextBox41)
        Me.GroupBox39.Controls.Add(Me.Button42)
        Me.GroupBox39.Controls.Add(Me.Label43)
        Me.GroupBox39.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox39.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox39.Name = ViewPrinter.ResolveText(1555216212, 5)
        Me.GroupBox39.Size = New System.Drawing.Size(332, 383)
        Me.GroupBox39.TabIndex = 13
        Me.GroupBox39.TabStop = False
        Me.GroupBox39.Text = LanguageRegistry.DecodeString(757239535, 1)
        Me.CheckBox40.AutoSize = True
        Me.CheckBox40.Location = New System.Drawing.Point(10, 24)
        Me.CheckBox40.Name = ObjectPrintPreview.DecodeResourceString(676697268, 4)
        Me.CheckBox40.Size = New System.Drawing.Size(113, 17)
        Me.CheckBox40.TabIndex = 6
        Me.CheckBox40.Text = ObjectPrintPreview.DecodeString(273802930, 2)
        Me.CheckBox40.UseVisualStyleBackColor = True
        Me.TextBox41.AcceptsReturn = True
        Me.TextBox41.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox41.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox41.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox41.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox41.Location = New System.Drawing.Point(24, 66)
        Me.TextBox41.MaxLength = 0
        Me.TextBox41.Name = PrintPreviewBuilder2.DecodeString(1710161997, 1)
        Me.TextBox41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox41.Size = New System.Drawing.Size(266, 20)
        Me.TextBox41.TabIndex = 4
        Me.Button42.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button42.BackColor = System.Drawing.SystemColors.Control
        Me.Button42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button42.Location = New System.Drawing.Point(300, 66)
        Me.Button42.Name = ViewPrinter.ResolveText(1555216194, 4)
        Me.Button42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button42.Size = New System.Drawing.Size(24, 21)
        Me.Button42.TabIndex = 5
        Me.Button42.Text = ObjectPrintPreview.DecodeResourceString(676698543, 5)
        Me.Button42.UseVisualStyleBackColor = False
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(24, 48)
        Me.Label43.Name = ObjectPrintPreview.DecodeResourceString(676697261, 0)
        Me.Label43.Size = New System.Drawing.Size(52, 13)
        Me.Label43.TabIndex = 3
        Me.Label43.Text = EncodedStrings.LookupString(1149207865, 7)
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AdvancedTab.Controls.Add(Me.GroupBox44)
        Me.AdvancedTab.Location = New System.Drawing.Point(4, 4)
        Me.AdvancedTab.Name = ViewPrinter.ResolveText(1555214525, 4)
        Me.AdvancedTab.Size = New System.Drawing.Size(332, 383)
        Me.AdvancedTab.TabIndex = 3
        Me.AdvancedTab.Text = ViewPrinter.ResolveText(1555218282, 0)
        Me.AdvancedTab.UseVisualStyleBackColor = True
        Me.GroupBox44.Controls.Add(Me.CheckBox45)
        Me.GroupBox44.Controls.Add(Me.NumericUpDown46)
        Me.GroupBox44.Controls.Add(Me.CheckBox47)
        Me.GroupBox44.Controls.Add(Me.CheckBox48)
        Me.GroupBox44.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox44.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox44.Name = LanguageRegistry.DecodeString(757239511, 7)
        Me.GroupBox44.Size = New System.Drawing.Size(332, 383)
        Me.GroupBox44.TabIndex = 0
        Me.GroupBox44.TabStop = False
        Me.GroupBox44.Text = ObjectPrintPreview.DecodeString(273802944, 3)
        Me.CheckBox45.AutoSize = True
        Me.CheckBox45.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CheckBox45.Location = New System.Drawing.Point(10, 47)
        Me.CheckBox45.Name = PrintPreviewBuilder2.DecodeString(1710162005, 0)
        Me.CheckBox45.Size = New System.Drawing.Size(87, 17)
        Me.CheckBox45.TabIndex = 11
        Me.CheckBox45.Text = ViewPrinter.ResolveText(1555214496, 8)
        Me.NumericUpDown46.Font = New System.Drawing.Font(ObjectPrintPreview.DecodeResourceString(676699992, 4), 9.0!)
        Me.NumericUpDown46.Location = New System.Drawing.Point(32, 93)
        Me.NumericUpDown46.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NumericUpDown46.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown46.Name = ViewPrinter.ResolveText(1555214493, 4)
        Me.NumericUpDown46.Size = New System.Drawing.Size(50, 21)
        Me.NumericUpDown46.TabIndex = 13
        Me.NumericUpDown46.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CheckBox47.AutoSize = True
        Me.CheckBox47.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox47.Checked = True
        Me.CheckBox47.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox47.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox47.Location = New System.Drawing.Point(10, 70)
        Me.CheckBox47.Name = EncodedStrings.LookupString(1149208505, 5)
        Me.CheckBox47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox47.Size = New System.Drawing.Size(238, 17)
        Me.CheckBox47.TabIndex = 12
        Me.CheckBox47.Text = PrintPreviewBuilder2.DecodeString(1710162080, 4)
        Me.CheckBox47.UseVisualStyleBackColor = False
        Me.CheckBox48.AutoSize = True
        Me.CheckBox48.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CheckBox48.Location = New System.Drawing.Point(10, 24)
        Me.CheckBox48.Name = ViewPrinter.ResolveText(1555214577, 4)
        Me.CheckBox48.Size = New System.Drawing.Size(145, 17)
        Me.CheckBox48.TabIndex = 10
        Me.CheckBox48.Text = ViewPrinter.ResolveText(1555214591, 5)
        Me.LoggingTab.Controls.Add(Me.GroupBox60)
        Me.LoggingTab.Location = New System.Drawing.Point(4, 4)
        Me.LoggingTab.Name = PrintPreviewBuilder2.DecodeString(1710162152, 3)
        Me.LoggingTab.Size = New System.Drawing.Size(332, 383)
        Me.LoggingTab.TabIndex = 4
        Me.LoggingTab.Text = ObjectPrintPreview.DecodeResourceString(676697156, 0)
        Me.LoggingTab.UseVisualStyleBackColor = True
        Me.GroupBox60.Controls.Add(Me.Label61)
        Me.GroupBox60.Controls.Add(Me.ItemList)
        Me.GroupBox60.Controls.Add(Me.GroupBox26)
        Me.GroupBox60.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox60.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox60.Name = EncodedStrings.LookupString(1149208464, 6)
        Me.GroupBox60.Size = New System.Drawing.Size(332, 383)
        Me.GroupBox60.TabIndex = 12
        Me.GroupBox60.TabStop = False
        Me.GroupBox60.Text = ViewPrinter.ResolveText(1555214557, 2)
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label61.Location = New System.Drawing.Point(10, 24)
        Me.Label61.Name = LanguageRegistry.DecodeString(757239501, 2)
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(38, 13)
        Me.Label61.TabIndex = 12
        Me.Label61.Text = LanguageRegistry.DecodeString(757238510, 6)
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ItemList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemList.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ItemList.CheckBoxes = True
        Me.ItemList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ItemColumn})
        Me.ItemList.Font = New System.Drawing.Font(ObjectPrintPreview.DecodeResourceString(676699988, 8), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.ItemList.GridLines = True
        Me.ItemList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ItemList.HideSelection = False
        Me.ItemList.Location = New System.Drawing.Point(13, 40)
        Me.ItemList.MultiSelect = False
        Me.ItemList.Name = EncodedStrings.LookupString(1149212774, 5)
        Me.ItemList.Size = New System.Drawing.Size(311, 228)
        Me.ItemList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ItemList.TabIndex = 0
        Me.ItemList.UseCompatibleStateImageBehavior = False
        Me.ItemList.View = System.Windows.Forms.View.Details
        Me.GroupBox26.Controls.Add(Me.ColorPicker27)
        Me.GroupBox26.Controls.Add(Me.Label29)
        Me.GroupBox26.Controls.Add(Me.Label28)
        Me.GroupBox26.Controls.Add(Me.ComboBox30)
        Me.GroupBox26.Location = New System.Drawing.Point(13, 274)
        Me.GroupBox26.Name = ObjectPrintPreview.DecodeString(273802974, 0)
        Me.GroupBox26.Size = New System.Drawing.Size(311, 87)
        Me.GroupBox26.TabIndex = 11
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = EncodedStrings.LookupString(1149212784, 0)
        Me.ColorPicker27.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorPicker27.Location = New System.Drawing.Point(88, 49)
        Me.ColorPicker27.Name = LanguageRegistry.DecodeString(757239480, 7)
        Me.ColorPicker27.Size = New System.Drawing.Size(154, 23)
        Me.ColorPicker27.TabIndex = 3
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label29.Location = New System.Drawing.Point(26, 25)
        Me.Label29.Name = LanguageRegistry.DecodeString(757239467, 5)
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(56, 13)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = LanguageRegistry.DecodeString(757236429, 7)
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label28.Location = New System.Drawing.Point(29, 50)
        Me.Label28.Name = PrintPreviewBuilder2.DecodeString(1710162174, 2)
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(31, 13)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = LanguageRegistry.DecodeString(757236438, 4)
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ComboBox30.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox30.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox30.FormattingEnabled = True
        Me.ComboBox30.Location = New System.Drawing.Point(88, 22)
        Me.ComboBox30.Name = ObjectPrintPreview.DecodeResourceString(676697206, 8)
        Me.ComboBox30.Size = New System.Drawing.Size(154, 21)
        Me.ComboBox30.TabIndex = 1
        Me.Label07.AutoSize = True
        Me.Label07.Location = New System.Drawing.Point(3, 49)
        Me.Label07.Name = ObjectPrintPreview.DecodeResourceString(676697197, 5)
        Me.Label07.Size = New System.Drawing.Size(48, 13)
        Me.Label07.TabIndex = 2
        Me.Label07.Text = ObjectPrintPreview.DecodeString(273802989, 1)
        Me.LayoutPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayoutPanel.AutoSize = True
        Me.LayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutPanel.ColumnCount = 2
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.LayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.LayoutPanel.Location = New System.Drawing.Point(985, 830)
        Me.LayoutPanel.Name = ObjectPrintPreview.DecodeString(273805027, 0)
        Me.LayoutPanel.RowCount = 1
        Me.LayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.LayoutPanel.Size = New System.Drawing.Size(0, 0)
        Me.LayoutPanel.TabIndex = 3
        Me.ImageList03.ImageStream = CType(resources.GetObject(EncodedStrings.LookupString(1149212736, 5)), System.Windows.Forms.ImageListStreamer)
        Me.ImageList03.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList03.Images.SetKeyName(0, LanguageRegistry.DecodeString(757235929, 0))
        Me.ImageList03.Images.SetKeyName(1, LanguageRegistry.DecodeString(757235928, 1))
        Me.ImageList03.Images.SetKeyName(2, LanguageRegistry.DecodeString(757235929, 0))
        Me.ImageList03.Images.SetKeyName(3, LanguageRegistry.DecodeString(757235928, 1))
        Me.ImageList03.Images.SetKeyName(4, LanguageRegistry.DecodeString(757235931, 2))
        Me.ImageList03.Images.SetKeyName(5, LanguageRegistry.DecodeString(757235921, 8))
        Me.Button04.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button04.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button04.ImageIndex = 3
        Me.Button04.ImageList = Me.ImageList03
        Me.Button04.Location = New System.Drawing.Point(17, 804)
        Me.Button04.Name = ViewPrinter.ResolveText(1555214534, 8)
        Me.Button04.Size = New System.Drawing.Size(80, 26)
        Me.Button04.TabIndex = 10
        Me.Button04.Text = PrintPreviewBuilder2.DecodeString(1710162116, 2)
        Me.Button04.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button04.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button05.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button05.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button05.ImageIndex = 2
        Me.Button05.ImageList = Me.ImageList03
        Me.Button05.Location = New System.Drawing.Point(103, 804)
        Me.Button05.Name = ObjectPrintPreview.DecodeString(273802980, 3)
        Me.Button05.Size = New System.Drawing.Size(80, 26)
        Me.Button05.TabIndex = 11
        Me.Button05.Text = LanguageRegistry.DecodeString(757239440, 3)
        Me.Button05.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button05.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.TreeView21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TreeView21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.TreeView21.Location = New System.Drawing.Point(3, 23)
        Me.TreeView21.Name = PrintPreviewBuilder2.DecodeString(1710162130, 3)
        Me.TreeView21.Size = New System.Drawing.Size(340, 344)
        Me.TreeView21.TabIndex = 0
        Me.Panel22.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel22.Controls.Add(Me.Label23)
        Me.Panel22.Controls.Add(Me.MainTabs)
        Me.Panel22.Controls.Add(Me.TreeView21)
        Me.Panel22.Location = New System.Drawing.Point(10, 3)
        Me.Panel22.Name = PrintPreviewBuilder2.DecodeString(1710162216, 4)
        Me.Panel22.Size = New System.Drawing.Size(346, 786)
        Me.Panel22.TabIndex = 12
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(2, 6)
        Me.Label23.Name = ViewPrinter.ResolveText(1555214395, 2)
        Me.Label23.Size = New System.Drawing.Size(46, 13)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = EncodedStrings.LookupString(1149212718, 8)
        Me.Panel24.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel24.Controls.Add(Me.PrintPreviewControl25)
        Me.Panel24.Controls.Add(Me.Label07)
        Me.Panel24.Controls.Add(Me.HeaderLabel)
        Me.Panel24.Controls.Add(Me.ProfileCombo)
        Me.Panel24.Location = New System.Drawing.Point(362, 3)
        Me.Panel24.Name = EncodedStrings.LookupString(1149212713, 2)
        Me.Panel24.Size = New System.Drawing.Size(623, 786)
        Me.Panel24.TabIndex = 13
        Me.PrintPreviewControl25.AllowPrint = False
        Me.PrintPreviewControl25.AllowSave = False
        Me.PrintPreviewControl25.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintPreviewControl25.AvailablePreviewActions = CType(1920466719, C1.Win.C1Preview.C1PreviewActionFlags)
        Me.PrintPreviewControl25.ColorMode = False
        Me.PrintPreviewControl25.Document = Nothing
        Me.PrintPreviewControl25.ExportFileName = Nothing
        Me.PrintPreviewControl25.Landscape = False
        Me.PrintPreviewControl25.Location = New System.Drawing.Point(6, 65)
        Me.PrintPreviewControl25.Name = ObjectPrintPreview.DecodeResourceString(676698370, 1)
        Me.PrintPreviewControl25.NavigationPanel = False
        Me.PrintPreviewControl25.PaperKInd = System.Drawing.Printing.PaperKind.Custom
        Me.PrintPreviewControl25.PrintDocument = Nothing
        Me.PrintPreviewControl25.S1MultiDocument = Nothing
        Me.PrintPreviewControl25.ShowNavigationPanel = False
        Me.PrintPreviewControl25.ShowToolBars = True
        Me.PrintPreviewControl25.Size = New System.Drawing.Size(614, 718)
        Me.PrintPreviewControl25.TabIndex = 5
        Me.PrintPreviewControl25.ZoomFactor = 0.42899574346934904R
        Me.PrintPreviewControl25.ZoomMode = CType(3, C1.Win.C1Preview.ZoomModeEnum)
        Me.Button62.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button62.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button62.Location = New System.Drawing.Point(908, 804)
        Me.Button62.Name = EncodedStrings.LookupString(1149207348, 6)
        Me.Button62.Size = New System.Drawing.Size(73, 24)
        Me.Button62.TabIndex = 15
        Me.Button62.Text = ViewPrinter.ResolveText(1555216096, 0)
        Me.Button62.UseVisualStyleBackColor = True
        Me.Button63.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button63.Location = New System.Drawing.Point(824, 804)
        Me.Button63.Name = LanguageRegistry.DecodeString(757238166, 7)
        Me.Button63.Size = New System.Drawing.Size(78, 24)
        Me.Button63.TabIndex = 14
        Me.Button63.Text = ObjectPrintPreview.DecodeString(273802643, 6)
        Me.Button63.UseVisualStyleBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button62
        Me.ClientSize = New System.Drawing.Size(997, 835)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button62)
        Me.Controls.Add(Me.Button63)
        Me.Controls.Add(Me.Panel24)
        Me.Controls.Add(Me.Panel22)
        Me.Controls.Add(Me.Button04)
        Me.Controls.Add(Me.Button05)
        Me.Controls.Add(Me.LayoutPanel)
        Me.Controls.Add(Me.StatusBar)
        Me.Icon = CType(resources.GetObject(PrintPreviewBuilder2.DecodeString(1710164104, 5)), System.Drawing.Icon)
        Me.Name = EncodedStrings.LookupString(1149209001, 4)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = EncodedStrings.LookupString(1149209002, 7)
        CType(Me.StatusPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabs.ResumeLayout(False)
        Me.TabPage08.ResumeLayout(False)
        Me.TabPage08.PerformLayout()
        Me.GroupBox49.ResumeLayout(False)
        Me.GroupBox49.PerformLayout()
        Me.GeneralTab.ResumeLayout(False)
        Me.GroupBox51.ResumeLayout(False)
        Me.SecurityGroup.ResumeLayout(False)
        Me.SecurityGroup.PerformLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        CType(Me.PortUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RetryUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DelayUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IntervalUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NetworkTab.ResumeLayout(False)
        Me.GroupBox53.ResumeLayout(False)
        Me.FooterGroup.ResumeLayout(False)
        Me.FooterGroup.PerformLayout()
        Me.ButtonGroup.ResumeLayout(False)
        Me.ButtonGroup.PerformLayout()
        Me.TabPage31.ResumeLayout(False)
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox32.PerformLayout()
        Me.TabPage38.ResumeLayout(False)
        Me.GroupBox39.ResumeLayout(False)
        Me.GroupBox39.PerformLayout()
        Me.AdvancedTab.ResumeLayout(False)
        Me.GroupBox44.ResumeLayout(False)
        Me.GroupBox44.PerformLayout()
        CType(Me.NumericUpDown46, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LoggingTab.ResumeLayout(False)
        Me.GroupBox60.ResumeLayout(False)
        Me.GroupBox60.PerformLayout()
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
