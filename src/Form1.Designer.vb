Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitTITELBALK = New System.Windows.Forms.SplitContainer()
        Me.PanelMetAlleKnoppen = New System.Windows.Forms.Panel()
        Me.VulLabelVariabel = New System.Windows.Forms.Label()
        Me.SkinLbl1 = New System.Windows.Forms.Label()
        Me.SkinLbl2 = New System.Windows.Forms.Label()
        Me.SkinLbl3 = New System.Windows.Forms.Label()
        Me.SkinLbl4 = New System.Windows.Forms.Label()
        Me.SkinLbl5 = New System.Windows.Forms.Label()
        Me.SkinLbl6 = New System.Windows.Forms.Label()
        Me.SkinButton = New System.Windows.Forms.Button()
        Me.OpvulLabelSkin = New System.Windows.Forms.Label()
        Me.CryptButton = New System.Windows.Forms.Button()
        Me.OpvulLabelCrypt = New System.Windows.Forms.Label()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.OpvulLabelBack = New System.Windows.Forms.Label()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.OpvulLabelPrint = New System.Windows.Forms.Label()
        Me.PrintPreviewButton = New System.Windows.Forms.Button()
        Me.OpvulLabelPrintPreview = New System.Windows.Forms.Label()
        Me.ReplyAllButton = New System.Windows.Forms.Button()
        Me.OpvulLabelReplyAll = New System.Windows.Forms.Label()
        Me.ReplySenderButton = New System.Windows.Forms.Button()
        Me.OpvulLabelReplySender = New System.Windows.Forms.Label()
        Me.ForwardButton = New System.Windows.Forms.Button()
        Me.OpvulLabelForwardMail = New System.Windows.Forms.Label()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.OpvulLabelNewMail = New System.Windows.Forms.Label()
        Me.SettingsButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.OpvulLabelSaveConcept = New System.Windows.Forms.Label()
        Me.SendButton = New System.Windows.Forms.Button()
        Me.TitelLbl = New System.Windows.Forms.Label()
        Me.IcoonPbox = New System.Windows.Forms.PictureBox()
        Me.ExitBgLbl = New System.Windows.Forms.Label()
        Me.MinLbl = New System.Windows.Forms.Label()
        Me.MaxLbl = New System.Windows.Forms.Label()
        Me.ExitLbl = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SplitTREE = New System.Windows.Forms.SplitContainer()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.HulpPanelVoorLbl2en3 = New System.Windows.Forms.Panel()
        Me.HulpPanelVoorPict2 = New System.Windows.Forms.Panel()
        Me.PinPb1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SplitBOVENGRID = New System.Windows.Forms.SplitContainer()
        Me.SplitGRID = New System.Windows.Forms.SplitContainer()
        Me.ZoekPb = New System.Windows.Forms.PictureBox()
        Me.ZoekVbLbl = New System.Windows.Forms.Label()
        Me.ZoekTb = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.StreepjeLbl = New System.Windows.Forms.Label()
        Me.AttachList = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AttachPb = New System.Windows.Forms.PictureBox()
        Me.NepTb = New System.Windows.Forms.TextBox()
        Me.SubjLb = New System.Windows.Forms.Label()
        Me.BccLb = New System.Windows.Forms.Label()
        Me.CcLb = New System.Windows.Forms.Label()
        Me.ToLb = New System.Windows.Forms.Label()
        Me.PanelKruisjes = New System.Windows.Forms.Panel()
        Me.KruisjeLeesbevestiging = New System.Windows.Forms.CheckBox()
        Me.KruisjePrio = New System.Windows.Forms.CheckBox()
        Me.AttachButton = New System.Windows.Forms.Button()
        Me.AttachmentsLabel = New System.Windows.Forms.Label()
        Me.SubjPb = New System.Windows.Forms.PictureBox()
        Me.BccPb = New System.Windows.Forms.PictureBox()
        Me.CcPb = New System.Windows.Forms.PictureBox()
        Me.ToPb = New System.Windows.Forms.PictureBox()
        Me.FromList = New System.Windows.Forms.ComboBox()
        Me.Lijnlbl3 = New System.Windows.Forms.Label()
        Me.VbLabel = New System.Windows.Forms.Label()
        Me.LijnLbl2 = New System.Windows.Forms.Label()
        Me.LijnLbl1 = New System.Windows.Forms.Label()
        Me.HeaderLabelPanel = New System.Windows.Forms.Panel()
        Me.AttachLabel = New System.Windows.Forms.Label()
        Me.SubjLabel = New System.Windows.Forms.Label()
        Me.BccLabel = New System.Windows.Forms.Label()
        Me.CcLabel = New System.Windows.Forms.Label()
        Me.ToLabel = New System.Windows.Forms.Label()
        Me.FromLabel = New System.Windows.Forms.Label()
        Me.PinPb4OW = New System.Windows.Forms.PictureBox()
        Me.GRID = New System.Windows.Forms.DataGridView()
        Me.file = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.prio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bijl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.afz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.aan = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.odw = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.leesbev = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.antw = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.read = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.eigen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenNewEmailAccountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenNewSubDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangePropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteSelectedEmailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteTheRightclickedEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForNewEmailNowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInPopupwindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditThisConceptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitONDERGRID = New System.Windows.Forms.SplitContainer()
        Me.LblTEXTview = New System.Windows.Forms.Label()
        Me.LblHTMLview = New System.Windows.Forms.Label()
        Me.PinPb3OW = New System.Windows.Forms.PictureBox()
        Me.SplitRTBenWB = New System.Windows.Forms.SplitContainer()
        Me.PlusLbl22 = New System.Windows.Forms.Label()
        Me.PlusLbl11 = New System.Windows.Forms.Label()
        Me.PlusLbl2 = New System.Windows.Forms.Label()
        Me.PlusLbl1 = New System.Windows.Forms.Label()
        Me.PinPb2 = New System.Windows.Forms.PictureBox()
        Me.RTB = New System.Windows.Forms.RichTextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusLbl1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLbl2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLbl3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusExc = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.StatusLblExtra = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PinTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BW = New System.ComponentModel.BackgroundWorker()
        Me.ProgressTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SizeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MailTimer = New System.Windows.Forms.Timer(Me.components)
        Me.BE = New System.ComponentModel.BackgroundWorker()
        Me.BD = New System.ComponentModel.BackgroundWorker()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MuisEventLuisterTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.SplitTITELBALK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitTITELBALK.Panel1.SuspendLayout()
        Me.SplitTITELBALK.Panel2.SuspendLayout()
        Me.SplitTITELBALK.SuspendLayout()
        Me.PanelMetAlleKnoppen.SuspendLayout()
        CType(Me.IcoonPbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.SplitTREE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitTREE.Panel1.SuspendLayout()
        Me.SplitTREE.Panel2.SuspendLayout()
        Me.SplitTREE.SuspendLayout()
        Me.HulpPanelVoorLbl2en3.SuspendLayout()
        Me.HulpPanelVoorPict2.SuspendLayout()
        CType(Me.PinPb1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitBOVENGRID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitBOVENGRID.Panel2.SuspendLayout()
        Me.SplitBOVENGRID.SuspendLayout()
        CType(Me.SplitGRID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitGRID.Panel1.SuspendLayout()
        Me.SplitGRID.Panel2.SuspendLayout()
        Me.SplitGRID.SuspendLayout()
        CType(Me.ZoekPb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderPanel.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.AttachPb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelKruisjes.SuspendLayout()
        CType(Me.SubjPb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BccPb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CcPb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToPb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderLabelPanel.SuspendLayout()
        CType(Me.PinPb4OW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.SplitONDERGRID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitONDERGRID.Panel1.SuspendLayout()
        Me.SplitONDERGRID.Panel2.SuspendLayout()
        Me.SplitONDERGRID.SuspendLayout()
        CType(Me.PinPb3OW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitRTBenWB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitRTBenWB.Panel1.SuspendLayout()
        Me.SplitRTBenWB.Panel2.SuspendLayout()
        Me.SplitRTBenWB.SuspendLayout()
        CType(Me.PinPb2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitTITELBALK
        '
        Me.SplitTITELBALK.BackColor = System.Drawing.Color.Ivory
        Me.SplitTITELBALK.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitTITELBALK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitTITELBALK.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitTITELBALK.IsSplitterFixed = True
        Me.SplitTITELBALK.Location = New System.Drawing.Point(0, 0)
        Me.SplitTITELBALK.Name = "SplitTITELBALK"
        Me.SplitTITELBALK.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitTITELBALK.Panel1
        '
        Me.SplitTITELBALK.Panel1.BackColor = System.Drawing.Color.Ivory
        Me.SplitTITELBALK.Panel1.Controls.Add(Me.PanelMetAlleKnoppen)
        Me.SplitTITELBALK.Panel1.Controls.Add(Me.TitelLbl)
        Me.SplitTITELBALK.Panel1.Controls.Add(Me.IcoonPbox)
        Me.SplitTITELBALK.Panel1.Controls.Add(Me.ExitBgLbl)
        Me.SplitTITELBALK.Panel1.Controls.Add(Me.MinLbl)
        Me.SplitTITELBALK.Panel1.Controls.Add(Me.MaxLbl)
        Me.SplitTITELBALK.Panel1.Controls.Add(Me.ExitLbl)
        Me.SplitTITELBALK.Panel1.Controls.Add(Me.ToolStrip1)
        Me.SplitTITELBALK.Panel1.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.SplitTITELBALK.Panel1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 3)
        '
        'SplitTITELBALK.Panel2
        '
        Me.SplitTITELBALK.Panel2.BackColor = System.Drawing.Color.Ivory
        Me.SplitTITELBALK.Panel2.Controls.Add(Me.SplitTREE)
        Me.SplitTITELBALK.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 16)
        Me.SplitTITELBALK.Size = New System.Drawing.Size(1075, 624)
        Me.SplitTITELBALK.SplitterDistance = 28
        Me.SplitTITELBALK.SplitterWidth = 1
        Me.SplitTITELBALK.TabIndex = 1
        Me.SplitTITELBALK.TabStop = False
        '
        'PanelMetAlleKnoppen
        '
        Me.PanelMetAlleKnoppen.Controls.Add(Me.VulLabelVariabel)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.SkinLbl1)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.SkinLbl2)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.SkinLbl3)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.SkinLbl4)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.SkinLbl5)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.SkinLbl6)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.SkinButton)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.OpvulLabelSkin)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.CryptButton)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.OpvulLabelCrypt)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.BackButton)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.OpvulLabelBack)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.PrintButton)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.OpvulLabelPrint)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.PrintPreviewButton)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.OpvulLabelPrintPreview)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.ReplyAllButton)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.OpvulLabelReplyAll)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.ReplySenderButton)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.OpvulLabelReplySender)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.ForwardButton)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.OpvulLabelForwardMail)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.NewButton)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.OpvulLabelNewMail)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.SettingsButton)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.SaveButton)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.OpvulLabelSaveConcept)
        Me.PanelMetAlleKnoppen.Controls.Add(Me.SendButton)
        Me.PanelMetAlleKnoppen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMetAlleKnoppen.Location = New System.Drawing.Point(119, 2)
        Me.PanelMetAlleKnoppen.Name = "PanelMetAlleKnoppen"
        Me.PanelMetAlleKnoppen.Size = New System.Drawing.Size(870, 23)
        Me.PanelMetAlleKnoppen.TabIndex = 127
        '
        'VulLabelVariabel
        '
        Me.VulLabelVariabel.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.VulLabelVariabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VulLabelVariabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VulLabelVariabel.Location = New System.Drawing.Point(1041, 0)
        Me.VulLabelVariabel.MinimumSize = New System.Drawing.Size(5, 23)
        Me.VulLabelVariabel.Name = "VulLabelVariabel"
        Me.VulLabelVariabel.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.VulLabelVariabel.Size = New System.Drawing.Size(5, 23)
        Me.VulLabelVariabel.TabIndex = 340
        Me.VulLabelVariabel.Tag = ""
        Me.VulLabelVariabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SkinLbl1
        '
        Me.SkinLbl1.BackColor = System.Drawing.Color.White
        Me.SkinLbl1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SkinLbl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.SkinLbl1.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.SkinLbl1.Location = New System.Drawing.Point(1021, 0)
        Me.SkinLbl1.Name = "SkinLbl1"
        Me.SkinLbl1.Padding = New System.Windows.Forms.Padding(3, 1, 0, 0)
        Me.SkinLbl1.Size = New System.Drawing.Size(20, 23)
        Me.SkinLbl1.TabIndex = 339
        Me.SkinLbl1.Tag = ""
        Me.SkinLbl1.Text = Global.Microsoft.VisualBasic.ChrW(&HF081)
        Me.SkinLbl1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SkinLbl1.Visible = False
        '
        'SkinLbl2
        '
        Me.SkinLbl2.BackColor = System.Drawing.Color.SteelBlue
        Me.SkinLbl2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SkinLbl2.Dock = System.Windows.Forms.DockStyle.Left
        Me.SkinLbl2.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.SkinLbl2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.SkinLbl2.Location = New System.Drawing.Point(1001, 0)
        Me.SkinLbl2.Name = "SkinLbl2"
        Me.SkinLbl2.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.SkinLbl2.Size = New System.Drawing.Size(20, 23)
        Me.SkinLbl2.TabIndex = 336
        Me.SkinLbl2.Tag = ""
        Me.SkinLbl2.Text = Global.Microsoft.VisualBasic.ChrW(&HF082)
        Me.SkinLbl2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SkinLbl2.Visible = False
        '
        'SkinLbl3
        '
        Me.SkinLbl3.BackColor = System.Drawing.Color.MidnightBlue
        Me.SkinLbl3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SkinLbl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.SkinLbl3.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.SkinLbl3.ForeColor = System.Drawing.Color.Moccasin
        Me.SkinLbl3.Location = New System.Drawing.Point(981, 0)
        Me.SkinLbl3.Name = "SkinLbl3"
        Me.SkinLbl3.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.SkinLbl3.Size = New System.Drawing.Size(20, 23)
        Me.SkinLbl3.TabIndex = 335
        Me.SkinLbl3.Tag = ""
        Me.SkinLbl3.Text = Global.Microsoft.VisualBasic.ChrW(&HF083)
        Me.SkinLbl3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SkinLbl3.Visible = False
        '
        'SkinLbl4
        '
        Me.SkinLbl4.BackColor = System.Drawing.Color.Maroon
        Me.SkinLbl4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SkinLbl4.Dock = System.Windows.Forms.DockStyle.Left
        Me.SkinLbl4.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.SkinLbl4.ForeColor = System.Drawing.Color.Gold
        Me.SkinLbl4.Location = New System.Drawing.Point(961, 0)
        Me.SkinLbl4.Name = "SkinLbl4"
        Me.SkinLbl4.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.SkinLbl4.Size = New System.Drawing.Size(20, 23)
        Me.SkinLbl4.TabIndex = 334
        Me.SkinLbl4.Tag = ""
        Me.SkinLbl4.Text = Global.Microsoft.VisualBasic.ChrW(&HF084)
        Me.SkinLbl4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SkinLbl4.Visible = False
        '
        'SkinLbl5
        '
        Me.SkinLbl5.BackColor = System.Drawing.Color.LemonChiffon
        Me.SkinLbl5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SkinLbl5.Dock = System.Windows.Forms.DockStyle.Left
        Me.SkinLbl5.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.SkinLbl5.ForeColor = System.Drawing.Color.ForestGreen
        Me.SkinLbl5.Location = New System.Drawing.Point(941, 0)
        Me.SkinLbl5.Name = "SkinLbl5"
        Me.SkinLbl5.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.SkinLbl5.Size = New System.Drawing.Size(20, 23)
        Me.SkinLbl5.TabIndex = 333
        Me.SkinLbl5.Tag = ""
        Me.SkinLbl5.Text = Global.Microsoft.VisualBasic.ChrW(&HF085)
        Me.SkinLbl5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SkinLbl5.Visible = False
        '
        'SkinLbl6
        '
        Me.SkinLbl6.BackColor = System.Drawing.Color.SlateGray
        Me.SkinLbl6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SkinLbl6.Dock = System.Windows.Forms.DockStyle.Left
        Me.SkinLbl6.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.SkinLbl6.ForeColor = System.Drawing.Color.Ivory
        Me.SkinLbl6.Location = New System.Drawing.Point(921, 0)
        Me.SkinLbl6.Name = "SkinLbl6"
        Me.SkinLbl6.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.SkinLbl6.Size = New System.Drawing.Size(20, 23)
        Me.SkinLbl6.TabIndex = 332
        Me.SkinLbl6.Tag = ""
        Me.SkinLbl6.Text = Global.Microsoft.VisualBasic.ChrW(&HF086)
        Me.SkinLbl6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SkinLbl6.Visible = False
        '
        'SkinButton
        '
        Me.SkinButton.AutoSize = True
        Me.SkinButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SkinButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.SkinButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SkinButton.Location = New System.Drawing.Point(883, 0)
        Me.SkinButton.Name = "SkinButton"
        Me.SkinButton.Size = New System.Drawing.Size(38, 23)
        Me.SkinButton.TabIndex = 331
        Me.SkinButton.Text = "skin"
        Me.SkinButton.UseVisualStyleBackColor = True
        '
        'OpvulLabelSkin
        '
        Me.OpvulLabelSkin.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.OpvulLabelSkin.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpvulLabelSkin.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.OpvulLabelSkin.Location = New System.Drawing.Point(863, 0)
        Me.OpvulLabelSkin.Name = "OpvulLabelSkin"
        Me.OpvulLabelSkin.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.OpvulLabelSkin.Size = New System.Drawing.Size(20, 23)
        Me.OpvulLabelSkin.TabIndex = 330
        Me.OpvulLabelSkin.Tag = ""
        Me.OpvulLabelSkin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CryptButton
        '
        Me.CryptButton.AutoSize = True
        Me.CryptButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CryptButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CryptButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.CryptButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CryptButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CryptButton.Location = New System.Drawing.Point(809, 0)
        Me.CryptButton.Name = "CryptButton"
        Me.CryptButton.Size = New System.Drawing.Size(54, 23)
        Me.CryptButton.TabIndex = 329
        Me.CryptButton.Text = "encrypt"
        Me.CryptButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CryptButton.UseVisualStyleBackColor = True
        Me.CryptButton.Visible = False
        '
        'OpvulLabelCrypt
        '
        Me.OpvulLabelCrypt.BackColor = System.Drawing.Color.Ivory
        Me.OpvulLabelCrypt.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.OpvulLabelCrypt.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpvulLabelCrypt.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.OpvulLabelCrypt.Location = New System.Drawing.Point(789, 0)
        Me.OpvulLabelCrypt.Name = "OpvulLabelCrypt"
        Me.OpvulLabelCrypt.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.OpvulLabelCrypt.Size = New System.Drawing.Size(20, 23)
        Me.OpvulLabelCrypt.TabIndex = 314
        Me.OpvulLabelCrypt.Tag = ""
        Me.OpvulLabelCrypt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OpvulLabelCrypt.Visible = False
        '
        'BackButton
        '
        Me.BackButton.AutoSize = True
        Me.BackButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BackButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.BackButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BackButton.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BackButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BackButton.Location = New System.Drawing.Point(752, 0)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(37, 23)
        Me.BackButton.TabIndex = 313
        Me.BackButton.Text = Global.Microsoft.VisualBasic.ChrW(&HF0DF)
        Me.BackButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BackButton.UseVisualStyleBackColor = True
        Me.BackButton.Visible = False
        '
        'OpvulLabelBack
        '
        Me.OpvulLabelBack.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.OpvulLabelBack.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpvulLabelBack.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.OpvulLabelBack.Location = New System.Drawing.Point(732, 0)
        Me.OpvulLabelBack.Name = "OpvulLabelBack"
        Me.OpvulLabelBack.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.OpvulLabelBack.Size = New System.Drawing.Size(20, 23)
        Me.OpvulLabelBack.TabIndex = 312
        Me.OpvulLabelBack.Tag = ""
        Me.OpvulLabelBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PrintButton
        '
        Me.PrintButton.AutoSize = True
        Me.PrintButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrintButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PrintButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.PrintButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PrintButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PrintButton.Location = New System.Drawing.Point(669, 0)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(63, 23)
        Me.PrintButton.TabIndex = 303
        Me.PrintButton.Text = "make pdf"
        Me.PrintButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'OpvulLabelPrint
        '
        Me.OpvulLabelPrint.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.OpvulLabelPrint.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpvulLabelPrint.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.OpvulLabelPrint.Location = New System.Drawing.Point(667, 0)
        Me.OpvulLabelPrint.Name = "OpvulLabelPrint"
        Me.OpvulLabelPrint.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.OpvulLabelPrint.Size = New System.Drawing.Size(2, 23)
        Me.OpvulLabelPrint.TabIndex = 302
        Me.OpvulLabelPrint.Tag = ""
        Me.OpvulLabelPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PrintPreviewButton
        '
        Me.PrintPreviewButton.AutoSize = True
        Me.PrintPreviewButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrintPreviewButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PrintPreviewButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.PrintPreviewButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PrintPreviewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PrintPreviewButton.Location = New System.Drawing.Point(543, 0)
        Me.PrintPreviewButton.Name = "PrintPreviewButton"
        Me.PrintPreviewButton.Size = New System.Drawing.Size(124, 23)
        Me.PrintPreviewButton.TabIndex = 301
        Me.PrintPreviewButton.Text = "print (options/preview)"
        Me.PrintPreviewButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PrintPreviewButton.UseVisualStyleBackColor = True
        '
        'OpvulLabelPrintPreview
        '
        Me.OpvulLabelPrintPreview.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.OpvulLabelPrintPreview.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpvulLabelPrintPreview.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.OpvulLabelPrintPreview.Location = New System.Drawing.Point(523, 0)
        Me.OpvulLabelPrintPreview.Name = "OpvulLabelPrintPreview"
        Me.OpvulLabelPrintPreview.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.OpvulLabelPrintPreview.Size = New System.Drawing.Size(20, 23)
        Me.OpvulLabelPrintPreview.TabIndex = 300
        Me.OpvulLabelPrintPreview.Tag = ""
        Me.OpvulLabelPrintPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ReplyAllButton
        '
        Me.ReplyAllButton.AutoSize = True
        Me.ReplyAllButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ReplyAllButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ReplyAllButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.ReplyAllButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ReplyAllButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ReplyAllButton.Location = New System.Drawing.Point(469, 0)
        Me.ReplyAllButton.Name = "ReplyAllButton"
        Me.ReplyAllButton.Size = New System.Drawing.Size(54, 23)
        Me.ReplyAllButton.TabIndex = 299
        Me.ReplyAllButton.Text = "reply all"
        Me.ReplyAllButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ReplyAllButton.UseVisualStyleBackColor = True
        Me.ReplyAllButton.Visible = False
        '
        'OpvulLabelReplyAll
        '
        Me.OpvulLabelReplyAll.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.OpvulLabelReplyAll.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpvulLabelReplyAll.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.OpvulLabelReplyAll.Location = New System.Drawing.Point(467, 0)
        Me.OpvulLabelReplyAll.Name = "OpvulLabelReplyAll"
        Me.OpvulLabelReplyAll.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.OpvulLabelReplyAll.Size = New System.Drawing.Size(2, 23)
        Me.OpvulLabelReplyAll.TabIndex = 298
        Me.OpvulLabelReplyAll.Tag = ""
        Me.OpvulLabelReplyAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OpvulLabelReplyAll.Visible = False
        '
        'ReplySenderButton
        '
        Me.ReplySenderButton.AutoSize = True
        Me.ReplySenderButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ReplySenderButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ReplySenderButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.ReplySenderButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ReplySenderButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ReplySenderButton.Location = New System.Drawing.Point(391, 0)
        Me.ReplySenderButton.Name = "ReplySenderButton"
        Me.ReplySenderButton.Size = New System.Drawing.Size(76, 23)
        Me.ReplySenderButton.TabIndex = 297
        Me.ReplySenderButton.Text = "reply sender"
        Me.ReplySenderButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ReplySenderButton.UseVisualStyleBackColor = True
        Me.ReplySenderButton.Visible = False
        '
        'OpvulLabelReplySender
        '
        Me.OpvulLabelReplySender.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.OpvulLabelReplySender.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpvulLabelReplySender.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.OpvulLabelReplySender.Location = New System.Drawing.Point(389, 0)
        Me.OpvulLabelReplySender.Name = "OpvulLabelReplySender"
        Me.OpvulLabelReplySender.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.OpvulLabelReplySender.Size = New System.Drawing.Size(2, 23)
        Me.OpvulLabelReplySender.TabIndex = 296
        Me.OpvulLabelReplySender.Tag = ""
        Me.OpvulLabelReplySender.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OpvulLabelReplySender.Visible = False
        '
        'ForwardButton
        '
        Me.ForwardButton.AutoSize = True
        Me.ForwardButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ForwardButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ForwardButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.ForwardButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ForwardButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ForwardButton.Location = New System.Drawing.Point(314, 0)
        Me.ForwardButton.Name = "ForwardButton"
        Me.ForwardButton.Size = New System.Drawing.Size(75, 23)
        Me.ForwardButton.TabIndex = 295
        Me.ForwardButton.Text = "forward mail"
        Me.ForwardButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ForwardButton.UseVisualStyleBackColor = True
        Me.ForwardButton.Visible = False
        '
        'OpvulLabelForwardMail
        '
        Me.OpvulLabelForwardMail.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.OpvulLabelForwardMail.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpvulLabelForwardMail.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.OpvulLabelForwardMail.Location = New System.Drawing.Point(312, 0)
        Me.OpvulLabelForwardMail.Name = "OpvulLabelForwardMail"
        Me.OpvulLabelForwardMail.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.OpvulLabelForwardMail.Size = New System.Drawing.Size(2, 23)
        Me.OpvulLabelForwardMail.TabIndex = 294
        Me.OpvulLabelForwardMail.Tag = ""
        Me.OpvulLabelForwardMail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OpvulLabelForwardMail.Visible = False
        '
        'NewButton
        '
        Me.NewButton.AutoSize = True
        Me.NewButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.NewButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NewButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.NewButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.NewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NewButton.Location = New System.Drawing.Point(252, 0)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(60, 23)
        Me.NewButton.TabIndex = 293
        Me.NewButton.Text = "new mail"
        Me.NewButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.NewButton.UseVisualStyleBackColor = True
        '
        'OpvulLabelNewMail
        '
        Me.OpvulLabelNewMail.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.OpvulLabelNewMail.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpvulLabelNewMail.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.OpvulLabelNewMail.Location = New System.Drawing.Point(232, 0)
        Me.OpvulLabelNewMail.Name = "OpvulLabelNewMail"
        Me.OpvulLabelNewMail.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.OpvulLabelNewMail.Size = New System.Drawing.Size(20, 23)
        Me.OpvulLabelNewMail.TabIndex = 292
        Me.OpvulLabelNewMail.Tag = ""
        Me.OpvulLabelNewMail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SettingsButton
        '
        Me.SettingsButton.AutoSize = True
        Me.SettingsButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SettingsButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SettingsButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.SettingsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SettingsButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SettingsButton.Location = New System.Drawing.Point(146, 0)
        Me.SettingsButton.Name = "SettingsButton"
        Me.SettingsButton.Size = New System.Drawing.Size(86, 23)
        Me.SettingsButton.TabIndex = 291
        Me.SettingsButton.Text = "help / settings"
        Me.SettingsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.SettingsButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.AutoSize = True
        Me.SaveButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SaveButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SaveButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.SaveButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SaveButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SaveButton.Location = New System.Drawing.Point(62, 0)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(84, 23)
        Me.SaveButton.TabIndex = 290
        Me.SaveButton.TabStop = False
        Me.SaveButton.Text = "save concept"
        Me.SaveButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'OpvulLabelSaveConcept
        '
        Me.OpvulLabelSaveConcept.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.OpvulLabelSaveConcept.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpvulLabelSaveConcept.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.OpvulLabelSaveConcept.Location = New System.Drawing.Point(42, 0)
        Me.OpvulLabelSaveConcept.Name = "OpvulLabelSaveConcept"
        Me.OpvulLabelSaveConcept.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.OpvulLabelSaveConcept.Size = New System.Drawing.Size(20, 23)
        Me.OpvulLabelSaveConcept.TabIndex = 289
        Me.OpvulLabelSaveConcept.Tag = ""
        Me.OpvulLabelSaveConcept.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SendButton
        '
        Me.SendButton.AutoSize = True
        Me.SendButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SendButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SendButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.SendButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SendButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SendButton.Location = New System.Drawing.Point(0, 0)
        Me.SendButton.Name = "SendButton"
        Me.SendButton.Size = New System.Drawing.Size(42, 23)
        Me.SendButton.TabIndex = 288
        Me.SendButton.TabStop = False
        Me.SendButton.Text = "send"
        Me.SendButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.SendButton.UseVisualStyleBackColor = True
        '
        'TitelLbl
        '
        Me.TitelLbl.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.TitelLbl.Dock = System.Windows.Forms.DockStyle.Left
        Me.TitelLbl.Font = New System.Drawing.Font("Comic Sans MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitelLbl.Location = New System.Drawing.Point(34, 2)
        Me.TitelLbl.MinimumSize = New System.Drawing.Size(75, 0)
        Me.TitelLbl.Name = "TitelLbl"
        Me.TitelLbl.Size = New System.Drawing.Size(85, 23)
        Me.TitelLbl.TabIndex = 126
        Me.TitelLbl.Text = "PaleMail"
        Me.TitelLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IcoonPbox
        '
        Me.IcoonPbox.BackColor = System.Drawing.Color.Transparent
        Me.IcoonPbox.BackgroundImage = CType(resources.GetObject("IcoonPbox.BackgroundImage"), System.Drawing.Image)
        Me.IcoonPbox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.IcoonPbox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.IcoonPbox.Dock = System.Windows.Forms.DockStyle.Left
        Me.IcoonPbox.Image = CType(resources.GetObject("IcoonPbox.Image"), System.Drawing.Image)
        Me.IcoonPbox.Location = New System.Drawing.Point(0, 2)
        Me.IcoonPbox.Name = "IcoonPbox"
        Me.IcoonPbox.Size = New System.Drawing.Size(34, 23)
        Me.IcoonPbox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.IcoonPbox.TabIndex = 35
        Me.IcoonPbox.TabStop = False
        '
        'ExitBgLbl
        '
        Me.ExitBgLbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExitBgLbl.Dock = System.Windows.Forms.DockStyle.Right
        Me.ExitBgLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitBgLbl.Location = New System.Drawing.Point(989, 2)
        Me.ExitBgLbl.Name = "ExitBgLbl"
        Me.ExitBgLbl.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ExitBgLbl.Size = New System.Drawing.Size(20, 23)
        Me.ExitBgLbl.TabIndex = 33
        Me.ExitBgLbl.Tag = ""
        Me.ExitBgLbl.Text = "x"
        Me.ExitBgLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ExitBgLbl.Visible = False
        '
        'MinLbl
        '
        Me.MinLbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MinLbl.Dock = System.Windows.Forms.DockStyle.Right
        Me.MinLbl.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinLbl.Location = New System.Drawing.Point(1009, 2)
        Me.MinLbl.Name = "MinLbl"
        Me.MinLbl.Size = New System.Drawing.Size(25, 23)
        Me.MinLbl.TabIndex = 32
        Me.MinLbl.Tag = ""
        Me.MinLbl.Text = "‒"
        Me.MinLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MaxLbl
        '
        Me.MaxLbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MaxLbl.Dock = System.Windows.Forms.DockStyle.Right
        Me.MaxLbl.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.MaxLbl.Location = New System.Drawing.Point(1034, 2)
        Me.MaxLbl.Name = "MaxLbl"
        Me.MaxLbl.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.MaxLbl.Size = New System.Drawing.Size(16, 23)
        Me.MaxLbl.TabIndex = 31
        Me.MaxLbl.Tag = ""
        Me.MaxLbl.Text = Global.Microsoft.VisualBasic.ChrW(&HF031)
        Me.MaxLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ExitLbl
        '
        Me.ExitLbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExitLbl.Dock = System.Windows.Forms.DockStyle.Right
        Me.ExitLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitLbl.Location = New System.Drawing.Point(1050, 2)
        Me.ExitLbl.Name = "ExitLbl"
        Me.ExitLbl.Size = New System.Drawing.Size(25, 23)
        Me.ExitLbl.TabIndex = 30
        Me.ExitLbl.Tag = ""
        Me.ExitLbl.Text = "X"
        Me.ExitLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStrip1
        '
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Right
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.PrintToolStripButton, Me.HelpToolStripButton})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(528, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStrip1.Size = New System.Drawing.Size(124, 25)
        Me.ToolStrip1.TabIndex = 58
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.ForeColor = System.Drawing.Color.Black
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(23, 20)
        Me.NewToolStripButton.Text = "&New mail"
        Me.NewToolStripButton.ToolTipText = "New mail"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.ForeColor = System.Drawing.Color.Black
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 20)
        Me.SaveToolStripButton.Text = "&Save new mail"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.ForeColor = System.Drawing.Color.Black
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 20)
        Me.PrintToolStripButton.Text = "&Print mail"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.ForeColor = System.Drawing.Color.Black
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 20)
        Me.HelpToolStripButton.Text = "PaleMail He&lp "
        '
        'SplitTREE
        '
        Me.SplitTREE.BackColor = System.Drawing.Color.Transparent
        Me.SplitTREE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitTREE.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitTREE.IsSplitterFixed = True
        Me.SplitTREE.Location = New System.Drawing.Point(0, 0)
        Me.SplitTREE.Name = "SplitTREE"
        '
        'SplitTREE.Panel1
        '
        Me.SplitTREE.Panel1.Controls.Add(Me.Label3)
        Me.SplitTREE.Panel1.Controls.Add(Me.HulpPanelVoorLbl2en3)
        Me.SplitTREE.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 16)
        Me.SplitTREE.Panel1MinSize = 145
        '
        'SplitTREE.Panel2
        '
        Me.SplitTREE.Panel2.Controls.Add(Me.SplitBOVENGRID)
        Me.SplitTREE.Size = New System.Drawing.Size(1075, 579)
        Me.SplitTREE.SplitterDistance = 192
        Me.SplitTREE.SplitterWidth = 1
        Me.SplitTREE.TabIndex = 8
        Me.SplitTREE.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(0, 36)
        Me.Label3.MinimumSize = New System.Drawing.Size(138, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(2, 1, 3, 1)
        Me.Label3.Size = New System.Drawing.Size(138, 28)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "path" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "my documents"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'HulpPanelVoorLbl2en3
        '
        Me.HulpPanelVoorLbl2en3.BackColor = System.Drawing.Color.Transparent
        Me.HulpPanelVoorLbl2en3.Controls.Add(Me.HulpPanelVoorPict2)
        Me.HulpPanelVoorLbl2en3.Dock = System.Windows.Forms.DockStyle.Top
        Me.HulpPanelVoorLbl2en3.Location = New System.Drawing.Point(0, 0)
        Me.HulpPanelVoorLbl2en3.Name = "HulpPanelVoorLbl2en3"
        Me.HulpPanelVoorLbl2en3.Size = New System.Drawing.Size(192, 36)
        Me.HulpPanelVoorLbl2en3.TabIndex = 1
        '
        'HulpPanelVoorPict2
        '
        Me.HulpPanelVoorPict2.Controls.Add(Me.PinPb1)
        Me.HulpPanelVoorPict2.Controls.Add(Me.Label2)
        Me.HulpPanelVoorPict2.Dock = System.Windows.Forms.DockStyle.Top
        Me.HulpPanelVoorPict2.Location = New System.Drawing.Point(0, 0)
        Me.HulpPanelVoorPict2.Name = "HulpPanelVoorPict2"
        Me.HulpPanelVoorPict2.Padding = New System.Windows.Forms.Padding(0, 3, 0, 2)
        Me.HulpPanelVoorPict2.Size = New System.Drawing.Size(192, 30)
        Me.HulpPanelVoorPict2.TabIndex = 9
        '
        'PinPb1
        '
        Me.PinPb1.BackColor = System.Drawing.Color.Transparent
        Me.PinPb1.BackgroundImage = CType(resources.GetObject("PinPb1.BackgroundImage"), System.Drawing.Image)
        Me.PinPb1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PinPb1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PinPb1.Dock = System.Windows.Forms.DockStyle.Right
        Me.PinPb1.ErrorImage = Nothing
        Me.PinPb1.InitialImage = Nothing
        Me.PinPb1.Location = New System.Drawing.Point(173, 3)
        Me.PinPb1.Margin = New System.Windows.Forms.Padding(0)
        Me.PinPb1.MinimumSize = New System.Drawing.Size(19, 25)
        Me.PinPb1.Name = "PinPb1"
        Me.PinPb1.Padding = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.PinPb1.Size = New System.Drawing.Size(19, 25)
        Me.PinPb1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PinPb1.TabIndex = 9
        Me.PinPb1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 3)
        Me.Label2.MinimumSize = New System.Drawing.Size(125, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(2, 5, 2, 2)
        Me.Label2.Size = New System.Drawing.Size(192, 30)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "E-mail files in 'My documents'"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitBOVENGRID
        '
        Me.SplitBOVENGRID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitBOVENGRID.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitBOVENGRID.IsSplitterFixed = True
        Me.SplitBOVENGRID.Location = New System.Drawing.Point(0, 0)
        Me.SplitBOVENGRID.Name = "SplitBOVENGRID"
        Me.SplitBOVENGRID.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitBOVENGRID.Panel1
        '
        Me.SplitBOVENGRID.Panel1Collapsed = True
        Me.SplitBOVENGRID.Panel1MinSize = 10
        '
        'SplitBOVENGRID.Panel2
        '
        Me.SplitBOVENGRID.Panel2.Controls.Add(Me.SplitGRID)
        Me.SplitBOVENGRID.Size = New System.Drawing.Size(882, 579)
        Me.SplitBOVENGRID.SplitterDistance = 25
        Me.SplitBOVENGRID.TabIndex = 45
        Me.SplitBOVENGRID.TabStop = False
        '
        'SplitGRID
        '
        Me.SplitGRID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitGRID.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitGRID.Location = New System.Drawing.Point(0, 0)
        Me.SplitGRID.Name = "SplitGRID"
        Me.SplitGRID.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitGRID.Panel1
        '
        Me.SplitGRID.Panel1.Controls.Add(Me.ZoekPb)
        Me.SplitGRID.Panel1.Controls.Add(Me.ZoekVbLbl)
        Me.SplitGRID.Panel1.Controls.Add(Me.ZoekTb)
        Me.SplitGRID.Panel1.Controls.Add(Me.Label1)
        Me.SplitGRID.Panel1.Controls.Add(Me.HeaderPanel)
        Me.SplitGRID.Panel1.Controls.Add(Me.PinPb4OW)
        Me.SplitGRID.Panel1.Controls.Add(Me.GRID)
        Me.SplitGRID.Panel1.Padding = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.SplitGRID.Panel1MinSize = 75
        '
        'SplitGRID.Panel2
        '
        Me.SplitGRID.Panel2.Controls.Add(Me.SplitONDERGRID)
        Me.SplitGRID.Size = New System.Drawing.Size(882, 579)
        Me.SplitGRID.SplitterDistance = 350
        Me.SplitGRID.SplitterWidth = 1
        Me.SplitGRID.TabIndex = 0
        Me.SplitGRID.TabStop = False
        '
        'ZoekPb
        '
        Me.ZoekPb.BackColor = System.Drawing.Color.Transparent
        Me.ZoekPb.BackgroundImage = CType(resources.GetObject("ZoekPb.BackgroundImage"), System.Drawing.Image)
        Me.ZoekPb.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ZoekPb.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZoekPb.Location = New System.Drawing.Point(490, 1)
        Me.ZoekPb.Name = "ZoekPb"
        Me.ZoekPb.Size = New System.Drawing.Size(16, 16)
        Me.ZoekPb.TabIndex = 47
        Me.ZoekPb.TabStop = False
        '
        'ZoekVbLbl
        '
        Me.ZoekVbLbl.AutoSize = True
        Me.ZoekVbLbl.BackColor = System.Drawing.Color.Transparent
        Me.ZoekVbLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZoekVbLbl.ForeColor = System.Drawing.Color.LightSalmon
        Me.ZoekVbLbl.Location = New System.Drawing.Point(313, 3)
        Me.ZoekVbLbl.Name = "ZoekVbLbl"
        Me.ZoekVbLbl.Size = New System.Drawing.Size(130, 13)
        Me.ZoekVbLbl.TabIndex = 46
        Me.ZoekVbLbl.Text = "search [ text ] ...   ( ctrl - f )"
        '
        'ZoekTb
        '
        Me.ZoekTb.AcceptsReturn = True
        Me.ZoekTb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ZoekTb.Location = New System.Drawing.Point(311, 1)
        Me.ZoekTb.Name = "ZoekTb"
        Me.ZoekTb.Size = New System.Drawing.Size(200, 20)
        Me.ZoekTb.TabIndex = 45
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "selected e-mail files: "
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderPanel.Controls.Add(Me.StreepjeLbl)
        Me.HeaderPanel.Controls.Add(Me.AttachList)
        Me.HeaderPanel.Controls.Add(Me.AttachPb)
        Me.HeaderPanel.Controls.Add(Me.NepTb)
        Me.HeaderPanel.Controls.Add(Me.SubjLb)
        Me.HeaderPanel.Controls.Add(Me.BccLb)
        Me.HeaderPanel.Controls.Add(Me.CcLb)
        Me.HeaderPanel.Controls.Add(Me.ToLb)
        Me.HeaderPanel.Controls.Add(Me.PanelKruisjes)
        Me.HeaderPanel.Controls.Add(Me.SubjPb)
        Me.HeaderPanel.Controls.Add(Me.BccPb)
        Me.HeaderPanel.Controls.Add(Me.CcPb)
        Me.HeaderPanel.Controls.Add(Me.ToPb)
        Me.HeaderPanel.Controls.Add(Me.FromList)
        Me.HeaderPanel.Controls.Add(Me.Lijnlbl3)
        Me.HeaderPanel.Controls.Add(Me.VbLabel)
        Me.HeaderPanel.Controls.Add(Me.LijnLbl2)
        Me.HeaderPanel.Controls.Add(Me.LijnLbl1)
        Me.HeaderPanel.Controls.Add(Me.HeaderLabelPanel)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 20)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(882, 330)
        Me.HeaderPanel.TabIndex = 43
        Me.HeaderPanel.Visible = False
        '
        'StreepjeLbl
        '
        Me.StreepjeLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StreepjeLbl.Location = New System.Drawing.Point(548, 310)
        Me.StreepjeLbl.Name = "StreepjeLbl"
        Me.StreepjeLbl.Size = New System.Drawing.Size(80, 1)
        Me.StreepjeLbl.TabIndex = 84
        Me.StreepjeLbl.Visible = False
        '
        'AttachList
        '
        Me.AttachList.AllowDrop = True
        Me.AttachList.BackColor = System.Drawing.Color.PaleTurquoise
        Me.AttachList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.AttachList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.AttachList.ContextMenuStrip = Me.ContextMenuStrip2
        Me.AttachList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AttachList.ForeColor = System.Drawing.Color.Black
        Me.AttachList.FullRowSelect = True
        Me.AttachList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.AttachList.HideSelection = False
        Me.AttachList.LabelWrap = False
        Me.AttachList.Location = New System.Drawing.Point(52, 295)
        Me.AttachList.Name = "AttachList"
        Me.AttachList.Scrollable = False
        Me.AttachList.Size = New System.Drawing.Size(853, 34)
        Me.AttachList.TabIndex = 83
        Me.AttachList.TabStop = False
        Me.AttachList.UseCompatibleStateImageBehavior = False
        Me.AttachList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "file"
        Me.ColumnHeader1.Width = 600
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "size"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 80
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem1, Me.RemoveItemToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(212, 48)
        '
        'OpenToolStripMenuItem1
        '
        Me.OpenToolStripMenuItem1.Name = "OpenToolStripMenuItem1"
        Me.OpenToolStripMenuItem1.ShortcutKeyDisplayString = "Dbl Click"
        Me.OpenToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.OpenToolStripMenuItem1.Text = "open / show"
        '
        'RemoveItemToolStripMenuItem
        '
        Me.RemoveItemToolStripMenuItem.Name = "RemoveItemToolStripMenuItem"
        Me.RemoveItemToolStripMenuItem.ShortcutKeyDisplayString = "Del"
        Me.RemoveItemToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.RemoveItemToolStripMenuItem.Text = "remove selected item"
        '
        'AttachPb
        '
        Me.AttachPb.BackColor = System.Drawing.Color.Ivory
        Me.AttachPb.Dock = System.Windows.Forms.DockStyle.Top
        Me.AttachPb.Location = New System.Drawing.Point(52, 143)
        Me.AttachPb.Name = "AttachPb"
        Me.AttachPb.Padding = New System.Windows.Forms.Padding(1)
        Me.AttachPb.Size = New System.Drawing.Size(830, 36)
        Me.AttachPb.TabIndex = 82
        Me.AttachPb.TabStop = False
        '
        'NepTb
        '
        Me.NepTb.BackColor = System.Drawing.Color.GreenYellow
        Me.NepTb.ForeColor = System.Drawing.Color.Black
        Me.NepTb.Location = New System.Drawing.Point(0, -50)
        Me.NepTb.Multiline = True
        Me.NepTb.Name = "NepTb"
        Me.NepTb.Size = New System.Drawing.Size(81, 20)
        Me.NepTb.TabIndex = 80
        Me.NepTb.TabStop = False
        '
        'SubjLb
        '
        Me.SubjLb.BackColor = System.Drawing.Color.PaleTurquoise
        Me.SubjLb.Location = New System.Drawing.Point(52, 271)
        Me.SubjLb.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.SubjLb.Name = "SubjLb"
        Me.SubjLb.Padding = New System.Windows.Forms.Padding(1)
        Me.SubjLb.Size = New System.Drawing.Size(588, 20)
        Me.SubjLb.TabIndex = 78
        Me.SubjLb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BccLb
        '
        Me.BccLb.BackColor = System.Drawing.Color.PaleTurquoise
        Me.BccLb.Location = New System.Drawing.Point(52, 251)
        Me.BccLb.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BccLb.Name = "BccLb"
        Me.BccLb.Padding = New System.Windows.Forms.Padding(1)
        Me.BccLb.Size = New System.Drawing.Size(588, 20)
        Me.BccLb.TabIndex = 77
        Me.BccLb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CcLb
        '
        Me.CcLb.BackColor = System.Drawing.Color.PaleTurquoise
        Me.CcLb.Location = New System.Drawing.Point(52, 231)
        Me.CcLb.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.CcLb.Name = "CcLb"
        Me.CcLb.Padding = New System.Windows.Forms.Padding(1)
        Me.CcLb.Size = New System.Drawing.Size(588, 20)
        Me.CcLb.TabIndex = 76
        Me.CcLb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToLb
        '
        Me.ToLb.BackColor = System.Drawing.Color.PaleTurquoise
        Me.ToLb.Location = New System.Drawing.Point(52, 211)
        Me.ToLb.Margin = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.ToLb.Name = "ToLb"
        Me.ToLb.Padding = New System.Windows.Forms.Padding(1)
        Me.ToLb.Size = New System.Drawing.Size(588, 20)
        Me.ToLb.TabIndex = 75
        Me.ToLb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelKruisjes
        '
        Me.PanelKruisjes.Controls.Add(Me.KruisjeLeesbevestiging)
        Me.PanelKruisjes.Controls.Add(Me.KruisjePrio)
        Me.PanelKruisjes.Controls.Add(Me.AttachButton)
        Me.PanelKruisjes.Controls.Add(Me.AttachmentsLabel)
        Me.PanelKruisjes.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelKruisjes.Location = New System.Drawing.Point(52, 108)
        Me.PanelKruisjes.Name = "PanelKruisjes"
        Me.PanelKruisjes.Size = New System.Drawing.Size(830, 35)
        Me.PanelKruisjes.TabIndex = 74
        '
        'KruisjeLeesbevestiging
        '
        Me.KruisjeLeesbevestiging.AutoSize = True
        Me.KruisjeLeesbevestiging.BackColor = System.Drawing.Color.PaleTurquoise
        Me.KruisjeLeesbevestiging.Cursor = System.Windows.Forms.Cursors.Hand
        Me.KruisjeLeesbevestiging.Dock = System.Windows.Forms.DockStyle.Left
        Me.KruisjeLeesbevestiging.ForeColor = System.Drawing.Color.DodgerBlue
        Me.KruisjeLeesbevestiging.Location = New System.Drawing.Point(382, 0)
        Me.KruisjeLeesbevestiging.Name = "KruisjeLeesbevestiging"
        Me.KruisjeLeesbevestiging.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.KruisjeLeesbevestiging.Size = New System.Drawing.Size(182, 35)
        Me.KruisjeLeesbevestiging.TabIndex = 71
        Me.KruisjeLeesbevestiging.TabStop = False
        Me.KruisjeLeesbevestiging.Text = "request notification of receipt"
        Me.KruisjeLeesbevestiging.UseVisualStyleBackColor = False
        '
        'KruisjePrio
        '
        Me.KruisjePrio.AutoSize = True
        Me.KruisjePrio.BackColor = System.Drawing.Color.PaleTurquoise
        Me.KruisjePrio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.KruisjePrio.Dock = System.Windows.Forms.DockStyle.Left
        Me.KruisjePrio.ForeColor = System.Drawing.Color.DodgerBlue
        Me.KruisjePrio.Location = New System.Drawing.Point(283, 0)
        Me.KruisjePrio.Name = "KruisjePrio"
        Me.KruisjePrio.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.KruisjePrio.Size = New System.Drawing.Size(99, 35)
        Me.KruisjePrio.TabIndex = 70
        Me.KruisjePrio.TabStop = False
        Me.KruisjePrio.Text = "high priority"
        Me.KruisjePrio.UseVisualStyleBackColor = False
        '
        'AttachButton
        '
        Me.AttachButton.BackColor = System.Drawing.Color.PaleTurquoise
        Me.AttachButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AttachButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AttachButton.ForeColor = System.Drawing.Color.DodgerBlue
        Me.AttachButton.Location = New System.Drawing.Point(0, 2)
        Me.AttachButton.Name = "AttachButton"
        Me.AttachButton.Size = New System.Drawing.Size(117, 29)
        Me.AttachButton.TabIndex = 69
        Me.AttachButton.TabStop = False
        Me.AttachButton.Text = "select attachment(s)"
        Me.AttachButton.UseVisualStyleBackColor = False
        '
        'AttachmentsLabel
        '
        Me.AttachmentsLabel.BackColor = System.Drawing.Color.PaleTurquoise
        Me.AttachmentsLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.AttachmentsLabel.ForeColor = System.Drawing.Color.DodgerBlue
        Me.AttachmentsLabel.Location = New System.Drawing.Point(0, 0)
        Me.AttachmentsLabel.Name = "AttachmentsLabel"
        Me.AttachmentsLabel.Padding = New System.Windows.Forms.Padding(125, 3, 30, 2)
        Me.AttachmentsLabel.Size = New System.Drawing.Size(283, 35)
        Me.AttachmentsLabel.TabIndex = 68
        Me.AttachmentsLabel.Text = "...or drag and drop files   into the box below..."
        Me.AttachmentsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SubjPb
        '
        Me.SubjPb.BackColor = System.Drawing.Color.Ivory
        Me.SubjPb.Dock = System.Windows.Forms.DockStyle.Top
        Me.SubjPb.Location = New System.Drawing.Point(52, 87)
        Me.SubjPb.Name = "SubjPb"
        Me.SubjPb.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.SubjPb.Size = New System.Drawing.Size(830, 21)
        Me.SubjPb.TabIndex = 73
        Me.SubjPb.TabStop = False
        '
        'BccPb
        '
        Me.BccPb.BackColor = System.Drawing.Color.Ivory
        Me.BccPb.Dock = System.Windows.Forms.DockStyle.Top
        Me.BccPb.Location = New System.Drawing.Point(52, 66)
        Me.BccPb.Name = "BccPb"
        Me.BccPb.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BccPb.Size = New System.Drawing.Size(830, 21)
        Me.BccPb.TabIndex = 72
        Me.BccPb.TabStop = False
        '
        'CcPb
        '
        Me.CcPb.BackColor = System.Drawing.Color.Ivory
        Me.CcPb.Dock = System.Windows.Forms.DockStyle.Top
        Me.CcPb.Location = New System.Drawing.Point(52, 45)
        Me.CcPb.Name = "CcPb"
        Me.CcPb.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.CcPb.Size = New System.Drawing.Size(830, 21)
        Me.CcPb.TabIndex = 71
        Me.CcPb.TabStop = False
        '
        'ToPb
        '
        Me.ToPb.BackColor = System.Drawing.Color.Ivory
        Me.ToPb.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToPb.Location = New System.Drawing.Point(52, 24)
        Me.ToPb.Name = "ToPb"
        Me.ToPb.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.ToPb.Size = New System.Drawing.Size(830, 21)
        Me.ToPb.TabIndex = 70
        Me.ToPb.TabStop = False
        '
        'FromList
        '
        Me.FromList.AutoCompleteCustomSource.AddRange(New String() {"user.one@mailbox.example", "office@lawfirm.example", "owner@lawfirm.example", "freight@lawfirm.example", "newuser@webmail.example", "someone@webmail2.example", "info@freight.example", "owner@freight.example", "owner_forward@freight.example"})
        Me.FromList.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.FromList.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.FromList.BackColor = System.Drawing.Color.PaleTurquoise
        Me.FromList.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FromList.Dock = System.Windows.Forms.DockStyle.Top
        Me.FromList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FromList.ForeColor = System.Drawing.Color.Black
        Me.FromList.FormattingEnabled = True
        Me.FromList.IntegralHeight = False
        Me.FromList.Location = New System.Drawing.Point(52, 3)
        Me.FromList.Name = "FromList"
        Me.FromList.Size = New System.Drawing.Size(830, 21)
        Me.FromList.TabIndex = 63
        Me.FromList.TabStop = False
        '
        'Lijnlbl3
        '
        Me.Lijnlbl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Lijnlbl3.Location = New System.Drawing.Point(52, 2)
        Me.Lijnlbl3.Name = "Lijnlbl3"
        Me.Lijnlbl3.Size = New System.Drawing.Size(830, 1)
        Me.Lijnlbl3.TabIndex = 61
        '
        'VbLabel
        '
        Me.VbLabel.AutoSize = True
        Me.VbLabel.Location = New System.Drawing.Point(56, 145)
        Me.VbLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.VbLabel.Name = "VbLabel"
        Me.VbLabel.Size = New System.Drawing.Size(81, 13)
        Me.VbLabel.TabIndex = 60
        Me.VbLabel.Text = "VoorbeeldLabel"
        Me.VbLabel.Visible = False
        '
        'LijnLbl2
        '
        Me.LijnLbl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.LijnLbl2.Location = New System.Drawing.Point(52, 1)
        Me.LijnLbl2.Name = "LijnLbl2"
        Me.LijnLbl2.Size = New System.Drawing.Size(830, 1)
        Me.LijnLbl2.TabIndex = 53
        '
        'LijnLbl1
        '
        Me.LijnLbl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LijnLbl1.Location = New System.Drawing.Point(52, 0)
        Me.LijnLbl1.Name = "LijnLbl1"
        Me.LijnLbl1.Size = New System.Drawing.Size(830, 1)
        Me.LijnLbl1.TabIndex = 51
        '
        'HeaderLabelPanel
        '
        Me.HeaderLabelPanel.Controls.Add(Me.AttachLabel)
        Me.HeaderLabelPanel.Controls.Add(Me.SubjLabel)
        Me.HeaderLabelPanel.Controls.Add(Me.BccLabel)
        Me.HeaderLabelPanel.Controls.Add(Me.CcLabel)
        Me.HeaderLabelPanel.Controls.Add(Me.ToLabel)
        Me.HeaderLabelPanel.Controls.Add(Me.FromLabel)
        Me.HeaderLabelPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.HeaderLabelPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderLabelPanel.Name = "HeaderLabelPanel"
        Me.HeaderLabelPanel.Size = New System.Drawing.Size(52, 330)
        Me.HeaderLabelPanel.TabIndex = 12
        '
        'AttachLabel
        '
        Me.AttachLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AttachLabel.ForeColor = System.Drawing.Color.DodgerBlue
        Me.AttachLabel.Location = New System.Drawing.Point(3, 141)
        Me.AttachLabel.Name = "AttachLabel"
        Me.AttachLabel.Size = New System.Drawing.Size(48, 17)
        Me.AttachLabel.TabIndex = 20
        Me.AttachLabel.Text = "attach:"
        Me.AttachLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SubjLabel
        '
        Me.SubjLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubjLabel.ForeColor = System.Drawing.Color.DodgerBlue
        Me.SubjLabel.Location = New System.Drawing.Point(18, 87)
        Me.SubjLabel.Name = "SubjLabel"
        Me.SubjLabel.Size = New System.Drawing.Size(34, 17)
        Me.SubjLabel.TabIndex = 19
        Me.SubjLabel.Text = "subj:"
        Me.SubjLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BccLabel
        '
        Me.BccLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BccLabel.ForeColor = System.Drawing.Color.DodgerBlue
        Me.BccLabel.Location = New System.Drawing.Point(19, 66)
        Me.BccLabel.Name = "BccLabel"
        Me.BccLabel.Size = New System.Drawing.Size(32, 17)
        Me.BccLabel.TabIndex = 18
        Me.BccLabel.Text = "bcc:"
        Me.BccLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CcLabel
        '
        Me.CcLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CcLabel.ForeColor = System.Drawing.Color.DodgerBlue
        Me.CcLabel.Location = New System.Drawing.Point(26, 45)
        Me.CcLabel.Name = "CcLabel"
        Me.CcLabel.Size = New System.Drawing.Size(25, 17)
        Me.CcLabel.TabIndex = 17
        Me.CcLabel.Text = "cc:"
        Me.CcLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToLabel
        '
        Me.ToLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToLabel.ForeColor = System.Drawing.Color.DodgerBlue
        Me.ToLabel.Location = New System.Drawing.Point(29, 24)
        Me.ToLabel.Name = "ToLabel"
        Me.ToLabel.Size = New System.Drawing.Size(22, 17)
        Me.ToLabel.TabIndex = 16
        Me.ToLabel.Text = "to:"
        Me.ToLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FromLabel
        '
        Me.FromLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FromLabel.ForeColor = System.Drawing.Color.DodgerBlue
        Me.FromLabel.Location = New System.Drawing.Point(17, 2)
        Me.FromLabel.Name = "FromLabel"
        Me.FromLabel.Size = New System.Drawing.Size(35, 21)
        Me.FromLabel.TabIndex = 15
        Me.FromLabel.Text = "from:"
        Me.FromLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PinPb4OW
        '
        Me.PinPb4OW.BackColor = System.Drawing.Color.Transparent
        Me.PinPb4OW.BackgroundImage = CType(resources.GetObject("PinPb4OW.BackgroundImage"), System.Drawing.Image)
        Me.PinPb4OW.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PinPb4OW.ErrorImage = Nothing
        Me.PinPb4OW.ImageLocation = ""
        Me.PinPb4OW.Location = New System.Drawing.Point(640, 0)
        Me.PinPb4OW.Margin = New System.Windows.Forms.Padding(0)
        Me.PinPb4OW.MinimumSize = New System.Drawing.Size(25, 19)
        Me.PinPb4OW.Name = "PinPb4OW"
        Me.PinPb4OW.Size = New System.Drawing.Size(25, 19)
        Me.PinPb4OW.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PinPb4OW.TabIndex = 42
        Me.PinPb4OW.TabStop = False
        '
        'GRID
        '
        Me.GRID.AllowDrop = True
        Me.GRID.AllowUserToAddRows = False
        Me.GRID.AllowUserToDeleteRows = False
        Me.GRID.AllowUserToOrderColumns = True
        Me.GRID.AllowUserToResizeRows = False
        Me.GRID.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.GRID.BackgroundColor = System.Drawing.Color.Ivory
        Me.GRID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GRID.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DarkGoldenrod
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Red
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GRID.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GRID.ColumnHeadersHeight = 19
        Me.GRID.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GRID.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.file, Me.prio, Me.bijl, Me.afz, Me.aan, Me.odw, Me.dt, Me.leesbev, Me.antw, Me.read, Me.eigen})
        Me.GRID.ContextMenuStrip = Me.ContextMenuStrip1
        Me.GRID.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Ivory
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.DarkGoldenrod
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Coral
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Ivory
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GRID.DefaultCellStyle = DataGridViewCellStyle2
        Me.GRID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRID.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        ' Mono's grid edits a cell clicked a second time whatever the EditMode; ReadOnly stops that.
        Me.GRID.ReadOnly = True
        Me.GRID.EnableHeadersVisualStyles = False
        Me.GRID.Location = New System.Drawing.Point(0, 20)
        Me.GRID.Margin = New System.Windows.Forms.Padding(3, 3, 3, 8)
        Me.GRID.Name = "GRID"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GRID.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.GRID.RowHeadersVisible = False
        Me.GRID.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GRID.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GRID.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GRID.Size = New System.Drawing.Size(882, 330)
        Me.GRID.TabIndex = 0
        '
        'file
        '
        Me.file.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.file.FillWeight = 1.0!
        Me.file.Frozen = True
        Me.file.HeaderText = "filename"
        Me.file.Name = "file"
        Me.file.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.file.ToolTipText = "name of the emailfile"
        Me.file.Visible = False
        '
        'prio
        '
        Me.prio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.prio.DefaultCellStyle = DataGridViewCellStyle4
        Me.prio.FillWeight = 30.0!
        Me.prio.HeaderText = "prio"
        Me.prio.MinimumWidth = 30
        Me.prio.Name = "prio"
        Me.prio.ToolTipText = "priority or importance"
        Me.prio.Width = 77
        '
        'bijl
        '
        Me.bijl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = Nothing
        DataGridViewCellStyle5.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.bijl.DefaultCellStyle = DataGridViewCellStyle5
        Me.bijl.FillWeight = 40.0!
        Me.bijl.HeaderText = "attach"
        Me.bijl.MinimumWidth = 40
        Me.bijl.Name = "bijl"
        Me.bijl.ToolTipText = "number of attachments (in new messages are images included)"
        Me.bijl.Width = 76
        '
        'afz
        '
        Me.afz.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.afz.FillWeight = 150.0!
        Me.afz.HeaderText = "from"
        Me.afz.MinimumWidth = 150
        Me.afz.Name = "afz"
        Me.afz.ToolTipText = "sender"
        '
        'aan
        '
        Me.aan.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.aan.FillWeight = 125.0!
        Me.aan.HeaderText = "to"
        Me.aan.MinimumWidth = 125
        Me.aan.Name = "aan"
        Me.aan.ToolTipText = "primary recipient(s)"
        '
        'odw
        '
        Me.odw.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.odw.FillWeight = 140.0!
        Me.odw.HeaderText = "subject"
        Me.odw.MinimumWidth = 140
        Me.odw.Name = "odw"
        Me.odw.ToolTipText = "subject of the message"
        '
        'dt
        '
        Me.dt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Format = "ddd  d-M-yyyy   H:mm"
        DataGridViewCellStyle6.NullValue = "?"
        Me.dt.DefaultCellStyle = DataGridViewCellStyle6
        Me.dt.FillWeight = 120.0!
        Me.dt.HeaderText = "date / time"
        Me.dt.MinimumWidth = 120
        Me.dt.Name = "dt"
        ' Mono's grid sorts a column by its cells' text unless its ValueType is Date.
        Me.dt.CellTemplate.ValueType = GetType(Date)
        Me.dt.ToolTipText = "date / time on which message is sent"
        Me.dt.Width = 120
        '
        'leesbev
        '
        Me.leesbev.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.leesbev.DefaultCellStyle = DataGridViewCellStyle7
        Me.leesbev.FillWeight = 30.0!
        Me.leesbev.HeaderText = "notif"
        Me.leesbev.MinimumWidth = 30
        Me.leesbev.Name = "leesbev"
        Me.leesbev.ToolTipText = "disposition notification requested for ... / prepared at ... / sent at ..."
        Me.leesbev.Width = 30
        '
        'antw
        '
        Me.antw.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.antw.FillWeight = 30.0!
        Me.antw.HeaderText = "reply"
        Me.antw.MinimumWidth = 30
        Me.antw.Name = "antw"
        Me.antw.ToolTipText = "reply-message sent at ..."
        Me.antw.Width = 30
        '
        'read
        '
        Me.read.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.read.FillWeight = 1.0!
        Me.read.HeaderText = "read"
        Me.read.Name = "read"
        Me.read.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.read.Visible = False
        '
        'eigen
        '
        Me.eigen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.eigen.FillWeight = 1.0!
        Me.eigen.HeaderText = "eigen"
        Me.eigen.Name = "eigen"
        Me.eigen.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.eigen.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.OpenNewEmailAccountToolStripMenuItem, Me.OpenNewSubDirectoryToolStripMenuItem, Me.ChangeNameToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ChangePropertiesToolStripMenuItem, Me.DeleteSelectedEmailsToolStripMenuItem, Me.DeleteTheRightclickedEmailToolStripMenuItem, Me.CheckForNewEmailNowToolStripMenuItem, Me.OpenInPopupwindowToolStripMenuItem, Me.EditThisConceptToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(247, 268)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeyDisplayString = "Click"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.OpenToolStripMenuItem.Text = "select / open"
        '
        'OpenNewEmailAccountToolStripMenuItem
        '
        Me.OpenNewEmailAccountToolStripMenuItem.Name = "OpenNewEmailAccountToolStripMenuItem"
        Me.OpenNewEmailAccountToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.OpenNewEmailAccountToolStripMenuItem.Text = "add an e-mail account"
        '
        'OpenNewSubDirectoryToolStripMenuItem
        '
        Me.OpenNewSubDirectoryToolStripMenuItem.Name = "OpenNewSubDirectoryToolStripMenuItem"
        Me.OpenNewSubDirectoryToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.OpenNewSubDirectoryToolStripMenuItem.Text = "add subfolder (directory)"
        '
        'ChangeNameToolStripMenuItem
        '
        Me.ChangeNameToolStripMenuItem.Name = "ChangeNameToolStripMenuItem"
        Me.ChangeNameToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ChangeNameToolStripMenuItem.Text = "edit accountproperties"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.DeleteToolStripMenuItem.Text = "change name"
        '
        'ChangePropertiesToolStripMenuItem
        '
        Me.ChangePropertiesToolStripMenuItem.Name = "ChangePropertiesToolStripMenuItem"
        Me.ChangePropertiesToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ChangePropertiesToolStripMenuItem.Text = "delete folder"
        '
        'DeleteSelectedEmailsToolStripMenuItem
        '
        Me.DeleteSelectedEmailsToolStripMenuItem.Name = "DeleteSelectedEmailsToolStripMenuItem"
        Me.DeleteSelectedEmailsToolStripMenuItem.ShortcutKeyDisplayString = "Del"
        Me.DeleteSelectedEmailsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.DeleteSelectedEmailsToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.DeleteSelectedEmailsToolStripMenuItem.Text = "delete selected item(s)"
        '
        'DeleteTheRightclickedEmailToolStripMenuItem
        '
        Me.DeleteTheRightclickedEmailToolStripMenuItem.Name = "DeleteTheRightclickedEmailToolStripMenuItem"
        Me.DeleteTheRightclickedEmailToolStripMenuItem.ShortcutKeyDisplayString = "Del"
        Me.DeleteTheRightclickedEmailToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.DeleteTheRightclickedEmailToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.DeleteTheRightclickedEmailToolStripMenuItem.Text = "delete this item"
        '
        'CheckForNewEmailNowToolStripMenuItem
        '
        Me.CheckForNewEmailNowToolStripMenuItem.Name = "CheckForNewEmailNowToolStripMenuItem"
        Me.CheckForNewEmailNowToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl-Click"
        Me.CheckForNewEmailNowToolStripMenuItem.ShortcutKeys = CType((((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Space) _
            Or System.Windows.Forms.Keys.MButton) _
            Or System.Windows.Forms.Keys.RButton), System.Windows.Forms.Keys)
        Me.CheckForNewEmailNowToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.CheckForNewEmailNowToolStripMenuItem.Text = "check for new e-mail now!"
        '
        'OpenInPopupwindowToolStripMenuItem
        '
        Me.OpenInPopupwindowToolStripMenuItem.DoubleClickEnabled = True
        Me.OpenInPopupwindowToolStripMenuItem.Name = "OpenInPopupwindowToolStripMenuItem"
        Me.OpenInPopupwindowToolStripMenuItem.ShortcutKeyDisplayString = "Dbl Click"
        Me.OpenInPopupwindowToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.OpenInPopupwindowToolStripMenuItem.Text = "open mail in new window"
        '
        'EditThisConceptToolStripMenuItem
        '
        Me.EditThisConceptToolStripMenuItem.Name = "EditThisConceptToolStripMenuItem"
        Me.EditThisConceptToolStripMenuItem.ShortcutKeyDisplayString = "Dbl Click"
        Me.EditThisConceptToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.EditThisConceptToolStripMenuItem.Text = "open in edit/send-window"
        '
        'SplitONDERGRID
        '
        Me.SplitONDERGRID.BackColor = System.Drawing.Color.Transparent
        Me.SplitONDERGRID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitONDERGRID.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitONDERGRID.IsSplitterFixed = True
        Me.SplitONDERGRID.Location = New System.Drawing.Point(0, 0)
        Me.SplitONDERGRID.Name = "SplitONDERGRID"
        Me.SplitONDERGRID.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitONDERGRID.Panel1
        '
        Me.SplitONDERGRID.Panel1.Controls.Add(Me.LblTEXTview)
        Me.SplitONDERGRID.Panel1.Controls.Add(Me.LblHTMLview)
        Me.SplitONDERGRID.Panel1.Controls.Add(Me.PinPb3OW)
        Me.SplitONDERGRID.Panel1.Padding = New System.Windows.Forms.Padding(0, 30, 0, 0)
        Me.SplitONDERGRID.Panel1MinSize = 20
        '
        'SplitONDERGRID.Panel2
        '
        Me.SplitONDERGRID.Panel2.Controls.Add(Me.SplitRTBenWB)
        Me.SplitONDERGRID.Size = New System.Drawing.Size(882, 228)
        Me.SplitONDERGRID.SplitterDistance = 25
        Me.SplitONDERGRID.SplitterWidth = 1
        Me.SplitONDERGRID.TabIndex = 0
        Me.SplitONDERGRID.TabStop = False
        '
        'LblTEXTview
        '
        Me.LblTEXTview.AutoSize = True
        Me.LblTEXTview.BackColor = System.Drawing.Color.DarkGoldenrod
        Me.LblTEXTview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblTEXTview.ForeColor = System.Drawing.Color.Ivory
        Me.LblTEXTview.Location = New System.Drawing.Point(354, 3)
        Me.LblTEXTview.Name = "LblTEXTview"
        Me.LblTEXTview.Size = New System.Drawing.Size(182, 15)
        Me.LblTEXTview.TabIndex = 41
        Me.LblTEXTview.Text = "PLAIN TEXT - view    /    e-mail data"
        Me.LblTEXTview.Visible = False
        '
        'LblHTMLview
        '
        Me.LblHTMLview.AutoSize = True
        Me.LblHTMLview.BackColor = System.Drawing.Color.DarkGoldenrod
        Me.LblHTMLview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblHTMLview.ForeColor = System.Drawing.Color.Ivory
        Me.LblHTMLview.Location = New System.Drawing.Point(10, 3)
        Me.LblHTMLview.Name = "LblHTMLview"
        Me.LblHTMLview.Size = New System.Drawing.Size(70, 15)
        Me.LblHTMLview.TabIndex = 40
        Me.LblHTMLview.Text = "HTML - view"
        Me.LblHTMLview.Visible = False
        '
        'PinPb3OW
        '
        Me.PinPb3OW.BackColor = System.Drawing.Color.Transparent
        Me.PinPb3OW.BackgroundImage = CType(resources.GetObject("PinPb3OW.BackgroundImage"), System.Drawing.Image)
        Me.PinPb3OW.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PinPb3OW.ErrorImage = Nothing
        Me.PinPb3OW.ImageLocation = ""
        Me.PinPb3OW.Location = New System.Drawing.Point(642, 4)
        Me.PinPb3OW.Margin = New System.Windows.Forms.Padding(0)
        Me.PinPb3OW.MinimumSize = New System.Drawing.Size(25, 19)
        Me.PinPb3OW.Name = "PinPb3OW"
        Me.PinPb3OW.Size = New System.Drawing.Size(25, 19)
        Me.PinPb3OW.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PinPb3OW.TabIndex = 39
        Me.PinPb3OW.TabStop = False
        '
        'SplitRTBenWB
        '
        Me.SplitRTBenWB.BackColor = System.Drawing.Color.Transparent
        Me.SplitRTBenWB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitRTBenWB.Location = New System.Drawing.Point(0, 0)
        Me.SplitRTBenWB.Name = "SplitRTBenWB"
        '
        'SplitRTBenWB.Panel1
        '
        Me.SplitRTBenWB.Panel1.Controls.Add(Me.PlusLbl22)
        Me.SplitRTBenWB.Panel1.Controls.Add(Me.PlusLbl11)
        Me.SplitRTBenWB.Panel1.Controls.Add(Me.PlusLbl2)
        Me.SplitRTBenWB.Panel1.Controls.Add(Me.PlusLbl1)
        Me.SplitRTBenWB.Panel1.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        '
        'SplitRTBenWB.Panel2
        '
        Me.SplitRTBenWB.Panel2.Controls.Add(Me.PinPb2)
        Me.SplitRTBenWB.Panel2.Controls.Add(Me.RTB)
        Me.SplitRTBenWB.Panel2MinSize = 250
        Me.SplitRTBenWB.Size = New System.Drawing.Size(882, 202)
        Me.SplitRTBenWB.SplitterDistance = 287
        Me.SplitRTBenWB.SplitterWidth = 1
        Me.SplitRTBenWB.TabIndex = 1
        Me.SplitRTBenWB.TabStop = False
        '
        'PlusLbl22
        '
        Me.PlusLbl22.BackColor = System.Drawing.Color.Gold
        Me.PlusLbl22.ContextMenuStrip = Me.ContextMenuStrip2
        Me.PlusLbl22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PlusLbl22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlusLbl22.ForeColor = System.Drawing.Color.Maroon
        Me.PlusLbl22.Location = New System.Drawing.Point(217, 86)
        Me.PlusLbl22.Margin = New System.Windows.Forms.Padding(0)
        Me.PlusLbl22.Name = "PlusLbl22"
        Me.PlusLbl22.Size = New System.Drawing.Size(27, 25)
        Me.PlusLbl22.TabIndex = 5
        Me.PlusLbl22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PlusLbl22.Visible = False
        '
        'PlusLbl11
        '
        Me.PlusLbl11.BackColor = System.Drawing.Color.Gold
        Me.PlusLbl11.ContextMenuStrip = Me.ContextMenuStrip2
        Me.PlusLbl11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PlusLbl11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlusLbl11.ForeColor = System.Drawing.Color.Maroon
        Me.PlusLbl11.Location = New System.Drawing.Point(197, 37)
        Me.PlusLbl11.Margin = New System.Windows.Forms.Padding(0)
        Me.PlusLbl11.Name = "PlusLbl11"
        Me.PlusLbl11.Size = New System.Drawing.Size(27, 25)
        Me.PlusLbl11.TabIndex = 4
        Me.PlusLbl11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PlusLbl11.Visible = False
        '
        'PlusLbl2
        '
        Me.PlusLbl2.BackColor = System.Drawing.Color.Chartreuse
        Me.PlusLbl2.ContextMenuStrip = Me.ContextMenuStrip2
        Me.PlusLbl2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PlusLbl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlusLbl2.ForeColor = System.Drawing.Color.Maroon
        Me.PlusLbl2.Location = New System.Drawing.Point(177, 86)
        Me.PlusLbl2.Margin = New System.Windows.Forms.Padding(0)
        Me.PlusLbl2.Name = "PlusLbl2"
        Me.PlusLbl2.Size = New System.Drawing.Size(19, 19)
        Me.PlusLbl2.TabIndex = 3
        Me.PlusLbl2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PlusLbl2.Visible = False
        '
        'PlusLbl1
        '
        Me.PlusLbl1.BackColor = System.Drawing.Color.Chartreuse
        Me.PlusLbl1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.PlusLbl1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PlusLbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PlusLbl1.ForeColor = System.Drawing.Color.Maroon
        Me.PlusLbl1.Location = New System.Drawing.Point(157, 37)
        Me.PlusLbl1.Margin = New System.Windows.Forms.Padding(0)
        Me.PlusLbl1.Name = "PlusLbl1"
        Me.PlusLbl1.Size = New System.Drawing.Size(19, 19)
        Me.PlusLbl1.TabIndex = 2
        Me.PlusLbl1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PlusLbl1.Visible = False
        '
        'PinPb2
        '
        Me.PinPb2.BackColor = System.Drawing.Color.Transparent
        Me.PinPb2.BackgroundImage = CType(resources.GetObject("PinPb2.BackgroundImage"), System.Drawing.Image)
        Me.PinPb2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PinPb2.ErrorImage = Nothing
        Me.PinPb2.ImageLocation = ""
        Me.PinPb2.Location = New System.Drawing.Point(46, 3)
        Me.PinPb2.Margin = New System.Windows.Forms.Padding(0)
        Me.PinPb2.MinimumSize = New System.Drawing.Size(19, 25)
        Me.PinPb2.Name = "PinPb2"
        Me.PinPb2.Size = New System.Drawing.Size(25, 25)
        Me.PinPb2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PinPb2.TabIndex = 37
        Me.PinPb2.TabStop = False
        '
        'RTB
        '
        Me.RTB.BackColor = System.Drawing.Color.White
        Me.RTB.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RTB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RTB.ForeColor = System.Drawing.Color.Black
        Me.RTB.Location = New System.Drawing.Point(0, 0)
        Me.RTB.Name = "RTB"
        Me.RTB.ReadOnly = True
        Me.RTB.ShowSelectionMargin = True
        Me.RTB.Size = New System.Drawing.Size(594, 202)
        Me.RTB.TabIndex = 36
        Me.RTB.TabStop = False
        Me.RTB.Text = ""
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.GripMargin = New System.Windows.Forms.Padding(2, 2, 2, 0)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLbl1, Me.StatusLbl2, Me.StatusLbl3, Me.StatusExc, Me.PBar, Me.StatusLblExtra})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 607)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1075, 17)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 6
        '
        'StatusLbl1
        '
        Me.StatusLbl1.Margin = New System.Windows.Forms.Padding(-1, 1, 0, 1)
        Me.StatusLbl1.Name = "StatusLbl1"
        Me.StatusLbl1.Size = New System.Drawing.Size(66, 15)
        Me.StatusLbl1.Text = "Welcome..."
        Me.StatusLbl1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'StatusLbl2
        '
        Me.StatusLbl2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.StatusLbl2.Name = "StatusLbl2"
        Me.StatusLbl2.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.StatusLbl2.Size = New System.Drawing.Size(8, 15)
        Me.StatusLbl2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'StatusLbl3
        '
        Me.StatusLbl3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.StatusLbl3.Name = "StatusLbl3"
        Me.StatusLbl3.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.StatusLbl3.Size = New System.Drawing.Size(8, 15)
        Me.StatusLbl3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'StatusExc
        '
        Me.StatusExc.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.StatusExc.Name = "StatusExc"
        Me.StatusExc.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.StatusExc.Size = New System.Drawing.Size(969, 15)
        Me.StatusExc.Spring = True
        Me.StatusExc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'PBar
        '
        Me.PBar.AutoSize = False
        Me.PBar.ForeColor = System.Drawing.Color.GreenYellow
        Me.PBar.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.PBar.MarqueeAnimationSpeed = 20
        Me.PBar.Name = "PBar"
        Me.PBar.Size = New System.Drawing.Size(200, 16)
        Me.PBar.Visible = False
        '
        'StatusLblExtra
        '
        Me.StatusLblExtra.Margin = New System.Windows.Forms.Padding(0, 1, -20, 1)
        Me.StatusLblExtra.Name = "StatusLblExtra"
        Me.StatusLblExtra.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.StatusLblExtra.Size = New System.Drawing.Size(30, 15)
        Me.StatusLblExtra.Text = "      "
        Me.StatusLblExtra.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'PinTimer
        '
        Me.PinTimer.Interval = 200
        '
        'BW
        '
        Me.BW.WorkerReportsProgress = True
        Me.BW.WorkerSupportsCancellation = True
        '
        'ProgressTimer
        '
        Me.ProgressTimer.Interval = 200
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Solid.ico")
        Me.ImageList1.Images.SetKeyName(1, "SolidMetFelGeel.ico")
        Me.ImageList1.Images.SetKeyName(2, "SolidMetFelGeel.gif")
        Me.ImageList1.Images.SetKeyName(3, "PinLGeelSchaduw.ico")
        Me.ImageList1.Images.SetKeyName(4, "PinLGeel.gif")
        Me.ImageList1.Images.SetKeyName(5, "PinLBlauwOWSchaduw.ico")
        Me.ImageList1.Images.SetKeyName(6, "PinLBlauwOW.gif")
        Me.ImageList1.Images.SetKeyName(7, "trash_recyclebin_empty_closed.ico")
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 8000
        Me.ToolTip1.InitialDelay = 1
        Me.ToolTip1.ReshowDelay = 1
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.UseAnimation = False
        '
        'SizeTimer
        '
        Me.SizeTimer.Interval = 20
        '
        'MailTimer
        '
        Me.MailTimer.Interval = 2000
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.PasteToolStripMenuItem, Me.PasteToolStripMenuItem1})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(141, 92)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.ShortcutKeyDisplayString = "Ctrl-X"
        Me.ToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(140, 22)
        Me.ToolStripMenuItem1.Text = "cut"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.ShortcutKeyDisplayString = "Ctrl-C"
        Me.ToolStripMenuItem2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(140, 22)
        Me.ToolStripMenuItem2.Text = "copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl-V"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.PasteToolStripMenuItem.Text = "paste"
        '
        'PasteToolStripMenuItem1
        '
        Me.PasteToolStripMenuItem1.Name = "PasteToolStripMenuItem1"
        Me.PasteToolStripMenuItem1.ShortcutKeyDisplayString = "Del"
        Me.PasteToolStripMenuItem1.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.PasteToolStripMenuItem1.Size = New System.Drawing.Size(140, 22)
        Me.PasteToolStripMenuItem1.Text = "delete"
        '
        'MuisEventLuisterTimer
        '
        Me.MuisEventLuisterTimer.Interval = 1000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Ivory
        Me.ClientSize = New System.Drawing.Size(1075, 624)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitTITELBALK)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.DarkGoldenrod
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(776, 38)
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PaleMail"
        Me.SplitTITELBALK.Panel1.ResumeLayout(False)
        Me.SplitTITELBALK.Panel1.PerformLayout()
        Me.SplitTITELBALK.Panel2.ResumeLayout(False)
        CType(Me.SplitTITELBALK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitTITELBALK.ResumeLayout(False)
        Me.PanelMetAlleKnoppen.ResumeLayout(False)
        Me.PanelMetAlleKnoppen.PerformLayout()
        CType(Me.IcoonPbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitTREE.Panel1.ResumeLayout(False)
        Me.SplitTREE.Panel1.PerformLayout()
        Me.SplitTREE.Panel2.ResumeLayout(False)
        CType(Me.SplitTREE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitTREE.ResumeLayout(False)
        Me.HulpPanelVoorLbl2en3.ResumeLayout(False)
        Me.HulpPanelVoorPict2.ResumeLayout(False)
        CType(Me.PinPb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitBOVENGRID.Panel2.ResumeLayout(False)
        CType(Me.SplitBOVENGRID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitBOVENGRID.ResumeLayout(False)
        Me.SplitGRID.Panel1.ResumeLayout(False)
        Me.SplitGRID.Panel1.PerformLayout()
        Me.SplitGRID.Panel2.ResumeLayout(False)
        CType(Me.SplitGRID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitGRID.ResumeLayout(False)
        CType(Me.ZoekPb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.AttachPb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelKruisjes.ResumeLayout(False)
        Me.PanelKruisjes.PerformLayout()
        CType(Me.SubjPb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BccPb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CcPb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToPb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderLabelPanel.ResumeLayout(False)
        CType(Me.PinPb4OW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.SplitONDERGRID.Panel1.ResumeLayout(False)
        Me.SplitONDERGRID.Panel1.PerformLayout()
        Me.SplitONDERGRID.Panel2.ResumeLayout(False)
        CType(Me.SplitONDERGRID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitONDERGRID.ResumeLayout(False)
        CType(Me.PinPb3OW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitRTBenWB.Panel1.ResumeLayout(False)
        Me.SplitRTBenWB.Panel2.ResumeLayout(False)
        CType(Me.SplitRTBenWB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitRTBenWB.ResumeLayout(False)
        CType(Me.PinPb2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
