<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModbus
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtMap = New System.Windows.Forms.TextBox
        Me.btnSetMap = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtSend = New System.Windows.Forms.TextBox
        Me.btnSend = New System.Windows.Forms.Button
        Me.labFault = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "映射表 (fc,address,count):"
        '
        'txtMap
        '
        Me.txtMap.Location = New System.Drawing.Point(12, 27)
        Me.txtMap.Multiline = True
        Me.txtMap.Name = "txtMap"
        Me.txtMap.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMap.Size = New System.Drawing.Size(200, 200)
        Me.txtMap.TabIndex = 0
        '
        'btnSetMap
        '
        Me.btnSetMap.Location = New System.Drawing.Point(12, 233)
        Me.btnSetMap.Name = "btnSetMap"
        Me.btnSetMap.Size = New System.Drawing.Size(75, 23)
        Me.btnSetMap.TabIndex = 1
        Me.btnSetMap.Text = "设置映射"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(230, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "数据 (id,value;):"
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(230, 27)
        Me.txtValue.Multiline = True
        Me.txtValue.Name = "txtValue"
        Me.txtValue.ReadOnly = True
        Me.txtValue.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtValue.Size = New System.Drawing.Size(300, 200)
        Me.txtValue.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 270)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "写入 (address,value;):"
        '
        'txtSend
        '
        Me.txtSend.Location = New System.Drawing.Point(12, 288)
        Me.txtSend.Name = "txtSend"
        Me.txtSend.Size = New System.Drawing.Size(437, 21)
        Me.txtSend.TabIndex = 3
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(455, 287)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 23)
        Me.btnSend.TabIndex = 4
        Me.btnSend.Text = "写入"
        '
        'labFault
        '
        Me.labFault.AutoSize = True
        Me.labFault.ForeColor = System.Drawing.Color.Red
        Me.labFault.Location = New System.Drawing.Point(12, 320)
        Me.labFault.Name = "labFault"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 200
        '
        'frmModbus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 345)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMap)
        Me.Controls.Add(Me.btnSetMap)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSend)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.labFault)
        Me.Name = "frmModbus"
        Me.Text = "Modbus/Tcp-Can Config Tools"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMap As System.Windows.Forms.TextBox
    Friend WithEvents btnSetMap As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSend As System.Windows.Forms.TextBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents labFault As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
