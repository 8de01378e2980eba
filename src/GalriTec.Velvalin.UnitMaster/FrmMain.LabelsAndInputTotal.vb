' Re-registers the units recorded on the current production run, builds ZPL label text, and totals
' the input quantity for the unit master screen. On resume, the run's comma-separated inbound and
' outbound unit lists are replayed through RegisterUnitMaterial and ShowOutboundTicket.
' BuildVelvalinLabel chains templates chosen by direction and label type, then fills them with
' String.Format, passing each value through SafeReplace so data cannot carry ZPL command prefixes.
' CalculateTotalInput rebuilds TotalInput from zero: it looks up each registered inbound unit in
' the ticket log or unit master, then subtracts finished-goods tickets shown in the outbound
' tiles.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports RenleTro.Velvalin.Core
Imports RenleTro.Logger
Imports Newtonsoft.Json
Imports RenleTro.Zebra.BarcodeEngine
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository
Imports Newtonsoft.Json.Serialization
Imports Westwind.Utilities.Data

Partial Public Class FrmMain
    Inherits Form

    ''' <summary>
    ''' Does nothing outside the unit master app. Any exception is logged and stops the replay, so
    ''' units after the failing one are not restored.
    ''' </summary>
    Public Sub checkIfProdRunWasExitedWithUnits()
        If App.IsUnitMasterApp Then
            Try

                ' InboundUnits is a comma-separated list. Empty entries, such as those from a
                ' trailing comma, are skipped.
                If Not String.IsNullOrWhiteSpace(_productionRun.InboundUnits) Then
                    Dim SplitInbound As List(Of String) = _productionRun.InboundUnits.Split(","c).ToList()
                    For Each unit As String In SplitInbound
                        If Not String.IsNullOrWhiteSpace(unit) Then
                            ' Inbound unit numbers are zero-padded to six characters before
                            ' registering, so "42" becomes "000042".
                            RegisterUnitMaterial(unit.PadLeft(6, "0"c))
                        End If
                    Next
                End If

                If Not String.IsNullOrWhiteSpace(_productionRun.OutboundUnits) Then
                    Dim SplitOutbound As List(Of String) = _productionRun.OutboundUnits.Split(","c).ToList()
                    For Each u As String In SplitOutbound
                        If Not String.IsNullOrWhiteSpace(u) Then
                            ' Outbound entries are passed through as stored, with no padding.
                            ShowOutboundTicket(u)
                        End If
                    Next
                End If
            Catch ex As Exception
                AppLogger.LogMsg(LogLevel.Exception_, "checkIfProdRunWasExitedWithUnits", ex.Message)

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns the finished ZPL string, or Nothing if any step throws. Inbound labels use the
    ''' one-page template set. Every other direction gets the finished-goods layout, with per-row
    ''' detail lines and computed field positions.
    ''' </summary>
    Public Function BuildVelvalinLabel(VelvalinLabel As VelvalinLabel) As String
        Dim s As String = Nothing
        Try
            Dim ZPLString As String
            If VelvalinLabel.Direction = "Inbound" Then
                'Add structure for final format
                ZPLString = TEMPLATE_VelvalinLabel
                ' Appends a ZPL ^PW print-width command taken from the configured label length.
                ZPLString += "^PW" & App.Configuration.LabelLength.ToString()
                ' The grade block is added only when the item code contains "scrap", in any letter
                ' case.
                If VelvalinLabel.ItemCode.ToLower().Contains("scrap") Then
                    ZPLString += TEMPLATE_VelvalinGrade
                End If
                ' Matching is case-sensitive, so "FSAGE 2" and "Fsage 2" select different
                ' templates. Any other type falls back to the generic template.
                Select Case VelvalinLabel.Type
                    Case "AFFIX"
                        ZPLString += TEMPLATE_VelvalinLabelAFFIX
                    Case "SHEAR"
                        ZPLString += TEMPLATE_VelvalinLabelShear
                    Case "SANDER"
                        ZPLString += TEMPLATE_VelvalinLabelSander
                    Case "SLICER"
                        ZPLString += TEMPLATE_VelvalinLabelSlicer
                    Case "FSAGE 1"
                        ZPLString += TEMPLATE_VelvalinLabelFlexSage
                    Case "FSAGE 2"
                        ZPLString += TEMPLATE_VelvalinLabelFlexSage2
                    Case "FOUNTAIN"
                        ZPLString += TEMPLATE_VelvalinLabelFountain
                    Case "Fsage 2"
                        ZPLString += TEMPLATE_VelvalinLabelFsage2
                    Case Else
                        ZPLString += TEMPLATE_VelvalinGeneric
                End Select
                ' The argument order fixes the placeholder indices used by the inbound templates:
                ' {0} is LabelNum, and so on through {12}, which is Ply.
                s = String.Format(ZPLString, SafeReplace(VelvalinLabel.LabelNum), SafeReplace(VelvalinLabel.ItemCode), SafeReplace(VelvalinLabel.ProductSize), SafeReplace(VelvalinLabel.LF),
                                  SafeReplace(VelvalinLabel.BF), SafeReplace(VelvalinLabel.PC),
                                  SafeReplace(VelvalinLabel.Lengths), SafeReplace(VelvalinLabel.Vendor),
                             SafeReplace(VelvalinLabel.WorkCenter), SafeReplace(VelvalinLabel.CountedBy), SafeReplace(VelvalinLabel.DateField), SafeReplace(VelvalinLabel.Type), SafeReplace(VelvalinLabel.Ply))
            Else
                'Add structure for final format
                ZPLString = TEMPLATE_VelvalinFGLabel
                ZPLString += "^PW" & App.Configuration.LabelLength.ToString()
                If VelvalinLabel.ItemCode.ToLower().Contains("scrap") Then
                    ZPLString += TEMPLATE_VelvalinFGGrade
                End If
                ' These are starting ZPL coordinates for the in-box block. They are pushed down
                ' when the detail list grows past four rows.
                Dim CurrentPosStart As Integer = 720
                Dim CurrentPosEnd As Integer = 738
                Dim CurrentBarPosStart As Integer = 710
                Dim TrackingPosStart As Integer = 720
                Dim TrackingPosEnd As Integer = 738
                Dim TrackingBarPosStart As Integer = 710

                Dim DimensionPosStart As Integer = 770
                Dim LetterSizeStart As Integer = 485
                Dim LetterSizeEnd As Integer = 505
                ' The detail header and rows are added only when there is at least one detail.
                If VelvalinLabel.FGDetails IsNot Nothing AndAlso VelvalinLabel.FGDetails.Count > 0 Then
                    ZPLString += TEMPLATE_VelvalinFGDetail
                    Dim counter As Integer = 0
                    For Each det As VelvalinFGDetails In VelvalinLabel.FGDetails
                        ' Each row is formatted right away, so its values are already fixed before
                        ' the whole template gets its final String.Format. LetterSizeStart and
                        ' LetterSizeEnd are integers, converted to text on their way into
                        ' SafeReplace.
                        Dim detailRow As String = String.Format(TEMPLATE_VelvalinFGDETAILSDATA, SafeReplace(LetterSizeStart), SafeReplace(det.Length), SafeReplace(LetterSizeEnd), SafeReplace(det.Pieces), SafeReplace(det.LF))
                        ' "~" is placed between appended sections. Field data cannot add one,
                        ' because SafeReplace strips it.
                        ZPLString += "~" & detailRow
                        counter += 1
                        LetterSizeStart += 45
                        LetterSizeEnd += 45
                        ' The first four rows fit above the in-box block. From the fifth row on,
                        ' each row moves every lower block 45 further down. With 7 rows, three
                        ' shifts happen, so CurrentPosStart ends at 720 + 135 = 855 and
                        ' DimensionPosStart at 905.
                        If counter > 4 Then
                            TrackingPosStart += 45
                            TrackingPosEnd += 45
                            TrackingBarPosStart += 45
                            CurrentPosStart += 45
                            CurrentPosEnd += 45
                            CurrentBarPosStart += 45
                            DimensionPosStart += 45
                        End If
                    Next
                End If
                ' Uses the final, possibly shifted, positions. That is why this block is built
                ' only after the detail loop.
                Dim inBoxData = String.Format(TEMPLATE_VelvalinFGInBoxData, SafeReplace(VelvalinLabel.CountedBy), SafeReplace(VelvalinLabel.DateField), SafeReplace(VelvalinLabel.LabelNum),
                                             SafeReplace(CurrentPosStart), SafeReplace(CurrentPosEnd), SafeReplace(CurrentBarPosStart),
                                             SafeReplace(TrackingPosStart), SafeReplace(TrackingPosEnd), SafeReplace(TrackingBarPosStart),
                                             SafeReplace(DimensionPosStart))
                ZPLString += "~" & inBoxData

                ' The finished-goods set recognises only "AFFIX", "Fsage 1" and "Fsage 2", in
                ' exactly this case.
                Select Case VelvalinLabel.Type
                    Case "AFFIX"
                        ZPLString += TEMPLATE_VelvalinFGLabelAffix

                    Case "Fsage 1"
                        ZPLString += TEMPLATE_VelvalinFGLabelSage1
                    Case "Fsage 2"
                        ZPLString += TEMPLATE_VelvalinFGLabelSage2
                    Case Else
                        ZPLString += TEMPLATE_VelvalinGeneric
                End Select
                ' Finished-goods templates take ten placeholders, {0} through {9}. Vendor,
                ' CountedBy and DateField are not here, because CountedBy and DateField were
                ' already written into the in-box block.
                s = String.Format(ZPLString, SafeReplace(VelvalinLabel.LabelNum), SafeReplace(VelvalinLabel.ItemCode), SafeReplace(VelvalinLabel.ProductSize), SafeReplace(VelvalinLabel.LF),
                                  SafeReplace(VelvalinLabel.BF), SafeReplace(VelvalinLabel.PC),
                                     SafeReplace(VelvalinLabel.Lengths), SafeReplace(VelvalinLabel.WorkCenter), SafeReplace(VelvalinLabel.Type), SafeReplace(VelvalinLabel.Ply))
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Exception_, "BuildVelvalinLabel", ex.Message)
            s = Nothing
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Null or empty input returns an empty string. Otherwise "^" and "~", the ZPL command
    ''' prefixes, become ".", so "A^B~C" turns into "A.B.C".
    ''' </summary>
    Public Function SafeReplace(value As String) As String
        Dim s As String = Nothing
        Try
            If String.IsNullOrEmpty(value) Then
                Return String.Empty
            End If
            s = value.Replace("^"c, "."c).Replace("~"c, "."c)

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Exception_, "SafeReplace", ex.Message)
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Runs only in the unit master app. Each inbound unit adds BF, ply-multiplied LF, or plain LF
    ''' from its ticket. Units without a ticket add the received lot quantity or their unused
    ''' amount. Outbound finished-goods tickets are then subtracted.
    ''' </summary>
    Private Sub CalculateTotalInput()
        If Not App.IsUnitMasterApp Then
            Exit Sub
        End If
        ' Reset first, so repeated calls recompute instead of accumulating.
        TotalInput = 0
        For Each inboundUm As RenleTro.Velvalin.Core.UnitMaster In _unitMasters
            Dim ticket As CoreTicketLogResponse
            If _coreClient.TicketLog_GetByLabelNum(inboundUm.InboundUnit, ticket) AndAlso ticket.TicketResponse IsNot Nothing Then
                ' And binds tighter than Or here. BF is used when the machine center's input unit
                ' is BF, or when the machine is one of the two listed codes and the unit's
                ' material is measured in BF.
                If mMachineCenter.InputQuantityUnit = "BF" Or (mMachineCenter.MachineCode = "Shear Line" Or mMachineCenter.MachineCode = "Thursday Saw Charlie") And inboundUm.MaterialUM = "BF" Then
                    TotalInput += CType(ticket.TicketResponse.BF, Double)
                ElseIf Not String.IsNullOrWhiteSpace(ticket.TicketResponse.Ply) AndAlso (mMachineCenter.MachineCode = "Shear Line" Or mMachineCenter.MachineCode = "Thursday Saw Charlie") Then
                    ' The ply count is the text before the first "P", converted implicitly to
                    ' Integer. For ply "3P" and LF 100, 300 is added.
                    Dim ply As Integer = ticket.TicketResponse.Ply.Substring(0, ticket.TicketResponse.Ply.IndexOf("P")) 'Have to convert to int or end up with a very large number 
                    TotalInput += (CType(ticket.TicketResponse.LF, Double) * ply)
                Else
                    TotalInput += CType(ticket.TicketResponse.LF, Double)
                End If
            ElseIf _coreClient.TicketLog_GetByLabelNum(inboundUm.InboundUnit.PadLeft(6, "0"c), ticket) AndAlso ticket.TicketResponse IsNot Nothing Then
                If mMachineCenter.InputQuantityUnit = "BF" Or (mMachineCenter.MachineCode = "Shear Line" Or mMachineCenter.MachineCode = "Thursday Saw Charlie") And inboundUm.MaterialUM = "BF" Then
                    TotalInput += CType(ticket.TicketResponse.BF, Double)
                ElseIf Not String.IsNullOrWhiteSpace(ticket.TicketResponse.Ply) AndAlso (mMachineCenter.MachineCode = "Shear Line" Or mMachineCenter.MachineCode = "Thursday Saw Charlie") Then
                    Dim ply As Integer = ticket.TicketResponse.Ply.Substring(0, ticket.TicketResponse.Ply.IndexOf("P")) 'Have to convert to int or end up with a very large number 
                    TotalInput += (CType(ticket.TicketResponse.LF, Double) * ply)
                Else
                    TotalInput += CType(ticket.TicketResponse.LF, Double)
                End If
            ElseIf _coreClient.TicketLog_GetByLabelNum(inboundUm.InboundUnit.PadLeft(5, "0"c), ticket) AndAlso ticket.TicketResponse IsNot Nothing Then
                If mMachineCenter.InputQuantityUnit = "BF" Or (mMachineCenter.MachineCode = "Shear Line" Or mMachineCenter.MachineCode = "Thursday Saw Charlie") And inboundUm.MaterialUM = "BF" Then
                    TotalInput += CType(ticket.TicketResponse.BF, Double)
                ElseIf Not String.IsNullOrWhiteSpace(ticket.TicketResponse.Ply) AndAlso (mMachineCenter.MachineCode = "Shear Line" Or mMachineCenter.MachineCode = "Thursday Saw Charlie") Then
                    Dim ply As Integer = ticket.TicketResponse.Ply.Substring(0, ticket.TicketResponse.Ply.IndexOf("P")) 'Have to convert to int or end up with a very large number 
                    TotalInput += (CType(ticket.TicketResponse.LF, Double) * ply)
                Else
                    TotalInput += CType(ticket.TicketResponse.LF, Double)
                End If
            Else
                ' No ticket matched any padding, so the unit is looked up by its ID in the unit
                ' master list.
                Dim UnitDetail As CoreSageUnitMasterResponse = Nothing
                If _coreClient.SageUnitMaster_GetByUnitID(inboundUm.InboundUnit, UnitDetail) AndAlso UnitDetail.SageUnitMasterList IsNot Nothing AndAlso UnitDetail.SageUnitMasterList.Count > 0 Then
                    ' Only the first matching entry's received lot quantity is counted.
                    TotalInput += Convert.ToDouble(UnitDetail.SageUnitMasterList(0).LotQtyReceived)
                Else
                    'Still inbound since it is not in ticket log or SageUnitMaster
                    TotalInput += inboundUm.UnusedMaterialAmt
                End If
            End If
        Next

        'Need to minus the outbounds
        For Each outbound As TileItem In Me.tgOutbound.Items
            ' The first element of each outbound tile holds its label number.
            Dim labelNum As String = outbound.Elements(0).Text
            Dim ticketLog As CoreTicketLogResponse
            If Me._coreClient.TicketLog_GetByLabelNum(labelNum, ticketLog) AndAlso ticketLog.TicketResponse IsNot Nothing Then
                ' Only tickets whose item code ends in "FG" are subtracted. Other outbound tickets
                ' leave the total unchanged.
                If ticketLog.TicketResponse.ItemCode.Substring(ticketLog.TicketResponse.ItemCode.Length - 2) = "FG" Then
                    ' Unlike the inbound side, BF is chosen only by the machine center's input
                    ' unit. The machine code and material unit do not matter here.
                    If mMachineCenter.InputQuantityUnit = "BF" Then
                        TotalInput -= CType(ticketLog.TicketResponse.BF, Double)
                    Else
                        TotalInput -= CType(ticketLog.TicketResponse.LF, Double)
                    End If
                End If
            End If
        Next
    End Sub


End Class
