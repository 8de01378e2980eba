' Handles the main form's lifetime and its inbound and outbound tiles. On load it sets up file
' logging, restores the window, creates empty unit lists and enters the startup state. On closing
' it writes the current production run to the core service before the core connection, printer,
' barcode engine and repeater are shut down, and once closed it saves the window state.
' SaveProductionRun turns _unitMasters and OutboundUnitCodes into comma-wrapped unit strings,
' updates the current run, then writes the same lists under the other machine center of a fixed
' pair, creating a run there when that one is closed. AddInboundTile builds tiles whose first
' element is the unit number and second the description, and UpdateInboundTile depends on that
' layout when it finds a tile by title.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors
Imports RenleTro.Velvalin.Core
Imports RenleTro.Windows.Forms
Imports RenleTro.Logger

Partial Public Class FrmMain
    Inherits Form

    ' * * * public variables * * *


#Region "     * * * private variables * * * "


#End Region

    ' * * * private events * * *

#Region "Private Events"

    ''' <summary>
    ''' The lists are created before SetState(SysState.Startup), so they exist, empty, when startup
    ''' begins. Any exception during startup is logged at error level and not rethrown, so the form
    ''' still opens.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)

        ' Setup the logger BEFORE we do anything else
        If App.Configuration.VerboseLoggingEnabled Then
            AppLogger.Add(New FileLogger(LogLevel.Debug))
        Else
            AppLogger.Add(New FileLogger(LogLevel.Important))
        End If

        MyBase.OnLoad(e)

        ' Restores what SaveWindowState stores in OnFormClosed.
        RestoreWindowState()

        _unitMasters = New List(Of RenleTro.Velvalin.Core.UnitMaster)
        OutboundUnitCodes = New List(Of String)
        InboundUnitCodes = New List(Of String)

        Try
            ActivityLogger.Log("* * * startup * * *")

            ' setup which log levels we want to see
            If App.Configuration.VerboseLoggingEnabled Then
                AppLogger.Add(New FileLogger(LogLevel.Trace))
            Else
                AppLogger.Add(New FileLogger(LogLevel.Important))
            End If


            ' Enter Startup
            SetState(SysState.Startup)

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Errors, "COAT. UnitMaster unhandled exception in Startup. ErrMsg {0}", ex.Message & " Ex:" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the current unit lists into _productionRun and sends it through _coreClient, but only
    ''' when CoreAuthenticated is true and a run is loaded. Service errors are shown to the operator
    ''' in a BigMessageBox and are not thrown.
    ''' </summary>
    Private Function SaveProductionRun()

        Dim InboundUnits As String
        Dim OutboundUnits As String


        ' When _unitMasters is Nothing, InboundUnits stays Nothing, and when it is empty it
        ' becomes "". Otherwise each inbound unit, with leading zeros stripped, gets a leading
        ' comma and one comma closes the list, so units 00123 and 045 give ",123,45,".
        If Not _unitMasters Is Nothing Then
            If _unitMasters.Count > 0 Then
                Dim strInbound As String

                For Each Um As RenleTro.Velvalin.Core.UnitMaster In _unitMasters
                    strInbound &= "," & Um.InboundUnit.TrimStart("0")
                Next


                InboundUnits = strInbound & ","

            Else
                InboundUnits = ""
            End If
        End If

        ' Builds OutboundUnits from OutboundUnitCodes in the same comma-wrapped format, with the
        ' same Nothing and empty cases.
        If Not OutboundUnitCodes Is Nothing Then
            If OutboundUnitCodes.Count > 0 Then
                Dim strOutbound As String

                For Each str As String In OutboundUnitCodes
                    strOutbound &= "," & str.TrimStart("0")
                Next

                OutboundUnits = strOutbound & ","

            Else
                OutboundUnits = ""
            End If
        End If


        If CoreAuthenticated Then

            If Not _productionRun Is Nothing Then

                _productionRun.InboundUnits = InboundUnits
                _productionRun.OutboundUnits = OutboundUnits
                ' The saved copies receive the same strings as the live unit fields.
                _productionRun.SavedInboundUnits = InboundUnits
                _productionRun.SavedOutboundUnits = OutboundUnits

                _productionRun.Status = "A"
                _productionRun.TimeStamp = DateTime.Now

                ' An unset close date, either Nothing or DateTime.MinValue, is replaced with the
                ' fixed date below before the update is sent.
                If _productionRun.CloseDate = DateTime.MinValue OrElse _productionRun.CloseDate Is Nothing Then
                    _productionRun.CloseDate = New Date(1901, 1, 1)
                End If

                Dim updateResponse As CoreResponse

                ' updateResponse is filled by this call and is reused for the paired update
                ' further down.
                _coreClient.ProductionRunMaster_Update(_productionRun, updateResponse)

                If updateResponse.IsError Then
                    BigMessageBox.Show("COAT. Error updating database record. ProdRun: " & _productionRun.ProdRun & " MachineID: " & App.Configuration.MachineID & " Err: " & updateResponse.ErrMsg, "Update Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                End If


                ' create a new prodrun and insert into database.
                If _productionRun.MachineCenter = "IJf9MW1JpMa5VFlGB1aT3g==" Or _productionRun.MachineCenter = "+n8Kua/eBL860zPndCDovQ==" Then
                    If _productionRun.MachineCenter = "IJf9MW1JpMa5VFlGB1aT3g==" Then
                        _productionRun.MachineCenter = "+n8Kua/eBL860zPndCDovQ=="


                        Dim linkedRunsResponse As CoreProductionRunMasterResponse
                        linkedRunsResponse = Nothing
                        Dim savedProdRun As String
                        savedProdRun = _productionRun.ProdRun

                        ' Fetches the runs for the paired code on this machine. Only the first
                        ' entry of the returned list is consulted.
                        _coreClient.ProductionRunMaster_GetByMachineCenterAndMachineID("+n8Kua/eBL860zPndCDovQ==", App.Configuration.MachineID, linkedRunsResponse)

                        ' If the lookup fails or returns no runs, ProdRun stays unchanged. The
                        ' update below then writes the unit lists under the paired code with this
                        ' run's own ProdRun.
                        If Not linkedRunsResponse.IsError AndAlso Not linkedRunsResponse.ProductionRunList Is Nothing AndAlso linkedRunsResponse.ProductionRunList.Count > 0 Then
                            ' A paired run that is not Closed is reused by taking its ProdRun. A
                            ' closed one leads to a new run being inserted.
                            If Not linkedRunsResponse.ProductionRunList(0).Status = "Closed" Then
                                _productionRun.ProdRun = linkedRunsResponse.ProductionRunList(0).ProdRun
                            Else

                                Dim newRun As New ProductionRunMaster

                                If linkedRunsResponse.ProductionRunList Is Nothing OrElse linkedRunsResponse.ProductionRunList.Count = 0 Then
                                    newRun = New ProductionRunMaster With {.ProdRun = "UM001", .MachineID = App.Configuration.MachineID, .MachineCenter = _productionRun.MachineCenter, .StationName = "", .InboundUnits = "", .OutboundUnits = "", .OpenDate = DateTime.Now}
                                    newRun.CloseDate = Nothing
                                    newRun.Status = "Active"
                                    newRun.InputMaterial = 0
                                    newRun.OutputMaterial = 0
                                    newRun.SavedInboundUnits = ""
                                    newRun.SavedOutboundUnits = ""

                                    newRun.MaterialUM = mMachineCenter.InputQuantityUnit
                                    newRun.ProductSize = ""

                                    newRun.TimeStamp = DateTime.Now
                                Else
                                    Dim nextRunNumber As Integer
                                    ' Keeps only the digits of the first listed run and adds one.
                                    ' UM041 gives 041, and 41 + 1 = 42, so the new run is UM42 and
                                    ' leading zeros are not carried over.
                                    nextRunNumber = Convert.ToInt32(Regex.Replace(linkedRunsResponse.ProductionRunList(0).ProdRun, "[^0-9]", "")) + 1
                                    newRun = New ProductionRunMaster With {.ProdRun = "UM" & nextRunNumber.ToString, .MachineID = App.Configuration.MachineID, .MachineCenter = _productionRun.MachineCenter, .StationName = "", .InboundUnits = "", .OutboundUnits = "", .OpenDate = DateTime.Now}
                                    newRun.CloseDate = Nothing
                                    newRun.Status = "Active"
                                    newRun.InputMaterial = 0
                                    newRun.OutputMaterial = 0
                                    newRun.SavedInboundUnits = ""
                                    newRun.SavedOutboundUnits = ""

                                    newRun.MaterialUM = mMachineCenter.InputQuantityUnit
                                    newRun.ProductSize = ""

                                    newRun.TimeStamp = DateTime.Now
                                End If

                                Dim insertResponse As CoreResponse

                                ' The insert result only decides between the error box and the
                                ' label text. ProdRun is switched to the new run number either
                                ' way.
                                _coreClient.ProductionRunMaster_Insert(newRun, insertResponse)

                                If insertResponse.IsError Then
                                    BigMessageBox.Show("COAT. Error inserting database record. ProdRun: " & newRun.ProdRun & " MachineID: " & App.Configuration.MachineID & " Err: " & insertResponse.ErrMsg, "Insert Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                                Else
                                    lblProductionRun.Text = "Production Run: " & newRun.ProdRun
                                End If

                                _productionRun.ProdRun = newRun.ProdRun

                            End If


                        End If

                        ' Sends the same unit lists, status and close date under the paired code
                        ' and the ProdRun chosen above.
                        _coreClient.ProductionRunMaster_Update(_productionRun, updateResponse)

                        If updateResponse.IsError Then
                            BigMessageBox.Show("COAT. Error updating database record. ProdRun: " & _productionRun.ProdRun & " MachineID: " & App.Configuration.MachineID & " Err: " & updateResponse.ErrMsg, "Update Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                        End If

                        ' Puts back the run number and code taken before the switch, so the
                        ' caller's object is unchanged in these two fields.
                        _productionRun.ProdRun = savedProdRun
                        _productionRun.MachineCenter = "IJf9MW1JpMa5VFlGB1aT3g=="

                    ElseIf (_productionRun.MachineCenter = "+n8Kua/eBL860zPndCDovQ==") Then
                        ' Mirror of the branch above, with the two codes swapped.
                        _productionRun.MachineCenter = "IJf9MW1JpMa5VFlGB1aT3g=="

                        Dim linkedRunsResponse As CoreProductionRunMasterResponse
                        linkedRunsResponse = Nothing
                        Dim savedProdRun As String
                        savedProdRun = _productionRun.ProdRun
                        ' Looks up the runs of the paired code on this machine; only the first
                        ' entry is used, as above.
                        _coreClient.ProductionRunMaster_GetByMachineCenterAndMachineID("IJf9MW1JpMa5VFlGB1aT3g==", App.Configuration.MachineID, linkedRunsResponse)

                        If Not linkedRunsResponse.IsError AndAlso Not linkedRunsResponse.ProductionRunList Is Nothing AndAlso linkedRunsResponse.ProductionRunList.Count > 0 Then
                            If Not linkedRunsResponse.ProductionRunList(0).Status = "Closed" Then
                                _productionRun.ProdRun = linkedRunsResponse.ProductionRunList(0).ProdRun
                            Else

                                Dim newRun As New ProductionRunMaster

                                If linkedRunsResponse.ProductionRunList Is Nothing OrElse linkedRunsResponse.ProductionRunList.Count = 0 Then
                                    newRun = New ProductionRunMaster With {.ProdRun = "UM001", .MachineID = App.Configuration.MachineID, .MachineCenter = _productionRun.MachineCenter, .StationName = "", .InboundUnits = "", .OutboundUnits = "", .OpenDate = DateTime.Now}
                                    newRun.CloseDate = Nothing
                                    newRun.Status = "Active"
                                    newRun.InputMaterial = 0
                                    newRun.OutputMaterial = 0
                                    newRun.SavedInboundUnits = ""
                                    newRun.SavedOutboundUnits = ""

                                    newRun.MaterialUM = mMachineCenter.InputQuantityUnit
                                    newRun.ProductSize = ""

                                    newRun.TimeStamp = DateTime.Now
                                Else
                                    Dim nextRunNumber As Integer
                                    ' Same numbering as the other branch: the digits of the first
                                    ' listed run plus one, prefixed with UM.
                                    nextRunNumber = Convert.ToInt32(Regex.Replace(linkedRunsResponse.ProductionRunList(0).ProdRun, "[^0-9]", "")) + 1
                                    newRun = New ProductionRunMaster With {.ProdRun = "UM" & nextRunNumber.ToString, .MachineID = App.Configuration.MachineID, .MachineCenter = _productionRun.MachineCenter, .StationName = "", .InboundUnits = "", .OutboundUnits = "", .OpenDate = DateTime.Now}
                                    newRun.CloseDate = Nothing
                                    newRun.Status = "Active"
                                    newRun.InputMaterial = 0
                                    newRun.OutputMaterial = 0
                                    newRun.SavedInboundUnits = ""
                                    newRun.SavedOutboundUnits = ""

                                    newRun.MaterialUM = mMachineCenter.InputQuantityUnit
                                    newRun.ProductSize = ""

                                    newRun.TimeStamp = DateTime.Now
                                End If

                                Dim insertResponse As CoreResponse

                                _coreClient.ProductionRunMaster_Insert(newRun, insertResponse)

                                If insertResponse.IsError Then
                                    BigMessageBox.Show("COAT. Error inserting database record. ProdRun: " & newRun.ProdRun & " MachineID: " & App.Configuration.MachineID & " Err: " & insertResponse.ErrMsg, "Insert Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                                Else
                                    lblProductionRun.Text = "Production Run: " & newRun.ProdRun
                                End If

                                _productionRun.ProdRun = newRun.ProdRun

                            End If
                        End If

                        ' Writes the unit lists under the paired code, using the ProdRun found or
                        ' created above.
                        _coreClient.ProductionRunMaster_Update(_productionRun, updateResponse)

                        If updateResponse.IsError Then
                            BigMessageBox.Show("COAT. Error updating database record. ProdRun: " & _productionRun.ProdRun & " MachineID: " & App.Configuration.MachineID & " Err: " & updateResponse.ErrMsg, "Update Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                        End If

                        ' Restores the run's own number and code after the paired write.
                        _productionRun.ProdRun = savedProdRun
                        _productionRun.MachineCenter = "+n8Kua/eBL860zPndCDovQ=="
                    End If


                End If

            End If

        End If
    End Function ' updates the database with a current version of the production run

#End Region

    ''' <summary>
    ''' The production run is saved first, before DisconnectCore runs, and the other services are
    ''' shut down only after that.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)

        SaveProductionRun()

        DisconnectCore()
        StopPrinter()
        ShutdownBarcodeEngine()
        DisconnectBarcodeRepeater()
        ActivityLogger.Log("* * * shutdown * * *")

        ' deal with killing a hung up zebra cme app.
        ' if the cme app hangs, killing the scriptprocessor.exe does not stop it.
        ' the zebra cme browser is called cmebrowser.
        ' kill all cmebrowser instances without a window title, regardless of what process is calling it.
        Dim browsers As Array = Process.GetProcessesByName("cmebrowser")
        For Each browser As Process In browsers
            If browser.MainWindowTitle = "" Then
                browser.Kill()
            End If
        Next

    End Sub

    ''' <summary>
    ''' The window state is stored here, after the form has closed, and read back by
    ''' RestoreWindowState in OnLoad.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)

        SaveWindowState()
    End Sub

#Region "tgInbound"


    ''' <summary>
    ''' Element 0 holds the unit number and element 1 the description. UpdateInboundTile matches on
    ''' element 0 and rewrites element 1, so this order has to stay. Each add switches the labels
    ''' from the empty view to the list view.
    ''' </summary>
    Private Sub AddInboundTile(unitNumber As String, description As String)

        Try

            lblPrevScanUnit.Visible = True
            lblInboundNone.Visible = False
            lblUMAvailable.Visible = True

            '   Create and Add A Tile to the inbound tile group.

            Dim tgNewTile As TileItem = New TileItem()

            tgNewTile.ItemSize = TileItemSize.Medium

            Dim tgElementKey As TileItemElement = New TileItemElement()

            tgElementKey.Text = unitNumber
            tgElementKey.TextAlignment = TileItemContentAlignment.TopCenter

            Dim tgElementDescription As New TileItemElement
            tgElementDescription.Text = description
            tgElementDescription.TextAlignment = TileItemContentAlignment.MiddleCenter

            tgNewTile.Elements.Add(tgElementKey)
            tgNewTile.Elements.Add(tgElementDescription)

            tgNewTile.AppearanceItem.Normal.Font = New Drawing.Font("Atkinson Hyperlegible", 11, FontStyle.Regular)

            tgInbound.Items.Add(tgNewTile)


            ' Increment tile count and announce.

            InboundCount += 1

            ' InboundCount grows only when the steps above finished without an exception, so a
            ' failed add leaves the count unchanged.
            lblInboundUnits.Text = "Inbound Mat'l: " & InboundCount.ToString & " Units"

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Errors, "COAT. UnitMaster CreateBCtile exception. Err:{0}", ex)
        End Try

    End Sub

    ''' <summary>
    ''' With clickedTile, that tile is changed directly. Otherwise the first tile in tgInbound whose
    ''' unit number equals title, either as is or with leading zeros removed, is changed, so tile
    ''' 000123 matches title 123. Nothing happens if no tile matches. The description always gets
    ''' mMachineCenter.InputQuantityUnit appended, and a tile with only one element gets a new
    ''' description element.
    ''' </summary>
    Public Sub UpdateInboundTile(title As String, description As String, Optional clickedTile As TileItem = Nothing)

        Try
            If Not clickedTile Is Nothing Then
                If clickedTile.Elements.Count > 1 Then
                    clickedTile.Elements(1).Text = description & " " & mMachineCenter.InputQuantityUnit
                Else
                    Dim ElementDescription = New TileItemElement
                    ElementDescription.Text = description & " " & mMachineCenter.InputQuantityUnit
                    ElementDescription.TextAlignment = TileItemContentAlignment.MiddleCenter
                    clickedTile.Elements.Add(ElementDescription)
                End If
            Else
                For Each itm As TileItem In tgInbound.Items
                    Dim dsc As String = itm.Elements(0).Text
                    If dsc.TrimStart("0") = title Or dsc = title Then
                        If itm.Elements.Count > 1 Then
                            itm.Elements(1).Text = description & " " & mMachineCenter.InputQuantityUnit
                        Else
                            Dim ElementDescription = New TileItemElement
                            ElementDescription.Text = description & " " & mMachineCenter.InputQuantityUnit
                            ElementDescription.TextAlignment = TileItemContentAlignment.MiddleCenter
                            itm.Elements.Add(ElementDescription)
                        End If
                        ' Only the first matching tile is updated, even if later tiles share the
                        ' same unit number.
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Errors, "COAT. UnitMaster UpdateInboundTile exception. Err:{0}", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the inbound version, the description is used without a unit suffix and a tile must be
    ''' passed. Without one, the exception thrown here is caught and logged by this same method, so
    ''' the caller gets no error.
    ''' </summary>
    Public Sub UpdateOutboundTile(title As String, description As String, Optional clickedTile As TileItem = Nothing)

        Try

            If Not clickedTile Is Nothing Then

                If clickedTile.Elements.Count > 1 Then
                    clickedTile.Elements(1).Text = description
                Else
                    Dim el = New TileItemElement
                    el.Text = description
                    el.TextAlignment = TileItemContentAlignment.MiddleCenter
                    clickedTile.Elements.Add(el)
                End If
            Else
                Throw New Exception(String.Format("COAT. UnitMaster UpdateOutboundTile called with no tile to update for inbound unit/pallet {0}.", title))
            End If

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Errors, "COAT. UnitMaster UpdateOutboundTile exception. Err:{0}", ex)
        End Try

    End Sub

#End Region

End Class
