''' <summary>
''' The window of the Modbus/TCP-CAN gateway at gDeviceIP: polls the mapped registers through
''' ModbusTcp and queues register writes.
''' </summary>
Public Class frmModbus

    Dim mModbus As ModbusTcp

    Private Sub frmModbus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mModbus = New ModbusTcp(gDeviceIP, 502, True)
        mModbus.StartUSR()
    End Sub

    ''' <summary>
    ''' One line "fc,address,count" a table entry; each register's address is both its Modbus
    ''' address and its ID. The first entry starts the table anew.
    ''' </summary>
    Private Sub btnSetMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetMap.Click
        Dim i As Integer
        Dim t() As String
        Dim addr() As Integer
        Dim mNew As Boolean = True
        For Each mLine As String In txtMap.Text.Split(vbLf)
            t = mLine.Trim.Split(",")
            If t.Length = 3 Then
                ReDim addr(Val(t(2)))
                For i = 1 To UBound(addr)
                    addr(i) = Val(t(1)) + i - 1
                Next
                mModbus.AddMapTable(mNew, Val(t(0)), Val(t(1)), UBound(addr), addr, addr)
                mNew = False
            End If
        Next
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        mModbus.SendStr = mModbus.SendStr & txtSend.Text
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        SyncLock mModbus
            If mModbus.InputValue <> "" Then
                txtValue.AppendText(mModbus.InputValue)
                mModbus.InputValue = ""
            End If
        End SyncLock
        labFault.Text = mModbus.mFault
    End Sub

    Private Sub frmModbus_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        mModbus.Close()
    End Sub
End Class
