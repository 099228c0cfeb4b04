Partial Public Class Form1
    Inherits Form

    Friend WithEvents SplitTITELBALK As SplitContainer
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents StatusLbl1 As ToolStripStatusLabel
    Friend WithEvents StatusLbl2 As ToolStripStatusLabel
    Friend WithEvents StatusLbl3 As ToolStripStatusLabel
    Friend WithEvents StatusExc As ToolStripStatusLabel
    Friend WithEvents PBar As ToolStripProgressBar
    Friend WithEvents SplitTREE As SplitContainer
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenNewEmailAccountToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenNewSubDirectoryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ChangeNameToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ChangePropertiesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusLblExtra As ToolStripStatusLabel
    Friend WithEvents PinTimer As Timer
    Friend WithEvents HulpPanelVoorLbl2en3 As Panel
    Friend WithEvents HulpPanelVoorPict2 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents PinPb1 As PictureBox
    Friend WithEvents BW As System.ComponentModel.BackgroundWorker
    Friend WithEvents ProgressTimer As Timer
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents SplitBOVENGRID As SplitContainer
    Friend WithEvents SplitGRID As SplitContainer
    Friend WithEvents GRID As DataGridView
    Friend WithEvents SplitONDERGRID As SplitContainer
    Friend WithEvents PinPb3OW As PictureBox
    Friend WithEvents SplitRTBenWB As SplitContainer
    Friend WithEvents PinPb2 As PictureBox
    Friend WithEvents RTB As RichTextBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents LblTEXTview As Label
    Friend WithEvents LblHTMLview As Label
    Friend WithEvents IcoonPbox As PictureBox
    Friend WithEvents ExitBgLbl As Label
End Class
