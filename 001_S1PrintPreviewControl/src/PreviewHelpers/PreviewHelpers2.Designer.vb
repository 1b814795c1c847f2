Option Strict On
Option Explicit On

Imports System.Drawing.Printing
Imports System.IO
Imports C1.C1Preview
Imports C1.C1Preview.Export
Imports C1.Win.C1Preview

Namespace PreviewHelpers
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module PreviewHelpers2
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property Resources() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PreviewHelpers.PreviewHelpers2", GetType(PreviewHelpers2).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        Friend Sub SetObjectSize(ByVal renderObject As RenderObject, ByVal size As Unit, ByVal key1 As Integer, ByVal key2 As Integer)
            Select Case key2 Xor key1
                Case 96
                    renderObject.Height = size
                Case 95
                    renderObject.Width = size
            End Select
        End Sub
        
        Friend Function GetParagraphText(ByVal paragraph As RenderParagraph, ByVal key1 As Integer, ByVal key2 As Integer) As String
            If (key2 Xor key1) = 110 Then
                Return paragraph.Text
            End If
            Return Nothing
        End Function
        
        Friend Sub SetResolvedScript(ByVal renderObject As RenderObject, ByVal script As String, ByVal key1 As Integer, ByVal key2 As Integer)
            If (key2 Xor key1) = 64 Then
                renderObject.ObjectResolvedScript = script
            End If
        End Sub
        
        Friend Function GetDocumentItems(ByVal document As C1MultiDocument, ByVal key1 As Integer, ByVal key2 As Integer) As C1MultiDocumentItemCollection
            If (key2 Xor key1) = 11 Then
                Return document.Items
            End If
            Return Nothing
        End Function
        
        Friend Function GetDefaultPageLayout(ByVal layouts As DocumentPageLayouts, ByVal key1 As Integer, ByVal key2 As Integer) As PageLayout
            If (key2 Xor key1) = 8 Then
                Return layouts.Default
            End If
            Return Nothing
        End Function
        
        Friend Sub AddToCollection(ByVal items As Collection, ByVal item As Object, ByVal key As String, ByVal before As Object, ByVal after As Object, ByVal key1 As Integer, ByVal key2 As Integer)
            If (key2 Xor key1) = 75 Then
                items.Add(item, key, before, after)
            End If
        End Sub
        
        Friend Sub RefreshControl(ByVal target As Control, ByVal key1 As Integer, ByVal key2 As Integer)
            Select Case key2 Xor key1
                Case 6
                    target.Invalidate()
                Case 5
                    target.SuspendLayout()
            End Select
        End Sub
        
        Friend Sub SetControlName(ByVal target As Control, ByVal name As String, ByVal key1 As Integer, ByVal key2 As Integer)
            If (key2 Xor key1) = 12 Then
                target.Name = name
            End If
        End Sub
        
        Friend Function GetCursorForCode(ByVal key1 As Integer, ByVal key2 As Integer) As Cursor
            Select Case key2 Xor key1
                Case 11
                    Return Cursors.Default
                Case 12
                    Return Cursors.IBeam
                Case 13
                    Return Cursors.WaitCursor
            End Select
            Return Nothing
        End Function
        
        Friend Sub SetControlFont(ByVal target As Control, ByVal font As Font, ByVal key1 As Integer, ByVal key2 As Integer)
            If (key2 Xor key1) = 66 Then
                target.Font = font
            End If
        End Sub
        
        Friend Sub SetLongOperationHandler(ByVal exporter As Exporter, ByVal handler As LongOperationEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
            Select Case key2 Xor key1
                Case 5
                    AddHandler exporter.LongOperation, handler
                Case 4
                    RemoveHandler exporter.LongOperation, handler
            End Select
        End Sub
        
        Friend Function CombineOrRemoveDelegate(ByVal source As [Delegate], ByVal value As [Delegate], ByVal key1 As Integer, ByVal key2 As Integer) As [Delegate]
            Select Case key2 Xor key1
                Case 3
                    Return [Delegate].Combine(source, value)
                Case 4
                    Return [Delegate].Remove(source, value)
            End Select
            Return Nothing
        End Function
        
        Friend Function FormatString(ByVal format As String, ByVal arg0 As Object, ByVal arg1 As Object, ByVal arg2 As Object, ByVal key1 As Integer, ByVal key2 As Integer) As String
            If (key2 Xor key1) = 65 Then
                Return String.Format(format, arg0, arg1, arg2)
            End If
            Return Nothing
        End Function
        
        Friend Function GetNavigationPanel(ByVal preview As C1PrintPreviewControl, ByVal key1 As Integer, ByVal key2 As Integer) As Control
            If (key2 Xor key1) = 10 Then
                Return preview.PreviewNavigationPanel
            End If
            Return Nothing
        End Function
        
        Friend Function GetTableVectorGroup(ByVal groups As TableVectorGroupCollection, ByVal first As Integer, ByVal second As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As TableVectorGroup
            If (key2 Xor key1) = 65 Then
                Return groups(first, second)
            End If
            Return Nothing
        End Function
        
        Friend Function MakeColor(ByVal alpha As Integer, ByVal baseColor As Color, ByVal key1 As Integer, ByVal key2 As Integer) As Color
            If (key2 Xor key1) = 3 Then
                Return Color.FromArgb(alpha, baseColor)
            End If
            Return Nothing
        End Function
        
        Friend Sub DrawText(ByVal graphics As Graphics, ByVal text As String, ByVal font As Font, ByVal brush As Brush, ByVal point As PointF, ByVal key1 As Integer, ByVal key2 As Integer)
            If (key2 Xor key1) = 73 Then
                graphics.DrawString(text, font, brush, point)
            End If
        End Sub
        
        Friend Function GetCellCoordinate(ByVal cell As TableCell, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
            Select Case key2 Xor key1
                Case 50
                    Return cell.Col
                Case 51
                    Return cell.Row
                Case 52
                    Return cell.SpanRows
            End Select
            Return 0
        End Function
        
        Friend Function GetDefaultPageSettings(ByVal printer As PrinterSettings, ByVal key1 As Integer, ByVal key2 As Integer) As PageSettings
            If (key2 Xor key1) = 90 Then
                Return printer.DefaultPageSettings
            End If
            Return Nothing
        End Function
        
        Friend Sub ClearCollection(ByVal items As Collection, ByVal key1 As Integer, ByVal key2 As Integer)
            If (key2 Xor key1) = 4 Then
                items.Clear()
            End If
        End Sub
        
        Friend Function ToByteArray(ByVal stream As MemoryStream, ByVal key1 As Integer, ByVal key2 As Integer) As Byte()
            Do Until (key2 Xor key1) = 112
            Loop
            Return stream.ToArray()
        End Function
        
        <Global.System.Runtime.InteropServices.StructLayout(Global.System.Runtime.InteropServices.LayoutKind.Auto)> _
        Friend Structure RenderState
            Friend Text As String
            Friend Marker As Char
            Friend Position As Integer
            Friend Length As Integer
            Friend PrimaryStyle As Style
            Friend Area As S1PrintPreviewControl.S1RenderArea
            Friend Separator As Char
            Friend SecondaryStyle As Style
        End Structure
    End Module
End Namespace
