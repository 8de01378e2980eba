' Turns barcode scans into unit registrations on the main form. A scanner event is moved onto the
' UI thread by OnBarcodeRead and passed to ProcessScannedUnit, which checks the value and rejects
' units already in _unitMasters. It then either copies the number to the ticket box or calls
' RegisterUnitMaterial. Registration reads the unit and its ticket through _coreClient, or falls
' back to a Sage record plus a typed amount. It then adjusts the unused amount and adds it to
' TotalInput, MaterialAmtLeft, _unitMasters and an inbound tile. ShowOutboundTicket and
' UpdatePrinterStatus only read core and printer state to refresh tiles and the status label.
Imports DevExpress.XtraEditors.Repository
Imports RenleTro.Velvalin.Core
Imports RenleTro.Logger
Imports RenleTro.Windows.Forms
Imports RenleTro.Zebra.BarcodeEngine

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows Online only when _printerControl exists and reports IsConnected; a missing control
    ''' counts as Offline. Every call writes an activity log entry, and any exception is logged as a
    ''' warning rather than raised.
    ''' </summary>
    Private Sub UpdatePrinterStatus()
        Try
            Dim connected As Boolean = False
            If _printerControl IsNot Nothing AndAlso _printerControl.IsConnected Then
                connected = True
            End If

            If connected Then
                ActivityLogger.Log("Checking printer status - Connected")
            Else
                ActivityLogger.Log("Checking printer status - Disconnected")
            End If

            lblPrinterStatus.Text = $"Printer: {If(connected, "Online", "Offline")}"

            lblPrinterStatus.ForeColor = If(connected, Color.Black, Color.White)
            lblPrinterStatus.BackColor = If(connected, Color.LimeGreen, Color.Red)
        Catch ex As Exception
            ' The form's Text fills the first placeholder and the exception details fill the
            ' second.
            AppLogger.LogMsg(
                LogLevel.Warning,
                "Update Printer Status Error - Message : {0} - Additional : {1}",
                Text,
                ex.Message & vbNewLine & ex.ToString)
        End Try
    End Sub

    Private Sub OnPrintQueueEmpty(printer As PrinterControl)
    End Sub

    Private Sub OnLabelPrinted(printer As PrinterControl, connected As Boolean, message As String)
    End Sub

    ''' <summary>
    ''' Scan entry point, reached from OnBarcodeRead on the UI thread. A value failing the digit
    ''' check gets a warning box and nothing else changes.
    ''' </summary>
    Private Sub ProcessScannedUnit(unitNumber As String)
        Try
            If Not IsFiveOrSixDigitNumber(unitNumber) Then
                BigMessageBox.Show($"{vbNewLine}Error while scanning Unit Number{vbNewLine}{vbNewLine}Scanned value is not a valid unit number.{vbNewLine}", "Input Error",
                                 MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, 0)
                Return
            End If
            ' On the tree viewer tab a scan only fills the ticket number box, with no duplicate
            ' check and no registration.
            If TabControlMain.SelectedTabPage Is tbpTreeViewer Then
                txTicketNum.Text = unitNumber
            Else

                ' The duplicate check compares each stored unit against both the raw scan and the
                ' scan with leading zeros stripped. So "012345" matches a stored "12345". Both
                ' InboundUnit and OutboundUnit must match, and each matching unit shows its own
                ' warning box.
                Dim exists As Boolean = False

                For Each unit As RenleTro.Velvalin.Core.UnitMaster In _unitMasters
                    If (unit.InboundUnit = unitNumber.TrimStart("0"c) Or unit.InboundUnit = unitNumber) And (unit.OutboundUnit = unitNumber.TrimStart("0"c) Or unit.OutboundUnit = unitNumber) Then
                        exists = True
                        BigMessageBox.Show("Unit exists, please check your work.", "Input Error",
                                         MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, 0)
                    End If
                Next

                ' Registration happens only in the Processing state and only when no duplicate was
                ' found. In any other state the scan is silently ignored.
                If CurrentState = SysState.Processing AndAlso exists = False Then
                    RegisterUnitMaterial(unitNumber)
                End If
            End If
        Catch ex As Exception
            ' Failures are logged only; the operator sees no message.
            AppLogger.LogMsg(LogLevel.Error, "Processing Unit Input :: Error - {0}", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the unit by the scanned number, used as both inbound and outbound unit. It fixes
    ''' the unit's unused amount from its ticket and adds the unit to the running totals. If no core
    ''' unit exists, it creates one from a Sage record and an amount the operator types. Any
    ''' exception, including failed numeric conversions, is logged and leaves totals and
    ''' _unitMasters unchanged, unless it is raised after some totals were already updated.
    ''' </summary>
    Private Sub RegisterUnitMaterial(unitNumber As String)
        Dim ticketLog As CoreTicketLogResponse
        Dim insertResponse As CoreResponse
        Try
            Dim unitResponse As New CoreUnitMasterResponse()
            If _coreClient IsNot Nothing Then
                ' CLng cannot overflow here because ProcessScannedUnit has already limited the
                ' value to a short digit string.
                _coreClient.UnitMaster_GetByInboundAndOutboundUnit(CLng(unitNumber), CLng(unitNumber), unitResponse)
                If Not unitResponse.IsError Then
                    If unitResponse.UnitMasterList IsNot Nothing AndAlso unitResponse.UnitMasterList.Count > 0 Then
                        Dim unit As RenleTro.Velvalin.Core.UnitMaster = unitResponse.UnitMasterList(0)
                        If unit IsNot Nothing Then
                            _coreClient.TicketLog_GetByLabelNum(unitNumber, ticketLog)
                            Dim useLF As Boolean = False
                            Dim useBF As Boolean = False
                            ' Picks which ticket figure (LF or BF) should stand for the unit's
                            ' unused amount. Both flags stay False when the amount is zero or no
                            ' ticket was found, so useLF or useBF imply TicketResponse is not
                            ' Nothing below. The mapping depends on whether the machine's input
                            ' unit equals the material's unit. If they differ, material in lookup
                            ' 3970 or both units containing lookup 3948 select LF, and anything
                            ' else selects BF. If they are equal, material in lookup 3970 selects
                            ' BF and anything else selects LF.
                            If unit.UnusedMaterialAmt > 0 Then
                                If mMachineCenter.InputQuantityUnit <> unit.MaterialUM Then
                                    If ticketLog.TicketResponse IsNot Nothing Then
                                        If unit.MaterialUM = AppStrings.StringLookup.GetString(3970) Then
                                            useLF = True
                                        ElseIf mMachineCenter.InputQuantityUnit.Contains(AppStrings.StringLookup.GetString(3948)) And unit.MaterialUM.Contains(AppStrings.StringLookup.GetString(3948)) Then
                                            useLF = True
                                        Else
                                            useBF = True
                                        End If
                                    End If
                                ElseIf ticketLog.TicketResponse IsNot Nothing Then
                                    If unit.MaterialUM = AppStrings.StringLookup.GetString(3970) Then
                                        useBF = True
                                    Else
                                        useLF = True
                                    End If
                                End If
                            End If
                            ' The chosen figure replaces the amount when the amount already equals
                            ' it, which normalises it to an integer. It also replaces the amount
                            ' when the amount equals the other figure, so the stored amount is
                            ' converted. For example, with LF 300 and BF 200, an amount of 200
                            ' becomes 300, while 250 matches neither and is kept. On the LF path
                            ' the conversion is skipped for machines lookup 4780 and 4788.
                            If useLF Then
                                If unit.UnusedMaterialAmt <> CDbl(ticketLog.TicketResponse.LF) Then
                                    If unit.UnusedMaterialAmt = CDbl(ticketLog.TicketResponse.BF) AndAlso (mMachineCenter.MachineCode <> AppStrings.StringLookup.GetString(4780) And mMachineCenter.MachineCode <> AppStrings.StringLookup.GetString(4788)) Then
                                        unit.UnusedMaterialAmt = CInt(ticketLog.TicketResponse.LF)
                                    End If
                                Else
                                    unit.UnusedMaterialAmt = CInt(ticketLog.TicketResponse.LF)
                                End If
                            ElseIf useBF Then
                                If unit.UnusedMaterialAmt <> CDbl(ticketLog.TicketResponse.BF) Then
                                    If unit.UnusedMaterialAmt = CDbl(ticketLog.TicketResponse.LF) Then
                                        unit.UnusedMaterialAmt = CInt(ticketLog.TicketResponse.BF)
                                    End If
                                Else
                                    unit.UnusedMaterialAmt = CInt(ticketLog.TicketResponse.BF)
                                End If
                            End If
                            ' Division by ply applies only to machines other than lookup 4780 and
                            ' 4788, the opposite of ShowOutboundTicket, which multiplies LF by ply
                            ' only for those two machines.
                            If ticketLog.TicketResponse IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(ticketLog.TicketResponse.Ply) AndAlso (mMachineCenter.MachineCode <> AppStrings.StringLookup.GetString(4780) And mMachineCenter.MachineCode <> AppStrings.StringLookup.GetString(4788)) Then
                                ' Ply is the number before the first lookup 6244 separator. If the
                                ' separator is absent, Substring throws and the outer Catch leaves
                                ' the unit unregistered, with no totals changed. CInt rounds the
                                ' quotient, so 100 / 3 gives 33.
                                Dim ply As Integer = CInt(ticketLog.TicketResponse.Ply.Substring(0, ticketLog.TicketResponse.Ply.IndexOf(AppStrings.StringLookup.GetString(6244))))
                                unit.UnusedMaterialAmt = CInt(unit.UnusedMaterialAmt / ply)
                            End If
                            ' TotalInput takes the ticket's full figure in the machine's input
                            ' unit, undivided by the ply above. MaterialAmtLeft takes the divided
                            ' amount, so the two totals can differ for the same unit.
                            If ticketLog.TicketResponse IsNot Nothing Then
                                ' Example: with the input unit equal to lookup 3970 and ticket BF
                                ' "120", TotalInput grows by 120 whatever UnusedMaterialAmt is
                                ' now.
                                If mMachineCenter.InputQuantityUnit = AppStrings.StringLookup.GetString(3970) Then
                                    TotalInput += CDbl(ticketLog.TicketResponse.BF)
                                Else
                                    TotalInput += CDbl(ticketLog.TicketResponse.LF)
                                End If
                            Else
                                ' Without a ticket, TotalInput takes the unit's stored amount as
                                ' is.
                                TotalInput += unit.UnusedMaterialAmt
                            End If
                            ' Tile text is the amount, the lookup 6244 separator and the machine's
                            ' input unit.
                            AddInboundTile(unitNumber, unit.UnusedMaterialAmt.ToString() & AppStrings.StringLookup.GetString(6244) & mMachineCenter.InputQuantityUnit)
                            _unitMasters.Add(unit)
                            lblPrevScanUnit.Text = AppStrings.StringLookup.GetString(19504) & unitNumber
                            MaterialAmtLeft += unit.UnusedMaterialAmt
                            ' Called only after the unit is in _unitMasters and both totals
                            ' include it.
                            ConsumeInboundMaterial(False, 0, Nothing, False)
                            ' The ticket's vendor, width, species, grade and thickness replace the
                            ' form's current values, so the most recently scanned unit with a
                            ' ticket decides them.
                            If Not unitResponse.IsError AndAlso ticketLog.TicketResponse IsNot Nothing Then
                                mVendor = ticketLog.TicketResponse.Vendor
                                mWidth = ticketLog.TicketResponse.Width
                                mSpecies = ticketLog.TicketResponse.Species
                                mGrade = ticketLog.TicketResponse.Grade
                                mThickness = ticketLog.TicketResponse.Thickness
                            End If
                        End If
                    Else
                        ' Fallback when the core has no unit for this number: the unit must exist
                        ' in the Sage unit master, and the operator enters the amount in a dialog.
                        Dim sageResponse As CoreSageUnitMasterResponse = Nothing
                        If _coreClient.SageUnitMaster_GetByUnitID(unitNumber, sageResponse) AndAlso sageResponse.SageUnitMasterList IsNot Nothing AndAlso sageResponse.SageUnitMasterList.Count > 0 Then
                            Dim sageUnit As SageUnitMaster = sageResponse.SageUnitMasterList(0)
                            Using inputForm As New FrmInput(unitNumber, sageUnit, False, False)
                                If inputForm.ShowDialog() = DialogResult.OK Then
                                    Dim amount As String = inputForm.UserInput
                                    If amount IsNot Nothing Then
                                        ' Total cost is Sage unit cost times the typed amount, for
                                        ' example 2.5 × "40" = 100. The quantity is CInt(amount)
                                        ' in the machine's input unit, and non-numeric input
                                        ' throws into the outer Catch before anything is inserted.
                                        Dim newUnit As New RenleTro.Velvalin.Core.UnitMaster(_productionRun.ProdRun, CLng(unitNumber), CLng(unitNumber), sageUnit.UnitCost, CDec(CDbl(sageUnit.UnitCost) * CDbl(amount)), "", CInt(amount), mMachineCenter.InputQuantityUnit, sageUnit.ItemCode, 0, mMachineCenter.MachineCode, sageUnit.VendorNo, sageUnit.PurchaseOrderNo)
                                        ' Local state changes only after a successful insert, so a
                                        ' failed insert leaves totals, tiles and _unitMasters
                                        ' untouched. Here both totals grow by the same typed
                                        ' amount, since there is no ticket figure or ply.
                                        If _coreClient.UnitMaster_Insert(newUnit, insertResponse) Then
                                            _unitMasters.Add(newUnit)
                                            AddInboundTile(unitNumber, newUnit.UnusedMaterialAmt.ToString() & AppStrings.StringLookup.GetString(6244) & mMachineCenter.InputQuantityUnit)
                                            lblPrevScanUnit.Text = AppStrings.StringLookup.GetString(19504) & unitNumber
                                            MaterialAmtLeft += newUnit.UnusedMaterialAmt
                                            TotalInput += newUnit.UnusedMaterialAmt
                                            ConsumeInboundMaterial(False, 0, Nothing, False)
                                        Else
                                            BigMessageBox.Show(AppStrings.StringLookup.GetString(19560), "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, 0)
                                            AppLogger.LogMsg(LogLevel.Warning, AppStrings.StringLookup.GetString(19648), insertResponse.ErrMsg)
                                        End If
                                    End If
                                End If
                            End Using
                        Else
                            BigMessageBox.Show(String.Format(AppStrings.StringLookup.GetString(19746), unitNumber), "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, 0)
                            AppLogger.LogMsg(LogLevel.Warning, AppStrings.StringLookup.GetString(19880), sageResponse.ErrMsg)
                        End If
                    End If
                Else
                    ' A failed core lookup is shown with the service error text and also logged.
                    BigMessageBox.Show(AppStrings.StringLookup.GetString(19984) & unitResponse.ErrMsg, "Input Error", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, 0)
                    AppLogger.LogMsg(LogLevel.Warning, AppStrings.StringLookup.GetString(20096), unitResponse.ErrMsg)
                End If
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, AppStrings.StringLookup.GetString(20210), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the ticket first under the label padded to six digits, then to five. For example,
    ''' "1234" is tried as "001234" and then "01234". The unpadded label is what goes into the code
    ''' lists.
    ''' </summary>
    Private Sub ShowOutboundTicket(labelNumber As String)
        Dim ticketLog As CoreTicketLogResponse
        Try
            _coreClient.TicketLog_GetByLabelNum(labelNumber.PadLeft(6, "0"c), ticketLog)
            If Not ticketLog.IsError AndAlso ticketLog.TicketResponse IsNot Nothing Then
                ' The tile's quantity text depends on the machine's output unit: LF, ply-scaled
                ' LF, BF, or a fixed lookup 20314 text for any other unit.
                If mMachineCenter.OutputQuantityUnit = AppStrings.StringLookup.GetString(3948) Then
                    AddOutboundTile(ticketLog.TicketResponse.LF & AppStrings.StringLookup.GetString(3958), ticketLog.TicketResponse, True)
                ElseIf mMachineCenter.OutputQuantityUnit = AppStrings.StringLookup.GetString(6184) Then
                    ' For machines lookup 4780 and 4788, LF is multiplied by the leading ply
                    ' number before display and the response is changed in place. For example, LF
                    ' "12" with ply 3 shows 36. A Ply without the lookup 6244 separator throws and
                    ' is logged.
                    If Not String.IsNullOrWhiteSpace(ticketLog.TicketResponse.Ply) AndAlso (mMachineCenter.MachineCode = AppStrings.StringLookup.GetString(4780) Or mMachineCenter.MachineCode = AppStrings.StringLookup.GetString(4788)) Then
                        Dim ply As Integer = CInt(ticketLog.TicketResponse.Ply.Substring(0, ticketLog.TicketResponse.Ply.IndexOf(AppStrings.StringLookup.GetString(6244))))
                        ticketLog.TicketResponse.LF = CStr(CDbl(ticketLog.TicketResponse.LF) * ply)
                    End If
                    AddOutboundTile(ticketLog.TicketResponse.LF & AppStrings.StringLookup.GetString(20294), ticketLog.TicketResponse, True)
                ElseIf mMachineCenter.OutputQuantityUnit = AppStrings.StringLookup.GetString(3970) Then
                    AddOutboundTile(ticketLog.TicketResponse.BF & AppStrings.StringLookup.GetString(3982), ticketLog.TicketResponse, True)
                Else
                    AddOutboundTile(AppStrings.StringLookup.GetString(20314), ticketLog.TicketResponse, True)
                End If
                OutboundUnitCodes.Add(labelNumber)
                ' Compares the last two characters of ItemCode with lookup 6176, and only other
                ' codes also go into InboundUnitCodes. An ItemCode shorter than two characters
                ' throws after the tile and the outbound entry were already added.
                If ticketLog.TicketResponse.ItemCode.Substring(ticketLog.TicketResponse.ItemCode.Length - 2) <> AppStrings.StringLookup.GetString(6176) Then
                    InboundUnitCodes.Add(labelNumber)
                End If
            Else
                ' Second attempt with five-digit padding. A six-digit label pads to the same
                ' string both times, so it is simply looked up again.
                _coreClient.TicketLog_GetByLabelNum(labelNumber.PadLeft(5, "0"c), ticketLog)
                If Not ticketLog.IsError AndAlso ticketLog.TicketResponse IsNot Nothing Then
                    If mMachineCenter.OutputQuantityUnit = AppStrings.StringLookup.GetString(3948) Then
                        AddOutboundTile(ticketLog.TicketResponse.LF & AppStrings.StringLookup.GetString(3958), ticketLog.TicketResponse, True)
                    ElseIf mMachineCenter.OutputQuantityUnit = AppStrings.StringLookup.GetString(6184) Then
                        If Not String.IsNullOrWhiteSpace(ticketLog.TicketResponse.Ply) AndAlso (mMachineCenter.MachineCode = AppStrings.StringLookup.GetString(4780) Or mMachineCenter.MachineCode = AppStrings.StringLookup.GetString(4788)) Then
                            Dim ply As Integer = CInt(ticketLog.TicketResponse.Ply.Substring(0, ticketLog.TicketResponse.Ply.IndexOf(AppStrings.StringLookup.GetString(6244))))
                            ticketLog.TicketResponse.LF = CStr(CDbl(ticketLog.TicketResponse.LF) * ply)
                        End If
                        AddOutboundTile(ticketLog.TicketResponse.LF & AppStrings.StringLookup.GetString(20294), ticketLog.TicketResponse, True)
                    ElseIf mMachineCenter.OutputQuantityUnit = AppStrings.StringLookup.GetString(3970) Then
                        AddOutboundTile(ticketLog.TicketResponse.BF & AppStrings.StringLookup.GetString(3982), ticketLog.TicketResponse, True)
                    Else
                        AddOutboundTile(AppStrings.StringLookup.GetString(20314), ticketLog.TicketResponse, True)
                    End If
                    OutboundUnitCodes.Add(labelNumber)
                    If ticketLog.TicketResponse.ItemCode.Substring(ticketLog.TicketResponse.ItemCode.Length - 2) <> AppStrings.StringLookup.GetString(6176) Then
                        InboundUnitCodes.Add(labelNumber)
                    End If
                Else
                    ' Only shown when both padded lookups fail.
                    BigMessageBox.Show(AppStrings.StringLookup.GetString(20328) & ticketLog.ErrMsg & AppStrings.StringLookup.GetString(20400), "Input Error", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)
                End If
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, AppStrings.StringLookup.GetString(20472), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the engine and attaches both handlers before enumerating scanners. Each connected
    ''' scanner is switched to HID keyboard emulation and enabled. _barcodeScanner ends up holding
    ''' the last scanner in the list, and the status is refreshed only when at least one scanner is
    ''' connected.
    ''' </summary>
    Private Sub InitializeScanners()
        Try
            _barcodeEngine = New BarcodeEngine()
            _barcodeEngine.Open()

            AddHandler _barcodeEngine.ScannerConnectionChange, AddressOf OnScannerConnectionChange
            AddHandler _barcodeEngine.BarcodeRead, AddressOf OnBarcodeRead

            If _barcodeEngine.NumberOfConnectedScanners > 0 Then
                For Each scan In _barcodeEngine.ConnectedScanners
                    _barcodeScanner = scan

                    _barcodeEngine.ChangeScannerHostMode(_barcodeScanner.ScannerId, USBHostMode.HIDKeyboardEmulation,
                                                         True,
                                                         True)
                    _barcodeEngine.ScanEnable(_barcodeScanner.ScannerId)
                Next
                UpdateScannerStatus(False)
            End If

        Catch ex As Exception
            ' Engine failures are logged, and the form keeps running without scanner input.
            AppLogger.LogMsg(LogLevel.Error, "Initializing Barcode Engine Error : {0}", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Scanner events can arrive off the UI thread. BeginInvoke queues this same method on the
    ''' form's thread without waiting, and on that second pass InvokeRequired is False, so the scan
    ''' is processed where controls may be touched.
    ''' </summary>
    Private Sub OnBarcodeRead(sourceScanner As scanner, recdBarcode As BarcodeScanData)
        Try

            If Me.InvokeRequired Then
                Me.BeginInvoke(New BarcodeEngine.BarcodeReadDelegate(AddressOf OnBarcodeRead),
                               sourceScanner, recdBarcode)
                Return
            End If

            ProcessScannedUnit(recdBarcode.BarcodeData())
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Barcode Read Error : {0}", ex)
        End Try
    End Sub
End Class
