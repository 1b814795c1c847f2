Namespace PreviewHelpers
    Friend NotInheritable Class ConversionHelper
        ''' <summary>
        ''' The state of a divider line.
        ''' </summary>
        Friend Structure LineSettings
            Friend IsDisposed As Boolean
            Friend LineColor As System.Drawing.Color
            Friend LineThickness As Single
        End Structure
    End Class
End Namespace
