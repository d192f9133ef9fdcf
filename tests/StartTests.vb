''' <summary>Start-up through Gloable.main and the connection dialog, and the reconnect.</summary>
Public Class StartTests

    <Fact>
    Sub StartsIntoTheV301PanelFilledFromTheDevice()
        Dim mode As Integer, visible As Boolean, ver As String = ""
        Using line As New Line(301)
            ' The value 3 is set before start-up. The assertion at 560 expects mode index 2, one
            ' less.
            line.Dev.Cfg(0) = 3
            Ui.Then(Ui.Connect(0, 1))
            Ui.Then(Ui.WhenShown(Of frmModbusRtu)(Sub(f)
                                                       visible = f.PanelCMB232.Visible
                                                       mode = f.cmbMode.SelectedIndex
                                                       ver = f.labVer.Text & " " & f.Label58.Text
                                                   End Sub))
            Ui.Run(AddressOf Gloable.main)
        End Using
        Assert.True(visible)
        Assert.Equal(2, mode)
        Assert.Equal("3.01 SN:GC123456789", ver)
        Assert.Equal({"读取参数成功！"}, Ui.Boxes)
    End Sub

    ''' <summary>
    ''' With no device the first message is expected; with a device of kind 2 the second.
    ''' </summary>
    <Theory>
    <InlineData(False, 1, "连接设备失败")>
    <InlineData(True, 2, "设备类型错误！")>
    Sub ConnectFailsWhenTheDeviceDoesNotAnswerOrIsAnotherKind(ByVal withDevice As Boolean, ByVal kind As Byte, ByVal message As String)
        Dim visible As Boolean = True
        Using line As New Line(kind:=kind, withDevice:=withDevice)
            Ui.Then(Ui.Connect(0, 1))
            Ui.Then(Ui.WhenShown(Of frmModbusRtu)(Sub(f) visible = f.PanelCMB232.Visible))
            Ui.Run(AddressOf Gloable.main)
        End Using
        Assert.False(visible)
        Assert.Equal({message}, Ui.Boxes)
    End Sub

    <Fact>
    Sub NoDeviceTypeEndsTheProgram()
        ' The global is cleared so that an earlier test's choice is not reused. Index −1 leaves
        ' the dialog with no selection.
        gDeviceType = Nothing
        Ui.Then(Ui.Connect(-1, 1))
        Ui.Run(AddressOf Gloable.main)
        Assert.Equal({"Please select device!"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub ReconnectUsesThePortJustChosen()
        Dim visible As Boolean
        Using line As New Line(com:=2)
            ' COM1 is chosen although the line sits on COM2, so the first attempts fail until the
            ' dialog picks port 2.
            gComNum = 1
            Ui.Run(Sub()
                       Dim f As New frmModbusRtu
                       f.Show()
                       ' The step is queued before the click, because the click blocks inside the
                       ' modal dialog.
                       Ui.Then(Ui.Connect(0, 2))
                       Ui.Click(f.btnConnect)
                       visible = f.PanelCMB232.Visible
                       f.Close()
                   End Sub)
        End Using
        Assert.True(visible)
        ' Two failures on COM1 are expected before the success.
        Assert.Equal({"打开 COM1口失败", "打开 COM1口失败", "读取参数成功！"}, Ui.Boxes)
    End Sub
End Class
