' Keeps one lookup table per supported language, fills it lazily from an XML definitions file, and
' answers whether a normalized name has an entry for a given language. CheckLanguageSupport is the
' entry point: when that language's table is empty it calls LoadLanguage, then looks up the key
' and, on a hit, stores the matching ControlHelpers entry in the shared cache's renderer member,
' so callers read that member after a True result. LoadLanguage parses each node's attributes and
' checks that a two-part range and a three-part flag list are numeric. It adds a valid entry only
' when its key is not already in the table. The remaining shared members are one-line wrappers
' over WinForms, SMO, C1 preview and framework members; their two trailing integer arguments are
' ignored, except in two wrappers that branch on their Xor.
Imports System.Xml
Imports Microsoft.SqlServer.Management.Smo

Friend NotInheritable Class LanguageRegistry

    ''' <summary>
    ''' Holds the four per-language tables and the renderer set by the last successful lookup; BASIC
    ''' uses cacheByKey, CSHARP cacheByUrn, JSHARP cacheByParent and SQL cacheByType, and both
    ''' methods below must keep that pairing.
    ''' </summary>
    Private languageCache As UserPrintReport.PrintCache

    Friend Sub New()
        ' All four tables start empty, so the first CheckLanguageSupport call for each language
        ' triggers its LoadLanguage.
        languageCache.cacheByUrn = New Hashtable()
        languageCache.cacheByParent = New Hashtable()
        languageCache.cacheByKey = New Hashtable()
        languageCache.cacheByType = New Hashtable()
    End Sub

    '-----------------------------------------------------------------------
    ' Check whether the entry is defined for the language, loading the
    ' language definitions first when they are not loaded yet
    '-----------------------------------------------------------------------
    Friend Function CheckLanguageSupport(ByVal languageName As String, ByVal language As PrintGlobals.enSupportedLanguages) As Boolean
        ' Stays False for any language value outside the four handled cases, because the Select
        ' has no Case Else.
        Dim result As Boolean
        Dim key As String

        ' The lookup key must end in the same form that LoadLanguage stores, which also passes its
        ' key through ReportWriter.NormalizeValue last; a different normalization here would make
        ' every lookup miss.
        key = ReportWriter.NormalizeValue(SQLServerPrint.clsMessages.ResolveString(languageName, 304, 258), 850, 825)

        Select Case language
            Case PrintGlobals.enSupportedLanguages.BASIC
                ' Loading depends only on the table being empty, so a language whose file yields
                ' no valid entries is reloaded from disk on every call.
                If PrintPreviewHelper.GetHashtableCount(languageCache.cacheByKey, 332, 316) = 0 Then
                    LoadLanguage(PrintGlobals.enSupportedLanguages.BASIC)
                End If
                If ReportWriter.ContainsEntry(languageCache.cacheByKey, key, 805, 852) Then
                    ' The renderer is overwritten only on a hit; on a miss it keeps whatever entry
                    ' an earlier lookup stored.
                    languageCache.renderer = DirectCast(TraceLogger.GetHashtableItem(languageCache.cacheByKey, key, 63, 54), ControlHelpers)
                    result = True
                Else
                    result = False
                End If
            Case PrintGlobals.enSupportedLanguages.CSHARP
                If PrintPreviewHelper.GetHashtableCount(languageCache.cacheByUrn, 27, 107) = 0 Then
                    LoadLanguage(PrintGlobals.enSupportedLanguages.CSHARP)
                End If
                If ReportWriter.ContainsEntry(languageCache.cacheByUrn, key, 704, 689) Then
                    languageCache.renderer = DirectCast(TraceLogger.GetHashtableItem(languageCache.cacheByUrn, key, 327, 334), ControlHelpers)
                    result = True
                Else
                    result = False
                End If
            Case PrintGlobals.enSupportedLanguages.JSHARP
                If PrintPreviewHelper.GetHashtableCount(languageCache.cacheByParent, 586, 570) = 0 Then
                    LoadLanguage(PrintGlobals.enSupportedLanguages.JSHARP)
                End If
                ' Same check as the other branches, done directly on the Hashtable instead of
                ' through the helper wrappers.
                If languageCache.cacheByParent.ContainsKey(key) Then
                    languageCache.renderer = DirectCast(languageCache.cacheByParent(key), ControlHelpers)
                    result = True
                Else
                    result = False
                End If
            Case PrintGlobals.enSupportedLanguages.SQL
                If PrintPreviewHelper.GetHashtableCount(languageCache.cacheByType, 531, 611) = 0 Then
                    LoadLanguage(PrintGlobals.enSupportedLanguages.SQL)
                End If
                If ReportWriter.ContainsEntry(languageCache.cacheByType, key, 609, 528) Then
                    languageCache.renderer = DirectCast(TraceLogger.GetHashtableItem(languageCache.cacheByType, key, 520, 513), ControlHelpers)
                    result = True
                Else
                    result = False
                End If
        End Select

        ' True means the entry exists and the renderer now points at it.
        Return result
    End Function

    '-----------------------------------------------------------------------
    ' Read the language definitions from the XML file into the table of
    ' the language
    '-----------------------------------------------------------------------
    Friend Function LoadLanguage(ByVal language As PrintGlobals.enSupportedLanguages) As Boolean
        ' Returns True once the file is found and its nodes are walked, even if some or all nodes
        ' were rejected; False only for a missing file or a SystemException outside the per-node
        ' handler.
        Dim result As Boolean
        Dim item As ControlHelpers
        Dim filePath As String
        Dim nodes As XmlNodeList
        Dim flagsText As String
        Dim thirdFlag As String
        Dim secondFlag As String
        Dim firstFlag As String
        Dim stateText As String
        Dim rangeText As String
        Dim upperValue As String
        Dim lowerValue As String
        Dim languageKey As String
        Dim parts() As String
        Dim errorMessage As String = ""
        Dim xmlDoc As New XmlDocument()

        ' The outer handler catches only SystemException, logs it with an empty message, and
        ' reports failure.
        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208778, 4), ObjectPrintPreview.DecodeString(273805269, 5), "")
            ' The path does not depend on the language argument, so every language reads the same
            ' file; the language only chooses which table receives the entries.
            filePath = PrintPreviewBuilder3.ConcatStrings(TraceLogger.GetDirectoryPath(RolePrinter.GetAssemblyInfo(My.Application, 824, 835), 8, 6), EncodedStrings.LookupString(1149208787, 0), 381, 266)

            ' A missing file shows a message box with the path and loads nothing, leaving the
            ' table empty so the next lookup tries again.
            If ObjectAccessors.CheckFileExists(filePath, 448, 436) Then
                UtilityModule.LoadDocument(xmlDoc, filePath, 632, 618)
                nodes = UserPrintReport.SelectNodeList(xmlDoc, "", 757, 755)

                ' Each node is handled independently; an exception while reading one node is
                ' reported and the loop moves on to the next.
                For Each node As XmlNode In nodes
                    Try
                        item = New ControlHelpers()
                        ' The key attribute is read first and then cleaned by a replace,
                        ' NormalizeText and NormalizeValue, so it matches the form
                        ' CheckLanguageSupport builds for its lookups.
                        languageKey = ImageResources.GetAttributeValue(UserPrintReport.GetAttributeNode(ReportPreviewBuilder.GetAttributes(node, 381, 296), ObjectPrintPreview.DecodeResourceString(676699786, 5), 232, 252), 937, 955)
                        languageKey = ReportWriter.NormalizeValue(TraceLogger.NormalizeText(TablePrintReport.ReplaceText(languageKey, ViewPrinter.ResolveText(1555217488, 0), "", 893, 894), 615, 563), 189, 214)
                        rangeText = SQLServerPrint.clsMessages.ResolveString(ImageResources.GetAttributeValue(UserPrintReport.GetAttributeNode(ReportPreviewBuilder.GetAttributes(node, 71, 18), "", 579, 599), 443, 425), 414, 428)
                        flagsText = SQLServerPrint.clsMessages.ResolveString(ImageResources.GetAttributeValue(UserPrintReport.GetAttributeNode(ReportPreviewBuilder.GetAttributes(node, 428, 505), EncodedStrings.LookupString(1149208690, 8), 356, 368), 872, 890), 27, 41)
                        stateText = SQLServerPrint.clsMessages.ResolveString(ImageResources.GetAttributeValue(UserPrintReport.GetAttributeNode(ReportPreviewBuilder.GetAttributes(node, 555, 638), EncodedStrings.LookupString(1149208745, 0), 718, 730), 618, 632), 332, 382)

                        ' The range must split on commas into exactly two parts; for example "1,5"
                        ' gives lowerValue "1" and upperValue "5", while "1,5,9" or "7" gives a
                        ' different count and the node is skipped without any message.
                        parts = SQLServerPrint.clsMessages.SplitString(rangeText, New Char() {","c}, 650, 715)
                        If parts.Length = 2 Then
                            lowerValue = SQLServerPrint.clsMessages.ResolveString(parts(0), 370, 320)
                            upperValue = SQLServerPrint.clsMessages.ResolveString(parts(1), 6, 52)

                            ' A non-numeric lower bound skips the node silently; only a
                            ' non-numeric upper bound writes a debug line, showing the whole range
                            ' text.
                            If PrintPreviewBuilder.IsNumericOrNothing(lowerValue, 572, 611) Then
                                If PrintPreviewBuilder.IsNumericOrNothing(upperValue, 479, 384) Then
                                    ' Title, Priority, RetryCount and IsEnabled are set here and
                                    ' then set again with the same inputs in the fuller block
                                    ' below.
                                    With item
                                        .Title = languageKey
                                        .Priority = RolePrinter.ToIntegerOrLength(lowerValue, 235, 205)
                                        .RetryCount = RolePrinter.ToIntegerOrLength(upperValue, 382, 344)
                                        .IsEnabled = SchemaPrintReport.FindText(languageKey, "", CompareMethod.Binary, 98, 51) > 0
                                    End With

                                    ' The flags attribute must split into exactly three
                                    ' comma-separated parts, such as "1,0,1"; any other count
                                    ' writes the flags text to the debug output and drops the
                                    ' node.
                                    parts = SQLServerPrint.clsMessages.SplitString(flagsText, New Char() {","c}, 212, 149)
                                    If parts.Length = 3 Then
                                        firstFlag = SQLServerPrint.clsMessages.ResolveString(parts(0), 745, 731)
                                        secondFlag = SQLServerPrint.clsMessages.ResolveString(parts(1), 635, 585)
                                        thirdFlag = SQLServerPrint.clsMessages.ResolveString(parts(2), 162, 144)

                                        ' All three flags must pass the numeric check before any
                                        ' Boolean property is set; whichever check fails first
                                        ' writes the flags text to the debug output.
                                        If PrintPreviewBuilder.IsNumericOrNothing(firstFlag, 704, 671) Then
                                            If PrintPreviewBuilder.IsNumericOrNothing(secondFlag, 656, 719) Then
                                                If PrintPreviewBuilder.IsNumericOrNothing(thirdFlag, 221, 130) Then
                                                    ' Each Boolean property is True only when its flag,
                                                    ' or the state text for IsClosed, compares equal to
                                                    ' the looked-up value with a case-sensitive
                                                    ' comparison (the False argument).
                                                    With item
                                                        .Title = languageKey
                                                        .Priority = RolePrinter.ToIntegerOrLength(lowerValue, 335, 361)
                                                        .RetryCount = RolePrinter.ToIntegerOrLength(upperValue, 537, 575)
                                                        .IsEnabled = SchemaPrintReport.FindText(languageKey, "", CompareMethod.Binary, 518, 599) > 0
                                                        .IsVisible = PrintPreviewBuilder2.CompareStrings(firstFlag, ObjectPrintPreview.DecodeResourceString(676699828, 2), False, 567, 524) = 0
                                                        .IsLocked = PrintPreviewBuilder2.CompareStrings(secondFlag, ObjectPrintPreview.DecodeResourceString(676699831, 1), False, 243, 200) = 0
                                                        .IsBusy = PrintPreviewBuilder2.CompareStrings(thirdFlag, ObjectPrintPreview.DecodeResourceString(676699830, 0), False, 734, 741) = 0
                                                        .IsClosed = PrintPreviewBuilder2.CompareStrings(stateText, ObjectPrintPreview.DecodeResourceString(676699829, 3), False, 19, 40) = 0
                                                    End With

                                                    ' Only a node that passed every check reaches here;
                                                    ' an entry whose key is already present is ignored,
                                                    ' so the first occurrence in the file wins.
                                                    Select Case language
                                                        Case PrintGlobals.enSupportedLanguages.BASIC
                                                            If Not languageCache.cacheByKey.ContainsKey(languageKey) Then
                                                                languageCache.cacheByKey.Add(languageKey, item)
                                                            End If
                                                        Case PrintGlobals.enSupportedLanguages.CSHARP
                                                            If Not languageCache.cacheByUrn.ContainsKey(languageKey) Then
                                                                languageCache.cacheByUrn.Add(languageKey, item)
                                                            End If
                                                        Case PrintGlobals.enSupportedLanguages.JSHARP
                                                            If Not languageCache.cacheByParent.ContainsKey(languageKey) Then
                                                                languageCache.cacheByParent.Add(languageKey, item)
                                                            End If
                                                        Case PrintGlobals.enSupportedLanguages.SQL
                                                            If Not languageCache.cacheByType.ContainsKey(languageKey) Then
                                                                languageCache.cacheByType.Add(languageKey, item)
                                                            End If
                                                    End Select
                                                Else
                                                    ObjectPrintPreview.WriteDebugLine(PrintPreviewBuilder3.ConcatStrings("", flagsText, 858, 813), 640, 752)
                                                End If
                                            Else
                                                ObjectPrintPreview.WriteDebugLine(PrintPreviewBuilder3.ConcatStrings(ObjectPrintPreview.DecodeString(273805270, 2), flagsText, 850, 805), 207, 191)
                                            End If
                                        Else
                                            ObjectPrintPreview.WriteDebugLine(PrintPreviewBuilder3.ConcatStrings("", flagsText, 517, 626), 495, 415)
                                        End If
                                    Else
                                        ObjectPrintPreview.WriteDebugLine(PrintPreviewBuilder3.ConcatStrings(PrintPreviewBuilder2.DecodeString(1710164626, 8), flagsText, 887, 768), 686, 734)
                                    End If
                                Else
                                    ObjectPrintPreview.WriteDebugLine(PrintPreviewBuilder3.ConcatStrings("", rangeText, 844, 827), 178, 194)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' Writes the value of the node's first attribute so the failing node can
                        ' be found in the file.
                        Console.WriteLine(EncodedStrings.LookupString(1149208709, 5) & node.Attributes(0).Value)
                    End Try
                Next

                ' Success covers the file as a whole, whether or not any entries were added.
                result = True
            Else
                ' No exception is raised for a missing file; the user sees the path in a modal OK
                ' box and the call returns False.
                MsgBox(PrintPreviewBuilder2.DecodeString(1710164724, 3) & filePath & "", MsgBoxStyle.OkOnly, Nothing)
                result = False
            End If
        Catch xcptn As System.SystemException
            PrintGlobals.LogError(xcptn, errorMessage)
            result = False
        End Try

        Return result
    End Function

    Friend Shared Sub EnterMonitor(ByVal lockObject As Object, ByRef lockTaken As Boolean, ByVal token1 As Integer, ByVal token2 As Integer)
        ' Monitor.Enter sets lockTaken to True once the lock is held, so the caller must call
        ' Monitor.Exit only when it is True.
        System.Threading.Monitor.Enter(lockObject, lockTaken)
    End Sub

    Friend Shared Function GetSetting(ByVal settings As System.Configuration.ApplicationSettingsBase, ByVal name As String, ByVal token1 As Integer, ByVal token2 As Integer) As Object
        ' Indexes the settings by name and returns the raw Object, so the caller must cast it to
        ' the expected type.
        Return settings(name)
    End Function

    Friend Shared Function ToText(ByVal value As Object, ByVal token1 As Integer, ByVal token2 As Integer) As String
        ' A Nothing value throws NullReferenceException rather than returning an empty string.
        Return value.ToString()
    End Function

    Friend Shared Function GetDatabaseOwner(ByVal db As Database, ByVal token1 As Integer, ByVal token2 As Integer) As String
        Return db.Owner
    End Function

    Friend Shared Sub SuspendControlLayout(ByVal control As Control, ByVal token1 As Integer, ByVal token2 As Integer)
        ' Hides the control instead of suspending layout when the Xor of the tokens is 2; for
        ' example tokens 1 and 3 give 1 Xor 3 = 2, so the control is hidden.
        If (token2 Xor token1) = 2 Then
            control.Hide()
        Else
            control.SuspendLayout()
        End If
    End Sub

    Friend Shared Function CompareDecimals(ByVal first As Decimal, ByVal second As Decimal, ByVal token1 As Integer, ByVal token2 As Integer) As Integer
        ' Returns -1, 0 or 1 when first is less than, equal to or greater than second.
        Return Decimal.Compare(first, second)
    End Function

    Friend Shared Sub SetAnchor(ByVal control As Control, ByVal anchor As AnchorStyles, ByVal token1 As Integer, ByVal token2 As Integer)
        control.Anchor = anchor
    End Sub

    Friend Shared Sub AddToCollection(ByVal items As Collection, ByVal item As Object, ByVal key As String, ByVal before As Object, ByVal after As Object, ByVal token1 As Integer, ByVal token2 As Integer)
        ' A key already in the VB Collection makes Add throw an ArgumentException, and supplying
        ' both before and after is also rejected.
        items.Add(item, key, before, after)
    End Sub

    Friend Shared Sub ClearFontItems(ByVal items As S1PrintPreviewControl.clsFontItems, ByVal token1 As Integer, ByVal token2 As Integer)
        ' Empties the font item list in one call.
        items.RemoveAll()
    End Sub

    Friend Shared Sub AddLinkClickHandler(ByVal link As LinkLabel, ByVal handler As LinkLabelLinkClickedEventHandler, ByVal token1 As Integer, ByVal token2 As Integer)
        ' Each call adds another subscription, so calling it twice with the same handler runs that
        ' handler twice per click.
        AddHandler link.LinkClicked, handler
    End Sub

    Friend Shared Function GetLineNumberStyle(ByVal sourceCode As S1PrintPreviewControl.S1RenderSourceCode, ByVal token1 As Integer, ByVal token2 As Integer) As C1.C1Preview.Style
        Return sourceCode.LineNumberStyle
    End Function

    Friend Shared Function GetHash(ByVal value As Object, ByVal token1 As Integer, ByVal token2 As Integer) As Integer
        ' Throws NullReferenceException for Nothing, like ToText.
        Return value.GetHashCode()
    End Function

    Friend Shared Function GetExtendedProperties(ByVal trigger As DatabaseDdlTrigger, ByVal token1 As Integer, ByVal token2 As Integer) As ExtendedPropertyCollection
        Return trigger.ExtendedProperties
    End Function

    Friend Shared Function IsColumnPersisted(ByVal column As Column, ByVal token1 As Integer, ByVal token2 As Integer) As Boolean
        Return column.IsPersisted
    End Function

    Friend Shared Function GetFunctionBody(ByVal userFunction As UserDefinedFunction, ByVal token1 As Integer, ByVal token2 As Integer) As String
        Return userFunction.TextBody
    End Function

    Friend Shared Function GetParameterDefault(ByVal parameter As Parameter, ByVal token1 As Integer, ByVal token2 As Integer) As String
        Return parameter.DefaultValue
    End Function

    Friend Shared Sub WriteLineTo(ByVal writer As System.IO.TextWriter, ByVal text As String, ByVal token1 As Integer, ByVal token2 As Integer)
        writer.WriteLine(text)
    End Sub

    Friend Shared Function GetTableChecks(ByVal table As Table, ByVal token1 As Integer, ByVal token2 As Integer) As CheckCollection
        Return table.Checks
    End Function

    Friend Shared Sub SetDialogResult(ByVal form As Form, ByVal result As DialogResult, ByVal token1 As Integer, ByVal token2 As Integer)
        form.DialogResult = result
    End Sub

    Friend Shared Sub SetPanelAutoSize(ByVal panel As StatusBarPanel, ByVal autoSize As StatusBarPanelAutoSize, ByVal token1 As Integer, ByVal token2 As Integer)
        panel.AutoSize = autoSize
    End Sub

    Friend Shared Sub SetTabAlignment(ByVal tabs As TabControl, ByVal alignment As TabAlignment, ByVal token1 As Integer, ByVal token2 As Integer)
        tabs.Alignment = alignment
    End Sub

    Friend Shared Sub SetItemSize(ByVal tabs As TabControl, ByVal size As Size, ByVal token1 As Integer, ByVal token2 As Integer)
        tabs.ItemSize = size
    End Sub

    Friend Shared Sub SetValueChangedHandler(ByVal upDown As NumericUpDown, ByVal handler As EventHandler, ByVal token1 As Integer, ByVal token2 As Integer)
        ' Subscribes only when the Xor of the tokens is 80 and unsubscribes otherwise; for example
        ' 16 Xor 64 = 80 adds the handler, while 16 and 16 give 0 and remove it.
        If (token2 Xor token1) = 80 Then
            AddHandler upDown.ValueChanged, handler
        Else
            RemoveHandler upDown.ValueChanged, handler
        End If
    End Sub

    Friend Shared Sub SetDivider(ByVal toolBar As ToolBar, ByVal value As Boolean, ByVal token1 As Integer, ByVal token2 As Integer)
        toolBar.Divider = value
    End Sub

    Friend Shared Sub SetButtonName(ByVal button As ToolBarButton, ByVal name As String, ByVal token1 As Integer, ByVal token2 As Integer)
        button.Name = name
    End Sub

    Friend Shared Sub SetButtonStyle(ByVal button As ToolBarButton, ByVal style As ToolBarButtonStyle, ByVal token1 As Integer, ByVal token2 As Integer)
        button.Style = style
    End Sub

    Friend Shared Sub SetSorted(ByVal combo As ComboBox, ByVal value As Boolean, ByVal token1 As Integer, ByVal token2 As Integer)
        combo.Sorted = value
    End Sub

    Friend Shared Sub RemoveNodeAt(ByVal nodes As TreeNodeCollection, ByVal index As Integer, ByVal token1 As Integer, ByVal token2 As Integer)
        ' An index outside the collection throws ArgumentOutOfRangeException.
        nodes.RemoveAt(index)
    End Sub

    Friend Shared Function GetRules(ByVal db As Database, ByVal token1 As Integer, ByVal token2 As Integer) As RuleCollection
        Return db.Rules
    End Function

    Friend Shared Function GetItemIndex(ByVal args As DrawItemEventArgs, ByVal token1 As Integer, ByVal token2 As Integer) As Integer
        ' Can be -1 when a list or combo box draws with no item, so callers should check it before
        ' indexing.
        Return args.Index
    End Function

    Friend Shared Function GetSelectedItem(ByVal list As ListBox, ByVal token1 As Integer, ByVal token2 As Integer) As Object
        ' Nothing when the list has no selection.
        Return list.SelectedItem
    End Function

    Friend Shared Sub SetWidth(ByVal renderObject As C1.C1Preview.RenderObject, ByVal width As C1.C1Preview.Unit, ByVal token1 As Integer, ByVal token2 As Integer)
        renderObject.Width = width
    End Sub

    Friend Shared Function GetListItems(ByVal list As ListView, ByVal token1 As Integer, ByVal token2 As Integer) As ListView.ListViewItemCollection
        Return list.Items
    End Function

    ''' <summary>
    ''' The string table is not in the source, so the entry's identity (code Xor offset) stands in
    ''' for its text.
    ''' </summary>
    Friend Shared Function DecodeString(ByVal code As Integer, ByVal offset As Integer) As String
        ' Joins the prefix with the Xor of the two integers; for example code 5 and offset 3 give
        ' 5 Xor 3 = 6, returning "LanguageRegistry_6".
        Return "LanguageRegistry_" & (code Xor offset)
    End Function
End Class
