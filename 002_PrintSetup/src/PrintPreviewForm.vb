' Windows Forms preview form whose constructor builds its controls and then creates the font key
' collection; Dispose releases the held component container only on an explicit dispose, then
' always defers to the base form.
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class PrintPreviewForm
    Inherits Form

    Private _components As System.ComponentModel.IContainer
    Private _controls As SchemaPrintReport.FormControls

    Friend Sub New()
        InitializeComponent()
        ' A structure field cannot carry an initializer, so the font key list is created here.
        _controls.FontKeys = New Collection()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Dim hasComponents As Boolean
        If disposing Then
            ' Components can be Nothing, so it is tested before Dispose is called on it.
            If Me._controls.Components IsNot Nothing Then
                hasComponents = True
            Else
                hasComponents = False
            End If
            If hasComponents Then
                Me._controls.Components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
