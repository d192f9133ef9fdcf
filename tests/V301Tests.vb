''' <summary>The DRADEDOR-218 V3.01 panel (PanelCMB232) against the device stand-in.</summary>
Public Class V301Tests

    ''' <summary>Opens the window on the line, runs body and closes it.</summary>
    Friend Shared Sub WithWindow(ByVal body As Action(Of frmModbusRtu), Optional ByVal seconds As Integer = 30)
        Ui.Run(Sub()
                   Dim f As New frmModbusRtu
                   f.Show()
                   ' Boxes are cleared after Show so that messages raised while the window opens
                   ' are not counted.
                   Ui.Boxes.Clear()
                   body(f)
                   f.Close()
               End Sub, seconds)
    End Sub

    <Fact>
    Sub ReadReloadsTheControls()
        Using line As New Line(301)
            WithWindow(Sub(f)
                           ' The byte changes only after the window has opened, so only the Read
                           ' button can bring the 3 in. It is expected as index 2.
                           line.Dev.Cfg(1) = 3
                           Ui.Click(f.btnRead)
                           Assert.Equal(2, f.cmbDirect.SelectedIndex)
                       End Sub)
        End Using
        Assert.Equal({"读取参数成功！"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub FieldsAreWrittenToTheDeviceAndABadSignIsRefused()
        Using line As New Line(301)
            WithWindow(Sub(f)
                           f.nudAddrLen.Value = 3
                           f.nudIntervalNUM.Value = 5
                           f.txtStartSign.Text = "1A"
                           f.txtEndSign.Text = "0D"
                           ' "XY" is not hex. Its refusal box comes before the write's success
                           ' box, and byte 25 is still expected to hold 0x0D.
                           f.txtEndSign.Text = "XY"
                           Ui.Click(f.btnWrite)
                       End Sub)
            ' Bytes 5 and 6 must hold the two spinner values.
            Assert.Equal({3, 5}, line.Dev.Cfg.Skip(5).Take(2).Select(Function(b) CInt(b)))
            Assert.Equal({&H1A, &HD}, line.Dev.Cfg.Skip(24).Select(Function(b) CInt(b)))
        End Using
        Assert.Equal({"数据格式错误！", "设置参数成功！"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub WriteIsRefusedForAVersionUpTo200()
        ' A device reporting version 200 must refuse the write.
        Using line As New Line(200)
            WithWindow(Sub(f) Ui.Click(f.btnWrite))
        End Using
        Assert.Equal({"设置参数失败！"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub DefaultSetsTheDefaultValues()
        Using line As New Line(301)
            WithWindow(Sub(f)
                           f.cmbMode.SelectedIndex = 2
                           Ui.Click(f.btnDefault)
                           ' With mode index 2, the defaults fill the send sign with "00 00 00
                           ' 01".
                           Assert.Equal("00 00 00 01", f.txtSendSign.Text)
                           Ui.Click(f.btnWrite)
                       End Sub)
            ' The first 15 stored bytes must match the default values after the write.
            Assert.Equal({1, 1, 1, 1, 1, 2, 2, 2, 1, 1, 1, 0, 0, 0, 1}, line.Dev.Cfg.Take(15).Select(Function(b) CInt(b)))
        End Using
    End Sub
End Class
