Imports System.IO

''' <summary>Firmware download, serial number and STM32 jobs of the DRADEDOR-218 window.</summary>
Public Class FirmwareTests

    ''' <summary>Writes a file of n bytes of a counting pattern and returns its full name.</summary>
    Private Shared Function Image(ByVal n As Integer, ByVal name As String) As Byte()
        ' Byte i is (i * 7 + 3) Mod 256, so the bytes run 3, 10, 17, … and byte 36 is (252 + 3)
        ' Mod 256 = 255, then byte 37 wraps to 6. The bytes are returned so a test can compare
        ' them with the device's stored copy.
        Dim data() As Byte = Enumerable.Range(0, n).Select(Function(i) CByte((i * 7 + 3) Mod 256)).ToArray()
        File.WriteAllBytes(name, data)
        Return data
    End Function

    <Fact>
    Sub DownloadsTheApplicationToADeviceInItsLoader()
        ' Mode 1 is the only thing that differs from the failing download test below, which uses
        ' the default mode 2.
        Using line As New Line(301, mode:=1)
            Dim data() As Byte = Image(32800, "app.bin")
            V301Tests.WithWindow(Sub(f)
                                     Assert.True(f.PanelFirst.Visible And f.btnDownApp.Enabled)
                                     Ui.Click(f.btnDownApp)
                                     Assert.True(f.PanelDownPro.Visible)
                                     ' A lower child index is nearer the front in WinForms
                                     ' z-order, so the download panel must lie over the first
                                     ' panel.
                                     Assert.True(f.Controls.GetChildIndex(f.PanelDownPro) < f.Controls.GetChildIndex(f.PanelFirst))
                                     ' The file must be queued before the click, because the click
                                     ' blocks inside the modal dialog until the timer answers it.
                                     Ui.Pick(f.OpenFileDialog1, Path.GetFullPath("app.bin"))
                                     Ui.Click(f.btnOpenFile)
                                     Assert.Equal("100%", f.labProcess.Text)
                                 End Sub, 60)
            Assert.Equal(data, line.Dev.App.ToArray())
        End Using
        ' Boxes were cleared just after the window was shown, so only this job's message is
        ' counted.
        Assert.Equal({"down app success"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub DownloadFailsWhenTheDeviceIsNotInItsLoader()
        Using line As New Line(301)
            Image(300, "app.bin")
            V301Tests.WithWindow(Sub(f)
                                     Ui.Click(f.btnDownApp)
                                     Ui.Pick(f.OpenFileDialog1, Path.GetFullPath("app.bin"))
                                     Ui.Click(f.btnOpenFile)
                                 End Sub)
        End Using
        ' Both messages are expected, in this order.
        Assert.Equal({"down Device app Fault!", "down app fault"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub WritesTheSerialNumber()
        Using line As New Line(301)
            V301Tests.WithWindow(Sub(f) Ui.Click(f.btnWriteSn))
            Assert.Equal("UGP3152115071001", line.Dev.WrittenSn)
        End Using
        Assert.Equal({"Write SN Success"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub DownloadsTheSTM32Application()
        Using line As New Line(301)
            Dim data() As Byte = Image(32800, "stm.bin")
            V301Tests.WithWindow(Sub(f)
                                     Ui.Pick(f.OpenFileDialog1, Path.GetFullPath("stm.bin"))
                                     ' The same queued file answers the dialog opened by this
                                     ' button. The progress bar must reach 100 before the body
                                     ' returns.
                                     Ui.Click(f.Button2)
                                     Assert.Equal(100, f.ProgressBar1.Value)
                                 End Sub, 90)
            Assert.Equal(data, line.Dev.Stm32App.ToArray())
        End Using
        ' The single expected box holds the device's serial text twice.
        Assert.Equal({"GC123456789GC123456789"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub TheSTM32LoaderWritesTheFileBankByBank()
        Using line As New Line(301)
            Dim data() As Byte = Image(300, "flash.hex")
            V301Tests.WithWindow(Sub(f)
                                     Ui.Click(f.btnOpenCom)
                                     Assert.Equal("Connect ok", f.Labstate.Text)
                                     Ui.Pick(f.OpenFileDialog1, Path.GetFullPath("flash.hex"))
                                     Ui.Click(f.btnOpenHex)
                                     f.CheckJUMP.Checked = True
                                     Ui.Click(f.btnWriteHEX)
                                     Assert.Equal(Color.Green, f.Labstate.BackColor)
                                     Ui.Click(f.btnUnReadProtect)
                                     Ui.Click(f.btnSetReadProtect)
                                 End Sub)
            ' The 300 file bytes plus 212 bytes of 0xFF make 512, so everything in that range past
            ' the file must still read as 0xFF.
            Assert.Equal(data.Concat(Enumerable.Repeat(CByte(&HFF), 212)), line.Dev.Flash.Take(512))
        End Using
        ' No message box may appear at all, including from the two read-protect clicks.
        Assert.Empty(Ui.Boxes)
    End Sub
End Class
