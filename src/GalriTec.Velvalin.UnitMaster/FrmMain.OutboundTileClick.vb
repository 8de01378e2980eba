' Handles a tile click on the main form. If the tile's Tag is a label waiting in PrintQueue, the
' handler opens a ticket form for it and gives it the next label number. It then records cost and
' unit-master links, logs and prints the ticket, adds to the output totals, consumes inbound
' material, and refreshes the tile and the queue. If the tile is not queued, it reprints an
' existing ticket found by the label number on the tile. When a label has a Ply, LF is divided by
' the ply count while the ticket form, the ticket log and the printer use it, and multiplied back
' afterwards.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.TextEdit
Imports Newtonsoft.Json.Linq
Imports RenleTro.Velvalin.Core
Imports RenleTro.Logger
Imports RenleTro.Windows.Forms
Imports RenleTro.Zebra.BarcodeEngine

Partial Public Class FrmMain
    Inherits Form


    ''' <summary>
    ''' Tile elements are read by position: element 0 holds the label number (subTitle) and element
    ''' 1 holds the quantity text (mainTitle). A tile with fewer than two elements throws at the
    ''' mainTitle read, and the Catch at the end reports it.
    ''' </summary>
    Private Sub TileItem_ItemClick(sender As Object, e As TileItemEventArgs)

        Try
            ' Stays False unless the tile's Tag is found in PrintQueue, and that decides whether
            ' the reprint path at the end runs.
            Dim CheckFromPrintQueue As Boolean = False
            Dim clickedTile As TileItem = e.Item
            Dim subTitle As String = e.Item.Elements.Item(0).Text
            Dim mainTitle As String = e.Item.Elements.Item(1).Text


            ' Maps each queued label to the label the ticket form returns, so the later swap can
            ' put the edited label into PrintQueue in place of the original.
            Dim dictReturnLabels As New Dictionary(Of VelvalinLabel, VelvalinLabel)
            Dim plyCount As Integer = 0
            ' Tag is matched by reference (Is), so only the exact queued object counts, not an
            ' equal copy.
            For Each el In PrintQueue
                If el Is e.Item.Tag Then
                    CheckFromPrintQueue = True 'used to avoid asking to duplicate same label
                    If Not String.IsNullOrWhiteSpace(el.Ply) Then
                        ' Ply must begin with the ply count followed by a space. For example, "3
                        ' PLY" gives plyCount = 3, and LF 120 becomes 40, so the ticket form sees LF
                        ' per ply.
                        plyCount = el.Ply.Substring(0, el.Ply.IndexOf(" "))
                        el.LF = CDbl(el.LF) / plyCount
                    End If
                    ' The form receives el with its per-ply LF. An early Return anywhere below
                    ' still disposes the form through Using.
                    Using ticketForm = New FrmTicket(Me, el, False, False, False, e.Item, _isInternalTileClick)

                        If ticketForm.ShowDialog() = DialogResult.OK Then

                            ' mVelvalinLabel is the label the form hands back. The rest of the OK
                            ' branch logs and prints that label, and uses el for the label number
                            ' and quantities.
                            dictReturnLabels(el) = ticketForm.mVelvalinLabel

                            Dim responseLabelNumLog As New CoreTicketLogResponse()
                            ' The new label number is one past the highest number logged in either
                            ' direction. For example, if the highest inbound number is "000120"
                            ' (next 121) and the highest outbound is "000098" (next 99), the
                            ' larger, 121, is kept and el gets "000121". Both branches run the
                            ' same two lookups, and the max does not depend on their order.
                            If el.Direction = DataConstants.Direction.Inbound.ToString Then
                                Dim InboundLabel As Integer = 0
                                Dim OutboundLabel As Integer = 0
                                _coreClient.TicketLog_GetHighestLabelNum(DataConstants.Direction.Inbound.ToString, responseLabelNumLog)
                                ' The lookup is accepted when it returned a number or reported
                                ' DataNotFound. Any other outcome logs, shows an error and ends
                                ' the click with no number assigned.
                                If responseLabelNumLog IsNot Nothing AndAlso (responseLabelNumLog.LabelNum IsNot Nothing OrElse responseLabelNumLog.ErrCode = ErrorCode.DataNotFound) Then
                                    If Not responseLabelNumLog.IsError OrElse responseLabelNumLog.ErrCode = ErrorCode.DataNotFound Then
                                        ' DataNotFound means no label exists yet for that
                                        ' direction, so numbering starts at 1.
                                        If responseLabelNumLog.ErrCode = ErrorCode.DataNotFound Then
                                            CurrentLabelNum = 1

                                        Else
                                            ' A whitespace LabelNum without an error leaves
                                            ' CurrentLabelNum at its previous value.
                                            If Not String.IsNullOrWhiteSpace(responseLabelNumLog.LabelNum) Then
                                                CurrentLabelNum = Convert.ToInt32(responseLabelNumLog.LabelNum)
                                                CurrentLabelNum += 1
                                                el.LabelNum = CurrentLabelNum.ToString.PadLeft(6, "0")

                                            End If
                                        End If
                                    Else
                                        AppLogger.LogMsg(LogLevel.Error1, LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, responseLabelNumLog.ErrMsg)
                                        BigMessageBox.Show(LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
                                        Return
                                    End If
                                Else
                                    AppLogger.LogMsg(LogLevel.Error1, LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, responseLabelNumLog.ErrMsg)
                                    BigMessageBox.Show(LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
                                    Return
                                End If
                                ' The first lookup's result is saved here because CurrentLabelNum
                                ' is overwritten by the second lookup.
                                InboundLabel = CurrentLabelNum

                                responseLabelNumLog = New CoreTicketLogResponse()
                                _coreClient.TicketLog_GetHighestLabelNum(DataConstants.Direction.Outbound.ToString, responseLabelNumLog)
                                If responseLabelNumLog IsNot Nothing AndAlso (responseLabelNumLog.LabelNum IsNot Nothing OrElse responseLabelNumLog.ErrCode = ErrorCode.DataNotFound) Then
                                    If Not responseLabelNumLog.IsError OrElse responseLabelNumLog.ErrCode = ErrorCode.DataNotFound Then
                                        If responseLabelNumLog.ErrCode = ErrorCode.DataNotFound Then
                                            CurrentLabelNum = 1

                                        Else
                                            If Not String.IsNullOrWhiteSpace(responseLabelNumLog.LabelNum) Then
                                                CurrentLabelNum = Convert.ToInt32(responseLabelNumLog.LabelNum)
                                                CurrentLabelNum += 1
                                                el.LabelNum = CurrentLabelNum.ToString.PadLeft(6, "0")

                                            End If
                                        End If
                                    Else
                                        AppLogger.LogMsg(LogLevel.Error1, LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, responseLabelNumLog.ErrMsg)
                                        BigMessageBox.Show(LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
                                        Return

                                    End If
                                Else
                                    AppLogger.LogMsg(LogLevel.Error1, LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, responseLabelNumLog.ErrMsg)
                                    BigMessageBox.Show(LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
                                    Return
                                End If
                                OutboundLabel = CurrentLabelNum

                                ' On a tie the inbound value is used, and either choice gives the
                                ' same number.
                                If InboundLabel >= OutboundLabel Then
                                    CurrentLabelNum = InboundLabel
                                    el.LabelNum = CurrentLabelNum.ToString.PadLeft(6, "0")
                                Else
                                    CurrentLabelNum = OutboundLabel
                                    el.LabelNum = CurrentLabelNum.ToString.PadLeft(6, "0")

                                End If

                            ElseIf el.Direction = DataConstants.Direction.Outbound.ToString Then
                                Dim InboundLabel As Integer = 0
                                Dim OutboundLabel As Integer = 0
                                ' responseLabelNumLog is the fresh instance created above, so it
                                ' is not reset before this first lookup.
                                _coreClient.TicketLog_GetHighestLabelNum(DataConstants.Direction.Inbound.ToString, responseLabelNumLog)
                                If responseLabelNumLog IsNot Nothing AndAlso (responseLabelNumLog.LabelNum IsNot Nothing OrElse responseLabelNumLog.ErrCode = ErrorCode.DataNotFound) Then
                                    If Not responseLabelNumLog.IsError OrElse responseLabelNumLog.ErrCode = ErrorCode.DataNotFound Then
                                        If responseLabelNumLog.ErrCode = ErrorCode.DataNotFound Then
                                            CurrentLabelNum = 1

                                        Else
                                            If Not String.IsNullOrWhiteSpace(responseLabelNumLog.LabelNum) Then
                                                CurrentLabelNum = Convert.ToInt32(responseLabelNumLog.LabelNum)
                                                CurrentLabelNum += 1
                                                el.LabelNum = CurrentLabelNum.ToString.PadLeft(6, "0")

                                            End If
                                        End If
                                    Else
                                        AppLogger.LogMsg(LogLevel.Error1, LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, responseLabelNumLog.ErrMsg)
                                        BigMessageBox.Show(LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
                                        Return

                                    End If
                                Else
                                    AppLogger.LogMsg(LogLevel.Error1, LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, responseLabelNumLog.ErrMsg)
                                    BigMessageBox.Show(LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
                                    Return
                                End If
                                OutboundLabel = CurrentLabelNum

                                responseLabelNumLog = New CoreTicketLogResponse()
                                _coreClient.TicketLog_GetHighestLabelNum(DataConstants.Direction.Outbound.ToString, responseLabelNumLog)
                                If responseLabelNumLog IsNot Nothing AndAlso (responseLabelNumLog.LabelNum IsNot Nothing OrElse responseLabelNumLog.ErrCode = ErrorCode.DataNotFound) Then
                                    If Not responseLabelNumLog.IsError OrElse responseLabelNumLog.ErrCode = ErrorCode.DataNotFound Then
                                        If responseLabelNumLog.ErrCode = ErrorCode.DataNotFound Then
                                            CurrentLabelNum = 1

                                        Else
                                            If Not String.IsNullOrWhiteSpace(responseLabelNumLog.LabelNum) Then
                                                CurrentLabelNum = Convert.ToInt32(responseLabelNumLog.LabelNum)
                                                CurrentLabelNum += 1
                                                el.LabelNum = CurrentLabelNum.ToString.PadLeft(6, "0")

                                            End If
                                        End If
                                    Else
                                        AppLogger.LogMsg(LogLevel.Error1, LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, responseLabelNumLog.ErrMsg)
                                        BigMessageBox.Show(LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
                                        Return

                                    End If
                                Else
                                    AppLogger.LogMsg(LogLevel.Error1, LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, responseLabelNumLog.ErrMsg)
                                    BigMessageBox.Show(LOG_MSG_GET_OUTBOUND_LABEL_NUM_ERROR, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
                                    Return
                                End If
                                InboundLabel = CurrentLabelNum
                                ' el.LabelNum is set from the winner, overwriting the value
                                ' written inside either lookup.
                                If InboundLabel >= OutboundLabel Then
                                    CurrentLabelNum = InboundLabel
                                    el.LabelNum = CurrentLabelNum.ToString.PadLeft(6, "0")
                                Else
                                    CurrentLabelNum = OutboundLabel
                                    el.LabelNum = CurrentLabelNum.ToString.PadLeft(6, "0")

                                End If


                            End If

                            ' The returned label gets back its full LF: el still holds the per-ply
                            ' value, and multiplying by plyCount restores it (40 * 3 = 120).
                            If Not String.IsNullOrWhiteSpace(el.Ply) Then
                                ticketForm.mVelvalinLabel.LF = CDbl(el.LF) * plyCount

                            End If

                            Dim TotalMaterial As Integer = 0

                            ' LF, TOTAL_LF, SHT and FT2 outputs are measured in LF and BF output
                            ' in BF. Any other unit yields 0.
                            If mMachineCenter.OutputQuantityUnit = "LF" Or mMachineCenter.OutputQuantityUnit = "TOTAL_LF" Or mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.SHT.ToString Or mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.FT2.ToString Then
                                ' When Ply is set, el.LF is still the per-ply value here, so
                                ' TotalMaterial is measured per ply.
                                TotalMaterial = el.LF
                            ElseIf mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.BF.ToString Then
                                TotalMaterial = el.BF
                            Else
                                TotalMaterial = 0
                            End If

                            Dim costSource As New RenleTro.Velvalin.Core.UnitMaster()
                            Dim TotalLegacyCost As Decimal = 0D
                            Dim CostPerUnit As Decimal = 0D
                            Dim Vendor As String = ""
                            Dim PONumber As String = ""

                            ' Cost is taken from the first unit master that still has unused
                            ' material. If none has any, costSource stays a new, empty UnitMaster.
                            If _unitMasters IsNot Nothing AndAlso _unitMasters.Count > 0 Then
                                For Each um In _unitMasters
                                    If um.UnusedMaterialAmt > 0 Then
                                        costSource = um
                                        Exit For
                                    End If
                                Next
                                ' The whole cost of the chosen unit master is charged to this
                                ' label, and CostPerUnit spreads it over TotalMaterial. A
                                ' TotalMaterial of 0 makes the Decimal division throw
                                ' DivideByZeroException, which the Catch at the end reports.
                                TotalLegacyCost = costSource.TotalMaterialCost
                                ' This rounds to cents with the default banker's rounding. For
                                ' example, 1250 / 400 = 3.125 gives 3.12.
                                CostPerUnit = Math.Round(TotalLegacyCost / TotalMaterial, 2)
                                Vendor = costSource.Vendor
                                PONumber = costSource.PO_Nbr
                            End If

                            ' labelUnitMaster is the cost record for the new label. It is kept so
                            ' that, for IB items, its cost can be recomputed after consumption.
                            Dim labelUnitMaster As New RenleTro.Velvalin.Core.UnitMaster(_productionRun.ProdRun, el.LabelNum, el.LabelNum, CostPerUnit, TotalLegacyCost, "", TotalMaterial, mMachineCenter.InputQuantityUnit, el.ItemCode, 0, mMachineCenter.MachineCode, Vendor, PONumber)

                            ' Only a False return from UnitMaster_Insert stops the click. A True
                            ' return goes on whatever res.IsError holds.
                            Dim res As CoreResponse

                            If _coreClient.UnitMaster_Insert(labelUnitMaster, res) Then
                                If Not res.IsError Then

                                End If
                            Else
                                ' The click ends before the ticket log and the print, so nothing
                                ' is printed for this label.
                                BigMessageBox.Show(LOG_MSG_INSERT_UNITMASTER_ERROR + vbCrLf + res.ErrMsg, 0, MsgBoxStyle.Exclamation, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                                AppLogger.LogMsg(LogLevel.Error2, LOG_MSG_INSERT_TICKET_LOG_ERROR, res.ErrMsg)
                                Return
                            End If

                            ' The amount still to be covered starts as the number taken from the
                            ' tile's main title text.
                            Dim remainingAmt As Integer = ExtractNumber(mainTitle)
                            ' Writes one link record from each inbound unit with unused material
                            ' to the new label, in list order, until the inbound units cover the
                            ' title amount. For example, with 500 to cover and units holding 300
                            ' and 400, both are linked: after the first, 200 remain, and the
                            ' second, 400 >= 200, ends the loop.
                            For Each inboundUm In _unitMasters
                                If inboundUm.UnusedMaterialAmt > 0 Then
                                    ' The link record carries only the inbound unit, the new label
                                    ' number and the machine's units. Its costs and amounts are
                                    ' Nothing.
                                    Dim uMaster As New RenleTro.Velvalin.Core.UnitMaster(_productionRun.ProdRun, inboundUm.InboundUnit, el.LabelNum, Nothing, Nothing, "", Nothing, mMachineCenter.InputQuantityUnit, "", Nothing, mMachineCenter.MachineCode, "", "")
                                    If _coreClient.UnitMaster_Insert(uMaster, res) Then
                                        If Not res.IsError Then

                                        End If
                                    Else
                                        BigMessageBox.Show(LOG_MSG_INSERT_UNITMASTER_ERROR + vbCrLf + res.ErrMsg, 0, MsgBoxStyle.Exclamation, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                                        AppLogger.LogMsg(LogLevel.Error2, LOG_MSG_INSERT_TICKET_LOG_ERROR, res.ErrMsg)
                                        Return
                                    End If
                                End If

                                ' A unit with no unused material is not linked, but it still
                                ' reaches this test. It subtracts 0, so the loop carries on.
                                If inboundUm.UnusedMaterialAmt >= remainingAmt Then
                                    Exit For
                                End If
                                remainingAmt -= inboundUm.UnusedMaterialAmt
                            Next

                            ' The finished-goods detail rows take the label's own number so they
                            ' stay tied to it in the log.
                            If ticketForm.mVelvalinLabel.FGDetails IsNot Nothing Then
                                For i = 0 To ticketForm.mVelvalinLabel.FGDetails.Count - 1
                                    ticketForm.mVelvalinLabel.FGDetails(i).LabelNum = ticketForm.mVelvalinLabel.LabelNum
                                Next

                            End If

                            ' The ticket log stores the per-ply LF. The value is divided just for
                            ' the insert and multiplied back right after, so the in-memory label
                            ' keeps its full LF (120 with "3 PLY" is logged as 40, then becomes
                            ' 120 again).
                            If Not String.IsNullOrWhiteSpace(ticketForm.mVelvalinLabel.Ply) Then
                                plyCount = ticketForm.mVelvalinLabel.Ply.Substring(0, ticketForm.mVelvalinLabel.Ply.IndexOf(" "))
                                ticketForm.mVelvalinLabel.LF = CDbl(ticketForm.mVelvalinLabel.LF) / plyCount
                            End If

                            Dim ticketLogResponse As CoreResponse
                            _coreClient.TicketLog_Insert(ticketForm.mVelvalinLabel, ticketLogResponse)
                            If Not String.IsNullOrWhiteSpace(ticketForm.mVelvalinLabel.Ply) Then
                                ticketForm.mVelvalinLabel.LF = CDbl(ticketForm.mVelvalinLabel.LF) * plyCount

                            End If

                            ' A mismatch between the form's label number and the assigned one is
                            ' only logged; the click goes on.
                            If ticketForm.mVelvalinLabel.LabelNum <> el.LabelNum Then
                                AppLogger.LogMsg(LogLevel.Error1, LOG_MSG_DUPLICATE_LABEL_NUMBERS, ticketForm.mVelvalinLabel.LabelNum, el.LabelNum)
                            End If
                            If Not ticketLogResponse.IsError Then

                                ' The printed label shows the per-ply LF in the same way: it is
                                ' divided for BuildVelvalinLabel and restored after the send.
                                If Not String.IsNullOrWhiteSpace(ticketForm.mVelvalinLabel.Ply) Then
                                    plyCount = ticketForm.mVelvalinLabel.Ply.Substring(0, ticketForm.mVelvalinLabel.Ply.IndexOf(" "))
                                    ticketForm.mVelvalinLabel.LF = CDbl(ticketForm.mVelvalinLabel.LF) / plyCount
                                End If
                                Dim labeldata As String = BuildVelvalinLabel(ticketForm.mVelvalinLabel)
                                _printerControl.SendLabelFormat(labeldata)

                                If Not String.IsNullOrWhiteSpace(ticketForm.mVelvalinLabel.Ply) Then
                                    ticketForm.mVelvalinLabel.LF = CDbl(ticketForm.mVelvalinLabel.LF) * plyCount

                                End If

                                ' Starts the list empty, so the IB average further down uses only
                                ' costs added after this point in this click.
                                _drawnUnitCosts = New List(Of Decimal)


                                Dim isIBItem As Boolean = False

                                ' Each printed label is added to OutboundUnitCodes, and only
                                ' labels whose ItemCode does not end in "IB" are also added to
                                ' InboundUnitCodes. An ItemCode shorter than two characters makes
                                ' Substring throw, and the Catch at the end reports it.
                                OutboundUnitCodes.Add(ticketForm.mVelvalinLabel.LabelNum)
                                If ticketForm.mVelvalinLabel.ItemCode.Substring(ticketForm.mVelvalinLabel.ItemCode.Length - 2) <> "IB" Then
                                    InboundUnitCodes.Add(ticketForm.mVelvalinLabel.LabelNum)

                                Else
                                    isIBItem = True

                                End If
                                ' Marks the tile as done: green background and checked.
                                e.Item.AppearanceItem.Normal.BackColor = Color.DarkGreen
                                e.Item.Checked = True
                                ' Rebuilt from _unitMasters on every successful print. A repeated
                                ' InboundUnit makes Add throw.
                                MultipleInboundMatPull = New Dictionary(Of String, String)
                                'Dictionary<item, TotalMaterialCost>
                                For Each x In _unitMasters
                                    MultipleInboundMatPull.Add(x.InboundUnit, x.TotalMaterialCost)
                                Next

                                'UPDATE TOTAL OUTPUT WITH:
                                If mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.BF.ToString Then
                                    ' IB labels add to the displayed total but not to TotalOutput.
                                    ' CInt rounds half to even, so 40.5 adds 40.
                                    If ticketForm.mVelvalinLabel.ItemCode.Substring(ticketForm.mVelvalinLabel.ItemCode.Length - 2) <> "IB" Then

                                        Me.TotalOutput += CInt(ticketForm.mVelvalinLabel.BF)
                                    End If
                                    Me.TotalDisplayedOutput += CInt(ticketForm.mVelvalinLabel.BF)
                                    lblUMUsed.Text = "Total Output: " + TotalDisplayedOutput.ToString + " " + mMachineCenter.OutputQuantityUnit

                                    ' Material is consumed in the machine's output unit: BF here,
                                    ' and LF in the branch below. isIBItem is passed along so the
                                    ' consumption can treat IB items differently.
                                    ConsumeInboundMaterial(True, ticketForm.mVelvalinLabel.BF, Nothing, isIBItem)
                                ElseIf mMachineCenter.OutputQuantityUnit = "LF" Or mMachineCenter.OutputQuantityUnit = "TOTAL_LF" Or mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.SHT.ToString Or mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.FT2.ToString Then
                                    If ticketForm.mVelvalinLabel.ItemCode.Substring(ticketForm.mVelvalinLabel.ItemCode.Length - 2) <> "IB" Then

                                        Me.TotalOutput += CInt(ticketForm.mVelvalinLabel.LF)
                                    End If
                                    Me.TotalDisplayedOutput += CInt(ticketForm.mVelvalinLabel.LF)
                                    lblUMUsed.Text = "Total Output: " + TotalDisplayedOutput.ToString + " " + mMachineCenter.OutputQuantityUnit
                                    ConsumeInboundMaterial(True, ticketForm.mVelvalinLabel.LF, Nothing, isIBItem)
                                End If

                                ' The IB cost is the plain average of _drawnUnitCosts, and the total
                                ' is that average times the unused amount. For example, 2.10 and
                                ' 2.30 give 2.20, and 400 units give 880. A zero sum leaves the
                                ' cost at 0. A failed update is only reported, and the click
                                ' carries on.
                                If isIBItem Then
                                    ' The sum is divided only when both the sum and the count are
                                    ' nonzero, so an empty list gives a cost of 0 without
                                    ' dividing.
                                    Dim totaloutboundCost As Decimal = 0D

                                    For Each unitCost In _drawnUnitCosts
                                        totaloutboundCost += unitCost

                                    Next
                                    If totaloutboundCost <> 0 Then
                                        If _drawnUnitCosts.Count > 0 Then
                                            totaloutboundCost /= _drawnUnitCosts.Count

                                        End If
                                    End If
                                    ' The record inserted earlier is updated in place with the
                                    ' averaged cost, so this IB label's cost comes from the costs
                                    ' drawn during this click.
                                    labelUnitMaster.UMCost = totaloutboundCost
                                    labelUnitMaster.TotalMaterialCost = labelUnitMaster.UMCost * labelUnitMaster.UnusedMaterialAmt
                                    Dim res2 As CoreResponse
                                    If Not _coreClient.UnitMaster_Update(labelUnitMaster, res2) Then
                                        BigMessageBox.Show("Failure in Update New UnitMaster. Updating Old Record", 0, MsgBoxStyle.Exclamation, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                                        AppLogger.LogMsg(LogLevel.Error2, LOG_MSG_UPDATE_UNITMASTER_ERROR, res2?.ErrMsg)
                                    End If

                                End If

                                'auto update old label
                                If clickedTile.Elements.Count > 0 Then
                                    ' Element 0 now shows the new label number, and that is the
                                    ' number the reprint path reads on a later click.
                                    clickedTile.Elements(0).Text = el.LabelNum

                                End If


                                ' Each original queued label is replaced by the label the form
                                ' returned, at the end of the queue.
                                For Each rl In dictReturnLabels
                                    PrintQueue.Remove(rl.Key)
                                    PrintQueue.Add(rl.Value)
                                Next

                                ' SHT and FT2 outputs both get the FT2 suffix on LF, and BF output
                                ' gets the BD suffix. For LF, TOTAL_LF or any other unit,
                                ' mainTitle keeps the tile's original text.
                                If mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.SHT.ToString Then
                                    mainTitle = el.LF + DataConstants.QuantityUnit.FT2.ToString
                                ElseIf mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.FT2.ToString Then
                                    mainTitle = el.LF + DataConstants.QuantityUnit.FT2.ToString
                                ElseIf mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.BF.ToString Then
                                    mainTitle = el.BF + DataConstants.QuantityUnit.BD.ToString

                                End If
                                ' Element 1 is reused when present; otherwise a centred element is
                                ' added, so the quantity always ends up in position 1.
                                If e.Item.Elements.Count > 1 Then
                                    e.Item.Elements(1).Text = mainTitle
                                Else
                                    Dim tie As New TileItemElement
                                    tie.Text = mainTitle
                                    tie.TextAlignment = TileItemContentAlignment.MiddleCenter
                                    e.Item.Elements.Add(tie)

                                End If

                                e.Item.AppearanceItem.Normal.Font = New Font("Tahoma", 11, FontStyle.Regular)
                                ' el is then removed from PrintQueue. A later click on this tile
                                ' normally misses the queue loop and takes the reprint path
                                ' instead.
                                e.Item.Tag = el
                                ' If the form returned el itself, the swap above added it back,
                                ' and this takes it out again. Otherwise el is already gone and
                                ' nothing changes.
                                PrintQueue.Remove(el)

                            Else
                                ' The unit master records inserted above stay in place; only the
                                ' print and the totals are skipped.
                                AppLogger.LogMsg(LogLevel.Error1, LOG_MSG_INSERT_TICKET_LOG_ERROR, ticketLogResponse.ErrMsg)
                                BigMessageBox.Show(RESOURCE_LOG_ERROR + ticketLogResponse.ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
                            End If

                        Else
                            ' When the form is cancelled, no number, cost, log or print is made.
                            ' The per-ply LF is multiplied back, then the queue swap and the title
                            ' refresh run.
                            If Not String.IsNullOrWhiteSpace(el.Ply) Then el.LF = CDbl(el.LF) * plyCount
                            ' The swap and the title refresh run even though nothing was saved, so
                            ' the queue holds whatever label the form returned.
                            For Each rl In dictReturnLabels
                                PrintQueue.Remove(rl.Key)
                                PrintQueue.Add(rl.Value)
                            Next

                            If mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.SHT.ToString Then
                                mainTitle = el.LF + DataConstants.QuantityUnit.FT2.ToString
                            ElseIf mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.FT2.ToString Then
                                mainTitle = el.LF + DataConstants.QuantityUnit.FT2.ToString
                            ElseIf mMachineCenter.OutputQuantityUnit = DataConstants.QuantityUnit.BF.ToString Then
                                mainTitle = el.BF + DataConstants.QuantityUnit.BD.ToString

                            End If
                            If e.Item.Elements.Count > 1 Then
                                e.Item.Elements(1).Text = mainTitle
                            Else
                                Dim tie As New TileItemElement
                                tie.Text = mainTitle
                                tie.TextAlignment = TileItemContentAlignment.MiddleCenter
                                e.Item.Elements.Add(tie)

                            End If

                        End If
                    End Using
                    ' Only the first matching queue entry is handled. Leaving the loop right after
                    ' the body changed PrintQueue also stops the enumeration from going on over a
                    ' changed collection, which for a List(Of T) would throw.
                    Exit For

                End If

            Next

            ' The tile is not queued, so it is treated as an already printed label and reprinted
            ' from the ticket log.
            If Not CheckFromPrintQueue Then
                Dim tempLabelNum As String = subTitle
                ' A tile with no label number falls back to the current label counter.
                If subTitle = "" Then
                    tempLabelNum = CurrentLabelNum
                End If
                Dim ticketlogResponse As CoreTicketLogResponse
                ' Tries the number padded to six digits first, then to five, so "123" is looked up
                ' as "000123" and then as "00123".
                _coreClient.TicketLog_GetByLabelNum(tempLabelNum.PadLeft(6, "0"), ticketlogResponse)
                If Not ticketlogResponse.IsError AndAlso ticketlogResponse.TicketResponse IsNot Nothing Then
                    Using ticketForm As New FrmTicket(Me, ticketlogResponse.TicketResponse, True, False, False, e.Item, False)
                        If ticketForm.ShowDialog = DialogResult.OK Then
                            ' The label printed is rebuilt from the fetched ticket record, not
                            ' from anything the form returns.
                            Dim labeldata As String = BuildVelvalinLabel(ticketlogResponse.TicketResponse)
                            _printerControl.SendLabelFormat(labeldata)

                        End If
                    End Using

                    Return
                End If
                _coreClient.TicketLog_GetByLabelNum(tempLabelNum.PadLeft(5, "0"), ticketlogResponse)
                If Not ticketlogResponse.IsError AndAlso ticketlogResponse.TicketResponse IsNot Nothing Then
                    Using ticketForm As New FrmTicket(Me, ticketlogResponse.TicketResponse, True, False, False, e.Item, False)
                        If ticketForm.ShowDialog = DialogResult.OK Then
                            Dim labeldata As String = BuildVelvalinLabel(ticketlogResponse.TicketResponse)
                            _printerControl.SendLabelFormat(labeldata)

                        End If
                    End Using

                    Return
                End If

                ' Reached only when both lookups fail; the error text shown comes from the
                ' five-digit lookup.
                BigMessageBox.Show("No Ticket found with label number " + tempLabelNum + vbCrLf + ticketlogResponse.ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
            End If

        Catch ex As Exception
            ' Exceptions whose message contains "Dispose" are dropped without a message or a log
            ' entry. Every other exception is shown and logged, and the click ends.
            If Not ex.Message.Contains("Dispose") Then
                BigMessageBox.Show(ALERT_MESSAGE_NOT_RECOGNIZED_LABEL + ex.Message, 0, MsgBoxStyle.Exclamation, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                AppLogger.LogMsg(LogLevel.Error2, LOG_ERROR_BUTTON_CLICK, ex.Message)
            End If

        End Try

    End Sub

End Class
