' Configures a device over a serial link by trading short tagged frames with it. RecData_Thread
' copies every received byte into inBuf and readBuffer at inBufIndex, and each sender sets
' inBufIndex to 0 just before writing so the reply starts at offset 0. Connect opens the port,
' sends vOpen with a CRC added and waits for a header that carries the serial number. The button
' handlers build CONFIG_GET or CONFIG_SET frames whose byte 12 picks a section: 1 for network
' settings, 2 and 3 for maps. The GET handlers clear RecOK, poll it until a reply or a timeout,
' then parse readBuffer.
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading

Partial Public Class frmModbusRtu
    Inherits System.Windows.Forms.Form

    Private Const READ_BUFFER_SIZE As Integer = 1000
    Private Const FILTERNUM As Integer = 12

    '--------------------------------------------------------
    '函数名：RecData_Thread()
    '功能：接收数据缓冲线程
    '--------------------------------------------------------
    Private Sub RecData_Thread()
        ' The loop below has no exit, so this thread ends only when Connect or FormClosing calls
        ' Abort on it.
        Dim lnRev As Byte()
        Dim i As Integer
        Do
            System.Threading.Thread.Sleep(1) '线程挂起1ms
            If moRS232.IsOpen = True Then
                ' Drains the port: keeps taking chunks from InputStream for as long as Read(1)
                ' reports more than zero, then goes back to the 1 ms sleep.
                While moRS232.Read(1) > 0
                    lnRev = moRS232.InputStream()
                    If lnRev.Length > 0 Then
                        RecWaitTimer = 0
                        For i = 0 To lnRev.Length - 1
                            ' Each buffer is checked on its own, so bytes beyond a buffer's end
                            ' are dropped while the bytes that fit are still stored.
                            If inBufIndex + i < inBuf.Length Then
                                inBuf(inBufIndex + i) = lnRev(i)
                            End If
                            If inBufIndex + i < readBuffer.Length Then
                                readBuffer(inBufIndex + i) = lnRev(i)
                            End If
                        Next
                        ' The index moves forward by the whole chunk even when some bytes were
                        ' dropped. It therefore counts every byte received since the last reset,
                        ' which is the number Connect's 16-byte check relies on.
                        inBufIndex = inBufIndex + lnRev.Length
                    End If
                End While
            End If
        Loop
    End Sub
    '-------------------------------------------------------------
    '函数名：doRead()
    '功能：接受数据
    '-------------------------------------------------------------
    Sub doRead()
        Dim ii As Integer
        Dim rstr As String = ""
        ' Sets RecOK only when the first ten bytes of readBuffer spell CONFIG_ACK. It never sets
        ' RecOK back to False; the GET handlers do that after sending.
        If inBufIndex > 0 Then
            rstr = ""
            For ii = 0 To 9
                rstr = rstr + Chr(readBuffer(ii))
            Next
            If rstr = "CONFIG_ACK" Then
                RecOK = True
            End If
        End If
    End Sub

    '打开串口
    Public Sub OpenCOM(ByVal mComNum As Integer)
        ' Fixed line settings: 115200 baud, 8 data bits, 1 stop bit, no parity, timeout 50, with
        ' DTR and RTS dropped after opening. Any exception is shown in a message box and
        ' swallowed, so callers must check IsOpen afterwards, as Connect does.
        Try
            With moRS232
                .Port = mComNum '串口号
                .BaudRate = 115200
                .DataBit = 8
                .StopBit = Rs232.DataStopBit.StopBit_1
                .Parity = Rs232.DataParity.Parity_None
                .Timeout = 50
            End With
            moRS232.Open()
            moRS232.Dtr = False '置dtr为false
            moRS232.Rts = False
            If moRS232.IsOpen = True And (RecDataThread Is Nothing OrElse Not RecDataThread.IsAlive) Then '如果串口已打开
                RecDataThread = New Thread(AddressOf RecData_Thread)
                ' The receive thread is started only when the port actually opened and no receive
                ' thread runs yet: a second one would take bytes from the first.
                RecDataThread.Start()         '启动数据接收线程
            End If
        Catch ex As Exception '串口打开失败
            MsgBox("打开 COM" & mComNum.ToString & "口失败")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True once at least 16 bytes have arrived and they start with 0x0A 0x04. Any failure
    ''' shows a message box and returns False.
    ''' </summary>
    Public Function Connect(ByVal mComNum As Integer) As Boolean
        Dim i, j As Integer
        Dim tmpInt As Integer
        OpenCOM(mComNum)
        If moRS232.IsOpen = True Then
            ' The CRC covers vOpen(0) to vOpen(7), with the high byte stored at index 8 and the
            ' low byte at 9. For example, CRC 0x1234 = 4660 gives 4660 \ 256 = 18 (0x12) and 4660
            ' Mod 256 = 52 (0x34). vOpen needs at least ten elements.
            tmpInt = CRC16(vOpen, 8)
            vOpen(8) = tmpInt \ 256
            vOpen(9) = tmpInt Mod 256
            ' Resetting before the write makes the reply begin at inBuf(0), where the header test
            ' looks for it.
            inBufIndex = 0
            moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
            moRS232.Write(vOpen)
            RecWaitTimer = 0
            ' Waits at most 1000 passes of about 1 ms each. The receive thread zeroes
            ' RecWaitTimer on every chunk, but the For bound still caps the wait.
            For i = 1 To 1000
                Thread.Sleep(1)
                ' DoEvents lets the form keep processing messages while this handler waits on the
                ' UI thread.
                Application.DoEvents()
                RecWaitTimer = RecWaitTimer + 1
                If RecWaitTimer >= 1000 Then
                    Exit For
                End If
                ' Sixteen bytes are needed because the serial-number loop reads inBuf(5) through
                ' inBuf(5 + 10) = inBuf(15).
                If inBufIndex >= 16 Then
                    ' A reply with a different header is not rejected at once. The loop just keeps
                    ' waiting until its bound runs out.
                    If inBuf(0) = &HA And inBuf(1) = &H4 Then
                        For j = 0 To 10
                            ' Appends eleven characters to mdeviceSn, one per byte.
                            mdeviceSn = mdeviceSn + Chr(inBuf(5 + j))
                        Next
                        Return True
                    End If
                End If
            Next
            ' Aborting the thread here leaves RecDataThread not alive, so a later OpenCOM is
            ' allowed to start a new receive thread.
            MsgBox("连接设备失败")
            If moRS232.IsOpen = True Then
                RecDataThread.Abort()
                moRS232.Close()
            End If
        Else
            MsgBox("打开 COM" & mComNum.ToString & "口失败")
        End If
        Return False
    End Function

    ''' <summary>
    ''' Copies sendBytes(0) through sendBytes(mLen - 1) into sendTmp, so only the used head of the
    ''' oversized frame buffer goes out. If the port is closed, nothing is sent and inBufIndex is
    ''' left as it was.
    ''' </summary>
    Private Function SendData(ByVal sendBytes() As Byte, ByVal mStart As Integer, ByVal mLen As Integer) As Boolean
        Dim i As Integer
        If moRS232.IsOpen = True Then
            ReDim sendTmp(mLen - 1)
            For i = 0 To mLen - 1
                sendTmp(i) = sendBytes(i)
            Next
            ' Clearing the index before Write puts the reply at readBuffer(0), which is where
            ' doRead and the parsers read CONFIG_ACK.
            inBufIndex = 0
            moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
            moRS232.Write(sendTmp)
        End If
    End Function

    Private Sub GetIP() Handles btnConnect2.Click
        Dim sendBytes(100) As Byte
        ' Frame header: ten ASCII bytes naming the command, two zero bytes, then byte 12 as the
        ' section number, here 1 for the network settings.
        sendBytes(0) = &H43 'C
        sendBytes(1) = &H4F 'O
        sendBytes(2) = &H4E 'N
        sendBytes(3) = &H46 'F
        sendBytes(4) = &H49 'I
        sendBytes(5) = &H47 'G
        sendBytes(6) = &H5F '_
        sendBytes(7) = &H47 'G
        sendBytes(8) = &H45 'E
        sendBytes(9) = &H54 'T
        sendBytes(10) = 0
        sendBytes(11) = 0
        sendBytes(12) = 1
        SendData(sendBytes, 0, 13)
        RecOK = False
        Dim reDate As DateTime
        reDate = Now
        ' Polls every 9 ms for up to 4000 ms. RecOK is cleared after the send, so a flag left
        ' over from an earlier reply cannot end this wait. On timeout it still goes on to parse
        ' readBuffer, and only the CONFIG_ACK check below turns away a missing reply.
        Do
            Thread.Sleep(9)
            Dim jstimeSpan As TimeSpan = Now - reDate
            If RecOK = True Then '接收完成
                Exit Do
            End If
            If jstimeSpan.TotalMilliseconds > 4000 Then
                ' On timeout it also closes the socket of mTcp, the TcpClient created in Load.
                mTcp.Client.Close()
                Exit Do
            End If
        Loop

        Dim ii As Integer
        Dim rstr As String = ""
        For ii = 0 To 9
            rstr = rstr + Chr(readBuffer(ii))
        Next
        Dim ip_index As Integer = 0
        Dim ip_str As String = ""
        Dim mask_str As String = ""
        Dim gateway_str As String = ""
        Dim baud As Long = 0
        If rstr = "CONFIG_ACK" Then
            ' Byte 12 of the reply gives the section. In section 1 each field is a 5 tag, a type
            ' byte (3 IP, 4 mask, 5 gateway, 6 baud) and four value bytes. Traced with the layout
            ' btnSetBase writes, it goes: 14=5 and 15=3, IP in 16..19; 20=5 and 21=4, mask in
            ' 22..25; 26=5 and 27=5, gateway in 28..31; 32=5 and 33=6, baud in 34..37.
            Select Case readBuffer(12)
                Case 1
                    ip_index = 13
                    ' Any byte that is not a 5 tag is skipped one position at a time. The only
                    ' exit is reaching a type 6 field.
                    Do
                        ip_index = ip_index + 1
                        Select Case readBuffer(ip_index)
                            Case 5
                                ip_index = ip_index + 1
                                Select Case readBuffer(ip_index)
                                    Case 3
                                        ip_index = ip_index + 1
                                        ' Str puts a space in front of non-negative numbers, so
                                        ' the box shows text like " 192. 168. 1. 10". btnSetBase
                                        ' reads it back with Val, which ignores those spaces.
                                        ip_str = Str(readBuffer(ip_index)) + "." + Str(readBuffer(ip_index + 1)) + "." + Str(readBuffer(ip_index + 2)) + "." + Str(readBuffer(ip_index + 3))
                                        ip_index = ip_index + 3
                                    Case 4
                                        ip_index = ip_index + 1
                                        mask_str = Str(readBuffer(ip_index)) + "." + Str(readBuffer(ip_index + 1)) + "." + Str(readBuffer(ip_index + 2)) + "." + Str(readBuffer(ip_index + 3))
                                        ip_index = ip_index + 3
                                    Case 5
                                        ip_index = ip_index + 1
                                        gateway_str = Str(readBuffer(ip_index)) + "." + Str(readBuffer(ip_index + 1)) + "." + Str(readBuffer(ip_index + 2)) + "." + Str(readBuffer(ip_index + 3))
                                        ip_index = ip_index + 3
                                    Case 6
                                        ip_index = ip_index + 1
                                        ' Baud arrives lowest byte first. Bytes 20 A1 07 00 give
                                        ' 0x0007A120 = 500000, which is shown below in decimal,
                                        ' as the set button reads the box.
                                        baud = readBuffer(ip_index + 3)
                                        baud = baud * 256 + readBuffer(ip_index + 2)
                                        baud = baud * 256 + readBuffer(ip_index + 1)
                                        baud = baud * 256 + readBuffer(ip_index + 0)
                                        ip_index = ip_index + 3
                                        Exit Do
                                End Select
                        End Select
                    Loop
            End Select

            ' All four boxes are overwritten, so any field missing from the reply shows as empty
            ' text, or as 0 for the baud.
            txtIP.Text = ip_str
            txtMask.Text = mask_str
            txtGateWay.Text = gateway_str
            txtCanBaud.Text = baud.ToString

        End If
    End Sub
    ''' <summary>
    ''' Closing the form aborts the receive thread and closes the port, but only when the port is
    ''' open.
    ''' </summary>
    Private Sub frmModbusRtu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If moRS232.IsOpen = True Then
            RecDataThread.Abort()
            moRS232.Close()
        End If
    End Sub
    Private Sub frmModbusRtu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PanelFirst.Dock = DockStyle.Fill '最大化子窗体
        ' mTcp exists from this point on, which the GET handlers need when they close its Client
        ' on timeout.
        mTcp = New TcpClient
        Panel12.Dock = DockStyle.Fill '最大化子窗体
        Panel7.Dock = DockStyle.Fill '最大化子窗体
        ConnectDevice(gComNum)

        PanelCANCom.Top = 120
        PanelCANCom.Left = 200

        PanelCMB232.Top = 120
        PanelCMB232.Left = 200
    End Sub

    ''' <summary>
    ''' Writes section 1 in the same field layout that GetIP parses. The four fields end at index
    ''' 37, so 38 bytes are sent.
    ''' </summary>
    Private Sub btnSetBase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetBase.Click
        Dim sendBytes(200) As Byte
        sendBytes(0) = &H43 'C
        sendBytes(1) = &H4F 'O
        sendBytes(2) = &H4E 'N
        sendBytes(3) = &H46 'F
        sendBytes(4) = &H49 'I
        sendBytes(5) = &H47 'G
        sendBytes(6) = &H5F '_
        sendBytes(7) = &H53 'S
        sendBytes(8) = &H45 'E
        sendBytes(9) = &H54 'T
        sendBytes(10) = 0
        sendBytes(11) = 0
        ' Section 1, the network settings that GetIP reads back.
        sendBytes(12) = 1
        sendBytes(13) = 0

        Dim ip_index As Short = 0
        Dim ipStrs() As String

        ip_index = 13
        sendBytes(ip_index + 1) = 5
        sendBytes(ip_index + 2) = 3
        ' Split on "." must yield at least four parts. Val turns each part into a number, which is
        ' then stored as one byte.
        ipStrs = txtIP.Text.Split(".")
        Dim ipv, i As Integer
        For ipv = 0 To 3
            sendBytes(ip_index + 3 + ipv) = Val(ipStrs(ipv))
        Next
        ip_index = ip_index + 3 + 3
        sendBytes(ip_index + 1) = 5
        sendBytes(ip_index + 2) = 4
        ipStrs = txtMask.Text.Split(".")
        For ipv = 0 To 3
            sendBytes(ip_index + 3 + ipv) = Val(ipStrs(ipv))
        Next
        ip_index = ip_index + 3 + 3

        sendBytes(ip_index + 1) = 5
        sendBytes(ip_index + 2) = 5
        ipStrs = txtGateWay.Text.Split(".")
        For ipv = 0 To 3
            sendBytes(ip_index + 3 + ipv) = Val(ipStrs(ipv))
        Next
        ip_index = ip_index + 3 + 3


        sendBytes(ip_index + 1) = 5
        sendBytes(ip_index + 2) = 6
        ' Val reads the baud box as a decimal number.
        Dim baud As ULong = Val(txtCanBaud.Text)
        For i = 0 To 3
            ' Byte i is (baud \ 256^i) Mod 256, which puts the lowest byte first, the order the
            ' GET parse reassembles.
            sendBytes(ip_index + 3 + i) = (baud \ (256 ^ i)) Mod 256
        Next
        ip_index = ip_index + 3 + 3

        ' At this point ip_index is 37, so SendData is asked for 38 bytes.
        SendData(sendBytes, 0, ip_index + 1)

    End Sub

    Private Sub btnSetRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetRec.Click
        Dim sendBytes(340) As Byte
        sendBytes(0) = &H43 'C
        sendBytes(1) = &H4F 'O
        sendBytes(2) = &H4E 'N
        sendBytes(3) = &H46 'F
        sendBytes(4) = &H49 'I
        sendBytes(5) = &H47 'G
        sendBytes(6) = &H5F '_
        sendBytes(7) = &H53 'S
        sendBytes(8) = &H45 'E
        sendBytes(9) = &H54 'T
        sendBytes(10) = 0
        sendBytes(11) = 0
        ' Section 2 frame. What follows is filled by GetMapValue from txtRecMap, starting at index
        ' 13.
        sendBytes(12) = 2

        Dim j As Integer = 0
        j = GetMapValue(txtRecMap.Text, sendBytes, 13)
        ' A return of 0 counts as a parse error and nothing is sent. Otherwise the 13 header bytes
        ' plus j more bytes are sent.
        If j = 0 Then
            MsgBox("读取数据错误!")
        Else
            SendData(sendBytes, 0, 13 + j)
        End If
    End Sub

    Private Sub btnSetSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSend.Click
        Dim sendBytes(340) As Byte
        sendBytes(0) = &H43 'C
        sendBytes(1) = &H4F 'O
        sendBytes(2) = &H4E 'N
        sendBytes(3) = &H46 'F
        sendBytes(4) = &H49 'I
        sendBytes(5) = &H47 'G
        sendBytes(6) = &H5F '_
        sendBytes(7) = &H53 'S
        sendBytes(8) = &H45 'E
        sendBytes(9) = &H54 'T
        sendBytes(10) = 0
        sendBytes(11) = 0
        ' Section 3 frame. It also reads txtRecMap, but parses it with GetMapValue2.
        sendBytes(12) = 3
        Dim j As Integer = 0
        j = GetMapValue2(txtRecMap.Text, sendBytes, 13)
        If j = 0 Then
            MsgBox("读取数据错误!")
        Else
            SendData(sendBytes, 0, 13 + j)
        End If
    End Sub

    Private Sub btnReadRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadRec.Click
        Dim sendBytes(100) As Byte
        sendBytes(0) = &H43 'C
        sendBytes(1) = &H4F 'O
        sendBytes(2) = &H4E 'N
        sendBytes(3) = &H46 'F
        sendBytes(4) = &H49 'I
        sendBytes(5) = &H47 'G
        sendBytes(6) = &H5F '_
        sendBytes(7) = &H47 'G
        sendBytes(8) = &H45 'E
        sendBytes(9) = &H54 'T
        sendBytes(10) = 0
        sendBytes(11) = 0
        ' Asks for section 2. Its reply is handled under Case 2 below.
        sendBytes(12) = 2
        SendData(sendBytes, 0, 13)
        RecOK = False

        Dim reDate As DateTime
        reDate = Now
        Do
            Thread.Sleep(9)
            Dim jstimeSpan As TimeSpan = Now - reDate
            If RecOK = True Then '接收完成
                Exit Do
            End If
            If jstimeSpan.TotalMilliseconds > 4000 Then
                mTcp.Client.Close()
                Exit Do
            End If
        Loop

        Dim ii As Integer
        Dim rstr As String = ""
        For ii = 0 To 9
            rstr = rstr + Chr(readBuffer(ii))
        Next
        Dim ip_index As Integer = 0
        Dim ip_str As String = ""
        Dim mask_str As String = ""
        Dim gateway_str As String = ""
        Dim baud As Long = 0
        If rstr = "CONFIG_ACK" Then
            Select Case readBuffer(12)
                Case 1
                    ip_index = 13
                    Do
                        ip_index = ip_index + 1
                        Select Case readBuffer(ip_index)
                            Case 5
                                ip_index = ip_index + 1
                                Select Case readBuffer(ip_index)
                                    Case 3
                                        ip_index = ip_index + 1
                                        ip_str = Str(readBuffer(ip_index)) + "." + Str(readBuffer(ip_index + 1)) + "." + Str(readBuffer(ip_index + 2)) + "." + Str(readBuffer(ip_index + 3))
                                        ip_index = ip_index + 3
                                    Case 4
                                        ip_index = ip_index + 1
                                        mask_str = Str(readBuffer(ip_index)) + "." + Str(readBuffer(ip_index + 1)) + "." + Str(readBuffer(ip_index + 2)) + "." + Str(readBuffer(ip_index + 3))
                                        ip_index = ip_index + 3
                                    Case 5
                                        ip_index = ip_index + 1
                                        gateway_str = Str(readBuffer(ip_index)) + "." + Str(readBuffer(ip_index + 1)) + "." + Str(readBuffer(ip_index + 2)) + "." + Str(readBuffer(ip_index + 3))
                                        ip_index = ip_index + 3
                                    Case 6
                                        ip_index = ip_index + 1
                                        baud = readBuffer(ip_index + 3)
                                        baud = baud * 256 + readBuffer(ip_index + 2)
                                        baud = baud * 256 + readBuffer(ip_index + 1)
                                        baud = baud * 256 + readBuffer(ip_index + 0)
                                        ip_index = ip_index + 3
                                        Exit Do
                                End Select
                        End Select
                    Loop
                ' Section 2 reply: readBuffer(14) holds the number of entries, and the entries
                ' start at byte 15.
                Case 2
                    Dim mapLen As Integer = readBuffer(14)
                    txtRecMap.Text = MapValueToStr(mapLen, readBuffer, 15)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Turns packed map entries into text, one line per entry with CRLF between lines and none
    ''' after the last. Each line is an id, then four numbers, all comma-separated. A Nothing buffer
    ''' returns an empty string.
    ''' </summary>
    Public Function MapValueToStr(ByVal mLen As Integer, ByVal rbuf As Byte(), ByVal start As Short) As String
        Dim rstr As String = ""
        Dim i As Integer

        If rbuf Is Nothing Then
            Return rstr
        End If
        ' Caps the count so the entries fit inside the buffer. For example, a 1001-byte buffer
        ' starting at 1 allows (1001 - 1) \ 8 = 125 entries at most.
        If mLen > (rbuf.Length - start) \ 8 Then
            mLen = Math.Max(0, (rbuf.Length - start) \ 8)
        End If

        i = start
        ' Each entry is eight bytes: a four-byte id as MapIDToStr prints it, then four single-byte
        ' values in decimal.
        For j = 0 To mLen - 1
            rstr = rstr + MapIDToStr(rbuf, i) + ","
            i = i + 4
            rstr = rstr + Str(rbuf(i)) + ","
            i = i + 1
            rstr = rstr + Str(rbuf(i)) + ","
            i = i + 1
            rstr = rstr + Str(rbuf(i)) + ","
            i = i + 1
            rstr = rstr + Str(rbuf(i))
            If j < (mLen - 1) Then
                rstr = rstr + vbCrLf
            End If
            i = i + 1
        Next
        Return rstr
    End Function

    Private Sub btnReadSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadSend.Click
        Dim sendBytes(100) As Byte
        sendBytes(0) = &H43 'C
        sendBytes(1) = &H4F 'O
        sendBytes(2) = &H4E 'N
        sendBytes(3) = &H46 'F
        sendBytes(4) = &H49 'I
        sendBytes(5) = &H47 'G
        sendBytes(6) = &H5F '_
        sendBytes(7) = &H47 'G
        sendBytes(8) = &H45 'E
        sendBytes(9) = &H54 'T
        sendBytes(10) = 0
        sendBytes(11) = 0
        ' Asks for section 3. Case 3 below formats the reply with MapValueToStr2 into the same
        ' txtRecMap box.
        sendBytes(12) = 3
        SendData(sendBytes, 0, 13)
        RecOK = False

        Dim reDate As DateTime
        reDate = Now
        Do
            Thread.Sleep(9)
            Dim jstimeSpan As TimeSpan = Now - reDate
            If RecOK = True Then '接收完成
                Exit Do
            End If
            If jstimeSpan.TotalMilliseconds > 4000 Then
                mTcp.Client.Close()
                Exit Do
            End If
        Loop

        Dim ii As Integer
        Dim rstr As String = ""
        For ii = 0 To 9
            rstr = rstr + Chr(readBuffer(ii))
        Next
        Dim ip_index As Integer = 0
        Dim ip_str As String = ""
        Dim mask_str As String = ""
        Dim gateway_str As String = ""
        Dim baud As Long = 0
        If rstr = "CONFIG_ACK" Then
            Select Case readBuffer(12)
                Case 1
                    ip_index = 13
                    Do
                        ip_index = ip_index + 1
                        Select Case readBuffer(ip_index)
                            Case 5
                                ip_index = ip_index + 1
                                Select Case readBuffer(ip_index)
                                    Case 3
                                        ip_index = ip_index + 1
                                        ip_str = Str(readBuffer(ip_index)) + "." + Str(readBuffer(ip_index + 1)) + "." + Str(readBuffer(ip_index + 2)) + "." + Str(readBuffer(ip_index + 3))
                                        ip_index = ip_index + 3
                                    Case 4
                                        ip_index = ip_index + 1
                                        mask_str = Str(readBuffer(ip_index)) + "." + Str(readBuffer(ip_index + 1)) + "." + Str(readBuffer(ip_index + 2)) + "." + Str(readBuffer(ip_index + 3))
                                        ip_index = ip_index + 3
                                    Case 5
                                        ip_index = ip_index + 1
                                        gateway_str = Str(readBuffer(ip_index)) + "." + Str(readBuffer(ip_index + 1)) + "." + Str(readBuffer(ip_index + 2)) + "." + Str(readBuffer(ip_index + 3))
                                        ip_index = ip_index + 3
                                    Case 6
                                        ip_index = ip_index + 1
                                        baud = readBuffer(ip_index + 3)
                                        baud = baud * 256 + readBuffer(ip_index + 2)
                                        baud = baud * 256 + readBuffer(ip_index + 1)
                                        baud = baud * 256 + readBuffer(ip_index + 0)
                                        ip_index = ip_index + 3
                                        Exit Do
                                End Select
                        End Select
                    Loop
                ' Section 3 reply: the entry count is at readBuffer(14), and the entries start at
                ' 15.
                Case 3
                    Dim mapLen1 As Integer = readBuffer(14)
                    txtRecMap.Text = MapValueToStr2(mapLen1, readBuffer, 15)
            End Select
        End If
    End Sub

    Private Sub btnOpen1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen1.Click
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Filter = "All files (*.*)|*.*"

        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True

        OpenFileDialog1.FileName = ""
        ' Choosing a file stores its path in labFileName and loads it right away through downMap.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            labFileName.Text = OpenFileDialog1.FileName
            downMap()
        End If
    End Sub

    ''' <summary>
    ''' Loads a map file and only shows it in txtRecMap; nothing is sent to the device here. An
    ''' empty path or a missing file stops it with a message.
    ''' </summary>
    Sub downMap()
        If labFileName.Text = "" Then
            MsgBox("文件名不能为空!")
            Exit Sub
        End If
        If File.Exists(labFileName.Text) = False Then
            MsgBox("文件不存在")
            Exit Sub
        End If
        Dim mapstr As String
        Dim entrylen As Integer

        Dim sendBuf(1000) As Byte
        mapstr = ReadFile(labFileName.Text)
        ' Here GetMapValue fills sendBuf starting at offset 0, and a return of 0 is treated as a
        ' read error.
        entrylen = GetMapValue(mapstr, sendBuf, 0)
        If entrylen = 0 Then
            MsgBox("读取数据错误!")
            Exit Sub
        End If
        ' Takes sendBuf(0) as the entry count and reads the entries from byte 1. This is the same
        ' count-then-entries layout that btnReadRec reads at bytes 14 and 15.
        txtRecMap.Text = MapValueToStr(sendBuf(0), sendBuf, 1)
    End Sub
    ''' <summary>
    ''' Returns the whole file as a single string, read with StreamReader.
    ''' </summary>
    Function ReadFile(ByVal mfile As String) As String
        Dim strR As String = ""
        '创建一个文件流  
        Dim fs As StreamReader = New StreamReader(mfile)
        strR = fs.ReadToEnd()

        '关闭文件  
        fs.Close()
        Return strR
    End Function
End Class
