<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.serverLabel = New System.Windows.Forms.Label()
        Me.serverTextBox = New System.Windows.Forms.TextBox()
        Me.windowsRadio = New System.Windows.Forms.RadioButton()
        Me.sqlRadio = New System.Windows.Forms.RadioButton()
        Me.loginLabel = New System.Windows.Forms.Label()
        Me.loginTextBox = New System.Windows.Forms.TextBox()
        Me.passwordLabel = New System.Windows.Forms.Label()
        Me.passwordTextBox = New System.Windows.Forms.TextBox()
        Me.okButton = New System.Windows.Forms.Button()
        Me.cancelBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'serverLabel
        '
        Me.serverLabel.AutoSize = True
        Me.serverLabel.Location = New System.Drawing.Point(12, 15)
        Me.serverLabel.Name = "serverLabel"
        Me.serverLabel.Size = New System.Drawing.Size(41, 13)
        Me.serverLabel.TabIndex = 0
        Me.serverLabel.Text = "Server:"
        '
        'serverTextBox
        '
        Me.serverTextBox.Location = New System.Drawing.Point(100, 12)
        Me.serverTextBox.Name = "serverTextBox"
        Me.serverTextBox.Size = New System.Drawing.Size(260, 20)
        Me.serverTextBox.TabIndex = 1
        '
        'windowsRadio
        '
        Me.windowsRadio.AutoSize = True
        Me.windowsRadio.Location = New System.Drawing.Point(100, 42)
        Me.windowsRadio.Name = "windowsRadio"
        Me.windowsRadio.Size = New System.Drawing.Size(140, 17)
        Me.windowsRadio.TabIndex = 2
        Me.windowsRadio.Text = "Windows authentication"
        '
        'sqlRadio
        '
        Me.sqlRadio.AutoSize = True
        Me.sqlRadio.Checked = True
        Me.sqlRadio.Location = New System.Drawing.Point(100, 65)
        Me.sqlRadio.Name = "sqlRadio"
        Me.sqlRadio.Size = New System.Drawing.Size(151, 17)
        Me.sqlRadio.TabIndex = 3
        Me.sqlRadio.TabStop = True
        Me.sqlRadio.Text = "SQL Server authentication"
        '
        'loginLabel
        '
        Me.loginLabel.AutoSize = True
        Me.loginLabel.Location = New System.Drawing.Point(12, 95)
        Me.loginLabel.Name = "loginLabel"
        Me.loginLabel.Size = New System.Drawing.Size(36, 13)
        Me.loginLabel.TabIndex = 4
        Me.loginLabel.Text = "Login:"
        '
        'loginTextBox
        '
        Me.loginTextBox.Location = New System.Drawing.Point(100, 92)
        Me.loginTextBox.Name = "loginTextBox"
        Me.loginTextBox.Size = New System.Drawing.Size(260, 20)
        Me.loginTextBox.TabIndex = 5
        '
        'passwordLabel
        '
        Me.passwordLabel.AutoSize = True
        Me.passwordLabel.Location = New System.Drawing.Point(12, 121)
        Me.passwordLabel.Name = "passwordLabel"
        Me.passwordLabel.Size = New System.Drawing.Size(56, 13)
        Me.passwordLabel.TabIndex = 6
        Me.passwordLabel.Text = "Password:"
        '
        'passwordTextBox
        '
        Me.passwordTextBox.Location = New System.Drawing.Point(100, 118)
        Me.passwordTextBox.Name = "passwordTextBox"
        Me.passwordTextBox.Size = New System.Drawing.Size(260, 20)
        Me.passwordTextBox.TabIndex = 7
        Me.passwordTextBox.UseSystemPasswordChar = True
        '
        'okButton
        '
        Me.okButton.Location = New System.Drawing.Point(204, 152)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(75, 23)
        Me.okButton.TabIndex = 8
        Me.okButton.Text = "OK"
        '
        'cancelBtn
        '
        Me.cancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cancelBtn.Location = New System.Drawing.Point(285, 152)
        Me.cancelBtn.Name = "cancelBtn"
        Me.cancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.cancelBtn.TabIndex = 9
        Me.cancelBtn.Text = "Cancel"
        '
        'PageSetup
        '
        Me.AcceptButton = Me.okButton
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cancelBtn
        Me.ClientSize = New System.Drawing.Size(374, 187)
        Me.Controls.Add(Me.serverLabel)
        Me.Controls.Add(Me.serverTextBox)
        Me.Controls.Add(Me.windowsRadio)
        Me.Controls.Add(Me.sqlRadio)
        Me.Controls.Add(Me.loginLabel)
        Me.Controls.Add(Me.loginTextBox)
        Me.Controls.Add(Me.passwordLabel)
        Me.Controls.Add(Me.passwordTextBox)
        Me.Controls.Add(Me.okButton)
        Me.Controls.Add(Me.cancelBtn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PageSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Connect to Server"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents serverLabel As System.Windows.Forms.Label
    Friend WithEvents serverTextBox As System.Windows.Forms.TextBox
    Friend WithEvents windowsRadio As System.Windows.Forms.RadioButton
    Friend WithEvents sqlRadio As System.Windows.Forms.RadioButton
    Friend WithEvents loginLabel As System.Windows.Forms.Label
    Friend WithEvents loginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents passwordLabel As System.Windows.Forms.Label
    Friend WithEvents passwordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents cancelBtn As System.Windows.Forms.Button
End Class
