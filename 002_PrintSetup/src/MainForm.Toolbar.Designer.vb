Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    Private _formState As ObjectDetailsPrintForm.MainFormControls

    Friend WithEvents ButtonFifth As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonSixth As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ButtonSeventh As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SeparatorSeventh As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TableLayout1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayout2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorEighth As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents SeparatorNinth As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents separator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents StatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
