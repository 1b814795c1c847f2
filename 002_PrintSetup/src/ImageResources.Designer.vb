Option Strict On
Option Explicit On


<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module ImageResources

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PrintSetup.ImageResources", GetType(ImageResources).Assembly)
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

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetPrintIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Ⴈ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetSaveIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Ⴍ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetZoomIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Ⴓ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetPageIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("bd", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetNextIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Ⴃ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetPreviousIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Ⴀ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetOpenIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Ⴅ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetCloseIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Ⴜ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetRefreshIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ႤႰ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetExportIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ႤႤ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetSearchIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ႤႨ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetHelpIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ႤႭ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetFirstIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ႤႳ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetLastIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ႤႷ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetCopyIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ႤႣ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetPasteIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ႤႠ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized resource of type System.Drawing.Bitmap.
    '''</summary>
    Friend ReadOnly Property GetUndoIcon() As Global.System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ႤႥ", resourceCulture)
            Return CType(obj, Global.System.Drawing.Bitmap)
        End Get
    End Property

    <Global.System.Runtime.InteropServices.StructLayout(Global.System.Runtime.InteropServices.LayoutKind.Auto)> _
    Friend Structure RenderState
        Friend SourceCode As S1PrintPreviewControl.S1RenderSourceCode
        Friend Area As S1PrintPreviewControl.S1RenderArea
        Friend HeaderStyle As C1.C1Preview.Style
        Friend BodyStyle As C1.C1Preview.Style
        Friend FooterStyle As C1.C1Preview.Style
        Friend IsVisible As Boolean
        Friend Source As ExportOptions
        Friend Anchor As PrintIndexBuilder
        Friend Border As TocBuilder
        Friend Margin As DocumentModel
        Friend PageCount As Integer
        Friend Title As String
        Friend Footer As String
        Friend Header As String
        Friend TextStyle As C1.C1Preview.Style
        Friend Document As S1PrintPreviewControl.S1PrintDocument
        Friend InitFlagOne As Global.Microsoft.VisualBasic.CompilerServices.StaticLocalInitFlag
        Friend InitFlagTwo As Global.Microsoft.VisualBasic.CompilerServices.StaticLocalInitFlag
        Friend Bookmarks As System.Collections.SortedList
    End Structure

    Friend Sub AddAnchor(ByVal anchors As C1.C1Preview.C1AnchorCollection, ByVal anchor As C1.C1Preview.C1Anchor, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 36
        Loop
        anchors.Add(anchor)
    End Sub

    Friend Function GetAttributeValue(ByVal node As System.Xml.XmlNode, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 18
        Loop
        Return node.Value
    End Function

    Friend Function GetCheckCreateDate(ByVal check As Microsoft.SqlServer.Management.Smo.Check, ByVal key1 As Integer, ByVal key2 As Integer) As Date
        Do Until (key2 Xor key1) = 20
        Loop
        Return check.CreateDate
    End Function

    Friend Function GetCollectionItem(ByVal items As Microsoft.VisualBasic.Collection, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Object
        Do Until (key2 Xor key1) = 106
        Loop
        Return items(index)
    End Function

    Friend Function GetColorMode(ByVal fonts As S1PrintPreviewControl.clsFonts, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do Until (key2 Xor key1) = 71
        Loop
        Return fonts.ColorMode
    End Function

    Friend Function GetDocumentChildren(ByVal body As C1.C1Preview.DocumentBody, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.RenderObjectCollection
        Do Until (key2 Xor key1) = 127
        Loop
        Return body.Children
    End Function

    Friend Function GetIndexByName(ByVal indexes As Microsoft.SqlServer.Management.Smo.IndexCollection, ByVal name As String, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Smo.Index
        Do Until (key2 Xor key1) = 99
        Loop
        Return indexes(name)
    End Function

    Friend Function GetItemBounds(ByVal e As Global.System.Windows.Forms.DrawItemEventArgs, ByVal key1 As Integer, ByVal key2 As Integer) As Global.System.Drawing.Rectangle
        Do Until (key2 Xor key1) = 111
        Loop
        Return e.Bounds
    End Function

    Friend Function GetLogFileSize(ByVal logFile As Microsoft.SqlServer.Management.Smo.LogFile, ByVal key1 As Integer, ByVal key2 As Integer) As Double
        ' 44 reads the size, 45 the growth.
        Do
            Select Case key2 Xor key1
                Case 44
                    Return logFile.Size
                Case 45
                    Return logFile.Growth
            End Select
        Loop
    End Function

    Friend Function GetReferencedKeyName(ByVal foreignKey As Microsoft.SqlServer.Management.Smo.ForeignKey, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 31
        Loop
        Return foreignKey.ReferencedKey
    End Function

    Friend Function GetSubstring(ByVal text As String, ByVal start As Integer, ByVal length As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 105
        Loop
        Return Mid(text, start, length)
    End Function

    Friend Function IsEqualTo(ByVal text As String, ByVal other As String, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do Until (key2 Xor key1) = 50
        Loop
        Return String.Equals(text, other)
    End Function

    Friend Sub SetControlHeight(ByVal control As Global.System.Windows.Forms.Control, ByVal height As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 120
        Loop
        control.Height = height
    End Sub

    Friend Sub SetLabelText(ByVal control As Global.System.Windows.Forms.Control, ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 65
        Loop
        control.Text = text
    End Sub

    Friend Sub WriteBytes(ByVal output As Global.System.IO.Stream, ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 66
        Loop
        output.Write(buffer, offset, count)
    End Sub
End Module
