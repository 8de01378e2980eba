Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTreeViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.lblLastTagTitle = New System.Windows.Forms.Label()
        Me.lblLastTagInfo = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me._components)
        Me.lblPrinterStatus = New System.Windows.Forms.Label()
        Me.lblBarcodeStatus = New System.Windows.Forms.Label()
        Me.lblInboundUnits = New System.Windows.Forms.Label()
        Me.lblPrevScanUnit = New System.Windows.Forms.Label()
        Me.btnCreateOutbound = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnMenu = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblCoreWaitWarning = New System.Windows.Forms.Label()
        Me.picNAPEX = New System.Windows.Forms.PictureBox()
        Me.lblOutboundUnits = New System.Windows.Forms.Label()
        Me.btnEndProdRun = New System.Windows.Forms.Button()
        Me.TabControlMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tbpInboundOutbound = New DevExpress.XtraTab.XtraTabPage()
        Me.lblUMUsed = New System.Windows.Forms.Label()
        Me.lblUMAvailable = New System.Windows.Forms.Label()
        Me.lblOutboundNone = New System.Windows.Forms.Label()
        Me.lblInboundNone = New System.Windows.Forms.Label()
        Me.tcInbound = New DevExpress.XtraEditors.TileControl()
        Me.tgInbound = New DevExpress.XtraEditors.TileGroup()
        Me.tcOutbound = New DevExpress.XtraEditors.TileControl()
        Me.tgOutbound = New DevExpress.XtraEditors.TileGroup()
        Me.tbpSummary = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dgvSummary = New System.Windows.Forms.DataGridView()
        Me.FieldName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FieldValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbpTreeViewer = New DevExpress.XtraTab.XtraTabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbOutputProcess = New System.Windows.Forms.ComboBox()
        Me.txTicketNum = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.labelTree = New System.Windows.Forms.Label()
        Me.treeUnitRelationships = New System.Windows.Forms.TreeView()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker()
        Me.dtpStartDate = New System.Windows.Forms.DateTimePicker()
        Me.lblSummary = New System.Windows.Forms.Label()
        Me.lblCoreStatus = New System.Windows.Forms.Label()
        Me.btnStartProductionRun = New System.Windows.Forms.Button()
        Me.lblProductionRun = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnExitTreeView = New System.Windows.Forms.Button()
        Me.lblMachineCenter = New System.Windows.Forms.Label()
        Me.cbMachineCenters = New System.Windows.Forms.ComboBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.teBarcode = New System.Windows.Forms.TextBox()
        Me.btnBarcode = New System.Windows.Forms.Button()
        Me.btnUseRemaining = New System.Windows.Forms.Button()
        Me.cmsMenu.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNAPEX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlMain.SuspendLayout()
        Me.tbpInboundOutbound.SuspendLayout()
        Me.tbpSummary.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpTreeViewer.SuspendLayout()
        Me.SuspendLayout()
        'mnuExit
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(215, 34)
        Me.mnuExit.Text = "E&xit"
        'mnuSep1
        Me.mnuSep1.Name = "mnuSep1"
        Me.mnuSep1.Size = New System.Drawing.Size(212, 6)
        'mnuOptions
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(215, 34)
        Me.mnuOptions.Text = "&Options"
        'mnuTreeViewer
        Me.mnuTreeViewer.Name = "mnuTreeViewer"
        Me.mnuTreeViewer.Size = New System.Drawing.Size(215, 34)
        Me.mnuTreeViewer.Text = "&Tree Viewer"
        'cmsMenu
        Me.cmsMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTreeViewer, Me.mnuOptions, Me.mnuSep1, Me.mnuExit})
        Me.cmsMenu.Name = "ContextMenuStrip1"
        Me.cmsMenu.Size = New System.Drawing.Size(216, 112)
        'lblLastTagTitle
        Me.lblLastTagTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLastTagTitle.AutoSize = True
        Me.lblLastTagTitle.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblLastTagTitle.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastTagTitle.Location = New System.Drawing.Point(2606, 20)
        Me.lblLastTagTitle.Name = "lblLastTagTitle"
        Me.lblLastTagTitle.Size = New System.Drawing.Size(210, 25)
        Me.lblLastTagTitle.TabIndex = 96
        Me.lblLastTagTitle.Tag = ""
        Me.lblLastTagTitle.Text = "Last Tag:"
        Me.lblLastTagTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblLastTagTitle.Visible = False
        'lblLastTagInfo
        Me.lblLastTagInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLastTagInfo.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblLastTagInfo.Font = New System.Drawing.Font("Segoe UI", 10.75!, System.Drawing.FontStyle.Bold)
        Me.lblLastTagInfo.Location = New System.Drawing.Point(2549, 112)
        Me.lblLastTagInfo.Name = "lblLastTagInfo"
        Me.lblLastTagInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLastTagInfo.Size = New System.Drawing.Size(341, 25)
        Me.lblLastTagInfo.TabIndex = 97
        Me.lblLastTagInfo.Tag = ""
        Me.lblLastTagInfo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblLastTagInfo.Visible = False
        'lblPrinterStatus
        Me.lblPrinterStatus.AutoSize = True
        Me.lblPrinterStatus.BackColor = System.Drawing.Color.Red
        Me.lblPrinterStatus.Font = New System.Drawing.Font("Segoe UI", 18.0!)
        Me.lblPrinterStatus.ForeColor = System.Drawing.Color.White
        Me.lblPrinterStatus.Location = New System.Drawing.Point(10, 624)
        Me.lblPrinterStatus.Name = "lblPrinterStatus"
        Me.lblPrinterStatus.Size = New System.Drawing.Size(249, 29)
        Me.lblPrinterStatus.TabIndex = 120
        Me.lblPrinterStatus.Tag = "Printer is either offline, saving offline tickets, or not connected."
        Me.lblPrinterStatus.Text = "Printer Not Connected"
        'lblBarcodeStatus
        Me.lblBarcodeStatus.AutoSize = True
        Me.lblBarcodeStatus.BackColor = System.Drawing.Color.Red
        Me.lblBarcodeStatus.Font = New System.Drawing.Font("Segoe UI", 18.0!)
        Me.lblBarcodeStatus.ForeColor = System.Drawing.Color.White
        Me.lblBarcodeStatus.Location = New System.Drawing.Point(10, 661)
        Me.lblBarcodeStatus.Name = "lblBarcodeStatus"
        Me.lblBarcodeStatus.Size = New System.Drawing.Size(263, 29)
        Me.lblBarcodeStatus.TabIndex = 128
        Me.lblBarcodeStatus.Tag = "Barcode Scanner is either offline or not connected."
        Me.lblBarcodeStatus.Text = "Scanner Not Connected"
        'lblInboundUnits
        Me.lblInboundUnits.AutoSize = True
        Me.lblInboundUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblInboundUnits.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
        Me.lblInboundUnits.Location = New System.Drawing.Point(1, 5)
        Me.lblInboundUnits.Name = "lblInboundUnits"
        Me.lblInboundUnits.Size = New System.Drawing.Size(195, 31)
        Me.lblInboundUnits.TabIndex = 148
        Me.lblInboundUnits.Tag = ""
        Me.lblInboundUnits.Text = "Inbound Units"
        'lblPrevScanUnit
        Me.lblPrevScanUnit.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblPrevScanUnit.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblPrevScanUnit.Location = New System.Drawing.Point(258, 37)
        Me.lblPrevScanUnit.Name = "lblPrevScanUnit"
        Me.lblPrevScanUnit.Size = New System.Drawing.Size(533, 30)
        Me.lblPrevScanUnit.TabIndex = 149
        Me.lblPrevScanUnit.Tag = ""
        Me.lblPrevScanUnit.Text = "Previously Scanned Unit:"
        Me.lblPrevScanUnit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPrevScanUnit.Visible = False
        'btnCreateOutbound
        Me.btnCreateOutbound.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnCreateOutbound.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateOutbound.Location = New System.Drawing.Point(281, 632)
        Me.btnCreateOutbound.Name = "btnCreateOutbound"
        Me.btnCreateOutbound.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnCreateOutbound.Size = New System.Drawing.Size(262, 67)
        Me.btnCreateOutbound.TabIndex = 151
        Me.btnCreateOutbound.Text = "Create Outbound"
        Me.btnCreateOutbound.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnCreateOutbound.UseVisualStyleBackColor = False
        Me.btnCreateOutbound.Visible = False
        'PictureBox1
        Me.PictureBox1.Image = ImageResources.velvalin_NEW_logo_WHITE
        Me.PictureBox1.Location = New System.Drawing.Point(10, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(242, 84)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 146
        Me.PictureBox1.TabStop = False
        'btnMenu
        Me.btnMenu.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenu.Font = New System.Drawing.Font("Segoe UI", 20.0!)
        Me.btnMenu.Image = CType(resources.GetObject("btnMenu.Image"), System.Drawing.Image)
        Me.btnMenu.Location = New System.Drawing.Point(856, 631)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnMenu.Size = New System.Drawing.Size(161, 70)
        Me.btnMenu.TabIndex = 143
        Me.btnMenu.Text = "Function"
        Me.btnMenu.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnMenu.UseVisualStyleBackColor = False
        'PictureBox2
        Me.PictureBox2.Image = ImageResources.renletro_72553f8f6f61367528f00422928013c0
        Me.PictureBox2.Location = New System.Drawing.Point(797, 7)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(219, 98)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 113
        Me.PictureBox2.TabStop = False
        'lblCoreWaitWarning
        Me.lblCoreWaitWarning.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblCoreWaitWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!)
        Me.lblCoreWaitWarning.Location = New System.Drawing.Point(338, 284)
        Me.lblCoreWaitWarning.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCoreWaitWarning.Name = "lblCoreWaitWarning"
        Me.lblCoreWaitWarning.Size = New System.Drawing.Size(375, 32)
        Me.lblCoreWaitWarning.TabIndex = 3
        Me.lblCoreWaitWarning.Text = "Please wait for bridge to initialize."
        Me.lblCoreWaitWarning.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'picNAPEX
        Me.picNAPEX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picNAPEX.Image = ImageResources.RenleTroRFIDLogo255x133
        Me.picNAPEX.Location = New System.Drawing.Point(3484, 0)
        Me.picNAPEX.Name = "picNAPEX"
        Me.picNAPEX.Size = New System.Drawing.Size(164, 92)
        Me.picNAPEX.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNAPEX.TabIndex = 78
        Me.picNAPEX.TabStop = False
        'lblOutboundUnits
        Me.lblOutboundUnits.AutoSize = True
        Me.lblOutboundUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblOutboundUnits.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
        Me.lblOutboundUnits.Location = New System.Drawing.Point(2, 146)
        Me.lblOutboundUnits.Name = "lblOutboundUnits"
        Me.lblOutboundUnits.Size = New System.Drawing.Size(217, 31)
        Me.lblOutboundUnits.TabIndex = 154
        Me.lblOutboundUnits.Tag = ""
        Me.lblOutboundUnits.Text = "Outbound Units"
        'btnEndProdRun
        Me.btnEndProdRun.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnEndProdRun.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEndProdRun.Location = New System.Drawing.Point(563, 631)
        Me.btnEndProdRun.Name = "btnEndProdRun"
        Me.btnEndProdRun.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnEndProdRun.Size = New System.Drawing.Size(287, 68)
        Me.btnEndProdRun.TabIndex = 157
        Me.btnEndProdRun.Text = "End Production Run"
        Me.btnEndProdRun.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnEndProdRun.UseVisualStyleBackColor = False
        Me.btnEndProdRun.Visible = False
        'TabControlMain
        Me.TabControlMain.Appearance.BackColor = System.Drawing.Color.AntiqueWhite
        Me.TabControlMain.Appearance.Options.UseBackColor = True
        Me.TabControlMain.AppearancePage.PageClient.BackColor = System.Drawing.Color.AntiqueWhite
        Me.TabControlMain.AppearancePage.PageClient.Options.UseBackColor = True
        Me.TabControlMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TabControlMain.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TabControlMain.Location = New System.Drawing.Point(10, 103)
        Me.TabControlMain.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TabControlMain.Margin = New System.Windows.Forms.Padding(2)
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedTabPage = Me.tbpInboundOutbound
        Me.TabControlMain.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
        Me.TabControlMain.Size = New System.Drawing.Size(1006, 470)
        Me.TabControlMain.TabIndex = 158
        Me.TabControlMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbpInboundOutbound, Me.tbpSummary, Me.tbpTreeViewer})
        Me.TabControlMain.Visible = False
        'tbpInboundOutbound
        Me.tbpInboundOutbound.Appearance.PageClient.BackColor = System.Drawing.Color.AntiqueWhite
        Me.tbpInboundOutbound.Appearance.PageClient.Options.UseBackColor = True
        Me.tbpInboundOutbound.Controls.Add(Me.lblUMUsed)
        Me.tbpInboundOutbound.Controls.Add(Me.lblUMAvailable)
        Me.tbpInboundOutbound.Controls.Add(Me.lblOutboundNone)
        Me.tbpInboundOutbound.Controls.Add(Me.lblInboundNone)
        Me.tbpInboundOutbound.Controls.Add(Me.tcInbound)
        Me.tbpInboundOutbound.Controls.Add(Me.tcOutbound)
        Me.tbpInboundOutbound.Controls.Add(Me.lblInboundUnits)
        Me.tbpInboundOutbound.Controls.Add(Me.lblOutboundUnits)
        Me.tbpInboundOutbound.Margin = New System.Windows.Forms.Padding(2)
        Me.tbpInboundOutbound.Name = "tbpInboundOutbound"
        Me.tbpInboundOutbound.Size = New System.Drawing.Size(1004, 468)
        Me.tbpInboundOutbound.Text = "tbpInboundOutbound"
        'lblUMUsed
        Me.lblUMUsed.BackColor = System.Drawing.SystemColors.Control
        Me.lblUMUsed.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.lblUMUsed.Location = New System.Drawing.Point(345, 93)
        Me.lblUMUsed.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblUMUsed.Name = "lblUMUsed"
        Me.lblUMUsed.Size = New System.Drawing.Size(238, 33)
        Me.lblUMUsed.TabIndex = 167
        Me.lblUMUsed.Text = "UM Used:"
        Me.lblUMUsed.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblUMUsed.Visible = False
        'lblUMAvailable
        Me.lblUMAvailable.BackColor = System.Drawing.SystemColors.Control
        Me.lblUMAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!)
        Me.lblUMAvailable.Location = New System.Drawing.Point(165, 6)
        Me.lblUMAvailable.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblUMAvailable.Name = "lblUMAvailable"
        Me.lblUMAvailable.Size = New System.Drawing.Size(371, 27)
        Me.lblUMAvailable.TabIndex = 166
        Me.lblUMAvailable.Text = "UM Available:"
        Me.lblUMAvailable.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblUMAvailable.Visible = False
        'lblOutboundNone
        Me.lblOutboundNone.AutoSize = True
        Me.lblOutboundNone.BackColor = System.Drawing.SystemColors.Control
        Me.lblOutboundNone.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!)
        Me.lblOutboundNone.Location = New System.Drawing.Point(1072, 744)
        Me.lblOutboundNone.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblOutboundNone.Name = "lblOutboundNone"
        Me.lblOutboundNone.Size = New System.Drawing.Size(77, 33)
        Me.lblOutboundNone.TabIndex = 165
        Me.lblOutboundNone.Text = "NONE"
        Me.lblOutboundNone.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblOutboundNone.Visible = False
        'lblInboundNone
        Me.lblInboundNone.AutoSize = True
        Me.lblInboundNone.BackColor = System.Drawing.SystemColors.Control
        Me.lblInboundNone.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!)
        Me.lblInboundNone.Location = New System.Drawing.Point(786, 102)
        Me.lblInboundNone.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblInboundNone.Name = "lblInboundNone"
        Me.lblInboundNone.Size = New System.Drawing.Size(77, 33)
        Me.lblInboundNone.TabIndex = 163
        Me.lblInboundNone.Text = "NONE"
        Me.lblInboundNone.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblInboundNone.Visible = False
        'tcInbound
        Me.tcInbound.AllowDrag = False
        Me.tcInbound.AllowDragTilesBetweenGroups = False
        Me.tcInbound.AllowSelectedItem = True
        Me.tcInbound.AppearanceItem.Normal.BackColor = System.Drawing.Color.SlateGray
        Me.tcInbound.AppearanceItem.Normal.Options.UseBackColor = True
        Me.tcInbound.Groups.Add(Me.tgInbound)
        Me.tcInbound.HorizontalContentAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.tcInbound.ItemPadding = New System.Windows.Forms.Padding(12, 8, 5, 8)
        Me.tcInbound.Location = New System.Drawing.Point(0, 40)
        Me.tcInbound.Margin = New System.Windows.Forms.Padding(2)
        Me.tcInbound.MaxId = 1
        Me.tcInbound.Name = "tcInbound"
        Me.tcInbound.Padding = New System.Windows.Forms.Padding(4)
        Me.tcInbound.Size = New System.Drawing.Size(1000, 100)
        Me.tcInbound.TabIndex = 163
        Me.tcInbound.Text = "tcInbound"
        Me.tcInbound.VerticalContentAlignment = DevExpress.Utils.VertAlignment.Top
        'tgInbound
        Me.tgInbound.Name = "tgInbound"
        Me.tgInbound.Text = "tgInbound"
        'tcOutbound
        Me.tcOutbound.AllowDrag = False
        Me.tcOutbound.AllowDragTilesBetweenGroups = False
        Me.tcOutbound.AllowSelectedItem = True
        Me.tcOutbound.AppearanceItem.Normal.BackColor = System.Drawing.Color.SlateGray
        Me.tcOutbound.AppearanceItem.Normal.Options.UseBackColor = True
        Me.tcOutbound.Groups.Add(Me.tgOutbound)
        Me.tcOutbound.HorizontalContentAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.tcOutbound.Location = New System.Drawing.Point(0, 180)
        Me.tcOutbound.Margin = New System.Windows.Forms.Padding(2)
        Me.tcOutbound.MaxId = 2
        Me.tcOutbound.Name = "tcOutbound"
        Me.tcOutbound.Padding = New System.Windows.Forms.Padding(4)
        Me.tcOutbound.Size = New System.Drawing.Size(1000, 285)
        Me.tcOutbound.TabIndex = 164
        Me.tcOutbound.Text = "Outbound"
        Me.tcOutbound.VerticalContentAlignment = DevExpress.Utils.VertAlignment.Top
        'tgOutbound
        Me.tgOutbound.Name = "tgOutbound"
        Me.tgOutbound.Text = "tgOutbound"
        'tbpSummary
        Me.tbpSummary.Controls.Add(Me.GroupBox1)
        Me.tbpSummary.Margin = New System.Windows.Forms.Padding(2)
        Me.tbpSummary.Name = "tbpSummary"
        Me.tbpSummary.Size = New System.Drawing.Size(1004, 468)
        Me.tbpSummary.Text = "Run Summary"
        'GroupBox1
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.dgvSummary)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(1000, 465)
        Me.GroupBox1.TabIndex = 161
        Me.GroupBox1.TabStop = False
        'dgvSummary
        Me.dgvSummary.AllowUserToResizeColumns = False
        Me.dgvSummary.AllowUserToResizeRows = False
        Me.dgvSummary.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvSummary.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvSummary.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvSummary.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSummary.ColumnHeadersVisible = False
        Me.dgvSummary.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FieldName, Me.FieldValue})
        Me.dgvSummary.Location = New System.Drawing.Point(267, 18)
        Me.dgvSummary.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvSummary.Name = "dgvSummary"
        Me.dgvSummary.ReadOnly = True
        Me.dgvSummary.RowHeadersVisible = False
        Me.dgvSummary.RowHeadersWidth = 51
        Me.dgvSummary.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSummary.RowTemplate.Height = 40
        Me.dgvSummary.Size = New System.Drawing.Size(485, 433)
        Me.dgvSummary.TabIndex = 178
        'FieldName
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(0, 0, 40, 0)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.FieldName.DefaultCellStyle = DataGridViewCellStyle1
        Me.FieldName.FillWeight = 270.0!
        Me.FieldName.HeaderText = ""
        Me.FieldName.MinimumWidth = 270
        Me.FieldName.Name = "FieldName"
        Me.FieldName.ReadOnly = True
        Me.FieldName.Width = 270
        'FieldValue
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.FieldValue.DefaultCellStyle = DataGridViewCellStyle3
        Me.FieldValue.FillWeight = 200.0!
        Me.FieldValue.HeaderText = ""
        Me.FieldValue.MinimumWidth = 200
        Me.FieldValue.Name = "FieldValue"
        Me.FieldValue.ReadOnly = True
        Me.FieldValue.Width = 200
        'Label9
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(183, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(213, 25)
        Me.Label9.TabIndex = 173
        Me.Label9.Tag = ""
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'tbpTreeViewer
        Me.tbpTreeViewer.Appearance.PageClient.BackColor = System.Drawing.Color.AntiqueWhite
        Me.tbpTreeViewer.Appearance.PageClient.Options.UseBackColor = True
        Me.tbpTreeViewer.Controls.Add(Me.Label7)
        Me.tbpTreeViewer.Controls.Add(Me.cbOutputProcess)
        Me.tbpTreeViewer.Controls.Add(Me.txTicketNum)
        Me.tbpTreeViewer.Controls.Add(Me.Label6)
        Me.tbpTreeViewer.Controls.Add(Me.Label2)
        Me.tbpTreeViewer.Controls.Add(Me.labelTree)
        Me.tbpTreeViewer.Controls.Add(Me.treeUnitRelationships)
        Me.tbpTreeViewer.Controls.Add(Me.btnSearch)
        Me.tbpTreeViewer.Controls.Add(Me.dtpEndDate)
        Me.tbpTreeViewer.Controls.Add(Me.dtpStartDate)
        Me.tbpTreeViewer.Margin = New System.Windows.Forms.Padding(2)
        Me.tbpTreeViewer.Name = "tbpTreeViewer"
        Me.tbpTreeViewer.Size = New System.Drawing.Size(1004, 468)
        Me.tbpTreeViewer.Text = "tbpTreeViewer"
        'Label7
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Label7.Location = New System.Drawing.Point(27, 0)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(8, 2)
        Me.Label7.TabIndex = 171
        Me.Label7.Text = "   "
        'cbOutputProcess
        Me.cbOutputProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.cbOutputProcess.FormattingEnabled = True
        Me.cbOutputProcess.Location = New System.Drawing.Point(330, 40)
        Me.cbOutputProcess.Margin = New System.Windows.Forms.Padding(2)
        Me.cbOutputProcess.Name = "cbOutputProcess"
        Me.cbOutputProcess.Size = New System.Drawing.Size(220, 31)
        Me.cbOutputProcess.TabIndex = 170
        'txTicketNum
        Me.txTicketNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.txTicketNum.Location = New System.Drawing.Point(570, 40)
        Me.txTicketNum.Margin = New System.Windows.Forms.Padding(2)
        Me.txTicketNum.Name = "txTicketNum"
        Me.txTicketNum.Size = New System.Drawing.Size(180, 30)
        Me.txTicketNum.TabIndex = 169
        'Label6
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Label6.Location = New System.Drawing.Point(570, 5)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(180, 30)
        Me.Label6.TabIndex = 168
        Me.Label6.Text = "Ticket Number"
        'Label2
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.Label2.Location = New System.Drawing.Point(330, 5)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(220, 30)
        Me.Label2.TabIndex = 167
        Me.Label2.Text = "Output Process"
        'labelTree
        Me.labelTree.BackColor = System.Drawing.SystemColors.Control
        Me.labelTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!)
        Me.labelTree.Location = New System.Drawing.Point(5, 5)
        Me.labelTree.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.labelTree.Name = "labelTree"
        Me.labelTree.Size = New System.Drawing.Size(300, 30)
        Me.labelTree.TabIndex = 166
        Me.labelTree.Text = "Production Schedule"
        'treeUnitRelationships
        Me.treeUnitRelationships.BackColor = System.Drawing.Color.White
        Me.treeUnitRelationships.Font = New System.Drawing.Font("Segoe UI", 25.0!)
        Me.treeUnitRelationships.LineColor = System.Drawing.Color.Empty
        Me.treeUnitRelationships.Location = New System.Drawing.Point(5, 85)
        Me.treeUnitRelationships.Margin = New System.Windows.Forms.Padding(2)
        Me.treeUnitRelationships.Name = "treeUnitRelationships"
        Me.treeUnitRelationships.Size = New System.Drawing.Size(994, 378)
        Me.treeUnitRelationships.TabIndex = 165
        'btnSearch
        Me.btnSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.btnSearch.Location = New System.Drawing.Point(770, 36)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(120, 40)
        Me.btnSearch.TabIndex = 164
        Me.btnSearch.Text = "Search"
        'dtpEndDate
        Me.dtpEndDate.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndDate.Location = New System.Drawing.Point(160, 40)
        Me.dtpEndDate.Margin = New System.Windows.Forms.Padding(2)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(150, 29)
        Me.dtpEndDate.TabIndex = 163
        Me.dtpEndDate.Value = New Date(2024, 12, 17, 13, 42, 27, 335)
        'dtpStartDate
        Me.dtpStartDate.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStartDate.Location = New System.Drawing.Point(5, 40)
        Me.dtpStartDate.Margin = New System.Windows.Forms.Padding(2)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(150, 29)
        Me.dtpStartDate.TabIndex = 162
        Me.dtpStartDate.Value = New Date(2024, 12, 17, 16, 30, 43, 0)
        'lblSummary
        Me.lblSummary.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblSummary.Font = New System.Drawing.Font("Segoe UI", 25.0!, System.Drawing.FontStyle.Bold)
        Me.lblSummary.Location = New System.Drawing.Point(433, 39)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Size = New System.Drawing.Size(191, 40)
        Me.lblSummary.TabIndex = 159
        Me.lblSummary.Tag = ""
        Me.lblSummary.Text = "Summary"
        Me.lblSummary.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblSummary.Visible = False
        'lblCoreStatus
        Me.lblCoreStatus.AutoSize = True
        Me.lblCoreStatus.BackColor = System.Drawing.Color.Red
        Me.lblCoreStatus.Font = New System.Drawing.Font("Segoe UI", 18.0!)
        Me.lblCoreStatus.ForeColor = System.Drawing.Color.White
        Me.lblCoreStatus.Location = New System.Drawing.Point(10, 585)
        Me.lblCoreStatus.Name = "lblCoreStatus"
        Me.lblCoreStatus.Size = New System.Drawing.Size(231, 29)
        Me.lblCoreStatus.TabIndex = 159
        Me.lblCoreStatus.Tag = "Bridge is offline. Please wait for it to initialize"
        Me.lblCoreStatus.Text = "Bridge Not Connected"
        'btnStartProductionRun
        Me.btnStartProductionRun.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnStartProductionRun.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartProductionRun.Location = New System.Drawing.Point(343, 631)
        Me.btnStartProductionRun.Name = "btnStartProductionRun"
        Me.btnStartProductionRun.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnStartProductionRun.Size = New System.Drawing.Size(383, 68)
        Me.btnStartProductionRun.TabIndex = 160
        Me.btnStartProductionRun.Text = "Start Production Run"
        Me.btnStartProductionRun.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnStartProductionRun.UseVisualStyleBackColor = False
        Me.btnStartProductionRun.Visible = False
        'lblProductionRun
        Me.lblProductionRun.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblProductionRun.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblProductionRun.Location = New System.Drawing.Point(422, 7)
        Me.lblProductionRun.Name = "lblProductionRun"
        Me.lblProductionRun.Size = New System.Drawing.Size(210, 30)
        Me.lblProductionRun.TabIndex = 161
        Me.lblProductionRun.Tag = ""
        Me.lblProductionRun.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblProductionRun.Visible = False
        'Label1
        Me.Label1.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 25.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(318, -1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(408, 40)
        Me.Label1.TabIndex = 162
        Me.Label1.Tag = ""
        Me.Label1.Text = "Tree Viewer"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label1.Visible = False
        'btnExitTreeView
        Me.btnExitTreeView.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnExitTreeView.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExitTreeView.Location = New System.Drawing.Point(344, 631)
        Me.btnExitTreeView.Name = "btnExitTreeView"
        Me.btnExitTreeView.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnExitTreeView.Size = New System.Drawing.Size(383, 68)
        Me.btnExitTreeView.TabIndex = 163
        Me.btnExitTreeView.Text = "Exit Tree Viewer"
        Me.btnExitTreeView.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnExitTreeView.UseVisualStyleBackColor = False
        Me.btnExitTreeView.Visible = False
        'lblMachineCenter
        Me.lblMachineCenter.AutoSize = True
        Me.lblMachineCenter.BackColor = System.Drawing.Color.AntiqueWhite
        Me.lblMachineCenter.Font = New System.Drawing.Font("Segoe UI", 15.0!, System.Drawing.FontStyle.Bold)
        Me.lblMachineCenter.Location = New System.Drawing.Point(308, 67)
        Me.lblMachineCenter.Name = "lblMachineCenter"
        Me.lblMachineCenter.Size = New System.Drawing.Size(141, 25)
        Me.lblMachineCenter.TabIndex = 164
        Me.lblMachineCenter.Tag = ""
        Me.lblMachineCenter.Text = "Machine Center:"
        Me.lblMachineCenter.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblMachineCenter.Visible = False
        'cbMachineCenters
        Me.cbMachineCenters.BackColor = System.Drawing.SystemColors.Control
        Me.cbMachineCenters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMachineCenters.Font = New System.Drawing.Font("Segoe UI", 15.0!)
        Me.cbMachineCenters.FormattingEnabled = True
        Me.cbMachineCenters.Location = New System.Drawing.Point(454, 63)
        Me.cbMachineCenters.Margin = New System.Windows.Forms.Padding(2)
        Me.cbMachineCenters.Name = "cbMachineCenters"
        Me.cbMachineCenters.Size = New System.Drawing.Size(206, 33)
        Me.cbMachineCenters.TabIndex = 165
        Me.cbMachineCenters.Visible = False
        'ContextMenuStrip1
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        'teBarcode
        Me.teBarcode.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.teBarcode.Location = New System.Drawing.Point(281, 591)
        Me.teBarcode.Margin = New System.Windows.Forms.Padding(2)
        Me.teBarcode.Name = "teBarcode"
        Me.teBarcode.Size = New System.Drawing.Size(176, 26)
        Me.teBarcode.TabIndex = 168
        'btnBarcode
        Me.btnBarcode.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnBarcode.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBarcode.Location = New System.Drawing.Point(462, 582)
        Me.btnBarcode.Name = "btnBarcode"
        Me.btnBarcode.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnBarcode.Size = New System.Drawing.Size(96, 43)
        Me.btnBarcode.TabIndex = 169
        Me.btnBarcode.Text = "Scan"
        Me.btnBarcode.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnBarcode.UseVisualStyleBackColor = False
        'btnUseRemaining
        Me.btnUseRemaining.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnUseRemaining.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUseRemaining.Location = New System.Drawing.Point(565, 578)
        Me.btnUseRemaining.Name = "btnUseRemaining"
        Me.btnUseRemaining.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnUseRemaining.Size = New System.Drawing.Size(452, 48)
        Me.btnUseRemaining.TabIndex = 170
        Me.btnUseRemaining.Text = "Go with Remaining Units"
        Me.btnUseRemaining.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnUseRemaining.UseVisualStyleBackColor = False
        Me.btnUseRemaining.Visible = False
        'FrmMain
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AntiqueWhite
        Me.ClientSize = New System.Drawing.Size(1029, 713)
        Me.Controls.Add(Me.btnUseRemaining)
        Me.Controls.Add(Me.btnBarcode)
        Me.Controls.Add(Me.teBarcode)
        Me.Controls.Add(Me.cbMachineCenters)
        Me.Controls.Add(Me.lblMachineCenter)
        Me.Controls.Add(Me.btnExitTreeView)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblCoreWaitWarning)
        Me.Controls.Add(Me.lblProductionRun)
        Me.Controls.Add(Me.btnStartProductionRun)
        Me.Controls.Add(Me.lblSummary)
        Me.Controls.Add(Me.lblCoreStatus)
        Me.Controls.Add(Me.TabControlMain)
        Me.Controls.Add(Me.btnEndProdRun)
        Me.Controls.Add(Me.btnCreateOutbound)
        Me.Controls.Add(Me.lblPrevScanUnit)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnMenu)
        Me.Controls.Add(Me.lblBarcodeStatus)
        Me.Controls.Add(Me.lblPrinterStatus)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.lblLastTagInfo)
        Me.Controls.Add(Me.lblLastTagTitle)
        Me.Controls.Add(Me.picNAPEX)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Name = "FrmMain"
        Me.Text = "Unit Master"
        Me.cmsMenu.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNAPEX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlMain.ResumeLayout(False)
        Me.tbpInboundOutbound.ResumeLayout(False)
        Me.tbpInboundOutbound.PerformLayout()
        Me.tbpSummary.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpTreeViewer.ResumeLayout(False)
        Me.tbpTreeViewer.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
