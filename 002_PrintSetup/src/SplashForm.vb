''' <summary>
''' Left-button presses on the picture go through ShowMe, which drops the control's mouse capture
''' and passes a built message to the form's default window procedure.
''' </summary>
Friend NotInheritable Class SplashForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form 設計工具產生的程式碼 "

    Public Sub New()
        MyBase.New()

        '這段為 Windows Form 設計工具所需要的呼叫。
        InitializeComponent()

        '在 InitializeComponent() 呼叫之後加入任何初始設定。

    End Sub

#End Region

#Region " Form 事件 "

    Private Sub DragPicture_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DragPicture.MouseDown
        ShowMe(Me.DragPicture, e)
    End Sub
    Private Sub ShowMe(ByVal ctlForm As Control, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            ' Capture is dropped first so the control does not keep the mouse while the message
            ' below is handled.
            ctlForm.Capture = False
            Me.DefWndProc(System.Windows.Forms.Message.Create(Me.Handle, &HA1, New IntPtr(2), IntPtr.Zero))
        End If
    End Sub

#End Region
End Class
