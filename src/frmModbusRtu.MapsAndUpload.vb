' Turns CAN map text into packed byte records and back, queries a device over the serial port for
' its mode and version, and loads the device's settings into the form's list views. GetMapValue
' packs each text line into an 8-byte record, the layout MapValueToRec displays; GetMapValue2
' packs 11-byte records, which MapValueToStr2 turns back into text. getMode and getVer share
' inBuf, inBufIndex and RecWaitTimer, and ConnectDevice calls them in that order to decide which
' panels to enable. The upload path sends a request with SendUploadComm, then doWithUpload reads
' the reply from readBuffer; it depends on the row order that newListViewComm creates.
Imports System.IO
Imports System.Threading
Partial Public Class frmModbusRtu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses up to 32 lines of five comma-separated fields into mBuf. A count byte goes at start,
    ''' followed by one 8-byte record per line. The return value is the number of bytes written, or
    ''' 0 when any line fails. That 0 is the only error signal the caller gets.
    ''' </summary>
    Public Function GetMapValue(ByVal strTemp As String, ByRef mBuf() As Byte, ByVal start As Int16) As Object
        Dim i As Integer
        Dim bTemp As Integer
        Dim bStart As Integer

        bStart = start

        Dim m As String()
        ' RemoveEmptyEntries drops blank lines, so they neither count toward the 32-line limit nor
        ' make the parse fail.
        m = strTemp.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        bTemp = m.Length

        ' Blank lines are left out. No line, or more than 32, returns 0 without touching mBuf.
        If m.Length > 32 Or m.Length = 0 Then
            Return 0
        End If

        ' The count byte is written before any line is checked, so a line that fails later returns
        ' 0 with mBuf already partly filled.
        mBuf(bStart) = m.Length
        Try
            For i = 0 To m.Length - 1
                ' Handles a carriage return the split left behind, such as one from a line ending
                ' of two CRs followed by an LF. Every entry is non-empty here, so Substring(Length
                ' - 1) is always valid.
                If m(i).Substring(m(i).Length - 1) = vbCr Then
                    m(i) = m(i).Substring(0, m(i).Length - 1)
                End If
            Next
            bStart += 1

            Dim j As Integer

            Dim t As UInt32
            Dim a As String()
            For j = 0 To bTemp - 1
                ' Every line must be at least 8 characters long and split into exactly 5 fields;
                ' one bad line rejects the whole text.
                If m(j).Length >= 8 Then
                    a = m(j).Split(",")
                    If a.Length = 5 Then
                        '30EB0000->00EB3000
                        t = Convert.ToUInt32(a(0), 16)
                        mBuf(bStart) = t Mod 256 : bStart += 1 : t = t \ 256
                        mBuf(bStart) = t Mod 256 : bStart += 1 : t = t \ 256
                        mBuf(bStart) = t Mod 256 : bStart += 1 : t = t \ 256
                        mBuf(bStart) = t Mod 256 : bStart += 1

                        ' Val returns a Double that is converted to UInt32, so a negative or
                        ' non-numeric-overflowing value throws and the Catch returns 0. Only the
                        ' low byte is stored, so 300 is saved as 44.
                        t = Val(a(1))
                        mBuf(bStart) = t Mod 256 : bStart += 1

                        t = Val(a(2))
                        mBuf(bStart) = t Mod 256 : bStart += 1


                        ' The fourth field is hex up to FFFF, and only its low byte is kept; for
                        ' example, 1A5 is stored as A5.
                        t = Convert.ToUInt16(a(3), 16)
                        mBuf(bStart) = t Mod 256 : bStart += 1

                        t = Val(a(4))
                        mBuf(bStart) = t Mod 256 : bStart += 1

                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            Next
        Catch ex As Exception
            ' Any conversion error, or an index past the end of mBuf, ends the parse with 0.
            Return 0
        End Try
        ' The count byte plus 8 bytes per line, so two lines return 17.
        Return bStart - start
    End Function
    ''' <summary>
    ''' Hex$ gives uppercase digits without padding, so values below 16 get a leading zero, for
    ''' example 10 becomes "0A".
    ''' </summary>
    Public Function myHex(ByVal v As Byte) As String
        Dim s As String
        s = Hex$(v)
        If s.Length = 1 Then
            s = "0" & s
        End If
        Return s
    End Function

    ''' <summary>
    ''' The four-byte CAN ID at start, stored lowest byte first, printed highest byte first in hex.
    ''' Upper bytes that myHex renders as "00" are left out while no byte above them is printed,
    ''' and the lowest byte is always printed: 23 01 00 00 gives "0123", 01 00 FF 18 gives
    ''' "18FF0001".
    ''' </summary>
    Public Function MapIDToStr(ByVal rbuf() As Byte, ByVal start As Integer) As String
        Dim rstr As String = ""
        Dim tmpstr As String
        tmpstr = myHex(rbuf(start + 3))
        If tmpstr <> "00" Then
            rstr = rstr + tmpstr
        End If
        tmpstr = myHex(rbuf(start + 2))
        ' Once a higher byte has been printed, a zero byte here must still appear as "00" so that
        ' the digits to the left keep their place.
        If tmpstr <> "00" Or rbuf(start + 3) <> 0 Then
            rstr = rstr + tmpstr
        End If
        tmpstr = myHex(rbuf(start + 1))
        If tmpstr <> "00" Or rbuf(start + 3) <> 0 Or rbuf(start + 2) <> 0 Then
            rstr = rstr + tmpstr
        End If
        Return rstr + myHex(rbuf(start))
    End Function


    ''' <summary>
    ''' Lets the user pick any file. The chosen path is shown in labFileName, which downMap2 then
    ''' reads.
    ''' </summary>
    Private Sub btnOpen2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen2.Click

        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Filter = "All files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            labFileName.Text = OpenFileDialog1.FileName
            downMap2()
        End If

    End Sub


    ''' <summary>
    ''' Loads the file named in labFileName, packs it with GetMapValue2 and shows the records
    ''' rebuilt as text in txtRecMap. The 1001-byte buffer covers the largest result of 1 + 32 × 11
    ''' = 353 bytes.
    ''' </summary>
    Sub downMap2()
        Dim txtTemp As String
        Dim i As Integer

        Dim txtValue(1000) As Byte
        ' An empty name or a missing file stops here with a message box, before anything is read.
        If labFileName.Text = "" Then
            MsgBox("文件名不能为空!")
            Exit Sub
        End If
        If Not File.Exists(labFileName.Text) Then
            MsgBox("文件不存在")
            Exit Sub
        End If
        txtTemp = ReadFile(labFileName.Text)
        ' A return of 0 means the text was rejected. Otherwise, txtValue(0) holds the record count
        ' and the records start at index 1.
        i = GetMapValue2(txtTemp, txtValue, 0)
        If i = 0 Then
            MsgBox("读取数据错误!")
            Exit Sub
        End If
        ' Decoding the packed bytes immediately shows how the file was understood, field by field.
        txtRecMap.Text = MapValueToStr2(txtValue(0), txtValue, 1)

    End Sub


    ''' <summary>
    ''' Works like GetMapValue, but each line needs more than 10 characters and exactly 7 fields,
    ''' and it packs 11 bytes per line: a 4-byte ID with the low byte first, four single bytes, then
    ''' a 2-byte value with the low byte first.
    ''' </summary>
    Public Function GetMapValue2(ByVal strTemp As String, ByRef mBuf() As Byte, ByVal start As Int16) As Object
        Dim i As Integer
        Dim bTemp As Integer
        Dim bStart As Integer

        bStart = start

        Dim m As String()
        m = strTemp.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        bTemp = m.Length

        If m.Length > 32 Or m.Length = 0 Then
            Return 0
        End If

        mBuf(bStart) = m.Length
        Try
            For i = 0 To m.Length - 1
                If m(i).Substring(m(i).Length - 1) = vbCr Then
                    m(i) = m(i).Substring(0, m(i).Length - 1)
                End If
            Next
            bStart += 1

            Dim j As Integer

            Dim t As UInt32
            Dim a As String()
            For j = 0 To bTemp - 1
                If m(j).Length > 10 Then
                    a = m(j).Split(",")
                    If a.Length = 7 Then
                        '30EB0000->00EB3000
                        t = Convert.ToUInt32(a(0), 16)
                        mBuf(bStart) = t Mod 256 : bStart += 1 : t = t \ 256
                        mBuf(bStart) = t Mod 256 : bStart += 1 : t = t \ 256
                        mBuf(bStart) = t Mod 256 : bStart += 1 : t = t \ 256
                        mBuf(bStart) = t Mod 256 : bStart += 1

                        t = Val(a(1))
                        mBuf(bStart) = t Mod 256 : bStart += 1

                        t = Val(a(2))
                        mBuf(bStart) = t Mod 256 : bStart += 1

                        t = Convert.ToUInt16(a(3), 16)
                        ' For values of 100 hex and above, subtracting 256 leaves the low byte
                        ' unchanged; for example, 1A5 becomes A5, the same byte that taking Mod
                        ' 256 of 1A5 gives.
                        t = t - 256
                        mBuf(bStart) = t Mod 256 : bStart += 1

                        t = Val(a(4))
                        mBuf(bStart) = t Mod 256 : bStart += 1
                        t = Val(a(5))
                        mBuf(bStart) = t Mod 256 : bStart += 1
                        t = Val(a(6))
                        ' The seventh field keeps 16 bits, low byte first, so 500 becomes F4 01.
                        mBuf(bStart) = t Mod 256 : bStart += 1 : t = t \ 256
                        mBuf(bStart) = t Mod 256 : bStart += 1


                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            Next
        Catch ex As Exception
            Return 0
        End Try
        ' The count byte plus 11 bytes per line, so three lines return 34.
        Return bStart - start
    End Function


    ''' <summary>
    ''' Rebuilds one text line per 11-byte record, starting at start, for mLen records. This is the
    ''' reverse of GetMapValue2's layout, except that every single byte is printed in decimal.
    ''' </summary>
    Public Function MapValueToStr2(ByVal mLen As Integer, ByVal rbuf() As Byte, ByVal start As Int16) As String
        Dim r As Integer
        Dim bStart As Integer

        MapValueToStr2 = ""

        bStart = start

        With Me

            For r = 0 To mLen - 1

                ' MapIDToStr reads the four ID bytes at bStart without moving it, which is why
                ' bStart is advanced by 4 separately.
                MapValueToStr2 = MapValueToStr2 & MapIDToStr(rbuf, bStart) & ","
                bStart = bStart + 4
                ' Str puts a leading space before non-negative numbers, so the fields come out
                ' like "18FF0001, 8, 1".
                MapValueToStr2 = MapValueToStr2 & Str(rbuf(bStart)) & ","
                bStart = bStart + 1
                MapValueToStr2 = MapValueToStr2 & Str(rbuf(bStart)) & ","
                bStart = bStart + 1
                MapValueToStr2 = MapValueToStr2 & Str(rbuf(bStart)) & ","
                bStart = bStart + 1
                MapValueToStr2 = MapValueToStr2 & Str(rbuf(bStart)) & ","
                bStart = bStart + 1
                MapValueToStr2 = MapValueToStr2 & Str(rbuf(bStart)) & ","

                bStart = bStart + 1
                ' The last two bytes form a 16-bit value with the low byte first: F4 01 gives 1 ×
                ' 256 + 244 = 500.
                MapValueToStr2 = MapValueToStr2 & Str(rbuf(bStart + 1) * 256 + rbuf(bStart))

                ' Lines are separated by CR LF, and nothing follows the last line.
                If r < mLen - 1 Then MapValueToStr2 = MapValueToStr2 & Chr(13) & Chr(10)

                bStart = bStart + 2
            Next

        End With
    End Function

    ''' <summary>
    ''' Row order matters. doWithUpload fills rows by index: 0 is the baud rate, 1 parity, 2 byte
    ''' size, 3 stop bits and 4 the CAN rate. The key and text of each row are equal, so rows can be
    ''' looked up by name as well.
    ''' </summary>
    Public Sub newListViewComm()
        ListViewComm.Items.Clear()
        ListViewComm.Items.Add("RS233/485 Baud", "RS233/485 Baud", 0)
        ListViewComm.Items.Item("RS233/485 Baud").SubItems.Add(" ")
        ListViewComm.Items.Add("Parity", "Parity", 0)
        ListViewComm.Items.Item("Parity").SubItems.Add(" ")
        ListViewComm.Items.Add("ByteSize", "ByteSize", 0)
        ListViewComm.Items.Item("ByteSize").SubItems.Add(" ")
        ListViewComm.Items.Add("StopBits", "StopBits", 0)
        ListViewComm.Items.Item("StopBits").SubItems.Add(" ")
        ListViewComm.Items.Add("CAN Baudrate", "CAN Baudrate", 0)
        ListViewComm.Items.Item("CAN Baudrate").SubItems.Add(" ")
    End Sub

    ''' <summary>
    ''' Sends a 13-byte query with command 20 at index 5 and returns byte 6 of the matching reply.
    ''' If no reply arrives in time, it returns 0.
    ''' </summary>
    Public Function getMode() As Int16
        Dim ReadBuf(12) As Byte
        Dim t As Integer

        ReadBuf(0) = &H10
        ReadBuf(1) = 0
        ReadBuf(2) = 0
        ReadBuf(3) = 8
        ReadBuf(4) = 0
        ReadBuf(5) = 20
        ReadBuf(6) = 0
        ReadBuf(7) = 0
        ReadBuf(8) = 0
        ReadBuf(9) = 0
        ReadBuf(10) = 0
        ReadBuf(11) = 0
        ReadBuf(12) = 0
        ' The count is cleared before sending, so the 13-byte check below cannot be satisfied by
        ' bytes left over from an earlier exchange.
        inBufIndex = 0
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(ReadBuf) 'Sends data already in buffer to comm port
        RecWaitTimer = 0
        ' RecWaitTimer reaches 500 first, so the loop stops after 500 passes of at least 1 ms
        ' each. 1000 is never reached.
        For t = 1 To 1000
            Threading.Thread.Sleep(1)
            Application.DoEvents()
            RecWaitTimer += 1
            If RecWaitTimer >= 500 Then
                Exit For
            End If

            If inBufIndex >= 13 Then
                ' A reply only counts if it starts with 10 hex and echoes command 20 at index 5.
                ' Any other reply keeps the loop waiting until the timeout.
                If inBuf(0) = &H10 And inBuf(5) = 20 Then
                    Return inBuf(6)
                End If
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Same exchange as getMode with command 21, and the same 500-pass timeout. A missing reply
    ''' returns 0.
    ''' </summary>
    Public Function getVer() As Int16
        Dim ReadBuf(12) As Byte
        Dim t As Integer

        ReadBuf(0) = &H10
        ReadBuf(1) = 0
        ReadBuf(2) = 0
        ReadBuf(3) = 8
        ReadBuf(4) = 0
        ReadBuf(5) = 21
        ReadBuf(6) = 0
        ReadBuf(7) = 0
        ReadBuf(8) = 0
        ReadBuf(9) = 0
        ReadBuf(10) = 0
        ReadBuf(11) = 0
        ReadBuf(12) = 0
        inBufIndex = 0
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(ReadBuf) 'Sends data already in buffer to comm port
        RecWaitTimer = 0
        For t = 1 To 1000
            Threading.Thread.Sleep(1)
            Application.DoEvents()
            RecWaitTimer += 1
            If RecWaitTimer >= 500 Then
                Exit For
            End If

            If inBufIndex >= 13 Then
                If inBuf(0) = &H10 And inBuf(5) = 21 Then
                    Return inBuf(6)
                End If
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' After Connect succeeds, mode 1 enables the app download controls. Mode 2 with device version
    ''' 1 reads a parameter version and enables the matching settings panel. Any other mode,
    ''' including the 0 that getMode returns on timeout, changes nothing.
    ''' </summary>
    Public Sub ConnectDevice(ByVal mComNum As Integer)
        Dim myMode As Byte
        Dim devVer As Byte
        Dim newVer As Integer
        If Connect(mComNum) Then
            myMode = getMode()
            If myMode = 1 Then
                PanelFirst.Visible = True
                btnDownApp.Enabled = True
            End If
            If myMode = 2 Then
                devVer = getVer()
                If devVer = 1 Then
                    newVer = ReadOldVer()
                    ' Clamping makes any version above 304 take the 303/304 path.
                    If newVer > 304 Then newVer = 304
                    Select Case newVer
                        ' A version of 0 shows "failed to read parameters". Versions not listed
                        ' here, such as 302, fall through without a message or any enabled
                        ' controls.
                        Case 0
                            MsgBox("读取参数失败！")
                        ' Enables the newer settings controls and changes the button caption to
                        ' "disconnect". The success message appears only when ReadCFG_V3 returns
                        ' True.
                        Case 303, 304
                            PanelCANCom.Visible = True
                            TabControl2.Enabled = True
                            btnDefault_V3.Enabled = True
                            btnRead_V3.Enabled = True
                            btnWrite_V3.Enabled = True
                            btnConnect.Text = "断开连接"
                            If newVer = 303 Then
                            Else
                            End If
                            If Not ReadCFG_V3() Then
                            Else
                                MsgBox("读取参数成功！")
                            End If
                        ' Version 301 uses the older panel and ReadCFG, with the same success
                        ' message rule.
                        Case 301
                            PanelCMB232.Visible = True
                            TabControl1.Enabled = True
                            btnDefault.Enabled = True
                            btnRead.Enabled = True
                            btnWrite.Enabled = True
                            btnConnect.Text = "断开连接"
                            If Not ReadCFG() Then
                            Else
                                MsgBox("读取参数成功！")
                            End If
                    End Select

                Else
                    ' Shows "wrong device type" when the version reply is anything other than 1,
                    ' including 0 on timeout.
                    MsgBox("设备类型错误！")
                End If
            End If
        Else
            isConnect = False
        End If
    End Sub


    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnConnect.Click
        TreeViewDevices.Nodes.Clear()
        dlgConnect.cmbDeviceType.SelectedIndex = 0
        If dlgConnect.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' An open port is closed before ConnectDevice opens the port just chosen.
            If moRS232.IsOpen = True Then
                moRS232.Close()
            End If
            ' The combo index is converted to a port number, so the first entry is port 1.
            gComNum = dlgConnect.cmbCom.SelectedIndex + 1
            ConnectDevice(gComNum)
        End If
    End Sub

    Private Sub TimerState_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Shows the list view and panel that match the node text and hides the other two. A node with
    ''' any other text changes only the caption.
    ''' </summary>
    Private Sub TreeViewDevices_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewDevices.AfterSelect
        labItems.Text = e.Node.Text
        ' The cases compare the exact node text, including the spelling "Recieve CAN", so renaming
        ' a node would break the match.
        Select Case e.Node.Text
            Case "Communication Setting"
                ListViewComm.Visible = True
                ListViewComm.Dock = DockStyle.Fill
                ListViewRec.Visible = False
                ListViewSend.Visible = False
                panelComm.Visible = True
                panelRec.Visible = False
                panelSend.Visible = False
                panelComm.Dock = DockStyle.Fill

            Case "Recieve CAN"
                ListViewComm.Visible = False
                ListViewRec.Visible = True
                ListViewSend.Visible = False
                ListViewRec.Dock = DockStyle.Fill
                panelComm.Visible = False
                panelRec.Visible = True
                panelSend.Visible = False
                panelRec.Dock = DockStyle.Fill

            Case "Transmit CAN"
                ListViewComm.Visible = False
                ListViewRec.Visible = False
                ListViewSend.Visible = True
                ListViewSend.Dock = DockStyle.Fill
                panelComm.Visible = False
                panelRec.Visible = False
                panelSend.Visible = True
                panelSend.Dock = DockStyle.Fill
        End Select
    End Sub

    Private Sub Panel13_Paint(ByVal sender As System.Object, ByVal e As Windows.Forms.PaintEventArgs)
    End Sub

    Private Sub ListViewComm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewComm.SelectedIndexChanged
        Dim selItems As System.Windows.Forms.ListView.SelectedListViewItemCollection
        selItems = ListViewComm.SelectedItems
        ' Both editors are hidden first, so clearing the selection leaves neither of them visible.
        txtComEdit.Visible = False
        cmbComm.Visible = False
        ' Rows are shown for editing one at a time: showing several would write each one's value
        ' into all of them.
        If selItems.Count <> 1 Then Exit Sub

        Dim item As ListViewItem
        For Each item In selItems
            If item.SubItems.Item(0).Text = "RS233/485 Baud" Then
                labComName.Text = item.SubItems.Item(0).Text
                cmbComm.Visible = True
                cmbComm.Items.Clear()
                cmbComm.Items.Add("115200")
                cmbComm.Items.Add("57600")
                cmbComm.Items.Add("5600")
                cmbComm.Items.Add("4300")
                cmbComm.Items.Add("38400")
                cmbComm.Items.Add("19200")
                cmbComm.Items.Add("9600")
                cmbComm.Items.Add("4800")
                cmbComm.Items.Add("2400")
                cmbComm.Items.Add("1200")
                cmbComm.Items.Add("600")
                ' The second column holds the rate, which selects its entry in the list above; a
                ' rate not in the list selects none.
                cmbComm.SelectedIndex = cmbComm.Items.IndexOf(item.SubItems.Item(1).Text)
            ElseIf item.SubItems.Item(0).Text = "CAN Baudrate" Then
                cmbComm.Visible = True
                cmbComm.Items.Clear()
                ' The "(K)" in the label marks the list values below as kbit/s.
                labComName.Text = item.SubItems.Item(0).Text & "(K)"
                cmbComm.Items.Add("1000")
                cmbComm.Items.Add("500")
                cmbComm.Items.Add("250")
                cmbComm.Items.Add("200")
                cmbComm.Items.Add("125")
                cmbComm.Items.Add("100")
                cmbComm.Items.Add("50")
                cmbComm.Items.Add("10")
                cmbComm.Items.Add("5")
                ' The same rule applies here.
                cmbComm.SelectedIndex = cmbComm.Items.IndexOf(item.SubItems.Item(1).Text)

            Else
                labComName.Text = item.SubItems.Item(0).Text
                txtComEdit.Visible = True
                txtComEdit.Text = item.SubItems.Item(1).Text
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sends a 13-byte request: ten fixed header bytes, two zero bytes, and the section number com
    ''' at index 12. It then polls for up to 4 s and returns True once RecOK is set.
    ''' </summary>
    Public Function SendUploadComm(ByVal com As Byte) As Boolean
        Dim SendBuf(100) As Byte
        SendBuf(0) = &H43
        SendBuf(1) = &H4F
        SendBuf(2) = &H4E
        SendBuf(3) = &H46
        SendBuf(4) = &H49
        SendBuf(5) = &H47
        SendBuf(6) = &H5F
        SendBuf(7) = &H47
        SendBuf(8) = &H45
        SendBuf(9) = &H54
        SendBuf(10) = 0
        SendBuf(11) = 0
        SendBuf(12) = com
        SendData(SendBuf, 0, 13)
        ' RecOK is cleared after sending, and the loop exits early only when RecOK turns True
        ' after one of its doRead calls.
        RecOK = False
        Dim t As Date
        t = Now
        Dim span As System.TimeSpan
        While True
            System.Threading.Thread.Sleep(9)
            Application.DoEvents()
            span = Now - t
            doRead()
            If RecOK Then
                ' After success, there is an extra 100 ms pause before the caller handles the
                ' reply.
                Threading.Thread.Sleep(100)
                Return True
            End If
            ' The timeout uses wall-clock time, so the Sleep and DoEvents calls count toward the
            ' 4000 ms. A timeout shows a message and returns False.
            If span.TotalMilliseconds > 4000 Then
                MsgBox("Upload Device Param Fault!")
                Return False
            End If
        End While

    End Function

    ''' <summary>
    ''' Requests sections 1, 2 and 3 in that order, and handles each reply before sending the next
    ''' request. The first failure stops the sequence, so the success message appears only after all
    ''' three sections have been handled.
    ''' </summary>
    Private Sub btnUpLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpLoad.Click

        If SendUploadComm(1) Then
            doWithUpload()
        Else
            Exit Sub
        End If
        If SendUploadComm(2) Then
            doWithUpload()
        Else
            Exit Sub
        End If
        If SendUploadComm(3) Then
            doWithUpload()
        Else
            Exit Sub
        End If

        MsgBox("UpLoad Data Success!")
    End Sub

    ''' <summary>
    ''' Handles one reply in readBuffer. Byte 12 selects the section: 1 fills the communication
    ''' rows, 2 the receive map and 3 the send map. A reply without the expected header is ignored.
    ''' </summary>
    Public Sub doWithUpload()
        Dim ID As String = ""
        Dim i As Int16
        For i = 0 To 9
            ' The first 10 bytes, read as characters, must spell "CONFIG_ACK".
            ID = ID & Chr(readBuffer(i))
        Next

        Dim k As Integer
        Dim recNum As Integer
        Dim sendNum As Integer
        Dim strTemp As String
        Dim tempNum As String
        k = 0
        strTemp = ""
        tempNum = ""
        Dim tempStr As String = ""
        Dim lBaud As Int64
        Dim lByteSize As Int64
        Dim lStopBits As Int64
        Dim lCAN As Int64 = 0
        Dim loopTime As Integer
        If ID = "CONFIG_ACK" Then
            Select Case readBuffer(12)
                Case 1
                    newListViewComm()
                    ' The scan starts at index 14, because k is increased before each read. Bytes
                    ' other than 05 are skipped one at a time. After a 05 comes a tag byte, and
                    ' tags 3 to 6 are followed by a 4-byte value with the low byte first.
                    k = 13

                    Do
                        k += 1
                        loopTime = readBuffer(k)
                        If loopTime = &H5 Then
                            k += 1
                            Select Case readBuffer(k)
                                Case 3
                                    k += 1
                                    ' Example: 05 03 00 C2 01 00 gives 1C200 hex, which is 115200.
                                    ' After k = k + 3, k sits on the last value byte, and the next
                                    ' pass moves past it.
                                    lBaud = readBuffer(k + 3)
                                    lBaud = lBaud * 256 + readBuffer(k + 2)
                                    lBaud = lBaud * 256 + readBuffer(k + 1)
                                    lBaud = lBaud * 256 + readBuffer(k)
                                    k = k + 3
                                    ListViewComm.Items.Item(0).SubItems.Item(1).Text = lBaud.ToString

                                Case 4
                                    k += 1
                                    lByteSize = readBuffer(k + 3)
                                    lByteSize = lByteSize * 256 + readBuffer(k + 2)
                                    lByteSize = lByteSize * 256 + readBuffer(k + 1)
                                    lByteSize = lByteSize * 256 + readBuffer(k)
                                    k = k + 3
                                    ListViewComm.Items.Item(2).SubItems.Item(1).Text = lByteSize
                                    ' No parity tag is read, so the parity row is always set to
                                    ' "N" together with the byte size.
                                    ListViewComm.Items.Item(1).SubItems.Item(1).Text = "N"

                                Case 5
                                    k += 1
                                    lStopBits = readBuffer(k + 3)
                                    lStopBits = lStopBits * 256 + readBuffer(k + 2)
                                    lStopBits = lStopBits * 256 + readBuffer(k + 1)
                                    lStopBits = lStopBits * 256 + readBuffer(k)
                                    k = k + 3
                                    ListViewComm.Items.Item(3).SubItems.Item(1).Text = lStopBits.ToString

                                Case 6
                                    k += 1
                                    lCAN = readBuffer(k + 3)
                                    lCAN = lCAN * 256 + readBuffer(k + 2)
                                    lCAN = lCAN * 256 + readBuffer(k + 1)
                                    lCAN = lCAN * 256 + readBuffer(k)

                                    k = k + 3
                                    ListViewComm.Items.Item(4).SubItems.Item(1).Text = lCAN.ToString
                                    ' Only the tag 6 entry ends the scan, so the section 1 reply
                                    ' must contain it.
                                    Exit Do
                            End Select
                        End If
                    Loop
                Case 2
                    ' Byte 14 holds the record count, and the records start at byte 15.
                    recNum = readBuffer(14)
                    MapValueToRec(recNum, readBuffer, 15)

                Case 3
                    sendNum = readBuffer(14)
                    MapValueToSend(sendNum, readBuffer, 15)
            End Select
        End If


    End Sub

    ''' <summary>
    ''' Fills ListViewRec with one row per 8-byte record, using the layout GetMapValue produces.
    ''' Each row has a 1-based number, the ID in hex, two decimal bytes, one byte in two-digit hex
    ''' and a final decimal byte.
    ''' </summary>
    Public Function MapValueToRec(ByVal mLen As Integer, ByVal rbuf() As Byte, ByVal start As Int16) As String
        Dim r As Integer
        Dim bStart As Integer

        MapValueToRec = ""

        bStart = start

        With Me
            ListViewRec.Items.Clear()

            For r = 0 To mLen - 1
                ListViewRec.Items.Add((r + 1).ToString)
                ' The return value is reused as scratch text for each column, so the function
                ' returns the last column's text, or "" when mLen is 0.
                MapValueToRec = MapIDToStr(rbuf, bStart)
                bStart = bStart + 4
                ' Trim removes the leading space that Str adds. MapIDToStr output has no spaces to
                ' remove.
                ListViewRec.Items.Item(r).SubItems.Add(Trim(MapValueToRec))
                MapValueToRec = Str(rbuf(bStart))
                ListViewRec.Items.Item(r).SubItems.Add(Trim(MapValueToRec))
                bStart = bStart + 1
                MapValueToRec = Str(rbuf(bStart))
                ListViewRec.Items.Item(r).SubItems.Add(Trim(MapValueToRec))
                bStart = bStart + 1
                ' This byte is shown in hex, matching the hex fourth field of the map text.
                MapValueToRec = myHex(rbuf(bStart))
                ListViewRec.Items.Item(r).SubItems.Add(Trim(MapValueToRec))
                bStart = bStart + 1
                MapValueToRec = Str(rbuf(bStart))
                ListViewRec.Items.Item(r).SubItems.Add(Trim(MapValueToRec))
                bStart = bStart + 1
            Next

        End With
    End Function
End Class
