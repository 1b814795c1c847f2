Option Compare Text
Option Explicit On
Option Strict On

Namespace S1PrintPreviewControl

''' <summary>
''' Collection of Font Items, held in a dictionary (collection) uniquely identifiable
''' by the upper-cased "FontFor" property, accessible via the class Default
''' <c>Item(ByVal FontFor As String)</c> property.
''' </summary>
''' <remarks>Dictionary items cannot be duplicated.</remarks>
Public Class clsFontItems
    Inherits DictionaryBase

    'constructor initializes class
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Method for adding an item to the collection.
    ''' </summary>
    ''' <param name="Font">The Font Item, keyed by its upper-cased FontFor.</param>
    Public Sub Add(ByVal Font As clsFontItem)
        ' Keys are upper-cased because the underlying hashtable compares keys case-sensitively,
        ' even with Option Compare Text. A duplicate FontFor makes Add throw ArgumentException.
        Dictionary.Add(Font.FontFor.ToUpper(BasPrintPreviewMain.Culture), Font)
    End Sub

    ''' <summary>
    ''' Add method with default values.
    ''' </summary>
    Public Sub Add(ByVal FontFor As String, ByVal ID As Integer, ByVal DisplayName As String, ByVal FontName As String, ByVal FontSize As Integer, ByVal FontForeground As String, ByVal FontBackground As String, ByVal FontBold As Boolean, ByVal FontItalic As Boolean, ByVal FontUnderlined As Boolean, ByVal isCodeFont As Boolean, ByVal AllowColorMaintenance As Boolean, ByVal ShowDisabled As Boolean)
        Dictionary.Add(FontFor.ToUpper(BasPrintPreviewMain.Culture), New clsFontItem(FontFor, ID, DisplayName, FontName, FontSize, FontForeground, FontBackground, FontBold, FontItalic, FontUnderlined, isCodeFont, AllowColorMaintenance, ShowDisabled))
    End Sub

    ''' <summary>
    ''' Remove Method removes the Font item from the collection (DictionaryBase).
    ''' </summary>
    ''' <param name="FontFor">By FontFor</param>
    ''' <remarks>Removes the item from the collection based on the upper-cased Key.</remarks>
    Public Sub Remove(ByVal FontFor As String)
        ' A name not in the collection is ignored.
        Dictionary.Remove(FontFor.ToUpper(BasPrintPreviewMain.Culture))
    End Sub
    ''' <summary>
    ''' Remove Method removes the Font Item from the collection (DictionaryBase).
    ''' </summary>
    ''' <param name="Font">By Font Item and not ID</param>
    ''' <remarks>Overloaded Remove Method to allow the use of an instance of the object.</remarks>
    Public Sub Remove(ByVal Font As clsFontItem)
        Dictionary.Remove(Font.FontFor.ToUpper(BasPrintPreviewMain.Culture))
    End Sub

    ''' <summary>
    ''' Replace Method replaces an existing Font Item object with a new Font item object.
    ''' </summary>
    ''' <param name="Font">Replaces a Font item by FontFor</param>
    Public Sub Replace(ByVal Font As clsFontItem)
        ' Removing a key that is absent does nothing, so Replace also adds new items. Removing
        ' first keeps Add from throwing on an existing key.
        Dictionary.Remove(Font.FontFor.ToUpper(BasPrintPreviewMain.Culture))
        Add(Font)
    End Sub

    ''' <summary>
    ''' Contains Method checks to see if the desired Font Item object is in the collection.
    ''' Useful to avoid duplicate names.
    ''' </summary>
    ''' <param name="Font">Checks for Font Item object by object instance.</param>
    ''' <returns>Boolean value showing whether the Font is in the collection or not.</returns>
    Public Function Contains(ByVal Font As clsFontItem) As Boolean
        Contains = Dictionary.Contains(Font.FontFor.ToUpper(BasPrintPreviewMain.Culture))
    End Function

    ''' <summary>
    ''' Contains Method checks to see if the desired Font Item object is in the collection.
    ''' Useful to avoid duplicate names.
    ''' </summary>
    ''' <param name="FontFor">Checks for Font Item object by FontFor.</param>
    ''' <returns>Boolean value showing whether the Font is in the collection or not.</returns>
    Public Function Contains(ByVal FontFor As String) As Boolean
        Contains = Dictionary.Contains(FontFor.ToUpper(BasPrintPreviewMain.Culture))
    End Function

    ''' <summary>
    ''' Font Property returns a Font Item object based on its unique FontFor name.
    ''' This class property allows for direct edit and modification of FontItems.
    ''' </summary>
    ''' <param name="FontFor">Uniquely identifies the Font by FontFor.</param>
    ''' <returns>The clsFontItem object, or Nothing when it is not in the collection.</returns>
    Public Function Font(ByVal FontFor As String) As clsFontItem
        ' Checking first makes an unknown name return Nothing rather than relying on the hashtable
        ' lookup.
        If Contains(FontFor) Then
            Font = CType(Dictionary.Item(FontFor.ToUpper(BasPrintPreviewMain.Culture)), clsFontItem)
        Else
            Font = Nothing
        End If
    End Function

    ''' <summary>
    ''' An overloaded property that returns a Font.
    ''' This method does not rely on a string to find the Font but uses the enFonts enumeration.
    ''' </summary>
    ''' <param name="fnt">The enFonts enumeration</param>
    ''' <returns>The Font object.</returns>
    Public Function Font(ByVal fnt As enFonts) As clsFontItem
        ' The key is the enum member's name, so items must be stored with FontFor equal to that
        ' name. A value with no named member makes GetName return Nothing, and ToUpper then
        ' throws.
        Font = CType(Dictionary.Item([Enum].GetName(GetType(enFonts), fnt).ToUpper(BasPrintPreviewMain.Culture)), clsFontItem)
    End Function

    ''' <summary>
    ''' Provides a method to the enclosing collection to remove all Font Items from the clsFontItems collection.
    ''' </summary>
    ''' <remarks>Uses the DictionaryBase Dictionary.Clear method.</remarks>
    Public Sub RemoveAll()
        Dictionary.Clear()
    End Sub

    ''' <summary>
    ''' Provides a method to return the Keys collection of this object, which is a function property.
    ''' </summary>
    ''' <remarks>Returns the internal DictionaryBase Keys collection.</remarks>
    Public Function Keys() As ICollection
        ' The keys are the upper-cased forms, not the original FontFor text.
        Keys = Dictionary.Keys
    End Function

    ''' <summary>
    ''' Provides the public interface to the FontItem object held in the clsFontItems collection.
    ''' </summary>
    ''' <param name="FontFor">The FontFor key; it is upper-cased before use.</param>
    ''' <returns>The clsFontItem object</returns>
    Default Public Property Item(ByVal FontFor As String) As clsFontItem
        Get
            ' A missing key returns Nothing. This uses the current thread culture rather than
            ' BasPrintPreviewMain.Culture, so it matches other members only where both cultures
            ' upper-case alike.
            Item = CType(Dictionary.Item(CStr(FontFor).ToUpper), clsFontItem)
        End Get
        Set(ByVal Value As clsFontItem)
            ' Assigning to a missing key adds it and an existing key is overwritten, so this
            ' setter never raises a duplicate error.
            Dictionary.Item(CStr(FontFor).ToUpper) = Value
        End Set
    End Property

    Friend Shared Sub DisposeListener(ByVal listener As TextWriterTraceListener, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 61
        Loop
        listener.Dispose()
    End Sub

    Friend Shared Function GetUserData(ByVal item As C1.C1Preview.RenderObject, ByVal key1 As Integer, ByVal key2 As Integer) As Object
        Do Until (key2 Xor key1) = 17
        Loop
        Return item.UserData
    End Function

    Friend Shared Function IndexOfChar(ByVal text As String, ByVal value As Char, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 8
        Loop
        Return text.IndexOf(value)
    End Function

    Friend Shared Sub SetStyleFlag(ByVal style As C1.C1Preview.Style, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 63
        Loop
        style.WordWrap = value
    End Sub
End Class
End Namespace
