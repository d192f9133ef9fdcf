' Polls a Modbus TCP server from one background thread and writes register values to it. While
' connected, the thread sends a read for every entry of two request tables (function codes 3/4 and
' 33), then any writes queued in SendStr; while not connected, it waits 2 s and reconnects.
' Requests go out through SendData, and replies arrive on the DoRead callback, which Connect
' starts and which re-arms itself after each reply. DoRead labels values with the IDs copied into
' mapAddr or mapAddr33 just before the request and sets the flag the sender is polling, so only
' one request is outstanding at a time.
Imports System, System.Threading
Imports System.Net
Imports System.Net.Sockets

Public Class ModbusTcp

    Private Const READ_BUFFER_SIZE As Integer = 1000

    Public client As TcpClient

    ''' <summary>
    ''' DoRead decodes each completed read from byte 0 as one whole reply, so a reply must arrive in
    ''' a single read of up to READ_BUFFER_SIZE bytes.
    ''' </summary>
    Private readBuffer(READ_BUFFER_SIZE) As Byte

    Private recBuf As String
    ''' <summary>
    ''' The three flags are cleared by the polling thread before a send and set by DoRead on the
    ''' callback thread when the matching reply arrives: recOK for FC 3, 4 and 33, recOutOK for FC
    ''' 6, rec16OutOK for FC 16.
    ''' </summary>
    Private recOK As Boolean
    Private recOutOK As Boolean
    Private rec16OutOK As Boolean
    ''' <summary>
    ''' Decoded reads accumulate here as id,value; pairs.
    ''' </summary>
    Public InputValue As String
    ''' <summary>
    ''' Text of the latest failure; each failure overwrites it, and within this class only the
    ''' constructor clears it.
    ''' </summary>
    Public mFault As String

    ''' <summary>
    ''' Writes queued as address,value pairs each ended by a semicolon, such as 10,1;11,2;.
    ''' </summary>
    Public SendStr As String
    Private mIPAddress As String
    Private mPort As Integer
    Private mReConnect As Boolean
    Dim runThread As Thread


    ''' <summary>
    ''' One poll request: ModbusAddr and len give the start register and count for FC 3/4,
    ''' mModbusAddr lists one register per value for FC 33, and AddrID gives the ID paired with each
    ''' value. Both arrays are used from index 1 to len; index 0 stays unused.
    ''' </summary>
    Private Structure Map
        Dim FC As Byte
        Dim mModbusAddr() As Integer
        Dim ModbusAddr As Integer
        Dim len As Integer
        Dim AddrID() As Integer
    End Structure

    Private mapTableLen As Integer
    ''' <summary>
    ''' Each table holds up to 11 entries (indexes 0 to 10); mapTableLen and mapTableLen33 count the
    ''' entries in use.
    ''' </summary>
    Private mapTable(10) As Map

    Private mapTableLen33 As Integer
    Private mapTable33(10) As Map

    ''' <summary>
    ''' ID lists for the request in flight, read by DoRead to label each value; mapLen and mapLen33
    ''' give how many values the reply must carry.
    ''' </summary>
    Private mapAddr() As Integer
    Private mapLen As Integer

    Private mapAddr33() As Integer
    Private mapLen33 As Integer


    ' Constructor
    Public Sub New(ByVal m_strServerIP As String, ByVal m_ServerPort As Integer, ByVal reConnect As Boolean)
        mIPAddress = m_strServerIP
        mPort = m_ServerPort
        mReConnect = reConnect
        mapLen = 0
        mapTableLen = 0
        mapLen33 = 0
        mapTableLen33 = 0
        recOK = False
        recOutOK = False
        recBuf = ""
        mFault = ""
        SendStr = ""
        ' The client starts unconnected, so the first pass of Run_Thread waits 2 s and then calls
        ' Connect.
        client = New TcpClient()
    End Sub

    ''' <summary>
    ''' Close aborts runThread, so it needs this to have run first. As a background thread it does
    ''' not keep the process alive once the windows close.
    ''' </summary>
    Public Function StartUSR() As Boolean
        runThread = New Thread(AddressOf Run_Thread)
        runThread.IsBackground = True
        runThread.Start()
        Return True
    End Function

    ''' <summary>
    ''' About every 10 ms it runs a full read pass and then the queued writes; each timeout below
    ''' closes the socket, which sends the next pass to the 2 s wait and Connect.
    ''' </summary>
    Private Sub Run_Thread()
        While True
            Thread.Sleep(10)
            If client.Client.Connected Then
                ReadModbus()
                WriteModbus()
            Else
                Thread.Sleep(2000)
                Connect()
            End If

        End While

    End Sub

    ''' <summary>
    ''' FC 3 and 4 go to mapTable, FC 33 to mapTable33, and other codes are ignored. mNew empties
    ''' the chosen table first, so the entry lands in slot 0. addrId and mModbusAddr need indexes 1
    ''' to len; their values are copied into the table.
    ''' </summary>
    Public Sub AddMapTable(ByVal mNew As Boolean, ByVal fc As Byte, ByVal modbusAddr As Integer, ByVal len As Integer, ByVal mModbusAddr() As Integer, ByVal addrId() As Integer)
        Dim i As Integer
        Select Case fc
            Case 3, 4
                If mNew Then mapTableLen = 0
                mapTable(mapTableLen).ModbusAddr = modbusAddr
                mapTable(mapTableLen).len = len
                mapTable(mapTableLen).FC = fc
                ReDim mapTable(mapTableLen).AddrID(len)
                ReDim mapTable(mapTableLen).mModbusAddr(len)
                For i = 1 To len
                    mapTable(mapTableLen).AddrID(i) = addrId(i)
                    mapTable(mapTableLen).mModbusAddr(i) = mModbusAddr(i)
                Next
                mapTableLen = mapTableLen + 1
            Case 33 'logic address
                If mNew Then mapTableLen33 = 0
                mapTable33(mapTableLen33).ModbusAddr = modbusAddr
                mapTable33(mapTableLen33).len = len
                mapTable33(mapTableLen33).FC = fc
                ReDim mapTable33(mapTableLen33).AddrID(len)
                ReDim mapTable33(mapTableLen33).mModbusAddr(len)
                For i = 1 To len
                    mapTable33(mapTableLen33).AddrID(i) = addrId(i)
                    mapTable33(mapTableLen33).mModbusAddr(i) = mModbusAddr(i)
                Next
                mapTableLen33 = mapTableLen33 + 1
        End Select

    End Sub

    ''' <summary>
    ''' mIPAddress must be a literal IP address, since IPAddress.Parse runs before the Try. The
    ''' TcpClient(host, port) constructor connects before returning and throws on failure, which the
    ''' Catch turns into mFault and False.
    ''' </summary>
    Public Function Connect() As Boolean
        Dim Ip As IPAddress = IPAddress.Parse(mIPAddress)
        Dim onlineEP As IPEndPoint = New IPEndPoint(Ip, mPort)
        Try
            client = New TcpClient(mIPAddress, mPort)
            Dim t As TimeSpan
            Dim dt As DateTime
            dt = Now
            While True
                t = Now - dt
                If t.TotalMilliseconds > 2000 Or client.Client.Connected Then
                    Exit While
                End If
                Thread.Sleep(10)
            End While

            If client.Client.Connected Then
                ' Starts the read chain for the new connection; DoRead re-arms it after each
                ' reply.
                client.GetStream.BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf DoRead, Nothing)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            mFault = "Connect:Tcp Create Connect Fault" + mIPAddress
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends one request per entry and waits for its reply before the next, since DoRead has a
    ''' single ID list to label values with. The FC 3/4 frame is a 7-byte MBAP header (IDs 0, length
    ''' 6, unit 0) plus 5 PDU bytes: FC 3, start 100, count 10 gives 00 00 00 00 00 06 00 03 00 64
    ''' 00 0A.
    ''' </summary>
    Private Sub ReadModbus()
        Dim sendBuf(260) As Byte
        Dim t As TimeSpan
        Dim dt As DateTime
        Dim i, j As Integer
        For j = 0 To mapTableLen - 1
            sendBuf(0) = 0
            sendBuf(1) = 0
            sendBuf(2) = 0
            sendBuf(3) = 0
            sendBuf(4) = 0
            sendBuf(5) = 6
            sendBuf(6) = 0
            sendBuf(7) = mapTable(j).FC
            sendBuf(8) = mapTable(j).ModbusAddr \ 256
            sendBuf(9) = mapTable(j).ModbusAddr Mod 256
            sendBuf(10) = mapTable(j).len \ 256
            sendBuf(11) = mapTable(j).len Mod 256

            ' recOK is cleared and mapAddr refilled before the send so that DoRead labels this
            ' reply with this entry's IDs.
            recOK = False
            mapLen = mapTable(j).len
            ReDim mapAddr(mapLen)
            For i = 1 To mapLen
                mapAddr(i) = mapTable(j).AddrID(i)
            Next
            If SendData(sendBuf, 0, 12) Then
                dt = Now
                While True
                    Thread.Sleep(9)
                    t = Now - dt
                    If recOK Then
                        Exit While
                    ElseIf t.TotalMilliseconds > 10000 Then
                        mFault = "ReadModbus:Connect Over Time"
                        client.Client.Close()
                        Exit While
                    End If
                End While
            Else
                mFault = "ReadModbus:Tcp SendData Fault"
            End If
        Next

        For j = 0 To mapTableLen33 - 1
            sendBuf(0) = 0
            sendBuf(1) = 0
            sendBuf(2) = 0
            sendBuf(3) = 0
            sendBuf(4) = 0
            sendBuf(6) = 0
            ' The FC 33 request has a byte count at byte 8, followed by one address per entry,
            ' high byte first. The MBAP length is that count plus 3 (unit, FC, count). With 4
            ' addresses, byte 8 is 8, the length is 11, and 17 bytes are sent. The length must fit
            ' in a byte, so an entry can hold at most 126 addresses, which sendBuf holds.
            sendBuf(7) = 33
            sendBuf(8) = mapTable33(j).len * 2
            sendBuf(5) = sendBuf(8) + 3
            For i = 0 To mapTable33(j).len - 1
                sendBuf(2 * i + 9) = mapTable33(j).mModbusAddr(i + 1) \ 256
                sendBuf(2 * i + 10) = mapTable33(j).mModbusAddr(i + 1) Mod 256
            Next

            recOK = False
            mapLen33 = mapTable33(j).len
            ReDim mapAddr33(mapLen33)
            For i = 1 To mapLen33
                mapAddr33(i) = mapTable33(j).AddrID(i)
            Next

            If SendData(sendBuf, 0, sendBuf(5) + 6) Then
                dt = Now
                While True
                    Thread.Sleep(9)
                    t = Now - dt
                    If recOK Then
                        Exit While
                    ElseIf t.TotalMilliseconds > 5000 Then
                        mFault = "ReadModbus:Connect Over Time"
                        client.Client.Close()
                        Exit While
                    End If
                End While
            Else
                mFault = "ReadModbus:Tcp SendData Fault"
            End If

        Next
    End Sub

    ''' <summary>
    ''' Runs only when SendStr holds a semicolon after its first character. Consecutive addresses
    ''' are merged into one FC 16 write; an address with no neighbour goes out as FC 6. For
    ''' 10,1;11,2;12,3;20,5; registers 10 to 12 go out as one FC 16 write of three values, then 20,5
    ''' as an FC 6 write, each waiting for its reply.
    ''' </summary>
    Private Sub WriteModbus()
        Dim sendBuf() As Byte
        Dim mDev As Integer = 0
        ' A merged run can hold at most 51 values; a longer one goes out in runs of 51.
        Dim mValue(50) As Integer
        Dim cnt As Integer = 0
        Dim i As Integer
        Dim A As Integer
        If SendStr.IndexOf(";") > 0 Then
            Dim mStr, t1(), t2() As String
            mStr = SendStr
            ' SendStr is emptied before the writes go out, so pairs appended meanwhile wait for
            ' the next pass.
            SendStr = ""
            Dim StrArr() As String = Split(mStr, ";")
            Dim b1 As Integer = UBound(StrArr)
            For A = 0 To b1
                If StrArr(A) <> "" Then
                    t1 = Split(StrArr(A), ",")
                    ' cnt 0 means a new run, which this pair's address and value open.
                    If cnt = 0 Then
                        mDev = Val(t1(0))
                        mValue(cnt) = Val(t1(1))
                    End If
                    ' The next pair continues the run only if its address is one higher; the empty
                    ' element after a trailing semicolon gives address 0 and so closes the run.
                    If A < b1 Then
                        t2 = Split(StrArr(A + 1), ",")
                        If Val(t2(0)) = Val(t1(0)) + 1 And cnt < 50 Then
                            cnt = cnt + 1
                            mValue(cnt) = Val(t2(1))
                        Else
                            If cnt > 0 Then
                                ' For n = cnt + 1 values the MBAP length is 7 + 2n (unit, FC,
                                ' start, count, byte count, data), byte 12 holds 2n, and 13 + 2n
                                ' bytes are sent: three values give length 13, byte count 6 and 19
                                ' bytes.
                                ReDim sendBuf(13 + (cnt + 1) * 2)
                                sendBuf(0) = 0
                                sendBuf(1) = 0
                                sendBuf(2) = 0
                                sendBuf(3) = 0
                                sendBuf(4) = 0
                                sendBuf(6) = 0
                                sendBuf(5) = 7 + (cnt + 1) * 2
                                sendBuf(7) = 16
                                sendBuf(8) = mDev \ 256
                                sendBuf(9) = mDev Mod 256
                                sendBuf(10) = (cnt + 1) \ 256
                                sendBuf(11) = (cnt + 1) Mod 256
                                sendBuf(12) = (cnt + 1) * 2
                                For i = 0 To cnt
                                    ' Only the low 16 bits go out, high byte first, so -1 is sent
                                    ' as FF FF and 70000 as 11 70.
                                    sendBuf(13 + i * 2) = (Val(mValue(i)) And 65535) \ 256
                                    sendBuf(13 + i * 2 + 1) = Val(mValue(i)) And 255
                                Next

                                rec16OutOK = False
                                If SendData(sendBuf, 0, 13 + (cnt + 1) * 2) Then
                                    Dim t As TimeSpan
                                    Dim dt As DateTime
                                    dt = Now
                                    While True
                                        Thread.Sleep(9)
                                        t = Now - dt
                                        If rec16OutOK Then
                                            Exit While
                                        ElseIf t.TotalMilliseconds > 4000 Then
                                            mFault = "WriteModbus:Connect Over Time"
                                            client.Client.Close()
                                            Exit While
                                        End If
                                    End While
                                Else
                                    mFault = "writeModbus:Tcp SendData Fault"
                                End If
                                cnt = 0
                                mDev = 0
                            Else
                                ' FC 6 frame with the address from t1(0) and the value from t1(1):
                                ' the pair 20,5 gives 00 00 00 00 00 06 00 06 00 14 00 05.
                                ReDim sendBuf(12)
                                sendBuf(0) = 0
                                sendBuf(1) = 0
                                sendBuf(2) = 0
                                sendBuf(3) = 0
                                sendBuf(4) = 0
                                sendBuf(6) = 0
                                sendBuf(5) = 6
                                sendBuf(7) = 6
                                sendBuf(8) = Val(t1(0)) \ 256
                                sendBuf(9) = Val(t1(0)) Mod 256
                                sendBuf(10) = (Val(t1(1)) And 65535) \ 256
                                sendBuf(11) = Val(t1(1)) And 255

                                recOutOK = False
                                If SendData(sendBuf, 0, 12) Then
                                    Dim t As TimeSpan
                                    Dim dt As DateTime
                                    dt = Now
                                    While True
                                        Thread.Sleep(9)
                                        t = Now - dt
                                        If recOutOK Then
                                            Exit While
                                        ElseIf t.TotalMilliseconds > 4000 Then
                                            mFault = "WriteModbus:Connect Over Time"
                                            client.Client.Close()
                                            Exit While
                                        End If
                                    End While
                                Else
                                    mFault = "writeModbus:Tcp SendData Fault"
                                End If
                            End If
                        End If
                    Else
                        ' Last element of the split: flush any open run, or send this pair alone
                        ' as FC 6.
                        If cnt > 0 Then
                            ReDim sendBuf(13 + (cnt + 1) * 2)
                            sendBuf(0) = 0
                            sendBuf(1) = 0
                            sendBuf(2) = 0
                            sendBuf(3) = 0
                            sendBuf(4) = 0
                            sendBuf(6) = 0
                            sendBuf(5) = 7 + (cnt + 1) * 2
                            sendBuf(7) = 16
                            sendBuf(8) = mDev \ 256
                            sendBuf(9) = mDev Mod 256
                            sendBuf(10) = (cnt + 1) \ 256
                            sendBuf(11) = (cnt + 1) Mod 256
                            sendBuf(12) = (cnt + 1) * 2
                            For i = 0 To cnt
                                sendBuf(13 + i * 2) = (Val(mValue(i)) And 65535) \ 256
                                sendBuf(13 + i * 2 + 1) = Val(mValue(i)) And 255
                            Next

                            rec16OutOK = False
                            If SendData(sendBuf, 0, 13 + (cnt + 1) * 2) Then
                                Dim t As TimeSpan
                                Dim dt As DateTime
                                dt = Now
                                While True
                                    Thread.Sleep(9)
                                    t = Now - dt
                                    If rec16OutOK Then
                                        Exit While
                                    ElseIf t.TotalMilliseconds > 4000 Then
                                        mFault = "WriteModbus:Connect Over Time"
                                        client.Client.Close()
                                        Exit While
                                    End If
                                End While
                            Else
                                mFault = "writeModbus:Tcp SendData Fault"
                            End If
                            cnt = 0
                            mDev = 0
                        Else
                            ReDim sendBuf(12)
                            sendBuf(0) = 0
                            sendBuf(1) = 0
                            sendBuf(2) = 0
                            sendBuf(3) = 0
                            sendBuf(4) = 0
                            sendBuf(6) = 0
                            sendBuf(5) = 6
                            sendBuf(7) = 6
                            sendBuf(8) = Val(t1(0)) \ 256
                            sendBuf(9) = Val(t1(0)) Mod 256
                            sendBuf(10) = (Val(t1(1)) And 65535) \ 256
                            sendBuf(11) = Val(t1(1)) And 255

                            recOutOK = False
                            If SendData(sendBuf, 0, 12) Then
                                Dim t As TimeSpan
                                Dim dt As DateTime
                                dt = Now
                                While True
                                    Thread.Sleep(9)
                                    t = Now - dt
                                    If recOutOK Then
                                        Exit While
                                    ElseIf t.TotalMilliseconds > 4000 Then
                                        mFault = "WriteModbus:Connect Over Time"
                                        client.Client.Close()
                                        Exit While
                                    End If
                                End While
                            Else
                                mFault = "writeModbus:Tcp SendData Fault"
                            End If
                        End If
                    End If
                Else

                End If
            Next
        End If
    End Sub

    ' Describe data reception
    Private Sub DoRead(ByVal ar As System.IAsyncResult)
        ' The function code sits at byte 7, after the MBAP header; in a read reply byte 8 is the
        ' byte count and values follow from byte 9, high byte first. With IDs 5 and 6 and bytes 04
        ' 00 0A 01 02 from byte 8, the text 5,10;6,258; is added.
        Dim nRead As Integer
        Dim j As Integer
        Try
            SyncLock client.GetStream
                nRead = client.GetStream.EndRead(ar)
            End SyncLock
            If nRead > 0 Then
                recBuf = ""
                Dim fc As Byte
                fc = readBuffer(7)

                If fc >= 3 And fc <= 4 Then
                    ' Values are taken only when the byte count matches the requested count;
                    ' otherwise nothing is added, but recOK is still set so the wait ends.
                    If mapLen = readBuffer(8) \ 2 Then
                        For j = 0 To mapLen - 1
                            recBuf = recBuf + mapAddr(j + 1).ToString + "," + (readBuffer(2 * j + 9) * 256 + readBuffer(2 * j + 10)).ToString + ";"
                        Next
                    Else

                    End If
                    ' The window takes and clears InputValue under the same lock, so no value is
                    ' lost or shown twice.
                    SyncLock Me
                        InputValue = InputValue + recBuf
                    End SyncLock
                    recOK = True
                ElseIf fc = 33 Then
                    If mapLen33 = readBuffer(8) \ 2 Then
                        For j = 0 To mapLen33 - 1
                            recBuf = recBuf + mapAddr33(j + 1).ToString + "," + (readBuffer(2 * j + 9) * 256 + readBuffer(2 * j + 10)).ToString + ";"
                        Next
                    Else

                    End If
                    SyncLock Me
                        InputValue = InputValue + recBuf
                    End SyncLock
                    recOK = True
                ElseIf fc = 6 Then
                    recOutOK = True
                    ' An exception reply answers its request too, so it ends that request's wait.
                ElseIf fc = &H86 Then
                    recOutOK = True
                ElseIf fc = &H83 Then
                    recOK = True
                ElseIf fc = 16 Then
                    rec16OutOK = True
                ElseIf fc = &H90 Then
                    rec16OutOK = True
                ElseIf fc = &H84 Then
                    recOK = True
                ElseIf fc = &HA1 Then
                    recOK = True
                Else
                    ' Any other code clears recOK, so the pending read waits on until its timeout.
                    recOK = False
                End If

                ' A zero-byte read, which means the server closed the connection, skips this and
                ' ends the read chain.
                client.GetStream.BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf DoRead, Nothing)
            End If
        Catch ex As Exception
            ' A failed read closes the socket, which makes Run_Thread reconnect.
            mFault = "DoRead:Tcp Connect Fault"
            client.Client.Close()
        End Try
    End Sub

    ' Transmission data
    Private Function SendData(ByVal sendBytes() As Byte, ByVal mStart As Integer, ByVal mLen As Integer) As Boolean
        ' Returns False without writing while unconnected; a failed write closes the socket, so
        ' Run_Thread reconnects on its next pass.
        If client.Client.Connected Then
            Try
                SyncLock client.GetStream
                    client.GetStream.Write(sendBytes, mStart, mLen)
                End SyncLock
                Return True
            Catch ex As Exception
                mFault = "SendDataTcp SendData Fault"
                client.Client.Close()
                Return False
            End Try
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Stops the polling thread, so that it does not connect again, and closes the socket.
    ''' </summary>
    Public Sub Close()
        runThread.Abort()
        client.Client.Close()
    End Sub
End Class
