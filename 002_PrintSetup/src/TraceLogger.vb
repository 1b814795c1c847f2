Imports System.Globalization
Imports System.IO
Imports System.Resources
Imports System.Text
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.CompilerServices

''' <summary>
''' Module, procedure and message are Shared, so every instance reads and writes the same values.
''' The last Record call from anywhere sets the names that later lines carry.
''' </summary>
Friend NotInheritable Class TraceLogger

#Region "    Fields"
    '----------------------------------------------------------
    Private Shared _booleanSwitch As BooleanSwitch
    Private Shared _traceSwitch As TraceSwitch
    '----------------------------------------------------------
    Private Shared _moduleName As String
    Private Shared _procedureName As String
    Private Shared _message As String
    '----------------------------------------------------------
    Private _traceListener As TextWriterTraceListener
#End Region

#Region "    Constructors"
    '----------------------------------------------------------
    Shared Sub New()
        Call ApplicationRolePrinter.RegisterResourceResolver()
    End Sub

    '----------------------------------------------------------
    Friend Sub New()
        ' Each new instance creates fresh switches and a fresh listener, and these replace the
        ' Shared switches that earlier instances use.
        _traceListener = New TextWriterTraceListener(TablePrintReport.ReplaceText(PrintPreviewBuilder2.DecodeString(1710165439, 1), ViewPrinter.GetAssemblyName(RolePrinter.GetAssemblyInfo(My.Application, 783, 884), 455, 476), ObjectPrintPreview.DecodeResourceString(676698595, 6), 11, 9))
        Call ReportWriter.ClearListeners(TypeResolver.GetTraceListeners(3, 110), 366, 284)
        Call PrintIndexBuilder.AddTraceListener(TypeResolver.GetTraceListeners(599, 570), _traceListener, 470, 430)
        Call TypeResolver.GetTraceListeners(765, 656).Add(New TextWriterTraceListener(PrintPreviewBuilder2.GetConsoleWriter(786, 893)))
        ' Writes that go through Trace are flushed at once, so lines reach the listener even if
        ' the program stops soon after.
        Trace.AutoFlush = True
        _booleanSwitch = New BooleanSwitch(PrintPreviewBuilder2.DecodeString(1710165426, 2), EncodedStrings.LookupString(1149207926, 4))
        _traceSwitch = New TraceSwitch(ObjectPrintPreview.DecodeResourceString(676698601, 5), LanguageRegistry.DecodeString(757238601, 3))
    End Sub
#End Region

#Region "    Properties"
    '----------------------------------------------------------
    Friend WriteOnly Property Enabled As Boolean
        Set(value As Boolean)
            Call UtilityModule.SetSwitchEnabled(_booleanSwitch, value, 218, 246)
        End Set
    End Property

    '----------------------------------------------------------
    Friend Property Message As String
        Get
            Return _message
        End Get
        Set(value As String)
            _message = value
            ' WriteLog sets _message again to the same text, so the setter does not loop.
            Call Me.WriteLog(Me.Message)
        End Set
    End Property
#End Region

#Region "    Methods"
    '----------------------------------------------------------
    Friend Sub Record(moduleName As String, procedureName As String, Optional message As String = "")
        ' The names are stored before WriteLog runs so that the line it writes carries the new
        ' module and procedure.
        _moduleName = moduleName
        _procedureName = procedureName
        _message = message
        Call Me.WriteLog(message)
    End Sub

    '----------------------------------------------------------
    Friend Sub ExportLog(message As String)
        _message = message
        ' The writer starts as Nothing so that Finally closes it only when opening succeeded.
        Dim writer As StreamWriter = Nothing
        Try
            writer = My.MyComputer.OpenLogWriter(DatabaseReportPrinter.CombinePath(ObjectAccessors.GetTempFolder(199, 161), PrintPreviewBuilder3.ConcatStrings(ViewPrinter.GetAssemblyName(RolePrinter.GetAssemblyInfo(My.Application, 357, 286), 539, 512), ObjectPrintPreview.DecodeResourceString(676698597, 0), 596, 547), 164, 168), 789, 894)
            Dim parts As String() = New String() {
                SchemaPrintReport.FormatDateTime(SchemaPrintReport.GetCurrentTime(909, 932), 9, 63),
                LanguageRegistry.DecodeString(757235806, 6),
                ObjectDetailsPrintForm.PadRightText(_moduleName, 25, 712, 750),
                ViewPrinter.ResolveText(1555217494, 6),
                ObjectDetailsPrintForm.PadRightText(_procedureName, 25, 69, 99),
                PrintPreviewBuilder2.DecodeString(1710165211, 1),
                message}
            Call LanguageRegistry.WriteLineTo(writer, TablePrintReport.JoinStrings(parts, 561, 521), 684, 693)
            Call writer.Flush()
        Catch ex As Exception
            ' A failure is shown to the user and not rethrown, so callers always continue after an
            ' export.
            MsgBox(ViewPrinter.ResolveText(1555217159, 0) & ex.Message, MsgBoxStyle.OkOnly)
        Finally
            If writer IsNot Nothing Then
                Call writer.Close()
            End If
        End Try
    End Sub

    '----------------------------------------------------------
    Friend Sub WriteLog(text As String)
        _message = text
        ' Nothing is written unless the switch is on, but _message is updated either way.
        If PrintPreviewBuilder.IsSwitchEnabled(_booleanSwitch, 935, 902) Then
            Call _traceListener.WriteLine(SchemaPrintReport.FormatDateTime(SchemaPrintReport.GetCurrentTime(958, 919), 343, 353) &
                                          LanguageRegistry.DecodeString(757235800, 0) &
                                          _moduleName &
                                          ObjectPrintPreview.DecodeResourceString(676698513, 0) &
                                          _procedureName &
                                          PrintPreviewBuilder2.DecodeString(1710165210, 0) &
                                          text)
        End If
    End Sub
#End Region

#Region "    Helpers"
    '----------------------------------------------------------
    Friend Shared Function GetResource(resourceKey As String, args As String(), key1 As Integer, key2 As Integer) As String
        ' In these helpers key1 and key2 do not affect the result. Only NormalizeText and
        ' GetControlNameOrText branch on them.
        Return Utils.GetResourceString(resourceKey, args)
    End Function

    Friend Shared Function GetResourceObject(manager As ResourceManager, name As String, culture As CultureInfo, key1 As Integer, key2 As Integer) As Object
        ' ResourceManager.GetObject returns Nothing when no resource has this name.
        Return manager.GetObject(name, culture)
    End Function

    Friend Shared Function NormalizeText(text As String, key1 As Integer, key2 As Integer) As String
        ' The branch depends only on the Xor of the keys. For example, key1 80 and key2 5 give 85,
        ' which upper-cases the text. Any other pair trims it.
        If (key2 Xor key1) = 85 Then
            Return UCase(text)
        End If
        Return text.Trim()
    End Function

    Friend Shared Function CombineDelegates(first As [Delegate], second As [Delegate], key1 As Integer, key2 As Integer) As [Delegate]
        Return [Delegate].Combine(first, second)
    End Function

    Friend Shared Function GetHashtableItem(table As Hashtable, key As Object, key1 As Integer, key2 As Integer) As Object
        ' The Hashtable indexer returns Nothing for a missing key instead of throwing.
        Return table(key)
    End Function

    Friend Shared Function GetDirectoryPath(info As AssemblyInfo, key1 As Integer, key2 As Integer) As String
        Return info.DirectoryPath
    End Function

    Friend Shared Function GetDefaultEncoding(key1 As Integer, key2 As Integer) As Encoding
        ' On .NET Framework this is the system's ANSI code page, not UTF-8.
        Return Encoding.Default
    End Function

    Friend Shared Function GetControlNameOrText(control As Control, key1 As Integer, key2 As Integer) As String
        ' For example, key1 8 and key2 32 give 40, which returns the displayed text. Any other
        ' pair returns the control name.
        If (key2 Xor key1) = 40 Then
            Return control.Text
        End If
        Return control.Name
    End Function

    Friend Shared Sub SetConnectingLinesThickness(sourceCode As S1PrintPreviewControl.S1RenderSourceCode, thickness As Long, key1 As Integer, key2 As Integer)
        sourceCode.ConnectingLinesThickness = thickness
    End Sub

    Friend Shared Function IsTriggerEnabled(trigger As Microsoft.SqlServer.Management.Smo.Trigger, key1 As Integer, key2 As Integer) As Boolean
        Return trigger.IsEnabled
    End Function

    Friend Shared Sub AddControl(controls As TableLayoutControlCollection, control As Control, column As Integer, row As Integer, key1 As Integer, key2 As Integer)
        controls.Add(control, column, row)
    End Sub

    Friend Shared Function GetServerInformation(server As Microsoft.SqlServer.Management.Smo.Server, key1 As Integer, key2 As Integer) As Microsoft.SqlServer.Management.Smo.Information
        Return server.Information
    End Function

    Friend Shared Function IsColumnNullable(column As Microsoft.SqlServer.Management.Smo.Column, key1 As Integer, key2 As Integer) As Boolean
        Return column.Nullable
    End Function

    Friend Shared Function GetStyleFont(style As C1.C1Preview.Style, key1 As Integer, key2 As Integer) As System.Drawing.Font
        Return style.Font
    End Function

    Friend Shared Sub SetStyleFont(style As C1.C1Preview.Style, font As System.Drawing.Font, key1 As Integer, key2 As Integer)
        style.Font = font
    End Sub

    Friend Shared Sub SetStyleFontUnderline(style As C1.C1Preview.Style, underline As Boolean, key1 As Integer, key2 As Integer)
        style.FontUnderline = underline
    End Sub

    Friend Shared Sub SetScrollBars(textBox As TextBox, scrollBars As ScrollBars, key1 As Integer, key2 As Integer)
        textBox.ScrollBars = scrollBars
    End Sub

    Friend Shared Sub SetItemText(item As ToolStripItem, text As String, key1 As Integer, key2 As Integer)
        item.Text = text
    End Sub

    Friend Shared Sub BeginTreeUpdate(tree As TreeView, key1 As Integer, key2 As Integer)
        ' This must be followed by EndUpdate, or the tree stops repainting.
        tree.BeginUpdate()
    End Sub

    Friend Shared Function XmlNodeHasChildren(node As System.Xml.XmlNode, key1 As Integer, key2 As Integer) As Boolean
        Return node.HasChildNodes
    End Function

    Friend Shared Sub SetZoomMode(preview As S1PrintPreviewControl.S1PrintPreviewControl, zoomMode As C1.Win.C1Preview.ZoomModeEnum, key1 As Integer, key2 As Integer)
        preview.ZoomMode = zoomMode
    End Sub

    Friend Shared Function FindComboIndex(comboBox As ComboBox, text As String, key1 As Integer, key2 As Integer) As Integer
        ' FindString returns -1 when no item starts with the text.
        Return comboBox.FindString(text)
    End Function

    Friend Shared Function GetFontItem(items As S1PrintPreviewControl.clsFontItems, name As String, key1 As Integer, key2 As Integer) As S1PrintPreviewControl.clsFontItem
        Return items(name)
    End Function
#End Region

End Class
