''' <summary>
''' The window of the CANet device at gDeviceIP.
''' </summary>
Public Class FrmCANet
    Inherits System.Windows.Forms.Form

    Private Sub FrmCANet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "CANet " & gDeviceIP
    End Sub
End Class
