Imports System.IO
Imports System.Text

''' <summary>
''' Stand-in for the DRADEDOR-218 device, a device that can't be had here. It reads the frames of
''' frmModbusRtu from its end of a pseudo-terminal pair and answers them from its own state:
''' serial number, mode (2 application, 1 loader), device kind, version and configuration bytes,
''' keeping what it is written and sent (application image, STM32 image, flash, map tables).
''' </summary>
Public Class Device
    Public Sn As String = "GC123456789"
    Public DevType As String = "CAN-NET"
    Public Version As Integer
    Public Mode As Byte
    Public Kind As Byte
    Public Cfg() As Byte
    Public WrittenSn As String = ""
    Public App As New MemoryStream()
    Public Stm32App As New MemoryStream()
    Public Flash(65535) As Byte
    ''' <summary>What CONFIG_SET sent for command 1 (the records), 2 and 3 (count and entries).</summary>
    Public Config As New Dictionary(Of Byte, Byte())
    ''' <summary>How long, in ms, the device takes before each answer.</summary>
    Public Delay As Integer

    ''' <summary>Its end of the line: one stream to read, one to write.</summary>
    Private mIn, mOut As Stream

    Public Sub New(ByVal path As String, ByVal ver As Integer, ByVal devMode As Byte, ByVal devKind As Byte)
        Version = ver
        Mode = devMode
        Kind = devKind
        ' V3.01 holds 26 configuration bytes, V3.03 and later 240.
        ReDim Cfg(If(ver >= 303, 239, 25))
        If ver < 303 Then
            For i As Integer = 0 To 9
                Cfg(i) = 1
            Next
        End If
        Config(1) = New Byte() {5, 3, 0, 0, 0, 0, 5, 4, 0, 0, 0, 0, 5, 5, 0, 0, 0, 0, 5, 6, 0, 0, 0, 0}
        Config(2) = New Byte() {0}
        Config(3) = New Byte() {0}
        mIn = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        mOut = New FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
    End Sub

    ''' <summary>Answers frames until the line closes.</summary>
    Public Sub Run()
        Try
            Do
                Answer(ReadN(1)(0))
            Loop
        Catch ex As EndOfStreamException
        Catch ex As IOException
        End Try
    End Sub

    Private Sub Answer(ByVal b As Byte)
        Dim f As New List(Of Byte) From {b}
        Select Case b
            Case &HA
                f.AddRange(ReadN(1))
                Select Case f(1)
                    Case 4 ' handshake: the serial number
                        f.AddRange(ReadN(8))
                        If Crc(f.ToArray(), 8) <> f(8) * 256 + f(9) Then Return
                        Send(New Byte() {&HA, 4, 0, 0, 0}.Concat(Encoding.ASCII.GetBytes(Sn)))
                    Case 1 ' application download: start
                        f.AddRange(ReadN(8))
                        If Mode <> 1 Then Return
                        App.SetLength(0)
                        Send(f)
                    Case 2 ' a packet: offset low byte first, count, 128 bytes
                        f.AddRange(ReadN(131))
                        If Mode <> 1 Then Return
                        App.Position = f(2) + f(3) * 256
                        App.Write(f.ToArray(), 5, f(4))
                        Send(f)
                    Case 3 ' finish
                        f.AddRange(ReadN(8))
                        If Mode = 1 Then Send(f)
                    Case 5 ' write serial number
                        f.AddRange(ReadN(17))
                        WrittenSn = Encoding.ASCII.GetString(f.ToArray(), 3, f(2))
                        Send(f)
                End Select
            Case &H10
                f.AddRange(ReadN(12))
                If f(5) = 20 Then f(6) = Mode
                If f(5) = 21 Then f(6) = Kind
                Send(f)
            Case 1
                f.AddRange(ReadN(1))
                Select Case f(1)
                    Case 2 ' version, device type and serial number
                        f.AddRange(ReadN(5))
                        SendPage(New Byte() {1, &H12, Version \ 256, Version Mod 256}.Concat(Encoding.ASCII.GetBytes(DevType & Sn.Substring(2))))
                    Case 3 ' read configuration
                        f.AddRange(ReadN(5))
                        SendPage(New Byte() {1, &H13}.Concat(Cfg))
                    Case 6 ' write configuration, echoed
                        f.AddRange(ReadN(Cfg.Length + 3))
                        If Crc(f.ToArray(), Cfg.Length + 2) <> f(Cfg.Length + 2) * 256 + f(Cfg.Length + 3) Then Return
                        f.CopyTo(2, Cfg, 0, Cfg.Length)
                        SendPage(New Byte() {1, &H16}.Concat(Cfg))
                End Select
            Case 26 ' STM32 application download: steps 1 to 4
                f.AddRange(ReadN(7))
                Select Case f(1)
                    Case 1
                        Send(New Byte() {26, 1}.Concat(Encoding.ASCII.GetBytes(Sn)))
                    Case 2
                        Stm32App.SetLength(0)
                        Send(f)
                    Case 3
                        f.AddRange(ReadN(61))
                        Stm32App.Write(f.ToArray(), 3, f(2))
                        Send(f)
                    Case 4 ' write: answered when it names the length of the image received
                        If f(2) + f(3) * 256 + f(4) * 65536 = Stm32App.Length Then Send(f)
                End Select
            Case &H43 ' CONFIG_GET / CONFIG_SET
                f.AddRange(ReadN(12))
                Dim cmd As Byte = f(12)
                Dim ack() As Byte = Encoding.ASCII.GetBytes("CONFIG_ACK").Concat(New Byte() {0, 0, cmd}).ToArray()
                If Encoding.ASCII.GetString(f.ToArray(), 0, 10) = "CONFIG_GET" Then
                    If Config.ContainsKey(cmd) Then Send(ack.Concat(New Byte() {0}).Concat(Config(cmd)))
                ElseIf Encoding.ASCII.GetString(f.ToArray(), 0, 10) = "CONFIG_SET" Then
                    If cmd = 1 Then
                        Config(1) = ReadN(25).Skip(1).ToArray()
                    Else
                        Dim n As Byte = ReadN(1)(0)
                        Config(cmd) = New Byte() {n}.Concat(ReadN(n * If(cmd = 2, 8, 11))).ToArray()
                    End If
                    Send(ack)
                End If
            Case &H7F ' the STM32 serial loader
                Send(New Byte() {&H79})
                Loader()
        End Select
    End Sub

    ''' <summary>
    ''' The STM32 serial loader: a command byte and its complement, acknowledged with 79 (1F when
    ''' they do not match); erase, write memory, go, and the read protection commands.
    ''' </summary>
    Private Sub Loader()
        Do
            Dim c() As Byte = ReadN(2)
            If (c(0) Xor c(1)) <> &HFF Then
                Send(New Byte() {&H1F})
                Continue Do
            End If
            Send(New Byte() {&H79})
            Select Case c(0)
                Case &H43 ' erase: FF 00 erases all
                    ReadN(2)
                    For i As Integer = 0 To Flash.Length - 1
                        Flash(i) = &HFF
                    Next
                    Send(New Byte() {&H79})
                Case &H31 ' write memory: address and its XOR, then count - 1, the bytes and their XOR
                    Dim a() As Byte = ReadN(5)
                    Send(New Byte() {If((a(0) Xor a(1) Xor a(2) Xor a(3)) = a(4), &H79, &H1F)})
                    Dim n As Byte = ReadN(1)(0)
                    Dim d() As Byte = ReadN(n + 1)
                    Dim x As Byte = n
                    For Each v As Byte In d
                        x = x Xor v
                    Next
                    If ReadN(1)(0) = x Then
                        d.CopyTo(Flash, a(1) * 65536 + a(2) * 256 + a(3))
                        Send(New Byte() {&H79})
                    Else
                        Send(New Byte() {&H1F})
                    End If
                Case &H21 ' go: the address and its XOR
                    ReadN(5)
                    Send(New Byte() {&H79})
            End Select
        Loop
    End Sub

    Private Function ReadN(ByVal n As Integer) As Byte()
        Dim buf(n - 1) As Byte
        Dim got As Integer = 0
        While got < n
            Dim r As Integer = mIn.Read(buf, got, n - got)
            If r <= 0 Then Throw New EndOfStreamException()
            got += r
        End While
        Return buf
    End Function

    Private Sub Send(ByVal data As IEnumerable(Of Byte))
        Dim buf() As Byte = data.ToArray()
        Threading.Thread.Sleep(Delay)
        mOut.Write(buf, 0, buf.Length)
        mOut.Flush()
    End Sub

    ''' <summary>Sends data, its CRC high byte first and 1B.</summary>
    Private Sub SendPage(ByVal data As IEnumerable(Of Byte))
        Dim buf() As Byte = data.ToArray()
        Dim c As Integer = Crc(buf, buf.Length)
        Send(buf.Concat(New Byte() {c \ 256, c Mod 256, &H1B}))
    End Sub

    ''' <summary>CRC-16 (start FFFF, reflected polynomial A001) of the first n bytes.</summary>
    Private Shared Function Crc(ByVal data() As Byte, ByVal n As Integer) As Integer
        Dim r As Integer = &HFFFF
        For i As Integer = 0 To n - 1
            r = r Xor data(i)
            For j As Integer = 0 To 7
                r = If((r And 1) = 1, (r >> 1) Xor &HA001, r >> 1)
            Next
        Next
        Return r
    End Function
End Class
