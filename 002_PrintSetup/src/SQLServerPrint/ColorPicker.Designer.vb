Namespace Global.SQLServerPrint
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class ColorPicker
        Inherits System.Windows.Forms.UserControl

        'UserControl overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.swatchPanel = New System.Windows.Forms.Panel()
            Me.pickButton = New System.Windows.Forms.Button()
            Me.colorDialog = New System.Windows.Forms.ColorDialog()
            Me.SuspendLayout()
            '
            'swatchPanel
            '
            Me.swatchPanel.BackColor = System.Drawing.Color.Black
            Me.swatchPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.swatchPanel.Dock = System.Windows.Forms.DockStyle.Fill
            Me.swatchPanel.Name = "swatchPanel"
            Me.swatchPanel.TabIndex = 0
            '
            'pickButton
            '
            Me.pickButton.Dock = System.Windows.Forms.DockStyle.Right
            Me.pickButton.Name = "pickButton"
            Me.pickButton.Size = New System.Drawing.Size(30, 23)
            Me.pickButton.TabIndex = 1
            Me.pickButton.Text = "..."
            '
            'ColorPicker
            '
            Me.Controls.Add(Me.swatchPanel)
            Me.Controls.Add(Me.pickButton)
            Me.Name = "ColorPicker"
            Me.Size = New System.Drawing.Size(150, 23)
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents swatchPanel As System.Windows.Forms.Panel
        Friend WithEvents pickButton As System.Windows.Forms.Button
        Friend WithEvents colorDialog As System.Windows.Forms.ColorDialog
    End Class
End Namespace
