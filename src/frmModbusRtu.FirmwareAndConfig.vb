' Loads a .cfg INI file into a device tree and three list views, sends a .bin image to the device
' in 128-byte packets, writes a fixed serial number, and reads and writes a block of configuration
' bytes. Every device exchange follows one pattern: reset inBufIndex, clear the transmit buffer,
' write a frame through moRS232, then poll inBufIndex and inBuf in a Sleep/DoEvents loop.
' RecWaitTimer counts the loop until a reply of the expected length and leading bytes arrives or
' the count runs out; inBuf and inBufIndex are filled outside this file. The mCFG array is the
' shared configuration image. ReadCFG fills it from the device, ShowCFG and SetDefault push it
' into the controls, each control's change handler writes edits back into its mCFG slot, and
' WriteCFG sends it. ReadCFG and WriteCFG only act when HardVer is above 200, so ReadOldVer must
' have set HardVer first.
Partial Public Class frmModbusRtu
    Inherits Form

    ''' <summary>
    ''' Loads a .cfg INI file chosen by the user. The tree gets a device node keyed "1", labelled
    ''' with the SN value and given three child nodes, but only when the tree is empty, so loading a
    ''' second file keeps the first SN label.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Filter = "All files (*.cfg)|*.cfg"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim Path As String = OpenFileDialog1.FileName
            Dim sn As String = Gloable.ReadINI(Path, "Setting", "SN")
            If TreeViewDevices.Nodes.Count = 0 Then
                TreeViewDevices.Nodes.Add("1", sn, 1, 1)
                TreeViewDevices.Nodes("1").Nodes.Add("Communication Setting")
                TreeViewDevices.Nodes("1").Nodes.Add("Recieve CAN")
                TreeViewDevices.Nodes("1").Nodes.Add("Transmit CAN")
                TreeViewDevices.Nodes("1").ExpandAll()
            End If
            ' newListViewComm must leave at least five rows in ListViewComm, since rows 0 to 4 are
            ' written next. Parity is always shown as N, whatever the file holds.
            newListViewComm()
            ListViewComm.Items(0).SubItems(1).Text = Gloable.ReadINI(Path, "Setting", "RS233/485 Baud")
            ListViewComm.Items(1).SubItems(1).Text = "N"
            ListViewComm.Items(2).SubItems(1).Text = Gloable.ReadINI(Path, "Setting", "ByteSize")
            ListViewComm.Items(3).SubItems(1).Text = Gloable.ReadINI(Path, "Setting", "StopBits")
            ListViewComm.Items(4).SubItems(1).Text = Gloable.ReadINI(Path, "Setting", "CAN Baudrate")
            ' NUM gives the row count. Each row i reads the key named by its zero-based index and
            ' splits it on commas into sub-items, while the visible row number is i + 1. For
            ' example, NUM=2 and key 0 = "100,8" give row "1" with sub-items 100 and 8. A NUM that
            ' Val reads as 0 leaves the list empty.
            Dim rowcap As Int16 = Val(Gloable.ReadINI(Path, "Receive CAN", "NUM"))
            ListViewRec.Items.Clear()
            Dim i As Integer, j As Int16
            Dim head() As String
            For i = 0 To rowcap - 1
                ListViewRec.Items.Add((i + 1).ToString())
                head = Gloable.ReadINI(Path, "Receive CAN", i.ToString()).Split(",")
                For j = 0 To head.Length - 1
                    ListViewRec.Items.Item(i).SubItems.Add(head(j))
                Next
            Next
            ' The transmit rows are read the same way from the section named "Trasmit CAN", so the
            ' file must use that exact section name.
            rowcap = Val(Gloable.ReadINI(Path, "Trasmit CAN", "NUM"))
            ListViewSend.Items.Clear()
            For i = 0 To rowcap - 1
                ListViewSend.Items.Add((i + 1).ToString())
                head = Gloable.ReadINI(Path, "Trasmit CAN", i.ToString()).Split(",")
                For j = 0 To head.Length - 1
                    ListViewSend.Items.Item(i).SubItems.Add(head(j))
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes every selected transmit row. The remaining rows keep the number text given at load
    ''' time.
    ''' </summary>
    Private Sub btnSendDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendDelete.Click
        Dim li As ListViewItem
        For Each li In ListViewSend.SelectedItems
            li.Remove()
        Next
    End Sub

    Private Sub btnRecDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecDelete.Click
        Dim li As ListViewItem
        For Each li In ListViewRec.SelectedItems
            li.Remove()
        Next
    End Sub


    ''' <summary>
    ''' Only prepares the download panel; the transfer itself starts from btnOpenFile_Click.
    ''' </summary>
    Private Sub btnDownApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownApp.Click
        ProgressBar1.Value = 0
        PanelDownPro.Visible = True
        PanelDownPro.BringToFront()
        labSn.Text = "DeviceSN:" + mdeviceSn
    End Sub

    ''' <summary>
    ''' Runs the download and hides the panel whichever way it ends.
    ''' </summary>
    Private Sub btnOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFile.Click
        If Not downApp() Then
            MsgBox("down app fault", 0)
        Else
            MsgBox("down app success", 0)
        End If
        PanelDownPro.Visible = False
    End Sub

    ''' <summary>
    ''' Sends a .bin image in three phases and returns True only after each phase is acknowledged.
    ''' First a 10-byte start frame 0A 01, then data frames 0A 02 carrying at most 128 bytes each,
    ''' then a 10-byte finish frame 0A 03 with the total byte count. Any timeout or wrong reply
    ''' header shows a message and returns False at once, and cancelling the file dialog also
    ''' returns False.
    ''' </summary>
    Function downApp() As Boolean
        Dim buf(40960) As Byte
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Filter = "All files (*.bin)|*.bin"
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.FileName = ""
        Dim length As Integer
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim ReadPath As String = OpenFileDialog1.FileName
            ' The whole file is read into buf in one call, so the image must fit its 40961 bytes.
            ' length is the file size used by the packet arithmetic below.
            Using fs As System.IO.FileStream = System.IO.File.OpenRead(ReadPath)
                length = fs.Length
                fs.Read(buf, 0, length)
            End Using
        Else
            Return False
        End If
        Dim NewBin(9) As Byte
        NewBin(0) = &HA : NewBin(1) = &H1 : NewBin(2) = &H0
        NewBin(3) = &H0 : NewBin(4) = &H0 : NewBin(5) = &H0
        NewBin(6) = &H0 : NewBin(7) = &H0 : NewBin(8) = &H0
        NewBin(9) = &H0
        ' Resetting inBufIndex before writing makes the wait below count only the bytes of this
        ' reply.
        inBufIndex = 0
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(NewBin)
        RecWaitTimer = 0
        ' RecWaitTimer reaches 500 before the loop bound of 1000, so the loop ends only on an
        ' accepted reply or by returning False; with 1 ms sleeps this is at least about half a
        ' second. DoEvents keeps the form processing messages while inBuf is filled outside this
        ' method.
        For i As Integer = 1 To 1000
            System.Threading.Thread.Sleep(1)
            System.Windows.Forms.Application.DoEvents()
            RecWaitTimer = RecWaitTimer + 1
            If RecWaitTimer >= 500 Then
                MsgBox("down Device app Fault!")
                Return False
            End If
            ' Once 10 or more bytes have arrived the reply is judged at once: 0A 01 accepts it,
            ' and anything else fails.
            If inBufIndex >= 10 Then
                If inBuf(0) = &HA And inBuf(1) = &H1 Then
                    Exit For
                Else
                    MsgBox("down Device app Fault!")
                    Return False
                End If
            End If
        Next i
        Dim FLen As UInt16 = 0, Isend As Byte = 0
        Dim sendLen As Byte = 128
        ' Data frame layout: 0A 02, the byte offset FLen as low byte then high byte, the payload
        ' length, then the payload from index 5. A full packet is 133 bytes.
        ReDim NewBin(4 + sendLen)
        ' Packets run from 0 to length \ 128, and the last one is found by the test below rather
        ' than by the loop bound. For length 300, packets 0 and 1 carry 128 bytes each, and packet
        ' 2 carries 44, sets Isend and leaves FLen at 300. For length 256, the second packet
        ' already takes the else branch with 128 bytes, so the loop stops at i = 1.
        Dim pkgNum As Int16 = length \ sendLen
        For i As Integer = 0 To pkgNum
            NewBin(0) = &HA : NewBin(1) = &H2
            NewBin(2) = FLen Mod 256 : NewBin(3) = FLen \ 256
            If length - sendLen > i * sendLen Then
                NewBin(4) = sendLen
            Else
                NewBin(4) = length - i * sendLen : Isend = 1
            End If
            ' FLen is increased only after the header is filled, so each frame carries the offset
            ' of its own first byte, and after the loop FLen holds the total sent.
            FLen = FLen + NewBin(4)
            For n As Int16 = 0 To NewBin(4) - 1
                NewBin(5 + n) = buf(n + i * sendLen)
            Next
            inBufIndex = 0
            moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
            moRS232.Write(NewBin)
            RecWaitTimer = 0
            For j As Integer = 1 To 1000
                System.Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()
                RecWaitTimer = RecWaitTimer + 1
                If RecWaitTimer >= 500 Then
                    MsgBox("down Device app Fault!")
                    Return False
                End If

                ' The device must answer each data frame with at least sendLen + 5 bytes starting
                ' 0A 02 before the next packet is built.
                If inBufIndex >= sendLen + 5 Then
                    If inBuf(0) = &HA And inBuf(1) = &H2 Then
                        Exit For
                    Else
                        MsgBox("down Device app Fault!")
                        Return False
                    End If
                End If

            Next j
            ' A 100 ms pause follows every acknowledged packet.
            System.Threading.Thread.Sleep(100)
            System.Windows.Forms.Application.DoEvents()
            If Isend = 1 Then
                Exit For
            End If
            ' Progress is i * 100 / (length \ 128), for example 50 after packet 1 of a 300-byte
            ' file. The last packet skips this update, and 100% is set after the finish frame.
            ProgressBar1.Value = (i * 100) / (length \ sendLen)
            labProcess.Text = ProgressBar1.Value.ToString() + "%"

        Next i
        ' Waits one second after the last packet before sending the finish frame.
        System.Threading.Thread.Sleep(1000)
        System.Windows.Forms.Application.DoEvents()

        ' The finish frame carries FLen as low byte then high byte, giving the device the total
        ' length sent.
        ReDim NewBin(9)
        NewBin(0) = &HA : NewBin(1) = &H3
        NewBin(2) = FLen Mod 256 : NewBin(3) = FLen \ 256
        NewBin(4) = &H0 : NewBin(5) = &H0 : NewBin(6) = &H0
        NewBin(7) = &H0 : NewBin(8) = &H0 : NewBin(9) = &H0
        inBufIndex = 0
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(NewBin)
        RecWaitTimer = 0
        For i As Integer = 1 To 1000
            System.Threading.Thread.Sleep(1)
            System.Windows.Forms.Application.DoEvents()
            RecWaitTimer = RecWaitTimer + 1
            If RecWaitTimer >= 500 Then
                MsgBox("down Device app Fault!")
                Return False
            End If
            If inBufIndex >= 10 Then
                If inBuf(0) = &HA And inBuf(1) = &H3 Then
                    Exit For
                Else
                    MsgBox("down Device app Fault!")
                    Return False
                End If
            End If
        Next i
        ProgressBar1.Value = 100
        labProcess.Text = "100%"
        Return True

    End Function

    Private Sub frmModbusRtu_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
    End Sub

    ''' <summary>
    ''' Sends 0A 05, a length byte of 0x10 matching the 16 characters, then the ASCII codes of the
    ''' fixed string, making a 19-byte frame. Success needs a reply of at least 19 bytes starting 0A
    ''' 05.
    ''' </summary>
    Private Sub btnWriteSn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteSn.Click
        Dim buf(18) As Byte
        buf(0) = &HA : buf(1) = &H5 : buf(2) = &H10
        Dim str As String = "UGP3152115071001"
        For i As Int32 = 0 To 15
            buf(3 + i) = Asc(Mid(str, i + 1, 1))
        Next i
        inBufIndex = 0
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(buf)
        RecWaitTimer = 0
        ' With 5 ms sleeps, the 500-tick limit allows about 2.5 seconds for the reply.
        For i As Integer = 1 To 1000
            System.Threading.Thread.Sleep(5)
            System.Windows.Forms.Application.DoEvents()
            RecWaitTimer = RecWaitTimer + 1
            If RecWaitTimer >= 500 Then
                MsgBox("Write Sn Overtime!", 0)
                Return
            End If
            If inBufIndex >= 19 Then
                If inBuf(0) = &HA And inBuf(1) = &H5 Then
                    Exit For
                Else
                    MsgBox("Write SN Fault!", 0)
                    Return
                End If
            End If
        Next i

        MsgBox("Write SN Success", 0)
    End Sub

    ''' <summary>
    ''' Asks the device for its version and returns it as an integer, or 0 when no valid reply came.
    ''' It also sets HardVer, which ReadCFG and WriteCFG test, and fills the version, type and SN
    ''' labels.
    ''' </summary>
    Function ReadOldVer() As Integer
        Dim i As Integer, crc As Integer
        ' CRC16 covers the first four bytes of vVer and is stored high byte first at positions 4
        ' and 5, overwriting what was there.
        crc = CRC16(vVer, 4)
        vVer(4) = crc \ 256
        vVer(5) = crc Mod 256
        inBufIndex = 0
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(vVer)
        RecWaitTimer = 0
        ' Unlike the download waits, this loop never looks at the reply while waiting; it always
        ' spends about 0.5 seconds and only then checks inBuf.
        For i = 1 To 100
            System.Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()
            RecWaitTimer = RecWaitTimer + 1
            If RecWaitTimer >= 50 Then Exit For ' 0.5S Time Over
        Next i
        ' A valid reply has at least 23 bytes, passes CHKPage and carries 0x12 at index 1.
        If inBufIndex >= 23 Then
            If CHKPage(inBuf, inBufIndex) > 0 Then
                If inBuf(1) = &H12 Then
                    ' The version is big-endian in bytes 2 and 3 and shown divided by 100: bytes
                    ' 01 2D give 301, which is shown as 3.01.
                    HardVer = inBuf(2) * 256 + inBuf(3)
                    labVer.Text = Strings.Format(HardVer / 100, "###0.##")
                    labVer_V3.Text = Strings.Format(HardVer / 100, "###0.##")
                    ' Bytes 4 to 10 are shown as seven device-type characters, and bytes 11 to 19
                    ' as nine SN characters after the fixed GC prefix. crc is reused as the loop
                    ' index.
                    Label55.Text = "设备类型: " & Chr(inBuf(4)) & Chr(inBuf(5)) & Chr(inBuf(6)) & Chr(inBuf(7)) & Chr(inBuf(8)) & Chr(inBuf(9)) & Chr(inBuf(10))
                    Label58.Text = "SN:GC"
                    For crc = 0 To 8
                        Label58.Text = Label58.Text & Chr(inBuf(11 + crc))
                    Next
                    cmbFilterMode_V3.Items.Clear()
                    cmbFilterMode_V3.Items.AddRange(New Object() {"CAN1标准帧", "CAN1扩展帧"})
                    Return HardVer
                End If
            End If
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Reads the configuration block into mCFG and refreshes the controls. mLen sets the expected
    ''' length and chooses which display routine runs.
    ''' </summary>
    Function ReadCFG(Optional ByVal mLen As Integer = RS232_CFG_LEN_VER201) As Boolean
        Dim i As Integer, crc As Integer
        inBufIndex = 0
        ' The request gets its CRC as in ReadOldVer: computed over four bytes, with the high byte
        ' stored at position 4.
        crc = CRC16(vRead, 4)
        vRead(4) = crc \ 256
        vRead(5) = crc Mod 256
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(vRead)
        RecWaitTimer = 0
        For i = 1 To 100
            System.Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()
            RecWaitTimer = RecWaitTimer + 1
            If RecWaitTimer >= 50 Then Exit For ' 0.5S Time Over
        Next i

        ' With HardVer at 200 or below, or never set, the method returns False even if the device
        ' answered.
        If HardVer > 200 Then
            ' The reply must be exactly mLen + 5 bytes, with the mLen configuration bytes from
            ' position 2: 31 bytes for the 26 of V3.01.
            If inBufIndex = mLen + 5 Then
                If CHKPage(inBuf, inBufIndex) > 0 Then
                    If inBuf(1) = &H13 Then
                        For i = 0 To mLen - 1
                            mCFG(i) = inBuf(2 + i)
                        Next
                        ' Only the V3.03 length uses ShowCFG_V3; every other mLen, including the
                        ' default, uses ShowCFG.
                        If mLen = RS232_CFG_LEN_VER303 Then ShowCFG_V3() Else ShowCFG()
                        Return True
                    End If
                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Copies mCFG into the controls. Combo codes are stored 1-based, so a code of 1 selects index
    ''' 0, and a code of 0 gives index -1, which clears the selection.
    ''' </summary>
    Sub ShowCFG()
        Dim value1 As String
        Dim i, j, n As Integer
        Try
            value1 = ""
            cmbMode.SelectedIndex = mCFG(0) - 1
            cmbDirect.SelectedIndex = mCFG(1) - 1
            ' A nonzero byte checks the box. Setting these controls raises their change handlers,
            ' which write the same values back into mCFG.
            chkEnableInfo.Checked = mCFG(2)
            chkEnableID.Checked = mCFG(3)

            nudOffSetAddr.Value = mCFG(4)
            nudAddrLen.Value = mCFG(5)
            nudIntervalNUM.Value = mCFG(6)


            cmbRS232Baud.SelectedIndex = mCFG(7) - 1
            cmbCanBaud.SelectedIndex = mCFG(8) - 1
            cmbType.SelectedIndex = mCFG(9) - 1

            ' Four-byte fields are stored low byte first and shown high byte first. For example,
            ' SetDefault's mCFG(10) = 1 with bytes 11 to 13 at 0 shows as 00 00 00 01. The text
            ' keeps a trailing space.
            For i = 0 To 3
                value1 = value1 & String.Format("{0:X2} ", mCFG(13 - i))
            Next
            txtSendSign.Text = value1

            cmbFilterMode.SelectedIndex = mCFG(14) - 1
            chkEnableFilter.Checked = mCFG(15)

            value1 = ""
            For j = 0 To 3
                value1 = value1 & String.Format("{0:X2} ", mCFG(19 - j))
            Next
            txtFilterMask.Text = value1


            value1 = ""
            For n = 0 To 3
                value1 = value1 & String.Format("{0:X2} ", mCFG(23 - n))
            Next
            txtFilterID.Text = value1

            ' The start and end markers are single bytes, shown as two hex digits without the
            ' trailing space.
            txtStartSign.Text = Trim(String.Format("{0:X2} ", mCFG(24)))
            txtEndSign.Text = Trim(String.Format("{0:X2} ", mCFG(25)))

        Catch ex As Exception
            ' Any exception, such as a code outside a combo's range or a value outside a
            ' NumericUpDown's limits, shows the error message and leaves the controls after the
            ' failing one unchanged.
            MsgBox("读Flash错误!")
        End Try


    End Sub

    Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click
        SetDefault()
    End Sub

    ''' <summary>
    ''' Resets mCFG bytes 0 to 23 and sets the controls to the matching defaults. Bytes 24 and 25
    ''' change only through the start and end marker text boxes.
    ''' </summary>
    Public Sub SetDefault()
        mCFG(0) = 1
        mCFG(1) = 1
        mCFG(2) = 1
        mCFG(3) = 1
        mCFG(4) = 1
        mCFG(5) = 2
        mCFG(6) = 2
        mCFG(7) = 2
        mCFG(8) = 1
        mCFG(9) = 1
        mCFG(10) = 1
        mCFG(11) = 0
        mCFG(12) = 0
        mCFG(13) = 0
        mCFG(14) = 1
        mCFG(15) = 0
        mCFG(16) = 0
        mCFG(17) = 0
        mCFG(18) = 0
        mCFG(19) = 0
        mCFG(20) = 0
        mCFG(21) = 0
        mCFG(22) = 0
        mCFG(23) = 0

        ' Both mCFG and the controls are set because a change handler does not fire when a control
        ' already holds the value. Each index here is the mCFG code minus one; for example, RS232
        ' baud code 2 becomes index 1.
        cmbMode.SelectedIndex = 0
        cmbDirect.SelectedIndex = 0
        chkEnableInfo.Checked = True
        chkEnableID.Checked = True
        nudOffSetAddr.Value = 1
        nudAddrLen.Value = 2
        nudIntervalNUM.Value = 2
        cmbRS232Baud.SelectedIndex = 1
        cmbCanBaud.SelectedIndex = 0
        cmbType.SelectedIndex = 0
        txtSendSign.Text = "00 00 00 01"
        cmbFilterMode.SelectedIndex = 0
        chkEnableFilter.Checked = False
        txtFilterMask.Text = "00 00 00 00"
        txtFilterID.Text = "00 00 00 00"
        txtStartSign.Text = "00"
        txtEndSign.Text = "00"
    End Sub

    ''' <summary>
    ''' Uses the default length. ReadCFG already refreshes the controls, so this handler only
    ''' reports the result.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        If Not ReadCFG() Then
            MsgBox("读取参数失败！", 0)
        Else
            MsgBox("读取参数成功！", 0)
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        WriteCFG()
    End Sub

    ''' <summary>
    ''' Sends 01 06, the mLen configuration bytes, CRC, 1B; success only when the 01 16 echo
    ''' carries the same bytes.
    ''' </summary>
    Sub WriteCFG(Optional ByVal mLen As Integer = RS232_CFG_LEN_VER201)
        Dim i As Integer, crc As Integer

        ' The whole vWrite array is written, so it must hold at least mLen + 5 bytes.
        vWrite(0) = &H1
        vWrite(1) = &H6
        For i = 0 To mLen - 1
            vWrite(2 + i) = mCFG(i)
        Next
        ' The CRC covers bytes 0 to mLen + 1 and is stored high byte first. Adding the 0x1B end
        ' byte makes a frame of mLen + 5 bytes, 31 for V3.01.
        crc = CRC16(vWrite, mLen + 2)
        vWrite(mLen + 2) = crc >> 8
        vWrite(mLen + 3) = crc And &HFF
        vWrite(mLen + 4) = &H1B
        ' Resetting inBufIndex right before the write means the exact-length check below sees only
        ' this reply.
        inBufIndex = 0
        moRS232.PurgeBuffer(Rs232.PurgeBuffers.TxClear)
        moRS232.Write(vWrite)
        RecWaitTimer = 0
        ' The 100-tick limit ends the wait after about one second, well before the bound of 500.
        ' Unlike ReadCFG, every tick checks the reply, so a good echo ends the wait early.
        For i = 1 To 500
            System.Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()
            RecWaitTimer = RecWaitTimer + 1
            If RecWaitTimer >= 100 Then Exit For
            ' With HardVer at 200 or below, the reply is never examined and the method always
            ' reports failure after the timeout.
            If HardVer > 200 Then
                If inBufIndex = mLen + 5 Then
                    If CHKPage(inBuf, inBufIndex) > 0 Then
                        ' Success needs the 0x16 reply to echo all mLen bytes exactly as sent. Any
                        ' mismatch reports failure at once.
                        If inBuf(1) = &H16 Then
                            For crc = 0 To mLen - 1
                                If mCFG(crc) <> inBuf(2 + crc) Then
                                    MsgBox("设置参数失败！", 0)
                                    Return
                                End If
                            Next
                            MsgBox("设置参数成功！", 0)
                            Return
                        End If
                    End If

                End If
            End If

        Next i
        MsgBox("设置参数失败！", 0)
    End Sub

    ''' <summary>
    ''' The mode code decides which group of controls can be edited. Code 1 enables the info and ID
    ''' check boxes and the send marker, code 2 enables offset, length and interval, and any other
    ''' code enables the start and end markers. Disabling a control leaves its mCFG byte as it was.
    ''' </summary>
    Private Sub cmbMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMode.SelectedIndexChanged
        mCFG(0) = cmbMode.SelectedIndex + 1

        If mCFG(0) = 1 Then
            chkEnableInfo.Enabled = True
            chkEnableID.Enabled = True
            labPosition.Enabled = False
            labOffset.Enabled = False
            nudOffSetAddr.Enabled = False
            labLen.Enabled = False
            nudAddrLen.Enabled = False
            labInterval.Enabled = False
            nudIntervalNUM.Enabled = False
            labInterval2.Enabled = False
            labSendSign.Enabled = True
            txtSendSign.Enabled = True
            labHEX.Enabled = True
            labStartSign.Enabled = False
            txtStartSign.Enabled = False
            labEndSign.Enabled = False
            txtEndSign.Enabled = False
            labStartSignHEX.Enabled = False
            labEndSignHEX.Enabled = False
        ElseIf mCFG(0) = 2 Then
            chkEnableInfo.Enabled = False
            chkEnableID.Enabled = False
            labPosition.Enabled = True
            labOffset.Enabled = True
            nudOffSetAddr.Enabled = True
            labLen.Enabled = True
            nudAddrLen.Enabled = True
            labInterval.Enabled = True
            nudIntervalNUM.Enabled = True
            labInterval2.Enabled = True
            labSendSign.Enabled = False
            txtSendSign.Enabled = False
            labHEX.Enabled = False
            labStartSign.Enabled = False
            txtStartSign.Enabled = False
            labEndSign.Enabled = False
            txtEndSign.Enabled = False
            labStartSignHEX.Enabled = False
            labEndSignHEX.Enabled = False
        Else
            chkEnableInfo.Enabled = False
            chkEnableID.Enabled = False
            labPosition.Enabled = False
            labOffset.Enabled = False
            nudOffSetAddr.Enabled = False
            labLen.Enabled = False
            nudAddrLen.Enabled = False
            labInterval.Enabled = False
            nudIntervalNUM.Enabled = False
            labInterval2.Enabled = False
            labSendSign.Enabled = False
            txtSendSign.Enabled = False
            labHEX.Enabled = False
            labStartSign.Enabled = True
            txtStartSign.Enabled = True
            labEndSign.Enabled = True
            txtEndSign.Enabled = True
            labStartSignHEX.Enabled = True
            labEndSignHEX.Enabled = True
        End If
    End Sub

    Private Sub cmbDirect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDirect.SelectedIndexChanged
        ' Each combo stores its index plus one, matching the 1-based codes that ShowCFG reads
        ' back.
        mCFG(1) = cmbDirect.SelectedIndex + 1
    End Sub

    Private Sub chkEnableInfo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableInfo.CheckedChanged
        ' IIf turns the checked state into 1 or 0 for the configuration byte.
        mCFG(2) = IIf(chkEnableInfo.Checked, 1, 0)
    End Sub

    Private Sub chkEnableID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableID.CheckedChanged
        mCFG(3) = IIf(chkEnableID.Checked, 1, 0)
    End Sub

    Private Sub nudOffSetAddr_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudOffSetAddr.ValueChanged
        ' Convert.ToByte rounds the decimal value and throws for values above 255.
        mCFG(4) = Convert.ToByte(nudOffSetAddr.Value)
    End Sub

    Private Sub nudAddrLen_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudAddrLen.ValueChanged
        mCFG(5) = Convert.ToByte(nudAddrLen.Value)
    End Sub

    Private Sub nudIntervalNUM_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudIntervalNUM.ValueChanged
        mCFG(6) = Convert.ToByte(nudIntervalNUM.Value)
    End Sub


    Private Sub txtStartSign_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStartSign.TextChanged
        ' Assigning the trimmed text raises TextChanged again when trimming removed spaces, so the
        ' check can run twice. Validation runs on every edit, and a rejected entry shows a message
        ' and leaves mCFG(24) at its previous value.
        txtStartSign.Text = Trim(txtStartSign.Text)
        If CHKdat(txtStartSign.Text.ToUpper()) Then
            mCFG(24) = HexToDec(txtStartSign.Text.ToUpper())
        Else
            MsgBox("数据格式错误！", 0)
        End If
    End Sub
    Private Sub txtEndSign_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEndSign.TextChanged
        ' Works like the start marker handler, but writes mCFG(25).
        txtEndSign.Text = Trim(txtEndSign.Text)
        If CHKdat(txtEndSign.Text.ToUpper()) Then
            mCFG(25) = HexToDec(txtEndSign.Text.ToUpper())
        Else
            MsgBox("数据格式错误！", 0)
        End If
    End Sub

    Private Sub cmbRS232Baud_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRS232Baud.SelectedIndexChanged
        ' Stores the RS232 baud selection as a 1-based code in mCFG(7).
        mCFG(7) = cmbRS232Baud.SelectedIndex + 1
    End Sub

    Private Sub cmbCanBaud_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCanBaud.SelectedIndexChanged
        mCFG(8) = cmbCanBaud.SelectedIndex + 1
    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        mCFG(9) = cmbType.SelectedIndex + 1
    End Sub

End Class
