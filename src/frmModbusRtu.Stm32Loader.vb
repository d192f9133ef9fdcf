' Keeps a configuration byte array, mCFG, in step with the form's controls, and drives two ways of
' loading firmware over the serial port object moRS232. The hex text handlers read space-separated
' tokens from the last one backward into fixed mCFG slots, while the combo and checkbox handlers
' store an index or a 0/1 flag. downStm32App and the flash-write handlers share the same exchange:
' clear inBufIndex, write, then poll with Sleep(1) and DoEvents until inBufIndex grows, which
' happens outside these methods while RecDataThread, started in btnOpenCom_Click, runs.
' btnOpenHex_Click must run before btnWriteHEX_Click, because it fills Slen, BAnk, BINLEN and
' Binfile, which the write loop reads.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO

Partial Public Class frmModbusRtu
    Inherits System.Windows.Forms.Form

    'for falsh programe
    'define our global file data buffer

    Private Sub txtSendSign_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSendSign.TextChanged
        Dim str As String
        Dim HexArray() As String
        Dim i, len As Integer

        str = txtSendSign.Text
        str = str.ToUpper()
        ' Trim removes only the outer spaces before the split. For "12 34 56 78", the loop walks
        ' backward, so "78" goes to mCFG(10), "56" to 11, "34" to 12 and "12" to 13. With fewer
        ' tokens, only that many slots change; "AB" writes just mCFG(10). Double spaces produce
        ' empty tokens, which still go through CHKdat.
        HexArray = str.Trim(" ").Split(" "c)
        len = HexArray.Length

        ' At most the last four tokens are taken, so none runs on past index 13 into the filter
        ' mode and enable bytes.
        For i = 0 To Math.Min(len, 4) - 1
            ' On the first token CHKdat rejects, the loop stops. Slots written for later tokens
            ' keep their new values, and the rest keep their old ones.
            If CHKdat(HexArray(len - 1 - i)) Then
                mCFG(10 + i) = HexToDec(HexArray(len - 1 - i))
            Else
                VB.MsgBox("数据格式错误！")
                Exit Sub
            End If
        Next
    End Sub
    Private Sub cmbFilterMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFilterMode.SelectedIndexChanged
        ' The first list item stores 1. With no selection, SelectedIndex is -1, so 0 is stored.
        mCFG(14) = cmbFilterMode.SelectedIndex + 1
    End Sub

    Private Sub chkEnableFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableFilter.CheckedChanged
        ' IIf returns an Object, and under Option Strict Off it is converted implicitly to mCFG's
        ' element type.
        mCFG(15) = IIf(chkEnableFilter.Checked, 1, 0)
    End Sub

    Private Sub txtFilterMask_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilterMask.TextChanged
        Dim str As String
        Dim HexArray() As String
        Dim i, len As Integer
        str = txtFilterMask.Text
        str = str.ToUpper()
        HexArray = str.Trim(" ").Split(" "c)
        len = HexArray.Length

        ' The same backward parse as the send-sign box, but into mCFG(16) to mCFG(19); the last
        ' token lands in 16.
        For i = 0 To Math.Min(len, 4) - 1
            If CHKdat(HexArray(len - 1 - i)) Then
                mCFG(16 + i) = HexToDec(HexArray(len - 1 - i))
            Else
                VB.MsgBox("数据格式错误！")
                Exit Sub
            End If
        Next
    End Sub

    Private Sub txtFilterID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilterID.TextChanged
        Dim str As String
        Dim HexArray() As String
        Dim i, len As Integer

        str = txtFilterID.Text
        str = str.ToUpper()
        HexArray = str.Trim(" ").Split(" "c)
        len = HexArray.Length

        ' Same parse again, this time into mCFG(20) to mCFG(23).
        For i = 0 To Math.Min(len, 4) - 1
            If CHKdat(HexArray(len - 1 - i)) Then
                mCFG(20 + i) = HexToDec(HexArray(len - 1 - i))
            Else
                VB.MsgBox("数据格式错误！")
                Exit Sub
            End If
        Next
    End Sub

    Private Sub cmbComm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbComm.SelectedIndexChanged
        Dim ori As String
        ' Only selected rows change; with nothing selected the handler does nothing. A row is
        ' colored UpdateColor only when its value text actually differs.
        For Each itm As ListViewItem In ListViewComm.SelectedItems
            ' Baud rows store the rate picked in the combo, as upload and download read them.
            ' Other rows take the edit box text.
            If itm.SubItems(0).Text = "RS233/485 Baud" Or itm.SubItems(0).Text = "CAN Baudrate" Then
                ori = itm.SubItems(1).Text
                itm.SubItems(1).Text = cmbComm.Text
                If ori <> itm.SubItems(1).Text Then itm.BackColor = UpdateColor
            Else
                ori = itm.SubItems(1).Text
                itm.SubItems(1).Text = txtComEdit.Text
                If (ori <> itm.SubItems(1).Text) Then itm.BackColor = UpdateColor
            End If
        Next
    End Sub

    ''' <summary>
    ''' Downloads an application image using frames whose first byte is 1A and
    ''' whose second byte is the step number. Step 1 reads the serial number, step 2 sends the
    ''' length, step 3 sends 64-byte chunks and step 4 is the write command. Each step clears
    ''' inBufIndex, writes, then polls in 1 ms steps until enough bytes arrive or its tick limit is
    ''' reached. Returns False on cancel, timeout, or a reply with the wrong header.
    ''' </summary>
    Public Function downStm32App() As Boolean
        ' Indices run 0 to 40960, so the buffer holds 40961 bytes, and the read below fills it
        ' from offset 0.
        Dim buf(1024 * 40) As Byte
        Dim tick, j, i As Integer
        Dim Length As Integer
        Dim len1 As Long
        Dim sndBUF() As Byte
        Dim filename As String
        Dim iLen As Short
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Filter = "All files (*.bin)|*.bin"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True '对话框关闭前还原目录
        OpenFileDialog1.FileName = ""
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            filename = OpenFileDialog1.FileName
            Using fs As FileStream = File.OpenRead(filename)
                Length = fs.Length
                fs.Read(buf, 0, Length)
            End Using
        Else
            Return (False)
        End If

        ' The step 1 frame is 8 bytes: header, step number, then six zero bytes.
        ReDim sndBUF(8 - 1)
        sndBUF(0) = &H1A
        sndBUF(1) = 1
        len1 = Length
        sndBUF(2) = 0
        sndBUF(3) = 0
        sndBUF(4) = 0
        sndBUF(5) = 0
        sndBUF(6) = 0
        sndBUF(7) = 0
        inBufIndex = 0
        ' Only the transmit side is purged. Stale received bytes are dropped by resetting
        ' inBufIndex just before.
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(sndBUF)
        RecWaitTimer = 0

        ' RecWaitTimer reaches 1000 before i reaches 2000, so the wait is at least about one
        ' second. Sleep(1) can last longer than 1 ms.
        For i = 1 To 2000
            Threading.Thread.Sleep(1) : Windows.Forms.Application.DoEvents()
            RecWaitTimer = RecWaitTimer + 1
            If (RecWaitTimer >= 1000) Then
                VB.MsgBox("down Device app over time1!")
                Return (False)
            End If
            ' The reply needs 13 bytes: two header bytes, then 11 characters at inBuf(2) to
            ' inBuf(12), appended to mdeviceSn.
            If (inBufIndex >= 13) Then
                If ((inBuf(0) = &H1A) And (inBuf(1) = 1)) Then
                    For j = 0 To 10
                        mdeviceSn = mdeviceSn + Chr(inBuf(2 + j))
                    Next j
                    VB.MsgBox(mdeviceSn)
                Else
                    VB.MsgBox("down Device app back Fault1!")
                    Return (False)
                End If
                Exit For
            End If
        Next i

        sndBUF(0) = &H1A
        sndBUF(1) = 2
        len1 = Length
        ' The length is split into four bytes, lowest first. For 10000 (0x2710): sndBUF(2)=0x10,
        ' sndBUF(3)=0x27, sndBUF(4)=0, sndBUF(5)=0.
        sndBUF(2) = len1 Mod 256
        len1 = len1 \ 256
        sndBUF(3) = len1 Mod 256
        len1 = len1 \ 256
        sndBUF(4) = len1 Mod 256
        len1 = len1 \ 256
        sndBUF(5) = len1 Mod 256
        sndBUF(6) = 0
        sndBUF(7) = 0

        inBufIndex = 0
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(sndBUF)
        RecWaitTimer = 0

        ' The length step waits up to about 5000 ticks and needs 8 reply bytes, but only the two
        ' header bytes are checked.
        For i = 1 To 6000
            Threading.Thread.Sleep(1) : Windows.Forms.Application.DoEvents()
            RecWaitTimer = RecWaitTimer + 1
            If (RecWaitTimer >= 5000) Then
                VB.MsgBox("down Device app over time1!")
                Return (False)
            End If
            If (inBufIndex >= 8) Then
                If ((inBuf(0) = &H1A) And (inBuf(1) = 2)) Then
                Else
                    VB.MsgBox("down Device app back Fault1!")
                    Return (False)
                End If
                Exit For
            End If
        Next i

        Dim chunk As Integer
        Dim SendDataLen As Byte
        Dim lastdata As Byte
        lastdata = 0

        SendDataLen = &H40

        ' Each chunk frame is 69 bytes: header, step, count, 64 data slots at 3 to 66, and slots
        ' 67 and 68, which nothing here assigns.
        ReDim sndBUF(SendDataLen + 5 - 1)
        For chunk = 0 To (Length \ SendDataLen)
            sndBUF(0) = &H1A
            sndBUF(1) = 3
            ' A chunk is full while more than 64 bytes remain past its start. For Length 130 the
            ' counts are 64, 64 and then 2, with the last chunk flagged. For Length 128, chunk 1
            ' takes 128-64=64 and is flagged last, so no empty chunk 2 is sent. For Length 0,
            ' chunk 0 carries count 0.
            If (Length - SendDataLen) > (chunk * SendDataLen) Then
                sndBUF(2) = SendDataLen
            Else
                sndBUF(2) = Length - chunk * SendDataLen
                lastdata = 1
            End If

            ' Only sndBUF(2) bytes are copied, yet the full 69-byte frame is written. In a short
            ' final chunk, the slots past the count still hold bytes from the previous chunk.
            For iLen = 0 To (sndBUF(2) - 1)
                sndBUF(3 + iLen) = buf(iLen + chunk * (SendDataLen))
            Next

            inBufIndex = 0
            moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
            moRS232.Write(sndBUF)
            RecWaitTimer = 0
            For tick = 1 To 1000
                Threading.Thread.Sleep(1) : Windows.Forms.Application.DoEvents()
                RecWaitTimer = RecWaitTimer + 1
                If (RecWaitTimer >= 500) Then
                    VB.MsgBox("down Device app over time 2-" + chunk.ToString)
                    Return (False)
                End If
                ' The device is expected to answer with as many bytes as the frame sent, 69, with
                ' matching header and step.
                If (inBufIndex >= SendDataLen + 5) Then

                    If ((inBuf(0) = &H1A) And (inBuf(1) = 3)) Then
                        Exit For
                    Else
                        VB.MsgBox("down Device app back Fault 2-" + chunk.ToString)
                        Return (False)
                    End If
                End If
            Next tick

            ' After each acknowledged chunk there is a fixed 100 ms pause before the next frame.
            Threading.Thread.Sleep(100) : Windows.Forms.Application.DoEvents()

            ' The last chunk leaves before the progress update, so the divisor Length\64 is never
            ' zero here. For Length 130, progress shows 0 and then 50, and 100 is set after step
            ' 4.
            If (lastdata = 1) Then Exit For
            ProgressBar1.Value = (chunk * 100) / (Length \ SendDataLen)
            labProcess.Text = ProgressBar1.Value.ToString & "%"
        Next chunk

        '***********************WRITE COMMAND *********************
        Threading.Thread.Sleep(1000) : Windows.Forms.Application.DoEvents()

        ' Step 4 repeats the same four-byte length encoding as step 2, under step number 4.
        ReDim sndBUF(8 - 1)
        sndBUF(0) = &H1A
        sndBUF(1) = 4
        len1 = Length
        sndBUF(2) = len1 Mod 256
        len1 = len1 \ 256
        sndBUF(3) = len1 Mod 256
        len1 = len1 \ 256
        sndBUF(4) = len1 Mod 256
        len1 = len1 \ 256
        sndBUF(5) = len1 Mod 256
        sndBUF(6) = 0
        sndBUF(7) = 0

        inBufIndex = 0
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(sndBUF)
        RecWaitTimer = 0

        ' The write command gets about 500 ticks and an 8-byte reply with header 1A 04.
        For i = 1 To 1000
            Threading.Thread.Sleep(1) : Windows.Forms.Application.DoEvents()
            RecWaitTimer = RecWaitTimer + 1
            If (RecWaitTimer >= 500) Then
                VB.MsgBox("down Device app overtime 3!")
                Return (False)
            End If
            If (inBufIndex >= 8) Then
                If ((inBuf(0) = &H1A) And (inBuf(1) = 4)) Then
                    Exit For
                Else
                    VB.MsgBox("down Device app back Fault 3!")
                    Return (False)
                End If
            End If
        Next i

        ProgressBar1.Value = 100
        labProcess.Text = "100%"

        Return (True)
    End Function
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The port is opened through OpenCOM with gComNum before the download. The Boolean result
        ' of downStm32App is not used.
        OpenCOM(gComNum)
        ProgressBar1.Value = 0
        PanelDownPro.Visible = True
        downStm32App()
    End Sub

    Private Sub btnOpenCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenCom.Click

        Dim m_TXBUFFER() As Byte

        Try
            ' The port settings are fixed at 57600 baud, 8 data bits, even parity, one stop bit
            ' and a 100 ms timeout, whatever port number gComNum holds.
            With moRS232
                .Port = gComNum
                .BaudRate = 57600
                .DataBit = 8
                .StopBit = Rs232.DataStopBit.StopBit_1
                .Parity = Rs232.DataParity.Parity_Even
                .Timeout = 100
            End With

            moRS232.Open()
            ' DTR and RTS are driven low right after opening.
            moRS232.Dtr = False
            moRS232.Rts = False
            ' A new receive thread starts only if the port reports open and no earlier thread is
            ' still alive, so reopening does not start a second reader.
            If moRS232.IsOpen And (RecDataThread Is Nothing OrElse Not RecDataThread.IsAlive) Then
                '线程设置

                RecDataThread = New Threading.Thread(AddressOf RecData_Thread)
                ' The receive thread starts only when the port actually opened and none runs yet.
                RecDataThread.Start()
            End If
        Catch ex As Exception
            MsgBox("打开 COM" + gComNum.ToString() + "口失败")
            Return
        End Try
        ' After a successful open, a single &H7F byte is sent expecting one reply byte. "Connect
        ' ok" is shown without looking at SendBinData's result.
        ReDim m_TXBUFFER(0)
        Labstate.BackColor = Color.Yellow
        m_TXBUFFER(0) = &H7F
        SendBinData(m_TXBUFFER, 1, 1)
        Labstate.Text = "Connect ok"
    End Sub

    Private Function SendBinData(ByRef TXBUFFER() As Byte, ByVal TXLEN As Long, ByVal RXLEN As Integer) As Integer
        Dim i64, j64 As Long

        ' Only the first TXLEN bytes are copied into Sendbuff, so callers may pass arrays longer
        ' than the count they send.
        ReDim Sendbuff(TXLEN - 1)
        For i64 = 0 To TXLEN - 1
            Sendbuff(i64) = TXBUFFER(i64)
        Next
        inBufIndex = 0
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(Sendbuff)
        ' With RXLEN 0 the call only writes and returns 0 at once; this is how the per-byte data
        ' sends in btnWriteHEX_Click avoid waiting.
        If (RXLEN > 0) Then
            RecWaitTimer = 0
            For i64 = 1 To 1000
                Threading.Thread.Sleep(1) : Windows.Forms.Application.DoEvents()
                RecWaitTimer = RecWaitTimer + 1
                If (RecWaitTimer >= 500) Then
                    VB.MsgBox("back overtime !")
                    SendBinData = (False)
                    Exit Function
                End If
                ' The first RXLEN received bytes are copied into Recvbuff, which callers read
                ' after the call returns.
                If (inBufIndex >= RXLEN) Then

                    For j64 = 0 To RXLEN - 1
                        Recvbuff(j64) = inBuf(j64)
                    Next

                    ' The result is 1 only when the last expected reply byte equals 121; any other
                    ' value gives 0. A timeout shows a message and assigns False, which converts
                    ' to 0.
                    If Recvbuff(RXLEN - 1) = 121 Then
                        SendBinData = (1)
                        Exit Function
                    Else
                        ' On a mismatching reply, the first sent byte is shown in decimal in
                        ' labWriteHex.
                        labWriteHex.Text = Sendbuff(0).ToString
                        SendBinData = (0)
                        Exit Function
                    End If
                End If
            Next i64
        End If
        SendBinData = (0)
    End Function

    Private Function Crccalc(ByRef TXBUFFER() As Byte, ByVal TXLEN As Long) As Byte
        Dim crccode As Byte
        Dim i64 As Long

        ' crccode starts at 0 and XORs the first TXLEN bytes. For 08 00 01 00 the result is 0x09.
        For i64 = 0 To TXLEN - 1
            crccode = crccode Xor TXBUFFER(i64)
        Next

        Crccalc = crccode
    End Function

    Private Sub cmdOpen_Click()

    End Sub
    Private Sub btnOpenHex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenHex.Click
        Dim i, j, k As Long
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Filter = "All files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True '对话框关闭前还原目录
        OpenFileDialog1.FileName = ""
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim filename As String = OpenFileDialog1.FileName
            Dim fs As FileStream = File.OpenRead(filename)
            Slen = fs.Length
            ' bin is sized to the file length, and Slen then becomes the count fs.Read actually
            ' returned.
            ReDim bin(Slen - 1)
            Slen = fs.Read(bin, 0, Slen)
            fs.Close()
        End If

        BAnk = Slen / 256
        ' BINLEN is the last index of BAnk+1 pages of 256 bytes. With BAnk 3, BINLEN = 4*256-1 =
        ' 1023.
        BINLEN = (BAnk + 1) * &H100 - 1
        Progresswrite.Maximum = BINLEN
        Progresswrite.Minimum = 0
        Progresswrite.Value = 0
        ReDim Binfile(BINLEN + 1)

        ' Bytes up to Slen come from the file. The rest of the final page is padded with &HFF, so
        ' every page sent later is a full 256 bytes.
        For i = 0 To BINLEN
            j = i Mod 256
            k = i / 256
            If (i < Slen) Then
                Binfile(i) = bin(i) '文件中的数据数组
            Else
                Binfile(i) = &HFF
            End If
        Next

    End Sub

    Private Sub btnWriteHEX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteHEX.Click
        Dim m_TXBUFFER() As Byte
        Dim bxor As Byte
        Dim t1, t2 As Long
        Dim i As Long
        Dim j As Integer
        ReDim m_TXBUFFER(2)
        '!@# earse whole flash
        m_TXBUFFER(0) = &H43
        ' Each two-byte command in this file is a byte followed by its bitwise complement: 43/BC,
        ' FF/00, 31/CE, 21/DE, 92/6D, 82/7D.
        m_TXBUFFER(1) = &HBC
        SendBinData(m_TXBUFFER, 2, 1)

        m_TXBUFFER(0) = &HFF
        m_TXBUFFER(1) = &H0
        SendBinData(m_TXBUFFER, 2, 1)

        Labstate.Text = "Earse flash ok"
        t1 = Environment.TickCount
        Labstate.Text = "Writing"

        ' The loop runs from 0 to BAnk inclusive, which matches the BAnk+1 pages padded in
        ' btnOpenHex_Click. Replies to the command and address steps are not checked.
        For i = 0 To BAnk
            '!@#Send write command
            ReDim m_TXBUFFER(2)
            m_TXBUFFER(0) = &H31
            m_TXBUFFER(1) = &HCE
            SendBinData(m_TXBUFFER, 2, 1)

            '!@#Send addr&len&check
            ReDim m_TXBUFFER(5)
            m_TXBUFFER(0) = 8
            ' The four bytes read big-endian give 0x08000000 + i*256. For page 300 they are 08 01
            ' 2C 00, and Crccalc appends 0x25.
            m_TXBUFFER(1) = i \ 256
            m_TXBUFFER(2) = (i Mod 256)
            m_TXBUFFER(3) = 0
            m_TXBUFFER(4) = Crccalc(m_TXBUFFER, 4)
            SendBinData(m_TXBUFFER, 5, 1)
            '!@#Send data

            ReDim m_TXBUFFER(0)
            ' The leading &HFF and the 256 data bytes each go out in their own write with no reply
            ' wait. bxor starts at &HFF, so the checksum covers the leading byte as well as the
            ' data.
            m_TXBUFFER(0) = &HFF
            SendBinData(m_TXBUFFER, 1, 0)
            bxor = &HFF
            For j = 0 To 255
                m_TXBUFFER(0) = Binfile(i * 256 + j)
                SendBinData(m_TXBUFFER, 1, 0)
                bxor = bxor Xor m_TXBUFFER(0)
            Next
            m_TXBUFFER(0) = bxor
            ' This is the only reply checked per page. With RXLEN 1, Recvbuff(0) is the last reply
            ' byte, and any value other than 121 stops the loop.
            SendBinData(m_TXBUFFER, 1, 1)
            If Recvbuff(0) <> 121 Then
                VB.MsgBox("Write flash error")
                Labstate.BackColor = Color.Red
                Exit Sub
            End If
            ' !@# Refresh display buffer
            Progresswrite.Value = 256 * i

        Next

        '!@#Send jump command
        If CheckJUMP.Checked Then
            ' When CheckJUMP is set, the jump command follows the same pattern as the page write:
            ' a command pair, then 08 00 00 00 with XOR checksum 08.
            ReDim m_TXBUFFER(1)
            m_TXBUFFER(0) = &H21
            m_TXBUFFER(1) = &HDE
            SendBinData(m_TXBUFFER, 2, 1)

            ReDim m_TXBUFFER(4)
            m_TXBUFFER(0) = &H8
            m_TXBUFFER(1) = &H0
            m_TXBUFFER(2) = &H0
            m_TXBUFFER(3) = &H0
            m_TXBUFFER(4) = &H8
            SendBinData(m_TXBUFFER, 5, 1)
        End If
        Progresswrite.Value = Progresswrite.Maximum
        ' Environment.TickCount gives milliseconds, so the difference is the elapsed time from
        ' erase to end.
        t2 = Environment.TickCount
        Labstate.Text = "Total time: " & t2 - t1 & " mS"
        Labstate.BackColor = Color.Green
    End Sub

    Private Sub btnUnReadProtect_Click(sender As System.Object, e As System.EventArgs) Handles btnUnReadProtect.Click
        Dim m_TXBUFFER() As Byte
        ReDim m_TXBUFFER(1)
        m_TXBUFFER(0) = &H92
        m_TXBUFFER(1) = &H6D
        ' A single command pair is sent. The label text is set whatever reply arrives or fails to
        ' arrive.
        SendBinData(m_TXBUFFER, 2, 1)
        Labstate.Text = "un read ok"
    End Sub

    Private Sub btnSetReadProtect_Click(sender As System.Object, e As System.EventArgs) Handles btnSetReadProtect.Click
        Dim m_TXBUFFER() As Byte
        ReDim m_TXBUFFER(1)
        m_TXBUFFER(0) = &H82
        m_TXBUFFER(1) = &H7D
        ' Same pattern as the unprotect button, with a different command pair and label.
        SendBinData(m_TXBUFFER, 2, 1)
        Labstate.Text = "set read ok"
    End Sub
    Private Sub netmode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles netmode.SelectedIndexChanged
        ' The selected index is stored as is, and modes 0 to 3 each enable a different set of
        ' controls. Mode 0 sets dhcpc to index 1 and mode 3 sets it to index 0; modes 1 and 2
        ' leave it unchanged.
        mCFG(44) = netmode.SelectedIndex
        If mCFG(44) = &H0 Then
            netip.Enabled = False
            netwangguan.Enabled = False
            netyanma.Enabled = False
            WifiKeyType.Enabled = False
            WifiSSID.Enabled = False
            WifiPass.Enabled = False
            remoteWifiSSID.Enabled = False
            remoteWifiPass.Enabled = False
            netshuoming.Text = "路由模式下WAN口自动获取IP" & vbNewLine & "WiFi为ap模式密码12345678 DHCP服务启动"
            dhcpc.SelectedIndex = 1
        End If

        If mCFG(44) = &H1 Then
            netip.Enabled = True
            netwangguan.Enabled = True
            netyanma.Enabled = True
            WifiKeyType.Enabled = False
            WifiSSID.Enabled = False
            WifiPass.Enabled = False
            remoteWifiSSID.Enabled = False
            remoteWifiPass.Enabled = False
            netshuoming.Text = "以太网模式下WAN口设置静态IP"
        End If

        If (mCFG(44) = &H2) Then
            netip.Enabled = True
            netwangguan.Enabled = True
            netyanma.Enabled = True
            WifiKeyType.Enabled = True
            WifiSSID.Enabled = False
            WifiPass.Enabled = False
            remoteWifiSSID.Enabled = True
            remoteWifiPass.Enabled = True
            netshuoming.Text = "WiFi-STA(无线网卡)模式下WAN口不可用"
        End If
        If (mCFG(44) = &H3) Then
            netip.Enabled = True
            netwangguan.Enabled = True
            netyanma.Enabled = True
            WifiKeyType.Enabled = True
            WifiSSID.Enabled = True
            WifiPass.Enabled = True
            remoteWifiSSID.Enabled = False
            remoteWifiPass.Enabled = False
            netshuoming.Text = "WiFi-AP(无线AP)模式下WAN口不可用，DHCP服务端服务启动"
            dhcpc.SelectedIndex = 0
        End If
        ' This runs after every branch, so remoteWifiSSID ends enabled in every mode, including
        ' those that disabled it above.
        remoteWifiSSID.Enabled = True
    End Sub
    Private Sub softCanBaud1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles softCanBaud1.SelectedIndexChanged
        ' The index is stored without the +1 that cmbFilterMode uses, so the first item stores 0.
        mCFG(32) = (softCanBaud1.SelectedIndex)
    End Sub

    Private Sub chkEnableFilter_V3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableFilter_V3.CheckedChanged
        ' The 0/1 flag in mCFG(46) and the panel's enabled state both follow the checkbox.
        mCFG(46) = IIf(chkEnableFilter_V3.Checked, 1, 0)
        If chkEnableFilter_V3.Checked = True Then
            panelFilter_V3.Enabled = True
        Else
            panelFilter_V3.Enabled = False
        End If
    End Sub

    Private Sub btnDefault_V3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault_V3.Click
        SetDefault_v3()
    End Sub
End Class
