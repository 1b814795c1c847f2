Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents separator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SeparatorSecond As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TreeView As TreeView
    Friend WithEvents splitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents ButtonNinth As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorThird As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorFourth As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonEighth As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorFifth As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ButtonFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorSixth As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ButtonSecond As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonThird As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ButtonFourth As System.Windows.Forms.ToolStripButton
End Class
