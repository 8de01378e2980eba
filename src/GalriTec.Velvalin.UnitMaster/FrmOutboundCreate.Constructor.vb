Imports RenleTro.Velvalin.Core

Partial Public Class FrmOutboundCreate

    ''' <summary>
    ''' Builds one grid row for each field the machine center asks for, headed with the texts that
    ''' ProcessButtonPress reads. A field the center does not ask for keeps the main form's inbound
    ''' value. Text rows start from the inbound label, the lot or the main form's last entry, and
    ''' otherwise read "--" (not entered). InitializeDataGridData then turns the listed rows into
    ''' drop-downs.
    ''' </summary>
    Public Sub New(frmMain As FrmMain, machineCenter As MachineCenter, prodRun As ProductionRunMaster,
                   fgItemCodes As List(Of FGItemCode), unitMaster As SageUnitMaster, prevInput As String,
                   label As VelvalinLabel)
        InitializeComponent()
        mFrmMain = frmMain
        MachineCenterInfo = machineCenter
        mProdRun = prodRun
        mFGItemCodes = If(fgItemCodes, New List(Of FGItemCode))
        mUnitMaster = If(unitMaster, New SageUnitMaster)
        Me.PrevInput = prevInput
        mLabel = label
        ' FG lines belong to the one unit this dialog creates.
        FrmFGOutboundDetails.FGData = Nothing

        Dim center As String = machineCenter.MachineCode
        lblMachineCenter.Text = center
        cbType.SelectedItem = "Outbound"
        oskbPassword.FocusControl = dgvInputs
        ' The FG check box handler reads every row's header, so the grid has no blank new row.
        dgvInputs.AllowUserToAddRows = False

        Dim inbound As VelvalinLabel = If(label, New VelvalinLabel)
        If machineCenter.ThicknessRequired Then AddInputRow("Thickness:", mUnitMaster.Thickness, frmMain.mThickness)
        If machineCenter.SpeciesRequired Then AddInputRow("Species:")
        If machineCenter.GradeRequired Then AddInputRow("Grade:")
        If machineCenter.WidthRequired Then AddInputRow("Width:")
        If machineCenter.GlueUpRatioRequired Then
            AddInputRow("Ply:")
            AddInputRow("Cap:")
            AddInputRow("Fill:")
            AddInputRow("Num. of Fill:")
        End If
        If Not String.IsNullOrEmpty(machineCenter.ItemCodes) Then AddInputRow("Item Code:")
        AddInputRow("Pieces:")
        AddInputRow("Avg Length:")
        ' RSA B takes BF and derives LF from it. These centers compute LF from pieces and average
        ' length, and an entered LF would replace the computed one, so they get no LF row.
        If center = "RSA B" Then
            AddInputRow("BF:")
        ElseIf Not {"RSA A", "EJ Band Resaw", "EJ Spindle Sander", "EJ Spindle Sander B"}.Contains(center) Then
            AddInputRow("LF:")
        End If
        AddInputRow("Lengths:", inbound.Lengths)
        AddInputRow("Vendor:", inbound.Vendor, mUnitMaster.VendorNo, frmMain.mVendor)
        AddInputRow("Work Center:", frmMain.mWorkCenter)
        AddInputRow("Counted By:", frmMain.mCountedBy)

        ' FG, edge prep and FIL change how a Ripsaw center computes LF and composes the item code.
        Dim ripsaw As Boolean = center.Contains("Ripsaw")
        lblFG.Visible = ripsaw
        chkFG.Visible = ripsaw
        lblEdgePrep.Visible = ripsaw
        chkEdgePrep.Visible = ripsaw
        lblFIL.Visible = ripsaw
        chkFIL.Visible = ripsaw

        InitializeDataGridData()
    End Sub

    Private Sub AddInputRow(fieldName As String, ParamArray defaults() As String)
        dgvInputs.Rows.Add(fieldName, If(defaults.FirstOrDefault(Function(d) Not String.IsNullOrWhiteSpace(d)), "--"))
    End Sub
End Class
