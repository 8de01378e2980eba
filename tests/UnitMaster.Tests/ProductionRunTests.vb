Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports GalriTec.Velvalin.UnitMaster
Imports Newtonsoft.Json.Linq
Imports RenleTro.Velvalin.Core

''' <summary>
''' Start a run, scan a unit, register a purchased lot, the inbound tile, end a run, switch
''' machine center; then the rules they rest on.
''' </summary>
Public Class ProductionRunTests

#Region "Operator actions"

    <Fact>
    Public Sub Start_production_run_opens_processing_and_restores_a_run_left_with_units()
        Using station As New TestStation()
            StartRun(station)
            Dim form = station.Form
            Assert.Same(form.tbpInboundOutbound, form.TabControlMain.SelectedTabPage)
            Assert.True(form.btnCreateOutbound.Visible AndAlso form.btnEndProdRun.Visible AndAlso Not form.btnStartProductionRun.Visible)
            Assert.Equal("Production Run RUN 4", form.lblProductionRun.Text)
            Scan(form, "100201")

            form.Close()
            station.Start()
            Assert.Equal("Start New Production Run", station.Form.btnStartProductionRun.Text)
            StartRun(station)
            Assert.Equal("Production Run RUN 4", station.Form.lblProductionRun.Text)
            Assert.Equal({"100201"}, InboundTiles(station.Form))
        End Using
    End Sub

    <Fact>
    Public Sub Scanning_units_by_hand_scanner_and_by_the_box_adds_inbound_tiles()
        Using station As New TestStation()
            StartRun(station)
            Dim form = station.Form
            Using scanner As New TcpClient()
                scanner.Connect(IPAddress.Loopback, station.ScannerPort)
                Dim w As New StreamWriter(scanner.GetStream()) With {.AutoFlush = True}
                w.Write("100201" & vbLf)
                TestStation.WaitUntil(Function() form.tgInbound.Items.Count = 1, "scanned tile")
            End Using
            Scan(form, "100202")
            Assert.Equal({"100201", "100202"}, InboundTiles(form))
            Assert.Equal("Available Material (Lifts):  700 BF", form.lblUMAvailable.Text)
            Assert.Equal("Inbound Mat'l: 2 Units", form.lblInboundUnits.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Registering_a_purchased_lot_asks_its_quantity_and_inserts_a_unit_master()
        Using station As New TestStation()
            StartRun(station)
            Dim form = station.Form
            ' An empty quantity leaves OK disabled: the user can only cancel.
            TestStation.WithDialogs(Sub() Scan(form, "55501"),
                Sub(f)
                    Assert.False(TestStation.Find(Of Button)(f, "btnOk").Enabled)
                    TestStation.Click("btnCancel")(f)
                End Sub)
            Assert.Empty(InboundTiles(form))
            TestStation.WithDialogs(Sub() Scan(form, "55501"),
                Sub(f)
                    TestStation.Find(Of Control)(f, "txtLotQty").Text = "200"
                    TestStation.Click("btnOk")(f)
                End Sub)
            Assert.Equal({"55501"}, InboundTiles(form))
            Assert.Equal(200, form.MaterialAmtLeft)
            Dim unit = Records(station).GetUnit(55501)
            Assert.Equal(200, unit.UnusedMaterialAmt)
            Assert.Equal(176D, unit.TotalMaterialCost)
            Assert.Equal("RUN 4", unit.ProdRun)
        End Using
    End Sub

    <Fact>
    Public Sub Clicking_an_inbound_tile_reprints_its_ticket_or_removes_a_purchased_lot()
        Using station As New TestStation()
            StartRun(station)
            Dim form = station.Form
            Scan(form, "100201")
            TestStation.WithDialogs(Sub() Scan(form, "55501"),
                Sub(f)
                    TestStation.Find(Of Control)(f, "txtLotQty").Text = "200"
                    TestStation.Click("btnOk")(f)
                End Sub)

            TestStation.WithDialogs(Sub() form.tgInbound.Items(0).PerformItemClick(), TestStation.Click("btnOk"))
            TestStation.WaitUntil(Function() station.Labels().Length = 1, "reprinted label")
            Assert.Contains("^FD100201^FS", station.Labels()(0))

            TestStation.WithDialogs(Sub() form.tgInbound.Items(1).PerformItemClick(), TestStation.Click("btnOk"))
            Assert.Equal({"100201"}, InboundTiles(form))
            Assert.Equal("100201", Assert.Single(UnitMastersOf(station)).InboundUnit)
        End Using
    End Sub

    <Fact>
    Public Sub Ending_a_run_when_confirmed_closes_it_zeroes_its_units_and_shows_the_summary()
        Using station As New TestStation()
            StartRun(station)
            Dim form = station.Form
            Scan(form, "100201")
            form.AddOutboundTile("120 BF", New VelvalinLabel With {.LabelNum = "", .ItemCode = "POP1X4FG", .LF = "120", .BF = "40"}) ' queued
            TestStation.WithDialogs(Sub() form.btnEndProdRun.PerformClick(), TestStation.Click("btnNo"))
            Assert.Same(form.tbpInboundOutbound, form.TabControlMain.SelectedTabPage)

            TestStation.WithDialogs(Sub() form.btnEndProdRun.PerformClick(), TestStation.Click("btnYes"))
            Assert.Same(form.tbpSummary, form.TabControlMain.SelectedTabPage)
            Dim rows = form.dgvSummary.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & "=" & r.Cells(1).Value).ToList()
            Assert.Contains("Prod Run=RUN 4", rows)
            Assert.Contains("Total BF Used=134", rows) ' input: the ticket's BF, as the center counts BF
            Assert.Contains("Yield %=30%", rows) ' 40 of 134: B42 counts its unprinted labels' BF
            Dim run = Records(station).LatestRun("B42")
            Assert.Equal("Closed", run.Status)
            Assert.Equal(134.0, run.InputMaterial)
            Assert.Equal(40.0, run.OutputMaterial)
            Assert.Equal("/100201/", run.SavedInboundUnits)
            Assert.Equal(0, Records(station).GetUnit(100201).UnusedMaterialAmt)

            StartRun(station)
            Assert.Equal("Production Run RUN 5", form.lblProductionRun.Text)
        End Using
    End Sub

    ''' <summary>
    ''' A Pairmate run whose own close the Core refuses is reported; its units and its BreakDown
    ''' partner run stay as they were.
    ''' </summary>
    <Fact>
    Public Sub Ending_a_run_that_Core_refuses_to_close_reports_it_and_closes_nothing()
        Using station As New TestStation()
            StartRun(station)
            Dim form = station.Form
            Scan(form, "100201")
            Dim data = Records(station)
            Dim resp As CoreResponse = Nothing
            data.Core.ProductionRunMaster_Insert(New ProductionRunMaster With {.ProdRun = "RUN 7", .MachineID = App.Configuration.MachineID, .MachineCenter = "BreakDown", .Status = "A"}, resp)
            Dim run = CType(station.Field("_productionRun"), ProductionRunMaster)
            run.MachineCenter = "Pairmate" ' Core holds no such Pairmate run: its update is refused
            Dim messages As New List(Of String)
            Try
                TestStation.WithDialogs(Sub() form.btnEndProdRun.PerformClick(), TestStation.Click("btnYes"), Acknowledge(messages))
            Finally
                run.MachineCenter = "B42" ' so that closing the window saves the run
            End Try
            Assert.Contains("Unable to close production run", messages.Single())
            Assert.Equal(400, data.GetUnit(100201).UnusedMaterialAmt)
            Assert.Equal("A", data.LatestRun("BreakDown").Status)
        End Using
    End Sub

    <Fact>
    Public Sub Choosing_another_machine_center_saves_the_run_and_reloads_processing()
        Using station As New TestStation()
            StartRun(station)
            Dim form = station.Form
            Scan(form, "100201")
            form.btnMenu.PerformClick()
            form.cmsMenu.Close()
            TestStation.WaitUntil(Function() form.cbMachineCenters.Items.Count = 3, "machine centers listed")
            Assert.Equal("B42", form.cbMachineCenters.SelectedItem)

            form.cbMachineCenters.SelectedItem = "B43"
            Assert.Equal(",100201,", Records(station).LatestRun("B42").InboundUnits)
            Assert.Equal("B43", form.mMachineCenter.MachineCode)
            Assert.Equal("B43", JObject.Parse(File.ReadAllText(Path.Combine(station.Folder, "settings.json")))("MachineCenter").ToString())
            Assert.Equal("Production Run RUN 1", form.lblProductionRun.Text)
            Assert.Empty(InboundTiles(form))
            Assert.Equal("Use Remaining LF", form.btnUseRemaining.Text)
        End Using
    End Sub

#End Region

#Region "Rules"

    <Fact>
    Public Sub ProcessScannedUnit_refuses_bad_numbers_duplicates_unknown_units_and_scans_outside_a_run()
        Using station As New TestStation()
            Dim form = station.Form
            Scan(form, "100201") ' no run started: dropped without a word
            Assert.Empty(UnitMastersOf(station))
            StartRun(station)
            Dim messages As New List(Of String)
            For Each bad In {"1234", "12a45", "1234567"}
                TestStation.WithDialogs(Sub() Scan(form, bad), Acknowledge(messages))
            Next
            Assert.Equal(3, messages.Where(Function(m) m.Contains("not a valid unit number")).Count())
            Scan(form, "100201")
            TestStation.WithDialogs(Sub() Scan(form, "100201"), Acknowledge(messages))
            Assert.Equal("Unit exists, please check your work.", messages.Last())
            TestStation.WithDialogs(Sub() Scan(form, "999999"), TestStation.Click("btnOK"))
            Assert.Equal({"100201"}, InboundTiles(form))
        End Using
    End Sub

    <Theory>
    <InlineData("232 - 20201015.01", 232)>
    <InlineData("400 BF", 400)>
    <InlineData("400BF", 0)>
    <InlineData(" 12 BF", 0)>
    <InlineData("twelve BF", 0)>
    Public Sub ExtractNumber_reads_the_number_before_the_first_space(description As String, expected As Integer)
        Using form As New FrmMain()
            Assert.Equal(expected, form.ExtractNumber(description))
        End Using
    End Sub

    <Theory>
    <InlineData(1, 3, "33%")>
    <InlineData(650, 700, "93%")>
    <InlineData(5, 0, "0%")>
    <InlineData(0, 5, "0%")>
    Public Sub GetPercentageString_gives_whole_percents(part As Integer, total As Integer, expected As String)
        Using form As New FrmMain()
            Assert.Equal(expected, form.GetPercentageString(part, total))
        End Using
    End Sub

    <Fact>
    Public Sub RegisterUnitMaterial_takes_the_ticket_LF_for_a_stored_BF_amount_and_keeps_other_amounts()
        Using station As New TestStation()
            Dim data = Records(station)
            data.AddUnit(300301, 96, ticketLF:="144", ticketBF:="96")  ' stored BF: becomes LF
            data.AddUnit(300302, 50, ticketLF:="144", ticketBF:="96")  ' neither: kept
            data.AddUnit(300303, 70)                                   ' no ticket: kept
            StartRun(station)
            Dim form = station.Form
            For Each unit In {"300301", "300302", "300303"}
                Scan(form, unit)
            Next
            Assert.Equal({144, 50, 70}, UnitMastersOf(station).Select(Function(u) u.UnusedMaterialAmt))
            Assert.Equal(264, form.MaterialAmtLeft)
            Assert.Equal(144.0 + 144.0 + 70.0, form.TotalInput)
        End Using
    End Sub

    <Fact>
    Public Sub ConsumeInboundMaterial_draws_from_the_units_in_order()
        Using station As New TestStation()
            Dim data = Records(station)
            data.AddUnit(300501, 50)
            StartRun(station)
            Dim form = station.Form
            For Each unit In {"100201", "100202", "300501"} ' 400, 300, 50
                Scan(form, unit)
            Next
            station.Invoke("ConsumeInboundMaterial", True, 500, Nothing, False)
            Assert.Equal({0, 200, 50}, {100201, 100202, 300501}.Select(Function(n) data.GetUnit(n).UnusedMaterialAmt))
            Assert.Equal(250, form.MaterialAmtLeft)
            Assert.Equal("200 BF", form.tgInbound.Items(1).Elements(1).Text)
            station.Invoke("ConsumeInboundMaterial", False, 50, Nothing, False)
            Assert.Equal(200, form.MaterialAmtLeft)
            Assert.Equal(200, data.GetUnit(100202).UnusedMaterialAmt)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateOutboundCosts_spreads_the_inbound_cost_over_the_outbound_units_left()
        Using station As New TestStation()
            Dim data = Records(station)
            data.AddUnit(300401, 150)
            data.AddUnit(300402, 100)
            StartRun(station)
            Dim form = station.Form
            Dim outbound = CType(station.Field("InboundUnitCodes"), List(Of String))
            outbound.AddRange({"300401", "300402"})
            Scan(form, "100201") ' cost 340
            form.UpdateOutboundCosts() ' one inbound unit: nothing spread
            Assert.Equal(0D, data.GetUnit(300401).TotalMaterialCost)
            Scan(form, "100202") ' cost 276
            form.UpdateOutboundCosts()
            Assert.Equal(369.6D, data.GetUnit(300401).TotalMaterialCost)
            Assert.Equal(246.4D, data.GetUnit(300402).TotalMaterialCost)
            Assert.Equal(2.46D, data.GetUnit(300402).UMCost)
        End Using
    End Sub

    <Fact>
    Public Sub LoadProductionRun_reuses_an_open_run_and_numbers_on_from_a_closed_one()
        Using station As New TestStation("B43") ' no runs yet
            Dim data = Records(station)
            Assert.Equal("RUN 1", data.LatestRun("B43").ProdRun)
            station.Invoke("LoadProductionRun")
            Assert.Equal("RUN 1", data.LatestRun("B43").ProdRun)
            Dim run = data.LatestRun("B43")
            run.Status = "Closed"
            Dim resp As CoreResponse = Nothing
            data.Core.ProductionRunMaster_Update(run, resp)
            station.Invoke("LoadProductionRun")
            Assert.Equal("RUN 2", data.LatestRun("B43").ProdRun)
            Assert.Equal("Production Run RUN 2", station.Form.lblProductionRun.Text)
            ' The latest run is a closed one whose name holds no number.
            data.Core.ProductionRunMaster_Insert(New ProductionRunMaster With {.ProdRun = "FIRST", .MachineID = App.Configuration.MachineID, .MachineCenter = "B43", .Status = "Closed"}, resp)
            station.Invoke("LoadProductionRun")
            Assert.Equal("Production Run RUN 1", station.Form.lblProductionRun.Text)
        End Using
    End Sub

#End Region

#Region "Helpers"

    Private Shared Sub StartRun(station As TestStation)
        station.Form.btnStartProductionRun.PerformClick()
        TestStation.WaitUntil(Function() station.Form.TabControlMain.SelectedTabPage Is station.Form.tbpInboundOutbound, "Processing")
    End Sub

    ''' <summary>Notes a message box's text and clicks its OK.</summary>
    Private Shared Function Acknowledge(messages As List(Of String)) As Action(Of Form)
        Return Sub(f)
                   messages.Add(TestStation.DialogText(f))
                   TestStation.Click("btnOK")(f)
               End Sub
    End Function

    Private Shared Sub Scan(form As FrmMain, number As String)
        form.teBarcode.Text = number
        form.btnBarcode.PerformClick()
    End Sub

    Private Shared Function InboundTiles(form As FrmMain) As String()
        Return form.tgInbound.Items.Cast(Of DevExpress.XtraEditors.TileItem).Select(Function(t) t.Elements(0).Text).ToArray()
    End Function

    Private Shared Function UnitMastersOf(station As TestStation) As List(Of RenleTro.Velvalin.Core.UnitMaster)
        Return CType(station.Field("_unitMasters"), List(Of RenleTro.Velvalin.Core.UnitMaster))
    End Function

    Private Shared Function Records(station As TestStation) As CoreRecords
        Return New CoreRecords With {.Core = CType(station.Field("_coreClient"), CoreClientControl)}
    End Function

    ''' <summary>The test's own records, read and written through the program's Core data.</summary>
    Private Class CoreRecords
        Public Core As CoreClientControl

        Public Function GetUnit(number As Long) As RenleTro.Velvalin.Core.UnitMaster
            Dim resp As CoreUnitMasterResponse = Nothing
            Core.UnitMaster_GetByInboundAndOutboundUnit(number, number, resp)
            Return resp.UnitMasterList(0)
        End Function

        Public Function LatestRun(center As String) As ProductionRunMaster
            Dim resp As CoreProductionRunMasterResponse = Nothing
            Core.ProductionRunMaster_GetByMachineCenterAndMachineID(center, App.Configuration.MachineID, resp)
            Return resp.ProductionRunList(0)
        End Function

        ''' <summary>A unit master holding its own material (as a received unit), with its ticket when given.</summary>
        Public Sub AddUnit(number As Long, unused As Integer, Optional ticketLF As String = Nothing, Optional ticketBF As String = Nothing)
            Dim resp As CoreResponse = Nothing
            Assert.True(Core.UnitMaster_Insert(New RenleTro.Velvalin.Core.UnitMaster("RCV 1", number, number, 0.5D, 0D, "", unused, "BF", "POP44FAS", 8, "Receiving", "V100", "PO-7001"), resp))
            If ticketLF IsNot Nothing Then
                Assert.True(Core.TicketLog_Insert(New VelvalinLabel With {.LabelNum = number.ToString(), .ItemCode = "POP44FAS", .LF = ticketLF, .BF = ticketBF, .Ply = "", .Direction = "Id"}, resp))
            End If
        End Sub
    End Class

#End Region

End Class
