Imports RenleTro
Imports RenleTro.Velvalin.Core

Partial Public Class FrmInput

    ''' <summary>
    ''' Shows a purchased lot. A new lot (both flags False) asks for its quantity. In remove mode
    ''' the received quantity is shown read-only, so OK only confirms. View-only also hides OK,
    ''' which leaves nothing to edit or confirm.
    ''' </summary>
    Public Sub New(unitId As String, lot As SageUnitMaster, removeMode As Boolean, viewOnly As Boolean)
        InitializeComponent()
        m_NumericKeypad = New OnScreenKeyboardButton() With {.FocusControl = txtLotQty}

        txtLotSerialNo.Text = If(String.IsNullOrEmpty(lot.LotSerialNo), unitId, lot.LotSerialNo)
        txtPurchaseOrderNo.Text = lot.PurchaseOrderNo
        txtVendor.Text = lot.VendorNo
        txtUnitCost.Text = lot.UnitCost.ToString()
        txtItemCode.Text = lot.ItemCode
        txtThickness.Text = lot.Thickness
        txtSpecies.Text = lot.Species
        txtGrade.Text = lot.Grade

        If removeMode OrElse viewOnly Then
            ' A filled box also passes the not-blank check, so OK stays usable in remove mode.
            UserInput = lot.LotQtyReceived.ToString("0.##")
            txtLotQty.Properties.ReadOnly = True
        End If
        btnOk.Visible = Not viewOnly
    End Sub
End Class
