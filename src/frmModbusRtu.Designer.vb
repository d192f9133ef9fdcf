Partial Class frmModbusRtu
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtIP1 = New System.Windows.Forms.TextBox
        Me.ListViewComm = New System.Windows.Forms.ListView
        Me.Items = New System.Windows.Forms.ColumnHeader
        Me.Value = New System.Windows.Forms.ColumnHeader
        Me.btnRecDelete = New System.Windows.Forms.Button
        Me.labRecGroup = New System.Windows.Forms.Label
        Me.txtRecLen = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnSendAdd = New System.Windows.Forms.Button
        Me.ListViewSend = New System.Windows.Forms.ListView
        Me.mIndex2 = New System.Windows.Forms.ColumnHeader
        Me.cobid2 = New System.Windows.Forms.ColumnHeader
        Me.format2 = New System.Windows.Forms.ColumnHeader
        Me.type2 = New System.Windows.Forms.ColumnHeader
        Me.address2 = New System.Windows.Forms.ColumnHeader
        Me.len2 = New System.Windows.Forms.ColumnHeader
        Me.Trace = New System.Windows.Forms.ColumnHeader
        Me.timer = New System.Windows.Forms.ColumnHeader
        Me.panelSend = New System.Windows.Forms.Panel
        Me.btnSendDelete = New System.Windows.Forms.Button
        Me.labSendGroup = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtSendTimer = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtSendLen = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbSendTrace = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtSendAddr = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbSendType = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbSendFormat = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSendID = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.ListViewRec = New System.Windows.Forms.ListView
        Me.mIndex = New System.Windows.Forms.ColumnHeader
        Me.cobid = New System.Windows.Forms.ColumnHeader
        Me.format = New System.Windows.Forms.ColumnHeader
        Me.type = New System.Windows.Forms.ColumnHeader
        Me.address = New System.Windows.Forms.ColumnHeader
        Me.len = New System.Windows.Forms.ColumnHeader
        Me.txtComEdit = New System.Windows.Forms.TextBox
        Me.txtRecAddr = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbRecType = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.labComName = New System.Windows.Forms.Label
        Me.panelComm = New System.Windows.Forms.Panel
        Me.cmbComm = New System.Windows.Forms.ComboBox
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.panelRec = New System.Windows.Forms.Panel
        Me.cmbRecFormat = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtRecID = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.labSn = New System.Windows.Forms.Label
        Me.PanelModbus = New System.Windows.Forms.Panel
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.PanelModbusLeft = New System.Windows.Forms.Panel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TreeViewDevices = New System.Windows.Forms.TreeView
        Me.PanelModbusTop = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.labItems = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.TimerConnect = New System.Windows.Forms.Timer(Me.components)
        Me.TimerState = New System.Windows.Forms.Timer(Me.components)
        Me.btnOpenFile = New System.Windows.Forms.Button
        Me.labProcess = New System.Windows.Forms.Label
        Me.PanelDownPro = New System.Windows.Forms.Panel
        Me.btnWriteSn = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.PanelFirst = New System.Windows.Forms.Panel
        Me.btnOpen1 = New System.Windows.Forms.Button
        Me.txtRecMap = New System.Windows.Forms.TextBox
        Me.btnOpen = New System.Windows.Forms.Button
        Me.btnSaveAs = New System.Windows.Forms.Button
        Me.btnSetSend = New System.Windows.Forms.Button
        Me.btnOpen2 = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.btnSetBase = New System.Windows.Forms.Button
        Me.btnReadSend = New System.Windows.Forms.Button
        Me.btnReadRec = New System.Windows.Forms.Button
        Me.btnDownLoad = New System.Windows.Forms.Button
        Me.txtCanBaud = New System.Windows.Forms.TextBox
        Me.btnUpLoad = New System.Windows.Forms.Button
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.btnSetRec = New System.Windows.Forms.Button
        Me.btnDownApp = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button2 = New System.Windows.Forms.Button
        Me.btnConnect = New System.Windows.Forms.Button
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.labFileName = New System.Windows.Forms.Label
        Me.txtGateWay = New System.Windows.Forms.TextBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.txtMask = New System.Windows.Forms.TextBox
        Me.btnConnect2 = New System.Windows.Forms.Button
        Me.txtIP = New System.Windows.Forms.TextBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.StatusStrip3 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.PanelCMB232 = New System.Windows.Forms.Panel
        Me.Label57 = New System.Windows.Forms.Label
        Me.labVer = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.btnWrite = New System.Windows.Forms.Button
        Me.btnRead = New System.Windows.Forms.Button
        Me.btnDefault = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.labEndSignHEX = New System.Windows.Forms.Label
        Me.labStartSignHEX = New System.Windows.Forms.Label
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtEndSign = New System.Windows.Forms.TextBox
        Me.labEndSign = New System.Windows.Forms.Label
        Me.txtStartSign = New System.Windows.Forms.TextBox
        Me.labStartSign = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.labInterval2 = New System.Windows.Forms.Label
        Me.nudIntervalNUM = New System.Windows.Forms.NumericUpDown
        Me.labInterval = New System.Windows.Forms.Label
        Me.nudAddrLen = New System.Windows.Forms.NumericUpDown
        Me.labLen = New System.Windows.Forms.Label
        Me.nudOffSetAddr = New System.Windows.Forms.NumericUpDown
        Me.labOffset = New System.Windows.Forms.Label
        Me.labPosition = New System.Windows.Forms.Label
        Me.chkEnableID = New System.Windows.Forms.CheckBox
        Me.chkEnableInfo = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmbDirect = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmbMode = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.cmbjiaoyan = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.cmbRS232Baud = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.txtFilterID = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtFilterMask = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.chkEnableFilter = New System.Windows.Forms.CheckBox
        Me.cmbFilterMode = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.labHEX = New System.Windows.Forms.Label
        Me.txtSendSign = New System.Windows.Forms.TextBox
        Me.labSendSign = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.cmbCanBaud = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.btnOpenCom = New System.Windows.Forms.Button
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.labWriteHex = New System.Windows.Forms.Label
        Me.btnWriteHEX = New System.Windows.Forms.Button
        Me.btnSetReadProtect = New System.Windows.Forms.Button
        Me.btnUnReadProtect = New System.Windows.Forms.Button
        Me.btnOpenHex = New System.Windows.Forms.Button
        Me.CheckJUMP = New System.Windows.Forms.CheckBox
        Me.Progresswrite = New System.Windows.Forms.ProgressBar
        Me.Textmsg2 = New System.Windows.Forms.TextBox
        Me.Textmsg1 = New System.Windows.Forms.TextBox
        Me.Labstate = New System.Windows.Forms.Label
        Me.PanelCANCom = New System.Windows.Forms.Panel
        Me.waittime = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Label49 = New System.Windows.Forms.Label
        Me.dhcpc = New System.Windows.Forms.ComboBox
        Me.netshuoming = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.WifiKeyType = New System.Windows.Forms.ComboBox
        Me.remoteWifiPass = New System.Windows.Forms.TextBox
        Me.remoteWifiSSID = New System.Windows.Forms.TextBox
        Me.WifiPass = New System.Windows.Forms.TextBox
        Me.WifiSSID = New System.Windows.Forms.TextBox
        Me.netwangguan = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.netyanma = New System.Windows.Forms.TextBox
        Me.netip = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.netmode = New System.Windows.Forms.ComboBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.softcan1enable = New System.Windows.Forms.GroupBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.remoteport = New System.Windows.Forms.Label
        Me.remoteport0 = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.remoteip0 = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.can0port = New System.Windows.Forms.TextBox
        Me.remotepro0 = New System.Windows.Forms.ComboBox
        Me.mode0 = New System.Windows.Forms.ComboBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.softCanBaud1 = New System.Windows.Forms.ComboBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.softcan2enable = New System.Windows.Forms.GroupBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.remoteport1 = New System.Windows.Forms.TextBox
        Me.remoteip1 = New System.Windows.Forms.TextBox
        Me.can1port = New System.Windows.Forms.TextBox
        Me.remotepro1 = New System.Windows.Forms.ComboBox
        Me.mode1 = New System.Windows.Forms.ComboBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.softCanBaud2 = New System.Windows.Forms.ComboBox
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.gpbFilter_V3 = New System.Windows.Forms.GroupBox
        Me.panelFilter_V3 = New System.Windows.Forms.Panel
        Me.btnDelFilter_V3 = New System.Windows.Forms.Button
        Me.btnAddFilter_V3 = New System.Windows.Forms.Button
        Me.lvFilter_V3 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.Label45 = New System.Windows.Forms.Label
        Me.txtStopID_V3 = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.cmbFilterMode_V3 = New System.Windows.Forms.ComboBox
        Me.txtStartID_V3 = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.chkEnableFilter_V3 = New System.Windows.Forms.CheckBox
        Me.labVer_V3 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.btnWrite_V3 = New System.Windows.Forms.Button
        Me.btnRead_V3 = New System.Windows.Forms.Button
        Me.btnDefault_V3 = New System.Windows.Forms.Button
        Me.panelSend.SuspendLayout()
        Me.panelComm.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.panelRec.SuspendLayout()
        Me.PanelModbus.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.PanelModbusLeft.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.PanelModbusTop.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.PanelDownPro.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.StatusStrip3.SuspendLayout()
        Me.PanelCMB232.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.nudIntervalNUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAddrLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOffSetAddr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.PanelCANCom.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.softcan1enable.SuspendLayout()
        Me.softcan2enable.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.gpbFilter_V3.SuspendLayout()
        Me.panelFilter_V3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(371, 51)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 24
        Me.Button1.Text = "Add"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtIP1
        '
        Me.txtIP1.Location = New System.Drawing.Point(3, 17)
        Me.txtIP1.Name = "txtIP1"
        Me.txtIP1.Size = New System.Drawing.Size(100, 21)
        Me.txtIP1.TabIndex = 0
        Me.txtIP1.Text = "192.168.0.10"
        '
        'ListViewComm
        '
        Me.ListViewComm.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Items, Me.Value})
        Me.ListViewComm.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ListViewComm.FullRowSelect = True
        Me.ListViewComm.GridLines = True
        Me.ListViewComm.Location = New System.Drawing.Point(33, 57)
        Me.ListViewComm.Name = "ListViewComm"
        Me.ListViewComm.Size = New System.Drawing.Size(249, 116)
        Me.ListViewComm.TabIndex = 5
        Me.ListViewComm.UseCompatibleStateImageBehavior = False
        Me.ListViewComm.View = System.Windows.Forms.View.Details
        Me.ListViewComm.Visible = False
        '
        'Items
        '
        Me.Items.Text = "Items"
        Me.Items.Width = 100
        '
        'Value
        '
        Me.Value.Text = "Value"
        Me.Value.Width = 200
        '
        'btnRecDelete
        '
        Me.btnRecDelete.Location = New System.Drawing.Point(371, 24)
        Me.btnRecDelete.Name = "btnRecDelete"
        Me.btnRecDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnRecDelete.TabIndex = 23
        Me.btnRecDelete.Text = "Delete"
        Me.btnRecDelete.UseVisualStyleBackColor = True
        '
        'labRecGroup
        '
        Me.labRecGroup.AutoSize = True
        Me.labRecGroup.Location = New System.Drawing.Point(269, 21)
        Me.labRecGroup.Name = "labRecGroup"
        Me.labRecGroup.Size = New System.Drawing.Size(47, 12)
        Me.labRecGroup.TabIndex = 19
        Me.labRecGroup.Text = "Label15"
        Me.labRecGroup.Visible = False
        '
        'txtRecLen
        '
        Me.txtRecLen.Location = New System.Drawing.Point(142, 113)
        Me.txtRecLen.Name = "txtRecLen"
        Me.txtRecLen.Size = New System.Drawing.Size(57, 21)
        Me.txtRecLen.TabIndex = 17
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(48, 116)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 12)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Length(byte)"
        '
        'btnSendAdd
        '
        Me.btnSendAdd.Location = New System.Drawing.Point(402, 49)
        Me.btnSendAdd.Name = "btnSendAdd"
        Me.btnSendAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnSendAdd.TabIndex = 22
        Me.btnSendAdd.Text = "Add"
        Me.btnSendAdd.UseVisualStyleBackColor = True
        '
        'ListViewSend
        '
        Me.ListViewSend.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.mIndex2, Me.cobid2, Me.format2, Me.type2, Me.address2, Me.len2, Me.Trace, Me.timer})
        Me.ListViewSend.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ListViewSend.FullRowSelect = True
        Me.ListViewSend.GridLines = True
        Me.ListViewSend.Location = New System.Drawing.Point(58, 40)
        Me.ListViewSend.Name = "ListViewSend"
        Me.ListViewSend.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ListViewSend.Size = New System.Drawing.Size(479, 116)
        Me.ListViewSend.TabIndex = 4
        Me.ListViewSend.UseCompatibleStateImageBehavior = False
        Me.ListViewSend.View = System.Windows.Forms.View.Details
        Me.ListViewSend.Visible = False
        '
        'mIndex2
        '
        Me.mIndex2.Text = "Index"
        Me.mIndex2.Width = 50
        '
        'cobid2
        '
        Me.cobid2.Text = "COB-ID"
        Me.cobid2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.cobid2.Width = 80
        '
        'format2
        '
        Me.format2.Text = "Ext"
        Me.format2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.format2.Width = 40
        '
        'type2
        '
        Me.type2.Text = "RTR"
        Me.type2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.type2.Width = 40
        '
        'address2
        '
        Me.address2.Text = "Address"
        Me.address2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.address2.Width = 80
        '
        'len2
        '
        Me.len2.Text = "Len"
        Me.len2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.len2.Width = 40
        '
        'Trace
        '
        Me.Trace.Text = "Trace/Timer"
        Me.Trace.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Trace.Width = 100
        '
        'timer
        '
        Me.timer.Text = "SendTimer"
        Me.timer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.timer.Width = 80
        '
        'panelSend
        '
        Me.panelSend.Controls.Add(Me.btnSendAdd)
        Me.panelSend.Controls.Add(Me.btnSendDelete)
        Me.panelSend.Controls.Add(Me.labSendGroup)
        Me.panelSend.Controls.Add(Me.Label14)
        Me.panelSend.Controls.Add(Me.txtSendTimer)
        Me.panelSend.Controls.Add(Me.Label11)
        Me.panelSend.Controls.Add(Me.txtSendLen)
        Me.panelSend.Controls.Add(Me.Label7)
        Me.panelSend.Controls.Add(Me.cmbSendTrace)
        Me.panelSend.Controls.Add(Me.Label6)
        Me.panelSend.Controls.Add(Me.txtSendAddr)
        Me.panelSend.Controls.Add(Me.Label5)
        Me.panelSend.Controls.Add(Me.cmbSendType)
        Me.panelSend.Controls.Add(Me.Label4)
        Me.panelSend.Controls.Add(Me.cmbSendFormat)
        Me.panelSend.Controls.Add(Me.Label3)
        Me.panelSend.Controls.Add(Me.txtSendID)
        Me.panelSend.Controls.Add(Me.Label2)
        Me.panelSend.Location = New System.Drawing.Point(48, 23)
        Me.panelSend.Name = "panelSend"
        Me.panelSend.Size = New System.Drawing.Size(522, 183)
        Me.panelSend.TabIndex = 3
        Me.panelSend.Visible = False
        '
        'btnSendDelete
        '
        Me.btnSendDelete.Location = New System.Drawing.Point(402, 22)
        Me.btnSendDelete.Name = "btnSendDelete"
        Me.btnSendDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnSendDelete.TabIndex = 21
        Me.btnSendDelete.Text = "Delete"
        Me.btnSendDelete.UseVisualStyleBackColor = True
        '
        'labSendGroup
        '
        Me.labSendGroup.AutoSize = True
        Me.labSendGroup.Location = New System.Drawing.Point(278, 22)
        Me.labSendGroup.Name = "labSendGroup"
        Me.labSendGroup.Size = New System.Drawing.Size(47, 12)
        Me.labSendGroup.TabIndex = 20
        Me.labSendGroup.Text = "Label15"
        Me.labSendGroup.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(227, 86)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(131, 12)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "(from 0x100 to 0x1FF)"
        '
        'txtSendTimer
        '
        Me.txtSendTimer.Location = New System.Drawing.Point(142, 147)
        Me.txtSendTimer.Name = "txtSendTimer"
        Me.txtSendTimer.Size = New System.Drawing.Size(57, 21)
        Me.txtSendTimer.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(41, 156)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(101, 12)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Send Timer (DEC)"
        '
        'txtSendLen
        '
        Me.txtSendLen.Location = New System.Drawing.Point(120, 106)
        Me.txtSendLen.Name = "txtSendLen"
        Me.txtSendLen.Size = New System.Drawing.Size(57, 21)
        Me.txtSendLen.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(41, 110)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 12)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Length(byte)"
        '
        'cmbSendTrace
        '
        Me.cmbSendTrace.FormattingEnabled = True
        Me.cmbSendTrace.Items.AddRange(New Object() {"Trace", "Timer"})
        Me.cmbSendTrace.Location = New System.Drawing.Point(120, 129)
        Me.cmbSendTrace.Name = "cmbSendTrace"
        Me.cmbSendTrace.Size = New System.Drawing.Size(82, 20)
        Me.cmbSendTrace.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(41, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 12)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Trace/Timer"
        '
        'txtSendAddr
        '
        Me.txtSendAddr.Location = New System.Drawing.Point(166, 83)
        Me.txtSendAddr.Name = "txtSendAddr"
        Me.txtSendAddr.Size = New System.Drawing.Size(50, 21)
        Me.txtSendAddr.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(41, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 12)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Modbus Addr(HEX)  0x"
        '
        'cmbSendType
        '
        Me.cmbSendType.FormattingEnabled = True
        Me.cmbSendType.Items.AddRange(New Object() {"Data", "RTR"})
        Me.cmbSendType.Location = New System.Drawing.Point(124, 62)
        Me.cmbSendType.Name = "cmbSendType"
        Me.cmbSendType.Size = New System.Drawing.Size(82, 20)
        Me.cmbSendType.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(41, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Frame Type"
        '
        'cmbSendFormat
        '
        Me.cmbSendFormat.FormattingEnabled = True
        Me.cmbSendFormat.Items.AddRange(New Object() {"Standrand", "Extern"})
        Me.cmbSendFormat.Location = New System.Drawing.Point(124, 40)
        Me.cmbSendFormat.Name = "cmbSendFormat"
        Me.cmbSendFormat.Size = New System.Drawing.Size(82, 20)
        Me.cmbSendFormat.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(41, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Frame format"
        '
        'txtSendID
        '
        Me.txtSendID.Location = New System.Drawing.Point(135, 13)
        Me.txtSendID.Name = "txtSendID"
        Me.txtSendID.Size = New System.Drawing.Size(89, 21)
        Me.txtSendID.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "COB-ID(HEX)  0x"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(215, 93)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(119, 12)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "(from 0x00 to 0xFF)"
        '
        'ListViewRec
        '
        Me.ListViewRec.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.mIndex, Me.cobid, Me.format, Me.type, Me.address, Me.len})
        Me.ListViewRec.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ListViewRec.FullRowSelect = True
        Me.ListViewRec.GridLines = True
        Me.ListViewRec.Location = New System.Drawing.Point(98, 31)
        Me.ListViewRec.Name = "ListViewRec"
        Me.ListViewRec.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ListViewRec.Size = New System.Drawing.Size(362, 116)
        Me.ListViewRec.TabIndex = 6
        Me.ListViewRec.UseCompatibleStateImageBehavior = False
        Me.ListViewRec.View = System.Windows.Forms.View.Details
        Me.ListViewRec.Visible = False
        '
        'mIndex
        '
        Me.mIndex.Text = "Index"
        Me.mIndex.Width = 50
        '
        'cobid
        '
        Me.cobid.Text = "COB-ID"
        Me.cobid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.cobid.Width = 80
        '
        'format
        '
        Me.format.Text = "Ext"
        Me.format.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.format.Width = 40
        '
        'type
        '
        Me.type.Text = "RTR"
        Me.type.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.type.Width = 40
        '
        'address
        '
        Me.address.Text = "Address"
        Me.address.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.address.Width = 80
        '
        'len
        '
        Me.len.Text = "Len"
        Me.len.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtComEdit
        '
        Me.txtComEdit.Location = New System.Drawing.Point(105, 51)
        Me.txtComEdit.Name = "txtComEdit"
        Me.txtComEdit.Size = New System.Drawing.Size(124, 21)
        Me.txtComEdit.TabIndex = 1
        Me.txtComEdit.Visible = False
        '
        'txtRecAddr
        '
        Me.txtRecAddr.Location = New System.Drawing.Point(169, 90)
        Me.txtRecAddr.Name = "txtRecAddr"
        Me.txtRecAddr.Size = New System.Drawing.Size(44, 21)
        Me.txtRecAddr.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(48, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 12)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Modbus Addr(HEX)  0x"
        '
        'cmbRecType
        '
        Me.cmbRecType.FormattingEnabled = True
        Me.cmbRecType.Items.AddRange(New Object() {"Data", "RTR"})
        Me.cmbRecType.Location = New System.Drawing.Point(131, 68)
        Me.cmbRecType.Name = "cmbRecType"
        Me.cmbRecType.Size = New System.Drawing.Size(82, 20)
        Me.cmbRecType.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(48, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Frame Type"
        '
        'labComName
        '
        Me.labComName.AutoSize = True
        Me.labComName.Location = New System.Drawing.Point(24, 54)
        Me.labComName.Name = "labComName"
        Me.labComName.Size = New System.Drawing.Size(23, 12)
        Me.labComName.TabIndex = 0
        Me.labComName.Text = "---"
        '
        'panelComm
        '
        Me.panelComm.Controls.Add(Me.cmbComm)
        Me.panelComm.Controls.Add(Me.txtComEdit)
        Me.panelComm.Controls.Add(Me.labComName)
        Me.panelComm.Location = New System.Drawing.Point(5, 73)
        Me.panelComm.Name = "panelComm"
        Me.panelComm.Size = New System.Drawing.Size(307, 134)
        Me.panelComm.TabIndex = 1
        Me.panelComm.Visible = False
        '
        'cmbComm
        '
        Me.cmbComm.FormattingEnabled = True
        Me.cmbComm.Location = New System.Drawing.Point(103, 50)
        Me.cmbComm.Name = "cmbComm"
        Me.cmbComm.Size = New System.Drawing.Size(82, 20)
        Me.cmbComm.TabIndex = 4
        Me.cmbComm.Visible = False
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 197)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Size = New System.Drawing.Size(576, 22)
        Me.StatusStrip2.TabIndex = 4
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(215, 17)
        Me.ToolStripStatusLabel1.Text = "Sample Devices Inc.   www.vendor.example"
        '
        'panelRec
        '
        Me.panelRec.Controls.Add(Me.Button1)
        Me.panelRec.Controls.Add(Me.btnRecDelete)
        Me.panelRec.Controls.Add(Me.labRecGroup)
        Me.panelRec.Controls.Add(Me.Label13)
        Me.panelRec.Controls.Add(Me.txtRecLen)
        Me.panelRec.Controls.Add(Me.Label12)
        Me.panelRec.Controls.Add(Me.txtRecAddr)
        Me.panelRec.Controls.Add(Me.Label1)
        Me.panelRec.Controls.Add(Me.cmbRecType)
        Me.panelRec.Controls.Add(Me.Label8)
        Me.panelRec.Controls.Add(Me.cmbRecFormat)
        Me.panelRec.Controls.Add(Me.Label9)
        Me.panelRec.Controls.Add(Me.txtRecID)
        Me.panelRec.Controls.Add(Me.Label10)
        Me.panelRec.Location = New System.Drawing.Point(91, 8)
        Me.panelRec.Name = "panelRec"
        Me.panelRec.Size = New System.Drawing.Size(482, 201)
        Me.panelRec.TabIndex = 2
        Me.panelRec.Visible = False
        '
        'cmbRecFormat
        '
        Me.cmbRecFormat.FormattingEnabled = True
        Me.cmbRecFormat.Items.AddRange(New Object() {"Stand", "Extern"})
        Me.cmbRecFormat.Location = New System.Drawing.Point(131, 46)
        Me.cmbRecFormat.Name = "cmbRecFormat"
        Me.cmbRecFormat.Size = New System.Drawing.Size(82, 20)
        Me.cmbRecFormat.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(48, 51)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 12)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Frame format"
        '
        'txtRecID
        '
        Me.txtRecID.Location = New System.Drawing.Point(147, 21)
        Me.txtRecID.Name = "txtRecID"
        Me.txtRecID.Size = New System.Drawing.Size(93, 21)
        Me.txtRecID.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(48, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(101, 12)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "COB-ID(HEX)   0x"
        '
        'labSn
        '
        Me.labSn.AutoSize = True
        Me.labSn.Location = New System.Drawing.Point(44, 59)
        Me.labSn.Name = "labSn"
        Me.labSn.Size = New System.Drawing.Size(59, 12)
        Me.labSn.TabIndex = 1
        Me.labSn.Text = "DeviceSN:"
        '
        'PanelModbus
        '
        Me.PanelModbus.Controls.Add(Me.Splitter2)
        Me.PanelModbus.Controls.Add(Me.Panel7)
        Me.PanelModbus.Controls.Add(Me.Splitter1)
        Me.PanelModbus.Controls.Add(Me.PanelModbusLeft)
        Me.PanelModbus.Controls.Add(Me.PanelModbusTop)
        Me.PanelModbus.Location = New System.Drawing.Point(616, 98)
        Me.PanelModbus.Name = "PanelModbus"
        Me.PanelModbus.Size = New System.Drawing.Size(862, 487)
        Me.PanelModbus.TabIndex = 32
        Me.PanelModbus.Visible = False
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(174, 197)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(688, 10)
        Me.Splitter2.TabIndex = 25
        Me.Splitter2.TabStop = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.SystemColors.HighlightText
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel7.Controls.Add(Me.panelComm)
        Me.Panel7.Controls.Add(Me.panelSend)
        Me.Panel7.Controls.Add(Me.StatusStrip2)
        Me.Panel7.Controls.Add(Me.panelRec)
        Me.Panel7.Location = New System.Drawing.Point(215, 216)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(580, 223)
        Me.Panel7.TabIndex = 22
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Splitter1.Location = New System.Drawing.Point(164, 197)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(10, 290)
        Me.Splitter1.TabIndex = 20
        Me.Splitter1.TabStop = False
        '
        'PanelModbusLeft
        '
        Me.PanelModbusLeft.Controls.Add(Me.StatusStrip1)
        Me.PanelModbusLeft.Controls.Add(Me.TreeViewDevices)
        Me.PanelModbusLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelModbusLeft.Location = New System.Drawing.Point(0, 197)
        Me.PanelModbusLeft.Name = "PanelModbusLeft"
        Me.PanelModbusLeft.Size = New System.Drawing.Size(164, 290)
        Me.PanelModbusLeft.TabIndex = 18
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 268)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(164, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(35, 17)
        Me.ToolStripStatusLabel2.Text = "V2.01"
        '
        'TreeViewDevices
        '
        Me.TreeViewDevices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewDevices.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TreeViewDevices.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewDevices.Name = "TreeViewDevices"
        Me.TreeViewDevices.Size = New System.Drawing.Size(164, 290)
        Me.TreeViewDevices.TabIndex = 0
        '
        'PanelModbusTop
        '
        Me.PanelModbusTop.Controls.Add(Me.Panel12)
        Me.PanelModbusTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelModbusTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelModbusTop.Name = "PanelModbusTop"
        Me.PanelModbusTop.Size = New System.Drawing.Size(862, 197)
        Me.PanelModbusTop.TabIndex = 21
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.SystemColors.HighlightText
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel12.Controls.Add(Me.ListViewComm)
        Me.Panel12.Controls.Add(Me.ListViewSend)
        Me.Panel12.Controls.Add(Me.ListViewRec)
        Me.Panel12.Controls.Add(Me.Panel11)
        Me.Panel12.Location = New System.Drawing.Point(41, 16)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(547, 157)
        Me.Panel12.TabIndex = 4
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.SystemColors.Highlight
        Me.Panel11.Controls.Add(Me.labItems)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(543, 25)
        Me.Panel11.TabIndex = 3
        '
        'labItems
        '
        Me.labItems.AutoSize = True
        Me.labItems.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labItems.Location = New System.Drawing.Point(17, 8)
        Me.labItems.Name = "labItems"
        Me.labItems.Size = New System.Drawing.Size(21, 14)
        Me.labItems.TabIndex = 0
        Me.labItems.Text = "\\"
        '
        'TimerConnect
        '
        Me.TimerConnect.Enabled = True
        Me.TimerConnect.Interval = 1000
        '
        'TimerState
        '
        Me.TimerState.Enabled = True
        '
        'btnOpenFile
        '
        Me.btnOpenFile.Location = New System.Drawing.Point(46, 92)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenFile.TabIndex = 43
        Me.btnOpenFile.Text = "Open File"
        Me.btnOpenFile.UseVisualStyleBackColor = True
        '
        'labProcess
        '
        Me.labProcess.AutoSize = True
        Me.labProcess.Location = New System.Drawing.Point(348, 129)
        Me.labProcess.Name = "labProcess"
        Me.labProcess.Size = New System.Drawing.Size(17, 12)
        Me.labProcess.TabIndex = 42
        Me.labProcess.Text = "0%"
        '
        'PanelDownPro
        '
        Me.PanelDownPro.Controls.Add(Me.btnWriteSn)
        Me.PanelDownPro.Controls.Add(Me.btnOpenFile)
        Me.PanelDownPro.Controls.Add(Me.labProcess)
        Me.PanelDownPro.Controls.Add(Me.labSn)
        Me.PanelDownPro.Controls.Add(Me.ProgressBar1)
        Me.PanelDownPro.Location = New System.Drawing.Point(96, 135)
        Me.PanelDownPro.Name = "PanelDownPro"
        Me.PanelDownPro.Size = New System.Drawing.Size(469, 257)
        Me.PanelDownPro.TabIndex = 34
        Me.PanelDownPro.Visible = False
        '
        'btnWriteSn
        '
        Me.btnWriteSn.Location = New System.Drawing.Point(52, 192)
        Me.btnWriteSn.Name = "btnWriteSn"
        Me.btnWriteSn.Size = New System.Drawing.Size(75, 23)
        Me.btnWriteSn.TabIndex = 45
        Me.btnWriteSn.Text = "WriteSn"
        Me.btnWriteSn.UseVisualStyleBackColor = True
        Me.btnWriteSn.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(46, 127)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(296, 20)
        Me.ProgressBar1.TabIndex = 0
        '
        'PanelFirst
        '
        Me.PanelFirst.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PanelFirst.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelFirst.Location = New System.Drawing.Point(23, 311)
        Me.PanelFirst.Name = "PanelFirst"
        Me.PanelFirst.Size = New System.Drawing.Size(164, 176)
        Me.PanelFirst.TabIndex = 33
        Me.PanelFirst.Visible = False
        '
        'btnOpen1
        '
        Me.btnOpen1.Location = New System.Drawing.Point(160, 21)
        Me.btnOpen1.Name = "btnOpen1"
        Me.btnOpen1.Size = New System.Drawing.Size(75, 23)
        Me.btnOpen1.TabIndex = 13
        Me.btnOpen1.Text = "打开文件"
        Me.btnOpen1.UseVisualStyleBackColor = True
        '
        'txtRecMap
        '
        Me.txtRecMap.Location = New System.Drawing.Point(209, 83)
        Me.txtRecMap.Multiline = True
        Me.txtRecMap.Name = "txtRecMap"
        Me.txtRecMap.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtRecMap.Size = New System.Drawing.Size(274, 279)
        Me.txtRecMap.TabIndex = 12
        '
        'btnOpen
        '
        Me.btnOpen.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnOpen.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnOpen.Enabled = False
        Me.btnOpen.Location = New System.Drawing.Point(246, 10)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(72, 54)
        Me.btnOpen.TabIndex = 32
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = False
        '
        'btnSaveAs
        '
        Me.btnSaveAs.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSaveAs.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnSaveAs.Enabled = False
        Me.btnSaveAs.Location = New System.Drawing.Point(318, 10)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(72, 54)
        Me.btnSaveAs.TabIndex = 33
        Me.btnSaveAs.Text = "SaveAs"
        Me.btnSaveAs.UseVisualStyleBackColor = False
        '
        'btnSetSend
        '
        Me.btnSetSend.Location = New System.Drawing.Point(28, 249)
        Me.btnSetSend.Name = "btnSetSend"
        Me.btnSetSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSetSend.TabIndex = 9
        Me.btnSetSend.Text = "SetSend"
        Me.btnSetSend.UseVisualStyleBackColor = True
        '
        'btnOpen2
        '
        Me.btnOpen2.Location = New System.Drawing.Point(303, 21)
        Me.btnOpen2.Name = "btnOpen2"
        Me.btnOpen2.Size = New System.Drawing.Size(75, 23)
        Me.btnOpen2.TabIndex = 15
        Me.btnOpen2.Text = "打开文件"
        Me.btnOpen2.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(390, 10)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(22, 54)
        Me.Panel5.TabIndex = 43
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Transparent
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel9.Location = New System.Drawing.Point(236, 10)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(10, 54)
        Me.Panel9.TabIndex = 31
        '
        'btnSetBase
        '
        Me.btnSetBase.Location = New System.Drawing.Point(28, 191)
        Me.btnSetBase.Name = "btnSetBase"
        Me.btnSetBase.Size = New System.Drawing.Size(75, 23)
        Me.btnSetBase.TabIndex = 7
        Me.btnSetBase.Text = "SetBase"
        Me.btnSetBase.UseVisualStyleBackColor = True
        '
        'btnReadSend
        '
        Me.btnReadSend.Location = New System.Drawing.Point(291, 54)
        Me.btnReadSend.Name = "btnReadSend"
        Me.btnReadSend.Size = New System.Drawing.Size(75, 23)
        Me.btnReadSend.TabIndex = 11
        Me.btnReadSend.Text = "ReadSend"
        Me.btnReadSend.UseVisualStyleBackColor = True
        '
        'btnReadRec
        '
        Me.btnReadRec.Location = New System.Drawing.Point(197, 50)
        Me.btnReadRec.Name = "btnReadRec"
        Me.btnReadRec.Size = New System.Drawing.Size(75, 23)
        Me.btnReadRec.TabIndex = 10
        Me.btnReadRec.Text = "ReadRec"
        Me.btnReadRec.UseVisualStyleBackColor = True
        '
        'btnDownLoad
        '
        Me.btnDownLoad.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnDownLoad.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnDownLoad.Enabled = False
        Me.btnDownLoad.Location = New System.Drawing.Point(164, 10)
        Me.btnDownLoad.Name = "btnDownLoad"
        Me.btnDownLoad.Size = New System.Drawing.Size(72, 54)
        Me.btnDownLoad.TabIndex = 30
        Me.btnDownLoad.Text = "DownLoad"
        Me.btnDownLoad.UseVisualStyleBackColor = False
        '
        'txtCanBaud
        '
        Me.txtCanBaud.Location = New System.Drawing.Point(24, 164)
        Me.txtCanBaud.Name = "txtCanBaud"
        Me.txtCanBaud.Size = New System.Drawing.Size(118, 21)
        Me.txtCanBaud.TabIndex = 6
        Me.txtCanBaud.Text = "192.168.0.10"
        '
        'btnUpLoad
        '
        Me.btnUpLoad.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnUpLoad.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnUpLoad.Enabled = False
        Me.btnUpLoad.Location = New System.Drawing.Point(92, 10)
        Me.btnUpLoad.Name = "btnUpLoad"
        Me.btnUpLoad.Size = New System.Drawing.Size(72, 54)
        Me.btnUpLoad.TabIndex = 29
        Me.btnUpLoad.Text = "UpLoad"
        Me.btnUpLoad.UseVisualStyleBackColor = False
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Transparent
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel10.Location = New System.Drawing.Point(82, 10)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(10, 54)
        Me.Panel10.TabIndex = 28
        '
        'btnSetRec
        '
        Me.btnSetRec.Location = New System.Drawing.Point(28, 220)
        Me.btnSetRec.Name = "btnSetRec"
        Me.btnSetRec.Size = New System.Drawing.Size(75, 23)
        Me.btnSetRec.TabIndex = 8
        Me.btnSetRec.Text = "SetRed"
        Me.btnSetRec.UseVisualStyleBackColor = True
        '
        'btnDownApp
        '
        Me.btnDownApp.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnDownApp.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnDownApp.Enabled = False
        Me.btnDownApp.Location = New System.Drawing.Point(412, 10)
        Me.btnDownApp.Name = "btnDownApp"
        Me.btnDownApp.Size = New System.Drawing.Size(89, 54)
        Me.btnDownApp.TabIndex = 44
        Me.btnDownApp.Text = "UpDate App"
        Me.btnDownApp.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.btnDownApp)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.btnSaveAs)
        Me.Panel1.Controls.Add(Me.btnOpen)
        Me.Panel1.Controls.Add(Me.Panel9)
        Me.Panel1.Controls.Add(Me.btnDownLoad)
        Me.Panel1.Controls.Add(Me.btnUpLoad)
        Me.Panel1.Controls.Add(Me.Panel10)
        Me.Panel1.Controls.Add(Me.btnConnect)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(971, 72)
        Me.Panel1.TabIndex = 30
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(553, 27)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'btnConnect
        '
        Me.btnConnect.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnConnect.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnConnect.Location = New System.Drawing.Point(10, 10)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(72, 54)
        Me.btnConnect.TabIndex = 27
        Me.btnConnect.Text = "Connect"
        Me.btnConnect.UseVisualStyleBackColor = False
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(10, 64)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(961, 8)
        Me.Panel8.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(10, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(961, 10)
        Me.Panel3.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(10, 72)
        Me.Panel2.TabIndex = 0
        '
        'labFileName
        '
        Me.labFileName.AutoSize = True
        Me.labFileName.Location = New System.Drawing.Point(255, 27)
        Me.labFileName.Name = "labFileName"
        Me.labFileName.Size = New System.Drawing.Size(17, 12)
        Me.labFileName.TabIndex = 14
        Me.labFileName.Text = "\\"
        '
        'txtGateWay
        '
        Me.txtGateWay.Location = New System.Drawing.Point(24, 137)
        Me.txtGateWay.Name = "txtGateWay"
        Me.txtGateWay.Size = New System.Drawing.Size(118, 21)
        Me.txtGateWay.TabIndex = 5
        Me.txtGateWay.Text = "192.168.0.10"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'txtMask
        '
        Me.txtMask.Location = New System.Drawing.Point(24, 110)
        Me.txtMask.Name = "txtMask"
        Me.txtMask.Size = New System.Drawing.Size(118, 21)
        Me.txtMask.TabIndex = 4
        Me.txtMask.Text = "192.168.0.10"
        '
        'btnConnect2
        '
        Me.btnConnect2.Location = New System.Drawing.Point(3, 54)
        Me.btnConnect2.Name = "btnConnect2"
        Me.btnConnect2.Size = New System.Drawing.Size(75, 23)
        Me.btnConnect2.TabIndex = 1
        Me.btnConnect2.Text = "btnConnect"
        Me.btnConnect2.UseVisualStyleBackColor = True
        '
        'txtIP
        '
        Me.txtIP.Location = New System.Drawing.Point(24, 83)
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(118, 21)
        Me.txtIP.TabIndex = 3
        Me.txtIP.Text = "192.168.0.10"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtRecMap)
        Me.Panel4.Controls.Add(Me.btnOpen1)
        Me.Panel4.Controls.Add(Me.btnSetSend)
        Me.Panel4.Controls.Add(Me.btnOpen2)
        Me.Panel4.Controls.Add(Me.btnSetRec)
        Me.Panel4.Controls.Add(Me.btnReadRec)
        Me.Panel4.Controls.Add(Me.btnSetBase)
        Me.Panel4.Controls.Add(Me.btnReadSend)
        Me.Panel4.Controls.Add(Me.txtCanBaud)
        Me.Panel4.Controls.Add(Me.labFileName)
        Me.Panel4.Controls.Add(Me.txtGateWay)
        Me.Panel4.Controls.Add(Me.txtIP1)
        Me.Panel4.Controls.Add(Me.txtMask)
        Me.Panel4.Controls.Add(Me.btnConnect2)
        Me.Panel4.Controls.Add(Me.txtIP)
        Me.Panel4.Location = New System.Drawing.Point(386, 197)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(420, 309)
        Me.Panel4.TabIndex = 31
        Me.Panel4.Visible = False
        '
        'StatusStrip3
        '
        Me.StatusStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel3})
        Me.StatusStrip3.Location = New System.Drawing.Point(0, 548)
        Me.StatusStrip3.Name = "StatusStrip3"
        Me.StatusStrip3.Size = New System.Drawing.Size(971, 22)
        Me.StatusStrip3.TabIndex = 35
        Me.StatusStrip3.Text = "StatusStrip3"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(29, 17)
        Me.ToolStripStatusLabel3.Text = "V3.3"
        '
        'PanelCMB232
        '
        Me.PanelCMB232.Controls.Add(Me.Label57)
        Me.PanelCMB232.Controls.Add(Me.labVer)
        Me.PanelCMB232.Controls.Add(Me.Label28)
        Me.PanelCMB232.Controls.Add(Me.btnWrite)
        Me.PanelCMB232.Controls.Add(Me.btnRead)
        Me.PanelCMB232.Controls.Add(Me.btnDefault)
        Me.PanelCMB232.Controls.Add(Me.TabControl1)
        Me.PanelCMB232.Location = New System.Drawing.Point(495, 104)
        Me.PanelCMB232.Name = "PanelCMB232"
        Me.PanelCMB232.Size = New System.Drawing.Size(449, 433)
        Me.PanelCMB232.TabIndex = 36
        Me.PanelCMB232.Visible = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(13, 354)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(119, 12)
        Me.Label57.TabIndex = 14
        Me.Label57.Text = "设备类型:  DRADEDOR-219"
        '
        'labVer
        '
        Me.labVer.AutoSize = True
        Me.labVer.Location = New System.Drawing.Point(81, 381)
        Me.labVer.Name = "labVer"
        Me.labVer.Size = New System.Drawing.Size(23, 12)
        Me.labVer.TabIndex = 12
        Me.labVer.Text = "2.0"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(16, 381)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(59, 12)
        Me.Label28.TabIndex = 11
        Me.Label28.Text = "固件版本:"
        '
        'btnWrite
        '
        Me.btnWrite.Enabled = False
        Me.btnWrite.Location = New System.Drawing.Point(314, 346)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(59, 29)
        Me.btnWrite.TabIndex = 10
        Me.btnWrite.Text = "写配置"
        Me.btnWrite.UseVisualStyleBackColor = True
        '
        'btnRead
        '
        Me.btnRead.Enabled = False
        Me.btnRead.Location = New System.Drawing.Point(248, 346)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(60, 29)
        Me.btnRead.TabIndex = 9
        Me.btnRead.Text = "读配置"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'btnDefault
        '
        Me.btnDefault.Enabled = False
        Me.btnDefault.Location = New System.Drawing.Point(179, 346)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(63, 29)
        Me.btnDefault.TabIndex = 8
        Me.btnDefault.Text = "默认值"
        Me.btnDefault.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Enabled = False
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(449, 331)
        Me.TabControl1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.labEndSignHEX)
        Me.TabPage1.Controls.Add(Me.labStartSignHEX)
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.txtEndSign)
        Me.TabPage1.Controls.Add(Me.labEndSign)
        Me.TabPage1.Controls.Add(Me.txtStartSign)
        Me.TabPage1.Controls.Add(Me.labStartSign)
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.labInterval2)
        Me.TabPage1.Controls.Add(Me.nudIntervalNUM)
        Me.TabPage1.Controls.Add(Me.labInterval)
        Me.TabPage1.Controls.Add(Me.nudAddrLen)
        Me.TabPage1.Controls.Add(Me.labLen)
        Me.TabPage1.Controls.Add(Me.nudOffSetAddr)
        Me.TabPage1.Controls.Add(Me.labOffset)
        Me.TabPage1.Controls.Add(Me.labPosition)
        Me.TabPage1.Controls.Add(Me.chkEnableID)
        Me.TabPage1.Controls.Add(Me.chkEnableInfo)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.cmbDirect)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.cmbMode)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(441, 306)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "转换参数"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'labEndSignHEX
        '
        Me.labEndSignHEX.AutoSize = True
        Me.labEndSignHEX.Location = New System.Drawing.Point(221, 257)
        Me.labEndSignHEX.Name = "labEndSignHEX"
        Me.labEndSignHEX.Size = New System.Drawing.Size(35, 12)
        Me.labEndSignHEX.TabIndex = 27
        Me.labEndSignHEX.Text = "(HEX)"
        Me.labEndSignHEX.Visible = False
        '
        'labStartSignHEX
        '
        Me.labStartSignHEX.AutoSize = True
        Me.labStartSignHEX.Location = New System.Drawing.Point(221, 232)
        Me.labStartSignHEX.Name = "labStartSignHEX"
        Me.labStartSignHEX.Size = New System.Drawing.Size(35, 12)
        Me.labStartSignHEX.TabIndex = 25
        Me.labStartSignHEX.Text = "(HEX)"
        Me.labStartSignHEX.Visible = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Location = New System.Drawing.Point(101, 213)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(259, 8)
        Me.GroupBox9.TabIndex = 24
        Me.GroupBox9.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(101, 130)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(259, 8)
        Me.GroupBox4.TabIndex = 23
        Me.GroupBox4.TabStop = False
        '
        'txtEndSign
        '
        Me.txtEndSign.Location = New System.Drawing.Point(192, 253)
        Me.txtEndSign.Name = "txtEndSign"
        Me.txtEndSign.Size = New System.Drawing.Size(27, 21)
        Me.txtEndSign.TabIndex = 22
        Me.txtEndSign.Visible = False
        '
        'labEndSign
        '
        Me.labEndSign.AutoSize = True
        Me.labEndSign.Location = New System.Drawing.Point(109, 256)
        Me.labEndSign.Name = "labEndSign"
        Me.labEndSign.Size = New System.Drawing.Size(83, 12)
        Me.labEndSign.TabIndex = 21
        Me.labEndSign.Text = "帧结束标识符:"
        Me.labEndSign.Visible = False
        '
        'txtStartSign
        '
        Me.txtStartSign.Location = New System.Drawing.Point(192, 228)
        Me.txtStartSign.Name = "txtStartSign"
        Me.txtStartSign.Size = New System.Drawing.Size(27, 21)
        Me.txtStartSign.TabIndex = 20
        Me.txtStartSign.Visible = False
        '
        'labStartSign
        '
        Me.labStartSign.AutoSize = True
        Me.labStartSign.Location = New System.Drawing.Point(109, 231)
        Me.labStartSign.Name = "labStartSign"
        Me.labStartSign.Size = New System.Drawing.Size(83, 12)
        Me.labStartSign.TabIndex = 19
        Me.labStartSign.Text = "帧开始标识符:"
        Me.labStartSign.Visible = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Location = New System.Drawing.Point(101, 73)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(259, 8)
        Me.GroupBox8.TabIndex = 18
        Me.GroupBox8.TabStop = False
        '
        'labInterval2
        '
        Me.labInterval2.AutoSize = True
        Me.labInterval2.Location = New System.Drawing.Point(284, 201)
        Me.labInterval2.Name = "labInterval2"
        Me.labInterval2.Size = New System.Drawing.Size(77, 12)
        Me.labInterval2.TabIndex = 17
        Me.labInterval2.Text = "个字符的时间"
        '
        'nudIntervalNUM
        '
        Me.nudIntervalNUM.Location = New System.Drawing.Point(245, 195)
        Me.nudIntervalNUM.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudIntervalNUM.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudIntervalNUM.Name = "nudIntervalNUM"
        Me.nudIntervalNUM.Size = New System.Drawing.Size(40, 21)
        Me.nudIntervalNUM.TabIndex = 16
        Me.nudIntervalNUM.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'labInterval
        '
        Me.labInterval.AutoSize = True
        Me.labInterval.Location = New System.Drawing.Point(108, 201)
        Me.labInterval.Name = "labInterval"
        Me.labInterval.Size = New System.Drawing.Size(137, 12)
        Me.labInterval.TabIndex = 15
        Me.labInterval.Text = "串行帧之间的时间间隔为"
        '
        'nudAddrLen
        '
        Me.nudAddrLen.Location = New System.Drawing.Point(288, 167)
        Me.nudAddrLen.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.nudAddrLen.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAddrLen.Name = "nudAddrLen"
        Me.nudAddrLen.Size = New System.Drawing.Size(43, 21)
        Me.nudAddrLen.TabIndex = 14
        Me.nudAddrLen.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'labLen
        '
        Me.labLen.AutoSize = True
        Me.labLen.Location = New System.Drawing.Point(253, 172)
        Me.labLen.Name = "labLen"
        Me.labLen.Size = New System.Drawing.Size(29, 12)
        Me.labLen.TabIndex = 13
        Me.labLen.Text = "长度"
        '
        'nudOffSetAddr
        '
        Me.nudOffSetAddr.Location = New System.Drawing.Point(199, 167)
        Me.nudOffSetAddr.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudOffSetAddr.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudOffSetAddr.Name = "nudOffSetAddr"
        Me.nudOffSetAddr.Size = New System.Drawing.Size(48, 21)
        Me.nudOffSetAddr.TabIndex = 12
        Me.nudOffSetAddr.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'labOffset
        '
        Me.labOffset.AutoSize = True
        Me.labOffset.Location = New System.Drawing.Point(140, 172)
        Me.labOffset.Name = "labOffset"
        Me.labOffset.Size = New System.Drawing.Size(53, 12)
        Me.labOffset.TabIndex = 11
        Me.labOffset.Text = "起始偏移"
        '
        'labPosition
        '
        Me.labPosition.AutoSize = True
        Me.labPosition.Location = New System.Drawing.Point(108, 146)
        Me.labPosition.Name = "labPosition"
        Me.labPosition.Size = New System.Drawing.Size(155, 12)
        Me.labPosition.TabIndex = 10
        Me.labPosition.Text = "CAN帧标识在串行帧中的位置"
        '
        'chkEnableID
        '
        Me.chkEnableID.AutoSize = True
        Me.chkEnableID.Location = New System.Drawing.Point(110, 112)
        Me.chkEnableID.Name = "chkEnableID"
        Me.chkEnableID.Size = New System.Drawing.Size(174, 16)
        Me.chkEnableID.TabIndex = 9
        Me.chkEnableID.Text = "允许CAN帧ID转发到串行帧中"
        Me.chkEnableID.UseVisualStyleBackColor = True
        '
        'chkEnableInfo
        '
        Me.chkEnableInfo.AutoSize = True
        Me.chkEnableInfo.Location = New System.Drawing.Point(110, 90)
        Me.chkEnableInfo.Name = "chkEnableInfo"
        Me.chkEnableInfo.Size = New System.Drawing.Size(186, 16)
        Me.chkEnableInfo.TabIndex = 8
        Me.chkEnableInfo.Text = "允许CAN帧信息转发到串行帧中"
        Me.chkEnableInfo.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(101, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(259, 8)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'cmbDirect
        '
        Me.cmbDirect.FormattingEnabled = True
        Me.cmbDirect.Items.AddRange(New Object() {"双向转换", "仅串口转CAN", "仅CAN转串口"})
        Me.cmbDirect.Location = New System.Drawing.Point(173, 51)
        Me.cmbDirect.Name = "cmbDirect"
        Me.cmbDirect.Size = New System.Drawing.Size(112, 20)
        Me.cmbDirect.TabIndex = 5
        Me.cmbDirect.Text = "双向转换"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(108, 54)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 12)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "转换方向:"
        '
        'cmbMode
        '
        Me.cmbMode.FormattingEnabled = True
        Me.cmbMode.Items.AddRange(New Object() {"透明转换", "透明带标识转换", "Modbus协议转换"})
        Me.cmbMode.Location = New System.Drawing.Point(173, 24)
        Me.cmbMode.Name = "cmbMode"
        Me.cmbMode.Size = New System.Drawing.Size(112, 20)
        Me.cmbMode.TabIndex = 3
        Me.cmbMode.Text = "透明转换"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(108, 27)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 12)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "转换模式:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.ComboBox8)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.ComboBox7)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.cmbjiaoyan)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.cmbRS232Baud)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(441, 306)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "串口参数"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(101, 178)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(259, 8)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(101, 30)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(259, 8)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        '
        'ComboBox8
        '
        Me.ComboBox8.Enabled = False
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(180, 142)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(46, 20)
        Me.ComboBox8.TabIndex = 18
        Me.ComboBox8.Text = "1"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(111, 145)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 12)
        Me.Label17.TabIndex = 17
        Me.Label17.Text = "停止位:"
        '
        'ComboBox7
        '
        Me.ComboBox7.Enabled = False
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(180, 113)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(46, 20)
        Me.ComboBox7.TabIndex = 16
        Me.ComboBox7.Text = "8"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(111, 116)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(59, 12)
        Me.Label18.TabIndex = 15
        Me.Label18.Text = "数据长度:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(268, 56)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 12)
        Me.Label19.TabIndex = 14
        Me.Label19.Text = "bps:"
        '
        'cmbjiaoyan
        '
        Me.cmbjiaoyan.Enabled = False
        Me.cmbjiaoyan.FormattingEnabled = True
        Me.cmbjiaoyan.Location = New System.Drawing.Point(180, 81)
        Me.cmbjiaoyan.Name = "cmbjiaoyan"
        Me.cmbjiaoyan.Size = New System.Drawing.Size(60, 20)
        Me.cmbjiaoyan.TabIndex = 11
        Me.cmbjiaoyan.Text = "N"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(111, 84)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(59, 12)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "奇偶校验:"
        '
        'cmbRS232Baud
        '
        Me.cmbRS232Baud.FormattingEnabled = True
        Me.cmbRS232Baud.Items.AddRange(New Object() {"115200", "57600", "56000", "43000", "38400", "19200", "9600", "4800", "2400", "1200", "600"})
        Me.cmbRS232Baud.Location = New System.Drawing.Point(180, 53)
        Me.cmbRS232Baud.Name = "cmbRS232Baud"
        Me.cmbRS232Baud.Size = New System.Drawing.Size(81, 20)
        Me.cmbRS232Baud.TabIndex = 9
        Me.cmbRS232Baud.Text = "57600"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(111, 56)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(71, 12)
        Me.Label21.TabIndex = 8
        Me.Label21.Text = "串口波特率:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Controls.Add(Me.GroupBox7)
        Me.TabPage3.Controls.Add(Me.chkEnableFilter)
        Me.TabPage3.Controls.Add(Me.cmbFilterMode)
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TabPage3.Controls.Add(Me.labHEX)
        Me.TabPage3.Controls.Add(Me.txtSendSign)
        Me.TabPage3.Controls.Add(Me.labSendSign)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Controls.Add(Me.cmbType)
        Me.TabPage3.Controls.Add(Me.Label26)
        Me.TabPage3.Controls.Add(Me.cmbCanBaud)
        Me.TabPage3.Controls.Add(Me.Label27)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(441, 306)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "CAN参数"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(93, 12)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(267, 8)
        Me.GroupBox6.TabIndex = 22
        Me.GroupBox6.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtFilterID)
        Me.GroupBox7.Controls.Add(Me.Label22)
        Me.GroupBox7.Controls.Add(Me.txtFilterMask)
        Me.GroupBox7.Controls.Add(Me.Label23)
        Me.GroupBox7.Location = New System.Drawing.Point(102, 179)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(164, 89)
        Me.GroupBox7.TabIndex = 21
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "滤波器设置(HEX)"
        '
        'txtFilterID
        '
        Me.txtFilterID.Location = New System.Drawing.Point(66, 54)
        Me.txtFilterID.Name = "txtFilterID"
        Me.txtFilterID.Size = New System.Drawing.Size(78, 21)
        Me.txtFilterID.TabIndex = 20
        Me.txtFilterID.Text = "00 00 00 00"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(25, 57)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(35, 12)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "验收:"
        '
        'txtFilterMask
        '
        Me.txtFilterMask.Location = New System.Drawing.Point(66, 28)
        Me.txtFilterMask.Name = "txtFilterMask"
        Me.txtFilterMask.Size = New System.Drawing.Size(78, 21)
        Me.txtFilterMask.TabIndex = 18
        Me.txtFilterMask.Text = "00 00 00 00"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(25, 31)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(35, 12)
        Me.Label23.TabIndex = 17
        Me.Label23.Text = "屏蔽:"
        '
        'chkEnableFilter
        '
        Me.chkEnableFilter.AutoSize = True
        Me.chkEnableFilter.Location = New System.Drawing.Point(283, 148)
        Me.chkEnableFilter.Name = "chkEnableFilter"
        Me.chkEnableFilter.Size = New System.Drawing.Size(84, 16)
        Me.chkEnableFilter.TabIndex = 20
        Me.chkEnableFilter.Text = "滤波器使能"
        Me.chkEnableFilter.UseVisualStyleBackColor = True
        '
        'cmbFilterMode
        '
        Me.cmbFilterMode.FormattingEnabled = True
        Me.cmbFilterMode.Items.AddRange(New Object() {"标准帧滤波", "扩展帧滤波"})
        Me.cmbFilterMode.Location = New System.Drawing.Point(178, 146)
        Me.cmbFilterMode.Name = "cmbFilterMode"
        Me.cmbFilterMode.Size = New System.Drawing.Size(99, 20)
        Me.cmbFilterMode.TabIndex = 19
        Me.cmbFilterMode.Text = "标准帧滤波"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(100, 149)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(83, 12)
        Me.Label24.TabIndex = 18
        Me.Label24.Text = "接收滤波模式:"
        '
        'labHEX
        '
        Me.labHEX.AutoSize = True
        Me.labHEX.Location = New System.Drawing.Point(252, 118)
        Me.labHEX.Name = "labHEX"
        Me.labHEX.Size = New System.Drawing.Size(35, 12)
        Me.labHEX.TabIndex = 17
        Me.labHEX.Text = "(HEX)"
        '
        'txtSendSign
        '
        Me.txtSendSign.Location = New System.Drawing.Point(170, 115)
        Me.txtSendSign.Name = "txtSendSign"
        Me.txtSendSign.Size = New System.Drawing.Size(76, 21)
        Me.txtSendSign.TabIndex = 16
        Me.txtSendSign.Text = "00 00 00 00"
        '
        'labSendSign
        '
        Me.labSendSign.AutoSize = True
        Me.labSendSign.Location = New System.Drawing.Point(100, 118)
        Me.labSendSign.Name = "labSendSign"
        Me.labSendSign.Size = New System.Drawing.Size(71, 12)
        Me.labSendSign.TabIndex = 15
        Me.labSendSign.Text = "发送标识符:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(235, 40)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(23, 12)
        Me.Label25.TabIndex = 14
        Me.Label25.Text = "bps"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(93, 93)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(267, 8)
        Me.GroupBox5.TabIndex = 13
        Me.GroupBox5.TabStop = False
        '
        'cmbType
        '
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Items.AddRange(New Object() {"标准帧", "扩展帧"})
        Me.cmbType.Location = New System.Drawing.Point(153, 65)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(76, 20)
        Me.cmbType.TabIndex = 11
        Me.cmbType.Text = "标准帧"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(100, 68)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(47, 12)
        Me.Label26.TabIndex = 10
        Me.Label26.Text = "帧类型:"
        '
        'cmbCanBaud
        '
        Me.cmbCanBaud.FormattingEnabled = True
        Me.cmbCanBaud.Items.AddRange(New Object() {"1000k", "500k", "250k", "200k", "125k", "100k", "50k", "20k", "10k", "5k"})
        Me.cmbCanBaud.Location = New System.Drawing.Point(153, 35)
        Me.cmbCanBaud.Name = "cmbCanBaud"
        Me.cmbCanBaud.Size = New System.Drawing.Size(76, 20)
        Me.cmbCanBaud.TabIndex = 9
        Me.cmbCanBaud.Text = "1000k"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(100, 40)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(47, 12)
        Me.Label27.TabIndex = 8
        Me.Label27.Text = "波特率:"
        '
        'btnOpenCom
        '
        Me.btnOpenCom.Location = New System.Drawing.Point(36, 13)
        Me.btnOpenCom.Name = "btnOpenCom"
        Me.btnOpenCom.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenCom.TabIndex = 45
        Me.btnOpenCom.Text = "OpenCom"
        Me.btnOpenCom.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.labWriteHex)
        Me.Panel6.Controls.Add(Me.btnWriteHEX)
        Me.Panel6.Controls.Add(Me.btnSetReadProtect)
        Me.Panel6.Controls.Add(Me.btnUnReadProtect)
        Me.Panel6.Controls.Add(Me.btnOpenHex)
        Me.Panel6.Controls.Add(Me.CheckJUMP)
        Me.Panel6.Controls.Add(Me.Progresswrite)
        Me.Panel6.Controls.Add(Me.Textmsg2)
        Me.Panel6.Controls.Add(Me.Textmsg1)
        Me.Panel6.Controls.Add(Me.Labstate)
        Me.Panel6.Controls.Add(Me.btnOpenCom)
        Me.Panel6.Location = New System.Drawing.Point(46, 223)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(468, 276)
        Me.Panel6.TabIndex = 37
        Me.Panel6.Visible = False
        '
        'labWriteHex
        '
        Me.labWriteHex.AutoSize = True
        Me.labWriteHex.Location = New System.Drawing.Point(44, 204)
        Me.labWriteHex.Name = "labWriteHex"
        Me.labWriteHex.Size = New System.Drawing.Size(47, 12)
        Me.labWriteHex.TabIndex = 55
        Me.labWriteHex.Text = "Label29"
        '
        'btnWriteHEX
        '
        Me.btnWriteHEX.Location = New System.Drawing.Point(38, 115)
        Me.btnWriteHEX.Name = "btnWriteHEX"
        Me.btnWriteHEX.Size = New System.Drawing.Size(75, 23)
        Me.btnWriteHEX.TabIndex = 54
        Me.btnWriteHEX.Text = "WriteHex"
        Me.btnWriteHEX.UseVisualStyleBackColor = True
        '
        'btnSetReadProtect
        '
        Me.btnSetReadProtect.Location = New System.Drawing.Point(38, 150)
        Me.btnSetReadProtect.Name = "btnSetReadProtect"
        Me.btnSetReadProtect.Size = New System.Drawing.Size(75, 23)
        Me.btnSetReadProtect.TabIndex = 53
        Me.btnSetReadProtect.Text = "SetReadProtect"
        Me.btnSetReadProtect.UseVisualStyleBackColor = True
        '
        'btnUnReadProtect
        '
        Me.btnUnReadProtect.Location = New System.Drawing.Point(38, 86)
        Me.btnUnReadProtect.Name = "btnUnReadProtect"
        Me.btnUnReadProtect.Size = New System.Drawing.Size(75, 23)
        Me.btnUnReadProtect.TabIndex = 52
        Me.btnUnReadProtect.Text = "UnReadProtect"
        Me.btnUnReadProtect.UseVisualStyleBackColor = True
        '
        'btnOpenHex
        '
        Me.btnOpenHex.Location = New System.Drawing.Point(38, 48)
        Me.btnOpenHex.Name = "btnOpenHex"
        Me.btnOpenHex.Size = New System.Drawing.Size(75, 23)
        Me.btnOpenHex.TabIndex = 51
        Me.btnOpenHex.Text = "OpenFile"
        Me.btnOpenHex.UseVisualStyleBackColor = True
        '
        'CheckJUMP
        '
        Me.CheckJUMP.AutoSize = True
        Me.CheckJUMP.Location = New System.Drawing.Point(142, 84)
        Me.CheckJUMP.Name = "CheckJUMP"
        Me.CheckJUMP.Size = New System.Drawing.Size(78, 16)
        Me.CheckJUMP.TabIndex = 50
        Me.CheckJUMP.Text = "CheckJUMP"
        Me.CheckJUMP.UseVisualStyleBackColor = True
        '
        'Progresswrite
        '
        Me.Progresswrite.Location = New System.Drawing.Point(57, 243)
        Me.Progresswrite.Name = "Progresswrite"
        Me.Progresswrite.Size = New System.Drawing.Size(296, 20)
        Me.Progresswrite.TabIndex = 49
        '
        'Textmsg2
        '
        Me.Textmsg2.Location = New System.Drawing.Point(130, 178)
        Me.Textmsg2.Multiline = True
        Me.Textmsg2.Name = "Textmsg2"
        Me.Textmsg2.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Textmsg2.Size = New System.Drawing.Size(205, 54)
        Me.Textmsg2.TabIndex = 48
        '
        'Textmsg1
        '
        Me.Textmsg1.Location = New System.Drawing.Point(128, 106)
        Me.Textmsg1.Multiline = True
        Me.Textmsg1.Name = "Textmsg1"
        Me.Textmsg1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Textmsg1.Size = New System.Drawing.Size(205, 54)
        Me.Textmsg1.TabIndex = 47
        '
        'Labstate
        '
        Me.Labstate.AutoSize = True
        Me.Labstate.Location = New System.Drawing.Point(145, 53)
        Me.Labstate.Name = "Labstate"
        Me.Labstate.Size = New System.Drawing.Size(47, 12)
        Me.Labstate.TabIndex = 46
        Me.Labstate.Text = "Label29"
        '
        'PanelCANCom
        '
        Me.PanelCANCom.Controls.Add(Me.waittime)
        Me.PanelCANCom.Controls.Add(Me.Label58)
        Me.PanelCANCom.Controls.Add(Me.Label55)
        Me.PanelCANCom.Controls.Add(Me.TabControl2)
        Me.PanelCANCom.Controls.Add(Me.labVer_V3)
        Me.PanelCANCom.Controls.Add(Me.Label54)
        Me.PanelCANCom.Controls.Add(Me.btnWrite_V3)
        Me.PanelCANCom.Controls.Add(Me.btnRead_V3)
        Me.PanelCANCom.Controls.Add(Me.btnDefault_V3)
        Me.PanelCANCom.Location = New System.Drawing.Point(14, 114)
        Me.PanelCANCom.Name = "PanelCANCom"
        Me.PanelCANCom.Size = New System.Drawing.Size(475, 413)
        Me.PanelCANCom.TabIndex = 38
        Me.PanelCANCom.Visible = False
        '
        'waittime
        '
        Me.waittime.AutoSize = True
        Me.waittime.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.waittime.Location = New System.Drawing.Point(372, 353)
        Me.waittime.Name = "waittime"
        Me.waittime.Size = New System.Drawing.Size(82, 14)
        Me.waittime.TabIndex = 40
        Me.waittime.Text = "等待时间："
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(31, 363)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(35, 12)
        Me.Label58.TabIndex = 39
        Me.Label58.Text = "SN:Gc"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(29, 346)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(119, 12)
        Me.Label55.TabIndex = 13
        Me.Label55.Text = "设备类型:  Dradedor-219"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl2.Enabled = False
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(475, 331)
        Me.TabControl2.TabIndex = 3
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label49)
        Me.TabPage4.Controls.Add(Me.dhcpc)
        Me.TabPage4.Controls.Add(Me.netshuoming)
        Me.TabPage4.Controls.Add(Me.Label43)
        Me.TabPage4.Controls.Add(Me.Label41)
        Me.TabPage4.Controls.Add(Me.Label37)
        Me.TabPage4.Controls.Add(Me.Label36)
        Me.TabPage4.Controls.Add(Me.Label29)
        Me.TabPage4.Controls.Add(Me.WifiKeyType)
        Me.TabPage4.Controls.Add(Me.remoteWifiPass)
        Me.TabPage4.Controls.Add(Me.remoteWifiSSID)
        Me.TabPage4.Controls.Add(Me.WifiPass)
        Me.TabPage4.Controls.Add(Me.WifiSSID)
        Me.TabPage4.Controls.Add(Me.netwangguan)
        Me.TabPage4.Controls.Add(Me.Label31)
        Me.TabPage4.Controls.Add(Me.netyanma)
        Me.TabPage4.Controls.Add(Me.netip)
        Me.TabPage4.Controls.Add(Me.Label40)
        Me.TabPage4.Controls.Add(Me.Label38)
        Me.TabPage4.Controls.Add(Me.netmode)
        Me.TabPage4.Controls.Add(Me.Label39)
        Me.TabPage4.Location = New System.Drawing.Point(4, 21)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(467, 306)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "网络参数"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(200, 80)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(257, 24)
        Me.Label49.TabIndex = 49
        Me.Label49.Text = "本机标识为了远程服务器区分数据来源" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "长度为4个字节加在每个13个字节can帧格式之前"
        '
        'dhcpc
        '
        Me.dhcpc.FormattingEnabled = True
        Me.dhcpc.Items.AddRange(New Object() {"本机静态IP", "本机动态IP"})
        Me.dhcpc.Location = New System.Drawing.Point(67, 44)
        Me.dhcpc.Name = "dhcpc"
        Me.dhcpc.Size = New System.Drawing.Size(102, 20)
        Me.dhcpc.TabIndex = 48
        Me.dhcpc.Visible = False
        '
        'netshuoming
        '
        Me.netshuoming.AutoSize = True
        Me.netshuoming.Location = New System.Drawing.Point(198, 19)
        Me.netshuoming.Name = "netshuoming"
        Me.netshuoming.Size = New System.Drawing.Size(47, 12)
        Me.netshuoming.TabIndex = 47
        Me.netshuoming.Text = "Label44"
        Me.netshuoming.Visible = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(3, 285)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(101, 12)
        Me.Label43.TabIndex = 46
        Me.Label43.Text = "链接目标WiFi密码"
        Me.Label43.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(6, 252)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(101, 12)
        Me.Label41.TabIndex = 45
        Me.Label41.Text = "链接目标IP或域名"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(2, 216)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(77, 12)
        Me.Label37.TabIndex = 44
        Me.Label37.Text = "本机WiFi密码"
        Me.Label37.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(7, 189)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(77, 12)
        Me.Label36.TabIndex = 43
        Me.Label36.Text = "本机WiFiSSID"
        Me.Label36.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(2, 157)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 12)
        Me.Label29.TabIndex = 42
        Me.Label29.Text = "WiFi加密类型"
        Me.Label29.Visible = False
        '
        'WifiKeyType
        '
        Me.WifiKeyType.FormattingEnabled = True
        Me.WifiKeyType.Items.AddRange(New Object() {"none", "wep_open", "wep", "wpa_tkip", "wpa_aes", "wpa2_tkip", "wpa2_aes", "wpawpa2_tkip", "wpawpa2_aes", "auto"})
        Me.WifiKeyType.Location = New System.Drawing.Point(88, 156)
        Me.WifiKeyType.Name = "WifiKeyType"
        Me.WifiKeyType.Size = New System.Drawing.Size(99, 20)
        Me.WifiKeyType.TabIndex = 41
        Me.WifiKeyType.Visible = False
        '
        'remoteWifiPass
        '
        Me.remoteWifiPass.Location = New System.Drawing.Point(110, 279)
        Me.remoteWifiPass.MaxLength = 20
        Me.remoteWifiPass.Name = "remoteWifiPass"
        Me.remoteWifiPass.Size = New System.Drawing.Size(179, 21)
        Me.remoteWifiPass.TabIndex = 40
        Me.remoteWifiPass.Visible = False
        '
        'remoteWifiSSID
        '
        Me.remoteWifiSSID.Location = New System.Drawing.Point(113, 249)
        Me.remoteWifiSSID.MaxLength = 37
        Me.remoteWifiSSID.Name = "remoteWifiSSID"
        Me.remoteWifiSSID.Size = New System.Drawing.Size(259, 21)
        Me.remoteWifiSSID.TabIndex = 39
        '
        'WifiPass
        '
        Me.WifiPass.Location = New System.Drawing.Point(85, 213)
        Me.WifiPass.MaxLength = 20
        Me.WifiPass.Name = "WifiPass"
        Me.WifiPass.Size = New System.Drawing.Size(184, 21)
        Me.WifiPass.TabIndex = 38
        Me.WifiPass.Visible = False
        '
        'WifiSSID
        '
        Me.WifiSSID.Location = New System.Drawing.Point(88, 186)
        Me.WifiSSID.MaxLength = 20
        Me.WifiSSID.Name = "WifiSSID"
        Me.WifiSSID.Size = New System.Drawing.Size(187, 21)
        Me.WifiSSID.TabIndex = 37
        Me.WifiSSID.Visible = False
        '
        'netwangguan
        '
        Me.netwangguan.Location = New System.Drawing.Point(64, 130)
        Me.netwangguan.MaxLength = 20
        Me.netwangguan.Name = "netwangguan"
        Me.netwangguan.Size = New System.Drawing.Size(117, 21)
        Me.netwangguan.TabIndex = 36
        Me.netwangguan.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(15, 136)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(41, 12)
        Me.Label31.TabIndex = 35
        Me.Label31.Text = "网关："
        Me.Label31.Visible = False
        '
        'netyanma
        '
        Me.netyanma.Location = New System.Drawing.Point(64, 103)
        Me.netyanma.MaxLength = 20
        Me.netyanma.Name = "netyanma"
        Me.netyanma.Size = New System.Drawing.Size(115, 21)
        Me.netyanma.TabIndex = 34
        Me.netyanma.Visible = False
        '
        'netip
        '
        Me.netip.Location = New System.Drawing.Point(64, 75)
        Me.netip.MaxLength = 20
        Me.netip.Name = "netip"
        Me.netip.Size = New System.Drawing.Size(115, 21)
        Me.netip.TabIndex = 33
        Me.netip.Text = "192.168.1.10"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(11, 107)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(41, 12)
        Me.Label40.TabIndex = 27
        Me.Label40.Text = "掩码："
        Me.Label40.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(5, 79)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(65, 12)
        Me.Label38.TabIndex = 4
        Me.Label38.Text = "本机标识："
        '
        'netmode
        '
        Me.netmode.FormattingEnabled = True
        Me.netmode.Items.AddRange(New Object() {"路由", "以太网", "WiFi-STA", "WiFi-AP"})
        Me.netmode.Location = New System.Drawing.Point(69, 17)
        Me.netmode.Name = "netmode"
        Me.netmode.Size = New System.Drawing.Size(112, 20)
        Me.netmode.TabIndex = 3
        Me.netmode.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(9, 23)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(65, 12)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "网络模式："
        Me.Label39.Visible = False
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.softcan1enable)
        Me.TabPage5.Controls.Add(Me.softcan2enable)
        Me.TabPage5.Location = New System.Drawing.Point(4, 21)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(467, 306)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "CAN通道设置"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'softcan1enable
        '
        Me.softcan1enable.Controls.Add(Me.Label35)
        Me.softcan1enable.Controls.Add(Me.remoteport)
        Me.softcan1enable.Controls.Add(Me.remoteport0)
        Me.softcan1enable.Controls.Add(Me.Label32)
        Me.softcan1enable.Controls.Add(Me.remoteip0)
        Me.softcan1enable.Controls.Add(Me.Label30)
        Me.softcan1enable.Controls.Add(Me.can0port)
        Me.softcan1enable.Controls.Add(Me.remotepro0)
        Me.softcan1enable.Controls.Add(Me.mode0)
        Me.softcan1enable.Controls.Add(Me.Label50)
        Me.softcan1enable.Controls.Add(Me.softCanBaud1)
        Me.softcan1enable.Controls.Add(Me.Label52)
        Me.softcan1enable.Location = New System.Drawing.Point(10, 6)
        Me.softcan1enable.Name = "softcan1enable"
        Me.softcan1enable.Size = New System.Drawing.Size(443, 153)
        Me.softcan1enable.TabIndex = 24
        Me.softcan1enable.TabStop = False
        Me.softcan1enable.Text = "CAN1参数"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(225, 27)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(65, 12)
        Me.Label35.TabIndex = 23
        Me.Label35.Text = "网络协议："
        Me.Label35.Visible = False
        '
        'remoteport
        '
        Me.remoteport.AutoSize = True
        Me.remoteport.Location = New System.Drawing.Point(10, 114)
        Me.remoteport.Name = "remoteport"
        Me.remoteport.Size = New System.Drawing.Size(77, 12)
        Me.remoteport.TabIndex = 22
        Me.remoteport.Text = "远端目标端口"
        '
        'remoteport0
        '
        Me.remoteport0.Location = New System.Drawing.Point(87, 108)
        Me.remoteport0.MaxLength = 5
        Me.remoteport0.Name = "remoteport0"
        Me.remoteport0.Size = New System.Drawing.Size(49, 21)
        Me.remoteport0.TabIndex = 21
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(14, 82)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(65, 12)
        Me.Label32.TabIndex = 20
        Me.Label32.Text = "远端目标ip"
        Me.Label32.Visible = False
        '
        'remoteip0
        '
        Me.remoteip0.Location = New System.Drawing.Point(81, 79)
        Me.remoteip0.MaxLength = 20
        Me.remoteip0.Name = "remoteip0"
        Me.remoteip0.Size = New System.Drawing.Size(185, 21)
        Me.remoteip0.TabIndex = 19
        Me.remoteip0.Visible = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(12, 50)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(101, 12)
        Me.Label30.TabIndex = 18
        Me.Label30.Text = "本机CAN1映射端口"
        Me.Label30.Visible = False
        '
        'can0port
        '
        Me.can0port.Location = New System.Drawing.Point(114, 44)
        Me.can0port.MaxLength = 5
        Me.can0port.Name = "can0port"
        Me.can0port.Size = New System.Drawing.Size(90, 21)
        Me.can0port.TabIndex = 17
        Me.can0port.Visible = False
        '
        'remotepro0
        '
        Me.remotepro0.FormattingEnabled = True
        Me.remotepro0.Items.AddRange(New Object() {"Server", "Client"})
        Me.remotepro0.Location = New System.Drawing.Point(358, 21)
        Me.remotepro0.Name = "remotepro0"
        Me.remotepro0.Size = New System.Drawing.Size(67, 20)
        Me.remotepro0.TabIndex = 16
        Me.remotepro0.Visible = False
        '
        'mode0
        '
        Me.mode0.FormattingEnabled = True
        Me.mode0.Items.AddRange(New Object() {"TCP", "UDP"})
        Me.mode0.Location = New System.Drawing.Point(293, 21)
        Me.mode0.Name = "mode0"
        Me.mode0.Size = New System.Drawing.Size(63, 20)
        Me.mode0.TabIndex = 15
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(158, 22)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(23, 12)
        Me.Label50.TabIndex = 14
        Me.Label50.Text = "bps"
        '
        'softCanBaud1
        '
        Me.softCanBaud1.FormattingEnabled = True
        Me.softCanBaud1.Items.AddRange(New Object() {"1000k", "500k", "250k", "125k", "100k", "50k", "40k", "20k", "800k", "600k", "400k", "200k", "80k", "25k", "13.3k", "10k"})
        Me.softCanBaud1.Location = New System.Drawing.Point(81, 19)
        Me.softCanBaud1.Name = "softCanBaud1"
        Me.softCanBaud1.Size = New System.Drawing.Size(67, 20)
        Me.softCanBaud1.TabIndex = 9
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(14, 24)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(71, 12)
        Me.Label52.TabIndex = 8
        Me.Label52.Text = "CAN1波特率:"
        '
        'softcan2enable
        '
        Me.softcan2enable.Controls.Add(Me.Label48)
        Me.softcan2enable.Controls.Add(Me.Label34)
        Me.softcan2enable.Controls.Add(Me.Label33)
        Me.softcan2enable.Controls.Add(Me.Label44)
        Me.softcan2enable.Controls.Add(Me.remoteport1)
        Me.softcan2enable.Controls.Add(Me.remoteip1)
        Me.softcan2enable.Controls.Add(Me.can1port)
        Me.softcan2enable.Controls.Add(Me.remotepro1)
        Me.softcan2enable.Controls.Add(Me.mode1)
        Me.softcan2enable.Controls.Add(Me.Label53)
        Me.softcan2enable.Controls.Add(Me.Label42)
        Me.softcan2enable.Controls.Add(Me.softCanBaud2)
        Me.softcan2enable.Location = New System.Drawing.Point(10, 160)
        Me.softcan2enable.Name = "softcan2enable"
        Me.softcan2enable.Size = New System.Drawing.Size(443, 136)
        Me.softcan2enable.TabIndex = 22
        Me.softcan2enable.TabStop = False
        Me.softcan2enable.Text = "CAN2参数"
        Me.softcan2enable.Visible = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(216, 39)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(65, 12)
        Me.Label48.TabIndex = 32
        Me.Label48.Text = "网络协议："
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(1, 63)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(101, 12)
        Me.Label34.TabIndex = 31
        Me.Label34.Text = "本机CAN2映射端口"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(14, 89)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(65, 12)
        Me.Label33.TabIndex = 30
        Me.Label33.Text = "远端目标ip"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(8, 115)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(77, 12)
        Me.Label44.TabIndex = 29
        Me.Label44.Text = "远端目标端口"
        '
        'remoteport1
        '
        Me.remoteport1.Location = New System.Drawing.Point(95, 115)
        Me.remoteport1.MaxLength = 5
        Me.remoteport1.Name = "remoteport1"
        Me.remoteport1.Size = New System.Drawing.Size(49, 21)
        Me.remoteport1.TabIndex = 27
        '
        'remoteip1
        '
        Me.remoteip1.Location = New System.Drawing.Point(89, 86)
        Me.remoteip1.MaxLength = 20
        Me.remoteip1.Name = "remoteip1"
        Me.remoteip1.Size = New System.Drawing.Size(185, 21)
        Me.remoteip1.TabIndex = 25
        '
        'can1port
        '
        Me.can1port.Location = New System.Drawing.Point(108, 58)
        Me.can1port.MaxLength = 5
        Me.can1port.Name = "can1port"
        Me.can1port.Size = New System.Drawing.Size(90, 21)
        Me.can1port.TabIndex = 23
        '
        'remotepro1
        '
        Me.remotepro1.FormattingEnabled = True
        Me.remotepro1.Items.AddRange(New Object() {"Server", "Client"})
        Me.remotepro1.Location = New System.Drawing.Point(357, 35)
        Me.remotepro1.Name = "remotepro1"
        Me.remotepro1.Size = New System.Drawing.Size(67, 20)
        Me.remotepro1.TabIndex = 17
        '
        'mode1
        '
        Me.mode1.FormattingEnabled = True
        Me.mode1.Items.AddRange(New Object() {"TCP", "UDP"})
        Me.mode1.Location = New System.Drawing.Point(284, 35)
        Me.mode1.Name = "mode1"
        Me.mode1.Size = New System.Drawing.Size(69, 20)
        Me.mode1.TabIndex = 16
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(9, 38)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(71, 12)
        Me.Label53.TabIndex = 12
        Me.Label53.Text = "CAN2波特率:"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(165, 42)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(23, 12)
        Me.Label42.TabIndex = 14
        Me.Label42.Text = "bps"
        '
        'softCanBaud2
        '
        Me.softCanBaud2.FormattingEnabled = True
        Me.softCanBaud2.Items.AddRange(New Object() {"1000k", "500k", "250k", "125k", "100k", "50k", "40k", "20k"})
        Me.softCanBaud2.Location = New System.Drawing.Point(81, 35)
        Me.softCanBaud2.Name = "softCanBaud2"
        Me.softCanBaud2.Size = New System.Drawing.Size(76, 20)
        Me.softCanBaud2.TabIndex = 9
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.gpbFilter_V3)
        Me.TabPage6.Location = New System.Drawing.Point(4, 21)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(467, 306)
        Me.TabPage6.TabIndex = 2
        Me.TabPage6.Text = "滤波参数"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'gpbFilter_V3
        '
        Me.gpbFilter_V3.Controls.Add(Me.panelFilter_V3)
        Me.gpbFilter_V3.Controls.Add(Me.chkEnableFilter_V3)
        Me.gpbFilter_V3.Location = New System.Drawing.Point(10, 21)
        Me.gpbFilter_V3.Name = "gpbFilter_V3"
        Me.gpbFilter_V3.Size = New System.Drawing.Size(444, 278)
        Me.gpbFilter_V3.TabIndex = 24
        Me.gpbFilter_V3.TabStop = False
        Me.gpbFilter_V3.Text = "滤波参数(12组)"
        '
        'panelFilter_V3
        '
        Me.panelFilter_V3.Controls.Add(Me.btnDelFilter_V3)
        Me.panelFilter_V3.Controls.Add(Me.btnAddFilter_V3)
        Me.panelFilter_V3.Controls.Add(Me.lvFilter_V3)
        Me.panelFilter_V3.Controls.Add(Me.Label45)
        Me.panelFilter_V3.Controls.Add(Me.txtStopID_V3)
        Me.panelFilter_V3.Controls.Add(Me.Label46)
        Me.panelFilter_V3.Controls.Add(Me.cmbFilterMode_V3)
        Me.panelFilter_V3.Controls.Add(Me.txtStartID_V3)
        Me.panelFilter_V3.Controls.Add(Me.Label47)
        Me.panelFilter_V3.Location = New System.Drawing.Point(7, 17)
        Me.panelFilter_V3.Name = "panelFilter_V3"
        Me.panelFilter_V3.Size = New System.Drawing.Size(431, 251)
        Me.panelFilter_V3.TabIndex = 24
        '
        'btnDelFilter_V3
        '
        Me.btnDelFilter_V3.Location = New System.Drawing.Point(89, 212)
        Me.btnDelFilter_V3.Name = "btnDelFilter_V3"
        Me.btnDelFilter_V3.Size = New System.Drawing.Size(63, 29)
        Me.btnDelFilter_V3.TabIndex = 23
        Me.btnDelFilter_V3.Text = "删除"
        Me.btnDelFilter_V3.UseVisualStyleBackColor = True
        '
        'btnAddFilter_V3
        '
        Me.btnAddFilter_V3.Location = New System.Drawing.Point(3, 212)
        Me.btnAddFilter_V3.Name = "btnAddFilter_V3"
        Me.btnAddFilter_V3.Size = New System.Drawing.Size(63, 29)
        Me.btnAddFilter_V3.TabIndex = 22
        Me.btnAddFilter_V3.Text = "添加"
        Me.btnAddFilter_V3.UseVisualStyleBackColor = True
        '
        'lvFilter_V3
        '
        Me.lvFilter_V3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvFilter_V3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lvFilter_V3.FullRowSelect = True
        Me.lvFilter_V3.GridLines = True
        Me.lvFilter_V3.Location = New System.Drawing.Point(3, 1)
        Me.lvFilter_V3.Name = "lvFilter_V3"
        Me.lvFilter_V3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lvFilter_V3.Size = New System.Drawing.Size(425, 176)
        Me.lvFilter_V3.TabIndex = 21
        Me.lvFilter_V3.UseCompatibleStateImageBehavior = False
        Me.lvFilter_V3.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "模式"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "起始帧ID(HEX)"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 110
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "结束帧ID(HEX)"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 110
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(269, 188)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(65, 12)
        Me.Label45.TabIndex = 19
        Me.Label45.Text = "结束ID: 0x"
        '
        'txtStopID_V3
        '
        Me.txtStopID_V3.Location = New System.Drawing.Point(340, 184)
        Me.txtStopID_V3.Name = "txtStopID_V3"
        Me.txtStopID_V3.Size = New System.Drawing.Size(62, 21)
        Me.txtStopID_V3.TabIndex = 20
        Me.txtStopID_V3.Text = "00000000"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(138, 189)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(65, 12)
        Me.Label46.TabIndex = 17
        Me.Label46.Text = "起始ID: 0x"
        '
        'cmbFilterMode_V3
        '
        Me.cmbFilterMode_V3.FormattingEnabled = True
        Me.cmbFilterMode_V3.Location = New System.Drawing.Point(40, 186)
        Me.cmbFilterMode_V3.Name = "cmbFilterMode_V3"
        Me.cmbFilterMode_V3.Size = New System.Drawing.Size(93, 20)
        Me.cmbFilterMode_V3.TabIndex = 19
        '
        'txtStartID_V3
        '
        Me.txtStartID_V3.Location = New System.Drawing.Point(201, 183)
        Me.txtStartID_V3.Name = "txtStartID_V3"
        Me.txtStartID_V3.Size = New System.Drawing.Size(62, 21)
        Me.txtStartID_V3.TabIndex = 18
        Me.txtStartID_V3.Text = "00000000"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(3, 191)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(35, 12)
        Me.Label47.TabIndex = 18
        Me.Label47.Text = "模式:"
        '
        'chkEnableFilter_V3
        '
        Me.chkEnableFilter_V3.AutoSize = True
        Me.chkEnableFilter_V3.Location = New System.Drawing.Point(349, -2)
        Me.chkEnableFilter_V3.Name = "chkEnableFilter_V3"
        Me.chkEnableFilter_V3.Size = New System.Drawing.Size(84, 16)
        Me.chkEnableFilter_V3.TabIndex = 20
        Me.chkEnableFilter_V3.Text = "滤波器使能"
        Me.chkEnableFilter_V3.UseVisualStyleBackColor = True
        '
        'labVer_V3
        '
        Me.labVer_V3.AutoSize = True
        Me.labVer_V3.Location = New System.Drawing.Point(93, 381)
        Me.labVer_V3.Name = "labVer_V3"
        Me.labVer_V3.Size = New System.Drawing.Size(23, 12)
        Me.labVer_V3.TabIndex = 12
        Me.labVer_V3.Text = "3.0"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(28, 380)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(59, 12)
        Me.Label54.TabIndex = 11
        Me.Label54.Text = "固件版本:"
        '
        'btnWrite_V3
        '
        Me.btnWrite_V3.Enabled = False
        Me.btnWrite_V3.Location = New System.Drawing.Point(313, 346)
        Me.btnWrite_V3.Name = "btnWrite_V3"
        Me.btnWrite_V3.Size = New System.Drawing.Size(59, 29)
        Me.btnWrite_V3.TabIndex = 10
        Me.btnWrite_V3.Text = "写配置"
        Me.btnWrite_V3.UseVisualStyleBackColor = True
        '
        'btnRead_V3
        '
        Me.btnRead_V3.Enabled = False
        Me.btnRead_V3.Location = New System.Drawing.Point(247, 346)
        Me.btnRead_V3.Name = "btnRead_V3"
        Me.btnRead_V3.Size = New System.Drawing.Size(60, 29)
        Me.btnRead_V3.TabIndex = 9
        Me.btnRead_V3.Text = "读配置"
        Me.btnRead_V3.UseVisualStyleBackColor = True
        '
        'btnDefault_V3
        '
        Me.btnDefault_V3.Enabled = False
        Me.btnDefault_V3.Location = New System.Drawing.Point(178, 346)
        Me.btnDefault_V3.Name = "btnDefault_V3"
        Me.btnDefault_V3.Size = New System.Drawing.Size(63, 29)
        Me.btnDefault_V3.TabIndex = 8
        Me.btnDefault_V3.Text = "默认值"
        Me.btnDefault_V3.UseVisualStyleBackColor = True
        '
        'frmModbusRtu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(971, 570)
        Me.Controls.Add(Me.StatusStrip3)
        Me.Controls.Add(Me.PanelCANCom)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelFirst)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.PanelModbus)
        Me.Controls.Add(Me.PanelCMB232)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.PanelDownPro)
        Me.Name = "frmModbusRtu"
        Me.Text = "DRADEDOR-218 Config Tools"
        Me.panelSend.ResumeLayout(False)
        Me.panelSend.PerformLayout()
        Me.panelComm.ResumeLayout(False)
        Me.panelComm.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.panelRec.ResumeLayout(False)
        Me.panelRec.PerformLayout()
        Me.PanelModbus.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.PanelModbusLeft.ResumeLayout(False)
        Me.PanelModbusLeft.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelModbusTop.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.PanelDownPro.ResumeLayout(False)
        Me.PanelDownPro.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.StatusStrip3.ResumeLayout(False)
        Me.StatusStrip3.PerformLayout()
        Me.PanelCMB232.ResumeLayout(False)
        Me.PanelCMB232.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.nudIntervalNUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAddrLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOffSetAddr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.PanelCANCom.ResumeLayout(False)
        Me.PanelCANCom.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.softcan1enable.ResumeLayout(False)
        Me.softcan1enable.PerformLayout()
        Me.softcan2enable.ResumeLayout(False)
        Me.softcan2enable.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.gpbFilter_V3.ResumeLayout(False)
        Me.gpbFilter_V3.PerformLayout()
        Me.panelFilter_V3.ResumeLayout(False)
        Me.panelFilter_V3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
