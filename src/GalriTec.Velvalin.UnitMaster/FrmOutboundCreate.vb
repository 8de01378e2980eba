' Collects the fields of an outbound tile in a two-column grid, turns them into a label with LF,
' BF, pieces and a built item code, and hands that label to the main form. InitializeDataGridData
' swaps selected value cells for dropdowns whose choices and defaults depend on the machine center
' and the inbound unit. The cell edit handlers keep "--" as the marker for an empty cell. On
' Create, ProcessButtonPress copies each row into fields on mFrmMain, fills partial-tile blanks
' from mLabel, computes LF and BF, checks FG detail totals and the material left, and only then
' calls AddOutboundTile and closes. The FG, edge prep and FIL checkboxes change which item codes
' are offered and which suffixes get appended, and the FG details dialog writes its summed pieces
' and LF back into the grid before Create checks them.
Imports RenleTro
Imports RenleTro.Velvalin.Core
Imports RenleTro.Logger
Imports RenleTro.Windows.Forms
Imports Westwind.Utilities
Imports GalriTec
''' <summary>
''' The form keeps no running totals of its own: each value read from the grid is written into a
''' field of mFrmMain, and the label built from those fields goes back through
''' mFrmMain.AddOutboundTile.
''' </summary>
Public Class FrmOutboundCreate
    ''' <summary>
    ''' Machine center whose MachineCode, ItemCodes, WidthRequired and quantity units decide the
    ''' dropdown lists, the LF/BF formula, the item code pattern and which material check runs.
    ''' </summary>
    Private MachineCenterInfo As MachineCenter

    ''' <summary>
    ''' Main form that both supplies defaults (mThickness, CurrentLabelNum, MaterialAmtLeft) and
    ''' receives every value read from the grid; its fields are overwritten on each Create press.
    ''' </summary>
    Private mFrmMain As FrmMain
    Private mProdRun As ProductionRunMaster
    ''' <summary>
    ''' FG item codes added to the Item Code dropdown on first load for the EJ Ripsaw centers, and
    ''' for any center while the FG box is checked.
    ''' </summary>
    Private mFGItemCodes As List(Of FGItemCode)
    ''' <summary>
    ''' Inbound unit whose Thickness, Species and Grade, when set, become the starting selections in
    ''' their dropdowns.
    ''' </summary>
    Private mUnitMaster As SageUnitMaster
    ''' <summary>
    ''' Text that replaces the whole item code when the Partial box is checked, giving
    ''' "&lt;PrevInput&gt; from Tile".
    ''' </summary>
    Private PrevInput As String
    ''' <summary>
    ''' Source tile for a partial: with Partial checked, its Ply, Cap, Fill, NumOfFill and Width
    ''' fill any grid value left at "--", and its LF decides whether LF is recomputed from pieces.
    ''' </summary>
    Private mLabel As VelvalinLabel
    ''' <summary>
    ''' While True, a chosen item code is put on the label as-is even when the FG box is not
    ''' checked.
    ''' </summary>
    Private FirstTile As Boolean = True

    ''' <summary>
    ''' Rows are matched by the trimmed header text in column 0, so a header must read exactly
    ''' "Thickness:", "Species:" and so on to get a dropdown; other rows keep their text cells. A
    ''' dropdown value that is not in its Items makes the grid raise DataError, which OnDataError
    ''' cancels.
    ''' </summary>
    Private Sub InitializeDataGridData()
        For Each Row As DataGridViewRow In dgvInputs.Rows
            If Row.Cells(0).Value IsNot Nothing Then
                Dim FieldName As String = Row.Cells(0).Value.ToString.Trim
                If FieldName = "Thickness:" Or
                   FieldName = "Species:" Or
                   FieldName = "Grade:" Or
                   FieldName = "Item Code:" Or
                   FieldName = "Ply:" Or
                   FieldName = "Num. of Fill:" Then
                    ' Override building combo box
                    Dim DataCell As New DataGridViewComboBoxCell()

                    DataCell.FlatStyle = FlatStyle.Flat

                    ' Determine Insert Data
                    Select Case FieldName
                        Case "Thickness:"
                            ' Thickness gets no dropdown on any center whose code contains
                            ' "Ripsaw" or "EJ Table Saw" (so "EJ Table Saw B" too): Continue For
                            ' skips the cell swap and the row keeps its plain text cell.
                            If Not (MachineCenterInfo.MachineCode.Contains("Ripsaw") = False And
                                    MachineCenterInfo.MachineCode.Contains("EJ Ripsaw") = False And
                                    MachineCenterInfo.MachineCode.Contains("EJ Table Saw") = False) Then
                                Continue For
                            End If
                            DataCell.Items.AddRange({"--",
                                                     "1",
                                                     "1 1/4",
                                                     "1 1/2",
                                                     "1 3/4",
                                                     "2"})
                            ' Add Default of Inbound Thickness
                            If mFrmMain.mThickness IsNot Nothing Then
                                DataCell.Value = mFrmMain.mThickness
                            End If
                            ' The inbound unit's thickness wins over the main form's and is also
                            ' appended to Items, so the selection is one of the choices even when
                            ' it is not in the fixed list; species and grade follow the same
                            ' pattern.
                            If mUnitMaster.Thickness IsNot Nothing Then
                                DataCell.Items.Add(mUnitMaster.Thickness)
                                DataCell.Value = mUnitMaster.Thickness
                            End If
                        Case "Species:"
                            DataCell.Items.AddRange({"--",
                                                     "POP",
                                                     "CAD",
                                                     "HMC"})

                            If mUnitMaster.Species IsNot Nothing Then
                                DataCell.Items.Add(mUnitMaster.Species)
                                DataCell.Value = mUnitMaster.Species
                            End If
                        Case "Grade:"
                            DataCell.Items.AddRange({"--",
                                                     "FG",
                                                     "PREMIUM"})
                            If mUnitMaster.Grade IsNot Nothing Then
                                DataCell.Items.Add(mUnitMaster.Grade)
                                DataCell.Value = mUnitMaster.Grade
                            End If
                        Case "Ply:"
                            ' Any code containing "EJ Table Saw", including "EJ Table Saw B", gets
                            ' the longer list; other centers get only "--", "1" and "2".
                            If MachineCenterInfo.MachineCode.Contains("EJ Table Saw") Then
                                DataCell.Items.AddRange({"--",
                                                     "1",
                                                     "2",
                                                     "1",
                                                     "1 1/4",
                                                     "1 1/2"})
                            Else
                                DataCell.Items.AddRange({"--",
                                                     "1",
                                                     "2"})
                            End If
                        Case "Num. of Fill:"
                            If MachineCenterInfo.MachineCode.Contains("EJ Table Saw") Then
                                DataCell.Items.AddRange({"--",
                                                     "0",
                                                     "1",
                                                     "2",
                                                     "1",
                                                     "1 1/4",
                                                     "1 1/2"})
                            Else
                                DataCell.Items.AddRange({"--",
                                                     "0",
                                                     "1",
                                                     "2"})
                            End If
                        Case "Item Code:"
                            ' ItemCodes is a comma-separated list; each piece becomes a choice
                            ' exactly as written, with no trimming, so "A, B" yields "A" and " B".
                            Dim strItems As String() = MachineCenterInfo.ItemCodes.Split(",")
                            DataCell.Items.AddRange(strItems)

                            ' These three codes are matched exactly, so other Ripsaw centers start
                            ' without the FG codes until the FG box is checked.
                            If MachineCenterInfo.MachineCode = "EJ Ripsaw" Or
                               MachineCenterInfo.MachineCode = "EJ Ripsaw B" Or
                               MachineCenterInfo.MachineCode = "EJ Ripsaw C" Then
                                For Each FGItemCode As FGItemCode In mFGItemCodes
                                    DataCell.Items.Add(FGItemCode.ItemCode)
                                Next
                            End If

                    End Select
                    ' Thickness is swapped only when the center is neither "EJ Table Saw" nor "EJ
                    ' Table Saw B"; the other dropdown rows are swapped unconditionally.
                    If FieldName <> "Thickness:" Then
                        Row.Cells(1) = DataCell
                    Else
                        If MachineCenterInfo.MachineCode <> "EJ Table Saw" AndAlso MachineCenterInfo.MachineCode <> "EJ Table Saw B" Then
                            Row.Cells(1) = DataCell
                        End If
                    End If
                End If
            End If
        Next

        ' Default Items:
        For Each row As DataGridViewRow In dgvInputs.Rows
            ' Second pass: any dropdown still without a value falls back to Items(0), which is
            ' "--" for the fixed lists and the first configured code for Item Code.
            If (TypeOf row.Cells(1) Is DataGridViewComboBoxCell) Then
                Dim DataCell As DataGridViewComboBoxCell = row.Cells(1)
                If (DataCell.Value Is Nothing OrElse String.IsNullOrWhiteSpace(DataCell.Value.ToString())) Then
                    DataCell.Value = DataCell.Items(0) ' Default to 1st item in Dropdown
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each step after the first loop reads the mFrmMain fields that loop fills, so it must run
    ''' first. Any exception, such as CDbl or Substring on a "--" or empty value, lands in the final
    ''' Catch and is shown, leaving the form open and nothing added.
    ''' </summary>
    Private Sub ProcessButtonPress(sender As Object, e As EventArgs) Handles btnCreate.Click
        Try
            If dgvInputs.Rows.Count > 0 Then
                ' Process Header Inputs
                For Each Row As DataGridViewRow In dgvInputs.Rows
                    ' Dropdown rows and text rows are read separately: a dropdown value of Nothing
                    ' becomes "", while a text row is read only when both its header and value are
                    ' set, and is trimmed. A Thickness row left as text on Ripsaw and Table Saw
                    ' centers is caught by the second Select.
                    If (TypeOf Row.Cells(1) Is DataGridViewComboBoxCell) Then
                        Dim DataCell As DataGridViewComboBoxCell = Row.Cells(1)
                        Dim CellValue As String = If(DataCell.Value IsNot Nothing, DataCell.Value.ToString, "")
                        Dim Header As String = Row.Cells(0).Value.ToString.Trim
                        Select Case Header
                            Case "Thickness:"
                                mFrmMain.mThickness = CellValue
                            Case "Species:"
                                mFrmMain.mSpecies = CellValue
                            Case "Grade:"
                                mFrmMain.mGrade = CellValue
                            Case "Item Code:"
                                mFrmMain.mItemCode = CellValue
                            Case "Ply:"
                                mFrmMain.mPly = CellValue
                            Case "Num. of Fill:"
                                mFrmMain.mNumOfFill = CellValue
                        End Select
                    ElseIf Row.Cells(0).Value IsNot Nothing AndAlso Row.Cells(1).Value IsNot Nothing Then
                        Dim Header As String = Row.Cells(0).Value.ToString.Trim
                        Dim CellValue As String = Row.Cells(1).Value.ToString.Trim
                        Select Case Header
                            Case "Avg Length:"
                                mFrmMain.mAvgLength = CellValue
                            Case "Pieces:"
                                mFrmMain.mPieces = CellValue
                            Case "LF:"
                                mFrmMain.mLF = CellValue
                            Case "BF:"
                                mFrmMain.mBF = CellValue
                            Case "Cap:"
                                mFrmMain.mCap = CellValue
                            Case "Fill:"
                                mFrmMain.mFill = CellValue
                            Case "Width:"
                                mFrmMain.mWidth = CellValue
                            Case "Vendor:"
                                mFrmMain.mVendor = CellValue
                            Case "Work Center:"
                                mFrmMain.mWorkCenter = CellValue
                            Case "Counted By:"
                                mFrmMain.mCountedBy = CellValue
                            Case "Thickness:"
                                mFrmMain.mThickness = CellValue
                            Case "Lengths:"
                                mFrmMain.mLengths = CellValue
                        End Select
                    End If
                Next
            End If

            ' Taking care of special cases
            If mLabel IsNot Nothing Then
                ' With Partial checked, any of these five fields containing "--" takes the source
                ' tile's value, so a partial inherits its parent's dimensions where none were
                ' entered.
                If chkPartial.Checked Then
                    If mFrmMain.mPly.Contains("--") Then
                        mFrmMain.mPly = mLabel.Ply
                    End If
                    If mFrmMain.mCap.Contains("--") Then
                        mFrmMain.mCap = mLabel.Cap
                    End If
                    If mFrmMain.mFill.Contains("--") Then
                        mFrmMain.mFill = mLabel.Fill
                    End If
                    If mFrmMain.mNumOfFill.Contains("--") Then
                        mFrmMain.mNumOfFill = mLabel.NumOfFill
                    End If
                    If mFrmMain.mWidth.Contains("--") Then
                        mFrmMain.mWidth = mLabel.Width
                    End If
                End If
            End If

            ' Calculate LF & BF
            Dim LF As Double
            Dim BF As Double
            Dim dblThickness As Double
            Dim dblPieces As Double
            Dim dblAvgLength As Double
            Dim dblWidth As Double
            ' The fraction choices are mapped by hand because Double.Parse cannot read "1 1/4";
            ' any other text is parsed, and a failure such as "--" sets thickness to 1.
            Try
                If mFrmMain.mThickness = "1" Then ' If Thickness if 1
                    dblThickness = 1
                ElseIf mFrmMain.mThickness = "1 1/4" Then
                    dblThickness = 1.25
                ElseIf mFrmMain.mThickness = "1 1/2" Then
                    dblThickness = 1.5
                ElseIf mFrmMain.mThickness = "1 3/4" Then
                    dblThickness = 1.75
                ElseIf mFrmMain.mThickness = "2" Then
                    dblThickness = 2
                Else
                    dblThickness = Double.Parse(mFrmMain.mThickness)
                End If
            Catch ex As Exception
                dblThickness = 1
            End Try
            ' A width that fails to parse stays 0, which makes BF 0 in the formulas that multiply
            ' by width.
            Double.TryParse(mFrmMain.mWidth, dblWidth)
            ' RSA B works backwards from an entered BF: LF = Floor(BF / width / thickness * 12).
            ' Example: BF 100, width 4, thickness 1.5 gives 100/4 = 25, 25/1.5 = 16.67, times 12 =
            ' 200 LF.
            If MachineCenterInfo.MachineCode = "RSA B" Then
                LF = Math.Floor(CDbl(mFrmMain.mBF) / dblWidth / dblThickness * 12)
                BF = CDbl(mFrmMain.mBF)
            ElseIf MachineCenterInfo.MachineCode = "RSA A" Or
               MachineCenterInfo.MachineCode = "EJ Band Resaw" Or
               MachineCenterInfo.MachineCode = "EJ Drill Ripsaw" Or
               MachineCenterInfo.MachineCode = "EJ Drill Ripsaw B" Or
               MachineCenterInfo.MachineCode = "EJ Spindle Sander" Or
               MachineCenterInfo.MachineCode = "EJ Spindle Sander B" Or
               MachineCenterInfo.MachineCode = "EJ Table Saw" Or
               MachineCenterInfo.MachineCode = "EJ Table Saw B" Or
               MachineCenterInfo.MachineCode.Contains("Ripsaw") And chkEdgePrep.Checked Or
               MachineCenterInfo.MachineCode.Contains("Ripsaw") And chkFIL.Checked Or
               MachineCenterInfo.MachineCode = "EJ Table Saw" And mFrmMain.mAvgLength <> "" Or
               MachineCenterInfo.MachineCode = "EJ Table Saw B" And mFrmMain.mAvgLength <> "" Then

                Double.TryParse(mFrmMain.mPieces, dblPieces)
                Double.TryParse(mFrmMain.mAvgLength, dblAvgLength)
                LF = Math.Ceiling(dblPieces * dblAvgLength)
                BF = Math.Ceiling((LF * dblWidth * dblThickness) / 12)
            Else
                ' The remaining centers take the entered LF and only derive BF, e.g. LF 120, width
                ' 3, thickness 1 gives Ceiling(360/12) = 30. LF stays 0 here, so the label later
                ' uses the entered LF text.
                Double.TryParse(mFrmMain.mAvgLength, dblAvgLength)
                ' Partial Special Case LF
                If (chkPartial.Checked AndAlso mFrmMain.mLF = "--" AndAlso mLabel.LF IsNot Nothing AndAlso mLabel.LF <> "--") Then
                    Double.TryParse(mFrmMain.mPieces, dblPieces)
                    LF = Math.Ceiling(dblPieces * dblAvgLength)
                    BF = Math.Ceiling((LF * dblWidth * dblThickness) / 12)
                Else
                    ' mLF is text; VB converts it to a number for the multiplication, so a
                    ' non-numeric LF throws into the outer Catch.
                    BF = Math.Ceiling(mFrmMain.mLF * dblWidth * dblThickness / 12)
                End If
            End If

            Dim intInput As Integer
            Integer.TryParse(mFrmMain.mInput, intInput)
            Dim OutboundRow As New RenleTro.Velvalin.Core.UnitMaster
            OutboundRow.ProdRun = mProdRun.ProdRun
            OutboundRow.InboundUnit = 0
            OutboundRow.OutboundUnit = 0
            OutboundRow.UMCost = intInput
            OutboundRow.CountedBy = mFrmMain.mCountedBy
            OutboundRow.UnusedMaterialAmt = 0
            OutboundRow.MaterialUM = MachineCenterInfo.OutputQuantityUnit
            OutboundRow.ItemCode = ""
            OutboundRow.Lengths = intInput
            OutboundRow.OutputProcess = MachineCenterInfo.MachineCode
            OutboundRow.Vendor = ""
            OutboundRow.PO_Nbr = ""
            OutboundRow.TimeStamp = DateTime.Now

            ' Initialize Label
            Dim CurrentLabel As New VelvalinLabel()

            ' The three EJ Ripsaw codes and FG tiles get direction "Id" and a number formatted
            ' with "1000", where the 1 is a literal and each 0 a digit placeholder, so 42 gives
            ' "1042". Every other tile gets "Out" and "0000", so 42 gives "0042".
            If MachineCenterInfo.MachineCode = "EJ Ripsaw" Or
               MachineCenterInfo.MachineCode = "EJ Ripsaw B" Or
               MachineCenterInfo.MachineCode = "EJ Ripsaw C" Or
               chkFG.Checked Then
                CurrentLabel.Direction = "Id"
                CurrentLabel.LabelNum = mFrmMain.CurrentLabelNum.ToString("1000")
            Else
                CurrentLabel.Direction = "Out"
                CurrentLabel.LabelNum = mFrmMain.CurrentLabelNum.ToString("0000")
            End If
            CurrentLabel.MachineCenter = MachineCenterInfo.MachineCode
            CurrentLabel.MachineID = App.Configuration.MachineID
            CurrentLabel.Type = cbType.Text
            ' An entered LF is used unless a Ripsaw or Table Saw center computed a non-zero LF
            ' above. With no LF entered (blank or "--"), the computed value is used, which may be
            ' "0".
            If Not String.IsNullOrWhiteSpace(mFrmMain.mLF) AndAlso mFrmMain.mLF <> "--" Then
                If MachineCenterInfo.MachineCode.Contains("Ripsaw") And LF <> 0 _
                    Or MachineCenterInfo.MachineCode = "EJ Table Saw" And LF <> 0 _
                    Or MachineCenterInfo.MachineCode = "EJ Table Saw B" And LF <> 0 _
                    Then
                    CurrentLabel.LF = LF.ToString
                Else
                    CurrentLabel.LF = mFrmMain.mLF
                End If
            Else
                CurrentLabel.LF = LF.ToString
            End If
            ' A ply left at "--" is not entered, so the label gets no ply.
            If Not String.IsNullOrWhiteSpace(mFrmMain.mPly) AndAlso mFrmMain.mPly <> "--" Then
                CurrentLabel.Ply = mFrmMain.mPly & " Ply"
                ' CurrentLabel.LF is text here. The multiplication converts both sides to numbers
                ' and stores the product back as text, e.g. LF "120" with ply "2" gives "240".
                CurrentLabel.LF *= mFrmMain.mPly
            End If
            CurrentLabel.Cap = mFrmMain.mCap
            CurrentLabel.Fill = mFrmMain.mFill
            CurrentLabel.NumOfFill = mFrmMain.mNumOfFill
            CurrentLabel.BF = BF.ToString
            ' dblPieces is only filled on the paths that compute LF from pieces. Elsewhere it is 0
            ' and Ripsaw centers fall back to the entered text.
            If (dblPieces > 0) Then
                CurrentLabel.PC = dblPieces.ToString
            ElseIf CurrentLabel.MachineCenter.Contains("Ripsaw") Or CurrentLabel.MachineCenter = "EJ Ripsaw" Or MachineCenterInfo.MachineCode = "EJ Ripsaw B" Or MachineCenterInfo.MachineCode = "EJ Ripsaw C" Then
                CurrentLabel.PC = mFrmMain.mPieces
            Else
                CurrentLabel.PC = ""
            End If
            ' Each "--" placeholder is stripped before it reaches the label, so an unset field
            ' prints blank. ProductSize joins thickness and width, e.g. "1 1/2" and "4" give "1
            ' 1/2x4".
            CurrentLabel.Width = mFrmMain.mWidth.Replace("--", "")
            CurrentLabel.Grade = mFrmMain.mGrade.Replace("--", "")
            CurrentLabel.Thickness = mFrmMain.mThickness.Replace("--", "")
            CurrentLabel.Species = mFrmMain.mSpecies.Replace("--", "")
            CurrentLabel.Lengths = mFrmMain.mLengths.Replace("--", "")
            CurrentLabel.Vendor = mFrmMain.mVendor.Replace("--", "")
            CurrentLabel.WorkCenter = mFrmMain.mWorkCenter.Replace("--", "")
            CurrentLabel.CountedBy = mFrmMain.mCountedBy.Replace("--", "")
            CurrentLabel.DateField = DateTime.Now.ToString("MM/dd/yyyy")
            CurrentLabel.ProductSize = mFrmMain.mThickness.Replace("--", "") & "x" & mFrmMain.mWidth.Replace("--", "")

            ' FGData is read through the FrmFGOutboundDetails type name, so these are the rows
            ' entered in the dialog opened by btnEditFGData; they go onto the label and are
            ' checked next.
            CurrentLabel.FGDetails = FrmFGOutboundDetails.FGData


            ' CHECK IF ANY INFO TO VERIFY
            If FrmFGOutboundDetails.FGData IsNot Nothing Then
                If FrmFGOutboundDetails.FGData.Count > 0 Then
                    Dim LFCheck As Double = 0
                    Dim PCCheck As Double = 0
                    For Each info As VelvalinFGDetails In FrmFGOutboundDetails.FGData
                        LFCheck += info.LF
                        PCCheck += info.Pieces
                    Next

                    If PCCheck <> CurrentLabel.PC Then
                        BigMessageBox.Show(String.Format("Pieces Mismatch [PC]" & vbNewLine & vbNewLine & "The Pieces do not add upp to the Tile Pieces, {0}." & vbNewLine & vbNewLine & "Please change in 'EDIT FG DATA'.", CurrentLabel.PC), Nothing, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                        Exit Sub
                    End If

                    If LFCheck <> CurrentLabel.LF Then
                        BigMessageBox.Show(String.Format("Pieces Mismatch [LF]" & vbNewLine & vbNewLine & "The Pieces do not add upp to the Tile LF, {0}." & vbNewLine & vbNewLine & "Please change in 'EDIT FG DATA'.", CurrentLabel.LF), Nothing, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                        Exit Sub
                    End If
                End If
            End If

            ' WE SET DEFAULT VALUE FOR ITEM CODES OF '--'
            ' We check if -- then see if we actually are creating
            If mFrmMain.mItemCode = "--" Then
                mFrmMain.mItemCode = ""
            End If

            ' And binds tighter than Or: a chosen code is used as-is when FG is checked or
            ' FirstTile is True; otherwise a code is assembled from the dimension fields.
            If mFrmMain.mItemCode <> "" And chkFG.Checked _
             Or mFrmMain.mItemCode <> "" And FirstTile = True Then
                CurrentLabel.ItemCode = mFrmMain.mItemCode
            Else
                ' Table Saw codes join species, any item code, the full thickness, "x", the width
                ' padded on the right with "0" to four characters, and lengths. Example: POP,
                ' thickness "1", width "4", lengths "8" give "POP1x40008".
                If MachineCenterInfo.MachineCode = "EJ Table Saw" Or MachineCenterInfo.MachineCode = "EJ Table Saw B" Then
                    'Fix for when Using comboboxes in the same column where there is never an items codes
                    CurrentLabel.ItemCode = mFrmMain.mSpecies &
                                        mFrmMain.mItemCode &
                                        mFrmMain.mThickness.Replace("--", "") & "x" &
                                        mFrmMain.mWidth.Replace("--", "").PadRight(4, "0") &
                                        mFrmMain.mLengths.Replace("--", "")
                Else
                    ' Centers with WidthRequired keep only the first character of thickness, so "1
                    ' 1/2" becomes "1". Grade, item code, "EL" and the width without "in", padded
                    ' to four characters, follow.
                    If MachineCenterInfo.WidthRequired Then
                        If MachineCenterInfo.MachineCode = "EJ Band Resaw" Then
                            ' Band resaw example: POP, "1 1/2", FG, no item code and width "3.5in"
                            ' give "POP1FGEL3.50WU".
                            CurrentLabel.ItemCode = mFrmMain.mSpecies &
                                                mFrmMain.mThickness.Replace("--", "").Substring(0, 1) &
                                                mFrmMain.mGrade.Replace("--", "") &
                                                mFrmMain.mItemCode.Replace("--", "") & "EL" &
                                                mFrmMain.mWidth.Replace("--", "").Replace("in", "").PadRight(4, "0") & "WU"
                        Else
                            ' On Ripsaw centers any selected item code is cleared, so the built
                            ' code does not carry it; for an empty code the first clause only
                            ' clears it again.
                            If mFrmMain.mItemCode = "" Or mFrmMain.mItemCode <> "" And MachineCenterInfo.MachineCode.Contains("Ripsaw") Then
                                mFrmMain.mItemCode = ""
                            End If
                            ' With FIL checked on a Ripsaw center, "FIL" follows the species, e.g.
                            ' POP, thickness "1", grade FG and width "2.5" give "POPFIL1FGEL2.50".
                            If mFrmMain.mItemCode = "" And MachineCenterInfo.MachineCode.Contains("Ripsaw") And chkFIL.Checked Then
                                CurrentLabel.ItemCode = mFrmMain.mSpecies & "FIL" &
                                                mFrmMain.mThickness.Replace("--", "").Substring(0, 1) &
                                                mFrmMain.mGrade.Replace("--", "") &
                                                mFrmMain.mItemCode.Replace("--", "") & "EL" &
                                                mFrmMain.mWidth.Replace("--", "").Replace("in", "").PadRight(4, "0")
                            Else
                                CurrentLabel.ItemCode = mFrmMain.mSpecies &
                                                mFrmMain.mThickness.Replace("--", "").Substring(0, 1) &
                                                mFrmMain.mGrade.Replace("--", "") &
                                                mFrmMain.mItemCode.Replace("--", "") & "EL" &
                                                mFrmMain.mWidth.Replace("--", "").Replace("in", "").PadRight(4, "0")
                            End If
                        End If
                    Else
                        If mFrmMain.mItemCode = "" Or mFrmMain.mItemCode <> "" And MachineCenterInfo.MachineCode.Contains("Ripsaw") Then
                            mFrmMain.mItemCode = ""
                        End If
                        If MachineCenterInfo.MachineCode = "EJ Table Saw" Then
                            If mFrmMain.mItemCode = "COMBO" Then
                                CurrentLabel.ItemCode = mFrmMain.mSpecies &
                                                mFrmMain.mThickness.Replace("--", "").Substring(0, 1) &
                                                mFrmMain.mWidth.Replace("--", "").Replace("in", "").PadRight(4, "0")
                            Else
                                CurrentLabel.ItemCode = mFrmMain.mSpecies &
                                                    mFrmMain.mThickness.Replace("--", "").Substring(0, 1) &
                                                    mFrmMain.mItemCode &
                                                    mFrmMain.mWidth.Replace("--", "").Replace("in", "").PadRight(4, "0")
                            End If
                        ElseIf mFrmMain.mItemCode = "" And MachineCenterInfo.MachineCode.Contains("Ripsaw") And chkFIL.Checked Then
                            CurrentLabel.ItemCode = mFrmMain.mSpecies & "FIL" &
                                                mFrmMain.mThickness.Replace("--", "") & "x" &
                                                mFrmMain.mWidth.Replace("--", "").Replace("in", "")
                        Else
                            CurrentLabel.ItemCode = mFrmMain.mSpecies &
                                                mFrmMain.mThickness.Replace("--", "").Substring(0, 1) &
                                                mFrmMain.mItemCode &
                                                mFrmMain.mWidth.Replace("--", "").Replace("in", "").PadRight(4, "0")
                        End If
                    End If
                    ' RSA A and RSA B take the suffix "O". Lengths containing "mix" in any case,
                    ' or a "-", also take "O", and a Lengths left at "--" matches the "-" test.
                    ' Otherwise non-blank lengths are appended, except on EJ Planer C.
                    If MachineCenterInfo.MachineCode = "RSA A" Or MachineCenterInfo.MachineCode = "RSA B" Then ' Item Code Outbound Suffix Check
                        CurrentLabel.ItemCode += "O"
                    ElseIf mFrmMain.mLengths.ToLower.Contains("mix") Or mFrmMain.mLengths.Contains("-") Then
                        CurrentLabel.ItemCode += "O"
                    ElseIf Not String.IsNullOrWhiteSpace(mFrmMain.mLengths.Replace("--", "")) And MachineCenterInfo.MachineCode <> "EJ Planer C" Then
                        CurrentLabel.ItemCode += mFrmMain.mLengths
                    End If
                End If
            End If

            ' Additional Case for EJ Planer C
            If MachineCenterInfo.MachineCode = "EJ Planer C" Then
                CurrentLabel.ItemCode += "MSQ"
            End If

            ' "EP" is appended once; a code that already contains "EP" anywhere is left as it is.
            If chkEdgePrep.Checked And CurrentLabel.ItemCode.Contains("EP") = False Then
                CurrentLabel.ItemCode += "EP"
            End If

            ' On EJ Table Saw both branches append the text "COMBO".
            If MachineCenterInfo.MachineCode = "EJ Table Saw" Then
                If mFrmMain.mItemCode = "COMBO" Then
                    CurrentLabel.ItemCode += mFrmMain.mItemCode
                Else
                    CurrentLabel.ItemCode += "COMBO"
                End If
            End If

            ' Partial replaces the whole code built above, so none of the suffixes survive.
            If chkPartial.Checked Then
                CurrentLabel.ItemCode = PrevInput & " from Tile"
            End If

            ' SQFT and BF outputs limit LF against MaterialAmtLeft, and LF outputs limit BF; the
            ' label text is converted to a number for the comparison. Example: 300 left and LF
            ' "320" shows the shortage, logs a warning and returns with the form open. Ripsaw
            ' centers skip the SQFT/BF check, and any other output unit adds nothing and leaves
            ' the form open.
            If MachineCenterInfo.OutputQuantityUnit = "SQFT" Or MachineCenterInfo.OutputQuantityUnit = "BF" Then
                ' CurrentLabel.LF already includes the ply multiplication, so a 2-ply tile needs
                ' twice the material. A ply of "--" counts as present in this test.
                If mFrmMain.mPly <> "" AndAlso (mFrmMain.MaterialAmtLeft < CurrentLabel.LF And (MachineCenterInfo.MachineCode = "EJ Table Saw" Or MachineCenterInfo.MachineCode = "EJ Table Saw B")) Then
                    BigMessageBox.Show("There is " & mFrmMain.MaterialAmtLeft.ToString & " " & MachineCenterInfo.InputQuantityUnit & " left, you need " & CurrentLabel.LF & " " & MachineCenterInfo.InputQuantityUnit, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
                    AppLogger.LogMsg(LogLevel.Warning, "There is " & mFrmMain.MaterialAmtLeft.ToString & " " & MachineCenterInfo.InputQuantityUnit & " left, if you use " & CurrentLabel.LF & " " & MachineCenterInfo.InputQuantityUnit)
                    Exit Sub
                ElseIf mFrmMain.MaterialAmtLeft < CurrentLabel.LF And MachineCenterInfo.MachineCode.Contains("Ripsaw") = False Then
                    BigMessageBox.Show("There is " & mFrmMain.MaterialAmtLeft.ToString & " " & MachineCenterInfo.InputQuantityUnit & " left, you need " & CurrentLabel.LF & " " & MachineCenterInfo.InputQuantityUnit, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
                    AppLogger.LogMsg(LogLevel.Warning, "There is " & mFrmMain.MaterialAmtLeft.ToString & " " & MachineCenterInfo.InputQuantityUnit & " left, if you use " & CurrentLabel.LF & " " & MachineCenterInfo.InputQuantityUnit)
                    Exit Sub
                End If
                ' The tile's quantity text is the label LF plus the output unit, e.g. "240 SQFT";
                ' the form closes only after the tile is added.
                mFrmMain.AddOutboundTile(CurrentLabel.LF & " " & MachineCenterInfo.OutputQuantityUnit, CurrentLabel, False)
                Me.Close()
            ElseIf MachineCenterInfo.OutputQuantityUnit = "LF" Then
                If mFrmMain.MaterialAmtLeft < CurrentLabel.BF Then
                    BigMessageBox.Show("There is " & mFrmMain.MaterialAmtLeft.ToString & " " & MachineCenterInfo.InputQuantityUnit & " left, you need " & CurrentLabel.BF & " LF", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
                    AppLogger.LogMsg(LogLevel.Warning, "There is " & mFrmMain.MaterialAmtLeft.ToString & " " & MachineCenterInfo.InputQuantityUnit & " left, if you use " & CurrentLabel.BF & " LF")
                    Exit Sub
                End If
                ' LF outputs use the label's BF value as the tile quantity, followed by the output
                ' unit.
                mFrmMain.AddOutboundTile(CurrentLabel.BF & " " & MachineCenterInfo.OutputQuantityUnit, CurrentLabel, False)
                Me.Close()
            End If

        Catch ex As Exception
            BigMessageBox.Show("There was a problem: " & ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Removing "--" as editing starts lets the user type into an empty cell; OnDataGridCellEndEdit
    ''' puts "--" back if the cell is left blank. Any error here is ignored.
    ''' </summary>
    Private Sub OnDataGridCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvInputs.CellBeginEdit
        Try
            Dim cell As DataGridViewCell = dgvInputs.Rows(e.RowIndex).Cells(e.ColumnIndex)
            If cell.Value IsNot Nothing Then
                cell.Value = cell.Value.ToString.Replace("--", "")
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Puts "--" into a cell left empty, so later readers see either a value or the "--" marker
    ''' instead of Nothing.
    ''' </summary>
    Private Sub OnDataGridCellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvInputs.CellEndEdit
        Try
            ' Added to prevent "object refererence" errors when focus leaves the DataGridView
            If dgvInputs Is Nothing Then
                Exit Sub
            End If
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim cell As DataGridViewCell = dgvInputs.Rows(e.RowIndex).Cells(e.ColumnIndex)
                If cell IsNot Nothing Then ' Check if the cell is not null before accessing Value property
                    If cell.Value Is Nothing OrElse String.IsNullOrWhiteSpace(cell.Value.ToString()) Then
                        cell.Value = "--"
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Cancelling stops the grid from throwing, for example when a dropdown holds a value that is
    ''' not in its Items.
    ''' </summary>
    Private Sub OnDataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvInputs.DataError
        e.Cancel = True ' Prevent the exception from being raised
    End Sub

    ''' <summary>
    ''' Checking FG shows the FG data button, clears and locks both edge prep and FIL, and rebuilds
    ''' the Item Code dropdown with the FG codes added. Unchecking unlocks them and rebuilds the
    ''' dropdown from ItemCodes alone. Only the first "Item Code:" row is changed.
    ''' </summary>
    Private Sub OnFGCheckBoxChanged(sender As Object, e As EventArgs) Handles chkFG.CheckedChanged
        ' IF CHECKS TRUE IN EDIT MODE THAT IS DONE THROUGH BUTTON DISABLE AND ALLOW FG FRM TO OPEN
        If chkFG.Checked Then
            btnEditFGData.Visible = True
            ' Both are unchecked before either is disabled: unchecking one re-enables the other.
            chkEdgePrep.Checked = False
            chkFIL.Checked = False
            chkEdgePrep.Enabled = False
            chkFIL.Enabled = False

            For Each row As DataGridViewRow In dgvInputs.Rows
                If row.Cells(0).Value.ToString.Trim = "Item Code:" Then
                    Dim DataCell As New DataGridViewComboBoxCell()

                    Dim strItems As String() = MachineCenterInfo.ItemCodes.Split(",")
                    DataCell.Items.AddRange(strItems)

                    ' FG codes are added here for any center, whereas first load adds them only
                    ' for the EJ Ripsaw codes.
                    For Each FGItemCode As FGItemCode In mFGItemCodes
                        DataCell.Items.Add(FGItemCode.ItemCode)
                    Next

                    row.Cells(1) = DataCell
                    Dim comboBox As DataGridViewComboBoxCell = row.Cells(1)
                    If comboBox.Value IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(comboBox.Value.ToString()) Then
                        Exit For ' Already has a value, no need to set default
                    End If
                    ' With no value yet, the first ItemCodes entry is selected.
                    comboBox.Value = comboBox.Items(0) ' Default to 1st item in Dropdown
                    Exit For
                End If
            Next
        Else
            btnEditFGData.Visible = False
            chkEdgePrep.Enabled = True
            chkFIL.Enabled = True

            For Each row As DataGridViewRow In dgvInputs.Rows
                If row.Cells(0).Value.ToString.Trim = "Item Code:" Then
                    Dim DataCell As New DataGridViewComboBoxCell()

                    Dim strItems As String() = MachineCenterInfo.ItemCodes.Split(",")
                    DataCell.Items.AddRange(strItems)

                    row.Cells(1) = DataCell
                    Dim comboBox As DataGridViewComboBoxCell = row.Cells(1)
                    If comboBox.Value IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(comboBox.Value.ToString()) Then
                        Exit For ' Already has a value, no need to set default
                    End If
                    comboBox.Value = comboBox.Items(0) ' Default to 1st item in Dropdown
                    Exit For
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Opens the FG details dialog for this machine center. On OK, the pieces and LF of all FGData
    ''' rows are summed and written into the Pieces and LF rows, which is what lets the exact-match
    ''' check in ProcessButtonPress pass. Example: rows of 30 and 45 LF set the LF cell to 75.
    ''' </summary>
    Private Sub OnFGDataButtonClicked(sender As Object, e As EventArgs) Handles btnEditFGData.Click
        Using frm As FrmFGOutboundDetails = New FrmFGOutboundDetails(lblMachineCenter.Text)
            ' FOR THIS PROGRAM WAS DIFFICULT DECIDING WHICH FORM SHOULD CONTROL AND INPUT INTO THE MAIN FORM
            ' CHOSE THIS FORM DUE TO FOR THE LACK OF A BETTER SOLUTION
            ' IN PRINCIPLE IDEALLY THIS FORM SHOULD HAVE PASSED TO THE ADD FUNCTION OR SOMETHING AND NOT HAVE ONE FORM
            ' FAKE CONTROL ANOTHER
            ' INPUTS WHAT IS GOING TO BE SHOWN ON THE MAIN FRM OF UNITS BEFORE WE CREATE THE TILE
            If frm.ShowDialog() = DialogResult.OK Then
                Dim LFCheck As Double = 0
                Dim PCCheck As Double = 0
                For Each info As VelvalinFGDetails In FrmFGOutboundDetails.FGData
                    LFCheck += info.LF
                    PCCheck += info.Pieces
                Next

                ' This is a soft check.. code assumes that the values entered are correct and just adds the values together :c
                For Each Row As DataGridViewRow In dgvInputs.Rows
                    ' Rows whose value cell is Nothing are skipped; cells left blank after editing
                    ' hold "--", so those rows are still written.
                    If (Row.Cells(0).Value IsNot Nothing AndAlso Row.Cells(1).Value IsNot Nothing) Then
                        Dim Header As String = Row.Cells(0).Value.ToString.Trim
                        Select Case Header
                            Case "Pieces:"
                                Row.Cells(1).Value = PCCheck
                            Case "LF:"
                                Row.Cells(1).Value = LFCheck
                        End Select
                    End If
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Edge prep and FIL exclude each other: checking one clears and locks the other, and clearing
    ''' it unlocks the other, so these handlers allow at most one of them to be checked.
    ''' </summary>
    Private Sub OnEdgePrepChanged(sender As Object, e As EventArgs) Handles chkEdgePrep.CheckedChanged
        If chkEdgePrep.Checked Then
            chkFIL.Checked = False
            chkFIL.Enabled = False
        Else
            chkFIL.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of OnEdgePrepChanged. Setting chkEdgePrep.Checked here can raise that handler, which
    ''' then only re-enables chkFIL.
    ''' </summary>
    Private Sub OnFilChanged(sender As Object, e As EventArgs) Handles chkFIL.CheckedChanged
        If chkFIL.Checked Then
            chkEdgePrep.Checked = False
            chkEdgePrep.Enabled = False
        Else
            chkEdgePrep.Enabled = True
        End If
    End Sub
End Class
