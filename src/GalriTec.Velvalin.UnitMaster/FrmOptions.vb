Imports RenleTro.Velvalin.Core

''' <summary>
''' Edits the settings in App.Configuration. OK writes them with App.Configuration.Write() and
''' returns DialogResult.OK; Cancel changes nothing.
''' </summary>
Public Class FrmOptions

    ''' <param name="viewOnly">True shows the settings without letting them be changed (the
    ''' caller passes Not of its password check, so after a good password this is False).</param>
    ''' <param name="machineCenters">The machine centers the Core service knows (may be Nothing
    ''' before they are loaded); their codes are the choices for Machine Center.</param>
    Public Sub New(viewOnly As Boolean, machineCenters As List(Of MachineCenter))

        ' This call is required by the designer.
        InitializeComponent()

        With App.Configuration
            If machineCenters IsNot Nothing Then
                For Each center As MachineCenter In machineCenters
                    If Not cbMachineCenter.Items.Contains(center.MachineCode) Then
                        cbMachineCenter.Items.Add(center.MachineCode)
                    End If
                Next
            End If
            ' The configured center stays selectable even when the list lacks it.
            If Not String.IsNullOrEmpty(.MachineCenter) AndAlso Not cbMachineCenter.Items.Contains(.MachineCenter) Then
                cbMachineCenter.Items.Add(.MachineCenter)
            End If
            cbMachineCenter.SelectedItem = .MachineCenter

            txtMachineID.Text = .MachineID
            txtAllowedMachineCenters.Text = .AllowedMachineCenters
            txtPrinterIPAddress.Text = .Printer_IP_Address
            chkBarcodeRepeaterEnabled.Checked = .BarcodeRepeaterEnabled
            txtBarcodeRepeaterComPort.Text = .BarcodeRepeaterComPort
            txtCoreEndPointName.Text = .CoreEndPointName
            txtStationName.Text = .StationName
            chkVerboseLoggingEnabled.Checked = .VerboseLoggingEnabled
            numLabelLength.Value = Math.Max(numLabelLength.Minimum, Math.Min(numLabelLength.Maximum, .LabelLength))
        End With

        If viewOnly Then
            For Each c As Control In Me.Controls
                If c IsNot btnCancel AndAlso Not TypeOf c Is Label Then c.Enabled = False
            Next
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        With App.Configuration
            .MachineID = txtMachineID.Text.Trim()
            .MachineCenter = cbMachineCenter.Text
            .AllowedMachineCenters = txtAllowedMachineCenters.Text.Trim()
            .Printer_IP_Address = txtPrinterIPAddress.Text.Trim()
            .BarcodeRepeaterEnabled = chkBarcodeRepeaterEnabled.Checked
            .BarcodeRepeaterComPort = txtBarcodeRepeaterComPort.Text.Trim()
            .CoreEndPointName = txtCoreEndPointName.Text.Trim()
            .StationName = txtStationName.Text.Trim()
            .VerboseLoggingEnabled = chkVerboseLoggingEnabled.Checked
            .LabelLength = CInt(numLabelLength.Value)
            .Write()
        End With
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
