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
End Module
