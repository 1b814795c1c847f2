' Builds the options dialog by titling the form, filling a tree with one node per options page,
' wiring the controls to their handlers, filling the combo and list boxes from the message
' catalog, installed fonts and saved user options, and setting up the embedded preview. Each tree
' node's Tag holds an OptionsTabState naming the page to show and, for schema-object pages, the
' option holder of that section. The shared PrintGlobals.IsLoadingSettings flag is True for the
' whole fill. Handlers are attached before the lists are filled, so the selections made later in
' the method already run them. The cursor reset and preview reveal sit after the Try block, so
' they run whether or not loading fails.
Option Explicit On

Imports System.Drawing.Text

Partial Friend NotInheritable Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects the designer controls and _controls.FontKeys to exist already, since each is used
    ''' without a null check and any exception ends the load in the Catch.
    ''' </summary>
    Friend Sub LoadOptionsTabs()
        ' The procedure label is decoded once up front so the Catch can log it without further
        ' lookups.
        Dim cThisProcedure As String = LanguageRegistry.DecodeString(757235931, 2)

        Dim rNode As TreeNode
        Dim nodeFoo As TreeNode
        Dim oFonts As InstalledFontCollection
        Dim intLoop As Int32
        Dim cfgOptions As SortedList
        Dim objKey As Object
        Dim gOptVals As PrintGlobals.SortedListHolder
        Dim objEntry As EncodedStrings
        Dim customFonts As SortedList
        Dim fontItem As S1PrintPreviewControl.clsFontItem
        Dim objListEnum As Collections.IDictionaryEnumerator
        Dim sectionMap As SortedList
        Dim combo As ComboBox
        Dim sampleText As String

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209007, 2), ObjectPrintPreview.DecodeResourceString(676697521, 4), LanguageRegistry.DecodeString(757235930, 3))
            ObjectPrintPreview.SetControlCapture(GetPrintPreviewControl25(), False, 410, 433)
            PrintGlobals.MessageCatalog.ApplyFormAccess(PrintGlobals.enFORM_IDS.FORM_OPTIONS, Me, True)
            ' The options-form title message is formatted with two arguments, the product title
            ' and the assembly version turned into a string, and the result becomes the form
            ' caption.
            ControlHelpers.SetFormTitle(Me, PrintGlobals.FormatMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_OPTIONS, ViewPrinter.ResolveText(1555216835, 2), New Object() {}),
                                                                       New Object() {My.MyComputer.GetProductTitle(RolePrinter.GetAssemblyInfo(My.Application, 297, 338), 207, 190),
                                                                                     EncodedStrings.VersionToString(ObjectDetailsPrinter.GetAssemblyVersion(RolePrinter.GetAssemblyInfo(My.Application, 650, 753), 1015, 926), 693, 715)}), 5, 99)
            PrintPreviewHelper.SetImageList(GetTreeView21(), Me.TreeImages, 890, 824)
            ' The two calls read the current height and write it back first 5 larger, then 5
            ' smaller, so a form 400 high goes to 405 and back to 400 and ends at its starting
            ' size.
            ImageResources.SetControlHeight(Me, DatabaseReportPrinter.GetHeight(Me, 774, 769) + 5, 731, 675)
            ImageResources.SetControlHeight(Me, DatabaseReportPrinter.GetHeight(Me, 815, 808) - 5, 577, 569)
            ' The wait cursor stays on until the statements after the Try block, which restore the
            ' default cursor even when loading throws.
            PrintPreviewCache.SetCursor(Me, PrintPreviewPane.GetWaitCursor(978, 1011), 914, 953)

            ' Raised before any control is filled and lowered only after the first tree node is
            ' selected, so every handler run by the population below runs while it is True.
            PrintGlobals.IsLoadingSettings = True
            ' Clearing first keeps repeated loads from duplicating nodes, and makes the Fonts
            ' node, added next, the first root node that the final selection picks.
            ControlHelpers.ClearTreeNodes(PrintPreviewBuilder3.GetNodes(GetTreeView21(), 246, 172), 102, 71)

            '-->Fonts
            rNode = PrintPreviewBuilder2.AddTreeNode(PrintPreviewBuilder3.GetNodes(GetTreeView21(), 3, 89), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_OPTIONS, ObjectPrintPreview.DecodeResourceString(676697514, 8), New Object() {}), 591, 526)
            ' Fixed-page nodes get two image indexes, 3 then 2, while the Headers and footers and
            ' Schema objects roots get a single index of 1.
            PrintPreviewHelper.SetImageIndex(rNode, 3, 417, 400)
            PrintPreviewHelper.SetImageIndex(rNode, 2, 178, 128)
            ' Fixed pages need no per-node data, so Source is Nothing. Only schema-object children
            ' carry a Source.
            RolePrinter.SetTag(rNode, New PrintGlobals.OptionsTabState With {.Tab = PrintGlobals.enOptionsTabs.TBMAIN_FONTS, .Source = Nothing}, 552, 535)

            '-->Headers and footers
            rNode = PrintPreviewBuilder2.AddTreeNode(PrintPreviewBuilder3.GetNodes(GetTreeView21(), 269, 343), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_OPTIONS, LanguageRegistry.DecodeString(757239635, 5), New Object() {}), 392, 457)
            PrintPreviewHelper.SetImageIndex(rNode, 1, 294, 279)
            RolePrinter.SetTag(rNode, New PrintGlobals.OptionsTabState With {.Tab = PrintGlobals.enOptionsTabs.TBMAIN_HEADER_FOOTER, .Source = Nothing}, 278, 297)

            ' The first child repeats the parent's tab value, so choosing either node leads to the
            ' same page. The other children map to page layout, cover sheet and watermark.
            nodeFoo = PrintPreviewBuilder2.AddTreeNode(My.MyComputer.GetChildNodes(rNode, 450, 481), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_OPTIONS, ObjectPrintPreview.DecodeString(273802260, 2), New Object() {}), 437, 500)
            PrintPreviewHelper.SetImageIndex(nodeFoo, 3, 636, 589)
            PrintPreviewHelper.SetImageIndex(nodeFoo, 2, 703, 653)
            RolePrinter.SetTag(nodeFoo, New PrintGlobals.OptionsTabState With {.Tab = PrintGlobals.enOptionsTabs.TBMAIN_HEADER_FOOTER, .Source = Nothing}, 811, 788)

            nodeFoo = PrintPreviewBuilder2.AddTreeNode(My.MyComputer.GetChildNodes(rNode, 561, 530), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_OPTIONS, EncodedStrings.LookupString(1149213035, 5), New Object() {}), 343, 278)
            PrintPreviewHelper.SetImageIndex(nodeFoo, 3, 133, 180)
            PrintPreviewHelper.SetImageIndex(nodeFoo, 2, 21, 39)
            RolePrinter.SetTag(nodeFoo, New PrintGlobals.OptionsTabState With {.Tab = PrintGlobals.enOptionsTabs.TBMAIN_PAGE_LAYOUT, .Source = Nothing}, 711, 760)

            nodeFoo = PrintPreviewBuilder2.AddTreeNode(My.MyComputer.GetChildNodes(rNode, 589, 622), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_OPTIONS, ObjectPrintPreview.DecodeString(273802292, 8), New Object() {}), 187, 250)
            PrintPreviewHelper.SetImageIndex(nodeFoo, 3, 487, 470)
            PrintPreviewHelper.SetImageIndex(nodeFoo, 2, 198, 244)
            RolePrinter.SetTag(nodeFoo, New PrintGlobals.OptionsTabState With {.Tab = PrintGlobals.enOptionsTabs.TBMAIN_COVERSHEET, .Source = Nothing}, 124, 67)

            nodeFoo = PrintPreviewBuilder2.AddTreeNode(My.MyComputer.GetChildNodes(rNode, 78, 109), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_OPTIONS, ViewPrinter.ResolveText(1555214835, 0), New Object() {}), 823, 886)
            PrintPreviewHelper.SetImageIndex(nodeFoo, 3, 456, 505)
            PrintPreviewHelper.SetImageIndex(nodeFoo, 2, 185, 139)
            RolePrinter.SetTag(nodeFoo, New PrintGlobals.OptionsTabState With {.Tab = PrintGlobals.enOptionsTabs.TBMAIN_WATERMARK, .Source = Nothing}, 809, 790)

            ' Expanded after its children are added, so the branch is shown open.
            LicenseValidator.ExpandTreeNode(rNode, 951, 986)

            '-->General
            rNode = PrintPreviewBuilder2.AddTreeNode(PrintPreviewBuilder3.GetNodes(GetTreeView21(), 600, 514), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_OPTIONS, ObjectPrintPreview.DecodeResourceString(676697430, 3), New Object() {}), 547, 610)
            PrintPreviewHelper.SetImageIndex(rNode, 3, 374, 327)
            PrintPreviewHelper.SetImageIndex(rNode, 2, 895, 845)
            RolePrinter.SetTag(rNode, New PrintGlobals.OptionsTabState With {.Tab = PrintGlobals.enOptionsTabs.TBMAIN_GENERAL, .Source = Nothing}, 26, 37)

            LicenseValidator.ExpandTreeNode(rNode, 1017, 916)

            '-->Schema objects
            rNode = PrintPreviewBuilder2.AddTreeNode(PrintPreviewBuilder3.GetNodes(GetTreeView21(), 49, 107), PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_OPTIONS, ViewPrinter.ResolveText(1555214829, 1), New Object() {}), 29, 92)
            PrintPreviewHelper.SetImageIndex(rNode, 1, 98, 83)
            RolePrinter.SetTag(rNode, New PrintGlobals.OptionsTabState With {.Tab = PrintGlobals.enOptionsTabs.TBMAIN_SCHEMA_OBJECTS, .Source = Nothing}, 746, 725)

            ' Adds one child per section in the saved user options. Each value from GetValues
            ' serves both as the section name, once converted to a string, and as a key into that
            ' section's items.
            For Each objKey In PrintGlobals.UserOptions.Sections.GetValues()
                gOptVals = PrintGlobals.UserOptions.Sections.GetEntry(TablePrintReport.ConvertToString(objKey, 734, 752))
                objEntry = CType(ObjectDetailsPrintForm.GetSortedValue(gOptVals.Items(), objKey, 323, 314), EncodedStrings)
                ' The node label is the SecondaryText of the entry stored under a fixed key in the
                ' section's items. If that lookup yields Nothing, reading SecondaryText throws and
                ' the Catch ends the load, leaving the rest of the dialog unfilled.
                nodeFoo = PrintPreviewBuilder2.AddTreeNode(My.MyComputer.GetChildNodes(rNode, 293, 262), CType(ObjectDetailsPrintForm.GetSortedValue(gOptVals.Items(), EncodedStrings.LookupString(1149209406, 8), 179, 202), EncodedStrings).SecondaryText, 898, 963)
                PrintPreviewHelper.SetImageIndex(nodeFoo, 3, 167, 150)
                PrintPreviewHelper.SetImageIndex(nodeFoo, 2, 352, 338)
                ' Source holds the section's option holder, so one schema-object page can show
                ' whichever section its node was built from.
                RolePrinter.SetTag(nodeFoo, New PrintGlobals.OptionsTabState With {.Tab = PrintGlobals.enOptionsTabs.TBMAIN_SCHEMA_OBJECT, .Source = gOptVals}, 926, 929)
            Next

            LicenseValidator.ExpandTreeNode(rNode, 993, 908)

            '-->Event handlers
            ObjectDetailsPrinter.BindControlHandler(Me.Button05, New EventHandler(AddressOf OnApplyClicked), 1006, 1023)
            ObjectDetailsPrinter.BindControlHandler(Me.Button04, New EventHandler(AddressOf OnSaveClicked), 903, 918)
            ' ComboBox30 gets a DrawItem handler and a fixed item height further down, so
            ' DrawListItem paints its entries itself.
            LicenseValidator.AddDrawItemHandler(GetComboBox30(), New DrawItemEventHandler(AddressOf DrawListItem), 219, 174)
            UserPrintReport.AddSelectedIndexChanged(GetComboBox30(), New EventHandler(AddressOf Me.UpdateBorderWidth), 124, 37)
            UserPrintReport.AddSelectedIndexChanged(GetComboBox20(), New EventHandler(AddressOf Me.ComboBox20Changed), 99, 58)
            UserPrintReport.AddSelectedIndexChanged(GetComboBox18(), New EventHandler(AddressOf Me.ComboBox18Changed), 752, 681)
            UserPrintReport.AddSelectedIndexChanged(GetLanguageCombo(), New EventHandler(AddressOf Me.LanguageComboChanged), 837, 796)
            PrintPreviewBuilder2.BindCheckedChanged(CheckBox33, New EventHandler(AddressOf Me.CheckBox33Changed), 207, 254)
            PrintPreviewBuilder2.BindCheckedChanged(CheckBox19, New EventHandler(AddressOf Me.CheckBox19Changed), 508, 461)
            PrintPreviewBuilder2.BindCheckedChanged(CheckBox45, New EventHandler(AddressOf Me.SyncSecondColor), 350, 367)
            PrintPreviewBuilder2.BindCheckedChanged(CheckBox48, New EventHandler(AddressOf Me.SyncFirstColor), 874, 859)
            PrintPreviewBuilder2.BindCheckedChanged(CheckBox47, New EventHandler(AddressOf Me.CheckBox47Changed), 914, 931)
            PrintPreviewBuilder2.BindCheckedChanged(CheckBox35, New EventHandler(AddressOf Me.CheckBox35Changed), 262, 311)
            PrintPreviewBuilder2.BindCheckedChanged(CheckBox40, New EventHandler(AddressOf Me.CheckBox40Changed), 831, 782)
            ' Color pickers are wired with AddHandler on their ColorChanged events instead of the
            ' helper methods used for the other controls.
            AddHandler GetColorPicker15().ColorChanged, AddressOf Me.ReportColorFonts
            AddHandler ColorPicker27.ColorChanged, AddressOf Me.HandleBorderColorChanged
            AddHandler ColorPicker57.ColorChanged, AddressOf Me.HandleForeColorChanged
            AddHandler ColorPicker55.ColorChanged, AddressOf Me.HandleHighlightChanged
            AddHandler ColorPicker58.ColorChanged, AddressOf Me.HandleTextColorChanged
            UserPrintReport.AddSelectedIndexChanged(ProfileCombo, New EventHandler(AddressOf OnPrinterChanged), 785, 840)
            ObjectDetailsPrinter.BindControlHandler(ScaleCombo, New EventHandler(AddressOf Me.ApplyFormSettings), 568, 555)
            ObjectDetailsPrinter.BindControlHandler(Me.FontCombo, New EventHandler(AddressOf Me.ApplyFormSettings), 294, 309)
            ObjectDetailsPrinter.BindControlHandler(SizeCombo, New EventHandler(AddressOf Me.ApplyFormSettings), 103, 116)
            ObjectDetailsPrinter.BindControlHandler(Me.ColorCombo, New EventHandler(AddressOf ApplyPreviewSettings), 947, 928)
            ObjectDetailsPrinter.BindControlHandler(Me.AlignCombo, New EventHandler(AddressOf ApplyPreviewSettings), 988, 975)
            ObjectDetailsPrinter.BindControlHandler(Me.BorderCombo, New EventHandler(AddressOf ApplyPreviewSettings), 288, 307)
            UserPrintReport.AddSelectedIndexChanged(Me.GetThemeCombo(), New EventHandler(AddressOf Me.ThemeComboChanged), 476, 389)
            ObjectDetailsPrinter.BindControlHandler(Button62, New EventHandler(AddressOf Me.OnCancelClicked), 898, 915)
            ObjectDetailsPrinter.BindControlHandler(Button37, New EventHandler(AddressOf Me.BrowseSourceFile), 898, 915)
            ObjectDetailsPrinter.BindControlHandler(Button63, New EventHandler(AddressOf Me.OnOkClicked), 854, 839)
            ObjectDetailsPrinter.BindControlHandler(Button42, New EventHandler(AddressOf BrowseTargetFile), 923, 906)
            ' UpdateOptionsState runs when the custom-font list box selects its first entry
            ' further down.
            EncodedStrings.AddSelectionHandler(GetListBox16(), New EventHandler(AddressOf UpdateOptionsState), 906, 993)
            SchemaPrintReport.AddItemCheckedHandler(GetItemList(), New ItemCheckedEventHandler(AddressOf Me.HandleItemChecked), 714, 665)
            ' Both radios share one handler, so a single switch between them can run it for each
            ' radio whose state changes.
            ObjectAccessors.AddCheckedChangedHandler(Me.GetSecondRadio(), New EventHandler(AddressOf OnOrientationChanged), 948, 983)
            ObjectAccessors.AddCheckedChangedHandler(Me.GetFirstRadio(), New EventHandler(AddressOf OnOrientationChanged), 954, 985)
            ViewPrinter.AddButtonClick(GetToolBar09(), New ToolBarButtonClickEventHandler(AddressOf HandleToolBarButtonClick), 225, 234)
            ViewPrinter.UpdateTreeExpandHandler(GetTreeView21(), New TreeViewEventHandler(AddressOf HandleTreeNodeSelected), 473, 397)
            ViewPrinter.UpdateTreeExpandHandler(GetTreeView21(), New TreeViewEventHandler(AddressOf OnStyleNodeSelected), 403, 448)
            TypeResolver.AddNodeMouseClickHandler(GetTreeView21(), New TreeNodeMouseClickEventHandler(AddressOf Me.HandleTreeNodeClick), 808, 794)
            ' Validating handlers take a CancelEventArgs. Setting Cancel there keeps focus on the
            ' control until its value passes. Four of the five numeric boxes also get a
            ' value-changed handler.
            ObjectDetailsPrintForm.AddValidatingHandler(Me.GetRetryUpDown(), New System.ComponentModel.CancelEventHandler(AddressOf ValidateLeftMargin), 939, 940)
            LanguageRegistry.SetValueChangedHandler(Me.GetRetryUpDown(), New EventHandler(AddressOf ApplyLeftMargin), 395, 475)
            RolePrinter.AddResizeHandler(TextBox34, New EventHandler(AddressOf ApplyTopMargin), 37, 120)
            ObjectDetailsPrintForm.AddValidatingHandler(Me.GetIntervalUpDown(), New System.ComponentModel.CancelEventHandler(AddressOf ValidateTopMargin), 344, 351)
            LanguageRegistry.SetValueChangedHandler(Me.GetIntervalUpDown(), New EventHandler(AddressOf ApplyRightMargin), 293, 373)
            ObjectDetailsPrintForm.AddValidatingHandler(GetNumericUpDown46(), New System.ComponentModel.CancelEventHandler(AddressOf ValidateRightMargin), 199, 192)
            ObjectDetailsPrintForm.AddValidatingHandler(Me.GetDelayUpDown(), New System.ComponentModel.CancelEventHandler(AddressOf ValidateBottomMargin), 827, 828)
            LanguageRegistry.SetValueChangedHandler(Me.GetDelayUpDown(), New EventHandler(AddressOf ApplyBottomMargin), 548, 628)
            ObjectDetailsPrintForm.AddValidatingHandler(GetPortUpDown(), New System.ComponentModel.CancelEventHandler(AddressOf ValidateLineWidth), 374, 369)
            LanguageRegistry.SetValueChangedHandler(GetPortUpDown(), New EventHandler(AddressOf ApplyLineWidth), 626, 546)
            RolePrinter.AddResizeHandler(TextBox41, New EventHandler(AddressOf ApplyFontFamily), 391, 474)

            ' ComboBox30 is refilled from scratch with five fixed entries. The ToggleUpdate calls
            ' before and after bracket the refill.
            combo = GetComboBox30()
            PrintPreviewCache.ToggleUpdate(combo, 131, 196)
            TocBuilder.SetItemHeight(combo, 15, 671, 688)
            UserPrintReport.GetComboItems(combo, 794, 871).Clear()
            UserPrintReport.GetComboItems(combo, 369, 268).Add(ObjectPrintPreview.DecodeResourceString(676699825, 7))
            UserPrintReport.GetComboItems(combo, 173, 208).Add(ViewPrinter.ResolveText(1555218063, 4))
            UserPrintReport.GetComboItems(combo, 577, 572).Add(ObjectPrintPreview.DecodeString(273802312, 8))
            UserPrintReport.GetComboItems(combo, 56, 69).Add(ObjectPrintPreview.DecodeString(273802308, 0))
            UserPrintReport.GetComboItems(combo, 194, 191).Add(ObjectPrintPreview.DecodeString(273805267, 3))
            PrintPreviewCache.ToggleUpdate(combo, 636, 564)

            ' One message list from the catalog supplies sectionMap and all six combos below, so
            ' they all offer the same key/text pairs.
            cfgOptions = PrintGlobals.MessageCatalog.GetMessageList(PrintGlobals.enFORM_IDS.FORM_OPTIONS, ObjectPrintPreview.DecodeResourceString(676697465, 4))

            sectionMap = PrintGlobals.SectionMap
            ' sectionMap is a shared global that is emptied and rebuilt on every load. Each pair
            ' is added with the catalog text passed before its key.
            ReportWriter.ClearList(sectionMap, 424, 504)
            For Each objKey In UserPrintReport.GetKeys(cfgOptions, 450, 468)
                ObjectPrintPreview.AddSorted(sectionMap, ObjectDetailsPrintForm.GetSortedValue(cfgOptions, objKey, 906, 1011), objKey, 93, 36)
            Next

            combo = Me.AlignCombo
            UserPrintReport.GetComboItems(combo, 558, 595).Clear()
            For Each objKey In UserPrintReport.GetKeys(cfgOptions, 752, 742)
                ' Each ListEntry pairs the catalog text with its key as strings. A catalog pair
                ' with key K and text T gives an entry built as ListEntry(T, K).
                UserPrintReport.GetComboItems(combo, 980, 937).Add(New ListEntry(TablePrintReport.ConvertToString(ObjectDetailsPrintForm.GetSortedValue(cfgOptions, objKey, 453, 444), 655, 673), TablePrintReport.ConvertToString(objKey, 754, 732)))
            Next

            combo = Me.ColorCombo
            UserPrintReport.GetComboItems(combo, 565, 584).Clear()
            For Each objKey In UserPrintReport.GetKeys(cfgOptions, 383, 361)
                UserPrintReport.GetComboItems(combo, 623, 530).Add(New ListEntry(TablePrintReport.ConvertToString(ObjectDetailsPrintForm.GetSortedValue(cfgOptions, objKey, 217, 160), 157, 179), TablePrintReport.ConvertToString(objKey, 369, 351)))
            Next

            combo = Me.BorderCombo
            UserPrintReport.GetComboItems(combo, 960, 957).Clear()
            For Each objKey In UserPrintReport.GetKeys(cfgOptions, 758, 736)
                UserPrintReport.GetComboItems(combo, 263, 378).Add(New ListEntry(TablePrintReport.ConvertToString(ObjectDetailsPrintForm.GetSortedValue(cfgOptions, objKey, 505, 384), 882, 860), TablePrintReport.ConvertToString(objKey, 200, 230)))
            Next

            combo = Me.FontCombo
            UserPrintReport.GetComboItems(combo, 492, 401).Clear()
            For Each objKey In UserPrintReport.GetKeys(cfgOptions, 425, 447)
                UserPrintReport.GetComboItems(combo, 866, 799).Add(New ListEntry(TablePrintReport.ConvertToString(ObjectDetailsPrintForm.GetSortedValue(cfgOptions, objKey, 970, 947), 666, 692), TablePrintReport.ConvertToString(objKey, 327, 361)))
            Next

            combo = ScaleCombo
            UserPrintReport.GetComboItems(combo, 352, 285).Clear()
            For Each objKey In UserPrintReport.GetKeys(cfgOptions, 298, 316)
                UserPrintReport.GetComboItems(combo, 518, 635).Add(New ListEntry(TablePrintReport.ConvertToString(ObjectDetailsPrintForm.GetSortedValue(cfgOptions, objKey, 174, 215), 595, 637), TablePrintReport.ConvertToString(objKey, 340, 378)))
            Next

            ' Uses the same fill as the helper-based loops above, but reads the SortedList
            ' directly, so entries appear in the list's key order.
            With SizeCombo
                .Items.Clear()
                For Each objKey In cfgOptions.Keys
                    .Items.Add(New ListEntry(CStr(cfgOptions(objKey)), CStr(objKey)))
                Next
            End With

            ' Runs only after every combo has its items, so it can work with filled lists.
            UpdateColorSettings()

            '-->Installed fonts
            oFonts = New InstalledFontCollection()
            sampleText = LanguageRegistry.DecodeString(757235929, 0)
            GetComboBox20().Items.Clear()
            For intLoop = 0 To oFonts.Families.Length - 1
                GetComboBox20().Items.Add(oFonts.Families(intLoop).Name)
            Next
            ' The collection is disposed once the names have been copied out as strings.
            oFonts.Dispose()

            '-->Custom fonts
            customFonts = New SortedList()
            With GetListBox16()
                .Items.Clear()
                ' DirectCast needs CustomFontItems to derive from DictionaryBase. Any other type
                ' throws InvalidCastException and ends the load in the Catch.
                objListEnum = DirectCast(PrintGlobals.UserOptions.Fonts.CustomFontItems, DictionaryBase).GetEnumerator()

                ' The upper bound is read once, and each pass removes the item at position 1, so a
                ' FontKeys holding 3 entries is emptied in 3 passes from the front.
                For intLoop = 1 To _controls.FontKeys.Count
                    _controls.FontKeys.Remove(1)
                Next

                While objListEnum.MoveNext()
                    fontItem = CType(objListEnum.Value, S1PrintPreviewControl.clsFontItem)
                    ' Each custom font's FontFor value is stored in FontKeys as both the item and
                    ' its key.
                    _controls.FontKeys.Add(fontItem.FontFor, fontItem.FontFor)
                    ' SortedList.Add throws ArgumentException on a duplicate ID and
                    ' ArgumentNullException on a null one. Either jumps to the Catch and leaves
                    ' the list box empty.
                    customFonts.Add(fontItem.ID, fontItem)
                End While

                For intLoop = 0 To customFonts.Count - 1
                    fontItem = CType(customFonts.GetByIndex(intLoop), S1PrintPreviewControl.clsFontItem)
                    ' Messages are pumped once per font added, so the UI keeps responding while a
                    ' long list fills.
                    PrintGlobals.DoEvents()
                    .Items.Add(New ListEntry(fontItem.DisplayName, fontItem.FontFor))
                Next

                ' Selecting the first entry only when one exists avoids an out-of-range index on
                ' an empty list. The selection raises UpdateOptionsState.
                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                End If
            End With

            With GetLanguageCombo()
                .Items.Clear()
                ' cfgOptions is reused for a second catalog list, which fills the language combo
                ' as text/key ListEntry pairs.
                cfgOptions = PrintGlobals.MessageCatalog.GetMessageList(PrintGlobals.enFORM_IDS.FORM_OPTIONS, ObjectPrintPreview.DecodeResourceString(676700002, 2))
                For Each objKey In cfgOptions.Keys
                    .Items.Add(New ListEntry(CStr(cfgOptions(objKey)), CStr(objKey)))
                Next
                ' The first language is selected only if the list is non-empty, which raises
                ' LanguageComboChanged during the load.
                If GetLanguageCombo().Items.Count > 0 Then
                    .SelectedIndex = 0
                End If
            End With

            With GetComboBox18()
                .Items.Clear()
                ' ComboBox18 gets twelve fixed entries in this exact order, and the selection
                ' below depends on that order.
                .Items.AddRange(New Object() {EncodedStrings.LookupString(1149212993, 1),
                                              ViewPrinter.ResolveText(1555214792, 1),
                                              LanguageRegistry.DecodeString(757239560, 3),
                                              EncodedStrings.LookupString(1149210049, 8),
                                              ViewPrinter.ResolveText(1555214647, 8),
                                              LanguageRegistry.DecodeString(757239564, 3),
                                              EncodedStrings.LookupString(1149213005, 1),
                                              ViewPrinter.ResolveText(1555214653, 7),
                                              LanguageRegistry.DecodeString(757240052, 8),
                                              PrintPreviewBuilder2.DecodeString(1710162265, 8),
                                              EncodedStrings.LookupString(1149213009, 6),
                                              ObjectPrintPreview.DecodeString(273802377, 6)})
                ' Selects the third of the twelve entries and raises ComboBox18Changed while the
                ' loading flag is still True.
                .SelectedIndex = 2
            End With

            ' LOAD PREVIEW OPTIONS
            With GetPrintPreviewControl25()
                ' Of the preview toolbars, only Zoom stays visible, and its zoom-in items are
                ' hidden as well.
                DirectCast(.ToolBars.File, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).Visible = False
                DirectCast(.ToolBars.Navigation, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).Visible = False
                DirectCast(.ToolBars.Page, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).Visible = False
                DirectCast(.ToolBars.Text, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).Visible = False
                DirectCast(.ToolBars.Zoom, C1.Win.C1Preview.C1PrintPreviewControl.PreviewToolBar).Visible = True
                .ToolBars.Zoom.ZoomInTool.Visible = False
                .ToolBars.Zoom.ZoomIn.Visible = False
                .ShowNavigationPanel = False
                ' Zoom mode and zoom factor are restored from the saved preview settings.
                .ZoomMode = PrintGlobals.UserOptions.PreviewSettings.ZoomMode
                .ZoomFactor = PrintGlobals.UserOptions.PreviewSettings.ZoomFactor
            End With

            ' Pending messages are processed so the filled controls settle before the first page
            ' is selected.
            PrintGlobals.DoEvents()

            ' Nodes(0) is the Fonts node, since it was the first root added after the clear.
            ' Selecting it opens the dialog on the fonts page.
            GetTreeView21().SelectedNode = GetTreeView21().Nodes(0)

            ' Lowered only on the success path. The Catch does not touch the flag.
            PrintGlobals.IsLoadingSettings = False

        Catch oEx As Exception
            ' Any failure in the fill is logged under the procedure label and not rethrown, so the
            ' dialog still opens with whatever was loaded.
            PrintGlobals.LogError(oEx, cThisProcedure)
        End Try

        ' Sits outside the Try so the wait cursor set at the start is always cleared.
        Me.Cursor = Cursors.Default
        ' The preview control is shown last, after its toolbars and zoom have been set up.
        DirectCast(GetPrintPreviewControl25(), Control).Visible = True

    End Sub
End Class
