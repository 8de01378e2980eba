Imports System.Drawing.Printing
Imports System.Threading
Imports DevExpress.XtraEditors
Imports RenleTro
Imports RenleTro.Velvalin.Core
Imports RenleTro.Logger
Imports RenleTro.Threading
Imports RenleTro.UserInterface.Utility
Imports RenleTro.Windows.Forms

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ' System 

    ' Communication with CoreService Server 

    Public Sub UpdateOutboundCosts()
        Try
            Dim TotalMaterialCost As Decimal = 0
            Dim TotalUnUsedMaterial As Integer = 0
            Dim tempOutboundUM As RenleTro.Velvalin.Core.UnitMaster
            Dim openOutboundUnitMasters As New List(Of RenleTro.Velvalin.Core.UnitMaster)
            MultipleInboundMatPull = New Dictionary(Of String, String)

            For Each inboundUM As RenleTro.Velvalin.Core.UnitMaster In _unitMasters
                AppLogger.LogMsg(LogLevel.Informational, $"{inboundUM.InboundUnit} - Adding {inboundUM.TotalMaterialCost} to TotalMaterialCost")
                ' The dictionary value is a String, so each cost is stored as text and converted
                ' back to Decimal when summed below. A repeated inbound unit makes Add throw, and
                ' the Catch then ends the method before any outbound cost is written.
                MultipleInboundMatPull.Add(inboundUM.InboundUnit, inboundUM.TotalMaterialCost)
            Next

            ' Costs are spread only when more than one inbound unit is open. With zero or one,
            ' nothing is recalculated or sent to Core.
            If MultipleInboundMatPull.Count > 1 Then
                For Each MatPull As String In MultipleInboundMatPull.Values
                    TotalMaterialCost += MatPull
                Next

                AppLogger.LogMsg(LogLevel.Informational, $"Total Material Cost = {TotalMaterialCost}")

                For Each unitCode As String In InboundUnitCodes

                    ' An all-zero code becomes an empty string here, CLng then throws, and the
                    ' whole cost update stops.
                    unitCode = unitCode.TrimStart("0")

                    AppLogger.LogMsg(LogLevel.Informational, $"Fetching Outbound UnitMaster {unitCode}")
                    Dim coreResponse As CoreUnitMasterResponse = Nothing
                    ' The same number is passed as both the inbound and the outbound unit.
                    If _coreClient.UnitMaster_GetByInboundAndOutboundUnit(CLng(unitCode), CLng(unitCode), coreResponse) AndAlso Not coreResponse.IsError Then
                        If coreResponse.UnitMasterList IsNot Nothing AndAlso coreResponse.UnitMasterList.Count > 0 Then
                            ' Only the first matching UnitMaster is costed.
                            tempOutboundUM = coreResponse.UnitMasterList(0)
                            openOutboundUnitMasters.Add(tempOutboundUM)
                        Else
                            AppLogger.LogMsg(LogLevel.Informational, $"No UnitMasters found for Outbound Unit {unitCode}")
                        End If
                    Else
                        AppLogger.LogMsg(LogLevel.Informational, $"Failed to fetch UnitMaster for Inbound Unit {unitCode}: {coreResponse?.ErrMsg}")
                    End If
                Next

                For Each outboundUM In openOutboundUnitMasters
                    'Add each open Outbound UM's Unused Material and tally it up
                    TotalUnUsedMaterial += outboundUM.UnusedMaterialAmt
                Next

                ' With no unused outbound material there is nothing to spread, and no outbound unit
                ' is updated.
                AppLogger.LogMsg(LogLevel.Informational, $"Total Unused Material = {TotalUnUsedMaterial}")
                If TotalUnUsedMaterial = 0 Then Return

                'Determine the Material Cost for each unused material
                Dim unUsedCost As Decimal = TotalMaterialCost / TotalUnUsedMaterial

                AppLogger.LogMsg(LogLevel.Informational, $"Unit UnUsedCost  = {unUsedCost}")

                ' Worked example: pooled costs 300 and 450 give 750. Unused amounts 150 and 100
                ' give 250, so each unit of material costs 3. The unit with 150 gets 450.00, and
                ' UMCost becomes 3.00.
                For Each outboundUM In openOutboundUnitMasters
                    ' Each unit is rounded on its own, so the written costs may not add back to
                    ' the pool. For example, 100.00 spread over three units of 1 gives 33.33 each,
                    ' totalling 99.99.
                    outboundUM.TotalMaterialCost = Math.Round(outboundUM.UnusedMaterialAmt * unUsedCost, 2)
                    outboundUM.UMCost = Math.Round(unUsedCost, 2)

                    AppLogger.LogMsg(LogLevel.Informational, $"Setting Outbound Unit {outboundUM.OutboundUnit} TotalMaterialCost = {outboundUM.TotalMaterialCost}, UMCost = {outboundUM.UMCost}")

                    Dim coreres As CoreResponse = Nothing
                    If Not _coreClient.UnitMaster_Update(outboundUM, coreres) OrElse coreres.IsError Then
                        AppLogger.LogMsg(LogLevel.Informational, $"Unable to update Outbound Unit {outboundUM.OutboundUnit} with cost. ErrMsg = {coreres?.ErrMsg}")
                        ' Units updated before this failure keep their new cost. Later units in
                        ' the list are not updated.
                        Return
                    End If
                Next
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Errors, "Unable to update outbound costs (UpdateOutboundCosts). {0}", ex.Message)
            BigMessageBox.Show("Unable to update outbound costs." & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
        End Try
    End Sub

    Private Sub CloseProductionRun(sender As Object, e As EventArgs) Handles btnEndProdRun.Click
        Dim TempInboundUnits As String
        Dim TempOutboundUnits As String
        Try
            ' Nothing is recalculated or saved unless the user answers Yes.
            If DialogResult.Yes = BigMessageBox.Show($"Warning, about to close out the Production Run {_productionRun.ProdRun} on the Machine Center {mMachineCenter.MachineCode}.", "Close Out Production Run", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1) Then

                'First - Recalculate the Total Input Material
                CalculateTotalInput()

                'Set this program's Class level Outbound Material to 0
                TotalOutput = 0

                'In situations where the Outbound Material hasn't been updated (scanned) - Go to the Backup list and update Total Outbound Material

                If TotalOutput = 0 Or TotalDisplayedOutput = 0 Then
                    ' This totals the backup labels. Labels whose ItemCode ends in "CK" are
                    ' skipped. An ItemCode shorter than 2 characters makes Substring throw, and
                    ' the run is not closed. Units other than LBS, BF, BDFT, LF and TOTAL_LF add nothing.
                    For Each outlabel In OutboundBackupList
                        If mMachineCenter.OutputQuantityUnit = "LBS" Or mMachineCenter.OutputQuantityUnit = "BF" Or mMachineCenter.OutputQuantityUnit = "BDFT" Then
                            If outlabel.ItemCode.Substring(outlabel.ItemCode.Length - 2) <> "CK" Then
                                ' For LBS, BF and BDFT the label's BF value is counted, and for LF and
                                ' TOTAL_LF its LF value. CInt rounds half to even, so 2.5 adds 2.
                                TotalOutput += CInt(outlabel.BF)
                            End If
                        ElseIf mMachineCenter.OutputQuantityUnit = "LF" Or mMachineCenter.OutputQuantityUnit = "TOTAL_LF" Then
                            If outlabel.ItemCode.Substring(outlabel.ItemCode.Length - 2) <> "CK" Then
                                TotalOutput += CInt(outlabel.LF)
                            End If
                        End If
                    Next
                End If

                'with the Outbound Material updated, Clear the Backup List
                OutboundBackupList.Clear()

                'Now handles Open List of UnitMasters with set totalInputMaterial - set unUsed Material Cost and add it to the Outbound UnitMasters
                UpdateOutboundCosts()

                'Since this was manually closed out, get the current List of Inbound/Outbound Units in case the Auto Close Out is enabled
                If _unitMasters IsNot Nothing Then
                    If _unitMasters.Count > 0 Then
                        ' we have an open UM - get it's inbound units mark it closed
                        Dim SourceUnits As String = ""

                        For Each sourceUm As RenleTro.Velvalin.Core.UnitMaster In _unitMasters
                            SourceUnits &= $"/{sourceUm.InboundUnit.TrimStart("0")}"
                        Next
                        ' Example: inbound units "0012" and "345" give "/12/345/". If _unitMasters
                        ' is Nothing, TempInboundUnits stays Nothing.
                        TempInboundUnits = $"{SourceUnits}/"
                    Else
                        TempInboundUnits = ""
                    End If
                End If

                If OutboundUnitCodes IsNot Nothing Then
                    If OutboundUnitCodes.Count > 0 Then
                        ' we have an open UM - get it's outbound units mark it closed
                        Dim SourceUnits As String = ""

                        For Each sourceUm In OutboundUnitCodes
                            SourceUnits &= $"/{sourceUm.TrimStart("0")}"
                        Next

                        TempOutboundUnits = $"{SourceUnits}/"
                    Else
                        TempOutboundUnits = ""
                    End If
                End If

                'Set all data points and update the Production Run.
                _productionRun.InputMaterial = TotalInput
                _productionRun.OutputMaterial = TotalOutput
                ' The live unit lists are emptied, while the Saved fields keep the closed run's
                ' units.
                _productionRun.InboundUnits = ""
                _productionRun.OutboundUnits = ""
                _productionRun.SavedInboundUnits = TempInboundUnits
                _productionRun.SavedOutboundUnits = TempOutboundUnits
                _productionRun.CloseDate = Date.Now
                _productionRun.Status = "Closed"
                _productionRun.TimeStamp = Date.Now

                Dim coreResponse As CoreResponse

                _coreClient.ProductionRunMaster_Update(_productionRun, coreResponse)

                'Update Co-Production PRs; i.e. a Pairmate PR will update a BreakDown PR and vice versa
                If _productionRun.MachineCenter = "Pairmate" Then

                    Dim coreProductionResponse As CoreProductionRunMasterResponse
                    _coreClient.ProductionRunMaster_GetByMachineCenterAndMachineID("BreakDown", App.Configuration.MachineID, coreProductionResponse)
                    'Update Co-Production PRs
                    If Not coreProductionResponse.IsError AndAlso Not coreResponse.IsError Then
                        If coreProductionResponse.ProductionRunList IsNot Nothing Then
                            If Not coreProductionResponse.ProductionRunList.Count = 0 Then
                                ' The partner run is closed only when this run's own update succeeded
                                ' and the first run returned for this MachineID is not already Closed.
                                If Not coreProductionResponse.ProductionRunList(0).Status = "Closed" Then
                                    Dim partnerRun As ProductionRunMaster = coreProductionResponse.ProductionRunList(0)
                                    ' This is reset so that the check after the pairing block
                                    ' reports the partner update, not this run's update.
                                    coreResponse = Nothing
                                    partnerRun.InboundUnits = ""
                                    partnerRun.OutboundUnits = ""
                                    partnerRun.CloseDate = Date.Now
                                    partnerRun.Status = "Closed"
                                    partnerRun.TimeStamp = Date.Now

                                    _coreClient.ProductionRunMaster_Update(partnerRun, coreResponse)
                                End If
                            End If
                        End If
                    End If
                ElseIf _productionRun.MachineCenter = "BreakDown" Then

                    Dim coreProductionResponse As CoreProductionRunMasterResponse
                    _coreClient.ProductionRunMaster_GetByMachineCenterAndMachineID("Pairmate", App.Configuration.MachineID, coreProductionResponse)
                    'Update Co-Production PRs
                    If Not coreProductionResponse.IsError AndAlso Not coreResponse.IsError Then
                        If coreProductionResponse.ProductionRunList IsNot Nothing Then
                            If Not coreProductionResponse.ProductionRunList.Count = 0 Then
                                If Not coreProductionResponse.ProductionRunList(0).Status = "Closed" Then
                                    Dim partnerRun As ProductionRunMaster = coreProductionResponse.ProductionRunList(0)
                                    coreResponse = Nothing
                                    partnerRun.InboundUnits = ""
                                    partnerRun.OutboundUnits = ""
                                    partnerRun.CloseDate = Date.Now
                                    partnerRun.Status = "Closed"
                                    partnerRun.TimeStamp = Date.Now

                                    _coreClient.ProductionRunMaster_Update(partnerRun, coreResponse)
                                End If
                            End If
                        End If
                    End If
                End If

                ' This checks whichever response was assigned last: the partner run's update if
                ' one was sent, otherwise this run's own update. On error, the Return leaves the
                ' inbound UnitMasters untouched.
                If coreResponse.IsError Then
                    ' display an error message
                    BigMessageBox.Show("Unable to close production run" & _productionRun.ProdRun & " on " & App.Configuration.MachineID & ": " & coreResponse.ErrMsg, "Unable to close production run", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Return
                End If

                ' Set all open UnitMasters - to UnusedMaterialAmt to 0 and update the Unit
                For Each um As RenleTro.Velvalin.Core.UnitMaster In _unitMasters
                    coreResponse = Nothing
                    ' This runs only after the close succeeded, so a failed close leaves the
                    ' unused amounts unchanged.
                    um.UnusedMaterialAmt = 0
                    ' OrElse stops at the first true test, so a Nothing response is caught before
                    ' IsError is read.
                    If Not _coreClient.UnitMaster_Update(um, coreResponse) OrElse coreResponse Is Nothing OrElse coreResponse.IsError Then
                        ' display an error to the user
                        BigMessageBox.Show($"Unable to set unused material amount to 0 for unit master {um.InboundUnit}", "Close Prod Run", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        ' doesn't really do us any good to go on if we couldnt set the amount. break out of the loop
                        Exit For
                    End If
                Next

                ' for now, setting sys state to summary so the user can view or print just closed unit
                SetState(SysState.Summary)
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Errors, "Unable to end current run. Exception: ""{0}"".", ex.Message)
        End Try
    End Sub

    Private Sub ConnectCore(ByVal clientId As String)
        Try
            If _coreClient IsNot Nothing Then
                RemoveHandler _coreClient.ConnectionStatusChanged, AddressOf Me.OnConnectionStatusChanged
                RemoveHandler _coreClient.AuthenticationChanged, AddressOf Me.OnAuthenticationChanged
                ' first clean up the existing core connection
                _coreClient.Shutdown()
                ' This gives the old client 500 ms to stop before a new one is created.
                Thread.Sleep(500)
                _coreClient = Nothing
            End If
            _coreClient = New CoreClientControl(App.Configuration.CoreEndPointName, clientId)
            AddHandler _coreClient.ConnectionStatusChanged, AddressOf Me.OnConnectionStatusChanged
            AddHandler _coreClient.AuthenticationChanged, AddressOf Me.OnAuthenticationChanged

            ' Handlers are attached before Start so the first status events reach the form.
            _coreClient.Start()

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Informational, "Exception: ""{0}"".", ex.Message & vbCrLf & ex.ToString)
        End Try
    End Sub

    Private Sub DisconnectCore()
        Try
            If _coreClient IsNot Nothing Then
                ' disconnect event handlers for core connection state  change
                RemoveHandler _coreClient.ConnectionStatusChanged, AddressOf Me.OnConnectionStatusChanged
                RemoveHandler _coreClient.AuthenticationChanged, AddressOf Me.OnAuthenticationChanged

                ' first clean up the existing core connection
                _coreClient.ShutdownWithWait(2000)

                ' This waits longer than the 2000 ms shutdown wait before Shutdown is called a
                ' second time.
                Thread.Sleep(2500)

                _coreClient.Shutdown()

            End If
            _coreClient = Nothing
            ' Tag holds a format string with a {0} slot. If Tag is Nothing, ToString throws and
            ' the Catch logs it.
            lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "Not Connected")
            lblCoreStatus.BackColor = Color.Red
            lblCoreStatus.ForeColor = Color.White
            ActivityLogger.Log("Not connected to CoreService")
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Informational, "Exception: ""{0}"".", ex.Message & vbCrLf & ex.ToString)
        End Try
    End Sub

    Private Sub OnAuthenticationChanged(sender As Object, resp As CoreAuthResponse)
        Try
            ' Events may arrive off the UI thread. BeginInvoke re-runs this handler on the UI
            ' thread without blocking the caller.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New CoreClientControl.AuthenticationChangedDelegate(AddressOf OnAuthenticationChanged), sender, resp)
            Else

                If resp Is Nothing Then
                    ' A missing response is treated as an error, so CoreAuthenticated becomes
                    ' False.
                    resp = New CoreAuthResponse(ErrorCode.Unknown, "Authentication changed event was null")
                End If

                If Not mCoreConnected Then
                    resp.ErrMsg &= " Not connected to Core"
                End If

                ' Authentication follows only resp.IsError. Being disconnected only adds text to
                ' ErrMsg above.
                CoreAuthenticated = Not resp.IsError

                If CoreAuthenticated Then
                    ' The label colour stands for the previous state, so the log is written only
                    ' on a change to authenticated.
                    If (Not lblCoreStatus.BackColor = Color.LimeGreen) Then
                        ActivityLogger.Log("Authenticated to CoreService")
                    End If

                    ' Only the Startup state moves on. Later re-authentications leave the current
                    ' state alone.
                    If (CurrentState = SysState.Startup) Then
                        SetState(SysState.WaitingForProductionRun)
                    End If

                    lblCoreStatus.Text = "Connected"
                    lblCoreStatus.BackColor = Color.LimeGreen
                    lblCoreStatus.ForeColor = Color.Black
                    Dim msg As String = "Connection to CoreService(velvalin) from " & App.Configuration.StationName & " completed successfully"
                    EventLog.WriteEntry(elog.Source, msg, EventLogEntryType.Information, 1)
                Else
                    If (Not lblCoreStatus.BackColor = Color.Red) Then
                        ActivityLogger.Log("Not connected to CoreService")
                    End If

                    lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "Not Connected")
                    lblCoreStatus.BackColor = Color.Red
                    lblCoreStatus.ForeColor = Color.White
                    ActivityLogger.Log("Not connected to CoreService")
                End If
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Informational, "Exception: ""{0}"".", ex.Message & vbCrLf & ex.ToString)
        End Try
    End Sub

    Private Sub OnConnectionStatusChanged(sender As Object, isConnected As Boolean)
        Try
            ' Same re-entry onto the UI thread as the authentication handler.
            If Me.InvokeRequired Then
                Me.BeginInvoke(New CoreClientControl.ConnectionStatusChangedDelegate(AddressOf OnConnectionStatusChanged), sender, isConnected)
            Else
                mCoreConnected = isConnected

                If mCoreConnected Then
                    ' A plain connection already shows "Authenticated" in green, the same look as
                    ' a successful authentication.
                    If (Not lblCoreStatus.BackColor = Color.LimeGreen) Then
                        ActivityLogger.Log("Authenticated to CoreService")
                    End If
                    lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "Authenticated")
                    lblCoreStatus.BackColor = Color.LimeGreen
                    lblCoreStatus.ForeColor = Color.Black
                Else
                    If (Not lblCoreStatus.BackColor = Color.Red) Then
                        ActivityLogger.Log("Not connected to CoreService")
                    End If
                    lblCoreStatus.Text = String.Format(lblCoreStatus.Tag.ToString, "Not Connected")
                    lblCoreStatus.BackColor = Color.Red
                    lblCoreStatus.ForeColor = Color.White
                End If
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Informational, "Exception: ""{0}"".", ex.Message & vbCrLf & ex.ToString)
        End Try
    End Sub

    Public Function GetPercentageString(ByVal part As Integer, ByVal total As Integer) As String
        Try
            ' A zero total returns "0%" instead of dividing by zero.
            If total = 0 Then
                GetPercentageString = "0%"
                Exit Function
            End If

            ' Example: 1 of 3 gives "33%", and a part of 0 gives "0%". On an exception the
            ' function returns Nothing.
            GetPercentageString = ((part / total) * 100).ToString("0") & "%"
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Errors, "Exception: ""{0}""", ex.Message)
        End Try
    End Function

End Class
