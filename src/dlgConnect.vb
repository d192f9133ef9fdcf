''' <summary>
''' The start-up dialog: device type, COM port and IP address, read by Gloable.main and by the
''' reconnect of the DRADEDOR-218 window.
''' </summary>
Public Class dlgConnect

    Public ReadOnly Property ipAddress() As String
        Get
            Return txtIP.Text
        End Get
    End Property

End Class
