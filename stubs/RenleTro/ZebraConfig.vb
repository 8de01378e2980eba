' Stand-in for the maker's Zebra printer settings (RenleTro.Zebra.ZebraConfig).
Namespace RenleTro.Zebra

    Public Class ZebraConfig
        ''' <summary>The printer's address: "host" (raw port 9100) or "host:port".</summary>
        Public ReadOnly Property Address As String

        ''' <summary>The second constructor argument; the stand-in does not use it.</summary>
        Public ReadOnly Property Flag As Boolean

        Public Sub New(address As String, flag As Boolean)
            Me.Address = address
            Me.Flag = flag
        End Sub

        Friend ReadOnly Property Host As String
            Get
                Dim a As String = If(Address, String.Empty).Trim()
                Dim i As Integer = a.LastIndexOf(":"c)
                Return If(i > 0, a.Substring(0, i), a)
            End Get
        End Property

        Friend ReadOnly Property Port As Integer
            Get
                Dim a As String = If(Address, String.Empty).Trim()
                Dim i As Integer = a.LastIndexOf(":"c)
                Dim p As Integer
                If i > 0 AndAlso Integer.TryParse(a.Substring(i + 1), p) Then Return p
                Return 9100
            End Get
        End Property
    End Class

End Namespace
