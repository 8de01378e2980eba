Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports GalriTec.Velvalin.UnitMaster
Imports Newtonsoft.Json.Linq
Imports RenleTro.Velvalin.Core

''' <summary>The tree viewer and the options.</summary>
Public Class TreeOptionsTests

    <Fact>
    Public Sub Tree_viewer_finds_a_scanned_ticket_prints_a_node_and_returns_to_the_run()
        Using station As New TestStation()
            Dim form = station.Form
            form.btnStartProductionRun.PerformClick()
            TestStation.WaitUntil(Function() form.btnCreateOutbound.Visible, "processing view")

            form.btnMenu.PerformClick()
            form.mnuTreeViewer.PerformClick()
            Assert.Same(form.tbpTreeViewer, form.TabControlMain.SelectedTabPage)
            Assert.Equal({"", "B42", "B43", "EJ Ripsaw", "B44"}, form.cbOutputProcess.Items.Cast(Of String)())

            ' A scan while the tree page shows only fills the ticket box.
            Using scanner As New TcpClient()
                scanner.Connect(IPAddress.Loopback, station.ScannerPort)
                Dim line = Text.Encoding.ASCII.GetBytes("100201" & vbLf)
                scanner.GetStream().Write(line, 0, line.Length)
                TestStation.WaitUntil(Function() form.txTicketNum.Text = "100201", "scan in the ticket box")
            End Using
            form.btnSearch.PerformClick()

            Assert.Equal({"Inbound Unit: 100201"}, NodeTexts(form.treeUnitRelationships.Nodes))
            Dim child = form.treeUnitRelationships.Nodes(0).Nodes(0)
            Assert.Equal("Inbound Unit: 100203", child.Text)

            ' The node's ticket opens; OK prints it.
            TestStation.WithDialogs(Sub() ClickNode(form, child), TestStation.Click("btnOk"))
            TestStation.WaitUntil(Function() station.Labels().Length = 1, "label printed")
            Assert.Contains("100203", station.Labels()(0))

            form.btnExitTreeView.PerformClick()
            Assert.Same(form.tbpInboundOutbound, form.TabControlMain.SelectedTabPage)
            Assert.True(form.btnCreateOutbound.Visible)
            Assert.False(form.btnExitTreeView.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Options_after_the_password_restart_the_printer_and_bridge_and_refill_the_centers()
        Using station As New TestStation()
            Dim form = station.Form
            Dim oldPrinter = station.Field("_printerControl")
            Dim oldCore = station.Field("_coreClient")
            Dim printerAddress = App.Configuration.Printer_IP_Address.Replace("127.0.0.1", "localhost")

            TestStation.WithDialogs(Sub() form.mnuOptions.PerformClick(),
                Sub(f)
                    TestStation.Find(Of TextBox)(f, "txtPassword").Text = "secret"
                    TestStation.Click("btnOk")(f)
                End Sub,
                Sub(f)
                    TestStation.Find(Of TextBox)(f, "txtPrinterIPAddress").Text = printerAddress
                    TestStation.Find(Of TextBox)(f, "txtAllowedMachineCenters").Text = "B42,B43"
                    TestStation.Click("btnOk")(f)
                End Sub)

            Dim settings = JObject.Parse(File.ReadAllText(Path.Combine(station.Folder, "settings.json")))
            Assert.Equal(printerAddress, settings("Printer_IP_Address").ToString())
            Assert.Equal({"B42", "B43"}, form.cbMachineCenters.Items.Cast(Of String)())
            TestStation.WaitUntil(Function() station.Field("_printerControl") IsNot oldPrinter AndAlso
                                      station.Field("_printerControl").IsConnected, "printer control restarted")
            TestStation.WaitUntil(Function() station.Field("_coreClient") IsNot oldCore AndAlso
                                      form.lblCoreStatus.Text = "Connected", "bridge reconnected")
        End Using
    End Sub

    <Fact>
    Public Sub Search_by_date_range_keeps_the_whole_last_day_and_the_chosen_output_process()
        Using station As New TestStation()
            Dim form = station.Form
            Dim core As CoreClientControl = station.Field("_coreClient")
            ' 300001 went into 300002 (made on B43); 300003 was made the day after the range.
            For Each um In {Unit(300001, 300001, "B42", #1/10/2030 10:00#), Unit(300002, 300002, "B43", #1/12/2030 23:30#),
                            Unit(300001, 300002, "B43", #1/12/2030 23:30#), Unit(300003, 300003, "B42", #1/13/2030 00:30#),
                            Unit(55501, 55501, "B43", #1/11/2030 09:00#)}
                Dim resp As CoreResponse = Nothing
                Assert.True(core.UnitMaster_Insert(um, resp))
            Next
            form.mnuTreeViewer.PerformClick()
            form.dtpStartDate.Value = #1/10/2030 15:00#
            form.dtpEndDate.Value = #1/12/2030 08:00#

            Dim search = Function(process As String) As String()
                             form.cbOutputProcess.SelectedItem = process
                             form.btnSearch.PerformClick()
                             Return form.treeUnitRelationships.Nodes.Cast(Of TreeNode)().
                                 Select(Function(n) n.Name & "(" & String.Join(",", n.Nodes.Cast(Of TreeNode)().Select(Function(c) c.Name)) & ")").ToArray()
                         End Function
            Assert.Equal({"300001(300002)", "300002()", "55501()"}, search(""))
            Assert.Equal({"300002()", "55501()"}, search("B43"))
            Assert.Equal({"300001()"}, search("B42"))

            ' A node known only as a purchased lot opens the lot view, with nothing to confirm.
            Dim okShown As Boolean = True
            search("B43")
            TestStation.WithDialogs(Sub() ClickNode(form, form.treeUnitRelationships.Nodes(1)),
                Sub(f)
                    okShown = TestStation.Find(Of Button)(f, "btnOk").Visible
                    Assert.IsType(Of FrmInput)(f)
                    TestStation.Click("btnCancel")(f)
                End Sub)
            Assert.False(okShown)

            ' A ticket number that is not 5 or 6 digits is refused and clears the tree.
            form.txTicketNum.Text = "1234"
            Dim message As String = Nothing
            TestStation.WithDialogs(Sub() form.btnSearch.PerformClick(),
                Sub(f)
                    message = TestStation.DialogText(f)
                    TestStation.Click("btnOK")(f)
                End Sub)
            Assert.Contains("Ticket number is invalid", message)
            Assert.Equal(0, form.treeUnitRelationships.Nodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Tree_follows_each_head_through_a_cycle_once()
        Using station As New TestStation()
            ' 400001 went into 400002, which went back into 400001 and on into 400003.
            station.Invoke("BuildTreeRoots", New List(Of RenleTro.Velvalin.Core.UnitMaster) From {
                Unit(400001, 400001, "B42", Now), Unit(400001, 400002, "B42", Now),
                Unit(400002, 400001, "B42", Now), Unit(400002, 400003, "B42", Now), Unit(400005, 400005, "B42", Now)})

            Dim tree = station.Form.treeUnitRelationships
            Assert.Equal({"Inbound Unit: 400001", "Inbound Unit: 400005"}, NodeTexts(tree.Nodes))
            Dim second = tree.Nodes(0).Nodes.Cast(Of TreeNode)().Single()
            Assert.Equal("400002", second.Name)
            Assert.Equal({"Inbound Unit: 400001", "Inbound Unit: 400003"}, NodeTexts(second.Nodes))
            Assert.Equal(0, second.Nodes(0).Nodes.Count + second.Nodes(1).Nodes.Count + tree.Nodes(1).Nodes.Count)
        End Using
    End Sub

    <Theory>
    <InlineData("wrong", False)>
    <InlineData(Nothing, True)>
    Public Sub Password_check_refuses_a_wrong_password_and_tells_a_cancel_apart(typed As String, cancelled As Boolean)
        Using station As New TestStation()
            Dim args As Object() = {App.Configuration.InstalledResourceCode, False}
            Dim result As Object = Nothing
            Dim warning As String = Nothing
            Dim answerPassword As Action(Of Form) =
                Sub(f)
                    If typed Is Nothing Then
                        TestStation.Click("btnCancel")(f)
                    Else
                        TestStation.Find(Of TextBox)(f, "txtPassword").Text = typed
                        TestStation.Click("btnOk")(f)
                    End If
                End Sub
            Dim answerWarning As Action(Of Form) = Sub(f)
                                                       warning = f.Text
                                                       f.DialogResult = DialogResult.OK
                                                   End Sub
            TestStation.WithDialogs(Sub() result = station.Invoke("CheckPasswordEntry", args),
                                    If(cancelled, {answerPassword}, {answerPassword, answerWarning}))
            Assert.False(CBool(result))
            Assert.Equal(cancelled, CBool(args(1)))
            Assert.Equal(If(cancelled, Nothing, "Invalid Password"), warning)
        End Using
    End Sub

    Private Shared Function Unit(inbound As Long, outbound As Long, process As String, stamp As Date) As RenleTro.Velvalin.Core.UnitMaster
        Return New RenleTro.Velvalin.Core.UnitMaster("RUN 9", inbound, outbound, 0D, 0D, "", 0, "BF", "", 0, process, "", "") With {.TimeStamp = stamp}
    End Function

    ''' <summary>Clicks a node as the mouse does: left button, inside the node's bounds.</summary>
    Private Shared Sub ClickNode(form As FrmMain, node As TreeNode)
        Dim b = node.Bounds
        Dim args As New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, b.X + b.Width \ 2, b.Y + b.Height \ 2)
        GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form.treeUnitRelationships, {args})
    End Sub

    Private Shared Function NodeTexts(nodes As TreeNodeCollection) As String()
        Return nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
    End Function

End Class
