<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInput
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblLotQty = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.txtLotQty = New DevExpress.XtraEditors.TextEdit()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.txtItemCode = New DevExpress.XtraEditors.TextEdit()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.txtVendor = New DevExpress.XtraEditors.TextEdit()
        Me.txtUnitCost = New DevExpress.XtraEditors.TextEdit()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.txtPurchaseOrderNo = New DevExpress.XtraEditors.TextEdit()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.txtLotSerialNo = New DevExpress.XtraEditors.TextEdit()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.txtThickness = New DevExpress.XtraEditors.TextEdit()
        Me.txtSpecies = New DevExpress.XtraEditors.TextEdit()
        Me.txtGrade = New DevExpress.XtraEditors.TextEdit()
        CType(Me.txtLotQty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItemCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVendor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnitCost.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPurchaseOrderNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLotSerialNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtThickness.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSpecies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGrade.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 16.0!)
        Me.btnCancel.Location = New System.Drawing.Point(258, 376)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCancel.Name = AppStrings.StringLookup.GetString(2550)
        Me.btnCancel.Size = New System.Drawing.Size(91, 34)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = AppStrings.StringLookup.GetString(6582)
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 16.0!)
        Me.btnOk.Location = New System.Drawing.Point(129, 376)
        Me.btnOk.Margin = New System.Windows.Forms.Padding(2)
        Me.btnOk.Name = AppStrings.StringLookup.GetString(2360)
        Me.btnOk.Size = New System.Drawing.Size(98, 34)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = AppStrings.StringLookup.GetString(6598)
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lblLotQty
        '
        Me.lblLotQty.BackColor = System.Drawing.SystemColors.Control
        Me.lblLotQty.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblLotQty.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 14.0!)
        Me.lblLotQty.Location = New System.Drawing.Point(14, 307)
        Me.lblLotQty.Margin = New System.Windows.Forms.Padding(2)
        Me.lblLotQty.Multiline = True
        Me.lblLotQty.Name = AppStrings.StringLookup.GetString(6614)
        Me.lblLotQty.Size = New System.Drawing.Size(180, 32)
        Me.lblLotQty.TabIndex = 3
        Me.lblLotQty.Text = AppStrings.StringLookup.GetString(6636)
        Me.lblLotQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 7.0!)
        Me.TextBox2.Location = New System.Drawing.Point(256, 345)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = AppStrings.StringLookup.GetString(6666)
        Me.TextBox2.Size = New System.Drawing.Size(181, 15)
        Me.TextBox2.TabIndex = 5
        Me.TextBox2.Text = AppStrings.StringLookup.GetString(6686)
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLotQty
        '
        Me.txtLotQty.Location = New System.Drawing.Point(200, 307)
        Me.txtLotQty.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLotQty.Name = AppStrings.StringLookup.GetString(6722)
        Me.txtLotQty.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtLotQty.Properties.Appearance.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(2404), 16.0!)
        Me.txtLotQty.Properties.Appearance.Options.UseFont = True
        Me.txtLotQty.Properties.Appearance.Options.UseTextOptions = True
        Me.txtLotQty.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtLotQty.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2420), System.Type.GetTypeFromHandle(TypeHandles.GetTypeHandle(16777373)))
        Me.txtLotQty.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2454), AppStrings.StringLookup.GetString(2498))
        Me.txtLotQty.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2532), AppStrings.StringLookup.GetString(2544))
        Me.txtLotQty.Size = New System.Drawing.Size(290, 32)
        Me.txtLotQty.TabIndex = 0
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 14.0!)
        Me.TextBox3.Location = New System.Drawing.Point(9, 10)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = AppStrings.StringLookup.GetString(6744)
        Me.TextBox3.Size = New System.Drawing.Size(495, 32)
        Me.TextBox3.TabIndex = 6
        Me.TextBox3.Text = AppStrings.StringLookup.GetString(6764)
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 14.0!)
        Me.TextBox4.Location = New System.Drawing.Point(74, 260)
        Me.TextBox4.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = AppStrings.StringLookup.GetString(6816)
        Me.TextBox4.Size = New System.Drawing.Size(120, 32)
        Me.TextBox4.TabIndex = 7
        Me.TextBox4.Text = AppStrings.StringLookup.GetString(5212)
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtItemCode
        '
        Me.txtItemCode.Enabled = False
        Me.txtItemCode.Location = New System.Drawing.Point(200, 260)
        Me.txtItemCode.Margin = New System.Windows.Forms.Padding(4)
        Me.txtItemCode.Name = AppStrings.StringLookup.GetString(6836)
        Me.txtItemCode.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtItemCode.Properties.Appearance.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(2404), 16.0!)
        Me.txtItemCode.Properties.Appearance.Options.UseFont = True
        Me.txtItemCode.Properties.Appearance.Options.UseTextOptions = True
        Me.txtItemCode.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtItemCode.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2420), System.Type.GetTypeFromHandle(TypeHandles.GetTypeHandle(16777373)))
        Me.txtItemCode.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2454), AppStrings.StringLookup.GetString(2498))
        Me.txtItemCode.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2532), AppStrings.StringLookup.GetString(2544))
        Me.txtItemCode.Properties.ReadOnly = True
        Me.txtItemCode.Size = New System.Drawing.Size(290, 32)
        Me.txtItemCode.TabIndex = 8
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox5.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 14.0!)
        Me.TextBox5.Location = New System.Drawing.Point(20, 159)
        Me.TextBox5.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = AppStrings.StringLookup.GetString(6862)
        Me.TextBox5.Size = New System.Drawing.Size(79, 32)
        Me.TextBox5.TabIndex = 9
        Me.TextBox5.Text = AppStrings.StringLookup.GetString(5460)
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtVendor
        '
        Me.txtVendor.Enabled = False
        Me.txtVendor.Location = New System.Drawing.Point(108, 156)
        Me.txtVendor.Margin = New System.Windows.Forms.Padding(4)
        Me.txtVendor.Name = AppStrings.StringLookup.GetString(6882)
        Me.txtVendor.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtVendor.Properties.Appearance.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(2404), 16.0!)
        Me.txtVendor.Properties.Appearance.Options.UseFont = True
        Me.txtVendor.Properties.Appearance.Options.UseTextOptions = True
        Me.txtVendor.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtVendor.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2420), System.Type.GetTypeFromHandle(TypeHandles.GetTypeHandle(16777373)))
        Me.txtVendor.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2454), AppStrings.StringLookup.GetString(2498))
        Me.txtVendor.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2532), AppStrings.StringLookup.GetString(2544))
        Me.txtVendor.Properties.ReadOnly = True
        Me.txtVendor.Size = New System.Drawing.Size(173, 32)
        Me.txtVendor.TabIndex = 10
        '
        'txtUnitCost
        '
        Me.txtUnitCost.Enabled = False
        Me.txtUnitCost.Location = New System.Drawing.Point(359, 10)
        Me.txtUnitCost.Margin = New System.Windows.Forms.Padding(4)
        Me.txtUnitCost.Name = AppStrings.StringLookup.GetString(6904)
        Me.txtUnitCost.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtUnitCost.Properties.Appearance.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(2404), 16.0!)
        Me.txtUnitCost.Properties.Appearance.Options.UseFont = True
        Me.txtUnitCost.Properties.Appearance.Options.UseTextOptions = True
        Me.txtUnitCost.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtUnitCost.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2420), System.Type.GetTypeFromHandle(TypeHandles.GetTypeHandle(16777373)))
        Me.txtUnitCost.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2454), AppStrings.StringLookup.GetString(2498))
        Me.txtUnitCost.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2532), AppStrings.StringLookup.GetString(2544))
        Me.txtUnitCost.Properties.ReadOnly = True
        Me.txtUnitCost.Size = New System.Drawing.Size(133, 32)
        Me.txtUnitCost.TabIndex = 12
        Me.txtUnitCost.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox6.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 14.0!)
        Me.TextBox6.Location = New System.Drawing.Point(258, 10)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = AppStrings.StringLookup.GetString(6930)
        Me.TextBox6.Size = New System.Drawing.Size(95, 32)
        Me.TextBox6.TabIndex = 11
        Me.TextBox6.Text = AppStrings.StringLookup.GetString(6950)
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox6.Visible = False
        '
        'txtPurchaseOrderNo
        '
        Me.txtPurchaseOrderNo.Enabled = False
        Me.txtPurchaseOrderNo.Location = New System.Drawing.Point(249, 106)
        Me.txtPurchaseOrderNo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPurchaseOrderNo.Name = AppStrings.StringLookup.GetString(6974)
        Me.txtPurchaseOrderNo.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtPurchaseOrderNo.Properties.Appearance.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(2404), 16.0!)
        Me.txtPurchaseOrderNo.Properties.Appearance.Options.UseFont = True
        Me.txtPurchaseOrderNo.Properties.Appearance.Options.UseTextOptions = True
        Me.txtPurchaseOrderNo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtPurchaseOrderNo.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2420), System.Type.GetTypeFromHandle(TypeHandles.GetTypeHandle(16777373)))
        Me.txtPurchaseOrderNo.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2454), AppStrings.StringLookup.GetString(2498))
        Me.txtPurchaseOrderNo.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2532), AppStrings.StringLookup.GetString(2544))
        Me.txtPurchaseOrderNo.Properties.ReadOnly = True
        Me.txtPurchaseOrderNo.Size = New System.Drawing.Size(241, 32)
        Me.txtPurchaseOrderNo.TabIndex = 14
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox7.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 14.0!)
        Me.TextBox7.Location = New System.Drawing.Point(74, 106)
        Me.TextBox7.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = AppStrings.StringLookup.GetString(7014)
        Me.TextBox7.Size = New System.Drawing.Size(169, 32)
        Me.TextBox7.TabIndex = 13
        Me.TextBox7.Text = AppStrings.StringLookup.GetString(7034)
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox8
        '
        Me.TextBox8.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox8.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 14.0!)
        Me.TextBox8.Location = New System.Drawing.Point(71, 57)
        Me.TextBox8.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox8.Multiline = True
        Me.TextBox8.Name = AppStrings.StringLookup.GetString(7072)
        Me.TextBox8.Size = New System.Drawing.Size(169, 32)
        Me.TextBox8.TabIndex = 15
        Me.TextBox8.Text = AppStrings.StringLookup.GetString(7092)
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLotSerialNo
        '
        Me.txtLotSerialNo.Enabled = False
        Me.txtLotSerialNo.Location = New System.Drawing.Point(249, 57)
        Me.txtLotSerialNo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtLotSerialNo.Name = AppStrings.StringLookup.GetString(7136)
        Me.txtLotSerialNo.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtLotSerialNo.Properties.Appearance.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(2404), 16.0!)
        Me.txtLotSerialNo.Properties.Appearance.Options.UseFont = True
        Me.txtLotSerialNo.Properties.Appearance.Options.UseTextOptions = True
        Me.txtLotSerialNo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtLotSerialNo.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2420), System.Type.GetTypeFromHandle(TypeHandles.GetTypeHandle(16777373)))
        Me.txtLotSerialNo.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2454), AppStrings.StringLookup.GetString(2498))
        Me.txtLotSerialNo.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2532), AppStrings.StringLookup.GetString(2544))
        Me.txtLotSerialNo.Properties.ReadOnly = True
        Me.txtLotSerialNo.Size = New System.Drawing.Size(241, 32)
        Me.txtLotSerialNo.TabIndex = 16
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 14.0!)
        Me.TextBox1.Location = New System.Drawing.Point(287, 159)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = AppStrings.StringLookup.GetString(7168)
        Me.TextBox1.Size = New System.Drawing.Size(106, 32)
        Me.TextBox1.TabIndex = 17
        Me.TextBox1.Text = AppStrings.StringLookup.GetString(5152)
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox9
        '
        Me.TextBox9.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox9.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 14.0!)
        Me.TextBox9.Location = New System.Drawing.Point(108, 213)
        Me.TextBox9.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = AppStrings.StringLookup.GetString(7188)
        Me.TextBox9.Size = New System.Drawing.Size(83, 32)
        Me.TextBox9.TabIndex = 18
        Me.TextBox9.Text = AppStrings.StringLookup.GetString(5176)
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox10.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(1458), 14.0!)
        Me.TextBox10.Location = New System.Drawing.Point(341, 213)
        Me.TextBox10.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox10.Multiline = True
        Me.TextBox10.Name = AppStrings.StringLookup.GetString(7208)
        Me.TextBox10.Size = New System.Drawing.Size(73, 32)
        Me.TextBox10.TabIndex = 19
        Me.TextBox10.Text = AppStrings.StringLookup.GetString(5196)
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtThickness
        '
        Me.txtThickness.Enabled = False
        Me.txtThickness.Location = New System.Drawing.Point(397, 156)
        Me.txtThickness.Margin = New System.Windows.Forms.Padding(4)
        Me.txtThickness.Name = AppStrings.StringLookup.GetString(7230)
        Me.txtThickness.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtThickness.Properties.Appearance.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(2404), 16.0!)
        Me.txtThickness.Properties.Appearance.Options.UseFont = True
        Me.txtThickness.Properties.Appearance.Options.UseTextOptions = True
        Me.txtThickness.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtThickness.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2420), System.Type.GetTypeFromHandle(TypeHandles.GetTypeHandle(16777373)))
        Me.txtThickness.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2454), AppStrings.StringLookup.GetString(2498))
        Me.txtThickness.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2532), AppStrings.StringLookup.GetString(2544))
        Me.txtThickness.Properties.ReadOnly = True
        Me.txtThickness.Size = New System.Drawing.Size(93, 32)
        Me.txtThickness.TabIndex = 20
        '
        'txtSpecies
        '
        Me.txtSpecies.Enabled = False
        Me.txtSpecies.Location = New System.Drawing.Point(200, 210)
        Me.txtSpecies.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSpecies.Name = AppStrings.StringLookup.GetString(7258)
        Me.txtSpecies.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtSpecies.Properties.Appearance.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(2404), 16.0!)
        Me.txtSpecies.Properties.Appearance.Options.UseFont = True
        Me.txtSpecies.Properties.Appearance.Options.UseTextOptions = True
        Me.txtSpecies.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtSpecies.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2420), System.Type.GetTypeFromHandle(TypeHandles.GetTypeHandle(16777373)))
        Me.txtSpecies.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2454), AppStrings.StringLookup.GetString(2498))
        Me.txtSpecies.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2532), AppStrings.StringLookup.GetString(2544))
        Me.txtSpecies.Properties.ReadOnly = True
        Me.txtSpecies.Size = New System.Drawing.Size(135, 32)
        Me.txtSpecies.TabIndex = 21
        '
        'txtGrade
        '
        Me.txtGrade.Enabled = False
        Me.txtGrade.Location = New System.Drawing.Point(420, 210)
        Me.txtGrade.Margin = New System.Windows.Forms.Padding(4)
        Me.txtGrade.Name = AppStrings.StringLookup.GetString(7282)
        Me.txtGrade.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtGrade.Properties.Appearance.Font = New System.Drawing.Font(AppStrings.StringLookup.GetString(2404), 16.0!)
        Me.txtGrade.Properties.Appearance.Options.UseFont = True
        Me.txtGrade.Properties.Appearance.Options.UseTextOptions = True
        Me.txtGrade.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtGrade.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2420), System.Type.GetTypeFromHandle(TypeHandles.GetTypeHandle(16777373)))
        Me.txtGrade.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2454), AppStrings.StringLookup.GetString(2498))
        Me.txtGrade.Properties.MaskSettings.Set(AppStrings.StringLookup.GetString(2532), AppStrings.StringLookup.GetString(2544))
        Me.txtGrade.Properties.ReadOnly = True
        Me.txtGrade.Size = New System.Drawing.Size(70, 32)
        Me.txtGrade.TabIndex = 22
        '
        'FrmInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 429)
        Me.Controls.Add(Me.txtGrade)
        Me.Controls.Add(Me.txtSpecies)
        Me.Controls.Add(Me.txtThickness)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.txtLotSerialNo)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.txtPurchaseOrderNo)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.txtUnitCost)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.txtVendor)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.txtItemCode)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.lblLotQty)
        Me.Controls.Add(Me.txtLotQty)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = AppStrings.StringLookup.GetString(7302)
        Me.Text = AppStrings.StringLookup.GetString(7322)
        CType(Me.txtLotQty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItemCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVendor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnitCost.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPurchaseOrderNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLotSerialNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtThickness.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSpecies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGrade.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents txtLotQty As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLotQty As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents txtItemCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents txtVendor As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUnitCost As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents txtPurchaseOrderNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents txtLotSerialNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents txtThickness As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSpecies As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtGrade As DevExpress.XtraEditors.TextEdit
End Class
