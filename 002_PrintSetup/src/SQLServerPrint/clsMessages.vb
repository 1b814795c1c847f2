' Looks up localized text and keyword lists in two XML documents and writes the looked-up captions
' onto trees of Windows Forms controls. LoadDocument must fill the message or type document before
' any lookup works; until then every query finds no node, so callers get an empty string, a
' fallback string or an empty list. The form-based entry points turn a form id into a section name
' through GetTypeForForm and pass it, often with a normalized key, to a private lookup. All
' lookups read the documents kept in the single bln field. The shared helpers at the end make one
' call only after the XOR of their two integer keys equals a value they test for.
Option Compare Text
Option Explicit On
Option Strict Off

Imports PrintSetup
Namespace Global.SQLServerPrint
    Public Class clsMessages

        ''' <summary>
        ''' Shared state for every lookup: the three XmlDocuments, two strings set once in the
        ''' constructor, and two byte buffers.
        ''' </summary>
        Private bln As ObjectDetailsPrinter.PrintState

        ''' <summary>
        ''' Creates empty documents, so lookups made before LoadDocument find nothing rather than
        ''' failing on a null document.
        ''' </summary>
        Sub New()
            With bln
                .sKeywords = EncodedStrings.LookupString(1149208933, 0)
                .sType = ObjectPrintPreview.DecodeString(273804818, 0)
                .xmlMessages = New Xml.XmlDocument
                .xmlKeywords = New Xml.XmlDocument
                .xmlTypes = New Xml.XmlDocument
                ' With no resolver, Load does not fetch external resources that a loaded file
                ' refers to, such as a DTD or external entities.
                .xmlMessages.XmlResolver = Nothing
                .xmlKeywords.XmlResolver = Nothing
                .xmlTypes.XmlResolver = Nothing
                ' VB array bounds are inclusive, so this buffer holds 32 bytes and the next one
                ' holds 16.
                .bSecondByte = New Byte(31) {}
                .bFirstByte = New Byte(15) {}
            End With
        End Sub

        ''' <summary>
        ''' Always looks in the FORM_COMMON form's section, whatever form is calling.
        ''' </summary>
        Friend Function GetMessage(ByVal sKey As String) As String
            ' Goes to the two-argument overload. When the section or key is not found, that
            ' overload returns a composed fallback string and shows no message box.
            GetMessage = GetMessageText(GetTypeForForm(PrintGlobals.enFORM_IDS.FORM_COMMON), sKey)
        End Function

        ''' <summary>
        ''' bMessageOnError is passed through and chooses which loaded document is searched, not
        ''' whether errors are shown.
        ''' </summary>
        Friend Function GetFormText(ByVal form_id As PrintGlobals.enFORM_IDS, ByVal sKey As String, ByVal sDefaultMessage As String, ByVal bMessageOnError As Boolean) As String
            Return GetMessageText(GetTypeForForm(form_id), sKey, sDefaultMessage, bMessageOnError)
        End Function

        ''' <summary>
        ''' Walks three levels: the section element for sType, the group element for sKey, then the
        ''' element selected by sDefaultMessage, and returns that element's attribute.
        ''' sDefaultMessage is part of the query and is never returned as a fallback. Each missing
        ''' level shows a message box and the result stays "".
        ''' </summary>
        Private Function GetMessageText(ByVal sType As String, ByVal sKey As String, ByVal sDefaultMessage As String, ByVal bMessageOnError As Boolean) As String
            Dim sMessage As String
            Dim xmlType As Xml.XmlElement
            Dim xmlGroup As Xml.XmlElement
            Dim xmlMessage As Xml.XmlElement

            sMessage = ""

            Try
                If bMessageOnError Then
                    ' True searches xmlTypes, which LoadDocument fills when bTypes is True. False
                    ' searches xmlMessages.
                    xmlType = CType(bln.xmlTypes.SelectSingleNode(ObjectPrintPreview.DecodeString(273804840, 2) & sType & ObjectPrintPreview.DecodeString(273804869, 5)), Xml.XmlElement)
                Else
                    xmlType = CType(bln.xmlMessages.SelectSingleNode(ObjectPrintPreview.DecodeString(273804843, 1) & sType & ObjectPrintPreview.DecodeString(273804869, 5)), Xml.XmlElement)
                End If
                If xmlType Is Nothing Then
                    MsgBox(String.Format(PrintPreviewBuilder2.DecodeString(1710164774, 8), sType), MsgBoxStyle.OkOnly)
                    ' Exit Try skips the remaining levels and falls through to Return with
                    ' sMessage still "".
                    Exit Try
                End If
                xmlGroup = CType(xmlType.SelectSingleNode(ObjectPrintPreview.DecodeResourceString(676699833, 7) & sKey & ObjectPrintPreview.DecodeString(273804870, 6)), Xml.XmlElement)
                If xmlGroup Is Nothing Then
                    MsgBox(String.Format(EncodedStrings.LookupString(1149208959, 8), sKey), MsgBoxStyle.OkOnly)
                    Exit Try
                End If
                xmlMessage = CType(xmlGroup.SelectSingleNode(EncodedStrings.LookupString(1149208870, 1) & sDefaultMessage & ObjectPrintPreview.DecodeString(273804864, 0)), Xml.XmlElement)
                If xmlMessage Is Nothing Then
                    MsgBox(String.Format(EncodedStrings.LookupString(1149208959, 8), sDefaultMessage), MsgBoxStyle.OkOnly)
                    Exit Try
                End If
                ' XmlElement.GetAttribute returns "" when the attribute is absent, so a found
                ' element without it also yields "".
                sMessage = xmlMessage.GetAttribute(EncodedStrings.LookupString(1149208885, 3))
            Catch ex As Exception
                MsgBox(String.Format(PrintPreviewBuilder2.DecodeString(1710164841, 8), ex.ToString), MsgBoxStyle.OkOnly)
            End Try
            Return sMessage
        End Function

        ''' <summary>
        ''' Resolves the form's section name and returns its keywords for one language id as a
        ''' SortedList.
        ''' </summary>
        Friend Function GetMessageList(ByVal enFormId As PrintGlobals.enFORM_IDS, ByVal sLngId As String) As Collections.SortedList
            GetMessageList = GetKeywords(GetTypeForForm(enFormId), sLngId)
        End Function

        ''' <summary>
        ''' Finds the section element, then the child for sLngId, then adds each keyword's two
        ''' attributes as a key/value pair. The list is created before the Try, so callers always
        ''' get a list, possibly empty, and never Nothing.
        ''' </summary>
        Private Function GetKeywords(ByVal sType As String, ByVal sLngId As String) As Collections.SortedList
            Dim c_ As Collections.SortedList
            Dim mxmlType As Xml.XmlElement
            Dim mxmlKeywords As Xml.XmlNodeList
            Dim mxmlKeyword As Xml.XmlElement
            Dim mxmlNode As Xml.XmlElement
            Dim key As String
            Dim sValue As String = ""

            c_ = New Collections.SortedList

            Try
                mxmlType = CType(bln.xmlMessages.SelectSingleNode(ObjectPrintPreview.DecodeString(273804847, 5) & sType & ObjectPrintPreview.DecodeString(273804864, 0)), Xml.XmlElement)
                If mxmlType Is Nothing Then
                    MsgBox(String.Format(EncodedStrings.LookupString(1149208887, 8), sType), MsgBoxStyle.OkOnly)
                    Exit Try
                End If
                mxmlNode = CType(mxmlType.SelectSingleNode(ObjectPrintPreview.DecodeResourceString(676699837, 3) & sLngId & ObjectPrintPreview.DecodeString(273804865, 1)), Xml.XmlElement)
                If mxmlNode Is Nothing Then
                    MsgBox(String.Format(ObjectPrintPreview.DecodeString(273804877, 8), sLngId), MsgBoxStyle.OkOnly)
                    Exit Try
                End If
                mxmlKeywords = mxmlNode.SelectNodes(LanguageRegistry.DecodeString(757236051, 1))
                If mxmlKeywords Is Nothing Then
                    Exit Try
                End If
                For Each mxmlKeyword In mxmlKeywords
                    key = mxmlKeyword.GetAttribute(LanguageRegistry.DecodeString(757236042, 5))
                    sValue = mxmlKeyword.GetAttribute(EncodedStrings.LookupString(1149208894, 8))
                    ' SortedList.Add throws on a duplicate key. The Catch then shows a box and
                    ' returns only the pairs added before the duplicate.
                    c_.Add(key, sValue)
                Next
            Catch ex As Exception
                MsgBox(String.Format(EncodedStrings.LookupString(1149209034, 7), ex.ToString), MsgBoxStyle.OkOnly)
            End Try
            Return c_
        End Function

        ''' <summary>
        ''' The composed type/key string is assigned before any lookup. A missing section or message
        ''' therefore returns that string instead of "", which lets a caller see which key was not
        ''' found.
        ''' </summary>
        Private Function GetMessageText(ByVal sTyp As String, ByVal sKey As String) As String
            Dim nodType As Xml.XmlElement
            Dim nodMessage As Xml.XmlElement

            GetMessageText = ""
            Try
                GetMessageText = sTyp & PrintPreviewBuilder2.DecodeString(1710164814, 6) & sKey & PrintPreviewBuilder2.DecodeString(1710164814, 2)
                nodType = CType(bln.xmlMessages.SelectSingleNode(ObjectPrintPreview.DecodeString(273804842, 0) & sTyp & ObjectPrintPreview.DecodeString(273804869, 5)), Xml.XmlElement)
                If nodType Is Nothing Then Exit Function
                nodMessage = CType(nodType.SelectSingleNode(ObjectPrintPreview.DecodeString(273804931, 0) & sKey & ObjectPrintPreview.DecodeString(273804871, 7)), Xml.XmlElement)
                If nodMessage Is Nothing Then Exit Function
                ' Replaces one character sequence in the stored text with another before returning
                ' it. The attribute name is the same one the four-argument overload reads.
                GetMessageText = nodMessage.GetAttribute(EncodedStrings.LookupString(1149208885, 3)).Replace(LanguageRegistry.DecodeString(757236036, 6), PrintPreviewBuilder2.DecodeString(1710164570, 3))
            Catch ex As Exception
                ' After an exception the function returns whatever was assigned last, normally the
                ' composed fallback.
                MsgBox(String.Format(EncodedStrings.LookupString(1149209029, 8), ex.ToString), MsgBoxStyle.OkOnly)
            End Try
        End Function

        ''' <summary>
        ''' Follows the same pattern as the two-argument GetMessageText but uses a different node
        ''' path and attribute, and a different separator in the fallback.
        ''' </summary>
        Private Function GetModuleKeywordText(ByVal sTyp As String, ByVal sKey As String) As String
            Dim nodType As Xml.XmlElement
            Dim nodKeyword As Xml.XmlElement

            GetModuleKeywordText = ""
            Try
                GetModuleKeywordText = sTyp & PrintPreviewBuilder2.DecodeString(1710164809, 1) & sKey & PrintPreviewBuilder2.DecodeString(1710164814, 2)
                nodType = CType(bln.xmlMessages.SelectSingleNode(ObjectPrintPreview.DecodeString(273804847, 5) & sTyp & ObjectPrintPreview.DecodeString(273804864, 0)), Xml.XmlElement)
                If nodType Is Nothing Then Exit Function
                nodKeyword = CType(nodType.SelectSingleNode(ObjectPrintPreview.DecodeString(273804930, 1) & sKey & ObjectPrintPreview.DecodeString(273804872, 8)), Xml.XmlElement)
                If nodKeyword Is Nothing Then Exit Function
                GetModuleKeywordText = nodKeyword.GetAttribute(ObjectPrintPreview.DecodeString(273804972, 2)).Replace(LanguageRegistry.DecodeString(757236037, 7), PrintPreviewBuilder2.DecodeString(1710164572, 5))
            Catch ex As Exception
                MsgBox(String.Format(EncodedStrings.LookupString(1149209036, 1), ex.ToString), MsgBoxStyle.OkOnly)
            End Try
        End Function

        ''' <summary>
        ''' The lookup uses the output of TraceLogger.NormalizeText, not sKey as given. The fallback
        ''' on a miss is therefore built from the normalized key.
        ''' </summary>
        Friend Function GetFormMessage(ByVal form_id As PrintGlobals.enFORM_IDS, ByVal sKey As String) As String
            GetFormMessage = GetModuleKeywordText(GetTypeForForm(form_id), TraceLogger.NormalizeText(sKey, 1023, 939))
        End Function

        ''' <summary>
        ''' Unlike the form-based methods, the caller supplies the section name directly.
        ''' ApplyAccess uses this method for each control's caption.
        ''' </summary>
        Friend Function GetAttributeText(ByVal sModuleId As String, ByVal sFieldId As String) As String
            GetAttributeText = GetMessageText(sModuleId, TraceLogger.NormalizeText(sFieldId, 373, 289))
        End Function

        Friend Function GetFormAttribute(ByVal form_id As PrintGlobals.enFORM_IDS, ByVal sKey As String) As String
            GetFormAttribute = GetMessageText(GetTypeForForm(form_id), TraceLogger.NormalizeText(sKey, 701, 745))
        End Function

        ''' <summary>
        ''' Maps the numeric form id to a section name. Values without a Case, such as 9, negative
        ''' numbers or anything above 13, return "", and that empty name goes straight into the
        ''' lookups, which then report it as not found.
        ''' </summary>
        Private Function GetTypeForForm(ByVal form_id As PrintGlobals.enFORM_IDS) As String
            GetTypeForForm = ""
            Select Case CInt(form_id)
                Case 0
                    GetTypeForForm = EncodedStrings.LookupString(1149209053, 5)
                Case 1
                    GetTypeForForm = ObjectPrintPreview.DecodeResourceString(676699823, 3)
                Case 2
                    GetTypeForForm = ObjectPrintPreview.DecodeResourceString(676699664, 5)
                Case 3
                    GetTypeForForm = EncodedStrings.LookupString(1149208983, 2)
                Case 4
                    GetTypeForForm = EncodedStrings.LookupString(1149209006, 3)
                Case 5
                    GetTypeForForm = ObjectPrintPreview.DecodeResourceString(676699721, 7)
                Case 6
                    GetTypeForForm = EncodedStrings.LookupString(1149209008, 0)
                Case 7
                    GetTypeForForm = ObjectPrintPreview.DecodeResourceString(676699771, 4)
                Case 8
                    GetTypeForForm = EncodedStrings.LookupString(1149208965, 6)
                Case 10
                    GetTypeForForm = ObjectPrintPreview.DecodeResourceString(676699730, 3)
                Case 11
                    GetTypeForForm = ObjectPrintPreview.DecodeResourceString(676699748, 5)
                Case 12
                    GetTypeForForm = EncodedStrings.LookupString(1149208985, 2)
                Case 13
                    GetTypeForForm = ObjectPrintPreview.DecodeResourceString(676699676, 4)
            End Select
        End Function

        ''' <summary>
        ''' Same as ApplyAccess but takes a form id and resolves the section name through
        ''' GetTypeForForm.
        ''' </summary>
        Friend Function ApplyFormAccess(ByVal enFormId As PrintGlobals.enFORM_IDS, ByVal cntrlParent As Control, Optional ByVal bBefore As Boolean = False) As Boolean
            ApplyFormAccess = ApplyAccess(GetTypeForForm(enFormId), cntrlParent, bBefore)
        End Function

        ''' <summary>
        ''' Walks cntrlParent.Controls depth first and sets each named control's Text from the
        ''' section sType. The result of the recursive call is ignored, so only the outermost call's
        ''' return value reaches the caller.
        ''' </summary>
        Friend Function ApplyAccess(ByVal sType As String, ByVal cntrlParent As Control, Optional ByVal bBefore As Boolean = False) As Boolean

            Dim cntrlKid As Control
            Dim blnKnown As Boolean
            Dim sKey As String = ""
            Dim sText As String
            Dim sTypeName As String

            ApplyAccess = True
            Try
                ' Runs on every call, including each recursive call for a nested container.
                PrintGlobals.Logger.Record(bln.sKeywords, ViewPrinter.ResolveText(1555217501, 1), "")
                ' Returns False once the output is cancelled and leaves every caption untouched. Otherwise the
                ' result is True, even when an exception was logged.
                If PrintGlobals.IsOutputCancelled Then
                    Return False
                End If
                For Each cntrlKid In cntrlParent.Controls
                    ' A control whose key comes back empty keeps its Text, but its children are
                    ' still visited below.
                    sKey = TraceLogger.GetControlNameOrText(cntrlKid, 407, 432)
                    blnKnown = False
                    If String.Compare(sKey, "", True) <> 0 Then
                        sText = ""
                        sTypeName = PrintPreviewHelper.GetTypeName(cntrlKid, 297, 359)
                        ' A type name matching any entry in either list skips the lookup. sText
                        ' then stays "", so that control's Text is set to the empty string.
                        If String.Compare(sTypeName, PrintPreviewBuilder2.DecodeString(1710164823, 8), True) = 0 _
                            OrElse String.Compare(sTypeName, ObjectPrintPreview.DecodeString(273804990, 6), True) = 0 _
                            OrElse String.Compare(sTypeName, ObjectPrintPreview.DecodeString(273804977, 7), True) = 0 _
                            OrElse String.Compare(sTypeName, ObjectPrintPreview.DecodeString(273804992, 1), True) = 0 _
                            OrElse String.Compare(sTypeName, ObjectPrintPreview.DecodeString(273805016, 7), True) = 0 _
                            OrElse String.Compare(sTypeName, ObjectPrintPreview.DecodeString(273805035, 2), True) = 0 _
                            OrElse String.Compare(sTypeName, ObjectPrintPreview.DecodeString(273805024, 3), True) = 0 Then
                            blnKnown = True
                        ElseIf String.Compare(sTypeName, ViewPrinter.ResolveText(1555217481, 0), True) = 0 _
                            OrElse String.Compare(sTypeName, LanguageRegistry.DecodeString(757236024, 1), True) = 0 _
                            OrElse String.Compare(sTypeName, LanguageRegistry.DecodeString(757236019, 7), True) = 0 _
                            OrElse String.Compare(sTypeName, LanguageRegistry.DecodeString(757236002, 6), True) = 0 _
                            OrElse String.Compare(sTypeName, LanguageRegistry.DecodeString(757235991, 6), True) = 0 _
                            OrElse String.Compare(sTypeName, LanguageRegistry.DecodeString(757235977, 5), True) = 0 _
                            OrElse String.Compare(sTypeName, LanguageRegistry.DecodeString(757236478, 1), True) = 0 Then
                            blnKnown = True
                        End If
                        If Not blnKnown Then
                            ' Goes through the two-argument lookup, so a missing entry sets the
                            ' composed type/key fallback as the caption rather than "".
                            sText = GetAttributeText(sType, sKey)
                        End If
                        Try
                            ' When the text ends with a certain marker, a debug line records the
                            ' section, key, control type and control name, and the caption is
                            ' still assigned.
                            If sText.EndsWith(EncodedStrings.LookupString(1149209194, 6)) Then
                                ObjectPrintPreview.WriteDebugLine(String.Format(ViewPrinter.ResolveText(1555217853, 4), sType, sKey, PrintPreviewHelper.GetTypeName(cntrlKid, 271, 321), TraceLogger.GetControlNameOrText(cntrlKid, 796, 820)), 811, 859)
                            End If
                            ' The inner Catch swallows a failure for this one control, so the loop
                            ' goes on with its siblings.
                            cntrlKid.Text = sText
                        Catch ex As Exception
                        End Try
                    End If
                    ' Recurses for any control with children, whether or not it had a key of its
                    ' own.
                    If cntrlKid.Controls.Count > 0 Then
                        ApplyAccess(sType, cntrlKid, True)
                    End If
                Next cntrlKid
            Catch ex As Exception
                ' An exception here ends the walk at this level and skips the remaining siblings.
                ' The error is logged and the function still returns True.
                PrintGlobals.LogError(ex, "")
            End Try
        End Function

        ''' <summary>
        ''' Loads sFile from a fixed folder under the application directory. Each load replaces the
        ''' whole content of the chosen document, so a second call with the same bTypes discards the
        ''' first file. Returns False after showing a critical box when the file is missing or fails
        ''' to load.
        ''' </summary>
        Friend Function LoadDocument(ByVal sFile As String, ByVal bTypes As Boolean) As Boolean
            Dim sPath As String = ""
            Try
                ' The file name gets a fixed extension appended, so callers pass it without one.
                sPath = IO.Path.Combine(PrintSetup.My.Application.Info.DirectoryPath & ObjectPrintPreview.DecodeString(273805041, 7), sFile & ViewPrinter.ResolveText(1555217697, 5))
                If IO.File.Exists(sPath) Then
                    If bTypes Then
                        bln.xmlTypes.Load(sPath)
                    Else
                        bln.xmlMessages.Load(sPath)
                    End If
                Else
                    MsgBox(EncodedStrings.LookupString(1149209202, 2) & sPath & EncodedStrings.LookupString(1149209166, 4), MsgBoxStyle.Critical)
                    Return False
                End If
            Catch ex As Exception
                MsgBox(ViewPrinter.ResolveText(1555217705, 4) & sPath & ViewPrinter.ResolveText(1555217679, 4) & Err.Description, MsgBoxStyle.Critical)
                Return False
            End Try
            Return True
        End Function


        ''' <summary>
        ''' The Do has no exit other than the two Returns. Only an XOR of 50 or 51 returns; any
        ''' other key pair keeps it looping. For example, key1 48 and key2 2 give 50.
        ''' </summary>
        Friend Shared Function ResolveString(ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do
                Select Case key2 Xor key1
                    Case 50
                        ' Trim gives "" for Nothing, so unset settings compare equal to "".
                        Return Trim(text)
                    Case 51
                        Return PrintGlobals.ReplaceDateTokens(text)
                End Select
            Loop
        End Function

        ''' <summary>
        ''' Returns only when key2 Xor key1 equals 65; any other pair keeps the empty loop running.
        ''' Split with an empty separator array splits on white space.
        ''' </summary>
        Friend Shared Function SplitString(ByVal text As String, ByVal separators As Char(), ByVal key1 As Integer, ByVal key2 As Integer) As String()
            Do Until (key2 Xor key1) = 65
            Loop
            Return text.Split(separators)
        End Function

        ''' <summary>
        ''' Reads the column at the given integer position once the keys XOR to 51.
        ''' </summary>
        Friend Shared Function GetColumnAt(ByVal columns As Microsoft.SqlServer.Management.Smo.ColumnCollection, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Smo.Column
            Do Until (key2 Xor key1) = 51
            Loop
            Return columns(index)
        End Function

        ''' <summary>
        ''' Returns the completion value carried by the preview library's long-operation event once
        ''' the keys XOR to 117.
        ''' </summary>
        Friend Shared Function GetCompletion(ByVal e As C1.C1Preview.LongOperationEventArgs, ByVal key1 As Integer, ByVal key2 As Integer) As Double
            Do Until (key2 Xor key1) = 117
            Loop
            Return e.Complete
        End Function

        ''' <summary>
        ''' Returns the SMO data type's name once the keys XOR to 34.
        ''' </summary>
        Friend Shared Function GetDataTypeName(ByVal dataType As Microsoft.SqlServer.Management.Smo.DataType, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do Until (key2 Xor key1) = 34
            Loop
            Return dataType.Name
        End Function

        ''' <summary>
        ''' Returns the RichTextBox's SelectedText once the keys XOR to 38. This is "" when nothing
        ''' is selected.
        ''' </summary>
        Friend Shared Function GetSelectedText(ByVal rtb As RichTextBox, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do Until (key2 Xor key1) = 38
            Loop
            Return rtb.SelectedText
        End Function

        ''' <summary>
        ''' PadLeft adds leading spaces up to totalWidth, so "7" with width 3 gives "  7". Text that
        ''' is already longer comes back unchanged, and a negative width throws.
        ''' </summary>
        Friend Shared Function PadLeftString(ByVal text As String, ByVal totalWidth As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do Until (key2 Xor key1) = 101
            Loop
            Return text.PadLeft(totalWidth)
        End Function

        ''' <summary>
        ''' Assigns the render object as the layout's page header once the keys XOR to 79.
        ''' </summary>
        Friend Shared Sub SetPageHeader(ByVal layout As C1.C1Preview.PageLayout, ByVal header As C1.C1Preview.RenderObject, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 79
            Loop
            layout.PageHeader = header
        End Sub

        ''' <summary>
        ''' Checks for the key once the keys XOR to 67. SortedList.ContainsKey throws for a Nothing
        ''' key instead of returning False.
        ''' </summary>
        Friend Shared Function SortedListContains(ByVal list As Collections.SortedList, ByVal key As String, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
            Do Until (key2 Xor key1) = 67
            Loop
            Return list.ContainsKey(key)
        End Function
    End Class
End Namespace
