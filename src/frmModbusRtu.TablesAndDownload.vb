' Edits, serializes and downloads the device configuration held in three list views: a transmit
' table, a receive table and a communication-settings list. Selecting a row copies its columns
' into edit controls, and each control's change handler writes back into the selected rows and
' colors the ones that changed. Download sends CONFIG_SET frames in a fixed order: the receive
' table, the transmit table, then the settings. After each frame, Wait polls doRead until RecOK is
' set or four seconds pass. The same tables are turned into comma-separated text, both for packing
' into frames and for the .cfg file written by Save As.
Option Explicit On
Imports System.IO.Ports
Imports System.IO
Imports System.Environment
Imports System.Threading
Imports System.Random
Imports Microsoft.VisualBasic
Imports System.Text

Partial Public Class frmModbusRtu
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the transmit table from a packed buffer, reading mLen records of 11 bytes each from
    ''' index start. Each record holds a 4-byte ID decoded by MapIDToStr, then format, type,
    ''' address, length and trace bytes, and a two-byte timer with its low byte first. rbuf must
    ''' hold start + 11 * mLen bytes. The address column is "1" followed by myHex of its byte. The
    ''' return value is the last text written, which is the final row's timer, or an empty string
    ''' when mLen is zero or less.
    ''' </summary>
    Public Function MapValueToSend(ByVal mLen As Integer, ByVal rbuf() As Byte, ByVal start As Short) As String
        Dim j As Integer
        Dim d As String
        d = ""
        j = start

        Me.ListViewSend.Items.Clear()
        For i As Integer = 0 To mLen - 1
            Me.ListViewSend.Items.Add((i + 1).ToString)
            d = MapIDToStr(rbuf, j)
            j = j + 4
            Me.ListViewSend.Items.Item(i).SubItems.Add(Trim(d))
            ' Str puts a leading space before non-negative numbers, so every cell is trimmed
            ' before it is added.
            d = Str(rbuf(j))
            Me.ListViewSend.Items.Item(i).SubItems.Add(Trim(d))
            j = j + 1
            d = Str(rbuf(j))
            Me.ListViewSend.Items.Item(i).SubItems.Add(Trim(d))
            j = j + 1
            d = "1" & myHex(rbuf(j))
            Me.ListViewSend.Items.Item(i).SubItems.Add(Trim(d))
            j = j + 1
            d = Str(rbuf(j))
            Me.ListViewSend.Items.Item(i).SubItems.Add(Trim(d))
            j = j + 1

            d = Str(rbuf(j))
            Me.ListViewSend.Items.Item(i).SubItems.Add(Trim(d))
            j = j + 1
            ' The timer is little-endian: bytes 0xE8 then 0x03 give 3 * 256 + 232 = 1000.
            d = Str(rbuf(j + 1) * 256 + rbuf(j))
            Me.ListViewSend.Items.Item(i).SubItems.Add(Trim(d))
            j = j + 2
        Next
        Return d
    End Function
    Private Sub ListViewSend_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewSend.SelectedIndexChanged
        ' Rows are shown for editing one at a time: each control set here writes its value into
        ' every selected row, so showing several would overwrite them with one another.
        If ListViewSend.SelectedItems.Count <> 1 Then Exit Sub
        For Each p As ListViewItem In ListViewSend.SelectedItems
            labSendGroup.Text = p.SubItems(0).Text
            txtSendID.Text = p.SubItems(1).Text
            ' The combos store their index, so a stored value of 0 selects index 0 and 1 or more
            ' selects index 1.
            cmbSendFormat.SelectedIndex = IIf(Val(p.SubItems(2).Text) < 1, 0, 1)
            cmbSendType.SelectedIndex = IIf(Val(p.SubItems(3).Text) < 1, 0, 1)
            txtSendAddr.Text = p.SubItems(4).Text
            txtSendLen.Text = p.SubItems(5).Text
            ' These assignments fire the combos' change handlers when the index differs, so a
            ' stored value above 1 can be rewritten as 1 and its row colored as edited. The text
            ' boxes write back identical text and leave the color alone.
            cmbSendTrace.SelectedIndex = IIf(Val(p.SubItems(6).Text) < 1, 0, 1)
            txtSendTimer.Text = p.SubItems(7).Text
        Next p

    End Sub


    ''' <summary>
    ''' Works like the transmit-table handler, but for the five receive columns; there is no trace
    ''' or timer column here.
    ''' </summary>
    Private Sub ListViewRec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListViewRec.SelectedIndexChanged
        If ListViewRec.SelectedItems.Count <> 1 Then Exit Sub
        For Each p As ListViewItem In ListViewRec.SelectedItems
            labRecGroup.Text = p.SubItems(0).Text
            txtRecID.Text = p.SubItems(1).Text
            cmbRecFormat.SelectedIndex = IIf(Val(p.SubItems(2).Text) < 1, 0, 1)
            cmbRecType.SelectedIndex = IIf(Val(p.SubItems(3).Text) < 1, 0, 1)
            txtRecAddr.Text = p.SubItems(4).Text
            txtRecLen.Text = p.SubItems(5).Text
        Next p
    End Sub

    ''' <summary>
    ''' Writes the edited ID into each selected row and marks the row with UpdateColor only when the
    ''' text actually differs, so refilling the controls from a row does not flag it. The handlers
    ''' below follow the same pattern, one column each.
    ''' </summary>
    Private Sub txtSendID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSendID.TextChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewSend.SelectedItems
            oldString = p.SubItems(1).Text
            p.SubItems(1).Text = txtSendID.Text
            If (oldString <> p.SubItems(1).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p

    End Sub

    Private Sub cmbSendFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSendFormat.SelectedIndexChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewSend.SelectedItems
            oldString = p.SubItems(2).Text
            ' SelectedIndex is stored as its number text, so the column holds 0 or 1, or -1 when
            ' the combo's selection is cleared.
            p.SubItems(2).Text = cmbSendFormat.SelectedIndex
            If (oldString <> p.SubItems(2).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p
    End Sub

    Private Sub cmbSendType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSendType.SelectedIndexChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewSend.SelectedItems
            oldString = p.SubItems(3).Text
            p.SubItems(3).Text = cmbSendType.SelectedIndex
            If (oldString <> p.SubItems(3).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p
    End Sub

    Private Sub txtSendAddr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSendAddr.TextChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewSend.SelectedItems
            oldString = p.SubItems(4).Text
            p.SubItems(4).Text = txtSendAddr.Text
            If (oldString <> p.SubItems(4).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p
    End Sub

    Private Sub txtSendLen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSendLen.TextChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewSend.SelectedItems
            oldString = p.SubItems(5).Text
            p.SubItems(5).Text = txtSendLen.Text
            If (oldString <> p.SubItems(5).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p
    End Sub

    Private Sub cmbSendTrace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSendTrace.SelectedIndexChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewSend.SelectedItems
            oldString = p.SubItems(6).Text
            p.SubItems(6).Text = cmbSendTrace.SelectedIndex
            If (oldString <> p.SubItems(6).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p
    End Sub

    Private Sub txtSendTimer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSendTimer.TextChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewSend.SelectedItems
            oldString = p.SubItems(7).Text
            p.SubItems(7).Text = txtSendTimer.Text
            If (oldString <> p.SubItems(7).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p
    End Sub

    ''' <summary>
    ''' The receive-table handlers write columns 1 to 5 the same way as their transmit counterparts,
    ''' with the same change check before coloring.
    ''' </summary>
    Private Sub txtRecID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRecID.TextChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewRec.SelectedItems
            oldString = p.SubItems(1).Text
            p.SubItems(1).Text = txtRecID.Text
            If (oldString <> p.SubItems(1).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p
    End Sub

    Private Sub cmbRecFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecFormat.SelectedIndexChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewRec.SelectedItems
            oldString = p.SubItems(2).Text
            p.SubItems(2).Text = cmbRecFormat.SelectedIndex
            If (oldString <> p.SubItems(2).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p
    End Sub

    Private Sub cmbRecType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecType.SelectedIndexChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewRec.SelectedItems
            oldString = p.SubItems(3).Text
            p.SubItems(3).Text = cmbRecType.SelectedIndex
            If (oldString <> p.SubItems(3).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p
    End Sub

    Private Sub txtRecAddr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRecAddr.TextChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewRec.SelectedItems
            oldString = p.SubItems(4).Text
            p.SubItems(4).Text = txtRecAddr.Text
            If (oldString <> p.SubItems(4).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p
    End Sub

    Private Sub txtRecLen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRecLen.TextChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewRec.SelectedItems
            oldString = p.SubItems(5).Text
            p.SubItems(5).Text = txtRecLen.Text
            If (oldString <> p.SubItems(5).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p
    End Sub


    ''' <summary>
    ''' Edits the value column of the selected communication setting; DownLoadCom and btnSaveAs read
    ''' these values by row position.
    ''' </summary>
    Private Sub txtComEdit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtComEdit.TextChanged
        Dim oldString As String
        For Each p As ListViewItem In ListViewComm.SelectedItems
            oldString = p.SubItems(1).Text
            p.SubItems(1).Text = txtComEdit.Text
            If (oldString <> p.SubItems(1).Text) Then
                p.BackColor = UpdateColor
            End If
        Next p

    End Sub

    ''' <summary>
    ''' Keeps the calling handler busy while pumping messages, polling doRead about every 9 ms until
    ''' RecOK becomes true, and then returns True. After 4000 ms it shows V in a message box and
    ''' returns False. RecOK is not cleared here, so callers clear it before the call; a stale True
    ''' would end the wait at once.
    ''' </summary>
    Function Wait(ByVal V As String) As Boolean
        Dim info As TimeSpan
        Dim sw As DateTime = Now
        Do
            Threading.Thread.Sleep(9) '让线程等待一下,免得执行1个空循环消耗过多CPU时间 
            Application.DoEvents()  '放弃当前的时间片,让控制权交给系统,继续执行程序 
            doRead()
            info = Now - sw
            If RecOK Then
                Exit Do
            End If
            If (info.TotalMilliseconds > 4000) Then
                MsgBox(V)
                Return False
            End If
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Stops at the first step whose reply times out. The receive and transmit tables are sent only
    ''' when they have rows, while the settings frame is always sent last. Each fault message
    ''' carries a different number so the failed step can be told apart.
    ''' </summary>
    Private Sub btnDownLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownLoad.Click
        If (ListViewRec.Items.Count > 0) Then
            ' Sleep takes milliseconds, so this pauses one second before the frame.
            Threading.Thread.Sleep(1000)
            DownLoadRec()
            ' RecOK is cleared after the frame is sent but before waiting; the reply is picked up
            ' by doRead inside Wait.
            RecOK = False
            If Not Wait("Download Data Fault..2") Then Return
        End If
        If (ListViewSend.Items.Count > 0) Then
            Threading.Thread.Sleep(1000)
            DownLoadSend()
            RecOK = False
            If Not Wait("Download Data Fault..3") Then Return
        End If
        DownLoadCom()
        RecOK = False
        If Not Wait("Download Data Fault..1") Then
            Return
        End If
        MsgBox("Download data Success!")
    End Sub

    ''' <summary>
    ''' Builds the settings frame: the ASCII tag CONFIG_SET, two zero bytes, frame type 1 and a zero
    ''' at index 13. Four 6-byte records follow from index 14, each a 0x05 byte, a setting number
    ''' from 3 to 6 and a 4-byte value. The values come from ListViewComm rows 0, 2, 3 and 4, the
    ''' rows btnSaveAs labels baud, byte size, stop bits and CAN baud rate. start ends at 37, so 38
    ''' bytes are sent.
    ''' </summary>
    Sub DownLoadCom()
        Dim mdata(200) As Byte
        Dim Valu As ULong
        Dim start As Short
        Dim i As Integer

        mdata(0) = &H43 'C
        mdata(1) = &H4F 'O
        mdata(2) = &H4E 'N
        mdata(3) = &H46 'F
        mdata(4) = &H49 'I
        mdata(5) = &H47 'G
        mdata(6) = &H5F '_
        mdata(7) = &H53 'S
        mdata(8) = &H45 'E
        mdata(9) = &H54 'T
        mdata(10) = &H0  '0x00
        mdata(11) = &H0  '0x00
        mdata(12) = &H1 '0x01
        mdata(13) = &H0
        start = 13

        mdata(start + 1) = &H5
        mdata(start + 2) = &H3
        ' Val reads leading digits and gives 0 for non-numeric text; a negative value makes CULng
        ' throw OverflowException.
        Valu = CULng(Val(ListViewComm.Items(0).SubItems(1).Text))
        For i = 0 To 3
            ' Splits the value into four bytes, least significant first: 9600 gives 128, 37, 0, 0,
            ' since 37 * 256 + 128 = 9600. Anything above four bytes is dropped.
            mdata(start + 3 + i) = (Valu \ (256 ^ i) Mod 256)
        Next i
        ' Each record takes 6 bytes, so start moves to the index just before the next record's
        ' first byte.
        start = start + 6
        mdata(start + 1) = &H5
        mdata(start + 2) = &H4
        Valu = CULng(Val(ListViewComm.Items(2).SubItems(1).Text))
        For i = 0 To 3
            mdata(start + 3 + i) = (Valu \ (256 ^ i) Mod 256)
        Next i
        start = start + 6
        mdata(start + 1) = &H5
        mdata(start + 2) = &H5
        Valu = CULng(Val(ListViewComm.Items(3).SubItems(1).Text))
        For i = 0 To 3
            mdata(start + 3 + i) = (Valu \ (256 ^ i) Mod 256)
        Next i
        start = start + 6
        mdata(start + 1) = &H5
        mdata(start + 2) = &H6
        Valu = CULng(Val(ListViewComm.Items(4).SubItems(1).Text))
        For i = 0 To 3
            mdata(start + 3 + i) = (Valu \ (256 ^ i) Mod 256)
        Next i
        start = start + 6

        SendData(mdata, 0, start + 1)

    End Sub
    ''' <summary>
    ''' Joins receive-table columns 1 to 5 of each row with commas, separating rows with CRLF and
    ''' leaving no trailing line break. The group number in column 0 is left out, and an empty table
    ''' gives an empty string. DownLoadRec passes this text to GetMapValue.
    ''' </summary>
    Function listRecToStr() As String
        Dim a As String
        a = ""
        For i As Integer = 0 To Me.ListViewRec.Items.Count - 1
            a = a + Me.ListViewRec.Items.Item(i).SubItems(1).Text + ","
            a = a + Me.ListViewRec.Items.Item(i).SubItems(2).Text + ","
            a = a + Me.ListViewRec.Items.Item(i).SubItems(3).Text + ","
            a = a + Me.ListViewRec.Items.Item(i).SubItems(4).Text + ","
            a = a + Me.ListViewRec.Items.Item(i).SubItems(5).Text
            If i < Me.ListViewRec.Items.Count - 1 Then a = a + vbCrLf
        Next
        Return a
    End Function
    ''' <summary>
    ''' Holds the same rows as listRecToStr, preceded by a NUM= line with the row count and each
    ''' prefixed with its zero-based index. One default row gives "NUM=1", CRLF, "0=0,0,0,0,0".
    ''' </summary>
    Function listRecToStr_S() As String
        Dim a As String
        a = "NUM=" + Me.ListViewRec.Items.Count.ToString + vbCrLf
        For i As Integer = 0 To Me.ListViewRec.Items.Count - 1
            a = a + i.ToString + "="
            a = a + Me.ListViewRec.Items.Item(i).SubItems(1).Text + ","
            a = a + Me.ListViewRec.Items.Item(i).SubItems(2).Text + ","
            a = a + Me.ListViewRec.Items.Item(i).SubItems(3).Text + ","
            a = a + Me.ListViewRec.Items.Item(i).SubItems(4).Text + ","
            a = a + Me.ListViewRec.Items.Item(i).SubItems(5).Text
            If i < Me.ListViewRec.Items.Count - 1 Then a = a + vbCrLf
        Next
        Return a
    End Function

    ''' <summary>
    ''' Transmit-table version of listRecToStr, with seven columns from ID through timer;
    ''' DownLoadSend hands it to GetMapValue2.
    ''' </summary>
    Function listSendToStr() As String
        Dim a As String
        a = ""
        For i As Integer = 0 To Me.ListViewSend.Items.Count - 1
            a = a + Me.ListViewSend.Items.Item(i).SubItems(1).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(2).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(3).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(4).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(5).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(6).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(7).Text

            If i < Me.ListViewSend.Items.Count - 1 Then a = a + vbCrLf
        Next
        Return a
    End Function
    ''' <summary>
    ''' Transmit-table version of listRecToStr_S, with seven columns per row.
    ''' </summary>
    Function listSendToStr_S() As String
        Dim a As String
        a = "NUM=" + Me.ListViewSend.Items.Count.ToString + vbCrLf
        For i As Integer = 0 To Me.ListViewSend.Items.Count - 1
            a = a + i.ToString + "="
            a = a + Me.ListViewSend.Items.Item(i).SubItems(1).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(2).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(3).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(4).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(5).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(6).Text + ","
            a = a + Me.ListViewSend.Items.Item(i).SubItems(7).Text

            If i < Me.ListViewSend.Items.Count - 1 Then a = a + vbCrLf
        Next
        Return a
    End Function
    ''' <summary>
    ''' Sends the receive table as frame type 2, using the same 13-byte CONFIG_SET header, followed
    ''' by whatever GetMapValue packs at index 13 from the table text. The returned length sets the
    ''' frame size, and the 341-byte buffer leaves 328 bytes after the header. A length of 0 is
    ''' reported and nothing is sent, which leaves the caller's Wait to time out with its own fault
    ''' message.
    ''' </summary>
    Sub DownLoadRec()

        Dim mdata(340) As Byte
        mdata(0) = &H43 'C
        mdata(1) = &H4F 'O
        mdata(2) = &H4E 'N
        mdata(3) = &H46 'F
        mdata(4) = &H49 'I
        mdata(5) = &H47 'G
        mdata(6) = &H5F '_
        mdata(7) = &H53 'S
        mdata(8) = &H45 'E
        mdata(9) = &H54 'T
        mdata(10) = &H0  '0x00
        mdata(11) = &H0  '0x00
        mdata(12) = &H2 '0x02
        Dim len As Integer
        len = GetMapValue(Me.listRecToStr, mdata, 13)
        If (len = 0) Then
            MsgBox("读取数据错误Rec!")
            Return
        End If

        SendData(mdata, 0, 13 + len)
    End Sub
    ''' <summary>
    ''' Transmit-table counterpart of DownLoadRec, sent as frame type 3 and packed by GetMapValue2.
    ''' </summary>
    Sub DownLoadSend()

        Dim mdata(340) As Byte
        mdata(0) = &H43 'C
        mdata(1) = &H4F 'O
        mdata(2) = &H4E 'N
        mdata(3) = &H46 'F
        mdata(4) = &H49 'I
        mdata(5) = &H47 'G
        mdata(6) = &H5F '_
        mdata(7) = &H53 'S
        mdata(8) = &H45 'E
        mdata(9) = &H54 'T
        mdata(10) = &H0  '0x00
        mdata(11) = &H0  '0x00
        mdata(12) = &H3 '0x03
        Dim len As Integer
        len = GetMapValue2(Me.listSendToStr, mdata, 13)
        If (len = 0) Then
            MsgBox("读取数据错误Send!")
            Return
        End If

        SendData(mdata, 0, 13 + len)
    End Sub


    ''' <summary>
    ''' Appends a transmit row numbered one past the current count. Every column starts at 0 except
    ''' the address, which starts at 100; the seven sub-items match the columns listSendToStr reads.
    ''' </summary>
    Private Sub btnSendAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendAdd.Click
        Dim i As Short
        i = ListViewSend.Items.Count
        Me.ListViewSend.Items.Add((i + 1).ToString)

        Me.ListViewSend.Items.Item(i).SubItems.Add(0)
        Me.ListViewSend.Items.Item(i).SubItems.Add(0)
        Me.ListViewSend.Items.Item(i).SubItems.Add(0)
        Me.ListViewSend.Items.Item(i).SubItems.Add(100)
        Me.ListViewSend.Items.Item(i).SubItems.Add(0)
        Me.ListViewSend.Items.Item(i).SubItems.Add(0)
        Me.ListViewSend.Items.Item(i).SubItems.Add(0)

    End Sub


    ''' <summary>
    ''' Appends a receive row numbered count + 1, with all five columns set to 0.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Short
        i = ListViewRec.Items.Count
        Me.ListViewRec.Items.Add((i + 1).ToString)
        Me.ListViewRec.Items.Item(i).SubItems.Add(0)
        Me.ListViewRec.Items.Item(i).SubItems.Add(0)
        Me.ListViewRec.Items.Item(i).SubItems.Add(0)
        Me.ListViewRec.Items.Item(i).SubItems.Add(0)
        Me.ListViewRec.Items.Item(i).SubItems.Add(0)

    End Sub

    ''' <summary>
    ''' While the socket reports connected, counts ticks in connectTime and sends a 13-byte
    ''' CONFIG_GET frame of type 4 on each tick once connectTime reaches 3. When the socket is not
    ''' connected, it only clears isConnect.
    ''' </summary>
    Private Sub TimerConnect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mTcp.Client.Connected Then
            connectTime = connectTime + 1
            If connectTime >= 3 Then
                Dim cdata(20) As Byte
                cdata(0) = &H43  'C
                cdata(1) = &H4F  'O
                cdata(2) = &H4E  'N
                cdata(3) = &H46  'F
                cdata(4) = &H49  'I
                cdata(5) = &H47  'G
                cdata(6) = &H5F  '_
                cdata(7) = &H47  'G
                cdata(8) = &H45  'E
                cdata(9) = &H54  'T 
                cdata(10) = 0
                cdata(11) = 0
                cdata(12) = &H4
                SendData(cdata, 0, 13)
            End If

        Else
            isConnect = False
        End If
    End Sub

    ''' <summary>
    ''' Builds INI-style text: a [Setting] section with the four values DownLoadCom sends, then the
    ''' receive and transmit tables in their NUM= form, each under its own section header. The file
    ''' is written as GB2312 and replaces any existing file of that name. Cancelling the dialog
    ''' writes nothing.
    ''' </summary>
    Private Sub btnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click
        Dim s As String
        s = "[Setting]" + vbCrLf
        s += "RS233/485 Baud=" + ListViewComm.Items(0).SubItems(1).Text + vbCrLf
        s += "ByteSize=" + ListViewComm.Items(2).SubItems(1).Text + vbCrLf
        s += "StopBits=" + ListViewComm.Items(3).SubItems(1).Text + vbCrLf
        s += "CAN Baudrate=" + ListViewComm.Items(4).SubItems(1).Text + vbCrLf
        s += "[Receive CAN]" + vbCrLf
        s += listRecToStr_S() + vbCrLf
        s += "[Trasmit CAN]" + vbCrLf
        s += listSendToStr_S() + vbCrLf

        SaveFileDialog1.InitialDirectory = Application.StartupPath
        SaveFileDialog1.Filter = "All files (*.cfg)|*.cfg"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.RestoreDirectory = True
        SaveFileDialog1.FileName = ""
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim strWrite As New IO.StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.GetEncoding("gb2312"))
            strWrite.Write(s)
            strWrite.Close()
            MsgBox("Save As Success!")
        End If

    End Sub
End Class
