Imports System.IO

''' <summary>CAN mapping tables, parameter upload and download, and configuration files.</summary>
Public Class MapTests

    ''' <summary>Lets the window forget the last reply before the next request, as a person does.</summary>
    Private Shared Sub Pause()
        ' Ui.Wait keeps pumping messages, so the window's timers and events go on running;
        ' Thread.Sleep would freeze them.
        Ui.Wait(300)
    End Sub

    ''' <summary>Selects the row; the hidden list needs its handle for a selection.</summary>
    Private Shared Sub SelectRow(ByVal list As ListView, ByVal row As Integer)
        ' The local is never used. Reading Handle is its only purpose.
        Dim h As IntPtr = list.Handle
        ' Clearing first leaves exactly one selected row, so the form's selection handling sees
        ' only this row.
        list.SelectedItems.Clear()
        list.Items(row).Selected = True
    End Sub

    Private Shared Function Row(ByVal list As ListView, ByVal i As Integer) As String
        ' Every sub-item is joined, including the group column. For example, "1,0123,1,0,05,8" is
        ' group 1 followed by the five mapping fields.
        Return String.Join(",", list.Items(i).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
    End Function

    <Fact>
    Sub BaseSettingsAreSetAndReadBack()
        Using line As New Line(301)
            V301Tests.WithWindow(Sub(f)
                                     f.txtIP.Text = "192.168.1.20"
                                     f.txtMask.Text = "255.255.255.0"
                                     f.txtGateWay.Text = "192.168.1.1"
                                     f.txtCanBaud.Text = "500000"
                                     Ui.Click(f.btnSetBase)
                                     Pause()
                                     ' The IP box is emptied so that a filled box after the read
                                     ' can only have come from the device.
                                     f.txtIP.Text = ""
                                     Ui.Click(f.btnConnect2)
                                     ' Octets come back padded with spaces, as in " 192. 168. 1.
                                     ' 20". The gateway is not checked.
                                     Assert.Equal({" 192. 168. 1. 20", " 255. 255. 255. 0", "500000"}, {f.txtIP.Text, f.txtMask.Text, f.txtCanBaud.Text})
                                 End Sub)
        End Using
    End Sub

    <Fact>
    Sub ReceiveAndTransmitMapsAreSetAndReadBack()
        Using line As New Line(301)
            V301Tests.WithWindow(Sub(f)
                                     ' Each receive row has five comma-separated fields, and the
                                     ' first is hex. The read-back expects "123" as "0123" (padded
                                     ' to four digits) and "F" as 15 (shown in decimal).
                                     f.txtRecMap.Text = "123,1,0,5,8" & vbCrLf & "1A2B,0,1,F,4" & vbCrLf & "18FF0001,1,1,1,1"
                                     Ui.Click(f.btnSetRec)
                                     Pause()
                                     f.txtRecMap.Text = ""
                                     Ui.Click(f.btnReadRec)
                                     Assert.Equal("0123, 1, 0, 5, 8" & vbCrLf & "1A2B, 0, 1, 15, 4" & vbCrLf & "18FF0001, 1, 1, 1, 1", f.txtRecMap.Text)
                                     ' Transmit rows carry seven fields. The expected read-back
                                     ' turns the addresses 105 and 101 into 5 and 1.
                                     f.txtRecMap.Text = "123,1,0,105,8,1,300" & vbCrLf & "18FF0001,1,1,101,1,1,1"
                                     Ui.Click(f.btnSetSend)
                                     Pause()
                                     f.txtRecMap.Text = ""
                                     Ui.Click(f.btnReadSend)
                                     Assert.Equal("0123, 1, 0, 5, 8, 1, 300" & vbCrLf & "18FF0001, 1, 1, 1, 1, 1, 1", f.txtRecMap.Text)
                                 End Sub)
        End Using
    End Sub

    <Fact>
    Sub MapFilesAreOpenedAndABadLineIsRefused()
        Using line As New Line(301)
            ' The receive file ends with a line break and the send file has an empty middle line.
            ' The expected text contains neither.
            File.WriteAllText("rec.txt", "123,1,0,5,8" & vbCrLf & "1A2B,0,1,F,4" & vbCrLf & "18FF0001,1,1,1,1" & vbCrLf)
            File.WriteAllText("send.txt", "123,1,0,105,8,1,300" & vbCrLf & vbCrLf & "18FF0001,1,1,101,1,1,1")
            ' The first line here has only three fields, so it alone is enough to get the file
            ' refused.
            File.WriteAllText("bad.txt", "123,1,0" & vbCrLf & "1A2B,0,1,F,4")
            V301Tests.WithWindow(Sub(f)
                                     Ui.Pick(f.OpenFileDialog1, Path.GetFullPath("rec.txt"))
                                     Ui.Click(f.btnOpen1)
                                     Assert.Equal("0123, 1, 0, 5, 8" & vbCrLf & "1A2B, 0, 1, 15, 4" & vbCrLf & "18FF0001, 1, 1, 1, 1", f.txtRecMap.Text)
                                     Ui.Pick(f.OpenFileDialog1, Path.GetFullPath("send.txt"))
                                     Ui.Click(f.btnOpen2)
                                     Assert.Equal("0123, 1, 0, 5, 8, 1, 300" & vbCrLf & "18FF0001, 1, 1, 1, 1, 1, 1", f.txtRecMap.Text)
                                     Ui.Pick(f.OpenFileDialog1, Path.GetFullPath("bad.txt"))
                                     Ui.Click(f.btnOpen1)
                                 End Sub)
        End Using
        ' The only expected message is the refusal of bad.txt. The two good files open silently.
        Assert.Equal({"读取数据错误!"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub UploadFillsTheListsAndDownloadSendsThemBack()
        Using line As New Line(301)
            ' These three arrays are the device's upload replies, indexed 1 to 3. The assertions
            ' below check them only through the lists and through the bytes changed by the
            ' download.
            line.Dev.Config(1) = New Byte() {5, 3, 0, &HC2, 1, 0, 5, 4, 8, 0, 0, 0, 5, 5, 1, 0, 0, 0, 5, 6, &HF4, 1, 0, 0}
            line.Dev.Config(2) = New Byte() {2, &H23, 1, 0, 0, 1, 0, 5, 8, 1, 0, &HFF, &H18, 1, 1, 1, 1}
            line.Dev.Config(3) = New Byte() {2, &H23, 1, 0, 0, 1, 0, 5, 8, 1, &H2C, 1, 1, 0, &HFF, &H18, 1, 1, 1, 1, 1, 1, 0}
            V301Tests.WithWindow(Sub(f)
                                     Ui.Click(f.btnUpLoad)
                                     ' Sub-item 1 of each communication row holds its value.
                                     Assert.Equal({"115200", "N", "8", "1", "500"}, f.ListViewComm.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(1).Text))
                                     Assert.Equal("1,0123,1,0,05,8", Row(f.ListViewRec, 0))
                                     Assert.Equal("1,0123,1,0,105,8,1,300", Row(f.ListViewSend, 0))
                                     Assert.Equal("2,18FF0001,1,1,01,1", Row(f.ListViewRec, 1))
                                     Assert.Equal("2,18FF0001,1,1,101,1,1,1", Row(f.ListViewSend, 1))
                                     f.txtRecMap.Text = ""
                                     ' Only this read runs with the device answering late. The
                                     ' delay is reset so the download runs at normal speed.
                                     line.Dev.Delay = 100
                                     Ui.Click(f.btnReadRec)
                                     line.Dev.Delay = 0
                                     Assert.Equal("0123, 1, 0, 5, 8" & vbCrLf & "18FF0001, 1, 1, 1, 1", f.txtRecMap.Text)
                                     ' The cells are edited directly in the lists, so the download
                                     ' must take its data from the lists and not from the text
                                     ' box.
                                     f.ListViewRec.Items(0).SubItems(5).Text = "9"
                                     f.ListViewSend.Items(0).SubItems(7).Text = "1000"
                                     ' Selecting row 4 must load its value, 500, into the combo
                                     ' box. Setting index 2 then changes that value before the
                                     ' download.
                                     SelectRow(f.ListViewComm, 4)
                                     Assert.Equal("500", f.cmbComm.Text)
                                     f.cmbComm.SelectedIndex = 2
                                     Ui.Click(f.btnDownLoad)
                                 End Sub)
            ' "9" was written into sub-item 5 of the first receive row.
            Assert.Equal(9, line.Dev.Config(2)(8))
            ' The "1000" set above is 0x03E8, so it is expected low byte first as E8, 03 at
            ' offsets 10 and 11.
            Assert.Equal({&HE8, 3, 1, 0, &HFF, &H18}, line.Dev.Config(3).Skip(10).Take(6).Select(Function(b) CInt(b)))
            ' The new communication value is expected as FA, 00, which is 250 low byte first.
            Assert.Equal({&HFA, 0}, line.Dev.Config(1).Skip(20).Take(2).Select(Function(b) CInt(b)))
        End Using
        ' Upload and download each show one message, in that order.
        Assert.Equal({"UpLoad Data Success!", "Download data Success!"}, Ui.Boxes)
    End Sub

    <Fact>
    Sub RowsAreAddedEditedAndDeleted()
        Using line As New Line(301)
            V301Tests.WithWindow(Sub(f)
                                     ' Two clicks add two receive rows, numbered 1 and 2. The two
                                     ' send clicks add two transmit rows.
                                     Ui.Click(f.Button1)
                                     Ui.Click(f.Button1)
                                     Ui.Click(f.btnSendAdd)
                                     Ui.Click(f.btnSendAdd)
                                     SelectRow(f.ListViewRec, 1)
                                     Assert.Equal("2", f.labRecGroup.Text)
                                     ' A new receive row is all zeros. A new transmit row starts
                                     ' with address 100, as the assertion at 401 shows.
                                     Assert.Equal("2,0,0,0,0,0", Row(f.ListViewRec, 1))
                                     f.txtRecID.Text = "7FF"
                                     f.cmbRecFormat.SelectedIndex = 0
                                     f.cmbRecType.SelectedIndex = 1
                                     f.txtRecAddr.Text = "3"
                                     f.txtRecLen.Text = "8"
                                     ' Each edit is copied into the selected row at once, with
                                     ' combo index 0 giving "0" and index 1 giving "1".
                                     Assert.Equal("2,7FF,0,1,3,8", Row(f.ListViewRec, 1))
                                     SelectRow(f.ListViewSend, 0)
                                     Assert.Equal("100", f.txtSendAddr.Text)
                                     Assert.Equal("1,0,0,0,100,0,0,0", Row(f.ListViewSend, 0))
                                     f.txtSendID.Text = "18"
                                     f.cmbSendFormat.SelectedIndex = 0
                                     f.cmbSendType.SelectedIndex = 0
                                     f.txtSendAddr.Text = "101"
                                     f.txtSendLen.Text = "4"
                                     f.cmbSendTrace.SelectedIndex = 0
                                     f.txtSendTimer.Text = "500"
                                     Assert.Equal("1,18,0,0,101,4,0,500", Row(f.ListViewSend, 0))
                                     ' Row 1 is selected here without clearing row 0. The
                                     ' assertion requires row 0 to keep its edits and row 1 to
                                     ' stay unchanged.
                                     f.ListViewSend.Items(1).Selected = True
                                     Assert.Equal({"1,18,0,0,101,4,0,500", "2,0,0,0,100,0,0,0"}, {Row(f.ListViewSend, 0), Row(f.ListViewSend, 1)})
                                     ' The communication list is rebuilt before row 2 is selected.
                                     ' Editing the box must then write straight into that row's
                                     ' value cell.
                                     f.newListViewComm()
                                     SelectRow(f.ListViewComm, 2)
                                     Assert.Equal("ByteSize", f.labComName.Text)
                                     f.txtComEdit.Text = "7"
                                     Assert.Equal("7", f.ListViewComm.Items(2).SubItems(1).Text)
                                     SelectRow(f.ListViewRec, 0)
                                     Ui.Click(f.btnRecDelete)
                                     SelectRow(f.ListViewSend, 0)
                                     Ui.Click(f.btnSendDelete)
                                     ' After both first rows are deleted, the former second rows
                                     ' move to index 0 and keep group "2", so groups are not
                                     ' renumbered.
                                     Assert.Equal("2,7FF,0,1,3,8", Row(f.ListViewRec, 0))
                                     Assert.Equal("2,0,0,0,100,0,0,0", Row(f.ListViewSend, 0))
                                 End Sub)
        End Using
    End Sub

    <Fact>
    Sub AConfigurationIsSavedAndOpenedBack()
        Using line As New Line(301)
            V301Tests.WithWindow(Sub(f)
                                     ' The five communication values are set to 1 through 5 before
                                     ' saving.
                                     f.newListViewComm()
                                     For i As Integer = 0 To 4
                                         f.ListViewComm.Items(i).SubItems(1).Text = (i + 1).ToString
                                     Next
                                     Ui.Click(f.Button1)
                                     Ui.Click(f.btnSendAdd)
                                     f.ListViewRec.Items(0).SubItems(1).Text = "7FF"
                                     Ui.Pick(f.SaveFileDialog1, Path.GetFullPath("saved.cfg"))
                                     Ui.Click(f.btnSaveAs)
                                     f.newListViewComm()
                                     ' All three lists are emptied so that reopening must refill
                                     ' them from the file.
                                     f.ListViewRec.Items.Clear()
                                     f.ListViewSend.Items.Clear()
                                     Ui.Pick(f.OpenFileDialog1, Path.GetFullPath("saved.cfg"))
                                     Ui.Click(f.btnOpen)
                                     Assert.Equal("All files (*.cfg)|*.cfg", f.OpenFileDialog1.Filter)
                                     ' Only the second row fails to round-trip. It is expected
                                     ' back as "N" instead of "2".
                                     Assert.Equal({"1", "N", "3", "4", "5"}, f.ListViewComm.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(1).Text))
                                     Assert.Equal("1,7FF,0,0,0,0", Row(f.ListViewRec, 0))
                                     Assert.Equal("1,0,0,0,100,0,0,0", Row(f.ListViewSend, 0))
                                     ' Reading Handle creates the tree view's handle so that
                                     ' SelectedNode takes effect while the view is hidden.
                                     Dim h As IntPtr = f.TreeViewDevices.Handle
                                     f.TreeViewDevices.SelectedNode = f.TreeViewDevices.Nodes(0).Nodes(1)
                                     ' Selecting the second child node is expected to show the
                                     ' receive panel, filling the window.
                                     Assert.Equal("Recieve CAN", f.labItems.Text)
                                     Assert.Equal(DockStyle.Fill, f.panelRec.Dock)
                                 End Sub)
        End Using
        ' Only the save shows a message. Opening the file shows none.
        Assert.Equal({"Save As Success!"}, Ui.Boxes)
    End Sub
End Class
