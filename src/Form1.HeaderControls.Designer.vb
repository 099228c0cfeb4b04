Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents MinLbl As System.Windows.Forms.Label
    Friend WithEvents MaxLbl As System.Windows.Forms.Label
    Friend WithEvents ExitLbl As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PinPb4OW As System.Windows.Forms.PictureBox
    Friend WithEvents TitelLbl As System.Windows.Forms.Label
    Friend WithEvents DeleteSelectedEmailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteTheRightclickedEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SizeTimer As System.Windows.Forms.Timer
    Friend WithEvents MailTimer As System.Windows.Forms.Timer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckForNewEmailNowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ZoekPb As System.Windows.Forms.PictureBox
    Friend WithEvents ZoekVbLbl As System.Windows.Forms.Label
    Friend WithEvents ZoekTb As System.Windows.Forms.TextBox
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents FromList As System.Windows.Forms.ComboBox
    Friend WithEvents Lijnlbl3 As System.Windows.Forms.Label
    Friend WithEvents VbLabel As System.Windows.Forms.Label
    Friend WithEvents LijnLbl2 As System.Windows.Forms.Label
    Friend WithEvents LijnLbl1 As System.Windows.Forms.Label
    Friend WithEvents HeaderLabelPanel As System.Windows.Forms.Panel
    Friend WithEvents SubjLabel As System.Windows.Forms.Label
    Friend WithEvents BccLabel As System.Windows.Forms.Label
    Friend WithEvents CcLabel As System.Windows.Forms.Label
    Friend WithEvents ToLabel As System.Windows.Forms.Label
    Friend WithEvents FromLabel As System.Windows.Forms.Label
    Friend WithEvents ToPb As System.Windows.Forms.PictureBox
    Friend WithEvents SubjPb As System.Windows.Forms.PictureBox
    Friend WithEvents BccPb As System.Windows.Forms.PictureBox
    Friend WithEvents CcPb As System.Windows.Forms.PictureBox
    Friend WithEvents PanelKruisjes As System.Windows.Forms.Panel
    Friend WithEvents ToLb As System.Windows.Forms.Label
    Friend WithEvents SubjLb As System.Windows.Forms.Label
    Friend WithEvents BccLb As System.Windows.Forms.Label
    Friend WithEvents CcLb As System.Windows.Forms.Label
    Friend WithEvents NepTb As System.Windows.Forms.TextBox
    Friend WithEvents AttachLabel As System.Windows.Forms.Label
    Friend WithEvents AttachPb As System.Windows.Forms.PictureBox
    Friend WithEvents AttachList As System.Windows.Forms.ListView
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip

End Class
