' Keeps the main form's inbound and outbound tile groups in step with the production-run totals
' and counters (TotalInput, TotalOutput, TotalDisplayedOutput, MaterialAmtLeft, InboundCount,
' OutboundCount) and handles the menu, options and status actions. Outbound tiles carry a label
' number in element 0 and a description in element 1, and RemoveOutboundTile and RemoveInboundTile
' read those positions back, parsing the leading number of the description with ExtractNumber.
' Drawing material flows from ConsumeInboundMaterial, which walks the unit masters in list order,
' into SaveUnitMaster, which pushes each changed unit to core and refreshes its tile. Window
' bounds and settings are written to the JSON configuration through App.Configuration.Write.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports DevExpress.XtraEditors
Imports RenleTro
Imports RenleTro.Velvalin.Core
Imports RenleTro.Logger
Imports RenleTro.Windows.Forms
Imports Westwind.Utilities


Partial Public Class FrmMain
    Inherits Form

#Region "Methods Removing/Adding/Updating Inbound or Outbound Tiles"

    ''' <summary>
    ''' Takes the tile's amount from the leading number of its description, lowers MaterialAmtLeft
    ''' through ConsumeInboundMaterial with subtract False, then backs the same amount out of
    ''' TotalInput and drops the tile, the count and the matching unit master.
    ''' </summary>
    Public Sub RemoveInboundTile(ByVal title As String, ByVal clickedTile As TileItem)


        Try

            'Get number from Unit Master Description (i.e. "1 - 20200916.1")

            Dim inboundTileAmt As Integer = ExtractNumber(clickedTile.Elements(1).Text)
            ConsumeInboundMaterial(False, inboundTileAmt, clickedTile)

            TotalInput = TotalInput - inboundTileAmt
            tgInbound.Items.Remove(clickedTile)
            InboundCount -= 1


            ' A match is accepted with or without leading zeros: title "007" compares as both "7"
            ' and "007". The last match wins, and if none matches, deleteUM stays Nothing and that
            ' is what gets passed to Remove.
            Dim deleteUM As RenleTro.Velvalin.Core.UnitMaster = Nothing
            For Each um In _unitMasters
                If um.InboundUnit = title.TrimStart(CChar("0")) Or um.InboundUnit = title Then
                    deleteUM = um
                End If
            Next
            _unitMasters.Remove(deleteUM)


            ' When the last inbound tile goes, the heading returns to its empty form and the
            ' available-material label is hidden.
            If InboundCount > 0 Then
                lblInboundUnits.Text = "Inbound Unit Masters (" & InboundCount.ToString & ")"
            Else
                lblInboundUnits.Text = "INBOUND UNIT MASTERS:"
                lblInboundNone.Visible = True
                lblUMAvailable.Visible = False
            End If

        Catch ex As Exception

            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""RemoveInboundTile."" ", ex)
        End Try
    End Sub

    'Method for extracting number from the Unit Description ('232 - 20201015.01', for example).
    Public Function ExtractNumber(ByVal description As String) As Integer

        ' Starts at 0, so a failed conversion below still returns 0 after logging.
        Dim number As Integer

        Try

            Dim spaceIndex = description.IndexOf(" "c)

            ' Index 0 (a leading space) or -1 (no space) yields 0. For "232 - 20201015.01" the
            ' space is at 3, so "232" converts to 232. A non-numeric prefix makes CInt throw,
            ' which is logged.
            If spaceIndex > 0 Then

                number = CInt(description.Substring(0, spaceIndex))

            Else
                number = 0

            End If


        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""ExtractNumber."" ", ex)
        End Try

        Return number

    End Function
    ''' <summary>
    ''' Unprinted labels go to PrintQueue with a blank number element. Printed labels show green and
    ''' checked and add to the totals. Every label also goes to OutboundBackupList, which
    ''' RemoveOutboundTile searches.
    ''' </summary>
    Public Sub AddOutboundTile(ByVal description As String, ByVal VelvalinLabel As VelvalinLabel, Optional ByVal isPrinted As Boolean = False)

        Try

            Dim tileOutboundItem As New TileItem

            'add up the total number of board feet for the label
            If isPrinted = False Then
                PrintQueue.Add(VelvalinLabel)
            Else
                tileOutboundItem.AppearanceItem.Normal.BackColor = Color.DarkGreen
                tileOutboundItem.Checked = True
                ' Item codes ending in "LF" add only to TotalDisplayedOutput, not TotalOutput.
                ' Example: unit "BF", BF 120.6, item code ending "LF" leaves TotalOutput unchanged
                ' and adds 121 to the displayed total, because CInt rounds. A code shorter than
                ' two characters makes Substring throw, so the tile is not added.
                If mMachineCenter.OutputQuantityUnit = "BF" Then
                    If VelvalinLabel.ItemCode.Substring(VelvalinLabel.ItemCode.Length - 2) <> "LF" Then TotalOutput += CInt(VelvalinLabel.BF)
                    TotalDisplayedOutput += CInt(VelvalinLabel.BF)
                    lblUMUsed.Text = "Total Output:  " & TotalDisplayedOutput.ToString & " " & mMachineCenter.OutputQuantityUnit
                ElseIf mMachineCenter.OutputQuantityUnit = "LF" Or mMachineCenter.OutputQuantityUnit = "FT" Then
                    If VelvalinLabel.ItemCode.Substring(VelvalinLabel.ItemCode.Length - 2) <> "LF" Then TotalOutput += CInt(VelvalinLabel.LF)
                    TotalDisplayedOutput += CInt(VelvalinLabel.LF)
                    lblUMUsed.Text = "Total Output:  " & TotalDisplayedOutput.ToString & " " & mMachineCenter.OutputQuantityUnit
                End If
            End If

            'Add outbound label number and Velvalin Number 
            Dim tileOutboundQueueItemElement1 As New TileItemElement()
            tileOutboundQueueItemElement1.Text = VelvalinLabel.LabelNum
            tileOutboundQueueItemElement1.TextAlignment = TileItemContentAlignment.TopCenter

            'Add descriptor
            Dim tileOutboundQueueItemElement2 As New TileItemElement()
            tileOutboundQueueItemElement2.Text = description
            tileOutboundQueueItemElement2.TextAlignment = TileItemContentAlignment.MiddleCenter

            'add to on screen display only if printed
            If isPrinted = True Then
                ' For this exact padded label number no number element is added, so the
                ' description is the tile's only element.
                If VelvalinLabel.LabelNum <> "              000001" Then
                    tileOutboundItem.Elements.Add(tileOutboundQueueItemElement1)
                End If
            Else
                ' The empty element keeps the description at index 1. RemoveOutboundTile then sees
                ' "" and skips the total adjustments, which matches these labels never having been
                ' added to the totals.
                tileOutboundQueueItemElement1.Text = ""
                tileOutboundItem.Elements.Add(tileOutboundQueueItemElement1)
            End If

            tileOutboundItem.Elements.Add(tileOutboundQueueItemElement2)

            tileOutboundItem.AppearanceItem.Normal.Font = New Font("Segoe UI", 11.0F, FontStyle.Regular)
            ' The label object rides on the tile so handlers can reach it from the clicked tile.
            tileOutboundItem.Tag = VelvalinLabel

            tgOutbound.Items.Add(tileOutboundItem)

            OutboundCount += 1

            lblOutboundUnits.Text = "Outbound Labels (" & OutboundCount.ToString & ")"
            lblOutboundNone.Visible = False
            lblUMUsed.Visible = True

            'add to the backup list
            OutboundBackupList.Add(VelvalinLabel)

        Catch ex As Exception

            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""AddOutboundTile."" ", ex)
        End Try

    End Sub

    ''' <summary>
    ''' With subtract True, it draws updateAmt from the unit masters in list order. A unit that
    ''' covers the remainder is reduced and the loop stops; a smaller non-empty unit is drained to 0
    ''' and the remainder shrinks. Example: units at 30 and 50 with 40 requested become 0 and 40,
    ''' and MaterialAmtLeft falls by 30 then 10. If all units together hold less, the rest of the
    ''' amount is not drawn. With subtract False, only MaterialAmtLeft is lowered.
    ''' </summary>
    Private Function ConsumeInboundMaterial(ByVal subtract As Boolean,
                                       Optional ByVal updateAmt As Integer = 0,
                                       Optional clickedTile As TileItem = Nothing,
                                       Optional ByVal isIBItem As Boolean = False)

        Try
            If updateAmt > 0 And subtract = True Then
                For Each umitem In _unitMasters
                    If umitem.UnusedMaterialAmt >= updateAmt Then
                        umitem.UnusedMaterialAmt -= updateAmt
                        ' For inbound items, cost is recomputed on what remains, the unit's cost
                        ' is recorded and TotalInput drops by the amount drawn.
                        If isIBItem Then
                            umitem.TotalMaterialCost = umitem.UMCost * umitem.UnusedMaterialAmt
                            _drawnUnitCosts.Add(umitem.UMCost)
                            TotalInput -= updateAmt
                        End If
                        If mMachineCenter.MachineCode = "SLOT BR" Or mMachineCenter.MachineCode = "SLOT CE" Then
                            MaterialAmtLeft -= updateAmt
                        Else
                            MaterialAmtLeft -= updateAmt
                        End If
                        If clickedTile IsNot Nothing Then
                            SaveUnitMaster(umitem, umitem.UnusedMaterialAmt, clickedTile)
                        Else
                            SaveUnitMaster(umitem, umitem.UnusedMaterialAmt, Nothing)
                        End If
                        Exit For
                    ElseIf umitem.UnusedMaterialAmt <> 0 Then
                        updateAmt = updateAmt - umitem.UnusedMaterialAmt
                        MaterialAmtLeft -= umitem.UnusedMaterialAmt
                        If isIBItem Then TotalInput -= umitem.UnusedMaterialAmt
                        umitem.UnusedMaterialAmt = 0
                        ' The cost is computed after the unit was zeroed, so a drained unit's
                        ' TotalMaterialCost becomes 0.
                        If isIBItem Then
                            umitem.TotalMaterialCost = umitem.UMCost * umitem.UnusedMaterialAmt
                            _drawnUnitCosts.Add(umitem.UMCost)
                        End If
                        If clickedTile IsNot Nothing Then
                            SaveUnitMaster(umitem, 0, clickedTile)
                        Else
                            SaveUnitMaster(umitem, 0, Nothing)
                        End If
                    End If
                Next
            ElseIf updateAmt > 0 And subtract = False Then
                MaterialAmtLeft -= updateAmt
            End If

            ' Refreshed on every call, including when updateAmt is 0 and nothing changed.
            lblUMAvailable.Text = "Available Material (Lifts):  " & MaterialAmtLeft.ToString & " " & mMachineCenter.InputQuantityUnit

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""UpdateMaterialAmt."" ", ex)
        End Try
    End Function

    'Method for updating Inbound Unit Master in Core and updating the associated tile in the Inbound TileGroup.
    Private Sub SaveUnitMaster(ByRef umitem As RenleTro.Velvalin.Core.UnitMaster, ByVal updateAmt As Integer, Optional ByVal clickedTile As TileItem = Nothing)


        Dim coreMessage As CoreResponse

        Try

            ' On failure the values already changed in memory by ConsumeInboundMaterial stay as
            ' they are, so memory and core can disagree until the user corrects core and restarts.
            If _coreClient.UnitMaster_Update(umitem, coreMessage) Then

                If clickedTile IsNot Nothing Then
                    UpdateInboundTile(umitem.InboundUnit, updateAmt.ToString, clickedTile)
                Else
                    UpdateInboundTile(umitem.InboundUnit, updateAmt.ToString, Nothing)
                End If


            Else
                BigMessageBox.Show("Update of Inbound Unit Master failed!  Please update Unmaster in Core and restart Unit Master.", 0, CType(MessageBoxIcon.Exclamation, MessageBoxButtons))
                AppLogger.LogMsg(LogLevel.Warning, "Update of Inbound Unit Master failed.  New UM total is {0}.", coreMessage.ErrMsg)

            End If

        Catch ex As Exception
            'If error, display message to user.
            BigMessageBox.Show("Update of Inbound Unit Master failed!  Please update Unmaster in Core and restart Unit Master.", 0, CType(MessageBoxIcon.Exclamation, MessageBoxButtons))
            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""UpdateMaterialAmt."" ", ex)
        End Try
    End Sub

    ''' <summary>
    ''' A non-empty label text in element 0 means the tile was printed and counted, so its amount
    ''' (leading number of element 1) is backed out of the output totals. Queued tiles skip this.
    ''' </summary>
    Public Sub RemoveOutboundTile(ByVal title As String, ByVal clickedTile As TileItem)
        Try
            Dim removedLabelStr = clickedTile.Elements(0).Text
            Dim outboundTileAmt As Integer = ExtractNumber(clickedTile.Elements(1).Text)

            If removedLabelStr <> "" Then

                Dim lf As Boolean = False

                ' The ticket log decides whether the item is LF, mirroring AddOutboundTile, where
                ' LF items were never added to TotalOutput. Any error here is swallowed, leaving
                ' lf False so TotalOutput is reduced.
                Try
                    Dim coreticketlog As CoreTicketLogResponse
                    ' The lookup is tried zero-padded to 6 characters first, then to 5 if that
                    ' errors or finds nothing. "123" becomes "000123", then "00123".
                    _coreClient.TicketLog_GetByLabelNum(removedLabelStr.PadLeft(6, "0"), coreticketlog)

                    If (Not coreticketlog.IsError) AndAlso coreticketlog.TicketResponse IsNot Nothing Then
                        If coreticketlog.TicketResponse.ItemCode.Substring(coreticketlog.TicketResponse.ItemCode.Length - 2) = "LF" Then
                            lf = True
                        End If
                    Else
                        _coreClient.TicketLog_GetByLabelNum(removedLabelStr.PadLeft(5, "0"), coreticketlog)

                        If (Not coreticketlog.IsError) AndAlso coreticketlog.TicketResponse IsNot Nothing Then
                            If coreticketlog.TicketResponse.ItemCode.Substring(coreticketlog.TicketResponse.ItemCode.Length - 2) = "LF" Then
                                lf = True
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try


                If lf = False Then TotalOutput -= outboundTileAmt

                TotalDisplayedOutput -= outboundTileAmt
                lblUMUsed.Text = "Total Output:  " & TotalDisplayedOutput.ToString & " " & mMachineCenter.OutputQuantityUnit

            End If
            tgOutbound.Items.Remove(clickedTile)


            Dim deleteLabel As VelvalinLabel = Nothing
            ' The label is looked up in OutboundBackupList, which holds every tile's label, queued
            ' or printed, and the last match wins. A printed label is no longer in PrintQueue.
            For Each label In OutboundBackupList
                If label.LabelNum = title Then
                    deleteLabel = label
                End If
            Next
            OutboundBackupList.Remove(deleteLabel)
            PrintQueue.Remove(deleteLabel)
            ' The title is removed from both the outbound and inbound unit code lists.
            OutboundUnitCodes.Remove(title)

            InboundUnitCodes.Remove(title)
            OutboundCount -= 1
            ' At zero labels the heading returns to its empty form and the output total is hidden.
            If OutboundCount > 0 Then
                lblOutboundUnits.Text = "Outbound Labels (" & OutboundCount.ToString & ")"
            Else
                lblOutboundUnits.Text = "OUTBOUND LABELS:"
                lblOutboundNone.Visible = True
                lblUMUsed.Visible = False
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""RemoveOutboundTile."" ", ex)
        End Try
    End Sub

#End Region

#Region "Other FrmMain Methods"

    Private Sub ShowMenuDropDown(sender As Object, e As EventArgs) Handles btnMenu.Click

        ' The menu is opened from the button's top-left screen corner, growing up and to the
        ' right.
        cmsMenu.Show(btnMenu.PointToScreen(New Point(0, 0)), ToolStripDropDownDirection.AboveRight)
    End Sub

    ''' <summary>
    ''' Each time the menu closes, the combo is rebuilt from the comma-separated allowed list ("A,B"
    ''' gives A and B) and the configured center is reselected, picking up any change made from the
    ''' menu.
    ''' </summary>
    Private Sub ReloadMachineCenters(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles cmsMenu.Closed

        cbMachineCenters.Items.Clear()
        cbMachineCenters.Items.AddRange(App.Configuration.AllowedMachineCenters.Split(","c))
        cbMachineCenters.SelectedItem = App.Configuration.MachineCenter
    End Sub

    ''' <summary>
    ''' The output-process list is refilled only when core is authenticated. A blank first entry is
    ''' added only if core returned at least one center. The run is saved and the tree viewer shown
    ''' either way.
    ''' </summary>
    Private Sub ShowTreeViewer(sender As Object, e As EventArgs) Handles mnuTreeViewer.Click

        Dim machineCenterResponse As CoreMachineCenterResponse

        Try

            If CoreAuthenticated Then
                _coreClient.MachineCenterInfo_GetAll(machineCenterResponse)
                cbOutputProcess.Items.Clear()

                If machineCenterResponse IsNot Nothing AndAlso Not machineCenterResponse.IsError AndAlso machineCenterResponse.MachineCenterList.Count > 0 Then
                    cbOutputProcess.Items.Add("")
                    For Each center In machineCenterResponse.MachineCenterList
                        cbOutputProcess.Items.Add(center.MachineCode)
                    Next
                End If
            End If

            ' The production run is saved before the view switches away from it.
            SaveProductionRun()

            lblCoreWaitWarning.Visible = False
            TabControlMain.Visible = True
            TabControlMain.SelectedTabPage = tbpTreeViewer
            cbMachineCenters.Visible = False
            lblMachineCenter.Visible = False
            btnCreateOutbound.Visible = False
            btnUseRemaining.Visible = False
            btnEndProdRun.Visible = False
            btnStartProductionRun.Visible = False
            btnExitTreeView.Visible = True

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""mnuTreeViewer_Click."" ", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The screen is restored to match CurrentState. Processing returns to the inbound/outbound tab
    ''' with its run buttons, Summary returns to the summary tab, and any other state hides the
    ''' tabs. Startup also shows the core wait warning.
    ''' </summary>
    Private Sub ExitTreeView(sender As Object, e As EventArgs) Handles btnExitTreeView.Click

        Try

            btnExitTreeView.Visible = False
            cbMachineCenters.Visible = True
            lblMachineCenter.Visible = True

            If CurrentState = SysState.Startup Then
                lblCoreWaitWarning.Visible = True
            End If

            If CurrentState = SysState.Processing Then
                TabControlMain.SelectedTabPage = tbpInboundOutbound
                btnEndProdRun.Visible = True
                btnCreateOutbound.Visible = True
                btnUseRemaining.Visible = True
                ' With an input unit of "BF" the button reads "Use Remaining BF".
                btnUseRemaining.Text = String.Format("Use Remaining {0}", mMachineCenter.InputQuantityUnit)
            ElseIf CurrentState = SysState.Summary Then
                TabControlMain.SelectedTabPage = tbpSummary
                btnStartProductionRun.Visible = True
            Else
                TabControlMain.Visible = False
                TabControlMain.SelectedTabPage = tbpInboundOutbound
                btnStartProductionRun.Visible = True
            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""btnExitTreeView_Click."" ", ex)
        End Try
    End Sub

    Private Sub OpenOptions(sender As Object, e As EventArgs) Handles mnuOptions.Click

        Try

            ' The method returns when the check fails, so Not result passed to FrmOptions below is
            ' always False.
            Dim result As Boolean = CheckPasswordEntry(App.Configuration.InstalledResourceCode, False)

            If result = False Then
                Exit Sub
            End If

            Using options As New FrmOptions(Not result, _machineCenters)

                ' Settings are captured before the dialog so the comparisons after it can tell
                ' what changed.
                Dim originalPrinterIP As String = App.Configuration.Printer_IP_Address

                Dim originalMachineCenters = App.Configuration.AllowedMachineCenters

                options.ShowDialog()

                ' The repeater is always disconnected and is reconnected only if still enabled, so
                ' option changes take effect.
                DisconnectBarcodeRepeater()


                If App.Configuration.BarcodeRepeaterEnabled = True Then
                    ConnectBarcodeRepeater()
                End If

                ' The printer restarts only when its address changed, and StartPrinter runs only
                ' if _printerControl is Nothing after StopPrinter.
                If originalPrinterIP <> App.Configuration.Printer_IP_Address Then
                    StopPrinter()
                    If _printerControl Is Nothing Then
                        StartPrinter()

                    End If
                End If


                ' Unlike ReloadMachineCenters, this reload does not reset the selected center.
                If originalMachineCenters <> App.Configuration.AllowedMachineCenters Then
                    cbMachineCenters.Items.Clear()
                    cbMachineCenters.Items.AddRange(App.Configuration.AllowedMachineCenters.Split(","c))
                End If

            End Using

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""mnuOptions_Click."" ", ex)
        End Try
    End Sub

    Private Sub CloseApplication(sender As Object, e As EventArgs) Handles mnuExit.Click

        Me.Close()
    End Sub

    ''' <summary>
    ''' Scanner status is refreshed first so the "Offline" check reads the current state.
    ''' InitializeScanners can run twice in one call when the label is Offline and no scanners are
    ''' connected. Nothing is done for the printer while _printerControl is Nothing.
    ''' </summary>
    Private Sub RefreshStatusLabels(sender As Object, e As EventArgs)

        Try

            UpdateScannerStatus(False)

            If lblBarcodeStatus.Text = "Offline" Then

                InitializeScanners()
            End If

            If _barcodeEngine.ConnectedScanners.Count = 0 Then
                InitializeScanners()
            End If

            'Set Printer status label
            If _printerControl IsNot Nothing Then
                If _printerControl.IsConnected Then
                    ' Once the label has turned red, this method keeps it red even when the
                    ' printer reports connected.
                    If lblPrinterStatus.BackColor <> Color.Red Then
                        lblPrinterStatus.Text = "Online"
                        lblPrinterStatus.ForeColor = Color.Black
                        lblPrinterStatus.BackColor = Color.LimeGreen

                    End If
                Else
                    lblPrinterStatus.Text = "Offline"
                    lblPrinterStatus.ForeColor = Color.White
                    lblPrinterStatus.BackColor = Color.Red
                End If
            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""TmrCheckHealthAndComm_Tick."" ", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Only writes the current configuration; nothing is read back into the form here.
    ''' </summary>
    Protected Sub RestoreWindowState()

        Try
            App.Configuration.Write()

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""RestoreWindowState."" ", ex)
        End Try
    End Sub

    Protected Sub SaveWindowState()

        Try
            ' When the window is maximized or minimized, RestoreBounds holds its normal-size
            ' rectangle, so the saved bounds are always the normal size.
            If Me.WindowState = FormWindowState.Normal Then

                'Save window location and size
                App.Configuration.Bounds = Me.Bounds

            Else
                'Save non maximized "restore" bounds
                App.Configuration.Bounds = Me.RestoreBounds
            End If

            App.Configuration.WindowState = Me.WindowState


            ' The current time is stamped into the configuration on every save.
            App.Configuration.Previous_Time_Interval = DateTime.Now

            'Saves configuration information to a JSON file.
            App.Configuration.Write()

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error encountered in ""SaveWindowState."" ", ex)
        End Try
    End Sub

#End Region

End Class
