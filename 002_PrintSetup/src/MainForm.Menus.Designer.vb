Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormatMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewerMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecentMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ThirdSeparator As System.Windows.Forms.ToolStripSeparator
End Class
