''' <summary>The Modbus/Tcp-Can window with ModbusTcp against the gateway stand-in, and the CANet window.</summary>
Public Class ModbusTests

    ''' <summary>
    ''' The gateway stand-in on 127.0.0.1 port 502, one for all tests.
    ''' </summary>
    Private Shared ReadOnly Server As Stubs.ModbusServer = Started()

    ''' <summary>
    ''' Assigning to the function's name sets its return value. Because it runs from a Shared
    ''' ReadOnly initializer, the server starts once, and all tests share its registers and its
    ''' Functions log.
    ''' </summary>
    Private Shared Function Started() As Stubs.ModbusServer
        Started = New Stubs.ModbusServer(502)
        Started.Start()
    End Function

    ''' <summary>Opens the window on the address, runs body and closes it.</summary>
    Private Shared Sub WithWindow(ByVal body As Action(Of frmModbus), Optional ByVal ip As String = "127.0.0.1")
        ' The address is set before the window is created.
        gDeviceIP = ip
        Ui.Run(Sub()
                   Dim f As New frmModbus
                   f.Show()
                   body(f)
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Lets the window run until done holds, at most 15 s.</summary>
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        ' The loop gives 150 × 100 ms, about 15 s. On timeout it returns quietly and leaves the
        ' failure to the assertions.
        For i As Integer = 1 To 150
            If done() Then Return
            Ui.Wait(100)
        Next
    End Sub

    <Fact>
    Sub PollsTheMappedRegisters()
        Server.Registers(100) = 7
        Server.Registers(101) = 300
        Server.Registers(200) = 9
        Dim shown As String = ""
        WithWindow(Sub(f)
                       ' The third line covers 200 + 126 − 1 = 325, which is why the wait looks
                       ' for "325,0;".
                       f.txtMap.Text = "3,65530,10" & vbCrLf & "3,100,2" & vbCrLf & "33,200,126"
                       Ui.Click(f.btnSetMap)
                       WaitFor(Function() f.txtValue.Text.Contains("325,0;"))
                       shown = f.txtValue.Text
                   End Sub)
        Assert.StartsWith("100,7;101,300;200,9;", shown)
        Assert.Contains("325,0;", shown)
        ' The window is closed, so the request count must stay the same over 3 seconds.
        Dim requests As Integer = Server.Functions.Count
        Threading.Thread.Sleep(3000)
        Assert.Equal(requests, Server.Functions.Count)
    End Sub

    <Fact>
    Sub WritesConsecutiveAddressesAsOneFC16AndALoneOneAsFC6()
        WithWindow(Sub(f)
                       ' Addresses 10 to 12 run on, 20 stands alone, and 1000 to 1059 run on for
                       ' 60 registers.
                       f.txtSend.Text = "10,1;11,2;12,3;20,5;" & String.Concat(Enumerable.Range(1000, 60).Select(Function(a) a & "," & a & ";"))
                       Ui.Click(f.btnSend)
                       WaitFor(Function() Server.Registers(1059) = 1059)
                   End Sub)
        Assert.Equal({1US, 2US, 3US}, Server.Registers.Skip(10).Take(3))
        Assert.Equal(5US, Server.Registers(20))
        Assert.Equal(Enumerable.Range(1000, 60).Select(Function(a) CUShort(a)), Server.Registers.Skip(1000).Take(60))
        ' Only codes 6 and 16 are kept, because the shared log also holds other tests' requests.
        ' The two trailing 16s show the 60 registers split into two writes.
        Assert.Equal({16, 6, 16, 16}, Server.Functions.Where(Function(b) b = 6 Or b = 16).Select(Function(b) CInt(b)))
    End Sub

    <Fact>
    Sub ShowsTheFaultWithNoServer()
        Dim fault As String = ""
        WithWindow(Sub(f)
                       WaitFor(Function() f.labFault.Text <> "")
                       fault = f.labFault.Text
                   End Sub, "127.0.0.2")
        Assert.Equal("Connect:Tcp Create Connect Fault127.0.0.2", fault)
    End Sub

    <Fact>
    Sub TheCANetWindowNamesTheDeviceAddress()
        Dim caption As String = ""
        ' The dialog chooses device type index 2. The caption is captured once the window is
        ' shown.
        Ui.Then(Ui.Connect(2, 1, "127.0.0.1"))
        Ui.Then(Ui.WhenShown(Of FrmCANet)(Sub(f) caption = f.Text))
        Ui.Run(AddressOf Gloable.main)
        Assert.Equal("CANet 127.0.0.1", caption)
    End Sub
End Class
