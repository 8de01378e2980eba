Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Newtonsoft.Json.Linq

''' <summary>Start, exit and the health refresh.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_reaches_printer_and_bridge_and_offers_a_production_run()
        Using station As New TestStation()
            Dim form = station.Form
            Assert.Equal(Color.LimeGreen, form.lblPrinterStatus.BackColor)
            Assert.Equal(Color.LimeGreen, form.lblCoreStatus.BackColor)
            Assert.False(form.lblCoreWaitWarning.Visible)
            Assert.Equal("B42", form.mMachineCenter.MachineCode)
            ' The latest B42 run of the data is closed, so a new one follows on from it.
            Assert.Equal("Production Run RUN 4", form.lblProductionRun.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Exit_saves_the_run_and_stores_the_window_bounds()
        Using station As New TestStation()
            Dim form = station.Form
            form.Bounds = New Rectangle(20, 30, 1000, 700)
            form.mnuExit.PerformClick()
            TestStation.WaitUntil(Function() form.IsDisposed, "form closed")

            Dim settings = JObject.Parse(File.ReadAllText(Path.Combine(station.Folder, "settings.json")))
            Assert.Equal("20, 30, 1000, 700", settings("Bounds").ToString())
            Dim runs = JObject.Parse(File.ReadAllText(Path.Combine(station.Folder, "core.json")))("ProductionRuns")
            Assert.Contains(runs, Function(r) r("ProdRun").ToString() = "RUN 4" AndAlso r("Status").ToString() = "A")
        End Using
    End Sub

    <Fact>
    Public Sub Health_refresh_shows_a_scanner_that_connects_and_a_printer_that_goes_away()
        Using station As New TestStation()
            Dim form = station.Form
            Using scanner As New TcpClient()
                scanner.Connect(IPAddress.Loopback, station.ScannerPort)
                TestStation.WaitUntil(Function() form.lblBarcodeStatus.Text = "Scanner Connected", "scanner connected")
            End Using
            station.Printer.Kill()
            TestStation.WaitUntil(Function() form.lblPrinterStatus.Text = "Offline", "printer offline")
            Assert.Equal(Color.Red, form.lblPrinterStatus.BackColor)
        End Using
    End Sub

End Class
