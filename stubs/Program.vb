' The stand-ins' console program:
'   Stubs device PATH [version 301] [mode 2] [kind 1]   the DRADEDOR-218 device on the serial line
'   Stubs modbus [port 502]                              the Modbus/TCP-CAN gateway on 127.0.0.1
Module Program
    Sub Main(ByVal args() As String)
        If args(0) = "modbus" Then
            Dim server As New ModbusServer(If(args.Length > 1, CInt(args(1)), 502))
            server.Start()
            System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
        Else
            Dim v() As Integer = {301, 2, 1}
            For i As Integer = 2 To args.Length - 1
                v(i - 2) = CInt(args(i))
            Next
            Dim dev As New Device(args(1), v(0), v(1), v(2))
            dev.Run()
        End If
    End Sub
End Module
