Imports System.IO.Ports

Partial Public Class frmModbusRtu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' mCFG must already be allocated with at least 64 bytes, since byte 63 receives the selected
    ''' DHCP index. Index 1 hides the static IP, gateway and mask boxes; another index shows the
    ''' IP box again, while the gateway and mask boxes stay hidden as the Designer has them.
    ''' </summary>
    Private Sub dhcpc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dhcpc.SelectedIndexChanged

        mCFG(63) = dhcpc.SelectedIndex
        If mCFG(63) = 1 Then
            netip.Visible = False
            netwangguan.Visible = False
            netyanma.Visible = False
        Else
            netip.Visible = True
        End If

    End Sub



    Public Structure CONF
        Dim IP() As Byte
        Dim Mask() As Byte
    End Structure

End Class
