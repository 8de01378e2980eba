' Stand-in for the maker's Zebra label printer control (RenleTro.Zebra.PrinterControl).
' A worker thread connects to the printer over TCP (ZebraConfig address, raw port 9100 unless
' the address names one), reads its serial number and MAC with SGD getvar queries, sends the
' queued label formats in order and reports its link and state through events. On a lost link
' it reports it and tries again.
'
' States: Initializing (made, not started) -> Idle (not connected, trying to reach the printer)
' -> PrintingLabel (connected, serial and MAC read, sending the queue) -> Faulted (link lost)
' -> Idle ... -> Stopped. StatusChange hands on the state the control leaves, so it leaves
' Idle exactly once per printer connection, when serial number and MAC have been read.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace RenleTro.Zebra

    Public Class PrinterControl

        Public Enum CtrlState
            Initializing
            Idle
            PrintingLabel
            Stopped
            Faulted
        End Enum

        Public Delegate Sub ConnectionStatusChangedDelegate(ctrl As PrinterControl, enabled As Boolean)
        Public Delegate Sub StatusChangeDelegate(ctrl As PrinterControl, prevState As CtrlState)

        ''' <summary>The link to the printer came up (True) or went down (False).</summary>
        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        ''' <summary>The control changed state; hands on the state it left.</summary>
        Public Event StatusChange As StatusChangeDelegate
        ''' <summary>A label was sent (connected True) or could not be sent (False).</summary>
        Public Event LabelPrinted(ctrl As PrinterControl, connected As Boolean, message As String)
        ''' <summary>Every queued label has been sent.</summary>
        Public Event PrintQueueEmpty(ctrl As PrinterControl)

        Private Const ConnectTimeoutMs As Integer = 3000
        Private Const ReplyTimeoutMs As Integer = 5000
        Private Const RetryDelayMs As Integer = 2000

        Private ReadOnly _config As ZebraConfig
        Private ReadOnly _queue As New LinkedList(Of String)
        Private ReadOnly _wake As New AutoResetEvent(False)
        Private ReadOnly _stop As New ManualResetEvent(False)
        Private _thread As Thread
        Private _state As CtrlState = CtrlState.Initializing
        Private _connected As Boolean

        Public Sub New(config As ZebraConfig)
            _config = config
        End Sub

        Public ReadOnly Property PrinterSerialNbr As String
        Public ReadOnly Property PrinterMAC As String

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return _connected
            End Get
        End Property

        Public ReadOnly Property IsRunning As Boolean
            Get
                Dim t As Thread = _thread
                Return t IsNot Nothing AndAlso t.IsAlive
            End Get
        End Property

        Public Sub Start()
            If IsRunning Then Return
            _stop.Reset()
            _thread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "PrinterControl"}
            _thread.Start()
        End Sub

        ''' <summary>Asks the worker to stop and returns at once.</summary>
        Public Sub Shutdown()
            _stop.Set()
        End Sub

        ''' <summary>Asks the worker to stop and waits up to the given time for it.</summary>
        Public Sub ShutdownWithWait(timeoutMs As Integer)
            Shutdown()
            WaitForShutdown(timeoutMs)
        End Sub

        ''' <summary>True once the worker has ended (or was never started).</summary>
        Public Function WaitForShutdown(timeoutMs As Integer) As Boolean
            Dim t As Thread = _thread
            Return t Is Nothing OrElse t.Join(timeoutMs)
        End Function

        ''' <summary>Queues a label format (ZPL) to be sent to the printer.</summary>
        Public Sub SendLabelFormat(labelFormat As String)
            SyncLock _queue
                _queue.AddLast(labelFormat)
            End SyncLock
            _wake.Set()
        End Sub

        Private ReadOnly Property Stopping As Boolean
            Get
                Return _stop.WaitOne(0)
            End Get
        End Property

        Private Sub SetState(newState As CtrlState)
            Dim prev As CtrlState = _state
            If prev = newState Then Return
            _state = newState
            RaiseEvent StatusChange(Me, prev)
        End Sub

        Private Sub Run()
            Try
                SetState(CtrlState.Idle)
                Do Until Stopping
                    Dim client As TcpClient = Nothing
                    Try
                        client = Connect()
                        Dim stream As NetworkStream = client.GetStream()
                        _PrinterSerialNbr = Query(stream, "device.unique_id")
                        _PrinterMAC = Query(stream, "internal_wired.mac_addr")
                    Catch ex As Exception
                        ' Not reached (or no answer): stay Idle and try again.
                        If client IsNot Nothing Then client.Close()
                        _stop.WaitOne(RetryDelayMs)
                        Continue Do
                    End Try

                    _connected = True
                    SetState(CtrlState.PrintingLabel)
                    RaiseEvent ConnectionStatusChanged(Me, True)

                    Serve(client)

                    _connected = False
                    client.Close()
                    RaiseEvent ConnectionStatusChanged(Me, False)
                    If Stopping Then Exit Do
                    SetState(CtrlState.Faulted)
                    _stop.WaitOne(RetryDelayMs)
                    SetState(CtrlState.Idle)
                Loop
                SetState(CtrlState.Stopped)
            Catch ex As Exception
                _connected = False
                SetState(CtrlState.Faulted)
            End Try
        End Sub

        Private Function Connect() As TcpClient
            Dim client As New TcpClient()
            Dim pending As IAsyncResult = client.BeginConnect(_config.Host, _config.Port, Nothing, Nothing)
            If Not pending.AsyncWaitHandle.WaitOne(ConnectTimeoutMs) Then
                client.Close()
                Throw New TimeoutException("No answer from printer at " & _config.Address)
            End If
            client.EndConnect(pending)
            client.ReceiveTimeout = ReplyTimeoutMs
            Return client
        End Function

        ''' <summary>Sends an SGD getvar query and reads the quoted value the printer answers.</summary>
        Private Shared Function Query(stream As NetworkStream, setting As String) As String
            Dim request As Byte() = Encoding.ASCII.GetBytes("! U1 getvar """ & setting & """" & vbCrLf)
            stream.Write(request, 0, request.Length)
            Dim value As New StringBuilder()
            Dim quotes As Integer = 0
            Do While quotes < 2
                Dim b As Integer = stream.ReadByte()
                If b < 0 Then Throw New IOException("Printer closed the link")
                If b = AscW(""""c) Then
                    quotes += 1
                ElseIf quotes = 1 Then
                    value.Append(ChrW(b))
                End If
            Loop
            Return value.ToString()
        End Function

        ''' <summary>Sends the queue while the link holds; returns on stop or a lost link.</summary>
        Private Sub Serve(client As TcpClient)
            Dim stream As NetworkStream = client.GetStream()
            Do Until Stopping
                Dim label As String = Nothing
                SyncLock _queue
                    If _queue.Count > 0 Then
                        label = _queue.First.Value
                        _queue.RemoveFirst()
                    End If
                End SyncLock

                If label IsNot Nothing Then
                    Try
                        Dim data As Byte() = Encoding.UTF8.GetBytes(label)
                        stream.Write(data, 0, data.Length)
                        stream.Flush()
                    Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
                        SyncLock _queue
                            _queue.AddFirst(label)
                        End SyncLock
                        RaiseEvent LabelPrinted(Me, False, "Label not sent: " & ex.Message)
                        Return
                    End Try
                    RaiseEvent LabelPrinted(Me, True, "Label sent")
                    Dim empty As Boolean
                    SyncLock _queue
                        empty = _queue.Count = 0
                    End SyncLock
                    If empty Then RaiseEvent PrintQueueEmpty(Me)
                Else
                    WaitHandle.WaitAny(New WaitHandle() {_stop, _wake}, 500)
                    If Not LinkHolds(client) Then Return
                End If
            Loop
        End Sub

        ''' <summary>False once the printer has closed the link; drops anything it sent unasked.</summary>
        Private Shared Function LinkHolds(client As TcpClient) As Boolean
            Try
                If client.Client.Poll(0, SelectMode.SelectRead) Then
                    If client.Available = 0 Then Return False
                    Dim junk(client.Available - 1) As Byte
                    client.GetStream().Read(junk, 0, junk.Length)
                End If
                Return True
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
                Return False
            End Try
        End Function

    End Class

End Namespace
