Imports PrintSetup

Namespace Global.SQLServerPrint
    ''' <summary>
    ''' Shows a colour as a swatch; a click opens the colour dialog. ColorChanged is raised
    ''' whenever Color takes a different value, from the dialog or from code.
    ''' </summary>
    Partial Friend Class ColorPicker

        Friend Event ColorChanged(ByVal sender As Object, ByVal e As ColorEventArgs)

        Public Sub New()

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

        End Sub

        Friend Property Color() As Color
            Get
                Return Me.swatchPanel.BackColor
            End Get
            Set(ByVal value As Color)
                If value <> Me.swatchPanel.BackColor Then
                    Me.swatchPanel.BackColor = value
                    RaiseEvent ColorChanged(Me, New ColorEventArgs(value))
                End If
            End Set
        End Property

        Private Sub PickColor(ByVal sender As Object, ByVal e As System.EventArgs) Handles pickButton.Click, swatchPanel.Click
            Me.colorDialog.Color = Me.Color
            If Me.colorDialog.ShowDialog(Me) = DialogResult.OK Then
                Me.Color = Me.colorDialog.Color
            End If
        End Sub

    End Class
End Namespace
