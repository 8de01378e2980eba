' Stand-in for the maker's serial port connection (RenleTro.Communications.SerialConnection):
' a thin wrapper of System.IO.Ports.SerialPort.
Imports System.IO.Ports

Namespace RenleTro.Communications

    Public Class SerialConnection
        Implements IDisposable

        Private ReadOnly _port As SerialPort

        Public Sub New(portName As String, baudRate As Integer, parity As Parity, dataBits As Integer, stopBits As StopBits)
            _port = New SerialPort(portName, baudRate, parity, dataBits, stopBits)
        End Sub

        ''' <summary>Opens the port; throws when the port does not exist.</summary>
        Public Sub Connect()
            If Not _port.IsOpen Then _port.Open()
        End Sub

        Public Sub Disconnect()
            If _port.IsOpen Then _port.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _port.Dispose()
        End Sub
    End Class

End Namespace
