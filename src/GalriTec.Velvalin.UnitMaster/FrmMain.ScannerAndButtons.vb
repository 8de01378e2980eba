' Shows the scanner connection state, manages the serial link to a barcode repeater, shuts down
' the barcode engine, picks the machine center and handles the Inbound tile actions. Scanner
' connection events from the engine are moved onto the UI thread, where they set the shared
' scanner field and the status label. The production-run button resolves the configured machine
' center into mMachineCenter and switches the form to the Processing state. The create-outbound
' button later passes that center, the current production run and several _coreClient lookups to
' FrmOutboundCreate.
Imports System.IO.Ports
Imports RenleTro
Imports RenleTro.Logger
Imports RenleTro.Communications
Imports RenleTro.Windows.Forms
Imports RenleTro.Velvalin.Core
Imports RenleTro.Zebra.BarcodeEngine

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.TileGroup

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "Barcode Scanner"
    ''' <summary>
    ''' Sets the status label's text and colours from either a forced "connected" value or the
    ''' engine's count of connected scanners. Passing False does not force "disconnected"; it falls
    ''' back to querying the engine.
    ''' </summary>
    Private Sub UpdateScannerStatus(Optional forceConnected As Boolean = False)
        Try
            ' The sleep blocks whichever thread calls this, including the UI thread when called
            ' from OnScannerConnectionChange.
            System.Threading.Thread.Sleep(500)
            Dim connected As Boolean = False
            If forceConnected Then
                connected = forceConnected
            Else
                ' With no engine and no forced value, the status stays Disconnected.
                If Not _barcodeEngine Is Nothing Then
                    connected = (_barcodeEngine.NumberOfConnectedScanners > 0)
                End If
            End If
            If connected Then
                If Not lblBarcodeStatus.Text = "Scanner Connected" Then ActivityLogger.Log("QxXiFaBuS5")
            Else
                If Not lblBarcodeStatus.Text = "Scanner Disconnected" Then ActivityLogger.Log("F7QiQEcfwW")
            End If
            lblBarcodeStatus.Text = String.Format("Scanner {0}", If(connected, "Connected", "Disconnected"))
            lblBarcodeStatus.ForeColor = If(connected, Color.Black, Color.White)
            lblBarcodeStatus.BackColor = If(connected, Color.LimeGreen, Color.Red)
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.ERROR, "Could not update barcode scanner status", ex)
        End Try
    End Sub
    ''' <summary>
    ''' The engine may raise this on another thread. BeginInvoke queues a call to this same method
    ''' on the UI thread with the same arguments and returns at once, so the engine does not wait
    ''' for the label update.
    ''' </summary>
    Private Sub OnScannerConnectionChange(ByVal barcodeScanner As scanner, ByVal connected As Boolean)
        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New RenleTro.Zebra.BarcodeEngine.BarcodeEngine.ScannerConnectionChangeDelegate(AddressOf OnScannerConnectionChange), New Object() {barcodeScanner, connected})
            Else
                ' Only the most recent scanner is kept. A disconnect clears it even if a different
                ' scanner is still attached.
                If connected Then _barcodeScanner = barcodeScanner Else _barcodeScanner = Nothing
                ' On a disconnect this passes False, so the engine count decides. For example, if
                ' two scanners were attached and one drops, the count is still 1 and the label
                ' stays Connected.
                UpdateScannerStatus(connected)
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.ERROR, "Error in Scanner Connection Change", ex)
        End Try
    End Sub
#End Region

#Region "COM Port"
    ''' <summary>
    ''' Runs only when the repeater is enabled in configuration. It opens the configured port at
    ''' 9600 baud, 8 data bits, no parity, one stop bit.
    ''' </summary>
    Private Sub ConnectBarcodeRepeater()
        Try
            If App.Configuration.BarcodeRepeaterEnabled Then
                Try
                    ' If Connect throws, the field still holds the new object.
                    ' DisconnectBarcodeRepeater will then disconnect and dispose it.
                    _serialConnection = New SerialConnection(App.Configuration.BarcodeRepeaterComPort, 9600, Parity.None, 8, StopBits.One)
                    _serialConnection.Connect()
                Catch ex As Exception
                    ' A missing or unusable port is logged as a warning and does not stop the
                    ' caller.
                    AppLogger.LogMsg(LogLevel.WARNING, "Bosch Power Tools COM port does not exist", ex)
                End Try
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.ERROR, "error with COM port for barcode repeater", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Clearing the field after Dispose makes a second call do nothing. If Disconnect throws,
    ''' Dispose is skipped and the field stays set.
    ''' </summary>
    Private Sub DisconnectBarcodeRepeater()
        Try
            If Not _serialConnection Is Nothing Then
                _serialConnection.Disconnect()
                _serialConnection.Dispose() : _serialConnection = Nothing
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.ERROR, "Error closing COM port for barcode repeater", ex)
        End Try
    End Sub
#End Region

    Private Sub ShutdownBarcodeEngine()
        Try
            ' Both handlers are removed before Close, so the engine no longer calls into the form
            ' during or after its shutdown.
            RemoveHandler _barcodeEngine.ScannerConnectionChange, AddressOf OnScannerConnectionChange
            RemoveHandler _barcodeEngine.BarcodeRead, AddressOf OnBarcodeRead
            _barcodeEngine.Close()
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.ERROR, "Error dispoting Barcode Engine", ex)
        End Try
    End Sub

#Region "Machine Center"
    ''' <summary>
    ''' Loads the machine center list on first use and keeps it for later calls.
    ''' </summary>
    Private Sub SelectMachineCenter()
        Dim found As Boolean
        Try
            If _machineCenters Is Nothing Then
                LoadMachineCenters()
            End If
            ' The second check covers a load that left the list empty, so the loop never runs on
            ' Nothing.
            If _machineCenters Is Nothing Then Return

            found = False
            ' The loop does not stop at a match, so if codes are duplicated the last matching
            ' center wins.
            For Each center As RenleTro.Velvalin.Core.MachineCenter In _machineCenters
                If center.MachineCode = App.Configuration.MachineCenter Then
                    found = True
                    mMachineCenter = center
                End If
            Next
            ' When no center matches, mMachineCenter keeps its earlier value and the state is not
            ' changed.
            If Not found Then
                BigMessageBox.Show("Could not find Machine Center " & vbCrLf & App.Configuration.MachineCenter,
                                   "Machine Center",
                                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            SetState(SysState.Processing)

        Catch ex As Exception
            BigMessageBox.Show("Error in Machine Center processing." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, MsgBoxStyle.Exclamation)
            AppLogger.LogMsg(LogLevel.ERROR, "Error in Machine Center processing.", ex)
        End Try
    End Sub
#End Region

    Private Sub OnProductionRunButtonClick(sender As Object, e As EventArgs) Handles btnStartProductionRun.Click
        ' The caption changes before the selection runs, so it changes even when no machine center
        ' is found.
        btnStartProductionRun.Text = "End Pending Run"
        SelectMachineCenter()
    End Sub

    ''' <summary>
    ''' Gathers the finished-goods item codes, a unit master record and an item code for the first
    ''' qualifying Inbound tile, then opens the outbound dialog modally.
    ''' </summary>
    Private Sub OnCreateOutboundClick(sender As Object, e As EventArgs) Handles btnCreateOutbound.Click

        Try

            ' Create new outbound
            If tgInbound.Items.Count = 0 Then
                BigMessageBox.Show("No items in Inbound", "Cannot Create Outbound", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            ' get FGItemCode to populate dropdown list on FrmOutboundCreate
            Dim fgItemCodeResponse As CoreFGItemCodeLogResponse = Nothing
            _coreClient.FGItemCode_GetAll(fgItemCodeResponse)
            Dim unitId As String = ""
            Dim labelNum As String = ""
            Dim sageUnitMaster As New SageUnitMaster
            ' Takes the first tile whose second element does not start with "0". An empty second
            ' element makes Text(0) throw, and the outer handler reports it.
            For Each item As DevExpress.XtraEditors.TileItem In tgInbound.Items
                If item.Elements(1).Text(0) <> "0" Then
                    unitId = item.Elements(0).Text
                    labelNum = unitId
                    Exit For
                End If
            Next
            If unitId <> "" Then
                ' Strips all leading zeros ("000123" becomes "123"). The retry below then adds one
                ' zero back ("0123") unless the trimmed id is six characters long: that one has no
                ' other form and is looked up again as the tile shows it.
                unitId = unitId.TrimStart("0")
                ' get SageUnitMaster record for this UnitID
                Dim sageUnitMasterResponse As CoreSageUnitMasterResponse = Nothing
                Dim found As Boolean = _coreClient.SageUnitMaster_GetByUnitID(unitId, sageUnitMasterResponse)
                ' A lookup counts as a success only if it returns True and also gives a non-empty
                ' list; the first record is used.
                If found AndAlso sageUnitMasterResponse.SageUnitMasterList IsNot Nothing AndAlso sageUnitMasterResponse.SageUnitMasterList.Count > 0 Then
                    sageUnitMaster = sageUnitMasterResponse.SageUnitMasterList(0)
                Else
                    If unitId.Length = 6 Then
                        unitId = labelNum
                    Else
                        unitId = "0" & unitId
                    End If
                    sageUnitMasterResponse = Nothing
                    found = _coreClient.SageUnitMaster_GetByUnitID(unitId, sageUnitMasterResponse)
                    If found AndAlso sageUnitMasterResponse.SageUnitMasterList IsNot Nothing AndAlso sageUnitMasterResponse.SageUnitMasterList.Count > 0 Then
                        sageUnitMaster = sageUnitMasterResponse.SageUnitMasterList(0)
                    End If
                End If
            End If
            Dim itemCode As String = Nothing
            Dim inboundLabel As VelvalinLabel = Nothing
            ' If no tile qualified, the dialog still opens, with Nothing as the item code and an
            ' empty SageUnitMaster.
            If labelNum <> "" Then
                ' get ItemCode from the Inbound Label
                Dim ticketResponse As CoreTicketLogResponse = Nothing
                ' The ticket is looked up by the untrimmed tile text, while the fallback below
                ' uses unitId in whichever form was tried last.
                _coreClient.TicketLog_GetByLabelNum(labelNum, ticketResponse)
                Dim label As VelvalinLabel = ticketResponse.TicketResponse
                If Not label Is Nothing Then
                    itemCode = label.ItemCode
                    inboundLabel = label
                Else
                    ' get ItemCode from the Sage UnitMaster
                    Dim sageUnitMasterResponse As CoreSageUnitMasterResponse = Nothing
                    Dim found As Boolean = _coreClient.SageUnitMaster_GetByUnitID(unitId, sageUnitMasterResponse)
                    If found AndAlso sageUnitMasterResponse.SageUnitMasterList IsNot Nothing AndAlso sageUnitMasterResponse.SageUnitMasterList.Count > 0 Then
                        sageUnitMaster = sageUnitMasterResponse.SageUnitMasterList(0)
                        itemCode = sageUnitMaster.ItemCode
                    End If
                End If
            End If

            ' Disposing at the end of the Using frees the dialog once ShowDialog returns.
            Using mfrmOutboundCreate As New FrmOutboundCreate(Me, mMachineCenter, _productionRun, fgItemCodeResponse.FGItemCodeList,
                                                              sageUnitMaster, itemCode, inboundLabel)
                mfrmOutboundCreate.ShowDialog()
            End Using

        Catch ex As Exception
            BigMessageBox.Show("Error in Machine Center processing." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, MsgBoxStyle.Exclamation)
            AppLogger.LogMsg(LogLevel.WARNING, "Error in Create Outbound button push.  msg: {0}", ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Tries up to four lookups in order: the tile id as a ticket label, its altered form as a
    ''' ticket label, the tile id as a unit master, and its altered form as a unit master. The first
    ''' hit opens a dialog.
    ''' </summary>
    Private Sub OnInboundTileClick(sender As Object, e As TileItemEventArgs)
        Try
            Dim item As TileItem = e.Item ' get selected Inbound tile
            Dim ticketId As String = item.Elements(0).Text ' TicketID from clicked tile

            Dim ticketResponse As CoreTicketLogResponse = Nothing
            _coreClient.TicketLog_GetByLabelNum(ticketId, ticketResponse)
            If Not ticketResponse.IsError AndAlso Not ticketResponse.TicketResponse Is Nothing Then
                Using frm As New FrmTicket(Me, ticketResponse.TicketResponse, True, True, False, item, False)
                    If frm.ShowDialog = DialogResult.OK Then
                        ' A label is printed only when the ticket dialog returns OK.
                        Dim labelFormat As String = BuildVelvalinLabel(ticketResponse.TicketResponse) ' NOT FGItem Label
                        _printerControl.SendLabelFormat(labelFormat)
                    End If
                End Using
            Else
                ' Six-character ids lose their first character; others gain a leading zero. For
                ' example, "012345" becomes "12345", and "12345" becomes "012345".
                If ticketId.Length = 6 Then
                    ticketId = ticketId.Substring(1)
                Else
                    ticketId = "0" & ticketId
                End If
                ticketResponse = New CoreTicketLogResponse
                _coreClient.TicketLog_GetByLabelNum(ticketId, ticketResponse)
                If Not ticketResponse.IsError AndAlso Not ticketResponse.TicketResponse Is Nothing Then
                    Using frm As New FrmTicket(Me, ticketResponse.TicketResponse, True, True, False, item, False)
                        If frm.ShowDialog = DialogResult.OK Then
                            Dim labelFormat As String = BuildVelvalinLabel(ticketResponse.TicketResponse) ' NOT FGItem Label
                            _printerControl.SendLabelFormat(labelFormat)
                        End If
                    End Using
                Else
                    ' The unit master lookups start again from the original tile text, not from
                    ' the altered ticket id.
                    ticketId = item.Elements(0).Text

                    Dim unitMasterResponse As CoreSageUnitMasterResponse = Nothing
                    Dim found As Boolean = _coreClient.SageUnitMaster_GetByUnitID(ticketId, unitMasterResponse)
                    If found AndAlso Not unitMasterResponse.SageUnitMasterList Is Nothing AndAlso unitMasterResponse.SageUnitMasterList.Count > 0 Then
                        Dim unitMaster As SageUnitMaster = unitMasterResponse.SageUnitMasterList(0)
                        Using inputDialog As New FrmInput(ticketId, unitMaster, True, False)
                            If inputDialog.ShowDialog() = DialogResult.OK Then
                                ' Only an OK result from the input dialog removes the tile from
                                ' Inbound.
                                RemoveInboundTile(ticketId, item)
                            End If
                        End Using
                    Else
                        If ticketId.Length = 6 Then
                            ticketId = ticketId.Substring(1)
                        Else
                            ticketId = "0" & ticketId
                        End If
                        unitMasterResponse = Nothing
                        found = _coreClient.SageUnitMaster_GetByUnitID(ticketId, unitMasterResponse)
                        If found AndAlso Not unitMasterResponse.SageUnitMasterList Is Nothing AndAlso unitMasterResponse.SageUnitMasterList.Count > 0 Then
                            Dim unitMaster As SageUnitMaster = unitMasterResponse.SageUnitMasterList(0)
                            Using inputDialog As New FrmInput(ticketId, unitMaster, True, False)
                                If inputDialog.ShowDialog() = DialogResult.OK Then
                                    ' In this branch the tile is removed using the altered id, not
                                    ' the text shown on the tile.
                                    RemoveInboundTile(ticketId, item)
                                End If
                            End Using
                        Else
                            ' The error text comes from the second ticket lookup, because the unit
                            ' master lookups do not set ticketResponse.
                            If BigMessageBox.Show("Error fetching ticket from server: " & ticketResponse.ErrMsg & vbCrLf & "Remove from Inbound?",
                                      "Error",
                                      MessageBoxButtons.YesNo) = DialogResult.Yes Then
                                RemoveInboundTile(ticketId, item)
                            End If

                        End If

                    End If
                End If
            End If


        Catch ex As Exception
            BigMessageBox.Show("Error in Machine Center processing." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, MsgBoxStyle.Exclamation)
            AppLogger.LogMsg(LogLevel.WARNING, "Error in Inbound Tile processing." & vbCrLf & "{0}", ex.Message)
        End Try
    End Sub

End Class
