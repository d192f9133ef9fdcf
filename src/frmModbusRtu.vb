' Declares the state of a Windows Forms window: its controls (list views with column headers,
' panels, splitters, text boxes, combo boxes, numeric spinners, timers, file dialogs, a progress
' bar, a tab control and status strips) plus a few connection and buffer fields. Every control
' sits in a WithEvents field, so any method of the class with a Handles clause binds to that
' control's events. Beside the controls are a public TcpClient with an address string, a Thread
' field, a hardware version number, two fixed configuration lengths, and a group of byte arrays
' and 64-bit counters. None of these fields gets an initial value here, so each object and array
' stays Nothing until assigned.
Imports System.Threading
Imports System.Net.Sockets
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmModbusRtu
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning a different Button to it detaches Handles-clause
    ''' handlers from the old control and attaches them to the new one; the same holds for every
    ''' control field below.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtIP1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ListViewComm uses the two headers declared next, Items and Value, while the send and receive
    ''' lists further down each have their own separate set of headers.
    ''' </summary>
    Friend WithEvents ListViewComm As System.Windows.Forms.ListView
    Friend WithEvents Items As System.Windows.Forms.ColumnHeader
    Friend WithEvents Value As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnRecDelete As System.Windows.Forms.Button
    Friend WithEvents labRecGroup As System.Windows.Forms.Label
    Friend WithEvents txtRecLen As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnSendAdd As System.Windows.Forms.Button
    ''' <summary>
    ''' The send list's headers run from mIndex2 to len2 and then add Trace and timer; the 2 suffix
    ''' keeps these field names distinct from the receive list's mIndex to len.
    ''' </summary>
    Friend WithEvents ListViewSend As System.Windows.Forms.ListView
    Friend WithEvents mIndex2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cobid2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents format2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents type2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents address2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents len2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Trace As System.Windows.Forms.ColumnHeader
    Friend WithEvents timer As System.Windows.Forms.ColumnHeader
    Friend WithEvents panelSend As System.Windows.Forms.Panel
    Friend WithEvents btnSendDelete As System.Windows.Forms.Button
    Friend WithEvents labSendGroup As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtSendTimer As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSendLen As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbSendTrace As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSendAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbSendType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbSendFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSendID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' The receive list's headers, mIndex through len, cover the same six fields as the send list
    ''' but without the Trace and timer columns.
    ''' </summary>
    Friend WithEvents ListViewRec As System.Windows.Forms.ListView
    Friend WithEvents mIndex As System.Windows.Forms.ColumnHeader
    Friend WithEvents cobid As System.Windows.Forms.ColumnHeader
    Friend WithEvents format As System.Windows.Forms.ColumnHeader
    Friend WithEvents type As System.Windows.Forms.ColumnHeader
    Friend WithEvents address As System.Windows.Forms.ColumnHeader
    Friend WithEvents len As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtComEdit As System.Windows.Forms.TextBox
    Friend WithEvents txtRecAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbRecType As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents labComName As System.Windows.Forms.Label
    Friend WithEvents panelComm As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents panelRec As System.Windows.Forms.Panel
    Friend WithEvents cmbRecFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtRecID As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents labSn As System.Windows.Forms.Label
    Friend WithEvents PanelModbus As System.Windows.Forms.Panel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents PanelModbusTop As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents labItems As System.Windows.Forms.Label
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelModbusLeft As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TreeViewDevices As System.Windows.Forms.TreeView
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Both timers are System.Windows.Forms.Timer, so their Tick handlers run on the UI thread and
    ''' may read and write the form's controls directly.
    ''' </summary>
    Friend WithEvents TimerConnect As System.Windows.Forms.Timer
    Friend WithEvents TimerState As System.Windows.Forms.Timer
    Friend WithEvents btnOpenFile As System.Windows.Forms.Button
    Friend WithEvents labProcess As System.Windows.Forms.Label
    Friend WithEvents PanelDownPro As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PanelFirst As System.Windows.Forms.Panel
    Friend WithEvents btnOpen1 As System.Windows.Forms.Button
    Friend WithEvents txtRecMap As System.Windows.Forms.TextBox
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnSaveAs As System.Windows.Forms.Button
    Friend WithEvents btnSetSend As System.Windows.Forms.Button
    Friend WithEvents btnOpen2 As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents btnSetBase As System.Windows.Forms.Button
    Friend WithEvents btnReadSend As System.Windows.Forms.Button
    Friend WithEvents btnReadRec As System.Windows.Forms.Button
    Friend WithEvents btnDownLoad As System.Windows.Forms.Button
    Friend WithEvents txtCanBaud As System.Windows.Forms.TextBox
    Friend WithEvents btnUpLoad As System.Windows.Forms.Button
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents btnSetRec As System.Windows.Forms.Button
    Friend WithEvents btnDownApp As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents labFileName As System.Windows.Forms.Label
    Friend WithEvents txtGateWay As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtMask As System.Windows.Forms.TextBox
    Friend WithEvents btnConnect2 As System.Windows.Forms.Button
    Friend WithEvents txtIP As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnWriteSn As System.Windows.Forms.Button
    Friend WithEvents StatusStrip3 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PanelCMB232 As System.Windows.Forms.Panel
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents labEndSignHEX As System.Windows.Forms.Label
    Friend WithEvents labStartSignHEX As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtEndSign As System.Windows.Forms.TextBox
    Friend WithEvents labEndSign As System.Windows.Forms.Label
    Friend WithEvents txtStartSign As System.Windows.Forms.TextBox
    Friend WithEvents labStartSign As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents labInterval2 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal kept within the control's Minimum and Maximum, so using it
    ''' as a count or length needs a conversion such as CInt.
    ''' </summary>
    Friend WithEvents nudIntervalNUM As System.Windows.Forms.NumericUpDown
    Friend WithEvents labInterval As System.Windows.Forms.Label
    Friend WithEvents nudAddrLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    ''' <summary>
    ''' dhcpc is a ComboBox, so its choice is read through SelectedIndex or SelectedItem, which give
    ''' -1 or Nothing while no entry is selected.
    ''' </summary>
    Friend WithEvents dhcpc As System.Windows.Forms.ComboBox
    Friend WithEvents Label49 As System.Windows.Forms.Label

    ''' <summary>
    ''' Public, so code outside the form can reach the same TcpClient; it is Nothing until assigned,
    ''' so a caller must check for Nothing before calling GetStream or Close.
    ''' </summary>
    Public mTcp As TcpClient
    Private mIPAddress As String      '' IP address

    ''' <summary>
    ''' A Dim at class level makes this field Private. Code running on this thread must not touch
    ''' the form's controls directly, because WinForms requires cross-thread access to go through
    ''' Invoke or BeginInvoke on a control.
    ''' </summary>
    Dim RecDataThread As Thread

    ''' <summary>
    ''' HardVer holds 0, the Integer default, until code assigns it.
    ''' </summary>
    Dim HardVer As Integer
 
    '''''''V2.0.1
    Const RS232_CFG_LEN_VER201 As Integer = 26   '12 12 1

    ''' <summary>
    ''' &amp;HF0 is 240, far larger than the 26 of the V2.0.1 constant; both are Const, so their
    ''' values are fixed at compile time.
    ''' </summary>
    Const RS232_CFG_LEN_VER303 As Integer = (&HF0)

    ''' <summary>
    ''' bin, Sendbuff and Binfile are declared without bounds, so each stays Nothing until ReDim or
    ''' an assignment gives it storage; reading its Length or an element before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim bin() As Byte
    ''' <summary>
    ''' BINLEN, Slen and BAnk are Long, which is a 64-bit signed type; each starts at 0 and is wide
    ''' enough to hold the length of any of these byte arrays.
    ''' </summary>
    Dim BINLEN As Long
    Dim Slen As Long
    Dim BAnk As Long
    Dim Sendbuff() As Byte
    Dim Binfile() As Byte
End Class
