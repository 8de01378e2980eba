Imports System.IO
Imports DevExpress.XtraEditors
Imports GalriTec.Velvalin.UnitMaster
Imports Newtonsoft.Json.Linq
Imports RenleTro.Velvalin.Core

''' <summary>Create an outbound unit, print its label, reprint, use remaining.</summary>
Public Class LabelTests

    <Fact>
    Public Sub CreateOutbound_refuses_a_shortage_then_queues_the_unit()
        Using station As New TestStation("B42")
            Dim form = StartAndScan(station, "100201")
            TestStation.WithDialogs(Sub() form.btnCreateOutbound.PerformClick(),
                Later(Sub(f)
                          FillGrid(f, "Width:=4", "Pieces:=30", "LF:=500")
                          TestStation.Find(Of Button)(f, "btnCreate").PerformClick()
                          FillGrid(f, "LF:=240")
                          TestStation.Find(Of Button)(f, "btnCreate").PerformClick()
                      End Sub),
                Sub(f)
                    Assert.Contains("There is 400 BF left, you need 500 BF", TestStation.DialogText(f))
                    TestStation.Click("btnOK")(f)
                End Sub)

            Dim tile = form.tgOutbound.Items.Single()
            Assert.Equal({"", "240 BF"}, tile.Elements.Select(Function(e) e.Text))
            Dim label As VelvalinLabel = tile.Tag
            Assert.Same(label, form.PrintQueue.Single())
            Assert.Equal({"Out", "240", "80", "POP1FGEL40008"}, {label.Direction, label.LF, label.BF, label.ItemCode})
            Assert.Empty(station.Labels())
        End Using
    End Sub

    ''' <summary>
    ''' The label's unit master holds the output in the center's output unit: BF on B42, LF on B43.
    ''' The printed output, BF or LF, is consumed from the inbound material as the label prints,
    ''' and ending the run counts it as the run's output.
    ''' </summary>
    <Theory>
    <InlineData("B42", 80, 320)>
    <InlineData("B43", 240, 160)>
    Public Sub Clicking_a_queued_tile_numbers_stores_and_prints_the_label_after_the_ticket_dialog(center As String, stored As Integer, left As Integer)
        Using station As New TestStation(center)
            Dim form = StartAndScan(station, "100201")
            Dim tile = CreateOutbound(form, "Width:=4", "LF:=240")
            ' Cancelling the ticket dialog prints and stores nothing.
            TestStation.WithDialogs(Sub() tile.PerformItemClick(), TestStation.Click("btnCancel"))
            Assert.Empty(station.Labels())
            TestStation.WithDialogs(Sub() tile.PerformItemClick(), TestStation.Click("btnOk"))

            Assert.Equal("100204", tile.Elements(0).Text)
            Assert.Equal(Color.DarkGreen, tile.AppearanceItem.Normal.BackColor)
            Assert.Empty(form.PrintQueue)
            Assert.Equal(left, form.MaterialAmtLeft)
            Dim data = CoreData(station)
            Assert.Contains(data("Tickets"), Function(t) t("LabelNum").ToString() = "100204" AndAlso t("Direction").ToString() = "Out")
            Dim units = data("UnitMasters")
            Assert.Contains(units, Function(u) u("InboundUnit").ToString() = "100204" AndAlso u("OutboundUnit").ToString() = "100204" AndAlso CInt(u("UnusedMaterialAmt")) = stored)
            Assert.Contains(units, Function(u) u("InboundUnit").ToString() = "100201" AndAlso u("OutboundUnit").ToString() = "100204")
            Assert.Equal(left, CInt(units.Single(Function(u) CInt(u("RecId")) = 1)("UnusedMaterialAmt")))

            Dim zpl = WaitForLabels(station, 1).Single()
            Assert.StartsWith("^XA", zpl)
            Assert.EndsWith("^XZ", zpl)
            Assert.Equal({"FG 100204", "Item: POP1FGEL40008", "Size: 1x4", "LF: 240  BF: 80  PC: ", "Lengths: 8"}, Fields(zpl).Where(Function(f) Not f.StartsWith("Counted") AndAlso Not f.StartsWith("Date") AndAlso f <> "Tracking" AndAlso f <> "100204"))

            TestStation.WithDialogs(Sub() form.btnEndProdRun.PerformClick(), TestStation.Click("btnYes"))
            Assert.Equal(stored, CInt(CoreData(station)("ProductionRuns").Where(Function(r) r("MachineCenter").ToString() = center).Last()("OutputMaterial")))
        End Using
    End Sub

    <Fact>
    Public Sub Clicking_a_printed_tile_reprints_its_ticket_by_six_then_five_digit_number()
        Using station As New TestStation("B42")
            Dim form = StartAndScan(station, "100201")
            Dim tile = CreateOutbound(form, "Width:=4", "LF:=240")
            TestStation.WithDialogs(Sub() tile.PerformItemClick(), TestStation.Click("btnOk"))
            Dim reprint As Action(Of Form) =
                Sub(f)
                    Assert.True(TestStation.Find(Of TextBox)(f, "txtLF").ReadOnly)
                    TestStation.Click("btnOk")(f)
                End Sub
            TestStation.WithDialogs(Sub() tile.PerformItemClick(), reprint)
            Dim labels = WaitForLabels(station, 2)
            Assert.Equal(labels(0), labels(1))
            Assert.Equal("100204", tile.Elements(0).Text)

            ' A five-digit ticket is found on the second lookup.
            Dim response As CoreResponse = Nothing
            Dim core As CoreClientControl = station.Field("_coreClient")
            core.TicketLog_Insert(New VelvalinLabel With {.LabelNum = "07770", .ItemCode = "POP1X4FG", .LF = "88", .BF = "29", .Direction = "Out"}, response)
            form.AddOutboundTile("29 BF", New VelvalinLabel With {.LabelNum = "7770", .ItemCode = "POP1X4FG", .BF = "29"}, True)
            TestStation.WithDialogs(Sub() form.tgOutbound.Items.Last().PerformItemClick(), reprint)
            Assert.Contains("^FDFG 07770^FS", WaitForLabels(station, 3)(2))
        End Using
    End Sub

    <Fact>
    Public Sub UseRemaining_asks_the_pieces_and_prints_all_material_left()
        Using station As New TestStation("B42")
            Dim form = StartAndScan(station, "100201")
            ' A piece count of 0 is refused and adds no tile.
            TestStation.WithDialogs(Sub() form.btnUseRemaining.PerformClick(), Pieces("0"), TestStation.Click("btnOK"))
            Assert.Empty(form.tgOutbound.Items)
            TestStation.WithDialogs(Sub() form.btnUseRemaining.PerformClick(), Pieces("35"), TestStation.Click("btnOk"))

            Dim tile = form.tgOutbound.Items.Single()
            Assert.Equal({"100204", "400BD"}, tile.Elements.Select(Function(e) e.Text))
            Assert.Equal(0, form.MaterialAmtLeft)
            Dim ticket = CoreData(station)("Tickets").Single(Function(t) t("LabelNum").ToString() = "100204")
            Assert.Equal({"Id", "POP44FAS", "400", "35", "B42"}, {ticket("Direction"), ticket("ItemCode"), ticket("BF"), ticket("PC"), ticket("WorkCenter")}.Select(Function(v) v.ToString()))
            Assert.Contains("^FDLF: 400  BF: 400  PC: 35^FS", WaitForLabels(station, 1).Single())
        End Using
    End Sub

    ''' <summary>
    ''' LF, BF, pieces, item code and direction as FrmOutboundCreate derives them per center, with
    ''' the named check box ticked. A partial unit with LF left at "--" takes the LF of its pieces;
    ''' a ply left at "--" (B44 asks for it) adds no ply.
    ''' </summary>
    <Theory>
    <InlineData("B42", "", "Out|240|80||POP1FGEL40008|240 BF", "Width:=4", "Pieces:=30", "LF:=240")>
    <InlineData("B43", "", "Out|240|80||POP1FGEL40008|80 LF", "Width:=4", "LF:=240")>
    <InlineData("EJ Ripsaw", "chkEdgePrep", "Id|255|85|30|POP1FGEL40008EP|255 BF", "Width:=4", "Pieces:=30", "Avg Length:=8.5")>
    <InlineData("B42", "chkPartial", "Out|240|80|30|POP44FAS from Tile|240 BF", "Width:=4", "Pieces:=30", "Avg Length:=8")>
    <InlineData("B44", "", "Out|240|80||POP1FGEL40008|240 BF", "Width:=4", "LF:=240")>
    Public Sub CreateOutbound_derives_the_label_per_machine_center(center As String, check As String, expected As String, ParamArray entries As String())
        Using station As New TestStation(center)
            Dim form = StartAndScan(station, "100201")
            Dim tile = CreateOutbound(form, Sub(f) If check <> "" Then TestStation.Find(Of CheckBox)(f, check).Checked = True, entries)
            Dim label As VelvalinLabel = tile.Tag
            Assert.Equal(expected, String.Join("|", label.Direction, label.LF, label.BF, label.PC, label.ItemCode, tile.Elements(1).Text))
        End Using
    End Sub

    ''' <summary>A six-digit unit that is no purchased lot fills the dialog with no other lot's details.</summary>
    <Fact>
    Public Sub CreateOutbound_looks_up_no_other_lot_for_a_six_digit_unit()
        Using station As New TestStation("B42")
            Dim form = StartAndScan(station, "100203")
            Dim label As VelvalinLabel = CreateOutbound(form, "Width:=4", "LF:=240").Tag
            Assert.Equal("1", label.Thickness) ' the ticket's, not lot 00203's "2"
        End Using
    End Sub

    <Fact>
    Public Sub CreateOutbound_takes_FG_lines_only_when_they_add_up_to_the_tile()
        Using station As New TestStation("EJ Ripsaw")
            Dim form = StartAndScan(station, "100201")
            TestStation.WithDialogs(Sub() form.btnCreateOutbound.PerformClick(),
                Later(Sub(f)
                          FillGrid(f, "Width:=4")
                          TestStation.Find(Of CheckBox)(f, "chkFG").Checked = True
                          FillGrid(f, "Item Code:=POP1X4FG")
                          TestStation.Find(Of Button)(f, "btnEditFGData").PerformClick()
                          Assert.Equal({"40", "280"}, {Cell(f, "Pieces:"), Cell(f, "LF:")})
                          FillGrid(f, "Pieces:=41")
                          TestStation.Find(Of Button)(f, "btnCreate").PerformClick()
                          FillGrid(f, "Pieces:=40")
                          TestStation.Find(Of Button)(f, "btnCreate").PerformClick()
                      End Sub),
                Sub(f)
                    Dim grid = TestStation.Find(Of DataGridView)(f, "dgvFGDetails")
                    grid.Rows.Add("8", "25", "200")
                    grid.Rows.Add("5", "15", "80")
                    TestStation.Click("btnOk")(f)
                End Sub,
                Sub(f)
                    Assert.Contains("Pieces Mismatch [PC]", TestStation.DialogText(f))
                    TestStation.Click("btnOK")(f)
                End Sub)

            Dim label As VelvalinLabel = form.tgOutbound.Items.Single().Tag
            Assert.Equal({"Id", "POP1X4FG", "280", "40"}, {label.Direction, label.ItemCode, label.LF, label.PC})
            Assert.Equal({"8|25|200", "5|15|80"}, label.FGDetails.Select(Function(d) d.Length & "|" & d.Pieces & "|" & d.LF))
        End Using
    End Sub

    ''' <summary>Inbound and outbound labels share one number sequence, each following the other.</summary>
    <Fact>
    Public Sub Label_numbers_follow_on_across_directions()
        Using station As New TestStation("B42")
            Dim form = StartAndScan(station, "100201")
            For Each direction In {"Id", "Out", "Id"}
                form.AddOutboundTile("10 BF", New VelvalinLabel With {.Direction = direction, .ItemCode = "POP1X4FG", .LF = "30", .BF = "10"}, False)
                TestStation.WithDialogs(Sub() form.tgOutbound.Items.Last().PerformItemClick(), TestStation.Click("btnOk"))
            Next
            Assert.Equal({"100204", "100205", "100206"}, form.tgOutbound.Items.Select(Function(t) t.Elements(0).Text))
            Assert.Equal({"Id", "Out", "Id"}, {"100204", "100205", "100206"}.Select(Function(n) CoreData(station)("Tickets").Single(Function(t) t("LabelNum").ToString() = n)("Direction").ToString()))
        End Using
    End Sub

    ''' <summary>An IB label drawing on two units lowers the input by all it drew.</summary>
    <Fact>
    Public Sub An_IB_label_lowers_the_input_by_the_material_it_draws()
        Using station As New TestStation("B42")
            Dim form = StartAndScan(station, "100201", "100202") ' 400 and 300
            form.AddOutboundTile("500 BF", New VelvalinLabel With {.Direction = "Out", .ItemCode = "POP1X4IB", .LF = "1500", .BF = "500"}, False)
            TestStation.WithDialogs(Sub() form.tgOutbound.Items.Single().PerformItemClick(), TestStation.Click("btnOk"))
            Assert.Equal(200, form.MaterialAmtLeft)
            Assert.Equal(200.0, form.TotalInput)
        End Using
    End Sub

    ''' <summary>
    ''' A ply label shows and logs LF per ply and keeps the full LF in memory, also after the
    ''' ticket dialog was cancelled once.
    ''' </summary>
    <Fact>
    Public Sub A_ply_label_is_logged_and_printed_per_ply()
        Using station As New TestStation("B42")
            Dim form = StartAndScan(station, "100201")
            Dim label As New VelvalinLabel With {.Direction = "Out", .ItemCode = "POP1X4FG", .LF = "240", .BF = "80", .Ply = "2 Ply"}
            form.AddOutboundTile("240 BF", label, False)
            Dim tile = form.tgOutbound.Items.Single()
            Dim perPly As Func(Of String, Action(Of Form)) =
                Function(button) Sub(f)
                                     Assert.Equal("120", TestStation.Find(Of TextBox)(f, "txtLF").Text)
                                     TestStation.Click(button)(f)
                                 End Sub
            TestStation.WithDialogs(Sub() tile.PerformItemClick(), perPly("btnCancel"))
            Assert.Equal("240", label.LF)
            TestStation.WithDialogs(Sub() tile.PerformItemClick(), perPly("btnOk"))

            Assert.Equal("240", label.LF)
            Assert.Equal("120", CoreData(station)("Tickets").Single(Function(t) t("LabelNum").ToString() = "100204")("LF").ToString())
            Assert.Contains("^FDLF: 120  BF: 80  PC: ^FS", WaitForLabels(station, 1).Single())
        End Using
    End Sub

    <Fact>
    Public Sub BuildVelvalinLabel_lays_out_inbound_and_FG_labels_with_safe_field_text()
        Using station As New TestStation(startForm:=False)
            station.Form = New FrmMain()
            Dim form = station.Form
            Assert.Equal({"", "A.B.C"}, {form.SafeReplace(Nothing), form.SafeReplace("A^B~C")})

            Dim inbound = form.BuildVelvalinLabel(New VelvalinLabel With {.Direction = "Inbound", .Type = "AFFIX", .LabelNum = "000042", .ItemCode = "SCRAP^1", .Vendor = "V~1", .Ply = "2 Ply", .LF = "30", .BF = "10", .PC = "5"})
            Assert.StartsWith("^XA", inbound)
            Assert.EndsWith("^XZ", inbound)
            Assert.Contains("^PW812", inbound)
            Assert.Equal({"000042", "SCRAP", "AFFIX SCRAP.1", "Vendor: V.1  Ply: 2 Ply", "LF: 30  BF: 10  PC: 5", "000042"}, Fields(inbound))

            ' Six FG lines: rows 45 dots apart from 485; the fifth and sixth push the in-box block down.
            Dim lines = Enumerable.Range(1, 6).Select(Function(i) New VelvalinFGDetails("", CStr(i + 6), "10", CStr((i + 6) * 10))).ToList()
            Dim fg = form.BuildVelvalinLabel(New VelvalinLabel With {.Direction = "Out", .LabelNum = "000043", .ItemCode = "POP1X4FG", .CountedBy = "JL", .FGDetails = lines})
            Assert.Equal(1, CountOf(fg, "^XA"))
            Assert.Equal(1, CountOf(fg, "^XZ"))
            Assert.Equal(7, CountOf(fg, "~^FX^FO40,"))
            Assert.Contains("^FO40,710^A0N,20,20^FD12^FS", fg)
            Assert.Contains("^FO40,810^A0N,16,16^FDCounted By: JL^FS", fg)
            Assert.Contains("^FO40,860^GB600,3,3^FS", fg)
            Assert.Equal({"FG 000043", "Length", "Pieces", "LF"}, Fields(fg).Take(4))
        End Using
    End Sub

#Region "helpers"

    Private Shared Function StartAndScan(station As TestStation, ParamArray units As String()) As FrmMain
        Dim form = station.Form
        form.btnStartProductionRun.PerformClick()
        TestStation.WaitUntil(Function() form.TabControlMain.SelectedTabPage Is form.tbpInboundOutbound, "Processing")
        For Each unit In units
            form.teBarcode.Text = unit
            form.btnBarcode.PerformClick()
        Next
        Assert.Equal(units.Length, form.tgInbound.Items.Count)
        Return form
    End Function

    ''' <summary>Create Outbound with the given grid entries; returns the queued tile.</summary>
    Private Shared Function CreateOutbound(form As FrmMain, ParamArray entries As String()) As TileItem
        Return CreateOutbound(form, Sub(f)
                                    End Sub, entries)
    End Function

    Private Shared Function CreateOutbound(form As FrmMain, prepare As Action(Of Form), ParamArray entries As String()) As TileItem
        Dim before = form.tgOutbound.Items.Count
        TestStation.WithDialogs(Sub() form.btnCreateOutbound.PerformClick(),
            Later(Sub(f)
                      prepare(f)
                      FillGrid(f, entries)
                      TestStation.Find(Of Button)(f, "btnCreate").PerformClick()
                      f.Close() ' a refused unit leaves the dialog open: closed, the count below fails
                  End Sub))
        Assert.Equal(before + 1, form.tgOutbound.Items.Count)
        Return form.tgOutbound.Items.Last()
    End Function

    ''' <summary>
    ''' Runs an answer after the dialog-answering timer tick has returned, so the answer can open
    ''' further dialogs that the timer answers in turn.
    ''' </summary>
    Private Shared Function Later(answer As Action(Of Form)) As Action(Of Form)
        Return Sub(f) f.BeginInvoke(New MethodInvoker(Sub() answer(f)))
    End Function

    Private Shared Function Pieces(count As String) As Action(Of Form)
        Return Sub(f)
                   TestStation.Find(Of TextBox)(f, "txtPcs").Text = count
                   TestStation.Click("btnOk")(f)
               End Sub
    End Function

    ''' <summary>Types values into FrmOutboundCreate's grid, each as "Header:=value".</summary>
    Private Shared Sub FillGrid(f As Form, ParamArray entries As String())
        For Each entry In entries
            Dim parts = entry.Split({"="c}, 2)
            Row(f, parts(0)).Cells(1).Value = parts(1)
        Next
    End Sub

    Private Shared Function Cell(f As Form, header As String) As String
        Return Row(f, header).Cells(1).Value.ToString()
    End Function

    Private Shared Function Row(f As Form, header As String) As DataGridViewRow
        Return TestStation.Find(Of DataGridView)(f, "dgvInputs").Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = header)
    End Function

    Private Shared Function CoreData(station As TestStation) As JObject
        Return JObject.Parse(File.ReadAllText(Path.Combine(station.Folder, "core.json")))
    End Function

    ''' <summary>The texts of a ZPL label's fields (^FD ... ^FS), in order.</summary>
    Private Shared Function Fields(zpl As String) As String()
        Return zpl.Split({"^FD"}, StringSplitOptions.None).Skip(1).Select(Function(p) p.Substring(0, p.IndexOf("^FS"))).ToArray()
    End Function

    Private Shared Function WaitForLabels(station As TestStation, count As Integer) As String()
        TestStation.WaitUntil(Function() station.Labels().Length = count, count & " saved labels")
        Return station.Labels()
    End Function

    Private Shared Function CountOf(text As String, part As String) As Integer
        Return (text.Length - text.Replace(part, "").Length) \ part.Length
    End Function

#End Region

End Class
