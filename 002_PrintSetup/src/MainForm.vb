Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.FormatMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.TableMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewerMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorSecond = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorThird = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecentMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorFourth = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorFifth = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorSixth = New System.Windows.Forms.ToolStripSeparator()
        Me.SeparatorSeventh = New System.Windows.Forms.ToolStripSeparator()
        Me.SeparatorEighth = New System.Windows.Forms.ToolStripSeparator()
        Me.SeparatorNinth = New System.Windows.Forms.ToolStripSeparator()
        Me.ComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.StatusBar = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.TreeView = New System.Windows.Forms.TreeView()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ButtonNinth = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton2 = New System.Windows.Forms.ToolStripButton()
        Me.TableLayout1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TableLayout2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ButtonEighth = New System.Windows.Forms.ToolStripButton()
        Me.ButtonFirst = New System.Windows.Forms.ToolStripButton()
        Me.ButtonSecond = New System.Windows.Forms.ToolStripButton()
        Me.ButtonThird = New System.Windows.Forms.ToolStripButton()
        Me.ButtonFourth = New System.Windows.Forms.ToolStripButton()
        Me.ButtonFifth = New System.Windows.Forms.ToolStripButton()
        Me.ButtonSixth = New System.Windows.Forms.ToolStripButton()
        Me.ButtonSeventh = New System.Windows.Forms.ToolStripButton()
        Me.Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Separator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Separator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ComboBox2 = New System.Windows.Forms.ToolStripComboBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton11 = New System.Windows.Forms.ToolStripButton()
        Me.StatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolButton12 = New System.Windows.Forms.ToolStripButton()
        Me.MainMenu.SuspendLayout()
        Me.StatusBar.SuspendLayout()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.TableLayout1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayout2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.BackColor = ObjectPrintPreview.GetThemeColor(229, 235)
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.WindowMenu, Me.PrintMenu})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = ObjectPrintPreview.DecodeString(273802496, 8)
        Me.HelpProvider.SetShowHelp(Me.MainMenu, True)
        Me.MainMenu.Size = New System.Drawing.Size(724, 24)
        Me.MainMenu.TabIndex = 0
        Me.MainMenu.Text = ObjectPrintPreview.DecodeString(273802496, 8)
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewMenu, Me.MenuItem1, Me.FirstSeparator, Me.ToolsMenu, Me.HelpMenu, Me.EditMenu, Me.SecondSeparator, Me.FormatMenu, Me.Separator1, Me.InsertMenu, Me.ThirdSeparator, Me.TableMenu})
        Me.FileMenu.Name = ObjectPrintPreview.DecodeResourceString(676697115, 6)
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Tag = EncodedStrings.LookupString(1149208700, 6)
        Me.FileMenu.Text = ObjectPrintPreview.DecodeResourceString(676697095, 4)
        '
        'ViewMenu
        '
        Me.ViewMenu.Name = LanguageRegistry.DecodeString(757239424, 8)
        Me.ViewMenu.Size = New System.Drawing.Size(223, 22)
        Me.ViewMenu.Text = EncodedStrings.LookupString(1149208698, 0)
        '
        'MenuItem1
        '
        Me.MenuItem1.Name = ObjectPrintPreview.DecodeString(273802499, 1)
        Me.MenuItem1.Size = New System.Drawing.Size(223, 22)
        Me.MenuItem1.Text = ObjectPrintPreview.DecodeResourceString(676697097, 3)
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = LanguageRegistry.DecodeString(757239424, 7)
        Me.FirstSeparator.Size = New System.Drawing.Size(220, 6)
        '
        'ToolsMenu
        '
        Me.ToolsMenu.Name = ObjectPrintPreview.DecodeString(273802518, 4)
        Me.ToolsMenu.Size = New System.Drawing.Size(223, 22)
        Me.ToolsMenu.Tag = LanguageRegistry.DecodeString(757235955, 7)
        Me.ToolsMenu.Text = LanguageRegistry.DecodeString(757235952, 4)
        '
        'HelpMenu
        '
        Me.HelpMenu.Name = PrintPreviewBuilder2.DecodeString(1710162238, 4)
        Me.HelpMenu.Size = New System.Drawing.Size(223, 22)
        Me.HelpMenu.Tag = ObjectPrintPreview.DecodeString(273802543, 1)
        Me.HelpMenu.Text = ObjectPrintPreview.DecodeString(273802541, 3)
        '
        'EditMenu
        '
        Me.EditMenu.Name = ObjectPrintPreview.DecodeResourceString(676697146, 5)
        Me.EditMenu.Size = New System.Drawing.Size(223, 22)
        Me.EditMenu.Tag = PrintPreviewBuilder2.DecodeString(1710162226, 5)
        Me.EditMenu.Text = PrintPreviewBuilder2.DecodeString(1710162231, 0)
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = ObjectPrintPreview.DecodeString(273802531, 5)
        Me.SecondSeparator.Size = New System.Drawing.Size(220, 6)
        '
        'FormatMenu
        '
        Me.FormatMenu.Name = LanguageRegistry.DecodeString(757239397, 0)
        Me.FormatMenu.Size = New System.Drawing.Size(223, 22)
        Me.FormatMenu.Tag = EncodedStrings.LookupString(1149212727, 7)
        Me.FormatMenu.Text = ObjectPrintPreview.DecodeString(273802575, 4)
        '
        'Separator1
        '
        Me.Separator1.Name = ViewPrinter.ResolveText(1555214376, 4)
        Me.Separator1.Size = New System.Drawing.Size(220, 6)
        '
        'InsertMenu
        '
        Me.InsertMenu.Name = PrintPreviewBuilder2.DecodeString(1710162184, 5)
        Me.InsertMenu.Size = New System.Drawing.Size(223, 22)
        Me.InsertMenu.Tag = LanguageRegistry.DecodeString(757238248, 2)
        Me.InsertMenu.Text = LanguageRegistry.DecodeString(757238252, 6)
        '
        'ThirdSeparator
        '
        Me.ThirdSeparator.Name = ObjectPrintPreview.DecodeResourceString(676697121, 1)
        Me.ThirdSeparator.Size = New System.Drawing.Size(220, 6)
        '
        'TableMenu
        '
        Me.TableMenu.Name = EncodedStrings.LookupString(1149212672, 8)
        Me.TableMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.TableMenu.Size = New System.Drawing.Size(223, 22)
        Me.TableMenu.Tag = ObjectPrintPreview.DecodeResourceString(676697564, 1)
        Me.TableMenu.Text = LanguageRegistry.DecodeString(757239375, 4)
        '
        'WindowMenu
        '
        Me.WindowMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewerMenu, Me.ExportMenu, Me.SeparatorSecond, Me.MenuItem, Me.SeparatorThird, Me.ImportMenu})
        Me.WindowMenu.Name = LanguageRegistry.DecodeString(757239366, 5)
        Me.WindowMenu.Size = New System.Drawing.Size(42, 20)
        Me.WindowMenu.Text = ObjectPrintPreview.DecodeResourceString(676697536, 4)
        '
        'ViewerMenu
        '
        Me.ViewerMenu.Name = LanguageRegistry.DecodeString(757239359, 2)
        Me.ViewerMenu.Size = New System.Drawing.Size(174, 22)
        Me.ViewerMenu.Text = EncodedStrings.LookupString(1149212703, 1)
        '
        'ExportMenu
        '
        Me.ExportMenu.Name = ObjectPrintPreview.DecodeString(273802600, 0)
        Me.ExportMenu.Size = New System.Drawing.Size(174, 22)
        Me.ExportMenu.Text = ObjectPrintPreview.DecodeResourceString(676697551, 0)
        '
        'SeparatorSecond
        '
        Me.SeparatorSecond.Name = LanguageRegistry.DecodeString(757239332, 5)
        Me.SeparatorSecond.Size = New System.Drawing.Size(171, 6)
        '
        'MenuItem
        '
        Me.MenuItem.Name = ObjectPrintPreview.DecodeString(273802621, 4)
        Me.MenuItem.Size = New System.Drawing.Size(174, 22)
        Me.MenuItem.Text = ObjectPrintPreview.DecodeResourceString(676697597, 3)
        '
        'SeparatorThird
        '
        Me.SeparatorThird.Name = LanguageRegistry.DecodeString(757239304, 2)
        Me.SeparatorThird.Size = New System.Drawing.Size(171, 6)
        '
        'ImportMenu
        '
        Me.ImportMenu.Name = ObjectPrintPreview.DecodeString(273802635, 5)
        Me.ImportMenu.Size = New System.Drawing.Size(174, 22)
        Me.ImportMenu.Text = ObjectPrintPreview.DecodeResourceString(676697580, 6)
        '
        'PrintMenu
        '
        Me.PrintMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecentMenu, Me.SeparatorFourth, Me.OptionsMenu, Me.SeparatorFifth, Me.AboutMenu})
        Me.PrintMenu.Name = ObjectPrintPreview.DecodeString(273802653, 6)
        Me.PrintMenu.Size = New System.Drawing.Size(44, 20)
        Me.PrintMenu.Text = ViewPrinter.ResolveText(1555216113, 5)
        '
        'RecentMenu
        '
        Me.RecentMenu.Name = ObjectPrintPreview.DecodeString(273802669, 7)
        Me.RecentMenu.Size = New System.Drawing.Size(163, 22)
        Me.RecentMenu.Tag = ObjectPrintPreview.DecodeResourceString(676697493, 5)
        Me.RecentMenu.Text = LanguageRegistry.DecodeString(757239793, 0)
        '
        'SeparatorFourth
        '
        Me.SeparatorFourth.Name = PrintPreviewBuilder2.DecodeString(1710162203, 3)
        Me.SeparatorFourth.Size = New System.Drawing.Size(160, 6)
        '
        'OptionsMenu
        '
        Me.OptionsMenu.Name = ViewPrinter.ResolveText(1555214362, 0)
        Me.OptionsMenu.Size = New System.Drawing.Size(163, 22)
        Me.OptionsMenu.Tag = LanguageRegistry.DecodeString(757239777, 3)
        Me.OptionsMenu.Text = LanguageRegistry.DecodeString(757239779, 1)
        '
        'SeparatorFifth
        '
        Me.SeparatorFifth.Name = EncodedStrings.LookupString(1149212908, 0)
        Me.SeparatorFifth.Size = New System.Drawing.Size(160, 6)
        '
        'AboutMenu
        '
        Me.AboutMenu.Name = ObjectPrintPreview.DecodeResourceString(676697484, 2)
        Me.AboutMenu.Size = New System.Drawing.Size(163, 22)
        Me.AboutMenu.Tag = PrintPreviewBuilder2.DecodeString(1710162277, 6)
        Me.AboutMenu.Text = EncodedStrings.LookupString(1149212870, 1)
        '
        'SeparatorSixth
        '
        Me.SeparatorSixth.Name = ObjectPrintPreview.DecodeString(273802684, 3)
        Me.SeparatorSixth.Size = New System.Drawing.Size(6, 38)
        '
        'SeparatorSeventh
        '
        Me.SeparatorSeventh.Name = ObjectPrintPreview.DecodeString(273802695, 2)
        Me.SeparatorSeventh.Size = New System.Drawing.Size(6, 38)
        '
        'SeparatorEighth
        '
        Me.SeparatorEighth.Name = ObjectPrintPreview.DecodeString(273802730, 1)
        Me.SeparatorEighth.Size = New System.Drawing.Size(6, 38)
        '
        'SeparatorNinth
        '
        Me.SeparatorNinth.Name = ObjectPrintPreview.DecodeString(273802739, 2)
        Me.SeparatorNinth.Size = New System.Drawing.Size(6, 38)
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownWidth = 250
        Me.ComboBox1.Name = ViewPrinter.ResolveText(1555214345, 1)
        Me.ComboBox1.Size = New System.Drawing.Size(121, 38)
        Me.ComboBox1.Visible = False
        '
        'StatusBar
        '
        Me.StatusBar.BackColor = UserPrintReport.PickColor(612, 582)
        Me.StatusBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel3})
        Me.StatusBar.Location = New System.Drawing.Point(0, 608)
        Me.StatusBar.Name = LanguageRegistry.DecodeString(757238836, 7)
        Me.HelpProvider.SetShowHelp(Me.StatusBar, True)
        Me.StatusBar.Size = New System.Drawing.Size(724, 22)
        Me.StatusBar.TabIndex = 3
        Me.StatusBar.Text = LanguageRegistry.DecodeString(757238833, 2)
        '
        'StatusLabel3
        '
        Me.StatusLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusLabel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.StatusLabel3.Name = ObjectPrintPreview.DecodeString(273802245, 2)
        Me.StatusLabel3.Size = New System.Drawing.Size(709, 17)
        Me.StatusLabel3.Spring = True
        Me.StatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusLabel1
        '
        Me.StatusLabel1.Name = EncodedStrings.LookupString(1149212879, 3)
        Me.StatusLabel1.Size = New System.Drawing.Size(695, 17)
        Me.StatusLabel1.Spring = True
        Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TreeView
        '
        Me.TreeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView.CheckBoxes = True
        Me.TreeView.HideSelection = False
        Me.TreeView.Location = New System.Drawing.Point(0, 1)
        Me.TreeView.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.TreeView.Name = LanguageRegistry.DecodeString(757239726, 7)
        Me.HelpProvider.SetShowHelp(Me.TreeView, True)
        Me.TreeView.Size = New System.Drawing.Size(263, 509)
        Me.TreeView.TabIndex = 1
        '
        'SplitContainer
        '
        Me.SplitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer.Location = New System.Drawing.Point(0, 65)
        Me.SplitContainer.Name = LanguageRegistry.DecodeString(757239647, 2)
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer.Panel1.Controls.Add(Me.TreeView)
        Me.HelpProvider.SetShowHelp(Me.SplitContainer.Panel1, True)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.BackColor = UserPrintReport.PickColor(956, 927)
        Me.SplitContainer.Panel2.Controls.Add(Me.TableLayout1)
        Me.SplitContainer.Panel2.Controls.Add(Me.TableLayout2)
        Me.SplitContainer.Panel2.Controls.Add(Me.PropertyGrid1)
        Me.HelpProvider.SetShowHelp(Me.SplitContainer.Panel2, True)
        Me.HelpProvider.SetShowHelp(Me.SplitContainer, True)
        Me.SplitContainer.Size = New System.Drawing.Size(724, 543)
        Me.SplitContainer.SplitterDistance = 266
        Me.SplitContainer.TabIndex = 2
        Me.SplitContainer.Text = ViewPrinter.ResolveText(1555214720, 1)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.ToolStrip)
        Me.Panel1.Location = New System.Drawing.Point(0, 510)
        Me.Panel1.Name = LanguageRegistry.DecodeString(757239608, 3)
        Me.Panel1.Size = New System.Drawing.Size(263, 30)
        Me.Panel1.TabIndex = 2
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(121, 4)
        Me.CheckBox1.Name = ObjectPrintPreview.DecodeResourceString(676697410, 0)
        Me.CheckBox1.Size = New System.Drawing.Size(129, 17)
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Text = LanguageRegistry.DecodeString(757239590, 3)
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ToolStrip
        '
        Me.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonNinth, Me.ToolButton3, Me.ToolButton1, Me.ToolButton2})
        Me.ToolStrip.Location = New System.Drawing.Point(8, 1)
        Me.ToolStrip.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.ToolStrip.Name = ViewPrinter.ResolveText(1555214797, 8)
        Me.ToolStrip.Padding = New System.Windows.Forms.Padding(0)
        Me.HelpProvider.SetShowHelp(Me.ToolStrip, True)
        Me.ToolStrip.Size = New System.Drawing.Size(99, 25)
        Me.ToolStrip.TabIndex = 0
        Me.ToolStrip.Text = EncodedStrings.LookupString(1149213051, 1)
        '
        'ButtonNinth
        '
        Me.ButtonNinth.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonNinth.Image = ImageResources.GetZoomIcon()
        Me.ButtonNinth.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonNinth.ImageTransparentColor = EncodedStrings.GetSystemColor(639, 615)
        Me.ButtonNinth.Name = ObjectPrintPreview.DecodeString(273802334, 6)
        Me.ButtonNinth.Size = New System.Drawing.Size(23, 22)
        Me.ButtonNinth.Text = ObjectPrintPreview.DecodeResourceString(676697576, 2)
        Me.ButtonNinth.ToolTipText = ObjectPrintPreview.DecodeString(273802350, 4)
        '
        'ToolButton3
        '
        Me.ToolButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton3.Image = ImageResources.GetUndoIcon()
        Me.ToolButton3.ImageTransparentColor = EncodedStrings.GetSystemColor(140, 148)
        Me.ToolButton3.Name = ObjectPrintPreview.DecodeResourceString(676697362, 0)
        Me.ToolButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolButton3.Text = ViewPrinter.ResolveText(1555214643, 6)
        Me.ToolButton3.ToolTipText = ObjectPrintPreview.DecodeResourceString(676697351, 7)
        '
        'ToolButton1
        '
        Me.ToolButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton1.Image = ImageResources.GetNextIcon()
        Me.ToolButton1.ImageTransparentColor = EncodedStrings.GetSystemColor(877, 885)
        Me.ToolButton1.Name = PrintPreviewBuilder2.DecodeString(1710162300, 7)
        Me.ToolButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolButton1.Text = LanguageRegistry.DecodeString(757239559, 5)
        Me.ToolButton1.ToolTipText = PrintPreviewBuilder2.DecodeString(1710162290, 6)
        '
        'ToolButton2
        '
        Me.ToolButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton2.Image = ImageResources.GetPageIcon()
        Me.ToolButton2.ImageTransparentColor = EncodedStrings.GetSystemColor(928, 952)
        Me.ToolButton2.Name = ObjectPrintPreview.DecodeString(273802359, 7)
        Me.ToolButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolButton2.Text = EncodedStrings.LookupString(1149213013, 7)
        Me.ToolButton2.ToolTipText = ObjectPrintPreview.DecodeString(273802370, 6)
        '
        'TableLayout1
        '
        Me.TableLayout1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayout1.BackColor = ObjectPrintPreview.GetThemeColor(590, 577)
        Me.TableLayout1.ColumnCount = 2
        Me.TableLayout1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.56346!))
        Me.TableLayout1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 87.43654!))
        Me.TableLayout1.Controls.Add(Me.Label1, 1, 0)
        Me.TableLayout1.Controls.Add(Me.PictureBox1, 0, 0)
        Me.TableLayout1.Location = New System.Drawing.Point(2, 3)
        Me.TableLayout1.Name = ViewPrinter.ResolveText(1555214627, 2)
        Me.TableLayout1.RowCount = 1
        Me.TableLayout1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.HelpProvider.SetShowHelp(Me.TableLayout1, True)
        Me.TableLayout1.Size = New System.Drawing.Size(451, 50)
        Me.TableLayout1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = TypeResolver.GetColor(462, 474)
        Me.Label1.Font = New System.Drawing.Font(ObjectPrintPreview.DecodeResourceString(676699993, 5), 15.75!)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(59, 12)
        Me.Label1.Name = PrintPreviewBuilder2.DecodeString(1710162343, 2)
        Me.HelpProvider.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(389, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = EncodedStrings.LookupString(1149213054, 4)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = TypeResolver.GetColor(768, 788)
        Me.PictureBox1.BackgroundImage = ImageResources.GetPasteIcon()
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = LanguageRegistry.DecodeString(757240038, 8)
        Me.HelpProvider.SetShowHelp(Me.PictureBox1, True)
        Me.PictureBox1.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'TableLayout2
        '
        Me.TableLayout2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayout2.ColumnCount = 2
        Me.TableLayout2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.15717!))
        Me.TableLayout2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.84283!))
        Me.TableLayout2.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayout2.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayout2.Location = New System.Drawing.Point(3, 66)
        Me.TableLayout2.Name = ObjectPrintPreview.DecodeResourceString(676697377, 5)
        Me.TableLayout2.RowCount = 1
        Me.TableLayout2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.HelpProvider.SetShowHelp(Me.TableLayout2, True)
        Me.TableLayout2.Size = New System.Drawing.Size(448, 17)
        Me.TableLayout2.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = ViewPrinter.ResolveText(1555214610, 6)
        Me.HelpProvider.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = EncodedStrings.LookupString(1149213054, 4)
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(379, 0)
        Me.Label2.Name = LanguageRegistry.DecodeString(757240026, 2)
        Me.HelpProvider.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = ObjectPrintPreview.DecodeString(273802424, 1)
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ObjectPrintPreview.SetPropertyGridOptions(Me.PropertyGrid1, False, 601, 521)
        ObjectPrintPreview.SetPropertyGridOptions(Me.PropertyGrid1, False, 589, 540)
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 89)
        Me.PropertyGrid1.Name = ObjectPrintPreview.DecodeResourceString(676697386, 3)
        Me.HelpProvider.SetShowHelp(Me.PropertyGrid1, True)
        Me.PropertyGrid1.Size = New System.Drawing.Size(454, 451)
        Me.PropertyGrid1.TabIndex = 2
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = ViewPrinter.PickPreviewColor(493, 496)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonEighth, Me.ButtonFirst, Me.SeparatorSixth, Me.ButtonSecond, Me.SeparatorSeventh, Me.ButtonThird, Me.ButtonFourth, Me.ButtonFifth, Me.SeparatorEighth, Me.ButtonSixth, Me.SeparatorNinth, Me.ButtonSeventh, Me.ComboBox1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = ViewPrinter.ResolveText(1555214592, 3)
        Me.HelpProvider.SetShowHelp(Me.ToolStrip1, True)
        Me.ToolStrip1.Size = New System.Drawing.Size(724, 38)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = ViewPrinter.ResolveText(1555214599, 4)
        '
        'ButtonEighth
        '
        Me.ButtonEighth.Image = ImageResources.GetPreviousIcon()
        Me.ButtonEighth.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ButtonEighth.ImageTransparentColor = EncodedStrings.GetSystemColor(636, 612)
        Me.ButtonEighth.Name = LanguageRegistry.DecodeString(757240008, 3)
        Me.ButtonEighth.Size = New System.Drawing.Size(56, 35)
        Me.ButtonEighth.Text = EncodedStrings.LookupString(1149208701, 7)
        Me.ButtonEighth.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonEighth.ToolTipText = ObjectPrintPreview.DecodeResourceString(676696774, 4)
        '
        'ButtonFirst
        '
        Me.ButtonFirst.Image = ImageResources.GetOpenIcon()
        Me.ButtonFirst.ImageTransparentColor = EncodedStrings.GetSystemColor(7, 31)
        Me.ButtonFirst.Name = EncodedStrings.LookupString(1149213023, 4)
        Me.ButtonFirst.Size = New System.Drawing.Size(70, 35)
        Me.ButtonFirst.Text = ObjectPrintPreview.DecodeResourceString(676697103, 5)
        Me.ButtonFirst.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonFirst.ToolTipText = PrintPreviewBuilder2.DecodeString(1710162357, 2)
        '
        'ButtonSecond
        '
        Me.ButtonSecond.Image = CType(ImageResources.GetSaveIcon(), System.Drawing.Image)
        Me.ButtonSecond.ImageTransparentColor = System.Drawing.Color.Red
        Me.ButtonSecond.Name = ViewPrinter.ResolveText(1555214604, 6)
        Me.ButtonSecond.Size = New System.Drawing.Size(53, 35)
        Me.ButtonSecond.Text = LanguageRegistry.DecodeString(757238254, 4)
        Me.ButtonSecond.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonSecond.ToolTipText = ObjectPrintPreview.DecodeString(273802467, 0)
        '
        'ButtonThird
        '
        Me.ButtonThird.Image = CType(ImageResources.GetPrintIcon(), System.Drawing.Image)
        Me.ButtonThird.ImageTransparentColor = System.Drawing.Color.Red
        Me.ButtonThird.Name = LanguageRegistry.DecodeString(757239934, 2)
        Me.ButtonThird.Size = New System.Drawing.Size(44, 35)
        Me.ButtonThird.Text = LanguageRegistry.DecodeString(757235964, 8)
        Me.ButtonThird.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonThird.ToolTipText = ObjectPrintPreview.DecodeResourceString(676696748, 2)
        '
        'ButtonFourth
        '
        Me.ButtonFourth.Image = CType(ImageResources.GetHelpIcon(), System.Drawing.Image)
        Me.ButtonFourth.ImageTransparentColor = System.Drawing.Color.Red
        Me.ButtonFourth.Name = EncodedStrings.LookupString(1149212955, 0)
        Me.ButtonFourth.Size = New System.Drawing.Size(36, 35)
        Me.ButtonFourth.Text = ObjectPrintPreview.DecodeString(273802536, 6)
        Me.ButtonFourth.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonFourth.ToolTipText = PrintPreviewBuilder2.DecodeString(1710162401, 4)
        '
        'ButtonFifth
        '
        Me.ButtonFifth.Image = CType(ImageResources.GetSearchIcon(), System.Drawing.Image)
        Me.ButtonFifth.ImageTransparentColor = System.Drawing.Color.Red
        Me.ButtonFifth.Name = ViewPrinter.ResolveText(1555214693, 2)
        Me.ButtonFifth.Size = New System.Drawing.Size(52, 35)
        Me.ButtonFifth.Text = PrintPreviewBuilder2.DecodeString(1710162226, 5)
        Me.ButtonFifth.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonFifth.ToolTipText = ObjectPrintPreview.DecodeString(273802042, 4)
        '
        'ButtonSixth
        '
        Me.ButtonSixth.Image = CType(ImageResources.GetExportIcon(), System.Drawing.Image)
        Me.ButtonSixth.ImageTransparentColor = System.Drawing.Color.Red
        Me.ButtonSixth.Name = LanguageRegistry.DecodeString(757239885, 0)
        Me.ButtonSixth.Size = New System.Drawing.Size(36, 35)
        Me.ButtonSixth.Text = ViewPrinter.ResolveText(1555216119, 3)
        Me.ButtonSixth.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ButtonSeventh
        '
        Me.ButtonSeventh.Image = CType(ImageResources.GetCopyIcon(), System.Drawing.Image)
        Me.ButtonSeventh.ImageTransparentColor = System.Drawing.Color.Red
        Me.ButtonSeventh.Name = PrintPreviewBuilder2.DecodeString(1710163496, 5)
        Me.ButtonSeventh.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ButtonSeventh.Size = New System.Drawing.Size(53, 35)
        Me.ButtonSeventh.Text = LanguageRegistry.DecodeString(757239779, 1)
        Me.ButtonSeventh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ButtonSeventh.ToolTipText = ObjectPrintPreview.DecodeResourceString(676696690, 2)
        '
        'Separator2
        '
        Me.Separator2.Name = LanguageRegistry.DecodeString(757239884, 8)
        Me.Separator2.Size = New System.Drawing.Size(6, 36)
        '
        'Separator3
        '
        Me.Separator3.Name = LanguageRegistry.DecodeString(757239855, 5)
        Me.Separator3.Size = New System.Drawing.Size(6, 36)
        '
        'Separator4
        '
        Me.Separator4.Name = LanguageRegistry.DecodeString(757239827, 3)
        Me.Separator4.Size = New System.Drawing.Size(6, 36)
        '
        'Separator5
        '
        Me.Separator5.Name = LanguageRegistry.DecodeString(757239810, 4)
        Me.Separator5.Size = New System.Drawing.Size(6, 36)
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownWidth = 250
        Me.ComboBox2.Name = PrintPreviewBuilder2.DecodeString(1710163461, 5)
        Me.ComboBox2.Size = New System.Drawing.Size(121, 23)
        Me.ComboBox2.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = ObjectPrintPreview.DecodeResourceString(676697052, 4)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject(ObjectPrintPreview.DecodeResourceString(676696990, 8)), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, ObjectPrintPreview.DecodeString(273802157, 4))
        Me.ImageList1.Images.SetKeyName(1, ViewPrinter.ResolveText(1555214700, 7))
        Me.ImageList1.Images.SetKeyName(2, ObjectPrintPreview.DecodeResourceString(676696904, 1))
        Me.ImageList1.Images.SetKeyName(3, LanguageRegistry.DecodeString(757240297, 5))
        Me.ImageList1.Images.SetKeyName(4, PrintPreviewBuilder2.DecodeString(1710163594, 3))
        Me.ImageList1.Images.SetKeyName(5, EncodedStrings.LookupString(1149213153, 0))
        Me.ImageList1.Images.SetKeyName(6, ObjectPrintPreview.DecodeString(273802216, 3))
        Me.ImageList1.Images.SetKeyName(7, ViewPrinter.ResolveText(1555215014, 0))
        Me.ImageList1.Images.SetKeyName(8, ObjectPrintPreview.DecodeResourceString(676696316, 0))
        Me.ImageList1.Images.SetKeyName(9, ObjectPrintPreview.DecodeResourceString(676696301, 4))
        Me.ImageList1.Images.SetKeyName(10, ObjectPrintPreview.DecodeResourceString(676696195, 1))
        Me.ImageList1.Images.SetKeyName(11, ObjectPrintPreview.DecodeResourceString(676696244, 2))
        Me.ImageList1.Images.SetKeyName(12, ObjectPrintPreview.DecodeResourceString(676696255, 2))
        Me.ImageList1.Images.SetKeyName(13, ObjectPrintPreview.DecodeResourceString(676696236, 2))
        Me.ImageList1.Images.SetKeyName(14, ObjectPrintPreview.DecodeResourceString(676696151, 2))
        Me.ImageList1.Images.SetKeyName(15, ObjectPrintPreview.DecodeResourceString(676696130, 2))
        Me.ImageList1.Images.SetKeyName(16, ObjectPrintPreview.DecodeResourceString(676696189, 7))
        Me.ImageList1.Images.SetKeyName(17, ObjectPrintPreview.DecodeResourceString(676696174, 7))
        Me.ImageList1.Images.SetKeyName(18, ObjectPrintPreview.DecodeResourceString(676696071, 1))
        Me.ImageList1.Images.SetKeyName(19, ObjectPrintPreview.DecodeResourceString(676696119, 2))
        Me.ImageList1.Images.SetKeyName(20, ObjectPrintPreview.DecodeResourceString(676696098, 5))
        Me.ImageList1.Images.SetKeyName(21, ObjectPrintPreview.DecodeResourceString(676696543, 6))
        Me.ImageList1.Images.SetKeyName(22, ObjectPrintPreview.DecodeResourceString(676696523, 3))
        Me.ImageList1.Images.SetKeyName(23, ObjectPrintPreview.DecodeResourceString(676696562, 8))
        Me.ImageList1.Images.SetKeyName(24, ObjectPrintPreview.DecodeResourceString(676696545, 8))
        Me.ImageList1.Images.SetKeyName(25, ObjectPrintPreview.DecodeResourceString(676696477, 1))
        Me.ImageList1.Images.SetKeyName(26, ObjectPrintPreview.DecodeResourceString(676696458, 4))
        Me.ImageList1.Images.SetKeyName(27, ObjectPrintPreview.DecodeResourceString(676696480, 4))
        Me.ImageList1.Images.SetKeyName(28, ObjectPrintPreview.DecodeResourceString(676696400, 7))
        '
        'ContextMenu1
        '
        Me.ContextMenu1.Name = LanguageRegistry.DecodeString(757240257, 1)
        Me.ContextMenu1.Size = New System.Drawing.Size(61, 4)
        '
        'ToolButton4
        '
        Me.ToolButton4.Name = LanguageRegistry.DecodeString(757240242, 7)
        Me.ToolButton4.Size = New System.Drawing.Size(23, 23)
        '
        'ToolButton5
        '
        Me.ToolButton5.Name = ObjectPrintPreview.DecodeResourceString(676696409, 0)
        Me.ToolButton5.Size = New System.Drawing.Size(23, 23)
        '
        'ToolButton6
        '
        Me.ToolButton6.Name = ViewPrinter.ResolveText(1555215004, 0)
        Me.ToolButton6.Size = New System.Drawing.Size(23, 23)
        '
        'ToolButton7
        '
        Me.ToolButton7.Name = ObjectPrintPreview.DecodeString(273801737, 0)
        Me.ToolButton7.Size = New System.Drawing.Size(23, 23)
        '
        'ToolButton8
        '
        Me.ToolButton8.Name = EncodedStrings.LookupString(1149213112, 6)
        Me.ToolButton8.Size = New System.Drawing.Size(23, 23)
        '
        'ToolButton9
        '
        Me.ToolButton9.Name = PrintPreviewBuilder2.DecodeString(1710163650, 1)
        Me.ToolButton9.Size = New System.Drawing.Size(23, 23)
        '
        'ToolButton10
        '
        Me.ToolButton10.Name = LanguageRegistry.DecodeString(757240230, 0)
        Me.ToolButton10.Size = New System.Drawing.Size(23, 23)
        '
        'ToolButton11
        '
        Me.ToolButton11.Name = ObjectPrintPreview.DecodeResourceString(676696432, 4)
        Me.ToolButton11.Size = New System.Drawing.Size(23, 23)
        '
        'StatusLabel2
        '
        Me.StatusLabel2.ActiveLinkColor = System.Drawing.Color.White
        Me.StatusLabel2.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel2.Image = CType(ImageResources.GetFirstIcon(), System.Drawing.Image)
        Me.StatusLabel2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StatusLabel2.Name = LanguageRegistry.DecodeString(757240200, 3)
        Me.StatusLabel2.Size = New System.Drawing.Size(13, 17)
        '
        'ToolButton12
        '
        Me.ToolButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton12.Image = CType(resources.GetObject(ObjectPrintPreview.DecodeString(273801752, 4)), System.Drawing.Image)
        Me.ToolButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton12.Name = PrintPreviewBuilder2.DecodeString(1710163672, 8)
        Me.ToolButton12.Size = New System.Drawing.Size(23, 22)
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(724, 630)
        Me.ContextMenuStrip = Me.ContextMenu1
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.SplitContainer)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.MainMenu)
        Me.Icon = CType(resources.GetObject(PrintPreviewBuilder2.DecodeString(1710164105, 4)), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MainMenu
        Me.Name = EncodedStrings.LookupString(1149208982, 3)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ViewPrinter.ResolveText(1555214989, 4)
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        Me.SplitContainer.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.TableLayout1.ResumeLayout(False)
        Me.TableLayout1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayout2.ResumeLayout(False)
        Me.TableLayout2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
