<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmFGOutboundDetails
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMachineCenter = New System.Windows.Forms.Label()
        Me.dgvFGDetails = New System.Windows.Forms.DataGridView()
        Me.colLength = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPieces = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.dgvFGDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewCellStyle1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 15.0!)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 15.0!)
        Me.Label1.Location = New System.Drawing.Point(22, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 28)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "FG DATA:"
        '
        'lblMachineCenter
        '
        Me.lblMachineCenter.Font = New System.Drawing.Font("Segoe UI", 15.0!)
        Me.lblMachineCenter.Location = New System.Drawing.Point(210, 7)
        Me.lblMachineCenter.Name = "lblMachineCenter"
        Me.lblMachineCenter.Size = New System.Drawing.Size(260, 29)
        Me.lblMachineCenter.TabIndex = 1
        Me.lblMachineCenter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvFGDetails
        '
        Me.dgvFGDetails.AllowUserToResizeColumns = False
        Me.dgvFGDetails.AllowUserToResizeRows = False
        Me.dgvFGDetails.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvFGDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFGDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLength, Me.colPieces, Me.colLF})
        Me.dgvFGDetails.Location = New System.Drawing.Point(27, 42)
        Me.dgvFGDetails.MultiSelect = False
        Me.dgvFGDetails.Name = "dgvFGDetails"
        Me.dgvFGDetails.RowHeadersVisible = False
        Me.dgvFGDetails.RowTemplate.Height = 40
        Me.dgvFGDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvFGDetails.Size = New System.Drawing.Size(456, 360)
        Me.dgvFGDetails.TabIndex = 2
        '
        'colLength
        '
        Me.colLength.DefaultCellStyle = DataGridViewCellStyle1
        Me.colLength.HeaderText = "Length"
        Me.colLength.Name = "colLength"
        Me.colLength.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLength.Width = 150
        '
        'colPieces
        '
        Me.colPieces.DefaultCellStyle = DataGridViewCellStyle1
        Me.colPieces.HeaderText = "Pieces"
        Me.colPieces.Name = "colPieces"
        Me.colPieces.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPieces.Width = 150
        '
        'colLF
        '
        Me.colLF.DefaultCellStyle = DataGridViewCellStyle1
        Me.colLF.HeaderText = "LF"
        Me.colLF.Name = "colLF"
        Me.colLF.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLF.Width = 150
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.btnOk.Location = New System.Drawing.Point(27, 418)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(203, 44)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.btnCancel.Location = New System.Drawing.Point(280, 418)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(203, 44)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "CANCEL"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FrmFGOutboundDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(510, 474)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.dgvFGDetails)
        Me.Controls.Add(Me.lblMachineCenter)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FrmFGOutboundDetails"
        Me.Text = "FG Data"
        CType(Me.dgvFGDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents lblMachineCenter As Label
    Friend WithEvents dgvFGDetails As DataGridView
    Friend WithEvents colLength As DataGridViewTextBoxColumn
    Friend WithEvents colPieces As DataGridViewTextBoxColumn
    Friend WithEvents colLF As DataGridViewTextBoxColumn
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
