Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports System.Xml

''' <summary>
''' Holds the print and preview preferences and moves them between memory and the XML document
''' in PrintGlobals.ReportXml. Most members read and write PrintGlobals.UserOptions. Printing,
''' Margins, Dimensions and Connection are used through this instance's own fields.
''' </summary>
Friend NotInheritable Class ReportSettings

    Friend Header As PrintGlobals.FontSettings
    Friend Document As PrintGlobals.ServerLabel
    Friend Alignment As PrintGlobals.BitmapSettings
    Friend Printing As PrintGlobals.ConnectionInfo
    Friend Fonts As S1PrintPreviewControl.clsFonts
    Friend Margins As PrintGlobals.WatermarkSettings
    Friend Scale As PrintGlobals.ZoomSettings
    Friend Dimensions As PrintGlobals.MarginSettings
    Friend Sections As PrintPreviewCache
    Friend PageSetup As PrintGlobals.PageSettings
    Friend PreviewSettings As PrintGlobals.ZoomState
    Friend ThumbnailSettings As PrintGlobals.ZoomState
    Friend Printer As PrintGlobals.PrinterSettings2
    Friend Connection As PrintGlobals.HeaderFooterText
    Friend _isInitialized As Boolean
    Friend Style As PrintGlobals.NameSet
    Friend Footer As PrintGlobals.PrintOptions
    Friend _dividers As PrintGlobals.DividerSettings()
    Friend _isDirty As Boolean

    Private WithEvents Owner As DocumentModel
    Private Label As String
    Private Salt As String
    Private Password As String
    Private Index As Integer

    Friend Sub New()
        MyBase.New()

        Fonts = New S1PrintPreviewControl.clsFonts
        Sections = New PrintPreviewCache

        Fonts = New S1PrintPreviewControl.clsFonts
        _isDirty = False
        ' No setting file holds the line-number step; 1 numbers every line, as the source-code
        ' object does by default (a step of 0 would divide by zero there).
        Printing.LineNumberIncrement = 1D
    End Sub

    Private Sub Owner_ErrorOccurred(ByRef value As String) Handles Owner.ErrorOccurred
        Label = value
    End Sub

    ''' <summary>
    ''' Stores the product code that GetProductCode returns.
    ''' </summary>
    Private Sub Owner_Refresh(ByRef value As PrintGlobals.PRODUCT_CODES) Handles Owner.RefreshRequested
        Index = CInt(value)
    End Sub

    Private Sub Owner_Message(ByRef value As String) Handles Owner.MessageReceived
        Password = value
    End Sub

    Private Sub Owner_PageRender(ByRef value As Short) Handles Owner.PageRender
        Salt = value.ToString()
    End Sub

    ''' <summary>
    ''' Assigning the WithEvents field hooks the Owner_ handlers above, which copy values raised
    ''' during Validate into this instance. Setting the field to Nothing afterwards unhooks
    ''' them.
    ''' </summary>
    Private Sub RunValidation(ByVal userName As String, ByVal serialNumber As String)
        Dim validator As LicenseValidator

        validator = New LicenseValidator()
        Owner = New DocumentModel()
        Owner.Validate(userName, serialNumber)
        Owner = Nothing
    End Sub

    ''' <summary>
    ''' Returns the product code reported through Owner's RefreshRequested event during validation, or 0
    ''' when no such event is raised. The user name and serial come from
    ''' PrintGlobals.UserOptions.Connection, with the serial passed through ResolveString first.
    ''' </summary>
    Private Function GetProductCode(ByVal userName As String, ByVal serialNumber As String) As Integer
        ' Reset first so that a code left over from an earlier validation is not returned.
        Index = 0
        RunValidation(PrintGlobals.UserOptions.Connection.UserName, SQLServerPrint.clsMessages.ResolveString(PrintGlobals.UserOptions.Connection.SerialNumber, 318, 268))
        Return Index
    End Function

    ''' <summary>
    ''' Maps True and False to the two texts that WriteAttribute stores for Boolean settings.
    ''' </summary>
    Friend Function BuildStatusMessage(ByVal value As Boolean) As String
        Return CStr(IIf(value, ObjectPrintPreview.DecodeResourceString(676699831, 1), ViewPrinter.ResolveText(1555217562, 3)))
    End Function

    ''' <summary>
    ''' Reads one attribute of the element selected by sectionName and converts it to the type
    ''' of defaultValue. It returns defaultValue when the element is missing, when a numeric
    ''' default meets non-numeric text, or when the value falls outside minValue to maxValue.
    ''' </summary>
    Friend Function ReadSettingValue(ByRef sectionName As String, ByRef keyName As String, ByRef defaultValue As Object, Optional ByVal minValue As Long = -1, Optional ByVal maxValue As Long = -1) As Object
        Dim procName As String = LanguageRegistry.DecodeString(757235930, 3)
        Dim result As Object = LanguageRegistry.DecodeString(757235928, 1)
        Dim element As XmlElement
        Dim valueText As String
        Dim logText As String
        Dim intValue As Integer
        Dim decimalValue As Decimal
        Dim doubleValue As Double
        Dim culture As CultureInfo

        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164905, 7), EncodedStrings.LookupString(1149209148, 6), LanguageRegistry.DecodeString(757235931, 2))

            result = defaultValue

            Try
                ' sectionName is an XPath expression. A malformed one throws, and that is
                ' treated like a missing element, which returns the default.
                element = CType(PrintGlobals.ReportXml.SelectSingleNode(sectionName), XmlElement)
            Catch selectError As Exception
                logText = PrintPreviewBuilder2.DecodeString(1710164924, 5).Replace(sectionName, LanguageRegistry.DecodeString(757236459, 0))
                PrintGlobals.Logger.WriteLog(logText)
                element = Nothing
            End Try

            If element Is Nothing Then
                result = defaultValue
                Return result
            End If

            ' GetAttribute returns an empty string when the attribute is absent. keyName is
            ' trimmed here, but sectionName is used as given.
            valueText = element.GetAttribute(Trim(keyName))

            If valueText = LanguageRegistry.DecodeString(757235932, 5) Then
                result = defaultValue

            ElseIf TypeOf defaultValue Is PrintGlobals.enFormBitmapsAlignments Or TypeOf defaultValue Is PrintGlobals.enPrintProcedureIndex Or TypeOf defaultValue Is PrintGlobals.enPrinting Or TypeOf defaultValue Is PrintGlobals.enResetLineNumber Or TypeOf defaultValue Is Integer Then
                If IsNumeric(valueText) Then
                    Try
                        intValue = Integer.Parse(valueText)
                        result = intValue
                    Catch parseError As Exception
                        ' When parsing fails, for example on a number too large for Integer,
                        ' the default stands in and is still range-checked below.
                        intValue = CInt(defaultValue)
                    End Try

                    ' Bounds apply only when both are supplied. A -1 in either one turns the
                    ' range check off, so a call that passes just a minimum is not
                    ' range-checked.
                    If minValue = -1 Or maxValue = -1 Then
                        result = intValue
                    ElseIf intValue < minValue Or intValue > maxValue Then
                        Return defaultValue
                    Else
                        result = intValue
                    End If
                Else
                    result = defaultValue
                End If

            ElseIf TypeOf defaultValue Is Decimal Then
                If IsNumeric(valueText) Then
                    culture = Thread.CurrentThread.CurrentCulture
                    Try
                        ' Only when the current culture's decimal separator is absent is the
                        ' other separator text swapped for it. This lets a value saved under a
                        ' different culture still parse with the current one.
                        If Not valueText.Contains(culture.NumberFormat.NumberDecimalSeparator) Then
                            valueText = valueText.Replace(PrintPreviewBuilder2.DecodeString(1710164800, 8), culture.NumberFormat.NumberDecimalSeparator)
                        End If
                        decimalValue = Decimal.Parse(valueText, NumberStyles.Number, culture)
                        result = intValue
                    Catch parseError As Exception
                        decimalValue = CDec(defaultValue)
                    End Try

                    If minValue = -1 Or maxValue = -1 Then
                        result = decimalValue
                    ElseIf decimalValue < minValue Or decimalValue > maxValue Then
                        Return defaultValue
                    Else
                        result = decimalValue
                    End If
                Else
                    result = defaultValue
                End If

            ElseIf TypeOf defaultValue Is Double Then
                If IsNumeric(valueText) Then
                    culture = Thread.CurrentThread.CurrentCulture
                    If Not valueText.Contains(culture.NumberFormat.NumberDecimalSeparator) Then
                        valueText = valueText.Replace(PrintPreviewBuilder2.DecodeString(1710164814, 6), culture.NumberFormat.NumberDecimalSeparator)
                    End If
                    Try
                        doubleValue = Double.Parse(valueText, NumberStyles.Number, culture)
                        result = intValue
                    Catch parseError As Exception
                        doubleValue = CDbl(defaultValue)
                    End Try

                    If minValue = -1 Or maxValue = -1 Then
                        result = doubleValue
                    ElseIf doubleValue < minValue Or doubleValue > maxValue Then
                        Return defaultValue
                    Else
                        result = doubleValue
                    End If
                Else
                    Return defaultValue
                End If

            ElseIf TypeOf defaultValue Is Boolean Then
                ' Any text other than this one, including an unexpected value, reads as True.
                If valueText <> ViewPrinter.ResolveText(1555217560, 1) Then
                    result = True
                Else
                    result = False
                End If

            Else
                result = valueText
            End If

            PrintGlobals.Logger.ExportLog(String.Format(EncodedStrings.LookupString(1149209096, 5), sectionName, keyName, result))

        Catch ex As Exception
            PrintGlobals.Logger.ExportLog(procName)
            Throw
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Loads Kind, Line.Color and Line.Width of one divider into
    ''' PrintGlobals.UserOptions._dividers. The array must already be allocated, as
    ''' ConfigurePrintSettings does before calling this.
    ''' </summary>
    Private Sub ReadDivider(ByVal divider As PrintGlobals.enDividers)
        Dim procName As String = LanguageRegistry.DecodeString(757235934, 7)
        Dim sectionName As String
        Dim colorText As String
        Dim colorParts As String()

        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164904, 6), ObjectPrintPreview.DecodeString(273804568, 1), LanguageRegistry.DecodeString(757235934, 7))

            sectionName = ObjectPrintPreview.DecodeResourceString(676699648, 1)
            If divider = PrintGlobals.enDividers.OBJECTS Then
                sectionName = sectionName & LanguageRegistry.DecodeString(757236440, 1)
            End If

            ' Kind is read from the base section. The lines below append to sectionName, so
            ' this read must stay before that change.
            PrintGlobals.UserOptions._dividers(CInt(divider)).Kind = CType(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeString(273804560, 7), PrintGlobals.enDividerKind.DIVIDER_NONE, 0, 4), PrintGlobals.enDividerKind)

            sectionName = sectionName & ObjectPrintPreview.DecodeResourceString(676699706, 6)

            With PrintGlobals.UserOptions._dividers(CInt(divider))
                colorText = CStr(ReadSettingValue(sectionName, LanguageRegistry.DecodeString(757236435, 1), ObjectPrintPreview.DecodeString(273804582, 8)))

                ' A color holding the separator is numeric. Three parts are read as R, G, B
                ' and four parts as A, R, G, B with the alpha dropped, so Color.FromArgb
                ' always gives an opaque color. A part that is not a number from 0 to 255
                ' makes CByte throw; the catch logs it and Line.Width is left unread.
                If PrintGlobals.ContainsText(colorText, PrintPreviewBuilder2.DecodeString(1710164865, 1)) Then
                    colorParts = Split(colorText, PrintPreviewBuilder2.DecodeString(1710164872, 8))
                    If UBound(colorParts) = 2 Then
                        .Line.Color = Color.FromArgb(CByte(colorParts(0)), CByte(colorParts(1)), CByte(colorParts(2)))
                    Else
                        .Line.Color = Color.FromArgb(CByte(colorParts(1)), CByte(colorParts(2)), CByte(colorParts(3)))
                    End If
                Else
                    ' Any other text is taken as a color name.
                    .Line.Color = Color.FromName(colorText)
                End If

                .Line.Width = CLng(ReadSettingValue(sectionName, LanguageRegistry.DecodeString(757236418, 8), ViewPrinter.ResolveText(1555217561, 0)))
            End With

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same three values back to the in-memory document. The elements must already
    ''' exist, because WriteAttribute only sets attributes.
    ''' </summary>
    Private Sub WriteDivider(ByVal divider As PrintGlobals.enDividers)
        Dim procName As String = LanguageRegistry.DecodeString(757235930, 3)
        Dim sectionName As String
        Dim colorText As String

        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164910, 0), EncodedStrings.LookupString(1149209115, 1), LanguageRegistry.DecodeString(757235931, 2))

            sectionName = ObjectPrintPreview.DecodeResourceString(676699653, 4)
            If divider = PrintGlobals.enDividers.OBJECTS Then
                sectionName = sectionName & LanguageRegistry.DecodeString(757236445, 4)
            End If

            WriteAttribute(sectionName, ObjectPrintPreview.DecodeString(273804564, 3), PrintGlobals.UserOptions._dividers(CInt(divider)).Kind)

            sectionName = sectionName & ObjectPrintPreview.DecodeResourceString(676699707, 7)

            With PrintGlobals.UserOptions._dividers(CInt(divider))
                colorText = PrintGlobals.ExtractAfter(PrintGlobals.ExtractBetween(.Line.Color.ToString(), LanguageRegistry.DecodeString(757236419, 5)), LanguageRegistry.DecodeString(757236400, 0))

                ' Colors without a usable name are stored as four numbers, alpha first.
                ' ReadDivider reads a four-part value from its second part on, so the stored
                ' alpha is not restored.
                If colorText.StartsWith(EncodedStrings.LookupString(1149209325, 1)) Then
                    WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236437, 7), .Line.Color.A.ToString() & PrintPreviewBuilder2.DecodeString(1710164867, 3) & .Line.Color.R.ToString() & PrintPreviewBuilder2.DecodeString(1710164872, 8) & .Line.Color.G.ToString() & PrintPreviewBuilder2.DecodeString(1710164868, 4) & .Line.Color.B.ToString())
                Else
                    WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236442, 8), colorText)
                End If

                WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236427, 1), .Line.Width)
            End With

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every preference from the XML file into PrintGlobals.UserOptions and this
    ''' instance. It restores the installed default copy when the file is missing or will not
    ''' load, and then checks registration. It returns False only when an exception reaches the
    ''' outer catch.
    ''' </summary>
    Friend Function ConfigurePrintSettings(Optional ByVal fileName As String = "") As Boolean
        Dim procName As String = LanguageRegistry.DecodeString(757235935, 6)
        Dim success As Boolean = True
        Dim sectionName As String
        Dim validator As LicenseValidator
        Dim productCode As PrintGlobals.PRODUCT_CODES
        Dim orientation As Integer
        Dim defaultMargin As Decimal
        Dim minMargin As Decimal
        Dim printerName As String
        Dim printDoc As PrintDocument
        Dim defaultPrinter As String
        Dim printerFound As Boolean
        Dim installedPrinter As String

        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164910, 0), ObjectPrintPreview.DecodeResourceString(676699692, 8), LanguageRegistry.DecodeString(757235928, 1))

            ' A fresh array of 16 entries, indexes 0 to 15, is created on every call.
            ' enDividers values used as indexes must stay below 16, and earlier divider
            ' settings are discarded.
            PrintGlobals.UserOptions._dividers = New PrintGlobals.DividerSettings(15) {}

            If fileName = LanguageRegistry.DecodeString(757235929, 0) Then
                fileName = PrintGlobals.GetDataPath()
            End If

            If Not File.Exists(fileName) Then
                PrintGlobals.Logger.WriteLog(String.Format(ObjectPrintPreview.DecodeResourceString(676700116, 2), fileName))
                ' File.Copy with overwrite fails on a read-only or hidden target, so those
                ' attributes are cleared first on both source and target.
                ClearReadOnly(PrintGlobals.GetInstallPath())
                ClearReadOnly(fileName)
                File.Copy(PrintGlobals.GetInstallPath(), fileName, True)
            End If

            Try
                ' With no resolver, Load does not fetch external DTDs or entities referenced
                ' by the file.
                PrintGlobals.ReportXml.XmlResolver = Nothing
                PrintGlobals.ReportXml.Load(fileName)
            Catch loadError As Exception
                ' Nothing marks the load as failed for the recovery step below. This also
                ' covers the case where ReportXml was already Nothing before Load.
                PrintGlobals.ReportXml = Nothing
            End Try

            If PrintGlobals.ReportXml Is Nothing Then
                MsgBox(ViewPrinter.ResolveText(1555217786, 4), MsgBoxStyle.Critical)
                ClearReadOnly(PrintGlobals.GetInstallPath())
                ClearReadOnly(fileName)
                ' The default copy overwrites the damaged file, so the user's settings in it
                ' are lost. This second Load has no fallback; if it fails, the outer catch
                ' logs it and returns False.
                File.Copy(PrintGlobals.GetInstallPath(), fileName, True)
                PrintGlobals.ReportXml = New XmlDocument()
                PrintGlobals.ReportXml.XmlResolver = Nothing
                PrintGlobals.ReportXml.Load(fileName)
            End If

            sectionName = ViewPrinter.ResolveText(1555218102, 7)
            validator = New LicenseValidator()
            ' Stored registration values are read from the file only when the current key
            ' fails verification and the user is not yet registered.
            If Not validator.VerifyLicenseKey(Connection.SerialNumber, Connection.UserName) Then
                If Not Connection.IsRegistered Then
                    Connection.SerialNumber = CStr(ReadSettingValue(sectionName, LanguageRegistry.DecodeString(757236400, 4), LanguageRegistry.DecodeString(757235931, 2)))
                    Connection.Company = CStr(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209332, 3), LanguageRegistry.DecodeString(757235928, 1)))
                    Connection.UserName = CStr(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218090, 4), PrintPreviewBuilder2.DecodeString(1710164876, 8)))
                End If
            End If

            ' Headers stay off unless validation reports one of the two product codes below.
            PrintGlobals.ShowHeaders = False
            ' GetProductCode validates the user name and serial held in
            ' PrintGlobals.UserOptions.Connection.
            productCode = CType(GetProductCode(PrintGlobals.UserOptions.Connection.UserName, PrintGlobals.UserOptions.Connection.SerialNumber), PrintGlobals.PRODUCT_CODES)
            If productCode = PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_SQLServerPrint2012 Or productCode = PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_SQLServerPrint2012_UPGRADE Then
                PrintGlobals.UserOptions.Connection.IsRegistered = True
                PrintGlobals.ShowHeaders = True
            End If

            If success Then
                sectionName = LanguageRegistry.DecodeString(757236382, 7)
                PrintGlobals.UserOptions.Document.Language = CStr(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeResourceString(676699784, 7), CultureInfo.CurrentCulture.Name))

                With PrintGlobals.UserOptions
                    sectionName = ObjectPrintPreview.DecodeString(273804607, 1)
                    .Alignment.BitmapAlignment = CType(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218066, 1), PrintGlobals.enFormBitmapsAlignments.ALIGN_CENTER, 0, 4), PrintGlobals.enFormBitmapsAlignments)
                    .Alignment.BitmapFile = CStr(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218055, 0), LanguageRegistry.DecodeString(757235930, 3)))
                End With

                sectionName = EncodedStrings.LookupString(1149209291, 6)
                Printing.Server = CStr(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeString(273804610, 2), LanguageRegistry.DecodeString(757236366, 5)))
                Printing.DatabaseName = CStr(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeResourceString(676700148, 2), PrintPreviewBuilder2.DecodeString(1710164800, 8)))
                Printing.Login = CStr(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218095, 1), LanguageRegistry.DecodeString(757235929, 0)))
                Printing.Timeout = CInt(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeString(273804631, 6), LanguageRegistry.DecodeString(757236336, 2)))
                Printing.Provider = CStr(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeResourceString(676700157, 6), LanguageRegistry.DecodeString(757235807, 7)))
                Printing.Port = CInt(ReadSettingValue(sectionName, PrintPreviewBuilder2.DecodeString(1710164971, 1), ViewPrinter.ResolveText(1555218057, 2)))
                Printing.InstallDate = CStr(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeString(273804653, 6), LanguageRegistry.DecodeString(757235930, 3)))
                Printing.IntegratedSecurity = CBool(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeResourceString(676700129, 8), False))

                ReadDivider(PrintGlobals.enDividers.OBJECTS)

                With PrintGlobals.UserOptions
                    sectionName = ObjectPrintPreview.DecodeResourceString(676700033, 0)
                    .Header.Enabled = CBool(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209140, 7), False))
                    .Header.FileName = CStr(ReadSettingValue(sectionName, LanguageRegistry.DecodeString(757236331, 2), LanguageRegistry.DecodeString(757235935, 6)))
                    .Header.ShowDate = CBool(ReadSettingValue(sectionName, PrintPreviewBuilder2.DecodeString(1710164962, 6), False))
                    .Header.ShowPageNumbers = CBool(ReadSettingValue(sectionName, PrintPreviewBuilder2.DecodeString(1710164976, 4), False))
                End With

                With PrintGlobals.UserOptions
                    sectionName = ObjectPrintPreview.DecodeString(273804653, 8)
                    .Footer.Enabled = CBool(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209137, 2), False))
                    .Footer.Text = CStr(ReadSettingValue(sectionName, LanguageRegistry.DecodeString(757236321, 8), LanguageRegistry.DecodeString(757235932, 5)))
                End With

                sectionName = EncodedStrings.LookupString(1149209305, 1)
                Margins.Enabled = CBool(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeString(273804680, 1), True))
                Margins.Visible = CBool(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218165, 2), True))
                Margins.Text = CStr(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeResourceString(676700090, 0), EncodedStrings.LookupString(1149209271, 1)))
                Margins.FontName = CStr(ReadSettingValue(sectionName, PrintPreviewBuilder2.DecodeString(1710164930, 7), EncodedStrings.LookupString(1149209266, 4)))
                Margins.ColorName = CStr(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeString(273804674, 4), EncodedStrings.LookupString(1149209266, 4)))

                With PrintGlobals.UserOptions
                    sectionName = LanguageRegistry.DecodeString(757236326, 4)
                    .Style.Footer.LeftText = CStr(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209277, 4), LanguageRegistry.DecodeString(757235884, 5)))
                    .Style.Footer.CenterText = CStr(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218170, 2), PrintPreviewBuilder2.DecodeString(1710164660, 8)))
                    .Style.Footer.RightText = CStr(ReadSettingValue(sectionName, LanguageRegistry.DecodeString(757236295, 2), ObjectPrintPreview.DecodeString(273805167, 6)))
                End With

                With PrintGlobals.UserOptions
                    sectionName = ObjectPrintPreview.DecodeString(273804704, 4)
                    .Style.Header.LeftText = CStr(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209279, 6), EncodedStrings.LookupString(1149208594, 4)))
                    .Style.Header.CenterText = CStr(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218170, 2), PrintPreviewBuilder2.DecodeString(1710164612, 8)))
                    .Style.Header.RightText = CStr(ReadSettingValue(sectionName, LanguageRegistry.DecodeString(757236291, 6), ObjectPrintPreview.DecodeString(273805164, 5)))
                End With

                sectionName = PrintPreviewBuilder2.DecodeString(1710164006, 7)
                Dimensions.Left = CInt(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209222, 6), 0))
                Dimensions.Top = CInt(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218171, 3), 0))
                ' The defaults size the window to 65% of the primary screen's working area;
                ' for example, 1920 x 1040 gives 1248 x 676.
                Dimensions.Width = CInt(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218150, 7), Screen.PrimaryScreen.WorkingArea.Width * 0.65))
                Dimensions.Height = CInt(ReadSettingValue(sectionName, LanguageRegistry.DecodeString(757236287, 2), Screen.PrimaryScreen.WorkingArea.Height * 0.65))
                Dimensions.SplitterDistance = CInt(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209228, 6), 200))
                Dimensions.SplitterTop = CInt(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeResourceString(676700074, 2), 200))
                Dimensions.WindowState = CStr(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209244, 2), ObjectPrintPreview.DecodeResourceString(676699998, 2)))

                ' A stored width of 0 is retried from a second key, again defaulting to 65% of
                ' the working area.
                If Dimensions.Width = 0 Then
                    Dimensions.Width = CInt(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218146, 3), Screen.PrimaryScreen.WorkingArea.Width * 0.65))
                End If

                If Dimensions.Height = 0 Then
                    Dimensions.Height = CInt(ReadSettingValue(sectionName, LanguageRegistry.DecodeString(757236287, 2), Screen.PrimaryScreen.WorkingArea.Height * 0.65))
                End If

                With PrintGlobals.UserOptions
                    sectionName = ObjectPrintPreview.DecodeString(273804741, 0)
                    ' The default 1 is an Integer, so the value goes through the Integer
                    ' branch. A stored 50 is kept, and 150 or 0 gives 1. A fractional text
                    ' such as 37.5 passes IsNumeric but fails Integer.Parse, so the default is
                    ' used.
                    .Scale.Value = CDec(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218145, 8), 1, 1, 100))
                    .Scale.Enabled = CBool(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209136, 3), True))
                End With

                With PrintGlobals.UserOptions
                    sectionName = ObjectPrintPreview.DecodeResourceString(676700021, 2)
                    .PageSetup.PaperKind = CType(ReadSettingValue(sectionName, LanguageRegistry.DecodeString(757236273, 5), PaperKind.A4, 0, 255), PaperKind)
                    orientation = CInt(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209451, 8), PrintGlobals.PageOrientationSettings.orPortrait, 0, 1))
                    ' Any stored value other than 0 selects landscape.
                    If orientation = 0 Then
                        .PageSetup.Orientation = PrintGlobals.PageOrientationSettings.orPortrait
                    Else
                        .PageSetup.Orientation = PrintGlobals.PageOrientationSettings.orLandscape
                    End If
                End With

                With PrintGlobals.UserOptions
                    sectionName = EncodedStrings.LookupString(1149209459, 6)
                    ' The default and minimum margins depend on the unit already held in
                    ' memory. The unit itself is read from the file only on the next line.
                    If .PageSetup.Margins.Unit = EncodedStrings.LookupString(1149209422, 6) Then
                        defaultMargin = 1D
                        minMargin = 5D
                    Else
                        defaultMargin = 0.5D
                        minMargin = 3D
                    End If
                    .PageSetup.Margins.Unit = CStr(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeResourceString(676700002, 2), EncodedStrings.LookupString(1149209435, 8)))
                    .PageSetup.Margins.Left = CDec(ReadSettingValue(sectionName, PrintPreviewBuilder2.DecodeString(1710164023, 3), defaultMargin, CLng(minMargin)))
                    .PageSetup.Margins.Right = CDec(ReadSettingValue(sectionName, ViewPrinter.ResolveText(1555218172, 4), defaultMargin, CLng(minMargin)))
                    .PageSetup.Margins.Top = CDec(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209220, 4), defaultMargin, CLng(minMargin)))
                    .PageSetup.Margins.Bottom = CDec(ReadSettingValue(sectionName, LanguageRegistry.DecodeString(757236294, 3), defaultMargin, CLng(minMargin)))
                End With

                With PrintGlobals.UserOptions
                    sectionName = LanguageRegistry.DecodeString(757236260, 4)
                    .PreviewSettings.ViewMode = CStr(ReadSettingValue(sectionName, PrintPreviewBuilder2.DecodeString(1710163979, 8), ViewPrinter.ResolveText(1555218142, 8)))
                    .PreviewSettings.ZoomMode = CType(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209439, 1), CType(3, C1.Win.C1Preview.ZoomModeEnum), 0, 4), C1.Win.C1Preview.ZoomModeEnum)
                    ' 1D is a Decimal literal, so this value goes through the Decimal branch
                    ' of ReadSettingValue with the range 0 to 1, and CDbl converts the result
                    ' afterwards. A stored 1.5 is out of range and yields the default 1.
                    .PreviewSettings.ZoomFactor = CDbl(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209381, 6), 1D, 0, 1))
                End With

                With PrintGlobals.UserOptions
                    sectionName = LanguageRegistry.DecodeString(757236244, 6)
                    .ThumbnailSettings.ZoomMode = CType(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209432, 6), CType(3, C1.Win.C1Preview.ZoomModeEnum), 0, 4), C1.Win.C1Preview.ZoomModeEnum)
                    ' As above, the Decimal literal 1D sends this through the Decimal branch
                    ' with the range 0 to 1.
                    .ThumbnailSettings.ZoomFactor = CDbl(ReadSettingValue(sectionName, EncodedStrings.LookupString(1149209376, 3), 1D, 0, 1))
                End With

                sectionName = LanguageRegistry.DecodeString(757236729, 4)
                printerName = Trim(CStr(ReadSettingValue(sectionName, PrintPreviewBuilder2.DecodeString(1710163987, 4), LanguageRegistry.DecodeString(757235803, 3))))

                printDoc = New PrintDocument()
                defaultPrinter = printDoc.PrinterSettings.PrinterName
                printerFound = False

                ' The saved name must exactly match an installed printer. Otherwise the system
                ' default is used, which is the printer a new PrintDocument starts with.
                For Each installedPrinter In PrinterSettings.InstalledPrinters
                    If installedPrinter = printerName Then
                        Printer.PrinterName = printerName
                        printerFound = True
                        Exit For
                    End If
                Next

                If Not printerFound Then
                    Printer.PrinterName = defaultPrinter
                End If

                ' The install date is stamped on first load and reaches the file only when
                ' SaveToFile runs.
                If Printing.InstallDate = LanguageRegistry.DecodeString(757235935, 6) Then
                    Printing.InstallDate = Now.ToString()
                End If

                ' Sections and fonts are read last, straight from the loaded document.
                ReadSections()
                ReadFonts()
            End If

            Return success

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears the read-only and hidden attributes so the file can be overwritten or saved. A
    ''' missing file is left alone.
    ''' </summary>
    Public Sub ClearReadOnly(ByVal fileName As String)
        Dim fileInfo As FileInfo

        If File.Exists(fileName) Then
            fileInfo = New FileInfo(fileName)

            If (fileInfo.Attributes And FileAttributes.ReadOnly) > 0 Then
                fileInfo.Attributes = fileInfo.Attributes And Not FileAttributes.ReadOnly
            End If

            If fileInfo.Attributes <> 0 Then
                fileInfo.Attributes = fileInfo.Attributes And Not FileAttributes.Hidden
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the font list from every font node in the document. A missing attribute falls
    ''' back to its default. A size or spacing that is not a whole number throws and stops the
    ''' loop, so the fonts after it are not loaded.
    ''' </summary>
    Private Sub ReadFonts()
        Dim procName As String = LanguageRegistry.DecodeString(757235929, 0)
        Dim sectionName As String
        Dim fontNodes As XmlNodeList
        Dim fontNode As XmlNode
        Dim fontName As String
        Dim fontSize As Integer
        Dim foreColor As String
        Dim backColor As String
        Dim spacingText As String
        Dim fontFamily As String
        Dim fontType As String
        Dim boldText As String
        Dim italicText As String
        Dim underlineText As String
        Dim strikeoutText As String

        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164908, 2), ObjectPrintPreview.DecodeString(273804781, 6), LanguageRegistry.DecodeString(757235931, 2))

            sectionName = ObjectPrintPreview.DecodeResourceString(676699935, 1)
            With PrintGlobals.UserOptions.Fonts
                .ColorMode = CBool(ReadSettingValue(sectionName, ObjectPrintPreview.DecodeResourceString(676699919, 1), True))
            End With

            fontNodes = PrintGlobals.ReportXml.SelectNodes(LanguageRegistry.DecodeString(757236717, 2))
            Fonts.Items.Clear()

            For Each fontNode In fontNodes
                fontName = ReadNodeAttribute(fontNode, ObjectPrintPreview.DecodeResourceString(676699783, 8), LanguageRegistry.DecodeString(757235934, 7))
                fontSize = CInt(ReadNodeAttribute(fontNode, ObjectPrintPreview.DecodeString(273804772, 3), ViewPrinter.ResolveText(1555217563, 2)))
                foreColor = ReadNodeAttribute(fontNode, EncodedStrings.LookupString(1149209396, 2), LanguageRegistry.DecodeString(757235928, 1))
                backColor = ReadNodeAttribute(fontNode, EncodedStrings.LookupString(1149209242, 4), EncodedStrings.LookupString(1149209405, 5))
                spacingText = ReadNodeAttribute(fontNode, LanguageRegistry.DecodeString(757236691, 1), CStr(9))
                fontFamily = ReadNodeAttribute(fontNode, EncodedStrings.LookupString(1149209353, 3), ObjectPrintPreview.DecodeString(273804794, 6))
                fontType = ReadNodeAttribute(fontNode, LanguageRegistry.DecodeString(757236683, 4), PrintPreviewBuilder2.DecodeString(1710164076, 2))
                boldText = ReadNodeAttribute(fontNode, ObjectPrintPreview.DecodeResourceString(676699957, 7), ViewPrinter.ResolveText(1555217562, 3))
                italicText = ReadNodeAttribute(fontNode, ViewPrinter.ResolveText(1555218114, 6), ViewPrinter.ResolveText(1555217566, 7))
                underlineText = ReadNodeAttribute(fontNode, EncodedStrings.LookupString(1149209375, 2), ViewPrinter.ResolveText(1555217561, 0))
                strikeoutText = ReadNodeAttribute(fontNode, LanguageRegistry.DecodeString(757236671, 5), ViewPrinter.ResolveText(1555217567, 6))

                ' The replacements run on the upper-cased name in this order, each one seeing
                ' the result of the one before. The prefix is added last.
                fontName = PrintPreviewBuilder2.DecodeString(1710164092, 5) & fontName.ToUpper() _
                    .Replace(PrintPreviewBuilder2.DecodeString(1710164085, 5), EncodedStrings.LookupString(1149209570, 3)) _
                    .Replace(EncodedStrings.LookupString(1149208778, 8), EncodedStrings.LookupString(1149209574, 7)) _
                    .Replace(LanguageRegistry.DecodeString(757235807, 7), EncodedStrings.LookupString(1149209577, 8)) _
                    .Replace(ViewPrinter.ResolveText(1555218124, 3), EncodedStrings.LookupString(1149209577, 8)) _
                    .Replace(PrintPreviewBuilder2.DecodeString(1710164084, 0), EncodedStrings.LookupString(1149209575, 6)) _
                    .Replace(ViewPrinter.ResolveText(1555218122, 1), EncodedStrings.LookupString(1149209568, 1)) _
                    .Replace(ObjectPrintPreview.DecodeResourceString(676699831, 5), EncodedStrings.LookupString(1149209573, 4)) _
                    .Replace(ViewPrinter.ResolveText(1555217975, 0), EncodedStrings.LookupString(1149209572, 5))

                ' Each style flag is True only for one of its two accepted texts; any other
                ' text gives False.
                PrintGlobals.UserOptions.Fonts.Items.Add(fontName, Integer.Parse(CStr(fontSize)), foreColor, backColor, Integer.Parse(spacingText), fontFamily, fontType, _
                    boldText = LanguageRegistry.DecodeString(757236652, 5) Or boldText = ObjectPrintPreview.DecodeResourceString(676699830, 0), _
                    italicText = LanguageRegistry.DecodeString(757236651, 2) Or italicText = ObjectPrintPreview.DecodeResourceString(676699830, 0), _
                    underlineText = LanguageRegistry.DecodeString(757236653, 4) Or underlineText = ObjectPrintPreview.DecodeResourceString(676699830, 0), _
                    strikeoutText = LanguageRegistry.DecodeString(757236654, 7) Or strikeoutText = ObjectPrintPreview.DecodeResourceString(676699830, 0), _
                    True, True)
            Next

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the trimmed attribute value. It returns defaultValue when the attribute is
    ''' missing, since GetNamedItem then gives Nothing and reading Value throws, or when the
    ''' node has no attributes.
    ''' </summary>
    Private Function ReadNodeAttribute(ByVal node As XmlNode, ByVal attributeName As String, ByVal defaultValue As String) As String
        Dim value As String = LanguageRegistry.DecodeString(757235929, 0)

        Try
            value = Trim(node.Attributes.GetNamedItem(attributeName).Value)
        Catch ex As Exception
            value = defaultValue
        End Try

        Return value
    End Function

    ''' <summary>
    ''' Replaces the cached sections with one entry per matching node, keyed by its key
    ''' attribute. Each entry keeps all of the node's attributes, including the key, sorted by
    ''' name. XML forbids duplicate attribute names, so SortedList.Add never meets a repeated
    ''' key. A node without the key attribute throws and stops the loop, leaving later sections
    ''' unloaded.
    ''' </summary>
    Private Sub ReadSections()
        Dim procName As String = LanguageRegistry.DecodeString(757235921, 8)
        Dim sectionKey As String
        Dim sectionNode As XmlNode
        Dim sectionNodes As XmlNodeList
        Dim attributeList As SortedList
        Dim attribute As XmlAttribute
        Dim entry As EncodedStrings

        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164907, 5), ObjectPrintPreview.DecodeString(273804784, 4), LanguageRegistry.DecodeString(757235921, 8))

            sectionNodes = PrintGlobals.ReportXml.SelectNodes(LanguageRegistry.DecodeString(757236646, 8))
            Sections.ClearEntries()

            For Each sectionNode In sectionNodes
                With sectionNode
                    sectionKey = .Attributes.GetNamedItem(ObjectPrintPreview.DecodeResourceString(676699791, 0)).Value
                    attributeList = New SortedList()

                    For Each attribute In .Attributes
                        entry = New EncodedStrings()
                        entry.PrimaryText = attribute.Name
                        entry.SecondaryText = attribute.Value
                        attributeList.Add(entry.PrimaryText, entry)
                    Next
                End With

                Sections.LoadEntries(sectionKey, attributeList, sectionNode.SelectNodes(ViewPrinter.ResolveText(1555217974, 5)))
            Next

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the color mode and, for each font, its name, size, colors, bold, italic and
    ''' underline. Spacing, family, type and strikeout are not written, so the file keeps
    ''' whatever it already held for them.
    ''' </summary>
    Private Sub SaveFonts()
        Dim procName As String = LanguageRegistry.DecodeString(757235932, 5)
        Dim fontEnumerator As IDictionaryEnumerator
        Dim fontItem As S1PrintPreviewControl.clsFontItem
        Dim sectionName As String

        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164909, 3), EncodedStrings.LookupString(1149209583, 2), LanguageRegistry.DecodeString(757235929, 0))

            fontEnumerator = PrintGlobals.UserOptions.Fonts.Items.GetEnumerator()

            With PrintGlobals.UserOptions.Fonts
                sectionName = ObjectPrintPreview.DecodeResourceString(676699933, 3)
                WriteAttribute(sectionName, ObjectPrintPreview.DecodeResourceString(676699914, 4), .ColorMode)
            End With

            While fontEnumerator.MoveNext()
                fontItem = CType(fontEnumerator.Value, S1PrintPreviewControl.clsFontItem)
                sectionName = LanguageRegistry.DecodeString(757236615, 2).Replace(CStr(fontItem.ID), EncodedStrings.LookupString(1149209589, 4))

                With fontItem
                    WriteAttribute(sectionName, EncodedStrings.LookupString(1149209247, 1), .Name)
                    WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236688, 2), .Size)
                    WriteAttribute(sectionName, EncodedStrings.LookupString(1149209353, 3), .Foreground)
                    WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236687, 0), .Background)
                    WriteAttribute(sectionName, ObjectPrintPreview.DecodeResourceString(676699952, 2), .Bold)
                    WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218116, 0), .Italic)
                    WriteAttribute(sectionName, EncodedStrings.LookupString(1149209375, 2), .Underline)
                End With
            End While

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each cached section's attributes back to the element built from its key, skipping
    ''' one entry name. WriteAttribute only updates existing elements, so a section absent from
    ''' the file is logged and not written.
    ''' </summary>
    Private Sub WriteSections()
        Dim procName As String = LanguageRegistry.DecodeString(757235934, 7)
        Dim sectionName As String
        Dim keyName As String
        Dim sectionKey As Object
        Dim section As PrintGlobals.SortedListHolder
        Dim entry As EncodedStrings

        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164907, 5), PrintPreviewBuilder2.DecodeString(1710164041, 1), LanguageRegistry.DecodeString(757235935, 6))

            sectionName = LanguageRegistry.DecodeString(757235929, 0)
            keyName = LanguageRegistry.DecodeString(757235931, 2)

            For Each sectionKey In PrintGlobals.UserOptions.Sections.GetValues()
                sectionName = CStr(EncodedStrings.LookupString(1149209593, 5) & sectionKey & EncodedStrings.LookupString(1149209585, 0))
                section = PrintGlobals.UserOptions.Sections.GetEntry(CStr(sectionKey))

                For Each keyName In section.Items().Keys
                    entry = CType(section.Items().Item(keyName), EncodedStrings)
                    If entry.PrimaryText <> ObjectPrintPreview.DecodeResourceString(676699786, 5) Then
                        WriteAttribute(sectionName, entry.PrimaryText, entry.SecondaryText)
                    End If
                Next
            Next

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    ''' <summary>
    ''' Sets one attribute on an existing element of the in-memory document. It never creates
    ''' elements, and nothing reaches disk until SaveToFile calls Save. Errors are logged and
    ''' swallowed, so one bad key does not stop a batch of writes.
    ''' </summary>
    Friend Sub WriteAttribute(ByRef sectionName As String, ByRef keyName As String, ByRef value As Object)
        Dim procName As String = LanguageRegistry.DecodeString(757235933, 4)
        Dim element As XmlElement
        Dim logText As String
        Dim valueText As String
        Dim valueType As VariantType

        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164902, 8), LanguageRegistry.DecodeString(757236584, 6), LanguageRegistry.DecodeString(757235921, 8))

            logText = CStr(EncodedStrings.LookupString(1149209516, 3) & sectionName & EncodedStrings.LookupString(1149209527, 7) & keyName & EncodedStrings.LookupString(1149209528, 8) & value & ViewPrinter.ResolveText(1555217960, 1))
            PrintGlobals.Logger.WriteLog(logText)

            valueType = VarType(value)

            ' Booleans are stored as one of the two texts from BuildStatusMessage. A missing
            ' element is reported in a message box here but is only logged for other types.
            If valueType = VariantType.Boolean Then
                element = CType(PrintGlobals.ReportXml.SelectSingleNode(Trim(sectionName)), XmlElement)
                If element Is Nothing Then
                    MsgBox(ObjectPrintPreview.DecodeResourceString(676699960, 5).Replace(sectionName, ViewPrinter.ResolveText(1555217937, 5)), MsgBoxStyle.OkOnly)
                Else
                    element.SetAttribute(Trim(keyName), BuildStatusMessage(CBool(value)))
                End If
            Else
                element = CType(PrintGlobals.ReportXml.SelectSingleNode(sectionName), XmlElement)
                If element Is Nothing Then
                    PrintGlobals.Logger.WriteLog(ObjectPrintPreview.DecodeResourceString(676699960, 5) & sectionName & ViewPrinter.ResolveText(1555217942, 2))
                Else
                    ' A Nothing value converts to Nothing, so the Trim below throws and the
                    ' catch logs it without writing anything.
                    valueText = CStr(value)
                    element.SetAttribute(keyName.Trim(), valueText.Trim())
                End If
            End If

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every preference into the in-memory document, then saves it to fileName or the
    ''' data path. Each write logs its own failure and carries on. A failure in Save is logged
    ''' and is not reported to the caller.
    ''' </summary>
    Friend Sub SaveToFile(Optional ByVal fileName As String = "")
        Dim procName As String = LanguageRegistry.DecodeString(757235931, 2)
        Dim sectionName As String
        Dim fileInfo As FileInfo

        Try
            PrintGlobals.Logger.Record(PrintPreviewBuilder2.DecodeString(1710164910, 0), ObjectPrintPreview.DecodeResourceString(676699946, 2), LanguageRegistry.DecodeString(757235928, 1))

            sectionName = ObjectPrintPreview.DecodeString(273804601, 7)
            With PrintGlobals.UserOptions
                WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218069, 6), .Alignment.BitmapAlignment)
                WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218063, 8), .Alignment.BitmapFile)
            End With

            With PrintGlobals.UserOptions
                sectionName = ObjectPrintPreview.DecodeResourceString(676700035, 2)
                WriteAttribute(sectionName, EncodedStrings.LookupString(1149209141, 6), .Header.Enabled)
                WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236334, 7), .Header.FileName)
                WriteAttribute(sectionName, PrintPreviewBuilder2.DecodeString(1710164963, 7), .Header.ShowDate)
                WriteAttribute(sectionName, PrintPreviewBuilder2.DecodeString(1710164980, 0), .Header.ShowPageNumbers)
            End With

            With PrintGlobals.UserOptions
                sectionName = ObjectPrintPreview.DecodeString(273804640, 5)
                WriteAttribute(sectionName, EncodedStrings.LookupString(1149209141, 6), .Footer.Enabled)
                WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236334, 7), .Footer.Text)
            End With

            WriteDivider(PrintGlobals.enDividers.OBJECTS)

            sectionName = EncodedStrings.LookupString(1149209290, 7)
            WriteAttribute(sectionName, ObjectPrintPreview.DecodeString(273804609, 1), Printing.Server)
            WriteAttribute(sectionName, ObjectPrintPreview.DecodeResourceString(676700150, 0), Printing.DatabaseName)
            WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218093, 3), Printing.Login)
            WriteAttribute(sectionName, ObjectPrintPreview.DecodeString(273804625, 0), Printing.Timeout)
            WriteAttribute(sectionName, ObjectPrintPreview.DecodeResourceString(676700153, 2), Printing.Provider)
            WriteAttribute(sectionName, ObjectPrintPreview.DecodeResourceString(676700143, 6), Printing.IntegratedSecurity)
            WriteAttribute(sectionName, PrintPreviewBuilder2.DecodeString(1710164974, 4), Printing.Port)
            WriteAttribute(sectionName, ObjectPrintPreview.DecodeString(273804655, 4), Printing.InstallDate)

            sectionName = PrintPreviewBuilder2.DecodeString(1710164058, 6)
            ' Stores the current culture's name, not Document.Language.
            WriteAttribute(sectionName, ObjectPrintPreview.DecodeResourceString(676699789, 2), CultureInfo.CurrentCulture.Name)

            sectionName = EncodedStrings.LookupString(1149209305, 1)
            WriteAttribute(sectionName, ObjectPrintPreview.DecodeString(273804683, 2), Margins.Enabled)
            WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218165, 2), Margins.Visible)
            WriteAttribute(sectionName, ObjectPrintPreview.DecodeResourceString(676700091, 1), Margins.Text)
            WriteAttribute(sectionName, PrintPreviewBuilder2.DecodeString(1710164934, 3), Margins.FontName)
            WriteAttribute(sectionName, ObjectPrintPreview.DecodeString(273804675, 5), Margins.ColorName)

            sectionName = LanguageRegistry.DecodeString(757236326, 4)
            With PrintGlobals.UserOptions
                WriteAttribute(sectionName, EncodedStrings.LookupString(1149209273, 0), .Style.Footer.LeftText)
                WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218173, 5), .Style.Footer.CenterText)
                WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236288, 5), .Style.Footer.RightText)
            End With

            sectionName = ObjectPrintPreview.DecodeString(273804707, 7)
            With PrintGlobals.UserOptions
                WriteAttribute(sectionName, EncodedStrings.LookupString(1149209276, 5), .Style.Header.LeftText)
                WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218169, 1), .Style.Header.CenterText)
                WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236289, 4), .Style.Header.RightText)
            End With

            With PrintGlobals.UserOptions
                sectionName = ObjectPrintPreview.DecodeString(273804739, 6)
                WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218158, 7), .Scale.Value)
                WriteAttribute(sectionName, EncodedStrings.LookupString(1149209147, 8), .Scale.Enabled)
            End With

            sectionName = PrintPreviewBuilder2.DecodeString(1710164007, 6)
            WriteAttribute(sectionName, EncodedStrings.LookupString(1149209217, 1), Dimensions.Left)
            WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218151, 6), Dimensions.Width)
            WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218170, 2), Dimensions.Top)
            WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236280, 5), Dimensions.Height)
            WriteAttribute(sectionName, EncodedStrings.LookupString(1149209226, 0), Dimensions.SplitterDistance)
            WriteAttribute(sectionName, ObjectPrintPreview.DecodeResourceString(676700072, 0), Dimensions.SplitterTop)
            WriteAttribute(sectionName, EncodedStrings.LookupString(1149209238, 8), Dimensions.WindowState)

            With PrintGlobals.UserOptions
                sectionName = ObjectPrintPreview.DecodeResourceString(676700019, 4)
                WriteAttribute(sectionName, ObjectPrintPreview.DecodeString(273804314, 2), .PageSetup.Copies)
                WriteAttribute(sectionName, EncodedStrings.LookupString(1149209446, 5), .PageSetup.Orientation)
                WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236284, 8), .PageSetup.PaperKind)
            End With

            With PrintGlobals.UserOptions
                sectionName = EncodedStrings.LookupString(1149209457, 4)
                WriteAttribute(sectionName, ObjectPrintPreview.DecodeResourceString(676700005, 5), .PageSetup.Margins.Unit)
                WriteAttribute(sectionName, PrintPreviewBuilder2.DecodeString(1710164019, 7), .PageSetup.Margins.Left)
                WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218172, 4), .PageSetup.Margins.Right)
                WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236289, 4), .PageSetup.Margins.Bottom)
                WriteAttribute(sectionName, EncodedStrings.LookupString(1149209221, 5), .PageSetup.Margins.Top)
            End With

            With PrintGlobals.UserOptions
                sectionName = LanguageRegistry.DecodeString(757236261, 5)
                WriteAttribute(sectionName, PrintPreviewBuilder2.DecodeString(1710163979, 8), .PreviewSettings.ViewMode)
                WriteAttribute(sectionName, EncodedStrings.LookupString(1149209434, 4), .PreviewSettings.ZoomMode)
                WriteAttribute(sectionName, EncodedStrings.LookupString(1149209376, 3), .PreviewSettings.ZoomFactor)
            End With

            With PrintGlobals.UserOptions
                sectionName = LanguageRegistry.DecodeString(757236243, 1)
                WriteAttribute(sectionName, EncodedStrings.LookupString(1149209434, 4), .ThumbnailSettings.ZoomMode)
                WriteAttribute(sectionName, EncodedStrings.LookupString(1149209382, 5), .ThumbnailSettings.ZoomFactor)
            End With

            With PrintGlobals.UserOptions
                sectionName = LanguageRegistry.DecodeString(757236732, 1)
                WriteAttribute(sectionName, PrintPreviewBuilder2.DecodeString(1710163989, 2), .Printer.PrinterName)
            End With

            sectionName = ViewPrinter.ResolveText(1555218097, 0)
            WriteAttribute(sectionName, LanguageRegistry.DecodeString(757236401, 5), Connection.SerialNumber)
            WriteAttribute(sectionName, EncodedStrings.LookupString(1149209328, 7), Connection.Company)
            WriteAttribute(sectionName, ViewPrinter.ResolveText(1555218089, 7), Connection.UserName)

            WriteSections()
            SaveFonts()

            ' Nothing is written when the document is missing or has no nodes, so an empty
            ' document never replaces the file.
            If PrintGlobals.ReportXml IsNot Nothing Then
                If PrintGlobals.ReportXml.HasChildNodes Then
                    If fileName = LanguageRegistry.DecodeString(757235931, 2) Then
                        fileName = PrintGlobals.GetDataPath()
                    End If

                    ' Save creates the file anew, which fails on a read-only or hidden file,
                    ' so both attributes are cleared first.
                    If File.Exists(fileName) Then
                        fileInfo = New FileInfo(fileName)
                        If (fileInfo.Attributes And FileAttributes.ReadOnly) > 0 Then
                            fileInfo.Attributes = fileInfo.Attributes And Not FileAttributes.ReadOnly
                        End If

                        fileInfo = Nothing
                        fileInfo = New FileInfo(fileName)
                        If fileInfo.Attributes <> 0 Then
                            fileInfo.Attributes = fileInfo.Attributes And Not FileAttributes.Hidden
                        End If

                        ClearReadOnly(fileName)
                    End If

                    PrintGlobals.ReportXml.Save(fileName)
                End If
            End If

        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try
    End Sub

End Class
