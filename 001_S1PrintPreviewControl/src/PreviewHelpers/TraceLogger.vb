Namespace PreviewHelpers
    ''' <summary>
    ''' Writes timestamped trace lines to a log file in the temp directory when a "Debug" switch is
    ''' on. It also holds shared helpers that each touch one property or call of a preview, drawing,
    ''' dialog or stream object. Every helper takes two Integer keys and acts only once their Xor
    ''' matches a value fixed in that helper.
    ''' </summary>
    Friend NotInheritable Class TraceLogger
        Implements System.IDisposable

        ''' <summary>
        ''' Holds the file listener, the two switches and the three strings that WriteLog puts into
        ''' each line. Initialize and WriteLog fill the strings, and ReleaseResources clears the
        ''' listener.
        ''' </summary>
        Private ds As S1PrintPreviewControl.S1RenderConnectionLine.TraceSettings

        Friend Sub New()
            MyBase.New()
            ' The log path is built by the inner JoinPaths call with keys 799 and 863, whose Xor
            ' is 64, so the "_S1RW.log" suffix is concatenated onto the text from GetAssemblyName.
            ' The outer JoinPaths call has keys 678 and 743, whose Xor is 65, so that file name is
            ' combined with the temp directory using Path.Combine.
            Me.ds.FileListener = New System.Diagnostics.TextWriterTraceListener(JoinPaths(My.MyApplication.GetTempDirectory(370, 322), JoinPaths(S1PrintPreviewControl.clsFontItem.GetAssemblyName(S1PrintPreviewControl.clsFonts.GetApplicationInfo(My.Application, 356, 357), 359, 260), "_S1RW.log", 799, 863), 678, 743))
            ' WriteLog reads this switch's state through IsSwitchEnabled, so lines are written
            ' only while it is on. Its value can come from the "Debug" entry in the application's
            ' config, or from SetTraceEnabled at run time.
            Me.ds.EnabledSwitch = New System.Diagnostics.BooleanSwitch("Debug", "Debug tracing")
            Me.ds.TraceLevelSwitch = New System.Diagnostics.TraceSwitch("General", "General tracing")
        End Sub

        ''' <summary>
        ''' Stores the two name strings that prefix every later WriteLog line, then writes one line
        ''' right away. That line's message is str, which is empty when the caller leaves str out.
        ''' </summary>
        Friend Sub Initialize(ByVal module_name As String, ByVal method_name As String, Optional ByVal str As String = "")
            ds.LogFilePath = module_name
            ds.LogDirectory = method_name
            ds.ListenerName = str
            WriteLog(str)
        End Sub

        Friend Sub WriteLog(ByVal str As String)
            ' ListenerName is updated before the switch is checked, so it keeps the latest message
            ' even when nothing is written.
            ds.ListenerName = str
            If Not S1PrintPreviewControl.S1RenderConnectionLine.IsSwitchEnabled(ds.EnabledSwitch, 290, 269) Then Return
            ' The output line has the form "<time>RW - <LogFilePath> - <LogDirectory> :
            ' <message>". The time text comes directly from FormatDateTime, with nothing inserted
            ' before "RW".
            ds.FileListener.WriteLine(S1PrintPreviewControl.S1RenderArea.FormatDateTime(S1PrintPreviewControl.S1RenderArea.GetCurrentTime(230, 232), 402, 412) & "RW - " & ds.LogFilePath & " - " & ds.LogDirectory & " : " & str)
        End Sub

        Public Sub SetTraceEnabled(ByVal value As Boolean)
            ' Changing this switch takes effect on the next WriteLog call, because WriteLog checks
            ' the switch every time it runs.
            S1PrintPreviewControl.clsFontItem.SetSwitchEnabled(ds.EnabledSwitch, value, 735, 742)
        End Sub

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If disposing Then
                ' The null check, together with clearing the field below, means a second Dispose
                ' call skips this block. The listener passes through the two helpers only once.
                If Not ds.FileListener Is Nothing Then
                    S1PrintPreviewControl.S1RenderArea.CloseTraceListener(ds.FileListener, 724, 763)
                    S1PrintPreviewControl.clsFontItems.DisposeListener(ds.FileListener, 683, 662)
                    ds.FileListener = Nothing
                End If
            End If
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

        Friend Shared Function GetRenderObject(ByVal cell As C1.C1Preview.TableCell, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.RenderObject
            ' This loop and the ones like it in the helpers below are left only when key2 Xor key1
            ' equals the helper's constant, here 68. Callers must therefore pass a matching pair
            ' of keys.
            Do Until (key2 Xor key1) = 68
            Loop
            Return cell.RenderObject
        End Function

        ''' <summary>
        ''' Color is passed ByRef but only read here. With an Xor of 110 the result is alpha, then
        ''' 111 gives red, 112 gives green and 113 gives blue. For example, keys 100 and 10 Xor to
        ''' 110, which returns A.
        ''' </summary>
        Friend Shared Function GetColorChannel(ByRef color As System.Drawing.Color, ByVal key1 As Integer, ByVal key2 As Integer) As Byte
            Do
                Select Case key2 Xor key1
                    Case 110
                        Return color.A
                    Case 111
                        Return color.R
                    Case 112
                        Return color.G
                    Case 113
                        Return color.B
                End Select
            Loop
        End Function

        Friend Shared Function JoinPaths(ByVal first As String, ByVal second As String, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do
                ' An Xor of 64 joins the strings with no separator, while 65 uses Path.Combine.
                ' Path.Combine adds a directory separator when needed and returns second alone if
                ' second is rooted.
                Select Case key2 Xor key1
                    Case 64
                        Return String.Concat(first, second)
                    Case 65
                        Return System.IO.Path.Combine(first, second)
                End Select
            Loop
        End Function

        Friend Shared Function AddParagraphObject(ByVal items As C1.C1Preview.ParagraphObjectCollection, ByVal item As C1.C1Preview.ParagraphObject, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
            Do Until (key2 Xor key1) = 58
            Loop
            ' Returns the position that the collection's Add reports for the new item.
            Return items.Add(item)
        End Function

        Friend Shared Function ParseUnit(ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.Unit
            Do Until (key2 Xor key1) = 100
            Loop
            ' The text is parsed by Unit's own conversion from String. Text that Unit cannot parse
            ' fails inside that conversion.
            Return CType(text, C1.C1Preview.Unit)
        End Function

        Friend Shared Function InsertDocumentItem(ByVal items As C1.C1Preview.C1MultiDocumentItemCollection, ByVal index As Integer, ByVal document As C1.C1Preview.C1PrintDocument, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.C1MultiDocumentItem
            Do Until (key2 Xor key1) = 113
            Loop
            ' Returns the new item that the collection creates to wrap the document at the given
            ' index.
            Return items.Insert(index, document)
        End Function

        Friend Shared Sub SetTextAlignVert(ByVal style As C1.C1Preview.Style, ByVal align As C1.C1Preview.AlignVertEnum, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 91
            Loop
            style.TextAlignVert = align
        End Sub

        Friend Shared Function GetStyleColor(ByVal style As C1.C1Preview.Style, ByVal key1 As Integer, ByVal key2 As Integer) As System.Drawing.Color
            Do
                ' Here 47 selects TextColor and 48 selects BackColor. SetStyleColor below uses
                ' different codes, 120 and 121, for the same two properties.
                Select Case key2 Xor key1
                    Case 47
                        Return style.TextColor
                    Case 48
                        Return style.BackColor
                End Select
            Loop
        End Function

        Friend Shared Sub SetStyleColor(ByVal style As C1.C1Preview.Style, ByVal color As System.Drawing.Color, ByVal key1 As Integer, ByVal key2 As Integer)
            Do
                ' Here 121 sets BackColor and 120 sets TextColor, which is the reverse order of
                ' GetStyleColor's codes. Each case returns at once, so only one property changes
                ' per call.
                Select Case key2 Xor key1
                    Case 121
                        style.BackColor = color
                        Return
                    Case 120
                        style.TextColor = color
                        Return
                End Select
            Loop
        End Sub

        Friend Shared Sub SetPolygonClosed(ByVal props As C1.C1Preview.PolygonProps, ByVal closed As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 73
            Loop
            props.Closed = closed
        End Sub

        Friend Shared Function GetCellStyle(ByVal cell As C1.C1Preview.TableCell, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.Style
            Do Until (key2 Xor key1) = 88
            Loop
            Return cell.Style
        End Function

        Friend Shared Function GetZoomMode(ByVal pane As C1.Win.C1Preview.C1PreviewPane, ByVal key1 As Integer, ByVal key2 As Integer) As C1.Win.C1Preview.ZoomModeEnum
            Do Until (key2 Xor key1) = 124
            Loop
            Return pane.ZoomMode
        End Function

        Friend Shared Function GetParentFragment(ByVal fragment As C1.C1Preview.RenderFragment, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.RenderFragment
            Do Until (key2 Xor key1) = 68
            Loop
            Return fragment.Parent
        End Function

        Friend Shared Function IsAssignableTo(ByVal target As System.Type, ByVal source As System.Type, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
            Do Until (key2 Xor key1) = 67
            Loop
            Return target.IsAssignableFrom(source)
        End Function

        Friend Shared Function ColorFromName(ByVal name As String, ByVal key1 As Integer, ByVal key2 As Integer) As System.Drawing.Color
            Do Until (key2 Xor key1) = 70
            Loop
            ' Color.FromName does not throw on unknown names. It returns a color whose
            ' IsKnownColor is False.
            Return System.Drawing.Color.FromName(name)
        End Function

        Friend Shared Sub SetStringAlignment(ByVal format As System.Drawing.StringFormat, ByVal alignment As System.Drawing.StringAlignment, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 105
            Loop
            format.Alignment = alignment
        End Sub

        Friend Shared Function GetFragments(ByVal item As C1.C1Preview.RenderObject, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.RenderFragmentCollection
            Do Until (key2 Xor key1) = 16
            Loop
            Return item.Fragments
        End Function

        Friend Shared Sub SetPaperSize(ByVal settings As System.Drawing.Printing.PageSettings, ByVal size As System.Drawing.Printing.PaperSize, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 19
            Loop
            settings.PaperSize = size
        End Sub

        Friend Shared Sub SetDialogString(ByVal dialog As System.Windows.Forms.FileDialog, ByVal value As String, ByVal key1 As Integer, ByVal key2 As Integer)
            Do
                ' Each code sets one FileDialog property: 68 sets InitialDirectory, 69 sets
                ' FileName, 70 sets Title and 71 sets Filter.
                Select Case key2 Xor key1
                    Case 68
                        dialog.InitialDirectory = value
                        Return
                    Case 69
                        dialog.FileName = value
                        Return
                    Case 70
                        dialog.Title = value
                        Return
                    Case 71
                        dialog.Filter = value
                        Return
                End Select
            Loop
        End Sub

        Friend Shared Function GetPreviewPages(ByVal pane As C1.Win.C1Preview.C1PreviewPane, ByVal key1 As Integer, ByVal key2 As Integer) As C1.Win.C1Preview.PreviewPages
            Do Until (key2 Xor key1) = 71
            Loop
            Return pane.Pages
        End Function

        Friend Shared Function GetCollectionCount(ByVal items As System.Collections.CollectionBase, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
            Do Until (key2 Xor key1) = 82
            Loop
            ' Accepts any CollectionBase, so any collection type that derives from it can be
            ' counted here.
            Return items.Count
        End Function

        Friend Shared Sub SetLabelAutoSize(ByVal label As System.Windows.Forms.Label, ByVal autoSize As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 96
            Loop
            label.AutoSize = autoSize
        End Sub

        Friend Shared Sub InsertTableVector(ByVal vectors As C1.C1Preview.TableVectorCollection, ByVal index As Integer, ByVal count As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 75
            Loop
            ' Both index and count are passed unchanged to the collection's Insert overload.
            vectors.Insert(index, count)
        End Sub

        Friend Shared Sub SetRowSizingMode(ByVal table As C1.C1Preview.RenderTable, ByVal mode As C1.C1Preview.TableSizingModeEnum, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 47
            Loop
            table.RowSizingMode = mode
        End Sub

        Friend Shared Function AreAssembliesDifferent(ByVal first As System.Reflection.Assembly, ByVal second As System.Reflection.Assembly, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
            Do Until (key2 Xor key1) = 70
            Loop
            ' Compares the two assemblies with Assembly's inequality operator.
            Return first <> second
        End Function

        Friend Shared Sub WriteBytes(ByVal stream As System.IO.Stream, ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 119
            Loop
            ' Writes count bytes starting at offset in buffer, at the stream's current position.
            stream.Write(buffer, offset, count)
        End Sub

        <Global.System.Runtime.InteropServices.StructLayoutAttribute(Global.System.Runtime.InteropServices.LayoutKind.Auto)> _
        Friend Structure DialogControls
            Friend components As System.ComponentModel.IContainer
            Friend Panel1 As System.Windows.Forms.Panel
            Friend TextBox1 As System.Windows.Forms.TextBox
            Friend TextBox2 As System.Windows.Forms.TextBox
            Friend TextBox3 As System.Windows.Forms.TextBox
            Friend Label1 As System.Windows.Forms.Label
            Friend Label2 As System.Windows.Forms.Label
            Friend Label3 As System.Windows.Forms.Label
            Friend Button1 As System.Windows.Forms.Button
            Friend Button2 As System.Windows.Forms.Button
            Friend RichTextBox1 As System.Windows.Forms.RichTextBox
        End Structure

        <Global.System.Runtime.InteropServices.StructLayoutAttribute(Global.System.Runtime.InteropServices.LayoutKind.Auto)> _
        Friend Structure LogEntry
            Friend Message As String
        End Structure

    End Class
End Namespace
