''' <summary>
''' The About box: the product title and version of the running assembly.
''' </summary>
Partial Friend NotInheritable Class MainForm2

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Text = "About " & My.Application.Info.Title
        Me.titleLabel.Text = My.Application.Info.Title
        Me.versionLabel.Text = "Version " & My.Application.Info.Version.ToString()

    End Sub

End Class
