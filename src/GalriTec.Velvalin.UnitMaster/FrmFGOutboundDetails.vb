Imports RenleTro
Imports RenleTro.Velvalin.Core
Imports RenleTro.Windows.Forms

''' <summary>
''' The finished-goods lines (length, pieces, LF) of the outbound unit being created. FGData is
''' Shared so FrmOutboundCreate can read it after the dialog. Only OK replaces it.
''' </summary>
Public Class FrmFGOutboundDetails
    Public Shared FGData As List(Of VelvalinFGDetails)

    Public Sub New(machineCenter As String)
        InitializeComponent()
        lblMachineCenter.Text = machineCenter
        ' Reopening the dialog shows the lines entered before, so they can be edited.
        If FGData IsNot Nothing Then
            For Each line As VelvalinFGDetails In FGData
                dgvFGDetails.Rows.Add(line.Length, line.Pieces, line.LF)
            Next
        End If
    End Sub

    Private Sub OnCellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvFGDetails.CellEndEdit
        ' A line's LF is its length times its pieces, e.g. 8.5 x 30 = 255. LF can still be typed.
        Dim row As DataGridViewRow = dgvFGDetails.Rows(e.RowIndex)
        Dim length, pieces As Double
        If e.ColumnIndex <> colLF.Index AndAlso
           Double.TryParse(CStr(row.Cells(colLength.Index).Value), length) AndAlso
           Double.TryParse(CStr(row.Cells(colPieces.Index).Value), pieces) Then
            row.Cells(colLF.Index).Value = (length * pieces).ToString()
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim lines As New List(Of VelvalinFGDetails)
        For Each row As DataGridViewRow In dgvFGDetails.Rows
            If row.IsNewRow Then Continue For
            ' FrmOutboundCreate adds up Pieces and LF as numbers, so every line needs both.
            Dim pieces, lf As Double
            If Not Double.TryParse(CStr(row.Cells(colPieces.Index).Value), pieces) OrElse
               Not Double.TryParse(CStr(row.Cells(colLF.Index).Value), lf) Then
                BigMessageBox.Show("Every line needs a number of Pieces and LF.", "FG Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            ' The label number is filled in when the label is printed.
            lines.Add(New VelvalinFGDetails("", CStr(row.Cells(colLength.Index).Value), pieces.ToString(), lf.ToString()))
        Next
        FGData = lines
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
