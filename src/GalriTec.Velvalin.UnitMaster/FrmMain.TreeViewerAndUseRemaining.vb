' Drives the main form's unit-relationship viewer and its "use remaining" button. A search looks
' up unit master records either by an inbound ticket number or by a date range. It drops repeated
' self-referencing records and passes the rest to BuildTreeRoots, which groups them by inbound
' unit and grows each tree recursively through AddChildNodes. Clicking a node takes the number
' from its text and looks it up first in the ticket log and then as a Sage unit, each at five and
' then six digits, and opens the matching dialog. Changing the machine center saves the current
' production run first, and the use-remaining button adds an outbound tile holding the unused
' material summed across _unitMasters.
Imports DevExpress.XtraEditors
Imports RenleTro
Imports RenleTro.Velvalin.Core
Imports RenleTro.Logger
Imports RenleTro.Windows.Forms
Imports System.Text.RegularExpressions

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "Members"
    'System State
    Public Enum SysState
        ''' <summary>
        ''' States the form moves through; only Processing is set in this part of the class, through
        ''' SetState.
        ''' </summary>
        Startup
        WaitingForProductionRun
        Processing
        Summary
        Menu
        Fault
    End Enum


#End Region

    ''' <summary>
    ''' Acts only when the selected code differs from the configured one, so reselecting the current
    ''' center does nothing.
    ''' </summary>
    Private Sub cbMachineCenters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbMachineCenters.SelectedIndexChanged
        If Not (cbMachineCenters.SelectedItem = App.Configuration.MachineCenter) Then
            ' The production run is saved before the configuration changes, so it is stored under
            ' the machine center it was recorded on.
            SaveProductionRun()

            ' A blank selection skips the config write and the lookup but still reaches SetState
            ' below, leaving mMachineCenter as it was.
            If String.IsNullOrWhiteSpace(cbMachineCenters.SelectedItem.ToString) = False Then
                App.Configuration.MachineCenter = cbMachineCenters.SelectedItem.ToString
                App.Configuration.Write()

                ' Matches by MachineCode. If no entry in _machineCenters matches, mMachineCenter
                ' keeps its previous value; if several match, the last one wins.
                For Each station As MachineCenter In _machineCenters
                    If station.MachineCode = cbMachineCenters.SelectedItem.ToString Then

                        mMachineCenter = station

                    End If
                Next

            End If

            SetState(SysState.Processing)
        End If
    End Sub


    ''' <summary>
    ''' Accepts exactly five or six characters that are all digits: "12345" and "012345" pass, while
    ''' "1234", "1234567" and "12a45" fail.
    ''' </summary>
    Public Function IsFiveOrSixDigitNumber(ByVal input As String) As Boolean
        ' Check if the string is 5 or 6 characters long and completely numeric
        Try

            ' A null input throws here. The exception is caught and logged, and the function then
            ' ends without a Return, so it yields Boolean's default of False.
            If input.Length = 5 OrElse input.Length = 6 Then
                If input.All(AddressOf Char.IsDigit) Then
                    Return True
                End If
            End If
            Return False
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "Error validating ticket number", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' A non-blank ticket box searches by ticket number; a blank one searches by the date pickers
    ''' instead.
    ''' </summary>
    Private Sub OnSearchClick(sender As Object, e As EventArgs) Handles btnSearch.Click
        Try
            If String.IsNullOrWhiteSpace(txTicketNum.Text) = False Then

                'Check that the ticket num is between 5 and 6 digits
                If IsFiveOrSixDigitNumber(txTicketNum.Text) = True Then
                    'Try to get a match using the unit master table inbound records
                    Dim inresp As CoreUnitMasterResponse
                    ' The response comes back through the ByRef argument.
                    _coreClient.UnitMaster_GetByInboundUnit(txTicketNum.Text, inresp)
                    ' When the ticket lookup returns an error, the existing tree is left unchanged
                    ' and no message is shown.
                    If inresp.IsError = False Then
                        If inresp.UnitMasterList IsNot Nothing Then
                            If inresp.UnitMasterList.Count > 0 Then

                                Dim seenInboundUnits As New List(Of String)

                                Dim uniqueMasterList As New List(Of RenleTro.Velvalin.Core.UnitMaster)


                                ' Every record whose inbound and outbound units differ is kept. A
                                ' self-referencing record is kept only if its inbound unit has not
                                ' been added before: from (100,100), (100,200), (100,100), the
                                ' first two are kept and the third is dropped.
                                For Each master As RenleTro.Velvalin.Core.UnitMaster In inresp.UnitMasterList
                                    'Only add the relationship once if an item is unassigned or we havent used it before
                                    If master.InboundUnit <> master.OutboundUnit OrElse Not seenInboundUnits.Contains(master.InboundUnit) Then
                                        seenInboundUnits.Add(master.InboundUnit)
                                        uniqueMasterList.Add(master)
                                    End If
                                Next
                                ' BuildTreeRoots clears the tree itself, so no separate clear is
                                ' needed on this path.
                                BuildTreeRoots(uniqueMasterList)
                            Else
                                'No match, clear treeview and display error
                                treeUnitRelationships.Nodes.Clear()
                                BigMessageBox.Show(String.Format("Ticket number could not be found{0} {1}", Environment.NewLine, Environment.NewLine), "Ticket Not Found", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
                            End If
                        End If
                    End If
                Else
                    'Ticket invalid, reset treeview and display error
                    treeUnitRelationships.Nodes.Clear()
                    BigMessageBox.Show(String.Format("Ticket number is invalid{0} Ticket numbers should be 5 or 6 digits.{0}{1}", Environment.NewLine, Environment.NewLine), "Ticket Not Found", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
                End If
            Else
                ' Dates are truncated to midnight so the range covers whole days.
                Dim newStart As Date = dtpStartDate.Value.Date
                ' Ends one tick before the next midnight, so an end date of the 5th gives
                ' 23:59:59.9999999 on the 5th and includes everything that day.
                Dim newEnd As Date = dtpEndDate.Value.Date.AddDays(1).AddTicks(-1)

                Dim outresp As CoreUnitMasterResponse
                _coreClient.UnitMaster_GetByDateRange(newStart, newEnd, outresp)

                ' An error or a null list on the date path clears the tree without showing a
                ' message.
                If outresp.IsError = False AndAlso outresp.UnitMasterList IsNot Nothing Then
                    If outresp.UnitMasterList.Count > 0 Then

                        Dim seenInboundUnits As New List(Of String)

                        Dim uniqueMasterList As New List(Of RenleTro.Velvalin.Core.UnitMaster)


                        ' Same de-duplication as in the ticket-number search.
                        For Each master As RenleTro.Velvalin.Core.UnitMaster In outresp.UnitMasterList
                            'Only add the relationship once if an item is unassigned or we havent used it before
                            If master.InboundUnit <> master.OutboundUnit OrElse Not seenInboundUnits.Contains(master.InboundUnit) Then
                                seenInboundUnits.Add(master.InboundUnit)
                                uniqueMasterList.Add(master)
                            End If
                        Next

                        ' The output-process filter runs only on the date-range path and only
                        ' after de-duplication, so a filtered-out record still counts as seen.
                        If String.IsNullOrWhiteSpace(cbOutputProcess.SelectedItem) = False Then
                            ' Keeps only records whose OutputProcess equals the selected item.
                            uniqueMasterList = uniqueMasterList.Where(Function(master As RenleTro.Velvalin.Core.UnitMaster) master.OutputProcess = cbOutputProcess.SelectedItem).ToList
                        End If

                        BuildTreeRoots(uniqueMasterList)

                    Else
                        treeUnitRelationships.Nodes.Clear()
                        BigMessageBox.Show(String.Format("Ticket number could not be found{0} {1}", Environment.NewLine, Environment.NewLine), "Ticket Not Found", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)

                    End If
                Else
                    treeUnitRelationships.Nodes.Clear()

                End If
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Exception, "Ticket search failed:", ex.Message & Environment.NewLine & ex.ToString)

        End Try
    End Sub


    ''' <summary>
    ''' The Bounds check limits the action to left clicks on the node's label itself, not on the
    ''' blank row area beside it.
    ''' </summary>
    Private Sub OnTicketNodeClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles treeUnitRelationships.NodeMouseClick
        Dim tckresp As CoreTicketLogResponse
        Try

            If e.Button = MouseButtons.Left AndAlso e.Node.Bounds.Contains(e.Location) Then
                ' Get the text of the clicked node
                Dim nodeText As String = e.Node.Text

                ' Use a Regex to match only the first numeric part
                Dim numberRegex As New Regex("\d+")
                ' Takes the first run of digits, so "Inbound Unit: 00123" gives "00123".
                Dim numberMatch As Match = numberRegex.Match(nodeText)

                ' A node whose text has no digits does nothing. A digit run too long for Integer
                ' makes Integer.Parse throw, and the exception is caught and logged.
                If numberMatch.Success Then
                    ' Convert the numeric part to an integer to remove leading zeros
                    nodeText = Integer.Parse(numberMatch.Value).ToString()

                    ' Pad to 5
                    nodeText = nodeText.PadLeft(5, "0")

                    ' First lookup uses the five-digit form, for example "123" becomes "00123".
                    _coreClient.TicketLog_GetByLabelNum(nodeText, tckresp)
                    If tckresp.IsError = False AndAlso tckresp.TicketResponse IsNot Nothing Then

                        'Open Windows subfunctions
                        Using ticketForm As New FrmTicket(Me, tckresp.TicketResponse, True, True, True, Nothing, False)

                            ' A label is printed only when the ticket dialog is closed with OK;
                            ' either way the method returns here without trying the other lookups.
                            If ticketForm.ShowDialog = DialogResult.OK Then
                                Dim labelFormat As String = BuildVelvalinLabel(tckresp.TicketResponse)
                                _printerControl.SendLabelFormat(labelFormat)
                            End If

                            Exit Sub
                        End Using
                    End If

                    'Pad to 6
                    nodeText = nodeText.PadLeft(6, "0")

                    ' Padding the five-digit string to six gives "000123" for 123. Values that
                    ' already have five or more digits are unchanged by this padding.
                    _coreClient.TicketLog_GetByLabelNum(nodeText, tckresp)
                    If tckresp.IsError = False AndAlso tckresp.TicketResponse IsNot Nothing Then

                        'Open Windows subfunctions
                        Using ticketForm As New FrmTicket(Me, tckresp.TicketResponse, True, True, True, Nothing, False)
                            If ticketForm.ShowDialog = DialogResult.OK Then
                                Dim labelFormat As String = BuildVelvalinLabel(tckresp.TicketResponse)
                                _printerControl.SendLabelFormat(labelFormat)
                            End If

                            Exit Sub
                        End Using
                    End If
                    ' Rebuilt from the original match because nodeText now holds the six-digit
                    ' form.
                    nodeText = Integer.Parse(numberMatch.Value).ToString()

                    ' Pad to 5
                    nodeText = nodeText.PadLeft(5, "0")
                    ' The Sage lookup succeeds only when the call returns True and the list has at
                    ' least one entry; only the first entry is used.
                    Dim sageresp As CoreSageUnitMasterResponse = Nothing


                    'Check for sage unit
                    If _coreClient.SageUnitMaster_GetByUnitID(nodeText, sageresp) = True Then

                        If sageresp.SageUnitMasterList IsNot Nothing AndAlso sageresp.SageUnitMasterList.Count > 0 Then

                            Dim sageUnit As SageUnitMaster = sageresp.SageUnitMasterList(0)

                            ' Opens the input form for the first Sage unit found, then returns
                            ' whatever the dialog result.
                            Using frmNewInput As New FrmInput(nodeText, sageUnit, True, True)

                                frmNewInput.ShowDialog()
                                Exit Sub

                            End Using
                        End If
                    End If
                    'Pad to 6
                    nodeText = nodeText.PadLeft(6, "0")
                    ' Cleared so that data from the five-digit Sage attempt cannot satisfy the
                    ' six-digit check.
                    sageresp = Nothing

                    'Check for sage unit
                    If _coreClient.SageUnitMaster_GetByUnitID(nodeText, sageresp) = True Then

                        If sageresp.SageUnitMasterList IsNot Nothing AndAlso sageresp.SageUnitMasterList.Count > 0 Then

                            Dim sageUnit As SageUnitMaster = sageresp.SageUnitMasterList(0)

                            Using frmNewInput As New FrmInput(nodeText, sageUnit, True, True)

                                frmNewInput.ShowDialog()
                                Exit Sub

                            End Using

                        End If
                    End If
                    ' Shown only after all four lookups fail. It reports the six-digit number and
                    ' the error message from the last ticket-log lookup.
                    BigMessageBox.Show("Ticket number " & nodeText & " could not be found in the velvalin workflow database or in sage" & vbCrLf & "Error :" & tckresp.ErrMsg & ".", "Ticket Not Found", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, 0)

                End If
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Exception, "Failed to fetch ticket:", ex.Message & Environment.NewLine & ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Builds one root per self-referencing record (inbound equal to outbound). Other records are
    ''' used only as edges reached from those roots.
    ''' </summary>
    Private Sub BuildTreeRoots(unitMasters As List(Of RenleTro.Velvalin.Core.UnitMaster))
        Try
            ' Clear existing nodes in the TreeView before building a new graph
            treeUnitRelationships.Nodes.Clear()

            ' A dictionary to store adjacency list, where the key is the InboundUnit,
            ' and the value is a list of connected UnitMasters (outbound relationships)
            Dim adjacencyList As New Dictionary(Of Long, List(Of RenleTro.Velvalin.Core.UnitMaster))

            ' Populate the adjacency list from the input unit masters
            For Each master As RenleTro.Velvalin.Core.UnitMaster In unitMasters
                ' Keys are Long, so this value is converted when used as a key, and "00123" and
                ' "123" reach the same entry.
                Dim normalizedInboundUnit As String = master.InboundUnit

                ' Add an empty list for the normalized InboundUnit if it doesn't already exist in the dictionary
                If Not adjacencyList.ContainsKey(normalizedInboundUnit) And Not adjacencyList.ContainsKey(normalizedInboundUnit.TrimStart("0"c)) Then
                    ' Groups every record under its inbound unit, so an inbound unit with two
                    ' outbound records gets a list of two.
                    adjacencyList(normalizedInboundUnit) = New List(Of RenleTro.Velvalin.Core.UnitMaster)
                End If

                ' Add the current UnitMaster to the list of connected units for the normalized InboundUnit
                adjacencyList(normalizedInboundUnit).Add(master)

            Next

            'Loop through every unitmaster whose inbound == outbound. This means its the head of the graph, we traverse from it
            For Each master As RenleTro.Velvalin.Core.UnitMaster In unitMasters.Where(Function(u) u.InboundUnit = u.OutboundUnit)
                Dim headInboundUnit As String = master.InboundUnit
                Dim headOutboundUnit As String = master.OutboundUnit

                ' The node key and caption use the head's inbound unit as stored, without the D5
                ' padding applied to child nodes.
                Dim rootNode = treeUnitRelationships.Nodes.Add(headInboundUnit, $"Inbound Unit: {headInboundUnit}")

                ' Recursively build the tree starting from the outbound unit for the head node
                AddChildNodes(rootNode, headOutboundUnit, adjacencyList, New HashSet(Of Long))
            Next


        Catch ex As Exception
            ' An exception stops building but keeps any nodes already added.
            AppLogger.LogMsg(LogLevel.Exception, "Exception Building Unit Master Graph :", ex.Message & Environment.NewLine & ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Depth-first walk. visitedInboundUnits is shared across the whole recursion under one root,
    ''' so each unit is added at most once per tree, which also ends cycles such as 100 to 200 to
    ''' 100.
    ''' </summary>
    Private Sub AddChildNodes(parentNode As TreeNode, currentInboundUnit As Long, adjacencyList As Dictionary(Of Long, List(Of RenleTro.Velvalin.Core.UnitMaster)), visitedInboundUnits As HashSet(Of Long))
        Try
            ' Check if the current InboundUnit has any outgoing connections
            If adjacencyList.ContainsKey(currentInboundUnit) Then
                ' Process each UnitMaster in the adjacency list for the current InboundUnit
                For Each master As RenleTro.Velvalin.Core.UnitMaster In adjacencyList(currentInboundUnit)
                    ' Normalize both InboundUnit and OutboundUnit for consistent formatting
                    Dim normalizedInboundUnit As String = master.InboundUnit
                    ' These raw values stay in use if the D5 formatting below throws.
                    Dim nextInboundUnit As String = master.OutboundUnit

                    Try
                        ' D5 pads an integer to five digits, so 123 becomes "00123" while 1234567
                        ' stays "1234567".
                        normalizedInboundUnit = master.InboundUnit.ToString("D5")
                        ' Padding both sides in the same way keeps the inequality check below
                        ' consistent for self-referencing records.
                        nextInboundUnit = master.OutboundUnit.ToString("D5")
                    Catch ex As Exception

                    End Try


                    ' Only proceed if the nextInboundUnit hasn't been visited (to prevent cycles) and is not the same as the current InboundUnit
                    If Not visitedInboundUnits.Contains(nextInboundUnit) AndAlso normalizedInboundUnit <> nextInboundUnit Then
                        ' Mark the nextInboundUnit as visited to avoid infinite loops
                        visitedInboundUnits.Add(nextInboundUnit)

                        ' Create a child TreeNode for the next InboundUnit
                        Dim childNode As TreeNode = parentNode.Nodes.Add(nextInboundUnit, $"Inbound Unit: {nextInboundUnit}")

                        ' Recursively build the tree for the next InboundUnit
                        AddChildNodes(childNode, nextInboundUnit, adjacencyList, visitedInboundUnits)
                    End If
                Next
            End If
        Catch ex As Exception
            ' A failure here is logged and abandons only this branch; sibling branches in the
            ' caller's loop continue.
            AppLogger.LogMsg(LogLevel.Exception, "Exception Building UnitMaster Relationship Graph :", ex.Message & Environment.NewLine & ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Passes the raw barcode text to ProcessScannedUnit unchanged.
    ''' </summary>
    Private Sub OnScanButtonClick(sender As Object, e As EventArgs) Handles btnBarcode.Click
        ProcessScannedUnit(teBarcode.Text)
    End Sub

    Private Sub btnUseRemaining_Click(sender As Object, e As EventArgs) Handles btnUseRemaining.Click
        Try
            Dim ticketchosen As Boolean = False
            Dim ticketNumChosen As String = ""
            ' Takes the text of the first tile in tgInbound, if there is one; an empty tile group
            ' leaves ticketchosen False.
            For Each inboundtile As TileItem In tgInbound.Items
                ticketNumChosen = inboundtile.Text
                ticketchosen = True
                Exit For
            Next

            If ticketchosen = False Then
                BigMessageBox.Show(String.Format("Choose a tile in the '{0}' Section Before Adding Outbound Units", mMachineCenter.InputQuantityUnit), "No ticket chosen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
                Exit Sub
            Else
                ' Resets the shared MaterialAmtLeft field and recomputes it as the sum of
                ' UnusedMaterialAmt over every record in _unitMasters.
                MaterialAmtLeft = 0
                For Each master As RenleTro.Velvalin.Core.UnitMaster In _unitMasters
                    MaterialAmtLeft += master.UnusedMaterialAmt
                Next

                ' A total of zero or less stops here, for example unused amounts of 5 and -5.
                If MaterialAmtLeft <= 0 Then
                    BigMessageBox.Show(String.Format("The selected Unit Master info has no outbound amount to use. Choose shipped amount to send shipped PCs in the {0} section.", mMachineCenter.InputQuantityUnit), "No outbound qty", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
                    Exit Sub
                Else
                    Dim ticketresp As CoreTicketLogResponse = Nothing
                    ' The label is looked up by the tile text exactly, with no padding.
                    _coreClient.TicketLog_GetByLabelNum(ticketNumChosen, ticketresp)

                    ' A null ticketresp here throws, and the outer handler logs it.
                    Dim VelvalinTicket As VelvalinLabel = ticketresp.TicketResponse

                    If VelvalinTicket Is Nothing Then
                        BigMessageBox.Show(String.Format("Error fetching input ticket data for Unit Master: {0}", ticketNumChosen), "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
                        Exit Sub
                    End If


                    ' Only machine centers B42 and B43 ask for a piece count, which is written to
                    ' the ticket's PC field.
                    If mMachineCenter.MachineCode = "B42" Or mMachineCenter.MachineCode = "B43" Then

                        Try
                            Using pcsForm As New FrmEnterPcs()
                                If pcsForm.ShowDialog() = DialogResult.OK Then

                                    Dim numPCs As Integer = pcsForm.UserInput
                                    ' PC is written before the count is checked, but every path
                                    ' that follows a non-positive count or a cancelled dialog
                                    ' exits without adding a tile.
                                    VelvalinTicket.PC = numPCs.ToString()
                                    If numPCs > 0 Then

                                    Else
                                        BigMessageBox.Show("Invalid or No PCs Entered.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
                                        Exit Sub
                                    End If
                                Else
                                    Exit Sub
                                End If
                            End Using
                        Catch ex As Exception
                            ' An exception while the piece-count dialog is open or being read is
                            ' reported as a missing count, and no tile is added.
                            BigMessageBox.Show("No PCs Number Specified", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0)
                            Exit Sub
                        End Try

                    End If

                    ' The ticket is reused as the outbound label with its label number cleared and
                    ' both center fields set to the current machine code.
                    VelvalinTicket.LabelNum = ""

                    VelvalinTicket.MachineCenter = mMachineCenter.MachineCode
                    VelvalinTicket.WorkCenter = mMachineCenter.MachineCode

                    ' Only LF, TOTAL_LF and BF output units add a tile, with the remaining amount
                    ' written to the field that matches the unit. Any other unit adds no tile and
                    ' clicks none.
                    If mMachineCenter.OutputQuantityUnit = "LF" Or mMachineCenter.OutputQuantityUnit = "TOTAL_LF" Then

                        ' For example, unused amounts of 120 and 30 give LF "150" and a tile
                        ' captioned "150 LF".
                        VelvalinTicket.LF = MaterialAmtLeft.ToString
                        AddOutboundTile(VelvalinTicket.LF & " " & mMachineCenter.OutputQuantityUnit, VelvalinTicket, False)

                    ElseIf mMachineCenter.OutputQuantityUnit = "BF" Then

                        VelvalinTicket.BF = MaterialAmtLeft.ToString
                        AddOutboundTile(VelvalinTicket.BF & " " & mMachineCenter.OutputQuantityUnit, VelvalinTicket, False)

                    Else
                        Exit Sub
                    End If

                    ' The flag is True only while the programmatic click below runs, then returns
                    ' to False.
                    _isInternalTileClick = True

                    ' Clicks the last tile in tgOutbound; an empty group would throw here, and the
                    ' outer handler logs it.
                    tgOutbound.Items((tgOutbound.Items.Count - 1)).PerformItemClick()

                    ' If the click throws, this reset is skipped and the flag stays True.
                    _isInternalTileClick = False

                End If

            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Exception, "Failed to Fetch the Nested Ticket Data :", ex.Message & Environment.NewLine & ex.ToString)
        End Try
    End Sub


End Class
