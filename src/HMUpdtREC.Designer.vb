Partial Class HMUpdtREC
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HMUpdtREC))
        Me.lblLine = New System.Windows.Forms.Label()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.cmdNew = New System.Windows.Forms.ToolStripButton()
        Me.cmdEdt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdSav = New System.Windows.Forms.ToolStripButton()
        Me.cmdRev = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdDel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPrvw = New System.Windows.Forms.ToolStripButton()
        Me.cmdPrnt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPrntNew = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdExt = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.txtMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.PanelSRB = New System.Windows.Forms.Panel()
        Me.srbpct = New System.Windows.Forms.TextBox()
        Me.srbinvno = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.consincsrb = New System.Windows.Forms.TextBox()
        Me.srbamnt = New System.Windows.Forms.TextBox()
        Me.conswosrb = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtcardchgs = New System.Windows.Forms.Label()
        Me.ttestcharges = New System.Windows.Forms.TextBox()
        Me.txtttestcharges = New System.Windows.Forms.Label()
        Me.consultation = New System.Windows.Forms.TextBox()
        Me.txtconsultation = New System.Windows.Forms.Label()
        Me.surgery_refr = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.insamount = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.netamount = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtcheqbank = New System.Windows.Forms.Label()
        Me.cardbank = New System.Windows.Forms.TextBox()
        Me.cardno = New System.Windows.Forms.TextBox()
        Me.cheqbank = New System.Windows.Forms.TextBox()
        Me.txtcardcd = New System.Windows.Forms.Label()
        Me.collcard = New System.Windows.Forms.TextBox()
        Me.txtcheqcode = New System.Windows.Forms.Label()
        Me.collcash = New System.Windows.Forms.TextBox()
        Me.cheqno = New System.Windows.Forms.TextBox()
        Me.collcheq = New System.Windows.Forms.TextBox()
        Me.txtcashcode = New System.Windows.Forms.Label()
        Me.surgerycode = New System.Windows.Forms.TextBox()
        Me.remainingamount = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.paidamount = New System.Windows.Forms.TextBox()
        Me.discount = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.paymentmode = New System.Windows.Forms.ComboBox()
        Me.tbillamnt = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.surgery_name = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.daycare = New System.Windows.Forms.TextBox()
        Me.txtsurgery_name = New System.Windows.Forms.Label()
        Me.gamount = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.patienteye = New System.Windows.Forms.ComboBox()
        Me.cnicno = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.h_appid = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.updtdate = New System.Windows.Forms.TextBox()
        Me.entrdate = New System.Windows.Forms.TextBox()
        Me.updtuser = New System.Windows.Forms.TextBox()
        Me.entruser = New System.Windows.Forms.TextBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.appid = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tprevdues = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.doctype = New System.Windows.Forms.TextBox()
        Me.receiptno = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.entrydate = New System.Windows.Forms.DateTimePicker()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.islocked = New System.Windows.Forms.Label()
        Me.isCancel = New System.Windows.Forms.Label()
        Me.Test_Refr = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.staffshift = New System.Windows.Forms.ComboBox()
        Me.drname = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.h_mrno = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.patientname = New System.Windows.Forms.TextBox()
        Me.mrno = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.findsrbinvno = New System.Windows.Forms.TextBox()
        Me.findcell = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.finddrname = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.findpatcode = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.findvoch = New System.Windows.Forms.TextBox()
        Me.FindNow = New System.Windows.Forms.Button()
        Me.findpatient = New System.Windows.Forms.TextBox()
        Me.FindGrid = New System.Windows.Forms.DataGridView()
        Me.cmdPrntPS = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSRB.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.FindGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.Navy
        Me.lblLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLine.Location = New System.Drawing.Point(0, 48)
        Me.lblLine.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(1669, 5)
        Me.lblLine.TabIndex = 1
        Me.lblLine.Text = "Label1"
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdNew, Me.cmdEdt, Me.ToolStripSeparator1, Me.cmdSav, Me.cmdRev, Me.ToolStripSeparator2, Me.cmdDel, Me.ToolStripSeparator3, Me.cmdPrvw, Me.cmdPrnt, Me.ToolStripSeparator10, Me.cmdPrntNew, Me.ToolStripSeparator4, Me.cmdPrntPS, Me.ToolStripSeparator5, Me.cmdExt})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip.Size = New System.Drawing.Size(1669, 48)
        Me.ToolStrip.TabIndex = 0
        Me.ToolStrip.TabStop = True
        Me.ToolStrip.Text = "ToolStrip"
        '
        'cmdNew
        '
        Me.cmdNew.Image = CType(resources.GetObject("cmdNew.Image"), System.Drawing.Image)
        Me.cmdNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(51, 45)
        Me.cmdNew.Tag = "F01-08"
        Me.cmdNew.Text = "&New"
        Me.cmdNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdEdt
        '
        Me.cmdEdt.Image = CType(resources.GetObject("cmdEdt.Image"), System.Drawing.Image)
        Me.cmdEdt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdEdt.Name = "cmdEdt"
        Me.cmdEdt.Size = New System.Drawing.Size(46, 45)
        Me.cmdEdt.Text = "&Edit"
        Me.cmdEdt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 48)
        '
        'cmdSav
        '
        Me.cmdSav.Image = CType(resources.GetObject("cmdSav.Image"), System.Drawing.Image)
        Me.cmdSav.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdSav.Name = "cmdSav"
        Me.cmdSav.Size = New System.Drawing.Size(53, 45)
        Me.cmdSav.Tag = "F01-04"
        Me.cmdSav.Text = "&Save"
        Me.cmdSav.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdRev
        '
        Me.cmdRev.Image = CType(resources.GetObject("cmdRev.Image"), System.Drawing.Image)
        Me.cmdRev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRev.Name = "cmdRev"
        Me.cmdRev.Size = New System.Drawing.Size(60, 45)
        Me.cmdRev.Tag = "F01-06"
        Me.cmdRev.Text = "&Undo"
        Me.cmdRev.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 48)
        '
        'cmdDel
        '
        Me.cmdDel.Image = CType(resources.GetObject("cmdDel.Image"), System.Drawing.Image)
        Me.cmdDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(66, 45)
        Me.cmdDel.Tag = "E01-02"
        Me.cmdDel.Text = "&Delete"
        Me.cmdDel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 48)
        '
        'cmdPrvw
        '
        Me.cmdPrvw.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPrvw.ForeColor = System.Drawing.Color.Blue
        Me.cmdPrvw.Image = CType(resources.GetObject("cmdPrvw.Image"), System.Drawing.Image)
        Me.cmdPrvw.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdPrvw.Name = "cmdPrvw"
        Me.cmdPrvw.Size = New System.Drawing.Size(83, 45)
        Me.cmdPrvw.Tag = "F01-07"
        Me.cmdPrvw.Text = "Pre&view"
        Me.cmdPrvw.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdPrnt
        '
        Me.cmdPrnt.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPrnt.ForeColor = System.Drawing.Color.Blue
        Me.cmdPrnt.Image = CType(resources.GetObject("cmdPrnt.Image"), System.Drawing.Image)
        Me.cmdPrnt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdPrnt.Name = "cmdPrnt"
        Me.cmdPrnt.Size = New System.Drawing.Size(57, 45)
        Me.cmdPrnt.Tag = "F01-08"
        Me.cmdPrnt.Text = "&Print"
        Me.cmdPrnt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 48)
        '
        'cmdPrntNew
        '
        Me.cmdPrntNew.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPrntNew.ForeColor = System.Drawing.Color.Blue
        Me.cmdPrntNew.Image = CType(resources.GetObject("cmdPrntNew.Image"), System.Drawing.Image)
        Me.cmdPrntNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdPrntNew.Name = "cmdPrntNew"
        Me.cmdPrntNew.Size = New System.Drawing.Size(100, 45)
        Me.cmdPrntNew.Tag = "F01-08"
        Me.cmdPrntNew.Text = "&Print New"
        Me.cmdPrntNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 48)
        '
        'cmdExt
        '
        Me.cmdExt.Image = CType(resources.GetObject("cmdExt.Image"), System.Drawing.Image)
        Me.cmdExt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdExt.Name = "cmdExt"
        Me.cmdExt.Size = New System.Drawing.Size(59, 45)
        Me.cmdExt.Tag = "F01-03"
        Me.cmdExt.Text = "&Close"
        Me.cmdExt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 1020)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(1669, 30)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'txtMessage
        '
        Me.txtMessage.ForeColor = System.Drawing.Color.Red
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(82, 25)
        Me.txtMessage.Text = "Message"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(127, 34)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(126, 30)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 53)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1669, 657)
        Me.TabControl1.TabIndex = 601
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel5)
        Me.TabPage1.Controls.Add(Me.TabControl2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPage1.Size = New System.Drawing.Size(1661, 624)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Transaction"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.DataGridView1)
        Me.Panel5.Controls.Add(Me.PanelSRB)
        Me.Panel5.Controls.Add(Me.txtcardchgs)
        Me.Panel5.Controls.Add(Me.ttestcharges)
        Me.Panel5.Controls.Add(Me.txtttestcharges)
        Me.Panel5.Controls.Add(Me.consultation)
        Me.Panel5.Controls.Add(Me.txtconsultation)
        Me.Panel5.Controls.Add(Me.surgery_refr)
        Me.Panel5.Controls.Add(Me.Label26)
        Me.Panel5.Controls.Add(Me.Label25)
        Me.Panel5.Controls.Add(Me.insamount)
        Me.Panel5.Controls.Add(Me.Label11)
        Me.Panel5.Controls.Add(Me.netamount)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Controls.Add(Me.txtcheqbank)
        Me.Panel5.Controls.Add(Me.cardbank)
        Me.Panel5.Controls.Add(Me.cardno)
        Me.Panel5.Controls.Add(Me.cheqbank)
        Me.Panel5.Controls.Add(Me.txtcardcd)
        Me.Panel5.Controls.Add(Me.collcard)
        Me.Panel5.Controls.Add(Me.txtcheqcode)
        Me.Panel5.Controls.Add(Me.collcash)
        Me.Panel5.Controls.Add(Me.cheqno)
        Me.Panel5.Controls.Add(Me.collcheq)
        Me.Panel5.Controls.Add(Me.txtcashcode)
        Me.Panel5.Controls.Add(Me.surgerycode)
        Me.Panel5.Controls.Add(Me.remainingamount)
        Me.Panel5.Controls.Add(Me.Label16)
        Me.Panel5.Controls.Add(Me.paidamount)
        Me.Panel5.Controls.Add(Me.discount)
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.paymentmode)
        Me.Panel5.Controls.Add(Me.tbillamnt)
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Controls.Add(Me.surgery_name)
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Controls.Add(Me.daycare)
        Me.Panel5.Controls.Add(Me.txtsurgery_name)
        Me.Panel5.Controls.Add(Me.gamount)
        Me.Panel5.Controls.Add(Me.Label13)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(502, 5)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1155, 614)
        Me.Panel5.TabIndex = 176
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(466, 610)
        Me.DataGridView1.TabIndex = 705
        '
        'PanelSRB
        '
        Me.PanelSRB.BackColor = System.Drawing.Color.AntiqueWhite
        Me.PanelSRB.Controls.Add(Me.srbpct)
        Me.PanelSRB.Controls.Add(Me.srbinvno)
        Me.PanelSRB.Controls.Add(Me.Label35)
        Me.PanelSRB.Controls.Add(Me.consincsrb)
        Me.PanelSRB.Controls.Add(Me.srbamnt)
        Me.PanelSRB.Controls.Add(Me.conswosrb)
        Me.PanelSRB.Controls.Add(Me.Label39)
        Me.PanelSRB.Controls.Add(Me.Label38)
        Me.PanelSRB.Controls.Add(Me.Label37)
        Me.PanelSRB.Controls.Add(Me.Label36)
        Me.PanelSRB.Location = New System.Drawing.Point(709, 44)
        Me.PanelSRB.Name = "PanelSRB"
        Me.PanelSRB.Size = New System.Drawing.Size(322, 172)
        Me.PanelSRB.TabIndex = 700
        '
        'srbpct
        '
        Me.srbpct.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.srbpct.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.srbpct.BackColor = System.Drawing.Color.WhiteSmoke
        Me.srbpct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.srbpct.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.srbpct.Location = New System.Drawing.Point(93, 101)
        Me.srbpct.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.srbpct.MaxLength = 15
        Me.srbpct.Name = "srbpct"
        Me.srbpct.ReadOnly = True
        Me.srbpct.Size = New System.Drawing.Size(69, 30)
        Me.srbpct.TabIndex = 705
        Me.srbpct.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'srbinvno
        '
        Me.srbinvno.BackColor = System.Drawing.Color.Lavender
        Me.srbinvno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.srbinvno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.srbinvno.Location = New System.Drawing.Point(169, 28)
        Me.srbinvno.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.srbinvno.MaxLength = 0
        Me.srbinvno.Name = "srbinvno"
        Me.srbinvno.ReadOnly = True
        Me.srbinvno.Size = New System.Drawing.Size(142, 26)
        Me.srbinvno.TabIndex = 703
        Me.srbinvno.TabStop = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Maroon
        Me.Label35.Location = New System.Drawing.Point(50, 31)
        Me.Label35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(111, 20)
        Me.Label35.TabIndex = 704
        Me.Label35.Text = "SRB Inv No."
        '
        'consincsrb
        '
        Me.consincsrb.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.consincsrb.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.consincsrb.BackColor = System.Drawing.Color.WhiteSmoke
        Me.consincsrb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.consincsrb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.consincsrb.Location = New System.Drawing.Point(169, 135)
        Me.consincsrb.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.consincsrb.MaxLength = 15
        Me.consincsrb.Name = "consincsrb"
        Me.consincsrb.ReadOnly = True
        Me.consincsrb.Size = New System.Drawing.Size(142, 30)
        Me.consincsrb.TabIndex = 702
        Me.consincsrb.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'srbamnt
        '
        Me.srbamnt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.srbamnt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.srbamnt.BackColor = System.Drawing.Color.WhiteSmoke
        Me.srbamnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.srbamnt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.srbamnt.Location = New System.Drawing.Point(169, 101)
        Me.srbamnt.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.srbamnt.MaxLength = 15
        Me.srbamnt.Name = "srbamnt"
        Me.srbamnt.ReadOnly = True
        Me.srbamnt.Size = New System.Drawing.Size(142, 30)
        Me.srbamnt.TabIndex = 701
        Me.srbamnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'conswosrb
        '
        Me.conswosrb.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.conswosrb.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.conswosrb.BackColor = System.Drawing.Color.WhiteSmoke
        Me.conswosrb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.conswosrb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.conswosrb.Location = New System.Drawing.Point(169, 64)
        Me.conswosrb.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.conswosrb.MaxLength = 15
        Me.conswosrb.Name = "conswosrb"
        Me.conswosrb.ReadOnly = True
        Me.conswosrb.Size = New System.Drawing.Size(142, 30)
        Me.conswosrb.TabIndex = 700
        Me.conswosrb.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(20, 142)
        Me.Label39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(141, 20)
        Me.Label39.TabIndex = 699
        Me.Label39.Text = "Inclusive of Tax"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label38.Location = New System.Drawing.Point(10, 106)
        Me.Label38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(69, 20)
        Me.Label38.TabIndex = 698
        Me.Label38.Text = "SRB %"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label37.Location = New System.Drawing.Point(22, 69)
        Me.Label37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(135, 20)
        Me.Label37.TabIndex = 697
        Me.Label37.Text = "Before Tax Rs."
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(129, 3)
        Me.Label36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(100, 20)
        Me.Label36.TabIndex = 696
        Me.Label36.Text = "SRB Panel"
        '
        'txtcardchgs
        '
        Me.txtcardchgs.AutoSize = True
        Me.txtcardchgs.BackColor = System.Drawing.Color.Transparent
        Me.txtcardchgs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcardchgs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtcardchgs.Location = New System.Drawing.Point(474, 563)
        Me.txtcardchgs.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtcardchgs.Name = "txtcardchgs"
        Me.txtcardchgs.Size = New System.Drawing.Size(308, 20)
        Me.txtcardchgs.TabIndex = 689
        Me.txtcardchgs.Text = "To Collect Credit Card Charges Rs."
        '
        'ttestcharges
        '
        Me.ttestcharges.BackColor = System.Drawing.SystemColors.Control
        Me.ttestcharges.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ttestcharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ttestcharges.Location = New System.Drawing.Point(863, 223)
        Me.ttestcharges.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ttestcharges.MaxLength = 0
        Me.ttestcharges.Name = "ttestcharges"
        Me.ttestcharges.ReadOnly = True
        Me.ttestcharges.Size = New System.Drawing.Size(168, 26)
        Me.ttestcharges.TabIndex = 680
        Me.ttestcharges.TabStop = False
        Me.ttestcharges.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtttestcharges
        '
        Me.txtttestcharges.AutoSize = True
        Me.txtttestcharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtttestcharges.Location = New System.Drawing.Point(719, 229)
        Me.txtttestcharges.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtttestcharges.Name = "txtttestcharges"
        Me.txtttestcharges.Size = New System.Drawing.Size(123, 20)
        Me.txtttestcharges.TabIndex = 681
        Me.txtttestcharges.Text = "Total Tests Rs."
        '
        'consultation
        '
        Me.consultation.BackColor = System.Drawing.Color.White
        Me.consultation.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.consultation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.consultation.Location = New System.Drawing.Point(853, 10)
        Me.consultation.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.consultation.MaxLength = 0
        Me.consultation.Name = "consultation"
        Me.consultation.Size = New System.Drawing.Size(168, 26)
        Me.consultation.TabIndex = 9
        Me.consultation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtconsultation
        '
        Me.txtconsultation.AutoSize = True
        Me.txtconsultation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtconsultation.Location = New System.Drawing.Point(717, 16)
        Me.txtconsultation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtconsultation.Name = "txtconsultation"
        Me.txtconsultation.Size = New System.Drawing.Size(132, 20)
        Me.txtconsultation.TabIndex = 679
        Me.txtconsultation.Text = "Consultation Rs."
        '
        'surgery_refr
        '
        Me.surgery_refr.BackColor = System.Drawing.Color.DarkGray
        Me.surgery_refr.Image = CType(resources.GetObject("surgery_refr.Image"), System.Drawing.Image)
        Me.surgery_refr.Location = New System.Drawing.Point(594, 224)
        Me.surgery_refr.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.surgery_refr.Name = "surgery_refr"
        Me.surgery_refr.Size = New System.Drawing.Size(44, 37)
        Me.surgery_refr.TabIndex = 12
        Me.surgery_refr.TabStop = False
        Me.surgery_refr.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(759, 513)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(125, 20)
        Me.Label26.TabIndex = 676
        Me.Label26.Text = "Credit Card Rs."
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(782, 473)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(96, 20)
        Me.Label25.TabIndex = 675
        Me.Label25.Text = "Cheque Rs."
        '
        'insamount
        '
        Me.insamount.BackColor = System.Drawing.Color.White
        Me.insamount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.insamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.insamount.Location = New System.Drawing.Point(478, 396)
        Me.insamount.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.insamount.MaxLength = 0
        Me.insamount.Name = "insamount"
        Me.insamount.Size = New System.Drawing.Size(168, 26)
        Me.insamount.TabIndex = 17
        Me.insamount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(474, 369)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(134, 20)
        Me.Label11.TabIndex = 674
        Me.Label11.Text = "Less : Insurance"
        '
        'netamount
        '
        Me.netamount.BackColor = System.Drawing.SystemColors.Control
        Me.netamount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.netamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.netamount.Location = New System.Drawing.Point(858, 396)
        Me.netamount.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.netamount.MaxLength = 0
        Me.netamount.Name = "netamount"
        Me.netamount.ReadOnly = True
        Me.netamount.Size = New System.Drawing.Size(168, 26)
        Me.netamount.TabIndex = 18
        Me.netamount.TabStop = False
        Me.netamount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(729, 399)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(121, 20)
        Me.Label14.TabIndex = 673
        Me.Label14.Text = "after Insurance"
        '
        'txtcheqbank
        '
        Me.txtcheqbank.AutoSize = True
        Me.txtcheqbank.BackColor = System.Drawing.Color.Transparent
        Me.txtcheqbank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcheqbank.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtcheqbank.Location = New System.Drawing.Point(657, 441)
        Me.txtcheqbank.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtcheqbank.Name = "txtcheqbank"
        Me.txtcheqbank.Size = New System.Drawing.Size(96, 20)
        Me.txtcheqbank.TabIndex = 670
        Me.txtcheqbank.Text = "Bank Name"
        '
        'cardbank
        '
        Me.cardbank.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cardbank.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cardbank.BackColor = System.Drawing.Color.White
        Me.cardbank.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cardbank.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cardbank.Location = New System.Drawing.Point(662, 508)
        Me.cardbank.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cardbank.MaxLength = 15
        Me.cardbank.Name = "cardbank"
        Me.cardbank.Size = New System.Drawing.Size(88, 30)
        Me.cardbank.TabIndex = 24
        '
        'cardno
        '
        Me.cardno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cardno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cardno.BackColor = System.Drawing.Color.White
        Me.cardno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cardno.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cardno.Location = New System.Drawing.Point(478, 508)
        Me.cardno.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cardno.MaxLength = 15
        Me.cardno.Name = "cardno"
        Me.cardno.Size = New System.Drawing.Size(176, 30)
        Me.cardno.TabIndex = 23
        '
        'cheqbank
        '
        Me.cheqbank.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cheqbank.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cheqbank.BackColor = System.Drawing.Color.White
        Me.cheqbank.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cheqbank.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cheqbank.Location = New System.Drawing.Point(662, 468)
        Me.cheqbank.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cheqbank.MaxLength = 15
        Me.cheqbank.Name = "cheqbank"
        Me.cheqbank.Size = New System.Drawing.Size(88, 30)
        Me.cheqbank.TabIndex = 21
        '
        'txtcardcd
        '
        Me.txtcardcd.AutoSize = True
        Me.txtcardcd.BackColor = System.Drawing.Color.Transparent
        Me.txtcardcd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcardcd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtcardcd.Location = New System.Drawing.Point(485, 543)
        Me.txtcardcd.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtcardcd.Name = "txtcardcd"
        Me.txtcardcd.Size = New System.Drawing.Size(95, 20)
        Me.txtcardcd.TabIndex = 666
        Me.txtcardcd.Text = "Credit Card"
        '
        'collcard
        '
        Me.collcard.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.collcard.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.collcard.BackColor = System.Drawing.Color.White
        Me.collcard.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.collcard.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.collcard.Location = New System.Drawing.Point(885, 508)
        Me.collcard.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.collcard.MaxLength = 15
        Me.collcard.Name = "collcard"
        Me.collcard.Size = New System.Drawing.Size(146, 30)
        Me.collcard.TabIndex = 25
        Me.collcard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcheqcode
        '
        Me.txtcheqcode.AutoSize = True
        Me.txtcheqcode.BackColor = System.Drawing.Color.Transparent
        Me.txtcheqcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcheqcode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtcheqcode.Location = New System.Drawing.Point(485, 441)
        Me.txtcheqcode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtcheqcode.Name = "txtcheqcode"
        Me.txtcheqcode.Size = New System.Drawing.Size(66, 20)
        Me.txtcheqcode.TabIndex = 664
        Me.txtcheqcode.Text = "Cheque"
        '
        'collcash
        '
        Me.collcash.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.collcash.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.collcash.BackColor = System.Drawing.Color.White
        Me.collcash.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.collcash.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.collcash.Location = New System.Drawing.Point(885, 434)
        Me.collcash.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.collcash.MaxLength = 15
        Me.collcash.Name = "collcash"
        Me.collcash.Size = New System.Drawing.Size(146, 30)
        Me.collcash.TabIndex = 19
        Me.collcash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cheqno
        '
        Me.cheqno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cheqno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cheqno.BackColor = System.Drawing.Color.White
        Me.cheqno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cheqno.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cheqno.Location = New System.Drawing.Point(478, 468)
        Me.cheqno.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cheqno.MaxLength = 15
        Me.cheqno.Name = "cheqno"
        Me.cheqno.Size = New System.Drawing.Size(176, 30)
        Me.cheqno.TabIndex = 20
        '
        'collcheq
        '
        Me.collcheq.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.collcheq.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.collcheq.BackColor = System.Drawing.Color.White
        Me.collcheq.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.collcheq.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.collcheq.Location = New System.Drawing.Point(885, 468)
        Me.collcheq.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.collcheq.MaxLength = 15
        Me.collcheq.Name = "collcheq"
        Me.collcheq.Size = New System.Drawing.Size(146, 30)
        Me.collcheq.TabIndex = 22
        Me.collcheq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcashcode
        '
        Me.txtcashcode.AutoSize = True
        Me.txtcashcode.BackColor = System.Drawing.Color.Transparent
        Me.txtcashcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcashcode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtcashcode.Location = New System.Drawing.Point(799, 444)
        Me.txtcashcode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtcashcode.Name = "txtcashcode"
        Me.txtcashcode.Size = New System.Drawing.Size(78, 20)
        Me.txtcashcode.TabIndex = 662
        Me.txtcashcode.Text = "Cash Rs."
        '
        'surgerycode
        '
        Me.surgerycode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.surgerycode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.surgerycode.BackColor = System.Drawing.Color.Lavender
        Me.surgerycode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.surgerycode.Location = New System.Drawing.Point(556, 298)
        Me.surgerycode.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.surgerycode.MaxLength = 100
        Me.surgerycode.Name = "surgerycode"
        Me.surgerycode.ReadOnly = True
        Me.surgerycode.Size = New System.Drawing.Size(100, 30)
        Me.surgerycode.TabIndex = 11
        Me.surgerycode.TabStop = False
        Me.surgerycode.Visible = False
        '
        'remainingamount
        '
        Me.remainingamount.BackColor = System.Drawing.SystemColors.Control
        Me.remainingamount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.remainingamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remainingamount.Location = New System.Drawing.Point(863, 579)
        Me.remainingamount.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.remainingamount.MaxLength = 0
        Me.remainingamount.Name = "remainingamount"
        Me.remainingamount.ReadOnly = True
        Me.remainingamount.Size = New System.Drawing.Size(168, 26)
        Me.remainingamount.TabIndex = 27
        Me.remainingamount.TabStop = False
        Me.remainingamount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(777, 583)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(75, 20)
        Me.Label16.TabIndex = 655
        Me.Label16.Text = "Balance:"
        '
        'paidamount
        '
        Me.paidamount.BackColor = System.Drawing.Color.WhiteSmoke
        Me.paidamount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.paidamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.paidamount.Location = New System.Drawing.Point(863, 543)
        Me.paidamount.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.paidamount.MaxLength = 0
        Me.paidamount.Name = "paidamount"
        Me.paidamount.ReadOnly = True
        Me.paidamount.Size = New System.Drawing.Size(168, 26)
        Me.paidamount.TabIndex = 26
        Me.paidamount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'discount
        '
        Me.discount.BackColor = System.Drawing.Color.White
        Me.discount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.discount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.discount.Location = New System.Drawing.Point(863, 331)
        Me.discount.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.discount.MaxLength = 0
        Me.discount.Name = "discount"
        Me.discount.Size = New System.Drawing.Size(168, 26)
        Me.discount.TabIndex = 15
        Me.discount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(474, 305)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 20)
        Me.Label1.TabIndex = 649
        Me.Label1.Text = "Waived :"
        '
        'paymentmode
        '
        Me.paymentmode.FormattingEnabled = True
        Me.paymentmode.Items.AddRange(New Object() {"CONTROL", "DETAIL"})
        Me.paymentmode.Location = New System.Drawing.Point(478, 331)
        Me.paymentmode.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.paymentmode.Name = "paymentmode"
        Me.paymentmode.Size = New System.Drawing.Size(248, 28)
        Me.paymentmode.TabIndex = 14
        '
        'tbillamnt
        '
        Me.tbillamnt.BackColor = System.Drawing.SystemColors.Control
        Me.tbillamnt.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tbillamnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbillamnt.Location = New System.Drawing.Point(863, 294)
        Me.tbillamnt.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tbillamnt.MaxLength = 0
        Me.tbillamnt.Name = "tbillamnt"
        Me.tbillamnt.ReadOnly = True
        Me.tbillamnt.Size = New System.Drawing.Size(168, 26)
        Me.tbillamnt.TabIndex = 13
        Me.tbillamnt.TabStop = False
        Me.tbillamnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(711, 298)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 20)
        Me.Label5.TabIndex = 653
        Me.Label5.Text = "Total Charges Rs."
        '
        'surgery_name
        '
        Me.surgery_name.BackColor = System.Drawing.Color.White
        Me.surgery_name.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.surgery_name.FormattingEnabled = True
        Me.surgery_name.Location = New System.Drawing.Point(478, 264)
        Me.surgery_name.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.surgery_name.Name = "surgery_name"
        Me.surgery_name.Size = New System.Drawing.Size(377, 28)
        Me.surgery_name.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(734, 337)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(116, 20)
        Me.Label9.TabIndex = 652
        Me.Label9.Text = "Less : Waived"
        '
        'daycare
        '
        Me.daycare.BackColor = System.Drawing.Color.White
        Me.daycare.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.daycare.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.daycare.Location = New System.Drawing.Point(863, 263)
        Me.daycare.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.daycare.MaxLength = 0
        Me.daycare.Name = "daycare"
        Me.daycare.Size = New System.Drawing.Size(168, 26)
        Me.daycare.TabIndex = 13
        Me.daycare.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtsurgery_name
        '
        Me.txtsurgery_name.AutoSize = True
        Me.txtsurgery_name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsurgery_name.ForeColor = System.Drawing.Color.Maroon
        Me.txtsurgery_name.Location = New System.Drawing.Point(474, 241)
        Me.txtsurgery_name.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.txtsurgery_name.Name = "txtsurgery_name"
        Me.txtsurgery_name.Size = New System.Drawing.Size(106, 20)
        Me.txtsurgery_name.TabIndex = 651
        Me.txtsurgery_name.Text = "Add: Surgery"
        '
        'gamount
        '
        Me.gamount.BackColor = System.Drawing.SystemColors.Control
        Me.gamount.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.gamount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gamount.Location = New System.Drawing.Point(863, 364)
        Me.gamount.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.gamount.MaxLength = 0
        Me.gamount.Name = "gamount"
        Me.gamount.ReadOnly = True
        Me.gamount.Size = New System.Drawing.Size(168, 26)
        Me.gamount.TabIndex = 16
        Me.gamount.TabStop = False
        Me.gamount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(651, 369)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(204, 20)
        Me.Label13.TabIndex = 650
        Me.Label13.Text = "Net Charges After Waived"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Left
        Me.TabControl2.Location = New System.Drawing.Point(4, 5)
        Me.TabControl2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(498, 614)
        Me.TabControl2.TabIndex = 173
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Lavender
        Me.TabPage4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabPage4.Controls.Add(Me.Label7)
        Me.TabPage4.Controls.Add(Me.patienteye)
        Me.TabPage4.Controls.Add(Me.cnicno)
        Me.TabPage4.Controls.Add(Me.Label32)
        Me.TabPage4.Controls.Add(Me.h_appid)
        Me.TabPage4.Controls.Add(Me.Label28)
        Me.TabPage4.Controls.Add(Me.Label31)
        Me.TabPage4.Controls.Add(Me.Label27)
        Me.TabPage4.Controls.Add(Me.Label24)
        Me.TabPage4.Controls.Add(Me.updtdate)
        Me.TabPage4.Controls.Add(Me.entrdate)
        Me.TabPage4.Controls.Add(Me.updtuser)
        Me.TabPage4.Controls.Add(Me.entruser)
        Me.TabPage4.Controls.Add(Me.DataGridView2)
        Me.TabPage4.Controls.Add(Me.appid)
        Me.TabPage4.Controls.Add(Me.Label22)
        Me.TabPage4.Controls.Add(Me.tprevdues)
        Me.TabPage4.Controls.Add(Me.Label6)
        Me.TabPage4.Controls.Add(Me.doctype)
        Me.TabPage4.Controls.Add(Me.receiptno)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.entrydate)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.islocked)
        Me.TabPage4.Controls.Add(Me.isCancel)
        Me.TabPage4.Controls.Add(Me.Test_Refr)
        Me.TabPage4.Controls.Add(Me.Label23)
        Me.TabPage4.Controls.Add(Me.staffshift)
        Me.TabPage4.Controls.Add(Me.drname)
        Me.TabPage4.Controls.Add(Me.Label4)
        Me.TabPage4.Controls.Add(Me.h_mrno)
        Me.TabPage4.Controls.Add(Me.Label20)
        Me.TabPage4.Controls.Add(Me.patientname)
        Me.TabPage4.Controls.Add(Me.mrno)
        Me.TabPage4.Controls.Add(Me.Label21)
        Me.TabPage4.Location = New System.Drawing.Point(4, 29)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabPage4.Size = New System.Drawing.Size(490, 581)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Receipt"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(4, 258)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 20)
        Me.Label7.TabIndex = 661
        Me.Label7.Text = "Eye"
        '
        'patienteye
        '
        Me.patienteye.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.patienteye.FormattingEnabled = True
        Me.patienteye.Items.AddRange(New Object() {"LEFT", "RIGHT", "BOTH"})
        Me.patienteye.Location = New System.Drawing.Point(78, 254)
        Me.patienteye.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.patienteye.Name = "patienteye"
        Me.patienteye.Size = New System.Drawing.Size(168, 28)
        Me.patienteye.TabIndex = 660
        '
        'cnicno
        '
        Me.cnicno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cnicno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cnicno.BackColor = System.Drawing.Color.White
        Me.cnicno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cnicno.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cnicno.Location = New System.Drawing.Point(135, 180)
        Me.cnicno.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cnicno.MaxLength = 15
        Me.cnicno.Name = "cnicno"
        Me.cnicno.Size = New System.Drawing.Size(327, 29)
        Me.cnicno.TabIndex = 658
        Me.cnicno.TabStop = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(4, 183)
        Me.Label32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(113, 20)
        Me.Label32.TabIndex = 659
        Me.Label32.Text = "CNIC Number"
        '
        'h_appid
        '
        Me.h_appid.BackColor = System.Drawing.Color.DarkGray
        Me.h_appid.Location = New System.Drawing.Point(204, 71)
        Me.h_appid.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.h_appid.Name = "h_appid"
        Me.h_appid.Size = New System.Drawing.Size(32, 33)
        Me.h_appid.TabIndex = 4
        Me.h_appid.TabStop = False
        Me.h_appid.Text = ">"
        Me.h_appid.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Maroon
        Me.Label28.Location = New System.Drawing.Point(239, 395)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(45, 20)
        Me.Label28.TabIndex = 655
        Me.Label28.Text = "Date"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Maroon
        Me.Label31.Location = New System.Drawing.Point(239, 361)
        Me.Label31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(59, 20)
        Me.Label31.TabIndex = 654
        Me.Label31.Text = "Edt By"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Maroon
        Me.Label27.Location = New System.Drawing.Point(-1, 395)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(45, 20)
        Me.Label27.TabIndex = 653
        Me.Label27.Text = "Date"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Maroon
        Me.Label24.Location = New System.Drawing.Point(-1, 361)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(59, 20)
        Me.Label24.TabIndex = 652
        Me.Label24.Text = "Ent By"
        '
        'updtdate
        '
        Me.updtdate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.updtdate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.updtdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.updtdate.Location = New System.Drawing.Point(299, 392)
        Me.updtdate.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.updtdate.MaxLength = 0
        Me.updtdate.Name = "updtdate"
        Me.updtdate.ReadOnly = True
        Me.updtdate.Size = New System.Drawing.Size(157, 26)
        Me.updtdate.TabIndex = 632
        Me.updtdate.TabStop = False
        '
        'entrdate
        '
        Me.entrdate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.entrdate.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.entrdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.entrdate.Location = New System.Drawing.Point(73, 392)
        Me.entrdate.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.entrdate.MaxLength = 0
        Me.entrdate.Name = "entrdate"
        Me.entrdate.ReadOnly = True
        Me.entrdate.Size = New System.Drawing.Size(157, 26)
        Me.entrdate.TabIndex = 631
        Me.entrdate.TabStop = False
        '
        'updtuser
        '
        Me.updtuser.BackColor = System.Drawing.Color.WhiteSmoke
        Me.updtuser.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.updtuser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.updtuser.Location = New System.Drawing.Point(299, 358)
        Me.updtuser.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.updtuser.MaxLength = 0
        Me.updtuser.Name = "updtuser"
        Me.updtuser.ReadOnly = True
        Me.updtuser.Size = New System.Drawing.Size(157, 26)
        Me.updtuser.TabIndex = 630
        Me.updtuser.TabStop = False
        '
        'entruser
        '
        Me.entruser.BackColor = System.Drawing.Color.WhiteSmoke
        Me.entruser.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.entruser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.entruser.Location = New System.Drawing.Point(73, 358)
        Me.entruser.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.entruser.MaxLength = 0
        Me.entruser.Name = "entruser"
        Me.entruser.ReadOnly = True
        Me.entruser.Size = New System.Drawing.Size(157, 26)
        Me.entruser.TabIndex = 629
        Me.entruser.TabStop = False
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToOrderColumns = True
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DataGridView2.Location = New System.Drawing.Point(4, 461)
        Me.DataGridView2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView2.Size = New System.Drawing.Size(478, 111)
        Me.DataGridView2.TabIndex = 628
        '
        'appid
        '
        Me.appid.BackColor = System.Drawing.Color.White
        Me.appid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.appid.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.appid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.appid.Location = New System.Drawing.Point(78, 74)
        Me.appid.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.appid.MaxLength = 0
        Me.appid.Name = "appid"
        Me.appid.Size = New System.Drawing.Size(126, 26)
        Me.appid.TabIndex = 3
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(4, 77)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(74, 20)
        Me.Label22.TabIndex = 627
        Me.Label22.Text = "App Id :"
        '
        'tprevdues
        '
        Me.tprevdues.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tprevdues.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tprevdues.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tprevdues.Location = New System.Drawing.Point(299, 425)
        Me.tprevdues.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tprevdues.MaxLength = 0
        Me.tprevdues.Name = "tprevdues"
        Me.tprevdues.ReadOnly = True
        Me.tprevdues.Size = New System.Drawing.Size(157, 26)
        Me.tprevdues.TabIndex = 619
        Me.tprevdues.TabStop = False
        Me.tprevdues.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Maroon
        Me.Label6.Location = New System.Drawing.Point(73, 430)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(214, 20)
        Me.Label6.TabIndex = 620
        Me.Label6.Text = "Total Previous Dues Rs."
        '
        'doctype
        '
        Me.doctype.BackColor = System.Drawing.Color.Lavender
        Me.doctype.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.doctype.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.doctype.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.doctype.Location = New System.Drawing.Point(78, 38)
        Me.doctype.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.doctype.MaxLength = 0
        Me.doctype.Name = "doctype"
        Me.doctype.ReadOnly = True
        Me.doctype.Size = New System.Drawing.Size(92, 26)
        Me.doctype.TabIndex = 1
        Me.doctype.TabStop = False
        '
        'receiptno
        '
        Me.receiptno.BackColor = System.Drawing.Color.Lavender
        Me.receiptno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.receiptno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.receiptno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.receiptno.Location = New System.Drawing.Point(182, 40)
        Me.receiptno.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.receiptno.MaxLength = 0
        Me.receiptno.Name = "receiptno"
        Me.receiptno.ReadOnly = True
        Me.receiptno.Size = New System.Drawing.Size(151, 26)
        Me.receiptno.TabIndex = 2
        Me.receiptno.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(4, 43)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 20)
        Me.Label8.TabIndex = 618
        Me.Label8.Text = "Receipt"
        '
        'entrydate
        '
        Me.entrydate.CustomFormat = "dd/MMM/yyyy"
        Me.entrydate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.entrydate.Location = New System.Drawing.Point(78, 6)
        Me.entrydate.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.entrydate.Name = "entrydate"
        Me.entrydate.Size = New System.Drawing.Size(158, 26)
        Me.entrydate.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(4, 9)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 20)
        Me.Label12.TabIndex = 617
        Me.Label12.Text = "Date"
        '
        'islocked
        '
        Me.islocked.AutoSize = True
        Me.islocked.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.islocked.ForeColor = System.Drawing.Color.Red
        Me.islocked.Location = New System.Drawing.Point(344, 38)
        Me.islocked.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.islocked.Name = "islocked"
        Me.islocked.Size = New System.Drawing.Size(111, 20)
        Me.islocked.TabIndex = 613
        Me.islocked.Text = "* LOCKED *"
        Me.islocked.Visible = False
        '
        'isCancel
        '
        Me.isCancel.AutoSize = True
        Me.isCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isCancel.ForeColor = System.Drawing.Color.Red
        Me.isCancel.Location = New System.Drawing.Point(300, 3)
        Me.isCancel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.isCancel.Name = "isCancel"
        Me.isCancel.Size = New System.Drawing.Size(146, 20)
        Me.isCancel.TabIndex = 612
        Me.isCancel.Text = "* CANCELLED *"
        Me.isCancel.Visible = False
        '
        'Test_Refr
        '
        Me.Test_Refr.BackColor = System.Drawing.Color.DarkGray
        Me.Test_Refr.Image = CType(resources.GetObject("Test_Refr.Image"), System.Drawing.Image)
        Me.Test_Refr.Location = New System.Drawing.Point(254, 318)
        Me.Test_Refr.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Test_Refr.Name = "Test_Refr"
        Me.Test_Refr.Size = New System.Drawing.Size(44, 37)
        Me.Test_Refr.TabIndex = 7
        Me.Test_Refr.TabStop = False
        Me.Test_Refr.UseVisualStyleBackColor = False
        Me.Test_Refr.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(-1, 326)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(43, 20)
        Me.Label23.TabIndex = 611
        Me.Label23.Text = "Shift"
        '
        'staffshift
        '
        Me.staffshift.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.staffshift.FormattingEnabled = True
        Me.staffshift.Location = New System.Drawing.Point(73, 322)
        Me.staffshift.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.staffshift.Name = "staffshift"
        Me.staffshift.Size = New System.Drawing.Size(168, 28)
        Me.staffshift.TabIndex = 8
        '
        'drname
        '
        Me.drname.BackColor = System.Drawing.Color.White
        Me.drname.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drname.FormattingEnabled = True
        Me.drname.Location = New System.Drawing.Point(78, 216)
        Me.drname.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.drname.Name = "drname"
        Me.drname.Size = New System.Drawing.Size(384, 28)
        Me.drname.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(4, 220)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 20)
        Me.Label4.TabIndex = 608
        Me.Label4.Text = "Doctor :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'h_mrno
        '
        Me.h_mrno.BackColor = System.Drawing.Color.DarkGray
        Me.h_mrno.Location = New System.Drawing.Point(204, 103)
        Me.h_mrno.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.h_mrno.Name = "h_mrno"
        Me.h_mrno.Size = New System.Drawing.Size(32, 37)
        Me.h_mrno.TabIndex = 6
        Me.h_mrno.TabStop = False
        Me.h_mrno.Text = ">"
        Me.h_mrno.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(4, 152)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(61, 20)
        Me.Label20.TabIndex = 490
        Me.Label20.Text = "Patient"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'patientname
        '
        Me.patientname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.patientname.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.patientname.BackColor = System.Drawing.Color.Lavender
        Me.patientname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.patientname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.patientname.Location = New System.Drawing.Point(78, 144)
        Me.patientname.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.patientname.MaxLength = 100
        Me.patientname.Name = "patientname"
        Me.patientname.ReadOnly = True
        Me.patientname.Size = New System.Drawing.Size(384, 30)
        Me.patientname.TabIndex = 5
        Me.patientname.TabStop = False
        '
        'mrno
        '
        Me.mrno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.mrno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.mrno.BackColor = System.Drawing.Color.White
        Me.mrno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mrno.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mrno.Location = New System.Drawing.Point(78, 107)
        Me.mrno.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.mrno.MaxLength = 15
        Me.mrno.Name = "mrno"
        Me.mrno.Size = New System.Drawing.Size(126, 29)
        Me.mrno.TabIndex = 5
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(4, 111)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 20)
        Me.Label21.TabIndex = 489
        Me.Label21.Text = "M/R No."
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Lavender
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Controls.Add(Me.findsrbinvno)
        Me.Panel6.Controls.Add(Me.findcell)
        Me.Panel6.Controls.Add(Me.Label2)
        Me.Panel6.Controls.Add(Me.finddrname)
        Me.Panel6.Controls.Add(Me.Label19)
        Me.Panel6.Controls.Add(Me.Label18)
        Me.Panel6.Controls.Add(Me.findpatcode)
        Me.Panel6.Controls.Add(Me.Label15)
        Me.Panel6.Controls.Add(Me.Label17)
        Me.Panel6.Controls.Add(Me.findvoch)
        Me.Panel6.Controls.Add(Me.FindNow)
        Me.Panel6.Controls.Add(Me.findpatient)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 710)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1669, 89)
        Me.Panel6.TabIndex = 602
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(182, 14)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 20)
        Me.Label3.TabIndex = 705
        Me.Label3.Text = "SRB Inv No."
        '
        'findsrbinvno
        '
        Me.findsrbinvno.BackColor = System.Drawing.Color.AliceBlue
        Me.findsrbinvno.ForeColor = System.Drawing.Color.DarkGreen
        Me.findsrbinvno.Location = New System.Drawing.Point(177, 43)
        Me.findsrbinvno.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.findsrbinvno.MaxLength = 0
        Me.findsrbinvno.Name = "findsrbinvno"
        Me.findsrbinvno.Size = New System.Drawing.Size(130, 26)
        Me.findsrbinvno.TabIndex = 463
        '
        'findcell
        '
        Me.findcell.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.findcell.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.findcell.BackColor = System.Drawing.Color.WhiteSmoke
        Me.findcell.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.findcell.ForeColor = System.Drawing.Color.Maroon
        Me.findcell.Location = New System.Drawing.Point(726, 41)
        Me.findcell.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.findcell.MaxLength = 50
        Me.findcell.Name = "findcell"
        Me.findcell.Size = New System.Drawing.Size(163, 30)
        Me.findcell.TabIndex = 460
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(753, 14)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 20)
        Me.Label2.TabIndex = 462
        Me.Label2.Text = "Mobile/Tel No."
        '
        'finddrname
        '
        Me.finddrname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.finddrname.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.finddrname.BackColor = System.Drawing.Color.WhiteSmoke
        Me.finddrname.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.finddrname.ForeColor = System.Drawing.Color.Maroon
        Me.finddrname.Location = New System.Drawing.Point(898, 41)
        Me.finddrname.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.finddrname.MaxLength = 50
        Me.finddrname.Name = "finddrname"
        Me.finddrname.Size = New System.Drawing.Size(192, 30)
        Me.finddrname.TabIndex = 459
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(945, 14)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(103, 20)
        Me.Label19.TabIndex = 461
        Me.Label19.Text = "Doctor Name"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(356, 14)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(66, 20)
        Me.Label18.TabIndex = 458
        Me.Label18.Text = "M/R No."
        '
        'findpatcode
        '
        Me.findpatcode.BackColor = System.Drawing.Color.AliceBlue
        Me.findpatcode.ForeColor = System.Drawing.Color.DarkGreen
        Me.findpatcode.Location = New System.Drawing.Point(324, 43)
        Me.findpatcode.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.findpatcode.MaxLength = 0
        Me.findpatcode.Name = "findpatcode"
        Me.findpatcode.Size = New System.Drawing.Size(146, 26)
        Me.findpatcode.TabIndex = 457
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(531, 15)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(105, 20)
        Me.Label15.TabIndex = 456
        Me.Label15.Text = "Patient Name"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(38, 15)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(92, 20)
        Me.Label17.TabIndex = 455
        Me.Label17.Text = "Receipt No."
        '
        'findvoch
        '
        Me.findvoch.BackColor = System.Drawing.Color.AliceBlue
        Me.findvoch.ForeColor = System.Drawing.Color.DarkGreen
        Me.findvoch.Location = New System.Drawing.Point(24, 43)
        Me.findvoch.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.findvoch.MaxLength = 0
        Me.findvoch.Name = "findvoch"
        Me.findvoch.Size = New System.Drawing.Size(145, 26)
        Me.findvoch.TabIndex = 454
        '
        'FindNow
        '
        Me.FindNow.Location = New System.Drawing.Point(1188, 37)
        Me.FindNow.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.FindNow.Name = "FindNow"
        Me.FindNow.Size = New System.Drawing.Size(99, 38)
        Me.FindNow.TabIndex = 453
        Me.FindNow.Text = "Find &Now"
        Me.FindNow.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.FindNow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FindNow.UseVisualStyleBackColor = True
        '
        'findpatient
        '
        Me.findpatient.BackColor = System.Drawing.Color.AliceBlue
        Me.findpatient.ForeColor = System.Drawing.Color.DarkGreen
        Me.findpatient.Location = New System.Drawing.Point(482, 43)
        Me.findpatient.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.findpatient.MaxLength = 0
        Me.findpatient.Name = "findpatient"
        Me.findpatient.Size = New System.Drawing.Size(236, 26)
        Me.findpatient.TabIndex = 452
        '
        'FindGrid
        '
        Me.FindGrid.AllowUserToAddRows = False
        Me.FindGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FindGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FindGrid.Location = New System.Drawing.Point(0, 799)
        Me.FindGrid.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.FindGrid.Name = "FindGrid"
        Me.FindGrid.ReadOnly = True
        Me.FindGrid.Size = New System.Drawing.Size(1669, 221)
        Me.FindGrid.TabIndex = 603
        '
        'cmdPrntPS
        '
        Me.cmdPrntPS.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdPrntPS.ForeColor = System.Drawing.Color.DarkGoldenrod
        Me.cmdPrntPS.Image = CType(resources.GetObject("cmdPrntPS.Image"), System.Drawing.Image)
        Me.cmdPrntPS.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdPrntPS.Name = "cmdPrntPS"
        Me.cmdPrntPS.Size = New System.Drawing.Size(217, 45)
        Me.cmdPrntPS.Tag = "F01-08"
        Me.cmdPrntPS.Text = "Print Prescription Sheet"
        Me.cmdPrntPS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 48)
        '
        'HMUpdtREC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1669, 1050)
        Me.Controls.Add(Me.FindGrid)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblLine)
        Me.Controls.Add(Me.ToolStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "HMUpdtREC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Patient Receipts"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSRB.ResumeLayout(False)
        Me.PanelSRB.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.FindGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
