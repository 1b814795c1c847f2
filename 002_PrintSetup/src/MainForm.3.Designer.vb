Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents separator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents separator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents separator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents objectTree As TreeView
    Friend WithEvents splitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents firstButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents separator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents printButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents separator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents zoomInButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents zoomOutButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents pageButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents separator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents exportButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents separator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents backButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents forwardButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents saveButton As System.Windows.Forms.ToolStripButton
End Class
