Partial Public Class frmModbusRtu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' V3.03/V3.04 CAN-net panel. Same frames as V3.01 with RS232_CFG_LEN_VER303 configuration
    ''' bytes: the reply to vRead is 01 13, the 240 bytes, the CRC high byte first, 1B.
    ''' </summary>
    Function ReadCFG_V3() As Boolean
        Return ReadCFG(RS232_CFG_LEN_VER303)
    End Function

    ''' <summary>
    ''' Shows mCFG in the controls. Their handlers store back into mCFG while they change, and the
    ''' netmode handler changes dhcpc, so every control is set from a copy.
    ''' </summary>
    Sub ShowCFG_V3()
        Dim c() As Byte = mCFG.Clone()
        Dim i As Integer
        Dim li As ListViewItem
        Try
            netmode.SelectedIndex = c(44)
            dhcpc.SelectedIndex = c(63)
            netip.Text = IPText_V3(c, 0)
            netyanma.Text = IPText_V3(c, 4)
            netwangguan.Text = IPText_V3(c, 8)
            WifiSSID.Text = AsciiText_V3(c, 12, 20)
            softCanBaud1.SelectedIndex = c(32)
            softCanBaud2.SelectedIndex = c(33)
            can0port.Text = c(34) + c(35) * 256
            remoteip0.Text = IPText_V3(c, 36)
            remoteport0.Text = c(40) + c(41) * 256
            mode0.SelectedIndex = c(42)
            remotepro0.SelectedIndex = c(43)
            WifiKeyType.SelectedIndex = c(45)
            chkEnableFilter_V3.Checked = c(46)
            can1port.Text = c(48) + c(49) * 256
            remoteip1.Text = IPText_V3(c, 50)
            remoteport1.Text = c(54) + c(55) * 256
            mode1.SelectedIndex = c(56)
            remotepro1.SelectedIndex = c(57)
            WifiPass.Text = AsciiText_V3(c, 64, 20)
            remoteWifiSSID.Text = AsciiText_V3(c, 84, 37)
            remoteWifiPass.Text = AsciiText_V3(c, 121, 20)
            ' Filter groups: start ID then stop ID, low byte first; bit 31 of the start ID marks
            ' an extended frame group.
            lvFilter_V3.Items.Clear()
            For i = 0 To Math.Min(c(47), FILTERNUM) - 1
                li = lvFilter_V3.Items.Add(cmbFilterMode_V3.Items(c(144 + i * 8) >> 7))
                li.SubItems.Add(Hex(BitConverter.ToUInt32(c, 141 + i * 8) And &H7FFFFFFFUI).PadLeft(8, "0"c))
                li.SubItems.Add(Hex(BitConverter.ToUInt32(c, 145 + i * 8)).PadLeft(8, "0"c))
            Next
            StoreFilter_V3()
        Catch ex As Exception
            MsgBox("读Flash错误!")
        End Try
    End Sub

    Private Function IPText_V3(ByVal c() As Byte, ByVal start As Integer) As String
        Return c(start) & "." & c(start + 1) & "." & c(start + 2) & "." & c(start + 3)
    End Function

    Private Function AsciiText_V3(ByVal c() As Byte, ByVal start As Integer, ByVal mLen As Integer) As String
        Return System.Text.Encoding.ASCII.GetString(c, start, mLen).Split(Chr(0))(0)
    End Function

    ''' <summary>
    ''' Stores a dotted address one byte a part; False, leaving mCFG as it was, unless it has four
    ''' parts of digits up to 255.
    ''' </summary>
    Private Function SetIP_V3(ByVal v As String, ByVal start As Integer) As Boolean
        Dim p() As String = v.Split(".")
        Dim i As Integer
        If p.Length <> 4 Then Return False
        For i = 0 To 3
            If Not chkNum(p(i)) OrElse Val(p(i)) > 255 Then Return False
        Next
        For i = 0 To 3
            mCFG(start + i) = Val(p(i))
        Next
        Return True
    End Function

    ''' <summary>
    ''' Stores a port low byte first; False, leaving mCFG as it was, unless it is digits up to 65535.
    ''' </summary>
    Private Function SetPort_V3(ByVal v As String, ByVal start As Integer) As Boolean
        If Not chkNum(v) OrElse Val(v) > 65535 Then Return False
        mCFG(start) = Val(v) Mod 256
        mCFG(start + 1) = Val(v) \ 256
        Return True
    End Function

    ''' <summary>
    ''' Stores text as ASCII, zero-padded to mLen bytes.
    ''' </summary>
    Private Sub SetText_V3(ByVal v As String, ByVal start As Integer, ByVal mLen As Integer)
        Array.Clear(mCFG, start, mLen)
        System.Text.Encoding.ASCII.GetBytes(v, 0, Math.Min(v.Length, mLen), mCFG, start)
    End Sub

    ''' <summary>
    ''' Stores the rows of lvFilter_V3 as the filter groups, and their number as mFilterGroup_V3.
    ''' </summary>
    Private Sub StoreFilter_V3()
        Dim i As Integer
        Array.Clear(mCFG, 141, FILTERNUM * 8)
        mFilterGroup_V3 = lvFilter_V3.Items.Count
        mCFG(47) = mFilterGroup_V3
        For i = 0 To mFilterGroup_V3 - 1
            With lvFilter_V3.Items(i)
                BitConverter.GetBytes(Convert.ToUInt32(.SubItems(1).Text, 16)).CopyTo(mCFG, 141 + i * 8)
                If cmbFilterMode_V3.Items.IndexOf(.Text) = 1 Then mCFG(144 + i * 8) = mCFG(144 + i * 8) Or &H80
                BitConverter.GetBytes(Convert.ToUInt32(.SubItems(2).Text, 16)).CopyTo(mCFG, 145 + i * 8)
            End With
        Next
    End Sub

    Public Sub SetDefault_v3()
        Array.Clear(mCFG, 0, RS232_CFG_LEN_VER303)
        mCFG(44) = 1
        SetIP_V3("192.168.1.10", 0)
        SetIP_V3("255.255.255.0", 4)
        SetIP_V3("192.168.1.1", 8)
        SetIP_V3("192.168.1.100", 36)
        SetIP_V3("192.168.1.100", 50)
        SetPort_V3("20001", 34)
        SetPort_V3("20001", 40)
        SetPort_V3("20002", 48)
        SetPort_V3("20002", 54)
        ShowCFG_V3()
    End Sub

    Private Sub btnRead_V3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead_V3.Click
        If Not ReadCFG_V3() Then
            MsgBox("读取参数失败！", 0)
        Else
            MsgBox("读取参数成功！", 0)
        End If
    End Sub

    Private Sub btnWrite_V3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite_V3.Click
        WriteCFG(RS232_CFG_LEN_VER303)
    End Sub

    ''' <summary>
    ''' Adds a group from the mode box and the two hex IDs; at most FILTERNUM groups.
    ''' </summary>
    Private Sub btnAddFilter_V3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFilter_V3.Click
        Dim li As ListViewItem
        If lvFilter_V3.Items.Count >= FILTERNUM Then
            MsgBox("最多" & FILTERNUM & "组滤波器！", 0)
            Return
        End If
        For Each v As String In New String() {txtStartID_V3.Text, txtStopID_V3.Text}
            If v.Length = 0 Or v.Length > 8 Or Not v.ToUpper.All(Function(ch) CHKdat(ch)) Then
                MsgBox("数据格式错误！", 0)
                Return
            End If
        Next
        li = lvFilter_V3.Items.Add(cmbFilterMode_V3.Text)
        li.SubItems.Add(txtStartID_V3.Text.ToUpper.PadLeft(8, "0"c))
        li.SubItems.Add(txtStopID_V3.Text.ToUpper.PadLeft(8, "0"c))
        StoreFilter_V3()
    End Sub

    Private Sub btnDelFilter_V3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelFilter_V3.Click
        For Each li As ListViewItem In lvFilter_V3.SelectedItems
            li.Remove()
        Next
        StoreFilter_V3()
    End Sub

    ''' <summary>
    ''' Where each field of the panel starts in mCFG (the mCFG layout of the V3.03 panel).
    ''' </summary>
    Private Function Start_V3(ByVal field As Object) As Integer
        Dim fields() As Object = {netip, netyanma, netwangguan, remoteip0, remoteip1, can0port, remoteport0, can1port, remoteport1, _
                                  WifiSSID, WifiPass, remoteWifiSSID, remoteWifiPass, softCanBaud2, mode0, remotepro0, WifiKeyType, mode1, remotepro1}
        Dim starts() As Integer = {0, 4, 8, 36, 50, 34, 40, 48, 54, 12, 64, 84, 121, 33, 42, 43, 45, 56, 57}
        Return starts(Array.IndexOf(fields, field))
    End Function

    Private Sub IP_V3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles netip.TextChanged, netyanma.TextChanged, netwangguan.TextChanged, remoteip0.TextChanged, remoteip1.TextChanged
        If Not SetIP_V3(sender.Text, Start_V3(sender)) Then MsgBox("数据格式错误！", 0)
    End Sub

    Private Sub Port_V3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles can0port.TextChanged, remoteport0.TextChanged, can1port.TextChanged, remoteport1.TextChanged
        If Not SetPort_V3(sender.Text, Start_V3(sender)) Then MsgBox("数据格式错误！", 0)
    End Sub

    ''' <summary>Each text box's MaxLength is the length of its field.</summary>
    Private Sub Text_V3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WifiSSID.TextChanged, WifiPass.TextChanged, remoteWifiSSID.TextChanged, remoteWifiPass.TextChanged
        SetText_V3(sender.Text, Start_V3(sender), sender.MaxLength)
    End Sub

    Private Sub Combo_V3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles softCanBaud2.SelectedIndexChanged, mode0.SelectedIndexChanged, remotepro0.SelectedIndexChanged, WifiKeyType.SelectedIndexChanged, mode1.SelectedIndexChanged, remotepro1.SelectedIndexChanged
        mCFG(Start_V3(sender)) = sender.SelectedIndex
    End Sub
End Class
