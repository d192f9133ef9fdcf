''' <summary>The DRADEDOR-218 V3.03 CAN-net panel (PanelCANCom) against the device stand-in.</summary>
Public Class V303Tests

    ''' <summary>
    ''' The config bytes are seeded before the window opens, and the panel is expected to show them
    ''' on startup.
    ''' </summary>
    <Fact>
    Sub StartsIntoThePanelFilledFromTheDevice()
        Using line As New Line(303)
            Dim c() As Byte = line.Dev.Cfg
            c(0) = 10 : c(3) = 5 : c(34) = &HD2 : c(35) = 4 : c(44) = 1 : c(47) = 1
            Text.Encoding.ASCII.GetBytes("lab").CopyTo(c, 12)
            ' The first filter's start ID sits at offset 141. Bit 31 is set, so the row reads as
            ' an extended frame (扩展帧), and the ID shows as 00000123 with that bit removed.
            BitConverter.GetBytes(&H80000123UI).CopyTo(c, 141)
            BitConverter.GetBytes(&H456UI).CopyTo(c, 145)
            V301Tests.WithWindow(Sub(f)
                                     Assert.True(f.PanelCANCom.Visible)
                                     Assert.Equal({"10.0.0.5", "1234", "lab"}, {f.netip.Text, f.can0port.Text, f.WifiSSID.Text})
                                     Dim row As ListViewItem = f.lvFilter_V3.Items(0)
                                     ' IDs are shown as eight uppercase hex digits.
                                     Assert.Equal({"CAN1扩展帧", "00000123", "00000456"}, {row.Text, row.SubItems(1).Text, row.SubItems(2).Text})
                                 End Sub)
        End Using
    End Sub

    <Fact>
    Sub WriteThenReadBackTheSame()
        Using line As New Line(303)
            V301Tests.WithWindow(Sub(f)
                                     f.netip.Text = "172.16.0.9"
                                     f.remoteport1.Text = "502"
                                     f.remoteWifiSSID.Text = "upstream"
                                     f.mode1.SelectedIndex = 1
                                     f.netmode.SelectedIndex = 0
                                     ' Moving netmode to index 3 must leave netip visible.
                                     f.netmode.SelectedIndex = 3
                                     Assert.True(f.netip.Visible)
                                     f.cmbFilterMode_V3.SelectedIndex = 0
                                     ' The hex input is case-insensitive: "1ff" comes back as
                                     ' 000001FF.
                                     f.txtStartID_V3.Text = "1ff"
                                     f.txtStopID_V3.Text = "2FF"
                                     Ui.Click(f.btnAddFilter_V3)
                                     Ui.Click(f.btnWrite_V3)
                                     f.netip.Text = "1.2.3.4"
                                     ' Both the field and the list are spoiled first, so the
                                     ' asserts after the read prove the values came from the
                                     ' device.
                                     f.lvFilter_V3.Items.Clear()
                                     Ui.Click(f.btnRead_V3)
                                     Assert.Equal("172.16.0.9", f.netip.Text)
                                     Assert.Equal({"CAN1标准帧", "000001FF"}, {f.lvFilter_V3.Items(0).Text, f.lvFilter_V3.Items(0).SubItems(1).Text})
                                 End Sub)
            Dim c() As Byte = line.Dev.Cfg
            Assert.Equal({172, 16, 0, 9}, c.Take(4).Select(Function(b) CInt(b)))
            ' 246 + 1×256 = 502, so remoteport1 is stored little-endian at offset 54.
            Assert.Equal({246, 1, 1}, c.Skip(54).Take(3).Select(Function(b) CInt(b)))
            ' The SSID is read from an 8-byte field at offset 84.
            Assert.Equal("upstream", Text.Encoding.ASCII.GetString(c, 84, 8))
            ' The count is 1, and the start ID at 141 is 0x1FF with bit 31 clear, because filter
            ' mode index 0 means a standard frame (标准帧).
            Assert.Equal({1, &HFF, 1, 0, 0}, c.Skip(47).Take(1).Concat(c.Skip(141).Take(4)).Select(Function(b) CInt(b)))
        End Using
        ' Boxes lists each message box in the order it was shown.
        Assert.Equal({"设置参数成功！", "读取参数成功！"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub DefaultSetsTheDefaultValues()
        Using line As New Line(303)
            V301Tests.WithWindow(Sub(f)
                                     f.netip.Text = "1.2.3.4"
                                     Ui.Click(f.btnDefault_V3)
                                     Assert.Equal({"192.168.1.10", "192.168.1.100", "20002"}, {f.netip.Text, f.remoteip1.Text, f.can1port.Text})
                                     Assert.Equal(1, f.netmode.SelectedIndex)
                                     Ui.Click(f.btnWrite_V3)
                                 End Sub)
            ' Bytes 0 to 11 must hold the default IP, mask and gateway, 4 bytes each.
            Assert.Equal({192, 168, 1, 10, 255, 255, 255, 0, 192, 168, 1, 1}, line.Dev.Cfg.Take(12).Select(Function(b) CInt(b)))
            ' 0x21 + 0x4E×256 = 20001, stored at offset 40.
            Assert.Equal({&H21, &H4E}, line.Dev.Cfg.Skip(40).Take(2).Select(Function(b) CInt(b)))
        End Using
    End Sub

    <Fact>
    Sub FiltersAreAtMostTwelveHexGroupsAndCanBeDeleted()
        Using line As New Line(303)
            V301Tests.WithWindow(Sub(f)
                                     f.cmbFilterMode_V3.SelectedIndex = 1
                                     ' The 13th add is refused with the twelve-filter limit
                                     ' message.
                                     For i As Integer = 1 To 13
                                         f.txtStartID_V3.Text = Hex(i)
                                         Ui.Click(f.btnAddFilter_V3)
                                     Next
                                     f.txtStopID_V3.Text = "XYZ"
                                     f.TabControl2.SelectedTab = f.TabPage6
                                     f.lvFilter_V3.Items(0).Selected = True
                                     Ui.Click(f.btnDelFilter_V3)
                                     ' After deleting row 0, this add fails because "XYZ" is not
                                     ' hex, so 11 filters remain.
                                     Ui.Click(f.btnAddFilter_V3)
                                     Ui.Click(f.btnWrite_V3)
                                 End Sub)
            ' The count is 11. The first stored filter is now start ID 2, and its top byte 0x80
            ' marks an extended frame.
            Assert.Equal({11, 2, 0, 0, &H80}, line.Dev.Cfg.Skip(47).Take(1).Concat(line.Dev.Cfg.Skip(141).Take(4)).Select(Function(b) CInt(b)))
        End Using
        Assert.Equal({"最多12组滤波器！", "数据格式错误！", "设置参数成功！"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub BadFieldValuesAreRefused()
        Using line As New Line(303)
            V301Tests.WithWindow(Sub(f)
                                     f.remoteip0.Text = "10.0.0.1"
                                     f.remoteip0.Text = "10.0.0.300"
                                     f.can0port.Text = "70000"
                                     f.remoteport0.Text = "8O"
                                     Ui.Click(f.btnWrite_V3)
                                 End Sub)
            ' can0port stays 0 because 70000 does not fit in two bytes. Offsets 36 to 39 keep
            ' 10.0.0.1. Offsets 40 and 41 stay zero after "8O", which uses the letter O, is
            ' refused.
            Assert.Equal({0, 0, 10, 0, 0, 1, 0, 0}, line.Dev.Cfg.Skip(34).Take(8).Select(Function(b) CInt(b)))
        End Using
        ' Each bad value gives its own error box, and the write still succeeds.
        Assert.Equal({"数据格式错误！", "数据格式错误！", "数据格式错误！", "设置参数成功！"}, Ui.Boxes)
    End Sub
End Class
