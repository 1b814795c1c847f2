' Checks five-segment registration keys with a 16-bit CRC that can be chained through a seed.
' SplitKey breaks a key into exactly five parts, ParseSegment turns each part into a number, and
' ComputeChecksum hashes text from a starting value. Both check functions first compare the
' checksum of the seed plus parts 0–3 with part 4. ActivateProduct then rewrites parts in place
' through SetFlags and EncodeSegment, using the slots in _keySlots. It then runs a chained
' checksum from the seed through parts 0–2 and the user name, and compares the result with part 3.
' The rest of the class is one-line shared wrappers over Windows Forms, SMO and preview-library
' members, and each wrapper takes two integer keys.
#Region " Imports "

Imports System.Collections.Specialized
Imports System.Text
Imports Microsoft.SqlServer.Management.Smo

#End Region

''' <summary>
''' Functions related to license validation
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class LicenseValidator

#Region " Security Variables "

    ''' <summary>
    ''' ActivateProduct walks these slots from the last to the first and hands each one to SetFlags,
    ''' so the order of the items sets the order in which segments are rewritten.
    ''' </summary>
    Private _keySlots As PrintPreviewBuilder3.ItemBuffer

    ''' <summary>
    ''' Runs once, before the class is first used, so the resource resolver is registered before any
    ''' method here resolves a string.
    ''' </summary>
    Shared Sub New()
        ApplicationRolePrinter.RegisterResourceResolver()
    End Sub

    '<summary> Positions of the flag bits handled by SetFlags </summary>
    Friend Structure KeySlots
        ''' <summary>
        ''' targetIndex and sourceIndex index the five-element key array, so they must lie from 0 to
        ''' 4. shiftSource is a bit number, with mask 2 ^ shiftSource in SetFlags, and shiftCount
        ''' plays the same part for the target segment through PrintPreviewCache.Enumerators.
        ''' </summary>
        Friend targetIndex As Byte
        Friend shiftSource As Byte
        Friend sourceIndex As Byte
        Friend shiftCount As Byte

        Shared Sub New()
            ApplicationRolePrinter.RegisterResourceResolver()
        End Sub
    End Structure

    ''' <summary>
    ''' These positions match how the checks use a split key: part 0 is compared with the product
    ''' code, part 1 gives the expiry offset, part 2 the user data, part 3 the chained checksum, and
    ''' part 4 the checksum of the seed plus parts 0–3.
    ''' </summary>
    Friend Enum Segments As Integer
        iProdCode = 0
        iExpire = 1
        iUserData = 2
        iCRC = 3
        iCRC2 = 4
    End Enum

    '<summary> Structure holding specific license information </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto)> _
    Friend Structure PickerState
        ''' <summary>
        ''' LayoutKind.Auto lets the runtime order the fields, so this structure can't be marshaled
        ''' to unmanaged code by its layout.
        ''' </summary>
        Friend Picker As SQLServerPrint.ColorPicker
        Friend IsEnabled As Boolean
    End Structure

#End Region

#Region " MapFileChecksum Enum "

    ''' <summary>
    ''' Result codes use 0 for success and a separate nonzero value for each stage that can fail.
    ''' </summary>
    Friend Enum MapFileChecksumErrors As Integer
        CHECKSUM_SUCCESS = 0
        CHECKSUM_OPEN_FAILURE = 1
        CHECKSUM_MAP_FAILURE = 2
        CHECKSUM_MAPVIEW_FAILURE = 3
        CHECKSUM_UNICODE_FAILURE = 4
    End Enum

#End Region

#Region " Check Functions "

    ''' <summary>
    ''' Check whether this instance of SQL Server Print is licensed.
    ''' </summary>
    ''' <param name="strKey"></param>
    ''' <param name="strSeed"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function VerifyLicenseKey(ByVal strKey As String, ByVal strSeed As String) As Boolean
        Dim keyParts() As String
        Dim checksum As Long
        Dim isValid As Boolean

        Try
            ' The one-element array gives SplitKey a non-null ByRef argument, and SplitKey
            ' replaces it with the split result.
            keyParts = New String(0) {}
            If Me.SplitKey(strKey, keyParts) Then
                ' The seed and the first four segments are joined and normalized, then hashed from
                ' 0; the result must equal the numeric value of the fifth segment.
                checksum = Me.ComputeChecksum(TraceLogger.NormalizeText(TablePrintReport.JoinStrings(New String() {strSeed, keyParts(0), keyParts(1), keyParts(2), keyParts(3)}, 866, 858), 915, 966), 0)
                isValid = (checksum = Me.ParseSegment(keyParts(4)))
                ' The evaluation check can only turn a true result false here and can never make
                ' it true.
                isValid = isValid And Not IsEvaluationMode(RolePrinter.GetExecutableOrTempPath(588, 572))
            Else
                isValid = False
            End If
        Catch ex As Exception
        End Try

        ' Exceptions are swallowed, so a failed split, parse or conversion returns whatever
        ' isValid held at that point, which is False if the comparison was never reached.
        Return isValid
    End Function

    ''' <summary>
    ''' Check the registration key passed and read the expiration date and user data held therein.
    ''' </summary>
    ''' <param name="strKey"></param>
    ''' <param name="strUserName"></param>
    ''' <param name="strSeed"></param>
    ''' <param name="productCode"></param>
    ''' <param name="expireDate"></param>
    ''' <param name="userData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function ActivateProduct(ByVal strKey As String, ByVal strUserName As String, ByVal strSeed As String, ByVal productCode As Integer, Optional ByVal expireDate As DateTime = #1/1/2001#, Optional ByVal userData As Long = 0) As Boolean
        Dim index As Integer
        Dim keyParts() As String
        Dim checksum As Long
        Dim segmentChecksum As Long
        Dim runningChecksum As Long
        Dim finalChecksum As Long
        Dim result As Boolean
        ' Label passed to LogError so that a logged failure names this routine.
        Dim errorSource As String = LanguageRegistry.DecodeString(757235929, 0)

        Try
            keyParts = New String(0) {}
            If Not Me.SplitKey(strKey, keyParts) Then
                Return False
            End If

            ' First gate, as in VerifyLicenseKey, except that the seed is normalized before
            ' joining rather than the joined text afterwards.
            checksum = Me.ComputeChecksum(TablePrintReport.JoinStrings(New String() {TraceLogger.NormalizeText(strSeed, 518, 595), keyParts(0), keyParts(1), keyParts(2), keyParts(3)}, 635, 579), 0)
            If Not (checksum = Me.ParseSegment(keyParts(4))) Then
                Return False
            End If

            ' Arrays are reference types, so the text that SetFlags rewrites inside keyParts is
            ' what every later step of this function parses.
            For index = _keySlots.Count - 1 To 0 Step -1
                Me.SetFlags(_keySlots.Items(index), keyParts)
            Next

            ' The chain starts from the checksum of the seed alone only when the product code
            ' matches and part 4 still equals the gate checksum after the rewrites. Otherwise it
            ' is seeded with the whole-key checksum from the first gate.
            If productCode = Me.ParseSegment(keyParts(0)) Then
                If Me.ParseSegment(keyParts(4)) = checksum Then
                    checksum = Me.ComputeChecksum(TraceLogger.NormalizeText(strSeed, 929, 1012), 0)
                End If
            End If

            ' Each call takes the previous result as its seed, so the order (part 0, part 1, part
            ' 2, then the user name) fixes the final value. Swapping any two inputs changes it.
            segmentChecksum = Me.ComputeChecksum(TraceLogger.NormalizeText(keyParts(0), 748, 697), checksum)
            runningChecksum = Me.ComputeChecksum(TraceLogger.NormalizeText(keyParts(1), 1005, 952), segmentChecksum)
            runningChecksum = Me.ComputeChecksum(TraceLogger.NormalizeText(keyParts(2), 317, 360), runningChecksum)
            finalChecksum = Me.ComputeChecksum(TraceLogger.NormalizeText(strUserName, 923, 974), runningChecksum)

            ' Part 3 must equal the end of the chain. Only then are the expiry and user data read
            ' and True returned.
            If finalChecksum = Me.ParseSegment(keyParts(3)) Then
                'Expire date
                expireDate = ControlHelpers.AddToDate(EncodedStrings.LookupString(1149208721, 8), Me.ParseSegment(keyParts(1)), #1/1/1970#, 363, 294)
                'UserData
                userData = Me.ParseSegment(keyParts(2))
                result = True
            End If
        Catch ex As Exception
            ' After logging, the function returns False unless result had already been set.
            PrintGlobals.LogError(ex, errorSource)
        End Try

        Return result
    End Function

#End Region

#Region " Utility Functions "

    ''' <summary>
    ''' Takes the registration key passed and splits it into its segments.
    ''' </summary>
    ''' <param name="strKey"></param>
    ''' <param name="aoArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SplitKey(ByVal strKey As String, ByRef aoArray() As String) As Boolean
        Dim result As Boolean

        ' A search result of 0 rejects the key before any splitting is done.
        If SchemaPrintReport.FindText(strKey, ObjectPrintPreview.DecodeResourceString(676699834, 8), CompareMethod.Binary, 646, 727) = 0 Then
            result = False
        Else
            ' The key is rewritten with a CompareMethod.Text comparison, which ignores case,
            ' before it is split.
            strKey = ObjectDetailsPrinter.ReplaceText(strKey, ObjectPrintPreview.DecodeString(273804825, 7), ViewPrinter.ResolveText(1555217566, 7), 1, -1, CompareMethod.Text, 840, 858)
            ' The split asks for at most five pieces.
            aoArray = PrintPreviewBuilder3.SplitText(TraceLogger.NormalizeText(strKey, 479, 394), ObjectPrintPreview.DecodeResourceString(676699830, 4), 5, CompareMethod.Binary, 169, 235)
            ' An upper bound of 4 means exactly five segments, and any other count fails the key.
            If Not (ReportPreviewBuilder.GetUpperBound(aoArray, 1, 391, 469) = 4) Then
                result = False
            Else
                result = True
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Converts a key segment to its numeric value.
    ''' </summary>
    ''' <param name="strSegment"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ParseSegment(ByVal strSegment As String) As Long
        Dim result As Long

        ' A segment that equals the decoded marker after trimming gives 0 without any conversion.
        If ImageResources.IsEqualTo(ObjectDetailsPrintForm.TrimEndChars(strSegment, New Char() {}, 91, 45), LanguageRegistry.DecodeString(757235935, 6), 108, 94) Then
            result = 0
        Else
            ' Otherwise a decoded prefix is joined to the untrimmed segment and converted with
            ' CLng. Text that doesn't convert raises an exception, which the caller's Try block
            ' handles.
            result = CLng(PrintPreviewBuilder3.ConcatStrings(PrintPreviewBuilder2.DecodeString(1710164778, 1), strSegment, 372, 259))
        End If

        Return result
    End Function

    ''' <summary>
    ''' Sets or clears the flag bits of the segments given by the slot.
    ''' </summary>
    ''' <param name="slot"></param>
    ''' <param name="keyParts"></param>
    ''' <remarks></remarks>
    Private Sub SetFlags(ByVal slot As KeySlots, ByVal keyParts() As String)
        'Test and set appropriate flags.
        Dim bTest As Boolean

        ' The test is true only when the masked value equals the mask, that is, when every bit of
        ' the mask is set in the target segment.
        bTest = ((Me.ParseSegment(keyParts(slot.targetIndex)) And CLng(PrintPreviewPane.RoundValue(PrintPreviewCache.Enumerators(2, slot.shiftCount, 1021, 940), 162, 216))) = PrintPreviewCache.Enumerators(2, slot.shiftCount, 529, 576))
        If bTest Then
            ' Setting bits that the test already found set leaves the number as it was. What
            ' changes is the segment text, rebuilt by EncodeSegment with the format string for the
            ' set case.
            keyParts(slot.targetIndex) = Me.EncodeSegment(Me.ParseSegment(keyParts(slot.targetIndex)) Or CLng(PrintPreviewPane.RoundValue(PrintPreviewCache.Enumerators(2, slot.shiftCount, 870, 823), 57, 67)), LanguageRegistry.DecodeString(757235935, 6))
        Else
            ' With a one-bit mask the bit is already clear here, so again only the text changes,
            ' this time with a different format string from the set case.
            keyParts(slot.targetIndex) = Me.EncodeSegment(Me.ParseSegment(keyParts(slot.targetIndex)) And Not CLng(PrintPreviewPane.RoundValue(PrintPreviewCache.Enumerators(2, slot.shiftCount, 967, 918), 133, 255)), LanguageRegistry.DecodeString(757235934, 7))
        End If

        ' Same test and rewrite for the source segment, using shiftSource.
        bTest = ((Me.ParseSegment(keyParts(slot.sourceIndex)) And CLng(PrintPreviewPane.RoundValue(PrintPreviewCache.Enumerators(2, slot.shiftSource, 823, 870), 220, 166))) = PrintPreviewCache.Enumerators(2, slot.shiftSource, 288, 369))
        If bTest Then
            keyParts(slot.sourceIndex) = Me.EncodeSegment(Me.ParseSegment(keyParts(slot.sourceIndex)) Or CLng(PrintPreviewPane.RoundValue(PrintPreviewCache.Enumerators(2, slot.shiftSource, 116, 37), 205, 183)), LanguageRegistry.DecodeString(757235935, 6))
        Else
            ' Here the mask is 2 ^ shiftSource. For example, shiftSource 3 gives mask 8, and a
            ' value of 5, whose bit 3 is clear, stays 5 after And Not 8.
            keyParts(slot.sourceIndex) = Me.EncodeSegment(Me.ParseSegment(keyParts(slot.sourceIndex)) And Not CLng(2 ^ slot.shiftSource), LanguageRegistry.DecodeString(757235935, 6))
        End If
    End Sub

    ''' <summary>
    ''' Computes a 16-bit checksum of the text passed, starting from the seed.
    ''' </summary>
    ''' <param name="strText"></param>
    ''' <param name="seed"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ComputeChecksum(ByVal strText As String, Optional ByVal seed As Long = 0) As Long
        Dim feedback As Long
        Dim crc As Long
        Dim index As Integer
        Dim position As Integer
        Dim textBytes() As Byte

        ' Each character gets two buffer slots and the copy loop fills two slots per encoded byte,
        ' so the encoding must give at most one byte per character to stay inside the buffer.
        Dim keyBuffer(RolePrinter.GetLength(strText, 872, 832) * 2 - 1) As Byte
        Dim errorSource As String = LanguageRegistry.DecodeString(757235933, 4)

        Try
            position = 0
            textBytes = PrintPreviewBuilder2.GetEncodedBytes(TraceLogger.GetDefaultEncoding(100, 104), strText, 760, 648)
            For index = 0 To textBytes.Length - 1
                keyBuffer(position) = textBytes(index)
                ' Each text byte is followed by a zero byte. The zero bytes also pass through the
                ' CRC loop and shift crc, so they change the result.
                keyBuffer(position + 1) = 0
                position += 2
            Next

            ' Starting from seed lets one checksum feed the next, as ActivateProduct does.
            crc = seed
            For index = TypeResolver.GetLowerBound(keyBuffer, 1, 1003, 979) To ReportPreviewBuilder.GetUpperBound(keyBuffer, 1, 501, 423)
                For position = 0 To 7
                    ' Feedback is bit 15 of crc (32768) Xor the data bit picked by position. CLng
                    ' of True is -1, so any set feedback is nonzero.
                    feedback = CLng(((crc And 32768) = 32768) Xor ((keyBuffer(index) And CLng(PrintPreviewPane.RoundValue(PrintPreviewCache.Enumerators(2, position, 175, 254), 574, 580))) = PrintPreviewCache.Enumerators(2, position, 982, 903)))
                    ' Masking with 32767 before doubling drops bit 15, which keeps crc within 0 to
                    ' 65535.
                    crc = (crc And 32767) * 2
                    If feedback <> 0 Then
                        ' 4129 is &H1021, the CRC-CCITT polynomial. Example: from seed 0, a set
                        ' first data bit gives 0 * 2 Xor 4129 = 4129. On the next bit, bit 15 of
                        ' 4129 is clear, so crc becomes 8258, or 12387 if that data bit is set.
                        crc = crc Xor 4129
                    End If
                Next
            Next
        Catch ex As Exception
            ' The error is logged and crc is returned as computed so far.
            PrintGlobals.LogError(ex, errorSource)
        End Try

        Return crc
    End Function

    ''' <summary>
    ''' Converts a numeric value back to the text of a key segment.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="strFormat"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EncodeSegment(ByVal value As Long, Optional ByVal strFormat As String = "") As String
        Dim valueBytes(4) As Byte
        Dim result As String
        Dim index As Integer
        Dim isSingleDigit As Boolean

        ' The bytes are the decimal digits of value in the default encoding.
        valueBytes = PrintPreviewBuilder2.GetEncodedBytes(TraceLogger.GetDefaultEncoding(184, 180), value.ToString(), 245, 133)
        result = strFormat

        For index = 3 To valueBytes.Length Step -1
            ' A hex form one character long (a byte under 16) is substituted into result, and a
            ' longer hex form is appended in lower case.
            isSingleDigit = RolePrinter.ToIntegerOrLength(PrintPreviewBuilder3.ToHexString(valueBytes(index), 800, 850), 1002, 975) = 1
            If isSingleDigit Then
                result = TablePrintReport.ReplaceText(result, ViewPrinter.ResolveText(1555217562, 3), PrintIndexBuilder.ToLowerName(PrintPreviewBuilder3.ToHexString(valueBytes(index), 365, 287), 688, 706), 111, 109)
            Else
                result &= LCase(PrintPreviewBuilder3.ToHexString(valueBytes(index), 447, 461))
            End If
        Next

        ' The returned text comes from valueBytes alone, decoded with Encoding.Default.
        result = New String(Encoding.Default.GetChars(valueBytes))
        Return result
    End Function

#End Region

#Region " Security Strings and Resources "

    ''' <summary>
    ''' Returns whether the application runs in evaluation mode.
    ''' </summary>
    ''' <param name="strPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function IsEvaluationMode(ByVal strPath As String) As Boolean
        ' Returns False for any strPath, so VerifyLicenseKey's result rests on the checksum alone.
        Dim bRet As Boolean = False
        Return bRet
    End Function

#End Region

#Region " Object Helpers "

    ''' <summary>
    ''' Every wrapper below takes key1 and key2. Only ApplyTextBoxColor and SetGridColumn branch on
    ''' them, and the rest forward straight to the wrapped member.
    ''' </summary>
    Friend Shared Function GetXmlAttribute(ByVal element As System.Xml.XmlElement, ByVal name As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return element.GetAttribute(name)
    End Function

    Friend Shared Function ToCharacterArray(ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As Char()
        Return text.ToCharArray()
    End Function

    Friend Shared Sub ApplyTextBoxColor(ByVal target As TextBoxBase, ByVal value As Color, ByVal key1 As Integer, ByVal key2 As Integer)
        ' key2 Xor key1 picks the property: 56 sets ForeColor, 55 sets BackColor, and any other
        ' value changes nothing. For example, key1 1 with key2 57 gives 56.
        Select Case key2 Xor key1
            Case 56
                target.ForeColor = value
            Case 55
                target.BackColor = value
        End Select
    End Sub

    Friend Shared Sub SetGridColumn(ByVal grid As S1PrintPreviewControl.S1RenderGrid, ByVal value As String, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Same scheme: 60 passes value to ColumnHeadings, 59 passes it to ColumnFormats, and other
        ' values do nothing. For example, key1 3 with key2 63 gives 60, and with key2 56 gives 59.
        Select Case key2 Xor key1
            Case 60
                grid.ColumnHeadings(value)
            Case 59
                grid.ColumnFormats(value)
        End Select
    End Sub

    Friend Shared Function ToUpperText(ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return text.ToUpper()
    End Function

    Friend Shared Sub SetFontSize(ByVal fontItem As S1PrintPreviewControl.clsFontItem, ByVal value As Double, ByVal key1 As Integer, ByVal key2 As Integer)
        fontItem.Size = value
    End Sub

    Friend Shared Function GetTriggerExtendedProperties(ByVal target As Trigger, ByVal key1 As Integer, ByVal key2 As Integer) As ExtendedPropertyCollection
        Return target.ExtendedProperties
    End Function

    Friend Shared Function GetFileGroups(ByVal target As Database, ByVal key1 As Integer, ByVal key2 As Integer) As FileGroupCollection
        Return target.FileGroups
    End Function

    Friend Shared Function GetUserRoles(ByVal target As User, ByVal key1 As Integer, ByVal key2 As Integer) As StringCollection
        ' SMO's EnumRoles returns the names of the database roles the user belongs to.
        Return target.EnumRoles()
    End Function

    Friend Shared Function GetMaximumLength(ByVal target As DataType, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Return target.MaximumLength
    End Function

    Friend Shared Function GetNumericPrecision(ByVal target As DataType, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Return target.NumericPrecision
    End Function

    Friend Shared Function GetConfigProperties(ByVal target As Configuration, ByVal key1 As Integer, ByVal key2 As Integer) As ConfigPropertyCollection
        Return target.Properties
    End Function

    Friend Shared Function GetForeignKeyName(ByVal target As ForeignKey, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return target.Name
    End Function

    Friend Shared Function GetReferencedTable(ByVal target As ForeignKey, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Return target.ReferencedTable
    End Function

    Friend Shared Function GetButtonBackColor(ByVal target As ButtonBase, ByVal key1 As Integer, ByVal key2 As Integer) As Color
        Return target.BackColor
    End Function

    Friend Shared Sub RemoveCheckedChangedHandler(ByVal target As CheckBox, ByVal handler As EventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        ' RemoveHandler detaches the handler only when given the same delegate that was added.
        RemoveHandler target.CheckedChanged, handler
    End Sub

    Friend Shared Sub SetZoomFactor(ByVal target As S1PrintPreviewControl.S1PrintPreviewControl, ByVal value As Double, ByVal key1 As Integer, ByVal key2 As Integer)
        target.ZoomFactor = value
    End Sub

    Friend Shared Sub SetItemVisible(ByVal target As ToolStripItem, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        target.Visible = value
    End Sub

    Friend Shared Sub SetGripStyle(ByVal target As StatusStrip, ByVal value As ToolStripGripStyle, ByVal key1 As Integer, ByVal key2 As Integer)
        target.GripStyle = value
    End Sub

    Friend Shared Sub SetListForeColor(ByVal target As ListBox, ByVal value As Color, ByVal key1 As Integer, ByVal key2 As Integer)
        target.ForeColor = value
    End Sub

    Friend Shared Sub SetComboBackColor(ByVal target As ComboBox, ByVal value As Color, ByVal key1 As Integer, ByVal key2 As Integer)
        target.BackColor = value
    End Sub

    Friend Shared Sub RemoveLongOperationHandler(ByVal target As C1.C1Preview.C1MultiDocument, ByVal handler As C1.C1Preview.LongOperationEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        RemoveHandler target.LongOperation, handler
    End Sub

    Friend Shared Sub ExpandTreeNode(ByVal target As TreeNode, ByVal key1 As Integer, ByVal key2 As Integer)
        target.Expand()
    End Sub

    Friend Shared Sub SetThousandsSeparator(ByVal target As NumericUpDown, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        target.ThousandsSeparator = value
    End Sub

    Friend Shared Sub RefreshServer(ByVal target As Server, ByVal key1 As Integer, ByVal key2 As Integer)
        target.Refresh()
    End Sub

    Friend Shared Sub AddDrawItemHandler(ByVal target As ComboBox, ByVal handler As DrawItemEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        AddHandler target.DrawItem, handler
    End Sub

    Friend Shared Function GetDrawItemState(ByVal target As DrawItemEventArgs, ByVal key1 As Integer, ByVal key2 As Integer) As DrawItemState
        Return target.State
    End Function

    Friend Shared Function GetPrintStyle(ByVal target As C1.C1Preview.C1PrintDocument, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.Style
        Return target.Style
    End Function

    Friend Shared Sub PrintFileLine(ByVal fileNumber As Integer, ByVal output() As Object, ByVal key1 As Integer, ByVal key2 As Integer)
        ' PrintLine writes the items to the file opened under fileNumber with FileOpen and then
        ' ends the line, so the number must refer to a file open for output.
        PrintLine(fileNumber, output)
    End Sub

    Friend Shared Function GetThisAssembly(ByVal key1 As Integer, ByVal key2 As Integer) As System.Reflection.Assembly
        ' GetExecutingAssembly returns the assembly that holds this code, whichever assembly calls
        ' the wrapper.
        Return System.Reflection.Assembly.GetExecutingAssembly()
    End Function

#End Region

End Class
