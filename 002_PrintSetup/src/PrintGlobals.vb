' Holds the shared state and helpers for the print program: global flags, the current SMO server,
' database and object, option structures and enums, and small utilities for strings, colours and
' messages. Message text comes from MessageCatalog and passes through FormatMessage, which fills
' numbered placeholders with argument text. Header and footer lines are built from the three-part
' texts in UserOptions.Style, with each part run through ReplaceDateTokens. That function
' substitutes section, database, object and date or time tokens using SectionMap, CurrentDatabase
' and CurrentObject. Most helpers record through Logger on entry and send failures to LogError, so
' Logger must be assigned before they run; LoggingDisabled hides the error form. Most literal text
' is obtained from decoding calls on other classes rather than written inline.
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports System.Globalization
Imports System.Xml
Imports Microsoft.SqlServer.Management.Smo
Imports S1PrintPreviewControl
Imports C1.C1Preview
Imports SQLServerPrint

Friend Module PrintGlobals

    ''' <summary>
    ''' These three codes equal PRODUCT_CODE_SQL2000Print, PRODUCT_CODE_SQLServerPrint2005 and
    ''' PRODUCT_CODE_SQLServerPrint2005_UPGRADE in the PRODUCT_CODES enum below.
    ''' </summary>
    Friend ProductCodes As Integer() = {4862, 7000, 7001}
    Friend KeyBytes As Byte() = New Byte(31) {}
    ''' <summary>
    ''' Decoded once, when the module's fields are first initialised, rather than on each use.
    ''' </summary>
    Friend ProductTitle As String = ObjectPrintPreview.DecodeResourceString(676699889, 3)
    Friend ProductVersion As String = PrintPreviewBuilder2.DecodeString(1710164587, 3)
    Friend DefaultFontItem As New clsFontItem()
    Friend IsPrinting As Boolean
    Friend IsPreviewing As Boolean
    ''' <summary>
    ''' A 1-based Visual Basic Collection; SortCollection can reorder collections of this kind in
    ''' place.
    ''' </summary>
    Friend FontItems As New Collection()
    Friend StyleItems As New Collection()
    Friend PageNumbers As Long()
    Friend UsCulture As CultureInfo
    ''' <summary>
    ''' Supplies the owner and name for header and footer tokens and runs the CheckObjectExists
    ''' query; when it is Nothing, ReplaceDateTokens handles those tokens differently.
    ''' </summary>
    Friend CurrentDatabase As Database
    Friend ErrorCount As Integer
    ''' <summary>
    ''' Converted by LanguageRegistry.ToText when ReplaceDateTokens fills the current-object token.
    ''' </summary>
    Friend CurrentObject As Object
    Friend CurrentOperation As enOperations
    Friend CurrentPrinting As enPrinting
    Friend OutputFolder As String
    Friend HasErrors As Boolean
    Friend ObjectMap As New SortedList()
    Friend PageCount As Integer
    Friend IsLoadingSettings As Boolean
    Friend Settings As New LanguageRegistry()
    Friend MessageCatalog As clsMessages
    Friend UserOptions As ReportSettings
    Friend CurrentServer As Server
    Friend Logger As TraceLogger
    Friend IsOutputCancelled As Boolean
    Friend AppTitle As String
    Friend ShowHeaders As Boolean
    Friend ShowFooters As Boolean
    Friend ReportXml As XmlDocument
    ''' <summary>
    ''' Looked up by ReplaceDateTokens: a key built from a section marker in header or footer text
    ''' is replaced by the value stored here under that key, read through CStr.
    ''' </summary>
    Friend SectionMap As New SortedList()
    ''' <summary>
    ''' When True, LogError still creates its form but does not show the error.
    ''' </summary>
    Friend LoggingDisabled As Boolean

    ''' <summary>
    ''' Binds the ANSI entry point ShellExecuteA, so the string arguments are marshalled as ANSI
    ''' text.
    ''' </summary>
    Friend Declare Ansi Function ShellExecute _
        Lib "shell32.dll" Alias "ShellExecuteA" ( _
        ByVal hwnd As Integer, _
        ByVal lpOperation As String, _
        ByVal lpFile As String, _
        ByVal lpParameters As String, _
        ByVal lpDirectory As String, _
        ByVal nShowCmd As Integer _
        ) As Integer

    ''' <summary>
    ''' Sorts colItems in place by the value of strProperty, read through late binding with
    ''' CallByName. It runs a selection sort over the 1-based Collection: for each position it finds
    ''' the best remaining item and moves it there with Remove, then Add with Before set to that
    ''' position. Ascending order uses the &lt; operator on the values; descending order uses
    ''' PrintPreviewBuilder3.CompareObjects. Example, ascending on 3,1,2: pass 1 takes 1 from
    ''' position 2, giving 1,3,2; pass 2 takes 2 from position 3, giving 1,2,3. A collection of zero
    ''' or one item skips the outer loop.
    ''' </summary>
    Friend Sub SortCollection( _
        ByVal colItems As Collection, _
        ByVal strProperty As String, _
        ByVal bAscending As Boolean, _
        Optional ByVal strKeyProperty As String = "" _
        )
        Dim bUseKey As Boolean
        Dim lLoop As Integer
        Dim lBest As Integer
        Dim lInner As Integer
        Dim objItem As Object
        Dim vntBest As Object
        Dim vntValue As Object
        Dim bSwap As Boolean
        Dim strKey As String

        ' A key is kept only when strKeyProperty differs from this decoded value. In that case a
        ' moved item is re-added under the key read from that property, because Remove drops the
        ' key the item was stored with. Two items that yield the same key make Add throw.
        bUseKey = (strKeyProperty <> LanguageRegistry.DecodeString(757235935, 6))

        ' The last position needs no pass of its own: once every earlier slot holds its best item,
        ' the one item left is already in place.
        For lLoop = 1 To colItems.Count - 1
            objItem = colItems(lLoop)
            vntBest = CallByName(objItem, strProperty, CallType.Get)
            lBest = lLoop
            For lInner = lLoop + 1 To colItems.Count
                objItem = colItems(lInner)
                vntValue = CallByName(objItem, strProperty, CallType.Get)
                If bAscending Then
                    ' The strict less-than means a tie never replaces the current best, so an
                    ' equal item is not moved in this pass.
                    bSwap = vntValue < vntBest
                Else
                    bSwap = PrintPreviewBuilder3.CompareObjects(vntValue, vntBest, False, 565, 628)
                End If
                If bSwap Then
                    vntBest = vntValue
                    lBest = lInner
                End If
                objItem = Nothing
            Next

            ' lBest is always after lLoop, so removing it leaves positions 1 to lLoop unchanged.
            ' Inserting before lLoop then puts the item exactly at that slot and shifts the rest
            ' down by one.
            If lBest <> lLoop Then
                objItem = colItems(lBest)
                colItems.Remove(lBest)
                If bUseKey Then
                    strKey = CStr(CallByName(objItem, strKeyProperty, CallType.Get))
                    colItems.Add(objItem, strKey, lLoop)
                Else
                    colItems.Add(objItem, , lLoop)
                End If
                objItem = Nothing
            End If
            objItem = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Applies NormalizeValue to the running assembly's file location and joins the result with a
    ''' decoded name through Path.Combine. GetDataPath does the same with another name and other
    ''' NormalizeValue arguments.
    ''' </summary>
    Friend Function GetInstallPath() As String
        Dim objAssembly As Assembly

        objAssembly = Assembly.GetExecutingAssembly()
        Return Path.Combine(ReportWriter.NormalizeValue(objAssembly.Location, 717, 673), PrintPreviewBuilder2.DecodeString(1710164606, 3))

    End Function

    Friend Function GetDataPath() As String
        Dim objAssembly As Assembly

        objAssembly = Assembly.GetExecutingAssembly()
        Return Path.Combine(ReportWriter.NormalizeValue(objAssembly.Location, 118, 26), LanguageRegistry.DecodeString(757235933, 7))

    End Function

    ''' <summary>
    ''' Returns everything after the first case-insensitive match of strFind, or a decoded default
    ''' when there is no match. Example: for abc[key]def with find [, iPos is 4, the start is 5 and
    ''' the length is 7, so Mid returns key]def. Mid clamps a length that runs past the end, so a
    ''' longer find string still returns the whole tail. ReplaceDateTokens pairs this with
    ''' ExtractAfter to cut out the text between two markers.
    ''' </summary>
    Friend Function ExtractBetween(ByRef strText As String, ByRef strFind As String) As String
        Dim iPos As Integer

        iPos = InStr(1, strText, strFind, CompareMethod.Text)
        If iPos = 0 Then
            Return LanguageRegistry.DecodeString(757235928, 1)
        Else
            Return Mid(strText, Len(strFind) + iPos, Len(strText) - iPos)
        End If

    End Function

    ''' <summary>
    ''' Returns the text before the first case-insensitive match of strFind, or a decoded default
    ''' when there is none. Example: key]def with find ] gives iPos 4 and returns key. A match at
    ''' position 1 returns an empty string.
    ''' </summary>
    Friend Function ExtractAfter(ByRef strText As String, ByRef strFind As String) As String
        Dim iPos As Integer

        iPos = InStr(1, strText, strFind, CompareMethod.Text)
        If iPos = 0 Then
            Return LanguageRegistry.DecodeString(757235932, 5)
        Else
            Return Mid(strText, 1, iPos - 1)
        End If

    End Function

    ''' <summary>
    ''' Returns the characters of strText in reverse order, so abc becomes cba. A string of length
    ''' zero or one is returned as given, and a Nothing argument throws on Length.
    ''' </summary>
    Friend Function CollapseSpaces(ByVal strText As String) As String
        Dim sbResult As StringBuilder
        Dim iPos As Integer

        If strText.Length > 1 Then
            sbResult = New StringBuilder()
            For iPos = strText.Length - 1 To 0 Step -1
                sbResult.Append(strText.Chars(iPos))
            Next
            Return sbResult.ToString()
        Else
            Return strText
        End If

    End Function

    ''' <summary>
    ''' Fills numbered placeholders in a message with argument text. Each argument is converted by
    ''' LanguageRegistry.ToText and then replaces two placeholder forms. The first is a decoded
    ''' prefix followed by the argument's 1-based index; the second is built by
    ''' TablePrintReport.ReplaceText around its 0-based index. Replacements run in argument order,
    ''' so text inserted for one argument is searched again for later placeholders. The result is
    ''' trimmed.
    ''' </summary>
    Friend Function FormatMessage(ByVal strMessage As String, ByVal ParamArray args As Object()) As String
        Dim lLoop As Integer
        Dim strText As String
        Dim strArg As String

        ' A message equal to this decoded value returns another decoded value directly, with no
        ' substitution.
        If strMessage = LanguageRegistry.DecodeString(757235921, 8) Then
            Return LanguageRegistry.DecodeString(757235929, 0)
        End If

        strText = strMessage
        ' A ParamArray called with no arguments arrives as an empty array, not Nothing. UBound
        ' then gives -1, the loop is skipped and the final Replace still runs; only an explicit
        ' Nothing skips the whole block.
        If args IsNot Nothing Then
            For lLoop = 0 To UBound(args, 1)
                strArg = LanguageRegistry.ToText(args(lLoop), 442, 435)
                strText = Replace(strText, ObjectPrintPreview.DecodeString(273805131, 7) & CStr(lLoop + 1), strArg)
                strText = Replace(strText, TablePrintReport.ReplaceText(ViewPrinter.ResolveText(1555217545, 6), CStr(lLoop), ObjectPrintPreview.DecodeResourceString(676699874, 8), 899, 897), strArg)
            Next
            strText = Replace(strText, LanguageRegistry.DecodeString(757235905, 0), PrintPreviewBuilder2.DecodeString(1710164561, 8))
        End If

        Return strText.Trim()

    End Function

    ''' <summary>
    ''' Runs a query built from the two values on CurrentDatabase. It returns True only when the
    ''' first row of the first result table holds 1 in the decoded column, and False when that cell
    ''' is DBNull. An empty result, a missing column, a Nothing CurrentDatabase or Logger, or a
    ''' failing query each throw into the Catch, which logs through LogError and returns False.
    ''' </summary>
    Friend Function CheckObjectExists(ByVal strValue1 As String, ByVal strValue2 As String) As Boolean
        Dim strProcName As String = LanguageRegistry.DecodeString(757235935, 6)
        Dim dsResult As DataSet

        Try
            Logger.Record(LanguageRegistry.DecodeString(757235906, 4), PrintPreviewBuilder2.DecodeString(1710164575, 3), LanguageRegistry.DecodeString(757235932, 5))
            dsResult = CurrentDatabase.ExecuteWithResults(String.Format(ViewPrinter.ResolveText(1555217548, 7), strValue1, strValue2))
            If IsDBNull(dsResult.Tables(0).Rows(0)(ObjectPrintPreview.DecodeResourceString(676699793, 7))) Then
                Return False
            End If
            Return CInt(dsResult.Tables(0).Rows(0)(ObjectPrintPreview.DecodeResourceString(676699795, 5))) = 1
        Catch ex As Exception
            LogError(ex, strProcName)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Looks up the message text by id in MessageCatalog and passes it, with the arguments, to
    ''' FormatMessage. GetFormMessage and GetFormMessageById do the same through the form-scoped
    ''' GetFormAttribute and GetFormMessage lookups.
    ''' </summary>
    Friend Function GetMessage(ByVal strMsgId As String, ByVal ParamArray args As Object()) As String

        Return FormatMessage(MessageCatalog.GetMessage(strMsgId), args)

    End Function

    Friend Function GetFormMessage(ByVal formId As enFORM_IDS, ByVal strMsgId As String, ByVal ParamArray args As Object()) As String

        Return FormatMessage(MessageCatalog.GetFormAttribute(formId, strMsgId), args)

    End Function

    Friend Function GetFormMessageById(ByVal formId As enFORM_IDS, ByVal strMsgId As String, ByVal ParamArray args As Object()) As String

        Return FormatMessage(MessageCatalog.GetFormMessage(formId, strMsgId), args)

    End Function

    ''' <summary>
    ''' Builds the page header line: the left, centre and right texts from UserOptions.Style.Header
    ''' each pass through ReplaceDateTokens and are joined with decoded separators. On any failure
    ''' the error is logged and the decoded initial value of strResult is returned.
    ''' </summary>
    Friend Function BuildSystemInfo() As String
        Dim strProcName As String = LanguageRegistry.DecodeString(757235933, 4)
        Dim strResult As String = LanguageRegistry.DecodeString(757235928, 1)
        Dim objNames As ObjectNames
        Dim strLeft As String
        Dim strCenter As String
        Dim strRight As String

        Try
            Logger.Record(LanguageRegistry.DecodeString(757235910, 0), ObjectPrintPreview.DecodeString(273805126, 6), LanguageRegistry.DecodeString(757235933, 4))
            strLeft = LanguageRegistry.DecodeString(757235930, 3)
            strCenter = LanguageRegistry.DecodeString(757235921, 8)
            strRight = LanguageRegistry.DecodeString(757235931, 2)
            ' ObjectNames is a structure, so this line takes a copy. ReplaceDateTokens takes its
            ' argument ByRef and rewrites the copy's fields, while the token text stored in
            ' UserOptions stays unchanged for the next call.
            objNames = UserOptions.Style.Header
            strLeft = ReplaceDateTokens(objNames.LeftText)
            strCenter = ReplaceDateTokens(objNames.CenterText)
            strRight = ReplaceDateTokens(objNames.RightText)
            strResult = strLeft & ViewPrinter.ResolveText(1555217446, 2) & strCenter & ViewPrinter.ResolveText(1555217444, 0) & strRight
        Catch ex As Exception
            LogError(ex, strProcName)
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Builds the page footer line the same way BuildSystemInfo builds the header, but from
    ''' UserOptions.Style.Footer, with the same decoded separator on both sides of the centre text.
    ''' </summary>
    Friend Function BuildErrorInfo() As String
        Dim strProcName As String = LanguageRegistry.DecodeString(757235935, 6)
        Dim strResult As String = LanguageRegistry.DecodeString(757235930, 3)
        Dim objNames As SchemaNames
        Dim strLeft As String
        Dim strCenter As String
        Dim strRight As String

        Try
            Logger.Record(LanguageRegistry.DecodeString(757235909, 3), EncodedStrings.LookupString(1149208578, 4), LanguageRegistry.DecodeString(757235921, 8))
            strLeft = LanguageRegistry.DecodeString(757235934, 7)
            strCenter = LanguageRegistry.DecodeString(757235933, 4)
            strRight = LanguageRegistry.DecodeString(757235933, 4)
            ' SchemaNames is also a structure, so the stored footer texts keep their tokens while
            ' this copy is rewritten.
            objNames = UserOptions.Style.Footer
            strLeft = ReplaceDateTokens(objNames.LeftText)
            strCenter = ReplaceDateTokens(objNames.CenterText)
            strRight = ReplaceDateTokens(objNames.RightText)
            strResult = strLeft & ViewPrinter.ResolveText(1555217443, 7) & strCenter & ViewPrinter.ResolveText(1555217443, 7) & strRight
        Catch ex As Exception
            LogError(ex, strProcName)
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Expands the tokens in a header or footer text and returns the result; because strText is
    ''' ByRef, the caller's variable is rewritten too. The steps run in a fixed order: a section
    ''' marker resolved through SectionMap; then the database owner, database name and current
    ''' object; then the date and time tokens; then two fixed substitutions. On an exception it logs
    ''' through LogError with no procedure name and returns a decoded default, and the caller's
    ''' variable may already hold a partly replaced text.
    ''' </summary>
    Friend Function ReplaceDateTokens(ByRef strText As String) As String
        Dim strDefault As String = LanguageRegistry.DecodeString(757235928, 1)
        Dim strToken As String
        Dim strKey As String
        Dim strPrefix As String
        Dim strStart As String
        Dim strAfter As String
        Dim strEnd As String
        Dim bFound As Boolean

        Try
            Logger.Record(LanguageRegistry.DecodeString(757235907, 5), PrintPreviewBuilder2.DecodeString(1710164651, 7), LanguageRegistry.DecodeString(757235921, 8))
            strToken = strText
            ' Both markers must appear for the section step to run; a text with only one of them
            ' skips it.
            bFound = strText.Contains(ObjectPrintPreview.DecodeResourceString(676699885, 7)) And strText.Contains(ObjectPrintPreview.DecodeResourceString(676699884, 6))
            If bFound Then
                strPrefix = ViewPrinter.ResolveText(1555217547, 4)
                strStart = ViewPrinter.ResolveText(1555217548, 3)
                ' ExtractBetween keeps what follows the start marker, and ExtractAfter cuts that
                ' at the end marker. For text of the form start marker, name, end marker, only
                ' name remains. ReplaceText then builds the SectionMap key from that name and the
                ' decoded prefix.
                strAfter = ExtractBetween(strToken, strStart)
                strEnd = ObjectPrintPreview.DecodeResourceString(676699883, 1)
                strKey = TablePrintReport.ReplaceText(strPrefix, ExtractAfter(strAfter, strEnd), ObjectPrintPreview.DecodeResourceString(676699882, 0), 381, 383)
                ' Only the first section marker is resolved in each call, and a key missing from
                ' SectionMap leaves the text as it was.
                If SectionMap.Contains(strKey) Then
                    strToken = CStr(SectionMap(strKey))
                    strText = TablePrintReport.ReplaceText(strText, strKey, strToken, 232, 235)
                End If
            End If

            strToken = PrintPreviewBuilder2.DecodeString(1710164665, 5)
            If strText.Contains(strToken) Then
                If CurrentDatabase IsNot Nothing Then
                    strText = TablePrintReport.ReplaceText(strText, strToken, ReportWriter.NormalizeValue(CurrentDatabase.Owner, 615, 522), 189, 190)
                Else
                    ' With no current database the whole text, not only the token, becomes this
                    ' decoded value, and every later step works on that value. The database-name
                    ' and current-object branches below behave the same way.
                    strText = LanguageRegistry.DecodeString(757235931, 2)
                End If
            End If

            strToken = EncodedStrings.LookupString(1149208594, 4)
            If strText.Contains(strToken) Then
                If CurrentDatabase IsNot Nothing Then
                    strText = TablePrintReport.ReplaceText(strText, strToken, CurrentDatabase.Name, 356, 359)
                Else
                    strText = LanguageRegistry.DecodeString(757235921, 8)
                End If
            End If

            strToken = EncodedStrings.LookupString(1149208806, 2)
            If strText.Contains(strToken) Then
                If CurrentObject IsNot Nothing Then
                    strText = TablePrintReport.ReplaceText(strText, strToken, LanguageRegistry.ToText(CurrentObject, 27, 18), 555, 552)
                Else
                    strText = LanguageRegistry.DecodeString(757235935, 6)
                End If
            End If

            strToken = EncodedStrings.LookupString(1149208817, 5)
            strText = TablePrintReport.ReplaceText(strText, strToken, FormatDateTime(Now, DateFormat.LongDate), 6, 5)

            strToken = ObjectPrintPreview.DecodeString(273805139, 3)
            strText = TablePrintReport.ReplaceText(strText, strToken, Now.ToString(LanguageRegistry.DecodeString(757235895, 7)), 844, 847)

            strToken = EncodedStrings.LookupString(1149208829, 6)
            ' From here on, plain String.Replace is used, which matches case-sensitively and
            ' ordinally; the earlier tokens go through TablePrintReport.ReplaceText instead.
            strText = strText.Replace(strToken, FormatDateTime(Now, DateFormat.LongTime))

            strToken = ObjectPrintPreview.DecodeString(273805167, 6)
            strText = strText.Replace(strToken, FormatDateTime(Now, DateFormat.LongDate) & ViewPrinter.ResolveText(1555217446, 6) & FormatDateTime(Now, DateFormat.LongTime))

            strToken = PrintPreviewBuilder2.DecodeString(1710164619, 7)
            strText = strText.Replace(strToken, LanguageRegistry.DecodeString(757235921, 8))

            If strText.Contains(LanguageRegistry.DecodeString(757235884, 5)) Then
                strText = strText.Replace(LanguageRegistry.DecodeString(757235884, 5), LanguageRegistry.DecodeString(757235866, 3))
            End If

            Return strText
        Catch ex As Exception
            LogError(ex, Nothing)
        End Try

        Return strDefault

    End Function

    ''' <summary>
    ''' Removes and returns the first character of strText, which is ByRef: abc returns a and leaves
    ''' bc. An empty or Nothing string, for which Len reports 0, returns a decoded value and is left
    ''' unchanged.
    ''' </summary>
    Friend Function TrimQuotes(ByRef strText As String) As String
        Dim strChar As String = Nothing

        If Len(strText) = 0 Then
            strChar = ObjectPrintPreview.DecodeString(273805152, 6)
        ElseIf Len(strText) > 0 Then
            strChar = Mid(strText, 1, 1)
            strText = Mid(strText, 2)
        End If

        Return strChar

    End Function

    ''' <summary>
    ''' A case-insensitive substring test: InStr returns the 1-based position of the match, or 0
    ''' when there is none, so any match gives True.
    ''' </summary>
    Friend Function ContainsText(ByRef strText As String, ByRef strFind As String) As Boolean

        Return InStr(1, strText, strFind, CompareMethod.Text) >= 1

    End Function

    ''' <summary>
    ''' Returns the first character of strText without removing it, unlike TrimQuotes. An empty or
    ''' Nothing string returns a decoded value.
    ''' </summary>
    Friend Function ReplaceTokens(ByRef strText As String) As String
        Dim strChar As String = Nothing

        If Len(strText) = 0 Then
            strChar = ObjectPrintPreview.DecodeString(273805166, 8)
        ElseIf Len(strText) > 0 Then
            strChar = Mid(strText, 1, 1)
        End If

        Return strChar

    End Function

    ''' <summary>
    ''' A case-insensitive starts-with test that is True only when the first match of strFind is at
    ''' position 1. So Abcdef with ab gives True, but xab with ab gives False.
    ''' </summary>
    Friend Function EqualsText(ByRef strText As String, ByRef strFind As String) As Boolean

        Return InStr(1, strText, strFind, CompareMethod.Text) = 1

    End Function

    ''' <summary>
    ''' Forwards to ReportWriter.PumpMessagesOrExit with fixed arguments.
    ''' </summary>
    Friend Sub DoEvents()

        ReportWriter.PumpMessagesOrExit(656, 685)

    End Sub

    Friend Function GetDefaultNames() As String()
        Dim arrNames As String()

        ' New String(1) {} declares an upper bound of 1, so the array has two elements, both
        ' filled with decoded values.
        arrNames = New String(1) {}
        arrNames(0) = ObjectPrintPreview.DecodeString(273805178, 0)
        arrNames(1) = LanguageRegistry.DecodeString(757235831, 8)
        Return arrNames

    End Function

    ''' <summary>
    ''' Shows an exception on a new SplashForm2 through ShowError, naming strProcName as the source,
    ''' or a decoded default when it is Nothing. The form is created even when LoggingDisabled is
    ''' set; only the showing is suppressed.
    ''' </summary>
    Friend Sub LogError(ByVal ex As Exception, ByVal strProcName As String)
        Dim frmError As SplashForm2
        Dim strSource As String

        frmError = New SplashForm2()
        strSource = strProcName
        If strProcName Is Nothing Then
            strSource = LanguageRegistry.DecodeString(757235929, 0)
        End If
        If Not LoggingDisabled Then
            frmError.ShowError(ex, strSource)
        End If

    End Sub

    ''' <summary>
    ''' Copies strText after a decoded starting text and inserts a decoded string before every
    ''' character that matches the decoded Like pattern, except the first character. A Nothing
    ''' argument throws on ToCharArray.
    ''' </summary>
    Friend Function EscapeHtml(ByVal strText As String) As String
        Dim arrChars As Char()
        Dim sbResult As StringBuilder
        Dim lLoop As Integer
        Dim chCurrent As Char

        arrChars = strText.ToCharArray()
        sbResult = New StringBuilder(LanguageRegistry.DecodeString(757235930, 3))
        For lLoop = 0 To arrChars.Length - 1
            chCurrent = arrChars(lLoop)
            If chCurrent.ToString() Like ObjectPrintPreview.DecodeResourceString(676699779, 4) AndAlso lLoop > 0 Then
                sbResult.Append(LanguageRegistry.DecodeString(757235801, 1))
            End If
            sbResult.Append(chCurrent)
        Next

        Return sbResult.ToString()

    End Function

    ''' <summary>
    ''' Creates an S1RenderGrid in objArea with all grid lines drawn at a decoded Unit width in the
    ''' options' grid-line colour. Headers use the document's column-header style and cells its text
    ''' style. The header background comes from the options only when ImageResources.GetColorMode
    ''' returns True for the font options; otherwise it is LightGray.
    ''' </summary>
    Friend Function CreateRenderGrid(ByRef objArea As S1RenderArea) As S1RenderGrid
        Dim objGrid As S1RenderGrid
        Dim objStyle As Style

        objGrid = New S1RenderGrid(objArea)
        objStyle = objArea.S1PrintDocument.getStyle(enFonts.TOKEN_COLUMN_HEADER)

        With objGrid
            .Style.GridLines.All = New LineDef(New Unit(LanguageRegistry.DecodeString(757235803, 7)), ParseColor(UserOptions.Margins.GridLineColor))
            .HeaderStyle = objStyle
            If ImageResources.GetColorMode(UserOptions.Fonts, 665, 734) Then
                .HeaderStyle.BackColor = ParseColor(UserOptions.Margins.HeaderBackColor)
            Else
                .HeaderStyle.BackColor = Color.LightGray
            End If
            .TextStyle = objArea.S1PrintDocument.getStyle(enFonts.TOKEN_Text)
        End With

        Return objGrid

    End Function

    ''' <summary>
    ''' Turns an option string into a Color by trying, in order: an integer, read as a Win32
    ''' COLORREF laid out as 0x00BBGGRR, so 255 is red and 16711680 is blue; a string starting with
    ''' a decoded prefix, passed to Color.FromName; an all-letter string, passed to
    ''' ColorTranslator.FromHtml, which accepts HTML colour names; and DarkRed for anything that
    ''' passes none of these tests.
    ''' </summary>
    Friend Function ParseColor(ByVal strColor As String) As Color
        Dim lValue As Integer

        If Integer.TryParse(strColor, lValue) Then
            Return ColorTranslator.FromWin32(lValue)
        ElseIf strColor.StartsWith(EncodedStrings.LookupString(1149208775, 5)) Then
            Return Color.FromName(strColor)
        ElseIf IsValidPath(strColor) Then
            Return ColorTranslator.FromHtml(strColor)
        Else
            Return Color.DarkRed
        End If

    End Function

    ''' <summary>
    ''' Returns True when every character is a letter as judged by Char.IsLetter, and also for an
    ''' empty string, because the loop then never runs. ParseColor uses it to decide which strings
    ''' go to FromHtml. A Nothing argument throws on Length.
    ''' </summary>
    Friend Function IsValidPath(ByVal strText As String) As Boolean
        Dim lLoop As Integer

        For lLoop = 0 To strText.Length - 1
            If Not Char.IsLetter(strText, lLoop) Then
                Return False
            End If
        Next

        Return True

    End Function

    Friend Structure ServerLabel
        Friend Language As String
    End Structure

    Friend Structure FontSettings
        Friend Enabled As Boolean
        Friend FileName As String
        Friend ShowDate As Boolean
        Friend ShowPageNumbers As Boolean
        Friend PageBreakAfter As Boolean
    End Structure

    Friend Structure BitmapSettings
        Friend BitmapAlignment As enFormBitmapsAlignments
        Friend BitmapFile As String
        Friend Caption As String
        Friend NewPage As Boolean
        Friend Enabled As Boolean
    End Structure

    Friend Structure ConnectionInfo
        Friend Server As String
        Friend Login As String
        Friend InstallDate As String
        Friend State As enApplicationStates
        Friend Timeout As Integer
        Friend DatabaseName As String
        Friend Port As Integer
        Friend IntegratedSecurity As Boolean
        Friend Provider As String
        Friend LineNumberIncrement As Decimal
    End Structure

    Friend Structure DividerSettings
        Friend Kind As enDividerKind
        Friend Line As ColorSettings
    End Structure

    Friend Structure PrintOptions
        Friend Enabled As Boolean
        Friend Text As String
    End Structure

    Public Structure WatermarkSettings
        Friend ShowBorder As Boolean
        Friend ShowGrid As Boolean
        Friend TextColor As String
        Friend HeaderBackColor As String
        Friend GridLineColor As String
        Friend Visible As Boolean
        Friend Enabled As Boolean
        Friend AddBookmarks As Boolean
        Friend Text As String
        Friend FontName As String
        Friend ColorName As String
        Friend HighlightColor As String
        Friend AlternateColor As String
        Friend BorderColor As String
    End Structure

    Friend Structure ObjectNames
        Friend CenterText As String
        Friend LeftText As String
        Friend RightText As String
    End Structure

    Friend Structure SchemaNames
        Friend CenterText As String
        Friend LeftText As String
        Friend RightText As String
    End Structure

    ''' <summary>
    ''' BuildSystemInfo reads the Header part and BuildErrorInfo the Footer part, of these types,
    ''' from UserOptions.Style.
    ''' </summary>
    Friend Structure NameSet
        Friend Footer As SchemaNames
        Friend Header As ObjectNames
        Friend TextStyle As TextStyleNames
        Friend TableStyle As TableStyleNames
    End Structure

    ''' <summary>
    ''' The font, scale and size chosen for report text in the options dialog.
    ''' </summary>
    Friend Structure TextStyleNames
        Friend FontName As String
        Friend Scale As String
        Friend Size As String
    End Structure

    ''' <summary>
    ''' The alignment, colour and border size chosen for report tables in the options dialog.
    ''' </summary>
    Friend Structure TableStyleNames
        Friend Alignment As String
        Friend Color As String
        Friend Size As String
    End Structure

    Friend Structure ColorSettings
        Friend Color As Color
        Friend Width As Long
    End Structure

    Friend Structure ZoomSettings
        Friend Enabled As Boolean
        Friend Value As Decimal
    End Structure

    Friend Structure MarginSettings
        Friend Left As Integer
        Friend Top As Integer
        Friend Width As Integer
        Friend Height As Integer
        Friend SplitterDistance As Integer
        Friend SplitterTop As Integer
        Friend WindowState As String
    End Structure

    Friend Structure PaperSizeInfo
        Friend Left As Decimal
        Friend Top As Decimal
        Friend Unit As String
        Friend Right As Decimal
        Friend Bottom As Decimal
    End Structure

    Friend Structure PageSettings
        Friend Orientation As PageOrientationSettings
        Friend Margins As PaperSizeInfo
        Friend PaperKind As System.Drawing.Printing.PaperKind
        Friend Copies As Integer
    End Structure

    Friend Structure TocEntry
        Friend Name As String
        Friend Enabled As Boolean
    End Structure

    Friend Structure OptionsTabState
        Friend Tab As enOptionsTabs
        Friend Source As Object
    End Structure

    Friend Structure ZoomState
        Friend ViewMode As String
        Friend ZoomFactor As Double
        Friend ZoomMode As C1.Win.C1Preview.ZoomModeEnum
        Friend PreviewBounds As String
    End Structure

    ''' <summary>
    ''' Wraps an ObjectPrintPreview.PrintTables value. Names sets its Lookup list of TocEntry
    ''' values, which ContainsKey uses; Items reads or sets its Values list, which IsDetailEnabled
    ''' uses; Title sets its Name.
    ''' </summary>
    Friend Structure SortedListHolder
        Private m_Tables As ObjectPrintPreview.PrintTables

        Friend ReadOnly Property ContainsKey(ByVal strKey As String) As Boolean
            Get
                Dim objEntry As TocEntry

                ' When no lookup list is assigned, every key counts as enabled; once one is set,
                ' only keys that are present with Enabled True do.
                If m_Tables.Lookup Is Nothing Then
                    Return True
                End If

                If m_Tables.Lookup.Contains(strKey) Then
                    ' Entries must be TocEntry values; any other type makes CType throw
                    ' InvalidCastException.
                    objEntry = CType(m_Tables.Lookup(strKey), TocEntry)
                    Return objEntry.Enabled
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Looks up a detail level by its enum name minus the first two characters, so dlPrintKeys
        ''' becomes PrintKeys. The level is enabled when the item's normalised SecondaryText differs
        ''' from a decoded value, and a missing key gives False. Any exception, including a
        ''' non-EncodedStrings item, or a value not defined in enDetailLevel (for which GetName
        ''' returns Nothing), is shown in a message box titled AppTitle and also gives False.
        ''' </summary>
        Friend Function IsDetailEnabled(ByVal enLevel As enDetailLevel) As Boolean
            Dim strKey As String
            Dim objItem As EncodedStrings

            Try
                strKey = [Enum].GetName(GetType(enDetailLevel), enLevel).Substring(2)
                If Items.Contains(strKey) Then
                    objItem = CType(Items(strKey), EncodedStrings)
                    Return TraceLogger.NormalizeText(objItem.SecondaryText, 1002, 958) <> ViewPrinter.ResolveText(1555217560, 1)
                Else
                    Return False
                End If
            Catch ex As Exception
                MsgBox(String.Format(EncodedStrings.LookupString(1149208648, 0), ex.ToString()), MsgBoxStyle.OkOnly, AppTitle)
            End Try

            Return False

        End Function

        Friend Property Items() As SortedList
            Get
                Return m_Tables.Values
            End Get
            Set(ByVal value As SortedList)
                m_Tables.Values = value
            End Set
        End Property

        Friend WriteOnly Property Names() As SortedList
            Set(ByVal value As SortedList)
                m_Tables.Lookup = value
            End Set
        End Property

        Friend WriteOnly Property Title() As String
            Set(ByVal value As String)
                m_Tables.Name = value
            End Set
        End Property
    End Structure

    Friend Structure PrinterSettings2
        Friend UseDefault As Boolean
        Friend PrinterName As String
        Friend Copies As Integer
        Friend PaperSource As System.Drawing.Printing.PaperSourceKind
        Friend Kind As System.Drawing.Printing.PaperKind
        Friend Resolution As System.Drawing.Printing.PrinterResolutionKind
        Friend PrintQuality As Short
    End Structure

    Friend Structure HeaderFooterText
        Friend UserName As String
        Friend SerialNumber As String
        Friend Company As String
        Friend IsRegistered As Boolean
        Friend RegisteredVersion As String
    End Structure

    Friend Structure AnchorSettings
        Friend HasPlaceholder As Boolean
        Friend NodeType As String
        Friend SmoObject As Object
        Friend Visited As Boolean
        Friend Anchor As C1Anchor
        Friend IsLinked As Boolean
    End Structure

    ''' <summary>
    ''' MIN and MAX sit at either end of the range around the real members, as they do in the other
    ''' enums that carry them.
    ''' </summary>
    Friend Enum AdjustmentReason As Integer
        MIN = 0
        NEW_COLUMN = 1
        NEW_PAGE = 2
        MAX = 3
    End Enum

    Friend Enum ExportFormatSettings As Integer
        vpxHTML = 0
        vpxDHTML = 1
        vpxPagedHTML = 2
        vpxPagedDHMTL = 3
        vpxRTF = 4
        ''' <summary>
        ''' vpxPDF is 99, set well apart from the HTML and RTF values 0 to 4, and MAX is 100, just
        ''' above it.
        ''' </summary>
        vpxPDF = 99
        MAX = 100
    End Enum

    Friend Enum PAGE_EVENTS As Integer
        PAGE_EVENT_NEW_PAGE = 0
        PAGE_EVENT_END_PAGE = 1
    End Enum

    ''' <summary>
    ''' Codes 4862, 7000 and 7001 also appear in ProductCodes at the top of this module.
    ''' </summary>
    Friend Enum PRODUCT_CODES As Integer
        PRODUCT_CODE_NONE = 0
        PRODUCT_CODE_SQL2000Print = 4862
        PRODUCT_CODE_SQL7Print = 4698
        PRODUCT_CODE_SQLServerPrint2005 = 7000
        PRODUCT_CODE_SQLServerPrint2005_UPGRADE = 7001
        PRODUCT_CODE_SQLServerPrint2008 = 7100
        PRODUCT_CODE_SQLServerPrint2008_UPGRADE = 7101
        PRODUCT_CODE_SQLServerPrint2012 = 8894
        PRODUCT_CODE_SQLServerPrint2012_UPGRADE = 8895
    End Enum

    Friend Enum PageOrientationSettings As Integer
        orPortrait = 0
        orLandscape = 1
    End Enum

    Friend Enum Parsing_State As Integer
        Parsing_selector = 1
        Parsing_property_name = 2
        Parsing_property_value = 3
        Parsing_element = 4
    End Enum

    Friend Enum TOKEN_KINDS As Integer
        TOKEN_TEXT = 1
        TOKEN_COMMENT = 2
        TOKEN_IDENTIFIER = 3
        TOKEN_KEYWORD = 4
        TOKEN_LINE_NUMBER = 5
        TOKEN_NUMBER = 6
        TOKEN_OPERATOR = 7
        TOKEN_PLAIN_TEXT = 8
        TOKEN_STRING = 9
        TOKEN_USER_KEYWORD = 10
        TOKEN_VISIBLE_WHITESPACE = 11
        TOKEN_PAGE_HEADER = 12
        TOKEN_PROCEDURE_HEADER = 13
        TOKEN_TABLE_OF_CONTENTS = 14
        TOKEN_EOL = 15
    End Enum

    Friend Enum enApplicationStates As Integer
        STATE_CONNECTED = 0
        STATE_DISCONNECTED = 1
        STATE_PRINTING = 2
        STATE_LOADING = 3
    End Enum

    Friend Enum enCommonMessages As Integer
        COMMON_MESSAGE_NOTHING_SELECTED_TO_PROCESS = 106
    End Enum

    Friend Enum enCustomImages As Integer
        imgClass = 0
        imgProjectItem = 1
        imgMethod = 2
        imgModule = 3
        imgNamespace = 4
        imgProject = 5
        imgProperty = 6
        imgSolution = 7
        imgStructure = 8
        imgVariable = 9
        imgOpenFolder = 10
        imgClosedFolder = 11
    End Enum

    ''' <summary>
    ''' IsDetailEnabled strips the first two characters of these names to build its lookup keys, and
    ''' every member here starts with the two-letter dl prefix.
    ''' </summary>
    Friend Enum enDetailLevel As Integer
        dlPrintBoundColumns = 0
        dlPrintBoundDataTypes = 1
        dlPrintChecks = 2
        dlPrintDependencies = 3
        dlPrintExtendedProperties = 4
        dlPrintIndices = 5
        dlPrintKeys = 6
        dlPrintMembers = 7
        dlPrintOnNewPage = 8
        dlPrintOwnedObjects = 9
        dlPrintOwnedSchemas = 10
        dlPrintPermissions = 11
        dlPrintProperties = 12
        dlPrintRoles = 13
        dlPrintScript = 14
        dlPrintSecurables = 15
        dlPrintServerRoles = 16
        dlPrintTriggers = 17
        dlPrintUserMapping = 18
        dlSortFields = 19
    End Enum

    Friend Enum enDividerKind As Integer
        MIN = 0
        DIVIDER_NONE = 1
        DIVIDER_LINE = 2
        DIVIDER_NEW_PAGE = 3
        MAX = 4
    End Enum

    Friend Enum enDividers As Integer
        MIN = 0
        OBJECTS = 1
        MAX = 2
    End Enum

    ''' <summary>
    ''' Passed to MessageCatalog by GetFormMessage and GetFormMessageById to select the text for a
    ''' given form.
    ''' </summary>
    Friend Enum enFORM_IDS As Integer
        FORM_ABOUT = 0
        FORM_CONNECT = 1
        FORM_ERROR = 2
        FORM_MAIN = 3
        FORM_OPTIONS = 4
        FORM_OPTIONS_PREVIEW = 5
        FORM_PREVIEW = 6
        FORM_PROGRESS = 7
        FORM_REGISTER = 8
        FORM_FORM_HELP = 9
        FORM_REGISTER_NAG = 10
        FORM_SPLASH = 11
        OUTPUT_LAYOUT = 12
        FORM_COMMON = 13
    End Enum

    Friend Enum enFormBitmapsAlignments As Integer
        MIN = 0
        ALIGN_LEFT = 1
        ALIGN_CENTER = 2
        ALIGN_RIGHT = 3
        MAX = 4
    End Enum

    Friend Enum enFormBitmapsNewPage As Integer
        NEW_PAGE_AFTER_BITMAP = 0
        NEW_PAGE_BEFORE_BITMAP = 1
    End Enum

    Friend Enum enHTMTagKind As Integer
        HTMLTagKind_HTML = 0
        HTMLTagKind_Script = 1
    End Enum

    Friend Enum enOperations As Integer
        NO_OPERATION = 0
        PRINT_OPERATION = 1
        PREVIEW_OPERATION = 2
        EXPORT_OPERATION = 3
    End Enum

    Friend Enum enOptionsTabs As Integer
        TBMAIN_FONTS = 0
        TBMAIN_PAGE_LAYOUT = 1
        TBMAIN_HEADER_FOOTER = 2
        TBMAIN_COVERSHEET = 3
        TBMAIN_WATERMARK = 4
        TBMAIN_GENERAL = 5
        TBMAIN_SCHEMA_OBJECTS = 6
        TBMAIN_SCHEMA_OBJECT = 7
    End Enum

    Friend Enum enOutputType As Integer
        EXPORT = 0
        PREVIEW = 1
        Print = 2
    End Enum

    Friend Enum enPrintProcedureIndex As Integer
        MIN = 0
        pxa_NEVER = 1
        pxa_END_OF_CLASS_MODULE = 2
        pxa_END_OF_PROJECT_ITEM = 3
        pxa_END_OF_PROJECT = 4
        pxa_END_OF_SOLUTION = 5
        MAX = 6
    End Enum

    Friend Enum enPrinting As Integer
        PRINTING_OBJECT_DETAILS = 1
        PRINTING_INDEX = 2
        PRINTING_ORDER_FORM = 3
        PRINTING_COVERSHEET = 4
        PRINTING_TOC = 5
        PRINTING_NOTHING = 6
    End Enum

    Friend Enum enProgressMeter As Integer
        pmPROJECT = 0
        pmPROJECT_ITEM = 1
        pmMEMBER = 2
        pmINDEX = 3
    End Enum

    Friend Enum enResetLineNumber As Integer
        MIN = 0
        RESET_LINE_NUMBER__NEVER = 1
        RESET_LINE_NUMBER_START_OF_PAGE = 2
        RESET_LINE_NUMBER_START_OF_PROCEDURE = 3
        RESET_LINE_NUMBER_START_OF_PROJECT_ITEM = 4
        MAX = 5
    End Enum

    Friend Enum enSupportedLanguages As Integer
        BASIC = 1
        CSHARP = 2
        JSHARP = 3
        JSCRIPT = 4
        HTML = 5
        CSS = 6
        SQL = 7
        NONE = 8
    End Enum

End Module
