Imports DevExpress.XtraEditors
Imports RenleTro.Velvalin.Core

''' <summary>
''' Shows one label's fields before it is printed. A new label (reprint False) can be edited and
''' OK writes the edits onto the same label object the caller passed; a reprinted or viewed ticket
''' is shown read-only. OK returns DialogResult.OK (the caller prints), Cancel returns Cancel.
''' </summary>
Public Class FrmTicket

    ''' <summary>
    ''' The label passed in. It is the caller's own object, never a copy: the caller numbers it
    ''' after the dialog and compares this label's number with its own.
    ''' </summary>
    Public mVelvalinLabel As VelvalinLabel

    Private ReadOnly m_Reprint As Boolean

    ''' <param name="main">The main form that opens the dialog.</param>
    ''' <param name="label">The label to show; edits are written back onto it.</param>
    ''' <param name="reprint">True for a ticket that is already logged: the fields are read-only.</param>
    ''' <param name="viewTicket">True when an existing ticket is opened from an inbound tile or
    ''' the tree viewer rather than from the outbound tiles.</param>
    ''' <param name="fromTreeViewer">True when opened from the tree viewer (no tile).</param>
    ''' <param name="tile">The clicked tile, or Nothing.</param>
    ''' <param name="internalClick">True when Use Remaining clicked the tile itself; the dialog is
    ''' still shown so the operator confirms the label before it is printed.</param>
    Public Sub New(main As FrmMain, label As VelvalinLabel, reprint As Boolean, viewTicket As Boolean,
                   fromTreeViewer As Boolean, tile As TileItem, internalClick As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' main, viewTicket, tile and internalClick change nothing in what the dialog shows or does.
        mVelvalinLabel = label
        m_Reprint = reprint

        txtLabelNum.Text = label.LabelNum
        txtItemCode.Text = label.ItemCode
        txtLF.Text = label.LF
        txtBF.Text = label.BF
        txtPC.Text = label.PC
        txtPly.Text = label.Ply
        txtCap.Text = label.Cap
        txtFill.Text = label.Fill
        txtNumOfFill.Text = label.NumOfFill
        txtWidth.Text = label.Width
        txtThickness.Text = label.Thickness
        txtSpecies.Text = label.Species
        txtGrade.Text = label.Grade
        txtVendor.Text = label.Vendor
        txtLengths.Text = label.Lengths
        txtWorkCenter.Text = label.WorkCenter
        txtCountedBy.Text = label.CountedBy
        txtDateField.Text = label.DateField
        txtProductSize.Text = label.ProductSize

        For Each box As TextBox In Me.Controls.OfType(Of TextBox)()
            box.ReadOnly = reprint
        Next
        ' The caller gives a new label its number after OK, so the number is never typed here.
        txtLabelNum.ReadOnly = True

        If fromTreeViewer Then
            Me.Text = "Tree Viewer - Ticket " & label.LabelNum
        ElseIf reprint Then
            Me.Text = "Reprint Ticket " & label.LabelNum
        Else
            Me.Text = "Print New Ticket"
        End If
        btnOk.Text = If(reprint, "Reprint", "Print")
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If Not m_Reprint Then
            With mVelvalinLabel
                .ItemCode = Edited(txtItemCode, .ItemCode)
                .LF = Edited(txtLF, .LF)
                .BF = Edited(txtBF, .BF)
                .PC = Edited(txtPC, .PC)
                .Ply = Edited(txtPly, .Ply)
                .Cap = Edited(txtCap, .Cap)
                .Fill = Edited(txtFill, .Fill)
                .NumOfFill = Edited(txtNumOfFill, .NumOfFill)
                .Width = Edited(txtWidth, .Width)
                .Thickness = Edited(txtThickness, .Thickness)
                .Species = Edited(txtSpecies, .Species)
                .Grade = Edited(txtGrade, .Grade)
                .Vendor = Edited(txtVendor, .Vendor)
                .Lengths = Edited(txtLengths, .Lengths)
                .WorkCenter = Edited(txtWorkCenter, .WorkCenter)
                .CountedBy = Edited(txtCountedBy, .CountedBy)
                .DateField = Edited(txtDateField, .DateField)
                .ProductSize = Edited(txtProductSize, .ProductSize)
            End With
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The box's text when it was changed, else the original value (so a field that was Nothing
    ''' and left blank stays Nothing; VB compares Nothing and "" as equal).
    ''' </summary>
    Private Shared Function Edited(box As TextBox, original As String) As String
        If box.Text = original Then Return original
        Return box.Text
    End Function

End Class
