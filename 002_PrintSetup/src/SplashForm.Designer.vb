<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashForm
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程式
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式編輯器進行修改。
    Friend WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents DragPicture As System.Windows.Forms.PictureBox
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Private WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents IconPicture As System.Windows.Forms.PictureBox
    Private Sub InitializeComponent()
        Me.LogoPicture = New System.Windows.Forms.PictureBox
        Me.DetailLabel = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LogoPicture
        '
        Me.LogoPicture.Image = ImageResources.GetRefreshIcon()
        Me.LogoPicture.Location = New System.Drawing.Point(1, 1)
        Me.LogoPicture.Name = "PictureBox2"
        Me.LogoPicture.Size = New System.Drawing.Size(375, 50)
        Me.LogoPicture.TabIndex = 0
        Me.LogoPicture.TabStop = False
        '
        'DetailLabel
        '
        Me.DetailLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailLabel.Location = New System.Drawing.Point(-2, 66)
        Me.DetailLabel.Name = "Label1"
        Me.DetailLabel.Size = New System.Drawing.Size(361, 66)
        Me.DetailLabel.TabIndex = 1
        Me.DetailLabel.Text = "Version 3.14"
        Me.DetailLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.BackColor = TypeResolver.GetSystemColor(270, 285)
        Me.PictureBox3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox3.Location = New System.Drawing.Point(-26, 50)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(413, 1)
        Me.PictureBox3.TabIndex = 148
        Me.PictureBox3.TabStop = False
        '
        'SplashForm
        '
        Me.ClientSize = New System.Drawing.Size(361, 157)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.LogoPicture)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frsSplash"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
