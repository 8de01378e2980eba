<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTicket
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
        Me.lblLabelNum = New System.Windows.Forms.Label()
        Me.txtLabelNum = New System.Windows.Forms.TextBox()
        Me.lblItemCode = New System.Windows.Forms.Label()
        Me.txtItemCode = New System.Windows.Forms.TextBox()
        Me.lblLF = New System.Windows.Forms.Label()
        Me.txtLF = New System.Windows.Forms.TextBox()
        Me.lblBF = New System.Windows.Forms.Label()
        Me.txtBF = New System.Windows.Forms.TextBox()
        Me.lblPC = New System.Windows.Forms.Label()
        Me.txtPC = New System.Windows.Forms.TextBox()
        Me.lblPly = New System.Windows.Forms.Label()
        Me.txtPly = New System.Windows.Forms.TextBox()
        Me.lblCap = New System.Windows.Forms.Label()
        Me.txtCap = New System.Windows.Forms.TextBox()
        Me.lblFill = New System.Windows.Forms.Label()
        Me.txtFill = New System.Windows.Forms.TextBox()
        Me.lblNumOfFill = New System.Windows.Forms.Label()
        Me.txtNumOfFill = New System.Windows.Forms.TextBox()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.lblThickness = New System.Windows.Forms.Label()
        Me.txtThickness = New System.Windows.Forms.TextBox()
        Me.lblSpecies = New System.Windows.Forms.Label()
        Me.txtSpecies = New System.Windows.Forms.TextBox()
        Me.lblGrade = New System.Windows.Forms.Label()
        Me.txtGrade = New System.Windows.Forms.TextBox()
        Me.lblVendor = New System.Windows.Forms.Label()
        Me.txtVendor = New System.Windows.Forms.TextBox()
        Me.lblLengths = New System.Windows.Forms.Label()
        Me.txtLengths = New System.Windows.Forms.TextBox()
        Me.lblWorkCenter = New System.Windows.Forms.Label()
        Me.txtWorkCenter = New System.Windows.Forms.TextBox()
        Me.lblCountedBy = New System.Windows.Forms.Label()
        Me.txtCountedBy = New System.Windows.Forms.TextBox()
        Me.lblDateField = New System.Windows.Forms.Label()
        Me.txtDateField = New System.Windows.Forms.TextBox()
        Me.lblProductSize = New System.Windows.Forms.Label()
        Me.txtProductSize = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLabelNum
        '
        Me.lblLabelNum.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblLabelNum.Location = New System.Drawing.Point(12, 12)
        Me.lblLabelNum.Name = "lblLabelNum"
        Me.lblLabelNum.Size = New System.Drawing.Size(140, 34)
        Me.lblLabelNum.Text = "Label #"
        Me.lblLabelNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLabelNum
        '
        Me.txtLabelNum.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtLabelNum.Location = New System.Drawing.Point(158, 12)
        Me.txtLabelNum.Name = "txtLabelNum"
        Me.txtLabelNum.Size = New System.Drawing.Size(260, 32)
        Me.txtLabelNum.TabIndex = 0
        '
        'lblItemCode
        '
        Me.lblItemCode.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblItemCode.Location = New System.Drawing.Point(12, 56)
        Me.lblItemCode.Name = "lblItemCode"
        Me.lblItemCode.Size = New System.Drawing.Size(140, 34)
        Me.lblItemCode.Text = "Item Code"
        Me.lblItemCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtItemCode
        '
        Me.txtItemCode.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtItemCode.Location = New System.Drawing.Point(158, 56)
        Me.txtItemCode.Name = "txtItemCode"
        Me.txtItemCode.Size = New System.Drawing.Size(260, 32)
        Me.txtItemCode.TabIndex = 1
        '
        'lblLF
        '
        Me.lblLF.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblLF.Location = New System.Drawing.Point(12, 100)
        Me.lblLF.Name = "lblLF"
        Me.lblLF.Size = New System.Drawing.Size(140, 34)
        Me.lblLF.Text = "LF"
        Me.lblLF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLF
        '
        Me.txtLF.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtLF.Location = New System.Drawing.Point(158, 100)
        Me.txtLF.Name = "txtLF"
        Me.txtLF.Size = New System.Drawing.Size(260, 32)
        Me.txtLF.TabIndex = 2
        '
        'lblBF
        '
        Me.lblBF.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblBF.Location = New System.Drawing.Point(12, 144)
        Me.lblBF.Name = "lblBF"
        Me.lblBF.Size = New System.Drawing.Size(140, 34)
        Me.lblBF.Text = "BF"
        Me.lblBF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBF
        '
        Me.txtBF.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtBF.Location = New System.Drawing.Point(158, 144)
        Me.txtBF.Name = "txtBF"
        Me.txtBF.Size = New System.Drawing.Size(260, 32)
        Me.txtBF.TabIndex = 3
        '
        'lblPC
        '
        Me.lblPC.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblPC.Location = New System.Drawing.Point(12, 188)
        Me.lblPC.Name = "lblPC"
        Me.lblPC.Size = New System.Drawing.Size(140, 34)
        Me.lblPC.Text = "PCs"
        Me.lblPC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPC
        '
        Me.txtPC.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtPC.Location = New System.Drawing.Point(158, 188)
        Me.txtPC.Name = "txtPC"
        Me.txtPC.Size = New System.Drawing.Size(260, 32)
        Me.txtPC.TabIndex = 4
        '
        'lblPly
        '
        Me.lblPly.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblPly.Location = New System.Drawing.Point(12, 232)
        Me.lblPly.Name = "lblPly"
        Me.lblPly.Size = New System.Drawing.Size(140, 34)
        Me.lblPly.Text = "Ply"
        Me.lblPly.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPly
        '
        Me.txtPly.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtPly.Location = New System.Drawing.Point(158, 232)
        Me.txtPly.Name = "txtPly"
        Me.txtPly.Size = New System.Drawing.Size(260, 32)
        Me.txtPly.TabIndex = 5
        '
        'lblCap
        '
        Me.lblCap.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblCap.Location = New System.Drawing.Point(12, 276)
        Me.lblCap.Name = "lblCap"
        Me.lblCap.Size = New System.Drawing.Size(140, 34)
        Me.lblCap.Text = "Cap"
        Me.lblCap.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCap
        '
        Me.txtCap.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtCap.Location = New System.Drawing.Point(158, 276)
        Me.txtCap.Name = "txtCap"
        Me.txtCap.Size = New System.Drawing.Size(260, 32)
        Me.txtCap.TabIndex = 6
        '
        'lblFill
        '
        Me.lblFill.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblFill.Location = New System.Drawing.Point(12, 320)
        Me.lblFill.Name = "lblFill"
        Me.lblFill.Size = New System.Drawing.Size(140, 34)
        Me.lblFill.Text = "Fill"
        Me.lblFill.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFill
        '
        Me.txtFill.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtFill.Location = New System.Drawing.Point(158, 320)
        Me.txtFill.Name = "txtFill"
        Me.txtFill.Size = New System.Drawing.Size(260, 32)
        Me.txtFill.TabIndex = 7
        '
        'lblNumOfFill
        '
        Me.lblNumOfFill.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblNumOfFill.Location = New System.Drawing.Point(12, 364)
        Me.lblNumOfFill.Name = "lblNumOfFill"
        Me.lblNumOfFill.Size = New System.Drawing.Size(140, 34)
        Me.lblNumOfFill.Text = "# of Fill"
        Me.lblNumOfFill.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNumOfFill
        '
        Me.txtNumOfFill.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtNumOfFill.Location = New System.Drawing.Point(158, 364)
        Me.txtNumOfFill.Name = "txtNumOfFill"
        Me.txtNumOfFill.Size = New System.Drawing.Size(260, 32)
        Me.txtNumOfFill.TabIndex = 8
        '
        'lblWidth
        '
        Me.lblWidth.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblWidth.Location = New System.Drawing.Point(12, 408)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(140, 34)
        Me.lblWidth.Text = "Width"
        Me.lblWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWidth
        '
        Me.txtWidth.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtWidth.Location = New System.Drawing.Point(158, 408)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(260, 32)
        Me.txtWidth.TabIndex = 9
        '
        'lblThickness
        '
        Me.lblThickness.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblThickness.Location = New System.Drawing.Point(442, 12)
        Me.lblThickness.Name = "lblThickness"
        Me.lblThickness.Size = New System.Drawing.Size(140, 34)
        Me.lblThickness.Text = "Thickness"
        Me.lblThickness.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtThickness
        '
        Me.txtThickness.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtThickness.Location = New System.Drawing.Point(588, 12)
        Me.txtThickness.Name = "txtThickness"
        Me.txtThickness.Size = New System.Drawing.Size(260, 32)
        Me.txtThickness.TabIndex = 10
        '
        'lblSpecies
        '
        Me.lblSpecies.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblSpecies.Location = New System.Drawing.Point(442, 56)
        Me.lblSpecies.Name = "lblSpecies"
        Me.lblSpecies.Size = New System.Drawing.Size(140, 34)
        Me.lblSpecies.Text = "Species"
        Me.lblSpecies.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSpecies
        '
        Me.txtSpecies.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtSpecies.Location = New System.Drawing.Point(588, 56)
        Me.txtSpecies.Name = "txtSpecies"
        Me.txtSpecies.Size = New System.Drawing.Size(260, 32)
        Me.txtSpecies.TabIndex = 11
        '
        'lblGrade
        '
        Me.lblGrade.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblGrade.Location = New System.Drawing.Point(442, 100)
        Me.lblGrade.Name = "lblGrade"
        Me.lblGrade.Size = New System.Drawing.Size(140, 34)
        Me.lblGrade.Text = "Grade"
        Me.lblGrade.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGrade
        '
        Me.txtGrade.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtGrade.Location = New System.Drawing.Point(588, 100)
        Me.txtGrade.Name = "txtGrade"
        Me.txtGrade.Size = New System.Drawing.Size(260, 32)
        Me.txtGrade.TabIndex = 12
        '
        'lblVendor
        '
        Me.lblVendor.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblVendor.Location = New System.Drawing.Point(442, 144)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(140, 34)
        Me.lblVendor.Text = "Vendor"
        Me.lblVendor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVendor
        '
        Me.txtVendor.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtVendor.Location = New System.Drawing.Point(588, 144)
        Me.txtVendor.Name = "txtVendor"
        Me.txtVendor.Size = New System.Drawing.Size(260, 32)
        Me.txtVendor.TabIndex = 13
        '
        'lblLengths
        '
        Me.lblLengths.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblLengths.Location = New System.Drawing.Point(442, 188)
        Me.lblLengths.Name = "lblLengths"
        Me.lblLengths.Size = New System.Drawing.Size(140, 34)
        Me.lblLengths.Text = "Lengths"
        Me.lblLengths.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLengths
        '
        Me.txtLengths.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtLengths.Location = New System.Drawing.Point(588, 188)
        Me.txtLengths.Name = "txtLengths"
        Me.txtLengths.Size = New System.Drawing.Size(260, 32)
        Me.txtLengths.TabIndex = 14
        '
        'lblWorkCenter
        '
        Me.lblWorkCenter.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblWorkCenter.Location = New System.Drawing.Point(442, 232)
        Me.lblWorkCenter.Name = "lblWorkCenter"
        Me.lblWorkCenter.Size = New System.Drawing.Size(140, 34)
        Me.lblWorkCenter.Text = "Work Center"
        Me.lblWorkCenter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWorkCenter
        '
        Me.txtWorkCenter.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtWorkCenter.Location = New System.Drawing.Point(588, 232)
        Me.txtWorkCenter.Name = "txtWorkCenter"
        Me.txtWorkCenter.Size = New System.Drawing.Size(260, 32)
        Me.txtWorkCenter.TabIndex = 15
        '
        'lblCountedBy
        '
        Me.lblCountedBy.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblCountedBy.Location = New System.Drawing.Point(442, 276)
        Me.lblCountedBy.Name = "lblCountedBy"
        Me.lblCountedBy.Size = New System.Drawing.Size(140, 34)
        Me.lblCountedBy.Text = "Counted By"
        Me.lblCountedBy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCountedBy
        '
        Me.txtCountedBy.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtCountedBy.Location = New System.Drawing.Point(588, 276)
        Me.txtCountedBy.Name = "txtCountedBy"
        Me.txtCountedBy.Size = New System.Drawing.Size(260, 32)
        Me.txtCountedBy.TabIndex = 16
        '
        'lblDateField
        '
        Me.lblDateField.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblDateField.Location = New System.Drawing.Point(442, 320)
        Me.lblDateField.Name = "lblDateField"
        Me.lblDateField.Size = New System.Drawing.Size(140, 34)
        Me.lblDateField.Text = "Date"
        Me.lblDateField.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDateField
        '
        Me.txtDateField.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtDateField.Location = New System.Drawing.Point(588, 320)
        Me.txtDateField.Name = "txtDateField"
        Me.txtDateField.Size = New System.Drawing.Size(260, 32)
        Me.txtDateField.TabIndex = 17
        '
        'lblProductSize
        '
        Me.lblProductSize.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblProductSize.Location = New System.Drawing.Point(442, 364)
        Me.lblProductSize.Name = "lblProductSize"
        Me.lblProductSize.Size = New System.Drawing.Size(140, 34)
        Me.lblProductSize.Text = "Product Size"
        Me.lblProductSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProductSize
        '
        Me.txtProductSize.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtProductSize.Location = New System.Drawing.Point(588, 364)
        Me.txtProductSize.Name = "txtProductSize"
        Me.txtProductSize.Size = New System.Drawing.Size(260, 32)
        Me.txtProductSize.TabIndex = 18
        '
        'btnOk
        '
        Me.btnOk.Font = New System.Drawing.Font("Segoe UI", 16.0!)
        Me.btnOk.Location = New System.Drawing.Point(268, 460)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(150, 50)
        Me.btnOk.TabIndex = 19
        Me.btnOk.Text = "Print"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 16.0!)
        Me.btnCancel.Location = New System.Drawing.Point(450, 460)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(150, 50)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FrmTicket
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(870, 525)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.txtProductSize)
        Me.Controls.Add(Me.lblProductSize)
        Me.Controls.Add(Me.txtDateField)
        Me.Controls.Add(Me.lblDateField)
        Me.Controls.Add(Me.txtCountedBy)
        Me.Controls.Add(Me.lblCountedBy)
        Me.Controls.Add(Me.txtWorkCenter)
        Me.Controls.Add(Me.lblWorkCenter)
        Me.Controls.Add(Me.txtLengths)
        Me.Controls.Add(Me.lblLengths)
        Me.Controls.Add(Me.txtVendor)
        Me.Controls.Add(Me.lblVendor)
        Me.Controls.Add(Me.txtGrade)
        Me.Controls.Add(Me.lblGrade)
        Me.Controls.Add(Me.txtSpecies)
        Me.Controls.Add(Me.lblSpecies)
        Me.Controls.Add(Me.txtThickness)
        Me.Controls.Add(Me.lblThickness)
        Me.Controls.Add(Me.txtWidth)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.txtNumOfFill)
        Me.Controls.Add(Me.lblNumOfFill)
        Me.Controls.Add(Me.txtFill)
        Me.Controls.Add(Me.lblFill)
        Me.Controls.Add(Me.txtCap)
        Me.Controls.Add(Me.lblCap)
        Me.Controls.Add(Me.txtPly)
        Me.Controls.Add(Me.lblPly)
        Me.Controls.Add(Me.txtPC)
        Me.Controls.Add(Me.lblPC)
        Me.Controls.Add(Me.txtBF)
        Me.Controls.Add(Me.lblBF)
        Me.Controls.Add(Me.txtLF)
        Me.Controls.Add(Me.lblLF)
        Me.Controls.Add(Me.txtItemCode)
        Me.Controls.Add(Me.lblItemCode)
        Me.Controls.Add(Me.txtLabelNum)
        Me.Controls.Add(Me.lblLabelNum)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTicket"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ticket"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblLabelNum As Label
    Friend WithEvents txtLabelNum As TextBox
    Friend WithEvents lblItemCode As Label
    Friend WithEvents txtItemCode As TextBox
    Friend WithEvents lblLF As Label
    Friend WithEvents txtLF As TextBox
    Friend WithEvents lblBF As Label
    Friend WithEvents txtBF As TextBox
    Friend WithEvents lblPC As Label
    Friend WithEvents txtPC As TextBox
    Friend WithEvents lblPly As Label
    Friend WithEvents txtPly As TextBox
    Friend WithEvents lblCap As Label
    Friend WithEvents txtCap As TextBox
    Friend WithEvents lblFill As Label
    Friend WithEvents txtFill As TextBox
    Friend WithEvents lblNumOfFill As Label
    Friend WithEvents txtNumOfFill As TextBox
    Friend WithEvents lblWidth As Label
    Friend WithEvents txtWidth As TextBox
    Friend WithEvents lblThickness As Label
    Friend WithEvents txtThickness As TextBox
    Friend WithEvents lblSpecies As Label
    Friend WithEvents txtSpecies As TextBox
    Friend WithEvents lblGrade As Label
    Friend WithEvents txtGrade As TextBox
    Friend WithEvents lblVendor As Label
    Friend WithEvents txtVendor As TextBox
    Friend WithEvents lblLengths As Label
    Friend WithEvents txtLengths As TextBox
    Friend WithEvents lblWorkCenter As Label
    Friend WithEvents txtWorkCenter As TextBox
    Friend WithEvents lblCountedBy As Label
    Friend WithEvents txtCountedBy As TextBox
    Friend WithEvents lblDateField As Label
    Friend WithEvents txtDateField As TextBox
    Friend WithEvents lblProductSize As Label
    Friend WithEvents txtProductSize As TextBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
