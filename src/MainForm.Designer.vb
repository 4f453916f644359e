<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TbScrIp = New System.Windows.Forms.TextBox()
        Me.TbMsg = New System.Windows.Forms.TextBox()
        Me.LBip = New System.Windows.Forms.ListBox()
        Me.BtSetIp = New System.Windows.Forms.Button()
        Me.BtScan = New System.Windows.Forms.Button()
        Me.GbSetIP = New System.Windows.Forms.GroupBox()
        Me.BtResetSystem = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtScanIp = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtReadXConfig = New System.Windows.Forms.Button()
        Me.BtWriteXConfig = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CbXAct = New System.Windows.Forms.ComboBox()
        Me.GbEndpoint = New System.Windows.Forms.GroupBox()
        Me.TbPort3 = New System.Windows.Forms.TextBox()
        Me.CbEndpoint3 = New System.Windows.Forms.CheckBox()
        Me.TbPort2 = New System.Windows.Forms.TextBox()
        Me.CbEndpoint2 = New System.Windows.Forms.CheckBox()
        Me.TbPort1 = New System.Windows.Forms.TextBox()
        Me.CbEndpoint1 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CbXYSel = New System.Windows.Forms.ComboBox()
        Me.ConIp3 = New ConfigWin.ConIp()
        Me.ConIp2 = New ConfigWin.ConIp()
        Me.ConIp1 = New ConfigWin.ConIp()
        Me.TbGatawayAddress = New ConfigWin.ConIp()
        Me.TbIPAddress = New ConfigWin.ConIp()
        Me.TbMaskAddress = New ConfigWin.ConIp()
        Me.GbSetIP.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GbEndpoint.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(199, 136)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 14)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "本计算机IP:"
        '
        'TbScrIp
        '
        Me.TbScrIp.Location = New System.Drawing.Point(199, 153)
        Me.TbScrIp.Name = "TbScrIp"
        Me.TbScrIp.ReadOnly = True
        Me.TbScrIp.Size = New System.Drawing.Size(99, 21)
        Me.TbScrIp.TabIndex = 7
        Me.TbScrIp.Text = "192.168.1.100"
        '
        'TbMsg
        '
        Me.TbMsg.Location = New System.Drawing.Point(12, 550)
        Me.TbMsg.Multiline = True
        Me.TbMsg.Name = "TbMsg"
        Me.TbMsg.Size = New System.Drawing.Size(797, 122)
        Me.TbMsg.TabIndex = 10
        '
        'LBip
        '
        Me.LBip.FormattingEnabled = True
        Me.LBip.ItemHeight = 12
        Me.LBip.Location = New System.Drawing.Point(12, 252)
        Me.LBip.Name = "LBip"
        Me.LBip.Size = New System.Drawing.Size(797, 292)
        Me.LBip.TabIndex = 9
        '
        'BtSetIp
        '
        Me.BtSetIp.Location = New System.Drawing.Point(206, 71)
        Me.BtSetIp.Name = "BtSetIp"
        Me.BtSetIp.Size = New System.Drawing.Size(72, 30)
        Me.BtSetIp.TabIndex = 12
        Me.BtSetIp.Text = "设置IP"
        Me.BtSetIp.UseVisualStyleBackColor = True
        '
        'BtScan
        '
        Me.BtScan.Location = New System.Drawing.Point(13, 127)
        Me.BtScan.Name = "BtScan"
        Me.BtScan.Size = New System.Drawing.Size(155, 51)
        Me.BtScan.TabIndex = 11
        Me.BtScan.Text = "扫描设备(MAC)"
        Me.BtScan.UseVisualStyleBackColor = True
        '
        'GbSetIP
        '
        Me.GbSetIP.Controls.Add(Me.Label4)
        Me.GbSetIP.Controls.Add(Me.BtSetIp)
        Me.GbSetIP.Controls.Add(Me.TbGatawayAddress)
        Me.GbSetIP.Controls.Add(Me.Label2)
        Me.GbSetIP.Controls.Add(Me.TbIPAddress)
        Me.GbSetIP.Controls.Add(Me.Label3)
        Me.GbSetIP.Controls.Add(Me.TbMaskAddress)
        Me.GbSetIP.Enabled = False
        Me.GbSetIP.Location = New System.Drawing.Point(12, 12)
        Me.GbSetIP.Name = "GbSetIP"
        Me.GbSetIP.Size = New System.Drawing.Size(286, 109)
        Me.GbSetIP.TabIndex = 13
        Me.GbSetIP.TabStop = False
        Me.GbSetIP.Text = "设置IP"
        '
        'BtResetSystem
        '
        Me.BtResetSystem.Enabled = False
        Me.BtResetSystem.ForeColor = System.Drawing.Color.Red
        Me.BtResetSystem.Location = New System.Drawing.Point(202, 182)
        Me.BtResetSystem.Name = "BtResetSystem"
        Me.BtResetSystem.Size = New System.Drawing.Size(96, 51)
        Me.BtResetSystem.TabIndex = 14
        Me.BtResetSystem.Text = "重启设备"
        Me.BtResetSystem.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "默认网关"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(19, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "IP地址"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "子网掩码"
        '
        'BtScanIp
        '
        Me.BtScanIp.Location = New System.Drawing.Point(13, 182)
        Me.BtScanIp.Name = "BtScanIp"
        Me.BtScanIp.Size = New System.Drawing.Size(155, 51)
        Me.BtScanIp.TabIndex = 14
        Me.BtScanIp.Text = "扫描设备(内部保存的IP)"
        Me.BtScanIp.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtReadXConfig)
        Me.GroupBox1.Controls.Add(Me.BtWriteXConfig)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(522, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(287, 236)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "输入点配置"
        '
        'BtReadXConfig
        '
        Me.BtReadXConfig.Enabled = False
        Me.BtReadXConfig.Location = New System.Drawing.Point(209, 50)
        Me.BtReadXConfig.Name = "BtReadXConfig"
        Me.BtReadXConfig.Size = New System.Drawing.Size(72, 27)
        Me.BtReadXConfig.TabIndex = 12
        Me.BtReadXConfig.Text = "读取"
        Me.BtReadXConfig.UseVisualStyleBackColor = True
        '
        'BtWriteXConfig
        '
        Me.BtWriteXConfig.Enabled = False
        Me.BtWriteXConfig.Location = New System.Drawing.Point(209, 17)
        Me.BtWriteXConfig.Name = "BtWriteXConfig"
        Me.BtWriteXConfig.Size = New System.Drawing.Size(72, 27)
        Me.BtWriteXConfig.TabIndex = 11
        Me.BtWriteXConfig.Text = "写入"
        Me.BtWriteXConfig.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CbXAct)
        Me.GroupBox2.Controls.Add(Me.GbEndpoint)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Red
        Me.GroupBox2.Location = New System.Drawing.Point(6, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(275, 160)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "主动上传配置"
        '
        'CbXAct
        '
        Me.CbXAct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbXAct.FormattingEnabled = True
        Me.CbXAct.Items.AddRange(New Object() {"下降沿(按下瞬间)", "上升沿(松开瞬间)", "变化(上升沿+下降沿)"})
        Me.CbXAct.Location = New System.Drawing.Point(104, 20)
        Me.CbXAct.Name = "CbXAct"
        Me.CbXAct.Size = New System.Drawing.Size(163, 20)
        Me.CbXAct.TabIndex = 8
        '
        'GbEndpoint
        '
        Me.GbEndpoint.Controls.Add(Me.TbPort3)
        Me.GbEndpoint.Controls.Add(Me.ConIp3)
        Me.GbEndpoint.Controls.Add(Me.CbEndpoint3)
        Me.GbEndpoint.Controls.Add(Me.TbPort2)
        Me.GbEndpoint.Controls.Add(Me.ConIp2)
        Me.GbEndpoint.Controls.Add(Me.CbEndpoint2)
        Me.GbEndpoint.Controls.Add(Me.TbPort1)
        Me.GbEndpoint.Controls.Add(Me.ConIp1)
        Me.GbEndpoint.Controls.Add(Me.CbEndpoint1)
        Me.GbEndpoint.Location = New System.Drawing.Point(8, 46)
        Me.GbEndpoint.Name = "GbEndpoint"
        Me.GbEndpoint.Size = New System.Drawing.Size(259, 108)
        Me.GbEndpoint.TabIndex = 5
        Me.GbEndpoint.TabStop = False
        Me.GbEndpoint.Text = "主动上传UDP端点配置"
        '
        'TbPort3
        '
        Me.TbPort3.Enabled = False
        Me.TbPort3.Location = New System.Drawing.Point(204, 82)
        Me.TbPort3.Name = "TbPort3"
        Me.TbPort3.Size = New System.Drawing.Size(47, 21)
        Me.TbPort3.TabIndex = 8
        Me.TbPort3.Text = "7000"
        Me.TbPort3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CbEndpoint3
        '
        Me.CbEndpoint3.AutoSize = True
        Me.CbEndpoint3.ForeColor = System.Drawing.Color.Black
        Me.CbEndpoint3.Location = New System.Drawing.Point(7, 84)
        Me.CbEndpoint3.Name = "CbEndpoint3"
        Me.CbEndpoint3.Size = New System.Drawing.Size(54, 16)
        Me.CbEndpoint3.TabIndex = 6
        Me.CbEndpoint3.Text = "端点3"
        Me.CbEndpoint3.UseVisualStyleBackColor = True
        '
        'TbPort2
        '
        Me.TbPort2.Enabled = False
        Me.TbPort2.Location = New System.Drawing.Point(204, 53)
        Me.TbPort2.Name = "TbPort2"
        Me.TbPort2.Size = New System.Drawing.Size(47, 21)
        Me.TbPort2.TabIndex = 5
        Me.TbPort2.Text = "6000"
        Me.TbPort2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CbEndpoint2
        '
        Me.CbEndpoint2.AutoSize = True
        Me.CbEndpoint2.ForeColor = System.Drawing.Color.Black
        Me.CbEndpoint2.Location = New System.Drawing.Point(7, 55)
        Me.CbEndpoint2.Name = "CbEndpoint2"
        Me.CbEndpoint2.Size = New System.Drawing.Size(54, 16)
        Me.CbEndpoint2.TabIndex = 3
        Me.CbEndpoint2.Text = "端点2"
        Me.CbEndpoint2.UseVisualStyleBackColor = True
        '
        'TbPort1
        '
        Me.TbPort1.Enabled = False
        Me.TbPort1.Location = New System.Drawing.Point(204, 21)
        Me.TbPort1.Name = "TbPort1"
        Me.TbPort1.Size = New System.Drawing.Size(47, 21)
        Me.TbPort1.TabIndex = 2
        Me.TbPort1.Text = "10000"
        Me.TbPort1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CbEndpoint1
        '
        Me.CbEndpoint1.AutoSize = True
        Me.CbEndpoint1.ForeColor = System.Drawing.Color.Black
        Me.CbEndpoint1.Location = New System.Drawing.Point(7, 23)
        Me.CbEndpoint1.Name = "CbEndpoint1"
        Me.CbEndpoint1.Size = New System.Drawing.Size(54, 16)
        Me.CbEndpoint1.TabIndex = 0
        Me.CbEndpoint1.Text = "端点1"
        Me.CbEndpoint1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(21, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "X点触发选择:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CbXYSel)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Red
        Me.GroupBox3.Location = New System.Drawing.Point(6, 17)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(197, 49)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "输入输出关系"
        '
        'CbXYSel
        '
        Me.CbXYSel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbXYSel.FormattingEnabled = True
        Me.CbXYSel.Items.AddRange(New Object() {"X不控制Y", "X置位Y", "X复位Y", "X长动Y(X取反Y)"})
        Me.CbXYSel.Location = New System.Drawing.Point(6, 20)
        Me.CbXYSel.Name = "CbXYSel"
        Me.CbXYSel.Size = New System.Drawing.Size(182, 20)
        Me.CbXYSel.TabIndex = 0
        '
        'ConIp3
        '
        Me.ConIp3.Enabled = False
        Me.ConIp3.IPString = "192.168.0.170"
        Me.ConIp3.Location = New System.Drawing.Point(66, 81)
        Me.ConIp3.Name = "ConIp3"
        Me.ConIp3.Size = New System.Drawing.Size(134, 23)
        Me.ConIp3.TabIndex = 7
        '
        'ConIp2
        '
        Me.ConIp2.Enabled = False
        Me.ConIp2.IPString = "192.168.0.170"
        Me.ConIp2.Location = New System.Drawing.Point(66, 52)
        Me.ConIp2.Name = "ConIp2"
        Me.ConIp2.Size = New System.Drawing.Size(134, 23)
        Me.ConIp2.TabIndex = 4
        '
        'ConIp1
        '
        Me.ConIp1.Enabled = False
        Me.ConIp1.IPString = "255.255.255.255"
        Me.ConIp1.Location = New System.Drawing.Point(66, 20)
        Me.ConIp1.Name = "ConIp1"
        Me.ConIp1.Size = New System.Drawing.Size(134, 23)
        Me.ConIp1.TabIndex = 1
        '
        'TbGatawayAddress
        '
        Me.TbGatawayAddress.IPString = "192.168.0.1"
        Me.TbGatawayAddress.Location = New System.Drawing.Point(66, 78)
        Me.TbGatawayAddress.Name = "TbGatawayAddress"
        Me.TbGatawayAddress.Size = New System.Drawing.Size(134, 23)
        Me.TbGatawayAddress.TabIndex = 6
        '
        'TbIPAddress
        '
        Me.TbIPAddress.IPString = "192.168.0.200"
        Me.TbIPAddress.Location = New System.Drawing.Point(66, 20)
        Me.TbIPAddress.Name = "TbIPAddress"
        Me.TbIPAddress.Size = New System.Drawing.Size(134, 23)
        Me.TbIPAddress.TabIndex = 4
        '
        'TbMaskAddress
        '
        Me.TbMaskAddress.IPString = "255.255.255.0"
        Me.TbMaskAddress.Location = New System.Drawing.Point(66, 49)
        Me.TbMaskAddress.Name = "TbMaskAddress"
        Me.TbMaskAddress.Size = New System.Drawing.Size(134, 23)
        Me.TbMaskAddress.TabIndex = 2
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 684)
        Me.Controls.Add(Me.BtResetSystem)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtScanIp)
        Me.Controls.Add(Me.GbSetIP)
        Me.Controls.Add(Me.BtScan)
        Me.Controls.Add(Me.TbMsg)
        Me.Controls.Add(Me.LBip)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TbScrIp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ConfigWin(控制卡配置程序)"
        Me.GbSetIP.ResumeLayout(False)
        Me.GbSetIP.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GbEndpoint.ResumeLayout(False)
        Me.GbEndpoint.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TbScrIp As System.Windows.Forms.TextBox
    Friend WithEvents TbMsg As System.Windows.Forms.TextBox
    Friend WithEvents LBip As System.Windows.Forms.ListBox
    Friend WithEvents BtSetIp As System.Windows.Forms.Button
    Friend WithEvents BtScan As System.Windows.Forms.Button
    Friend WithEvents GbSetIP As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TbGatawayAddress As ConfigWin.ConIp
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TbIPAddress As ConfigWin.ConIp
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TbMaskAddress As ConfigWin.ConIp
    Friend WithEvents BtResetSystem As System.Windows.Forms.Button
    Friend WithEvents BtScanIp As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtReadXConfig As System.Windows.Forms.Button
    Friend WithEvents BtWriteXConfig As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CbXAct As System.Windows.Forms.ComboBox
    Friend WithEvents GbEndpoint As System.Windows.Forms.GroupBox
    Friend WithEvents TbPort3 As System.Windows.Forms.TextBox
    Friend WithEvents ConIp3 As ConfigWin.ConIp
    Friend WithEvents CbEndpoint3 As System.Windows.Forms.CheckBox
    Friend WithEvents TbPort2 As System.Windows.Forms.TextBox
    Friend WithEvents ConIp2 As ConfigWin.ConIp
    Friend WithEvents CbEndpoint2 As System.Windows.Forms.CheckBox
    Friend WithEvents TbPort1 As System.Windows.Forms.TextBox
    Friend WithEvents ConIp1 As ConfigWin.ConIp
    Friend WithEvents CbEndpoint1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CbXYSel As System.Windows.Forms.ComboBox

End Class
