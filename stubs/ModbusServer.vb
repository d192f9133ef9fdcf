' Accepts connections on a background thread and serves each on its own thread. Each thread reads
' the 7-byte header, then the request whose length it gives, and replies with the same header,
' only its length rewritten. Every connection reads and writes the one Registers array and adds to
' the one Functions list.
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Stand-in for the Modbus/TCP-CAN gateway, a device that can't be had here: a Modbus TCP server
''' on 127.0.0.1 holding 65536 registers. It answers FC 3 and 4 (read), 6 and 16 (write) and 33
''' (read the listed addresses) from them, a read past the last register with exception 2, and
''' any other function with exception 1.
''' </summary>
Public Class ModbusServer
    Public Registers(65535) As UShort
    ''' <summary>The function code of each request, in order.</summary>
    Public Functions As New List(Of Byte)
    Private mListener As TcpListener

    Public Sub New(ByVal port As Integer)
        mListener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    Public Sub Start()
        mListener.Start()
        Dim t As New System.Threading.Thread(AddressOf Accept)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Accept()
        Try
            Do
                Dim client As TcpClient = mListener.AcceptTcpClient()
                Dim t As New System.Threading.Thread(AddressOf Serve)
                t.IsBackground = True
                t.Start(client)
            Loop
        Catch ex As SocketException
        End Try
    End Sub

    Private Sub Serve(ByVal o As Object)
        Dim client As TcpClient = o
        Dim s As NetworkStream = client.GetStream()
        Try
            Do
                Dim h() As Byte = ReadN(s, 7)
                Dim pdu() As Byte = ReadN(s, h(4) * 256 + h(5) - 1)
                Dim ans() As Byte = Handle(pdu)
                h(4) = (ans.Length + 1) \ 256
                h(5) = (ans.Length + 1) Mod 256
                Dim reply() As Byte = h.Concat(ans).ToArray()
                s.Write(reply, 0, reply.Length)
            Loop
        Catch ex As Exception
        End Try
        client.Close()
    End Sub

    ''' <summary>Answers one request PDU (function code first).</summary>
    Private Function Handle(ByVal p() As Byte) As Byte()
        Dim addr As Integer = If(p.Length > 2, p(1) * 256 + p(2), 0)
        Dim addrs As New List(Of Integer)
        Functions.Add(p(0))
        Select Case p(0)
            Case 3, 4
                If addr + p(3) * 256 + p(4) > Registers.Length Then Return New Byte() {p(0) Or &H80, 2}
                addrs.AddRange(Enumerable.Range(addr, p(3) * 256 + p(4)))
            Case 33
                For i As Integer = 0 To p(1) \ 2 - 1
                    addrs.Add(p(2 + 2 * i) * 256 + p(3 + 2 * i))
                Next
            Case 6
                Registers(addr) = p(3) * 256 + p(4)
                Return p
            Case 16
                For i As Integer = 0 To p(3) * 256 + p(4) - 1
                    Registers(addr + i) = p(6 + 2 * i) * 256 + p(7 + 2 * i)
                Next
                Return p.Take(5).ToArray()
            Case Else
                Return New Byte() {p(0) Or &H80, 1}
        End Select
        Dim ans As New List(Of Byte) From {p(0), addrs.Count * 2}
        For Each a As Integer In addrs
            ans.Add(Registers(a) \ 256)
            ans.Add(Registers(a) Mod 256)
        Next
        Return ans.ToArray()
    End Function

    Private Shared Function ReadN(ByVal s As NetworkStream, ByVal n As Integer) As Byte()
        Dim buf(n - 1) As Byte
        Dim got As Integer = 0
        While got < n
            Dim r As Integer = s.Read(buf, got, n - got)
            If r <= 0 Then Throw New System.IO.EndOfStreamException()
            got += r
        End While
        Return buf
    End Function
End Class
