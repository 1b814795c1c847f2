Namespace S1PrintPreviewControl
''' <summary>
''' Font settings of a document: the font items, the colour mode and the library's string decoder.
''' </summary>
Public Class clsFonts
    Public Structure PaddingInfo
        Public Width As Integer
        Public Height As Integer
    End Structure

    Public ColorMode As Boolean = True
    Public ColorUsing As enColorUsing
    Public FamilyName As String
    Public Items As New clsFontItems

    ''' <summary>The items the document styles are built from; the same collection as Items.</summary>
    Public ReadOnly Property CurrentFontItems As clsFontItems
        Get
            Return Items
        End Get
    End Property

    Public ReadOnly Property CustomFontItems As clsFontItems
        Get
            Return Items
        End Get
    End Property

    ''' <summary>
    ''' Stand-in for the hidden-string decoder, whose table is not in the source: it returns the
    ''' entry's identity as a placeholder, never text.
    ''' </summary>
    Friend Shared Function DecodeString(ByVal code As Integer, ByVal offset As Integer) As String
        Return "clsFonts_" & (code Xor offset)
    End Function

    Friend Shared Function DecryptString(ByVal code As Integer, ByVal offset As Integer) As String
        Return DecodeString(code, offset)
    End Function

    Friend Shared Function GetApplicationInfo(ByVal application As Microsoft.VisualBasic.ApplicationServices.ApplicationBase, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        Do Until (key2 Xor key1) = 1
        Loop
        Return application.Info
    End Function

    Friend Shared Function GetFragmentObject(ByVal fragment As C1.C1Preview.RenderFragment, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.RenderObject
        Do Until (key2 Xor key1) = 24
        Loop
        Return fragment.RenderObject
    End Function

    ''' <summary>
    ''' The culture of the given name. A hidden name reaches here as the decoder's placeholder,
    ''' which names no culture; the invariant culture stands in for it.
    ''' </summary>
    Friend Shared Function GetCulture(ByVal name As String) As Globalization.CultureInfo
        Try
            Return New Globalization.CultureInfo(name)
        Catch ex As Globalization.CultureNotFoundException
            Return Globalization.CultureInfo.InvariantCulture
        End Try
    End Function
End Class

''' <summary>
''' One font and colour style entry for one token kind, an item of clsFontItems.
''' </summary>
Public Class clsFontItem
    Public FontFor As String
    Public ID As Integer
    Public DisplayName As String
    Public Name As String
    Public Size As Single
    Public Foreground As String
    Public Background As String
    Public Bold As Boolean
    Public Italic As Boolean
    Public Underline As Boolean
    Public isCodeFont As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal FontFor As String, ByVal ID As Integer, ByVal DisplayName As String, ByVal FontName As String, ByVal FontSize As Integer, ByVal FontForeground As String, ByVal FontBackground As String, ByVal FontBold As Boolean, ByVal FontItalic As Boolean, ByVal FontUnderlined As Boolean, ByVal isCodeFont As Boolean, ByVal AllowColorMaintenance As Boolean, ByVal ShowDisabled As Boolean)
        Me.FontFor = FontFor
        Me.ID = ID
        Me.DisplayName = DisplayName
        Me.Name = FontName
        Me.Size = FontSize
        Me.Foreground = FontForeground
        Me.Background = FontBackground
        Me.Bold = FontBold
        Me.Italic = FontItalic
        Me.Underline = FontUnderlined
        Me.isCodeFont = isCodeFont
    End Sub

    Friend Shared Function GetAssemblyName(ByVal info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 99
        Loop
        Return info.AssemblyName
    End Function

    Friend Shared Sub SetGroupFlag(ByVal group As C1.C1Preview.TableVectorGroup, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do
            Select Case key2 Xor key1
                Case 12
                    group.CanSplit = value
                    Return
                Case 13
                    group.CanSplit = value
                    Return
            End Select
        Loop
    End Sub

    Friend Shared Sub SetSwitchEnabled(ByVal switch As BooleanSwitch, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 57
        Loop
        switch.Enabled = value
    End Sub

    Friend Shared Function GetTextBrush(ByVal key1 As Integer, ByVal key2 As Integer) As Brush
        Do Until (key2 Xor key1) = 0
        Loop
        Return Brushes.Black
    End Function

    Friend Shared Function SplitText(ByVal text As String, ByVal delimiter As String, ByVal limit As Integer, ByVal compare As CompareMethod, ByVal key1 As Integer, ByVal key2 As Integer) As String()
        Do Until (key2 Xor key1) = 110
        Loop
        Return Split(text, delimiter, limit, compare)
    End Function

    Friend Shared Function GetRight(ByVal bounds As Rectangle, ByVal key1 As Integer, ByVal key2 As Integer) As Single
        Do Until (key2 Xor key1) = 62
        Loop
        Return bounds.Right
    End Function

    Friend Shared Function Floor(ByVal value As Single, ByVal key1 As Integer, ByVal key2 As Integer) As Double
        Do Until (key2 Xor key1) = 50
        Loop
        Return Math.Floor(value)
    End Function
End Class
End Namespace
