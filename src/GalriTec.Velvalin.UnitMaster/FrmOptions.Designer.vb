<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOptions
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
        Me.lblMachineID = New System.Windows.Forms.Label()
        Me.txtMachineID = New System.Windows.Forms.TextBox()
        Me.lblMachineCenter = New System.Windows.Forms.Label()
        Me.cbMachineCenter = New System.Windows.Forms.ComboBox()
        Me.lblAllowedMachineCenters = New System.Windows.Forms.Label()
        Me.txtAllowedMachineCenters = New System.Windows.Forms.TextBox()
        Me.lblPrinterIPAddress = New System.Windows.Forms.Label()
        Me.txtPrinterIPAddress = New System.Windows.Forms.TextBox()
        Me.lblBarcodeRepeaterEnabled = New System.Windows.Forms.Label()
        Me.chkBarcodeRepeaterEnabled = New System.Windows.Forms.CheckBox()
        Me.lblBarcodeRepeaterComPort = New System.Windows.Forms.Label()
        Me.txtBarcodeRepeaterComPort = New System.Windows.Forms.TextBox()
        Me.lblCoreEndPointName = New System.Windows.Forms.Label()
        Me.txtCoreEndPointName = New System.Windows.Forms.TextBox()
        Me.lblStationName = New System.Windows.Forms.Label()
        Me.txtStationName = New System.Windows.Forms.TextBox()
        Me.lblVerboseLoggingEnabled = New System.Windows.Forms.Label()
        Me.chkVerboseLoggingEnabled = New System.Windows.Forms.CheckBox()
        Me.lblLabelLength = New System.Windows.Forms.Label()
        Me.numLabelLength = New System.Windows.Forms.NumericUpDown()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.numLabelLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMachineID
        '
        Me.lblMachineID.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblMachineID.Location = New System.Drawing.Point(12, 12)
        Me.lblMachineID.Name = "lblMachineID"
        Me.lblMachineID.Size = New System.Drawing.Size(250, 34)
        Me.lblMachineID.Text = "Machine ID"
        Me.lblMachineID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMachineID
        '
        Me.txtMachineID.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtMachineID.Location = New System.Drawing.Point(270, 12)
        Me.txtMachineID.Name = "txtMachineID"
        Me.txtMachineID.Size = New System.Drawing.Size(340, 34)
        Me.txtMachineID.TabIndex = 0
        '
        'lblMachineCenter
        '
        Me.lblMachineCenter.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblMachineCenter.Location = New System.Drawing.Point(12, 58)
        Me.lblMachineCenter.Name = "lblMachineCenter"
        Me.lblMachineCenter.Size = New System.Drawing.Size(250, 34)
        Me.lblMachineCenter.Text = "Machine Center"
        Me.lblMachineCenter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbMachineCenter
        '
        Me.cbMachineCenter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMachineCenter.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.cbMachineCenter.Location = New System.Drawing.Point(270, 58)
        Me.cbMachineCenter.Name = "cbMachineCenter"
        Me.cbMachineCenter.Size = New System.Drawing.Size(340, 34)
        Me.cbMachineCenter.TabIndex = 1
        '
        'lblAllowedMachineCenters
        '
        Me.lblAllowedMachineCenters.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblAllowedMachineCenters.Location = New System.Drawing.Point(12, 104)
        Me.lblAllowedMachineCenters.Name = "lblAllowedMachineCenters"
        Me.lblAllowedMachineCenters.Size = New System.Drawing.Size(250, 34)
        Me.lblAllowedMachineCenters.Text = "Allowed Machine Centers"
        Me.lblAllowedMachineCenters.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAllowedMachineCenters
        '
        Me.txtAllowedMachineCenters.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtAllowedMachineCenters.Location = New System.Drawing.Point(270, 104)
        Me.txtAllowedMachineCenters.Name = "txtAllowedMachineCenters"
        Me.txtAllowedMachineCenters.Size = New System.Drawing.Size(340, 34)
        Me.txtAllowedMachineCenters.TabIndex = 2
        '
        'lblPrinterIPAddress
        '
        Me.lblPrinterIPAddress.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblPrinterIPAddress.Location = New System.Drawing.Point(12, 150)
        Me.lblPrinterIPAddress.Name = "lblPrinterIPAddress"
        Me.lblPrinterIPAddress.Size = New System.Drawing.Size(250, 34)
        Me.lblPrinterIPAddress.Text = "Printer IP Address"
        Me.lblPrinterIPAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPrinterIPAddress
        '
        Me.txtPrinterIPAddress.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtPrinterIPAddress.Location = New System.Drawing.Point(270, 150)
        Me.txtPrinterIPAddress.Name = "txtPrinterIPAddress"
        Me.txtPrinterIPAddress.Size = New System.Drawing.Size(340, 34)
        Me.txtPrinterIPAddress.TabIndex = 3
        '
        'lblBarcodeRepeaterEnabled
        '
        Me.lblBarcodeRepeaterEnabled.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblBarcodeRepeaterEnabled.Location = New System.Drawing.Point(12, 196)
        Me.lblBarcodeRepeaterEnabled.Name = "lblBarcodeRepeaterEnabled"
        Me.lblBarcodeRepeaterEnabled.Size = New System.Drawing.Size(250, 34)
        Me.lblBarcodeRepeaterEnabled.Text = "Barcode Repeater"
        Me.lblBarcodeRepeaterEnabled.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkBarcodeRepeaterEnabled
        '
        Me.chkBarcodeRepeaterEnabled.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.chkBarcodeRepeaterEnabled.Location = New System.Drawing.Point(270, 196)
        Me.chkBarcodeRepeaterEnabled.Name = "chkBarcodeRepeaterEnabled"
        Me.chkBarcodeRepeaterEnabled.Size = New System.Drawing.Size(340, 34)
        Me.chkBarcodeRepeaterEnabled.TabIndex = 4
        Me.chkBarcodeRepeaterEnabled.Text = "Enabled"
        Me.chkBarcodeRepeaterEnabled.UseVisualStyleBackColor = True
        '
        'lblBarcodeRepeaterComPort
        '
        Me.lblBarcodeRepeaterComPort.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblBarcodeRepeaterComPort.Location = New System.Drawing.Point(12, 242)
        Me.lblBarcodeRepeaterComPort.Name = "lblBarcodeRepeaterComPort"
        Me.lblBarcodeRepeaterComPort.Size = New System.Drawing.Size(250, 34)
        Me.lblBarcodeRepeaterComPort.Text = "Repeater COM Port"
        Me.lblBarcodeRepeaterComPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBarcodeRepeaterComPort
        '
        Me.txtBarcodeRepeaterComPort.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtBarcodeRepeaterComPort.Location = New System.Drawing.Point(270, 242)
        Me.txtBarcodeRepeaterComPort.Name = "txtBarcodeRepeaterComPort"
        Me.txtBarcodeRepeaterComPort.Size = New System.Drawing.Size(340, 34)
        Me.txtBarcodeRepeaterComPort.TabIndex = 5
        '
        'lblCoreEndPointName
        '
        Me.lblCoreEndPointName.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblCoreEndPointName.Location = New System.Drawing.Point(12, 288)
        Me.lblCoreEndPointName.Name = "lblCoreEndPointName"
        Me.lblCoreEndPointName.Size = New System.Drawing.Size(250, 34)
        Me.lblCoreEndPointName.Text = "Core Endpoint"
        Me.lblCoreEndPointName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCoreEndPointName
        '
        Me.txtCoreEndPointName.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtCoreEndPointName.Location = New System.Drawing.Point(270, 288)
        Me.txtCoreEndPointName.Name = "txtCoreEndPointName"
        Me.txtCoreEndPointName.Size = New System.Drawing.Size(340, 34)
        Me.txtCoreEndPointName.TabIndex = 6
        '
        'lblStationName
        '
        Me.lblStationName.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblStationName.Location = New System.Drawing.Point(12, 334)
        Me.lblStationName.Name = "lblStationName"
        Me.lblStationName.Size = New System.Drawing.Size(250, 34)
        Me.lblStationName.Text = "Station Name"
        Me.lblStationName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtStationName
        '
        Me.txtStationName.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtStationName.Location = New System.Drawing.Point(270, 334)
        Me.txtStationName.Name = "txtStationName"
        Me.txtStationName.Size = New System.Drawing.Size(340, 34)
        Me.txtStationName.TabIndex = 7
        '
        'lblVerboseLoggingEnabled
        '
        Me.lblVerboseLoggingEnabled.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblVerboseLoggingEnabled.Location = New System.Drawing.Point(12, 380)
        Me.lblVerboseLoggingEnabled.Name = "lblVerboseLoggingEnabled"
        Me.lblVerboseLoggingEnabled.Size = New System.Drawing.Size(250, 34)
        Me.lblVerboseLoggingEnabled.Text = "Verbose Logging"
        Me.lblVerboseLoggingEnabled.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkVerboseLoggingEnabled
        '
        Me.chkVerboseLoggingEnabled.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.chkVerboseLoggingEnabled.Location = New System.Drawing.Point(270, 380)
        Me.chkVerboseLoggingEnabled.Name = "chkVerboseLoggingEnabled"
        Me.chkVerboseLoggingEnabled.Size = New System.Drawing.Size(340, 34)
        Me.chkVerboseLoggingEnabled.TabIndex = 8
        Me.chkVerboseLoggingEnabled.Text = "Enabled"
        Me.chkVerboseLoggingEnabled.UseVisualStyleBackColor = True
        '
        'lblLabelLength
        '
        Me.lblLabelLength.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblLabelLength.Location = New System.Drawing.Point(12, 426)
        Me.lblLabelLength.Name = "lblLabelLength"
        Me.lblLabelLength.Size = New System.Drawing.Size(250, 34)
        Me.lblLabelLength.Text = "Label Length"
        Me.lblLabelLength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numLabelLength
        '
        Me.numLabelLength.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.numLabelLength.Location = New System.Drawing.Point(270, 426)
        Me.numLabelLength.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numLabelLength.Name = "numLabelLength"
        Me.numLabelLength.Size = New System.Drawing.Size(200, 34)
        Me.numLabelLength.TabIndex = 9
        '
        'btnOk
        '
        Me.btnOk.Font = New System.Drawing.Font("Segoe UI", 16.0!)
        Me.btnOk.Location = New System.Drawing.Point(150, 480)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(150, 50)
        Me.btnOk.TabIndex = 10
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 16.0!)
        Me.btnCancel.Location = New System.Drawing.Point(330, 480)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(150, 50)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FrmOptions
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(630, 545)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.numLabelLength)
        Me.Controls.Add(Me.lblLabelLength)
        Me.Controls.Add(Me.chkVerboseLoggingEnabled)
        Me.Controls.Add(Me.lblVerboseLoggingEnabled)
        Me.Controls.Add(Me.txtStationName)
        Me.Controls.Add(Me.lblStationName)
        Me.Controls.Add(Me.txtCoreEndPointName)
        Me.Controls.Add(Me.lblCoreEndPointName)
        Me.Controls.Add(Me.txtBarcodeRepeaterComPort)
        Me.Controls.Add(Me.lblBarcodeRepeaterComPort)
        Me.Controls.Add(Me.chkBarcodeRepeaterEnabled)
        Me.Controls.Add(Me.lblBarcodeRepeaterEnabled)
        Me.Controls.Add(Me.txtPrinterIPAddress)
        Me.Controls.Add(Me.lblPrinterIPAddress)
        Me.Controls.Add(Me.txtAllowedMachineCenters)
        Me.Controls.Add(Me.lblAllowedMachineCenters)
        Me.Controls.Add(Me.cbMachineCenter)
        Me.Controls.Add(Me.lblMachineCenter)
        Me.Controls.Add(Me.txtMachineID)
        Me.Controls.Add(Me.lblMachineID)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        CType(Me.numLabelLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblMachineID As Label
    Friend WithEvents txtMachineID As TextBox
    Friend WithEvents lblMachineCenter As Label
    Friend WithEvents cbMachineCenter As ComboBox
    Friend WithEvents lblAllowedMachineCenters As Label
    Friend WithEvents txtAllowedMachineCenters As TextBox
    Friend WithEvents lblPrinterIPAddress As Label
    Friend WithEvents txtPrinterIPAddress As TextBox
    Friend WithEvents lblBarcodeRepeaterEnabled As Label
    Friend WithEvents chkBarcodeRepeaterEnabled As CheckBox
    Friend WithEvents lblBarcodeRepeaterComPort As Label
    Friend WithEvents txtBarcodeRepeaterComPort As TextBox
    Friend WithEvents lblCoreEndPointName As Label
    Friend WithEvents txtCoreEndPointName As TextBox
    Friend WithEvents lblStationName As Label
    Friend WithEvents txtStationName As TextBox
    Friend WithEvents lblVerboseLoggingEnabled As Label
    Friend WithEvents chkVerboseLoggingEnabled As CheckBox
    Friend WithEvents lblLabelLength As Label
    Friend WithEvents numLabelLength As NumericUpDown
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
