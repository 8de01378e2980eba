' Stand-in for the maker's Zebra barcode scanner engine (namespace RenleTro.Zebra.BarcodeEngine:
' BarcodeEngine, scanner, BarcodeScanData, USBHostMode). There is no Zebra scanner driver here:
' the engine offers scanner stand-ins on loopback TCP instead. Each connection to
' 127.0.0.1:<UNITMASTER_SCANNER_PORT, default 9200> is a scanner; each text line it sends is a
' barcode. One listener is shared by all engines; scanners and barcodes go to the engine opened
' last (the program opens new engines while none is connected). Closing that engine stops the
' listener and drops its scanners.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace RenleTro.Zebra.BarcodeEngine

    Public Enum USBHostMode
        HIDKeyboardEmulation
    End Enum

    ''' <summary>A connected scanner.</summary>
    Public Class scanner
        Public ReadOnly Property ScannerId As Integer

        Friend Sub New(id As Integer)
            ScannerId = id
        End Sub
    End Class

    ''' <summary>One barcode read by a scanner.</summary>
    Public Class BarcodeScanData
        Private ReadOnly _bytes As Byte()

        Public Sub New(bytes As Byte())
            _bytes = bytes
        End Sub

        ''' <summary>The barcode's text.</summary>
        Public Function BarcodeData() As String
            Return Encoding.UTF8.GetString(_bytes)
        End Function
    End Class

    Public Class BarcodeEngine

        Public Delegate Sub BarcodeReadDelegate(sourceScanner As scanner, barcode As BarcodeScanData)
        Public Delegate Sub ScannerConnectionChangeDelegate(barcodeScanner As scanner, connected As Boolean)

        Public Event BarcodeRead As BarcodeReadDelegate
        Public Event ScannerConnectionChange As ScannerConnectionChangeDelegate

        Public Const PortVariable As String = "UNITMASTER_SCANNER_PORT"
        Public Const DefaultPort As Integer = 9200

        Private Class Link
            Public Scanner As scanner
            Public Client As TcpClient
        End Class

        Private Shared ReadOnly s_lock As New Object()
        Private Shared s_listener As TcpListener
        Private Shared s_current As BarcodeEngine
        Private Shared ReadOnly s_links As New List(Of Link)
        Private Shared s_nextId As Integer

        ''' <summary>Makes this the engine scanners report to, starting the shared listener if needed.</summary>
        Public Sub Open()
            SyncLock s_lock
                s_current = Me
                If s_listener Is Nothing Then
                    Dim listener As New TcpListener(IPAddress.Loopback, ScannerPort())
                    listener.Start()
                    s_listener = listener
                    Dim accept As New Thread(Sub() AcceptLoop(listener)) With {.IsBackground = True, .Name = "BarcodeEngine listener"}
                    accept.Start()
                End If
            End SyncLock
        End Sub

        ''' <summary>Releases the engine; if it is the one scanners report to, the listener stops and its scanners drop.</summary>
        Public Sub Close()
            Dim links As Link()
            SyncLock s_lock
                If s_current IsNot Me Then Return
                s_current = Nothing
                If s_listener IsNot Nothing Then s_listener.Stop()
                s_listener = Nothing
                links = s_links.ToArray()
                s_links.Clear()
            End SyncLock
            For Each l In links
                l.Client.Close()
            Next
        End Sub

        Public ReadOnly Property NumberOfConnectedScanners As Integer
            Get
                Return ConnectedScanners.Count
            End Get
        End Property

        ''' <summary>The connected scanners (none unless this is the engine opened last).</summary>
        Public ReadOnly Property ConnectedScanners As List(Of scanner)
            Get
                SyncLock s_lock
                    If s_current IsNot Me Then Return New List(Of scanner)
                    Return s_links.ConvertAll(Function(l) l.Scanner)
                End SyncLock
            End Get
        End Property

        ''' <summary>The stand-in scanners always send text lines: nothing to switch.</summary>
        Public Sub ChangeScannerHostMode(scannerId As Integer, mode As USBHostMode, flag1 As Boolean, flag2 As Boolean)
        End Sub

        ''' <summary>The stand-in scanners are always enabled.</summary>
        Public Sub ScanEnable(scannerId As Integer)
        End Sub

        Private Shared Function ScannerPort() As Integer
            Dim p As Integer
            If Integer.TryParse(Environment.GetEnvironmentVariable(PortVariable), p) Then Return p
            Return DefaultPort
        End Function

        Private Shared Function Current() As BarcodeEngine
            SyncLock s_lock
                Return s_current
            End SyncLock
        End Function

        Private Shared Sub AcceptLoop(listener As TcpListener)
            Do
                Dim client As TcpClient
                Try
                    client = listener.AcceptTcpClient()
                Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                    Return ' listener stopped
                End Try
                Dim link As Link
                SyncLock s_lock
                    s_nextId += 1
                    link = New Link With {.Scanner = New scanner(s_nextId), .Client = client}
                    s_links.Add(link)
                End SyncLock
                Dim engine As BarcodeEngine = Current()
                If engine IsNot Nothing Then engine.OnConnectionChange(link.Scanner, True)
                Dim reader As New Thread(Sub() ReadLoop(link)) With {.IsBackground = True, .Name = "Scanner " & link.Scanner.ScannerId}
                reader.Start()
            Loop
        End Sub

        Private Shared Sub ReadLoop(link As Link)
            Try
                Using reader As New StreamReader(link.Client.GetStream(), Encoding.UTF8)
                    Do
                        Dim line As String = reader.ReadLine()
                        If line Is Nothing Then Exit Do
                        line = line.Trim()
                        If line.Length = 0 Then Continue Do
                        Dim engine As BarcodeEngine = Current()
                        If engine IsNot Nothing Then engine.OnRead(link.Scanner, New BarcodeScanData(Encoding.UTF8.GetBytes(line)))
                    Loop
                End Using
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is ObjectDisposedException
                ' link dropped
            End Try
            Dim wasListed As Boolean
            SyncLock s_lock
                wasListed = s_links.Remove(link)
            End SyncLock
            link.Client.Close()
            If wasListed Then
                Dim engine As BarcodeEngine = Current()
                If engine IsNot Nothing Then engine.OnConnectionChange(link.Scanner, False)
            End If
        End Sub

        Private Sub OnConnectionChange(s As scanner, connected As Boolean)
            RaiseEvent ScannerConnectionChange(s, connected)
        End Sub

        Private Sub OnRead(s As scanner, data As BarcodeScanData)
            RaiseEvent BarcodeRead(s, data)
        End Sub

    End Class

End Namespace
