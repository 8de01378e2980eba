' Stand-in for the Zebra label printer (a device). A loopback TCP listener that answers the SGD
' getvar queries the printer control sends for the serial number (device.unique_id) and MAC
' (internal_wired.mac_addr) with a quoted value, and saves every label (^XA ... ^XZ) it receives
' as a numbered file label-0001.zpl, label-0002.zpl ... in the output folder.
'
' Usage: ZebraPrinter.exe [port] [output folder] [--serial VALUE] [--mac VALUE]
'        defaults: 9100 ./labels --serial ZPSTANDIN001 --mac 02:00:00:00:91:00
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading

Module Program

    ' Latin-1 maps every byte to one char and back, so labels are saved byte for byte.
    Private ReadOnly Bytes As Encoding = Encoding.GetEncoding(28591)
    Private ReadOnly SaveLock As New Object()
    Private _outDir As String
    Private _serial As String = "ZPSTANDIN001"
    Private _mac As String = "02:00:00:00:91:00"
    Private _lastNumber As Integer

    Function Main(args As String()) As Integer
        Dim port As Integer = 9100
        _outDir = "labels"
        Dim positional As New List(Of String)
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i)
                Case "--serial" : i += 1 : _serial = args(i)
                Case "--mac" : i += 1 : _mac = args(i)
                Case Else : positional.Add(args(i))
            End Select
            i += 1
        End While
        If positional.Count > 0 AndAlso Not Integer.TryParse(positional(0), port) Then
            Console.Error.WriteLine("usage: ZebraPrinter.exe [port] [output folder] [--serial VALUE] [--mac VALUE]")
            Return 2
        End If
        If positional.Count > 1 Then _outDir = positional(1)
        _outDir = Path.GetFullPath(_outDir)
        Directory.CreateDirectory(_outDir)
        ' Go on from the highest label number already in the folder.
        For Each f In Directory.GetFiles(_outDir, "label-*.zpl")
            Dim n As Integer
            If Integer.TryParse(Path.GetFileNameWithoutExtension(f).Substring(6), n) Then _lastNumber = Math.Max(_lastNumber, n)
        Next

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("printer listening on 127.0.0.1:{0}, serial {1}, MAC {2}, labels to {3}", port, _serial, _mac, _outDir)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Function

    Private Sub Serve(client As TcpClient)
        Dim endpoint As String = client.Client.RemoteEndPoint.ToString()
        Console.WriteLine("connection from {0}", endpoint)
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                Dim pending As New StringBuilder()
                Dim buffer(8191) As Byte
                Do
                    Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                    If n <= 0 Then Exit Do
                    pending.Append(Bytes.GetString(buffer, 0, n))
                    Handle(pending, stream)
                Loop
            End Using
        Catch ex As IOException
        End Try
        Console.WriteLine("connection from {0} closed", endpoint)
    End Sub

    Private ReadOnly GetVar As New Regex("getvar\s+""([^""]*)""", RegexOptions.IgnoreCase)

    ''' <summary>Answers each complete "! U1 ..." command line and saves each complete label.</summary>
    Private Sub Handle(pending As StringBuilder, stream As NetworkStream)
        Do
            Dim text As String = pending.ToString()
            Dim cmd As Integer = text.IndexOf("!"c)
            Dim label As Integer = text.IndexOf("^XA", StringComparison.OrdinalIgnoreCase)
            If cmd >= 0 AndAlso (label < 0 OrElse cmd < label) Then
                Dim eol As Integer = text.IndexOf(ChrW(10), cmd)
                If eol < 0 Then Return
                Answer(text.Substring(cmd, eol - cmd), stream)
                pending.Remove(0, eol + 1)
            ElseIf label >= 0 Then
                Dim last As Integer = text.IndexOf("^XZ", label, StringComparison.OrdinalIgnoreCase)
                If last < 0 Then Return
                Save(text.Substring(label, last + 3 - label))
                pending.Remove(0, last + 3)
            Else
                Return
            End If
        Loop
    End Sub

    Private Sub Answer(line As String, stream As NetworkStream)
        Dim m As Match = GetVar.Match(line)
        If Not m.Success Then Return
        Dim value As String
        Select Case m.Groups(1).Value.ToLowerInvariant()
            Case "device.unique_id" : value = _serial
            Case "internal_wired.mac_addr" : value = _mac
            Case Else : value = "?"
        End Select
        Dim reply As Byte() = Bytes.GetBytes("""" & value & """")
        stream.Write(reply, 0, reply.Length)
    End Sub

    Private Sub Save(label As String)
        SyncLock SaveLock
            _lastNumber += 1
            Dim name As String = String.Format("label-{0:0000}.zpl", _lastNumber)
            File.WriteAllBytes(Path.Combine(_outDir, name), Bytes.GetBytes(label))
            Console.WriteLine("saved {0} ({1} bytes)", name, label.Length)
        End SyncLock
    End Sub

End Module
