' Holds the form's serial communication state: a serial port wrapper, receive buffers with a write
' index, connection and receive flags, a wait counter and fixed command byte templates. The
' constructor builds the designer components, and Dispose releases them.
Option Strict Off
Option Explicit On


Partial Public Class frmModbusRtu
    Inherits System.Windows.Forms.Form

    Private mPort As Short = 22080

    ''' <summary>
    ''' VB declares arrays by upper bound, so this holds READ_BUFFER_SIZE + 1 bytes.
    ''' </summary>
    Private readBuffer(READ_BUFFER_SIZE) As Byte '用于文件操作临时暂存

    Private RecOK As Boolean = False
    Private isConnect As Boolean = False

    Private UpdateColor As System.Drawing.Color = System.Drawing.Color.Red

    Private moRS232 As Rs232 = New Rs232() 'RS232串口通讯控件

    Private inBuf(READ_BUFFER_SIZE) As Byte '串口接收缓冲区,最大1000字节的缓冲区
    ''' <summary>
    ''' The next received byte goes at this index; inBuf holds READ_BUFFER_SIZE + 1 bytes,
    ''' indexes 0 to READ_BUFFER_SIZE.
    ''' </summary>
    Private inBufIndex As Integer = 0 '在接收缓冲区中已经接收的数据长度

    Private RecWaitTimer As Integer = 0 '收到命令后，等待回复的时间长1秒， 表示等待超时

    Private vOpen() As Byte = {10, 4, 0, 0, 0, 0, 0, 0, 0, 0}
    Private mdeviceSn As String = "" '存放设备序列号

    ''' <summary>
    ''' Upper bound 1000 gives 1001 bytes, indexes 0 to 1000.
    ''' </summary>
    Private sendTmp(1000) As Byte

    Private connectTime As Integer = 0

    Private mCFG(500) As Byte
    Private vWrite(500) As Byte
    ''' <summary>
    ''' vRead and vVer differ only in the second byte, 3 versus 2.
    ''' </summary>
    Private vRead() As Byte = {1, 3, 0, 0, 0, 0, 27}
    Private vVer() As Byte = {1, 2, 0, 0, 0, 0, 27}
    Private Recvbuff(256) As Byte
    Private mFilterGroup_V3 As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only when disposing is True, not from a finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still disposes if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
