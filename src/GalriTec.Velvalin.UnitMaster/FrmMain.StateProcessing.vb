' Moves the main form through its system states and loads the data and devices each state needs.
' SetState saves the previous state, stores the new one and calls UpdateStateView, which shows or
' hides controls for that state. On entering WaitingForProductionRun, UpdateStateView calls
' LoadMachineCenters (when authenticated) before LoadProductionRun, so mMachineCenter is set
' before a new run reads its units. Entering Processing clears the per-run lists and fields and
' reloads the run; entering Summary fills the summary grid and then drops _productionRun so it is
' fetched again. Startup starts the Zebra printer, whose events may arrive off the UI thread and
' are re-posted to the form before they touch controls.
#Region "Imports"

Imports System.Net.NetworkInformation
Imports System.Text.RegularExpressions

Imports DevExpress.XtraEditors

Imports RenleTro
Imports RenleTro.Logger
Imports RenleTro.Utility
Imports RenleTro.Windows.Forms
Imports RenleTro.Velvalin.Core
Imports RenleTro.Core
Imports RenleTro.Zebra.BarcodeEngine


#End Region

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "State Processing"

#Region "Utility Functions"

    ''' <summary>
    ''' used to check if a non-admin user can delete a generic inventory scan
    ''' </summary>
    ''' <param name="EncryptedValidPassword"></param>
    ''' <param name="Cancelled"></param>
    ''' <returns></returns>
    Protected Function CheckPasswordEntry(ByVal EncryptedValidPassword As String, Optional ByRef Cancelled As Boolean = False) As Boolean
        ' The False default covers both a wrong password and a dismissed dialog. Cancelled is set
        ' only when the dialog returns something other than OK, so after a wrong password it keeps
        ' whatever value the caller passed in.
        CheckPasswordEntry = False
        Try
            Using dlg As New FrmEnterPassword
                If dlg.ShowDialog = DialogResult.OK Then
                    ' The entered text goes through EncryptStringSHA256 and is compared as a plain
                    ' string, so EncryptedValidPassword must be stored in exactly the form that
                    ' function produces; any difference makes every entry fail.
                    If EncryptStringSHA256(dlg.Password) = EncryptedValidPassword Then
                        Return True
                    Else
                        MessageBox.Show("Incorrect Password", "Invalid Password", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    Cancelled = True
                End If
            End Using
        Catch ex As Exception
            ' An exception from the dialog or the hashing is logged, and the function returns its
            ' False default without setting Cancelled.
            AppLogger.LogMsg(LogLevel.Error, "Error in FrmMain - CheckPasswordEntry() - Error: {0}", ex)
        End Try
    End Function

    ''' <summary>
    ''' Checks for valid network connection
    ''' </summary>
    ''' <param name="ip"></param>
    ''' <returns></returns>
    Private Function PingHost(ByVal ip As String) As Boolean
        Try
            Using myPing As New Ping
                Dim reply As PingReply
                ' The address is trimmed before sending, and the call waits up to 5000 ms for a
                ' reply; a timeout comes back as a non-Success status rather than an exception.
                reply = myPing.Send(ip.Trim, 5000)
                If reply.Status = IPStatus.Success Then
                    Return True
                Else
                    Return False
                End If
            End Using
        Catch ex As Exception
            ' Trim or Send throws for a missing or unusable address. After the box is shown the
            ' function falls through and returns False, the Boolean default.
            BigMessageBox.Show(ex.Message, "No IP Address Selected", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End Try
    End Function

#End Region

#Region "Waiting for Prod Run"

    ''' <summary>
    ''' Used to connect to the api to pull the values necessary to run the
    ''' machine selected and put them in a list
    ''' </summary>
    ''' <returns></returns>
    Private Function LoadMachineCenters() As Boolean
        ' Without Core authentication nothing is requested, no message is shown and False is
        ' returned.
        If CoreAuthenticated Then
            Dim resp As CoreMachineCenterResponse = Nothing
            _coreClient.MachineCenterInfo_GetAll(resp)
            ' An empty list is treated like an error, so the random pick below always has at least
            ' one entry to choose from.
            If Not resp Is Nothing AndAlso Not resp.IsError AndAlso resp.MachineCenterList.Count > 0 Then
                _machineCenters = resp.MachineCenterList
                If App.Configuration.MachineCenter = "" Then
                    Dim random As New Random
                    ' The upper bound of Random.Next is exclusive, so with three centers choice is
                    ' 0, 1 or 2. The pick is written to the configuration, so later starts reuse
                    ' the same center.
                    Dim choice As Integer = random.Next(0, _machineCenters.Count)
                    App.Configuration.MachineCenter = _machineCenters(choice).MachineCode
                    App.Configuration.Write()
                End If
                ' If the configured code matches no center in the list, mMachineCenter keeps
                ' whatever it held before and the function still returns True.
                For Each machine As MachineCenter In _machineCenters
                    If machine.MachineCode = App.Configuration.MachineCenter Then
                        mMachineCenter = machine
                        Exit For
                    End If
                Next
                Return True
            Else
                ' resp?.ErrMsg yields Nothing when resp is Nothing, so the message then shows only
                ' the prefix text.
                BigMessageBox.Show("Core Connection Error " & resp?.ErrMsg, "Error Attempting to Retrieve Machine Centers", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            End If
        End If
        Return False
    End Function

#End Region

#Region "Processing"

    ''' <summary>
    ''' If there is no production run, this function populates the next one
    ''' as well as saves the open date
    ''' </summary>
    Private Function LoadProductionRun()
        Try
            ' Stays True unless the latest run from Core can be reopened. A True value leads to
            ' building and inserting a new run below.
            Dim autoAssign As Boolean = True
            Dim resp As CoreProductionRunMasterResponse = Nothing
            ' The first entry of the response list is treated as the latest run; every check below
            ' reads only index 0.
            _coreClient.ProductionRunMaster_GetByMachineCenterAndMachineID(App.Configuration.MachineCenter, App.Configuration.MachineID, resp)

            ' The latest run for this center and machine is reused only when its status differs
            ' from RUN_STATUS_CLOSED and its machine center still matches the configuration.
            ' Otherwise a new run is built and inserted below.
            If Not resp.IsError AndAlso
                        resp.ProductionRunList IsNot Nothing AndAlso
                        resp.ProductionRunList.Count > 0 AndAlso
                        resp.ProductionRunList(0).Status <> RUN_STATUS_CLOSED AndAlso
                        resp.ProductionRunList(0).MachineCenter = App.Configuration.MachineCenter Then

                'grab the last production run and open it
                _productionRun = resp.ProductionRunList(0)
                lblProductionRun.Text = "Production Run " & resp.ProductionRunList(0).ProdRun.ToString
                autoAssign = False
            End If

            If autoAssign = True Then
                ' Both branches set MaterialUM from mMachineCenter, so LoadMachineCenters must
                ' already have selected a center. If mMachineCenter is Nothing, the exception
                ' lands in the Catch and no run is created.
                Dim tempRun As New ProductionRunMaster
                ' With no earlier runs the new run is named "RUN 1". Otherwise every digit in the
                ' latest run's name is kept and one is added, e.g. "RUN 41" becomes "RUN 42"; a name
                ' with no digits counts as 0.
                If resp.ProductionRunList Is Nothing OrElse
                            resp.ProductionRunList.Count = 0 Then

                    'This is the first run
                    tempRun = New ProductionRunMaster With {
                                .ProdRun = "RUN 1",
                                .MachineID = App.Configuration.MachineID,
                                .MachineCenter = App.Configuration.MachineCenter,
                                .StationName = "",
                                .InboundUnits = "",
                                .OutboundUnits = "",
                                .OpenDate = DateTime.Now,
                                .CloseDate = Nothing,
                                .Status = RUN_STATUS_ACTIVE,
                                .InputMaterial = 0,
                                .OutputMaterial = 0,
                                .SavedInboundUnits = "",
                                .SavedOutboundUnits = "",
                                .MaterialUM = mMachineCenter.InputQuantityUnit,
                                .ProductSize = "",
                                .TimeStamp = Date.Now
                                    }
                Else
                    'Grab the number from the last value
                    Dim numb As Integer = Convert.ToInt32("0" & Regex.Replace(resp.ProductionRunList(0).ProdRun, "[^0-9]", "")) + 1

                    ' Digits are gathered from the whole name, not just the trailing number, so
                    ' "R2-B7" gives 27 and the new run is "RUN 28". More digits than an Int32 can
                    ' hold makes Convert.ToInt32 throw, which the Catch below logs.
                    tempRun = New ProductionRunMaster With {
                                .ProdRun = "RUN " & numb.ToString,
                                .MachineID = App.Configuration.MachineID,
                                .MachineCenter = App.Configuration.MachineCenter,
                                .StationName = "",
                                .InboundUnits = "",
                                .OutboundUnits = "",
                                .OpenDate = DateTime.Now,
                                .CloseDate = Nothing,
                                .Status = RUN_STATUS_ACTIVE,
                                .InputMaterial = 0,
                                .OutputMaterial = 0,
                                .SavedInboundUnits = "",
                                .SavedOutboundUnits = "",
                                .MaterialUM = mMachineCenter.InputQuantityUnit,
                                .ProductSize = "",
                                .TimeStamp = Date.Now
                            }
                End If
                ' The new run becomes current before the insert. If Core rejects it, the form
                ' keeps working with a run held only in memory, and the label keeps its earlier
                ' text.
                _productionRun = tempRun
                'Insert the Production run into the production run master
                Dim urp As CoreResponse = Nothing
                _coreClient.ProductionRunMaster_Insert(_productionRun, urp)
                If urp.IsError Then
                    BigMessageBox.Show("Production Run " & _productionRun.ProdRun &
                                       " for machine " & App.Configuration.MachineID &
                                       " was unable to be inserted " & vbNewLine & urp.ErrMsg,
                                       "Error Managing Production Run", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                Else
                    lblProductionRun.Text = "Production Run " & _productionRun.ProdRun
                End If
            End If
        Catch ex As Exception
            ' Exceptions are only logged. Callers carry on with whatever _productionRun held at
            ' that point.
            AppLogger.LogMsg(LogLevel.Error, "Error in FrmMain.vb - Private Sub OpenProductionRun() - Error: {0}", ex)
        End Try
    End Function

#End Region

#Region "System State Events/Methods"

    ''' <summary>
    ''' Each case holds no statements, so calling this from SetState changes no state.
    ''' </summary>
    Private Sub CheckCurrentState()
        Try
            Select Case CurrentState
                Case SysState.Startup

                Case SysState.WaitingForProductionRun

                Case SysState.Processing

                Case SysState.Summary

                Case SysState.Menu

                Case SysState.Fault

                Case Else

            End Select

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error in FrmMain.Vb - Private Sub SystemState_Exit_Current(ByVal incomingState As SysState) - Error: {0}", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Switches into a new system state
    ''' </summary>
    ''' <param name="incomingState"></param>
    Private Sub SetState(ByVal incomingState As SysState)
        Try
            CheckCurrentState()
            ' The old state must be saved before CurrentState is overwritten; otherwise
            ' _previousState would equal the incoming state.
            _previousState = CurrentState
            CurrentState = incomingState

            ' UpdateStateView switches on CurrentState, so it has to run after the assignment to
            ' act on the incoming state.
            UpdateStateView()

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error in FrmMain.vb - Public Sub SystemState_Change(ByVal incomingState As SysState) - Error: {0}", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Processes based on the current system state
    ''' </summary>
    Private Sub UpdateStateView()
        ' With automated testing enabled, no state makes any UI, printer, scanner or Core call,
        ' although SetState still changes CurrentState.
        If m_AutomatedTestingEnabled Then
            'Do NOTHING! - I hate this, but this is how we baseline the bastard
            'In case the test harness gets yet another change. I MEAN IT!!!
        Else
            Try
                Select Case CurrentState

                    Case SysState.Startup
                        'Used to Establish Control
                        AppLogger.LogMsg(LogLevel.Info, "Config", "Startup")

                        ' Printer events raised after Start can reach ConnectCore through
                        ' StatusChanged. The Core wait warning shown here is hidden again when
                        ' WaitingForProductionRun is entered.
                        StartPrinter()
                        lblCoreWaitWarning.Visible = True
                        InitializeScanners()
                        ConnectBarcodeRepeater()
                        Me.Refresh()

                    Case SysState.WaitingForProductionRun 'Need to Wake Up the Worker

                        If CoreAuthenticated Then
                            ' LoadMachineCenters checks CoreAuthenticated itself, so this outer
                            ' test only skips the call. LoadProductionRun runs either way.
                            LoadMachineCenters()
                        End If
                        LoadProductionRun()
                        lblCoreWaitWarning.Visible = False
                        lblSummary.Visible = False
                        btnStartProductionRun.Visible = True
                        TabControlMain.Visible = False
                        lblPrevScanUnit.Visible = False
                        btnCreateOutbound.Visible = False
                        btnUseRemaining.Visible = False
                        btnEndProdRun.Visible = False
                        ' The caption changes only when the loaded run has non-blank InboundUnits;
                        ' otherwise the button keeps its current text.
                        If Not String.IsNullOrWhiteSpace(_productionRun.InboundUnits) Then
                            btnStartProductionRun.Text = "Start New Production Run"
                        End If

                    Case SysState.Processing

                        ' Entering Processing resets every per-run list, counter and captured
                        ' field, so nothing from the previous run carries into the new one,
                        ' including labels still waiting in PrintQueue.
                        tgInbound.Items.Clear()
                        tgOutbound.Items.Clear()
                        tcInbound.Refresh()
                        tcOutbound.Refresh()
                        lblPrevScanUnit.Visible = False
                        lblPrevScanUnit.Text = ""
                        lblMachineCenter.Visible = True
                        cbMachineCenters.Visible = True
                        cbMachineCenters.SelectedItem = App.Configuration.MachineCenter
                        InboundCount = 0
                        OutboundCount = 0

                        TabControlMain.SelectedTabPage = tbpInboundOutbound
                        btnStartProductionRun.Visible = False

                        'Clears other possibly important lists
                        PrintQueue.Clear()
                        OutboundBackupList.Clear()
                        _unitMasters.Clear()
                        OutboundUnitCodes.Clear()
                        InboundUnitCodes.Clear()

                        'Clears temp variables
                        mGrade = ""
                        mSpecies = ""
                        mThickness = ""
                        mWidth = ""
                        mWorkCenter = ""
                        mVendor = ""
                        mCountedBy = ""
                        mNumOfFill = ""
                        mPieces = ""
                        mFill = ""
                        mItemCode = ""
                        mAvgLength = ""
                        mLF = ""
                        mBF = ""
                        mPly = ""
                        mCap = ""
                        mLengths = ""
                        mInput = ""

                        lblInboundUnits.Text = TITLE_INBOUND_UNIT_MASTERS
                        lblOutboundUnits.Text = TITLE_OUTBOUND_LABELS

                        lblProductionRun.Visible = True
                        lblSummary.Visible = False
                        lblInboundNone.Visible = True
                        lblOutboundNone.Visible = True
                        lblUMAvailable.Visible = False
                        lblUMUsed.Visible = False
                        ' The available-material label is built just after MaterialAmtLeft is
                        ' zeroed, so it starts at 0 followed by the machine center's input unit.
                        MaterialAmtLeft = 0
                        TotalInput = 0.0
                        TotalOutput = 0.0
                        TotalDisplayedOutput = 0.0
                        lblUMAvailable.Text = "Available Material (Lifts):  " & MaterialAmtLeft.ToString & " " & mMachineCenter.InputQuantityUnit
                        lblUMUsed.Text = "Total Used: " & mMachineCenter.OutputQuantityUnit

                        ' Stored as text in 12-hour form with no date part; 2:05 in the afternoon
                        ' becomes "02:05 PM".
                        _lastScanTime = Date.Now.ToString("hh:mm tt")
                        TabControlMain.Visible = True
                        btnCreateOutbound.Visible = True
                        btnUseRemaining.Visible = True
                        btnUseRemaining.Text = String.Format("Use Remaining {0}", mMachineCenter.InputQuantityUnit)
                        btnEndProdRun.Visible = True
                        ' Clearing the run before LoadProductionRun means the run shown is
                        ' whatever Core returns now: either the latest unclosed run for this
                        ' center or a newly inserted one.
                        _productionRun = Nothing
                        LoadProductionRun()
                        ' Called only after LoadProductionRun has set _productionRun again.
                        checkIfProdRunWasExitedWithUnits()

                    Case SysState.Summary
                        lblMachineCenter.Visible = False
                        cbMachineCenters.Visible = False
                        lblProductionRun.Visible = False
                        btnEndProdRun.Visible = False
                        btnCreateOutbound.Visible = False
                        btnUseRemaining.Visible = False
                        lblPrevScanUnit.Visible = False
                        btnStartProductionRun.Visible = True
                        lblSummary.Visible = True
                        TabControlMain.SelectedTabPage = tbpSummary
                        dgvSummary.Rows.Clear()
                        ' Rows appear only for fields the machine center marks as required.
                        ' Machine Center and the two totals are always listed.
                        If mMachineCenter.RunNumberRequired Then dgvSummary.Rows.Add("Prod Run", _productionRun.ProdRun)
                        If mMachineCenter.MachineIDRequired Then dgvSummary.Rows.Add("Machine ID", _productionRun.MachineID)
                        dgvSummary.Rows.Add("Machine Center", App.Configuration.MachineCenter)
                        ' OpenDate is read through .Value, so the run must carry an open date. The
                        ' end time is the moment Summary is entered, not a stored close date.
                        If mMachineCenter.StartTimeRequired Then dgvSummary.Rows.Add("Start Time", _productionRun.OpenDate.Value.ToString("hh:mm tt"))
                        If mMachineCenter.EndTimeRequired Then dgvSummary.Rows.Add("End Time", Date.Now.ToString("hh:mm tt"))
                        If mMachineCenter.ThicknessRequired Then dgvSummary.Rows.Add("Thickness", mThickness)
                        If mMachineCenter.SpeciesRequired Then dgvSummary.Rows.Add("Species", mSpecies)
                        If mMachineCenter.GradeRequired Then dgvSummary.Rows.Add("Grade", mGrade)
                        dgvSummary.Rows.Add("Total " & mMachineCenter.InputQuantityUnit & " Used", TotalInput)
                        dgvSummary.Rows.Add("Total " & mMachineCenter.OutputQuantityUnit & " Used", TotalOutput)
                        If mMachineCenter.OutputProductRequired Then dgvSummary.Rows.Add("Output Product", "")
                        ' CInt rounds each total to a whole number, with halves going to the even
                        ' value, before the percentage is formed. For example, TotalOutput 7.5
                        ' becomes 8 and TotalInput 10.5 becomes 10.
                        If mMachineCenter.YieldRequired Then dgvSummary.Rows.Add("Yield %", GetPercentageString(CInt(TotalOutput), CInt(TotalInput)))
                        ' The run is dropped after the grid is filled, so the next entry into
                        ' Processing reloads it from Core.
                        _productionRun = Nothing

                    Case SysState.Menu

                    Case SysState.Fault

                End Select

            Catch ex As Exception
                AppLogger.LogMsg(LogLevel.Error, "Error in FrmMain.vb - Private Sub SystemState_Enter_Current() - Error: {0}", ex)
            End Try
        End If
    End Sub

#End Region

#Region "ZebraPrinting"

    Private Sub StartPrinter()
        If m_AutomatedTestingEnabled Then
        Else
            Try
                Dim zebraConfig As New ZebraConfig(App.Configuration.Printer_IP_Address, False)
                _printerControl = New PrinterControl(zebraConfig)
                ' The handlers are attached before Start, so events raised during startup reach
                ' the form. StopPrinter removes these same four.
                AddHandler _printerControl.ConnectionStatusChanged, AddressOf OnPrinterConnectionChanged
                AddHandler _printerControl.LabelPrinted, AddressOf OnLabelPrinted
                AddHandler _printerControl.PrintQueueEmpty, AddressOf OnPrintQueueEmpty
                AddHandler _printerControl.StatusChange, AddressOf StatusChanged

                _printerControl.Start()
            Catch ex As Exception
                ' The log message uses the form caption as {1}, and the message plus stack trace
                ' as {0}. If Start throws, _printerControl stays assigned with its handlers
                ' attached.
                AppLogger.LogMsg(LogLevel.FatalError, "{1} - Error in Initialization_Print: {0}",
                        Me.Text, ex.Message & vbNewLine & ex.ToString)
            End Try
        End If
    End Sub

    Private Sub StopPrinter()
        If m_AutomatedTestingEnabled Then
        Else
            Try
                ' The handlers come off first, so no event reaches the form while the printer
                ' shuts down.
                RemoveHandler _printerControl.ConnectionStatusChanged, AddressOf OnPrinterConnectionChanged
                RemoveHandler _printerControl.LabelPrinted, AddressOf OnLabelPrinted
                RemoveHandler _printerControl.PrintQueueEmpty, AddressOf OnPrintQueueEmpty
                RemoveHandler _printerControl.StatusChange, AddressOf StatusChanged
                If _printerControl IsNot Nothing Then
                    _printerControl.ShutdownWithWait(2000)
                End If
                ' After ShutdownWithWait(2000), this polls WaitForShutdown(2500) with 500 ms
                ' pauses until it reports True. Shutdown is then called only if the control still
                ' reports that it is running.
                Do Until _printerControl Is Nothing OrElse _printerControl.WaitForShutdown(2500) = True
                    System.Threading.Thread.Sleep(500)
                Loop
                If _printerControl IsNot Nothing Then
                    If _printerControl.IsRunning Then
                        _printerControl.Shutdown()
                    End If
                End If
                ' Clearing the field lets a later StartPrinter build a fresh PrinterControl.
                _printerControl = Nothing
            Catch ex As Exception
                AppLogger.LogMsg(LogLevel.FatalError, "{1} - Error in Shutdown_Print(): {0}",
                            Me.Text, ex.Message & vbNewLine & ex.ToString)
            End Try
        End If
    End Sub

    Private Sub OnPrinterConnectionChanged(ByVal ctrl As PrinterControl, ByVal enabled As Boolean)
        If Me.InvokeRequired Then
            ' BeginInvoke re-posts the same call to the UI thread without blocking the printer
            ' thread. On that second pass InvokeRequired is False, and the status is updated.
            Me.BeginInvoke(New PrinterControl.ConnectionStatusChangedDelegate(AddressOf OnPrinterConnectionChanged), ctrl, enabled)
        Else
            UpdatePrinterStatus()
        End If
    End Sub

    Private Sub StatusChanged(ByVal ctrl As PrinterControl, ByVal prevState As PrinterControl.CtrlState)
        If Not m_AutomatedTestingEnabled Then
            Try
                If Me.InvokeRequired Then
                    ' This uses the same re-posting as the connection handler; the Try also
                    ' catches a failure while posting the call.
                    Me.BeginInvoke(New PrinterControl.StatusChangeDelegate(AddressOf StatusChanged), ctrl, prevState)
                Else
                    ' When the printer leaves Idle, its serial number and MAC are read and passed
                    ' to ConnectCore as "serial : MAC". _printerSerialNbr and _printerMAC keep those
                    ' two values afterwards.
                    If prevState = PrinterControl.CtrlState.Idle Then
                        ' The test fires on every move away from Idle, whatever the new state is,
                        ' so ConnectCore can be called more than once in one session.
                        _printerSerialNbr = _printerControl.PrinterSerialNbr
                        _printerMAC = _printerControl.PrinterMAC
                        ConnectCore(_printerSerialNbr & " : " & _printerMAC)
                    End If
                End If
            Catch ex As Exception
                AppLogger.LogMsg(LogLevel.Error, "Error in FrmMain - StatusChanged() - Error: {0}", ex.Message & vbNewLine & ex.ToString)
            End Try
        End If
    End Sub

    Private Sub EnableControlsOnPrinterState(ByVal prevState As PrinterControl.CtrlState)
        If m_AutomatedTestingEnabled Then
        Else
            Try

                ' The defaults match the Initializing case, so the label reads "Printer
                ' :Initializing" in black on yellow unless a case below overrides them.
                Dim strState As String = "Initializing"
                Dim clrFG As Color = Color.Black
                Dim clrBG As Color = Color.Yellow

                ' The colours follow the state passed in. Stopped, Faulted and any unlisted state
                ' all show white on red, and an unlisted state is shown as "TBD".
                Select Case prevState
                    Case PrinterControl.CtrlState.Initializing
                        strState = "Initializing"
                        clrFG = Color.Black
                        clrBG = Color.Yellow

                    Case PrinterControl.CtrlState.Stopped
                        strState = "Stopped"
                        clrFG = Color.White
                        clrBG = Color.Red

                    Case PrinterControl.CtrlState.Faulted
                        strState = "Faulted"
                        clrFG = Color.White
                        clrBG = Color.Red

                    Case PrinterControl.CtrlState.Idle
                        strState = "Idle"
                        clrFG = Color.Black
                        clrBG = Color.LightGreen

                    Case PrinterControl.CtrlState.PrintingLabel
                        strState = "Printing Tag"
                        clrFG = Color.Black
                        clrBG = Color.Green

                    Case Else
                        strState = "TBD"
                        clrFG = Color.White
                        clrBG = Color.Red

                End Select

                lblPrinterStatus.Text = "Printer :" & strState
                lblPrinterStatus.ForeColor = clrFG
                lblPrinterStatus.BackColor = clrBG

            Catch ex As Exception
                ' Logged as fatal with the same caption and stack format used by the printer start
                ' and stop methods.
                AppLogger.LogMsg(LogLevel.FatalError, "{1} - Error enabling printer state machine - Error: {0}",
                                Me.Text, ex.Message & vbNewLine & ex.ToString)
            End Try
        End If
    End Sub

#End Region

#End Region

End Class
