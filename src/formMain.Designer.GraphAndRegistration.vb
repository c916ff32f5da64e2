Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(formMain))
        '
        'cmbbs
        '
        Me.cmbbs.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cmbbs.Location = New System.Drawing.Point(356, 42)
        Me.cmbbs.Name = "cmbbs"
        Me.cmbbs.Size = New System.Drawing.Size(32, 20)
        Me.cmbbs.TabIndex = 28
        Me.cmbbs.Text = "1"
        '
        'BtnSaveImg
        '
        Me.BtnSaveImg.Location = New System.Drawing.Point(292, 14)
        Me.BtnSaveImg.Name = "BtnSaveImg"
        Me.BtnSaveImg.Size = New System.Drawing.Size(64, 22)
        Me.BtnSaveImg.TabIndex = 27
        Me.BtnSaveImg.Text = "保存图像"
        Me.BtnSaveImg.Visible = False
        '
        'CHBMsg
        '
        Me.CHBMsg.Checked = True
        Me.CHBMsg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHBMsg.Location = New System.Drawing.Point(300, 64)
        Me.CHBMsg.Name = "CHBMsg"
        Me.CHBMsg.Size = New System.Drawing.Size(104, 20)
        Me.CHBMsg.TabIndex = 26
        Me.CHBMsg.Text = "显示图像信息"
        '
        'TxtYmv
        '
        Me.TxtYmv.Location = New System.Drawing.Point(250, 60)
        Me.TxtYmv.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.TxtYmv.Name = "TxtYmv"
        Me.TxtYmv.Size = New System.Drawing.Size(45, 21)
        Me.TxtYmv.TabIndex = 25
        '
        'TxtXmv
        '
        Me.TxtXmv.Location = New System.Drawing.Point(250, 37)
        Me.TxtXmv.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.TxtXmv.Name = "TxtXmv"
        Me.TxtXmv.Size = New System.Drawing.Size(45, 21)
        Me.TxtXmv.TabIndex = 24
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(168, 64)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(96, 16)
        Me.Label46.TabIndex = 23
        Me.Label46.Text = "坐标垂直平移"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(168, 40)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(96, 16)
        Me.Label45.TabIndex = 22
        Me.Label45.Text = "坐标水平平移"
        '
        'NumY
        '
        Me.NumY.Location = New System.Drawing.Point(88, 60)
        Me.NumY.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumY.Name = "NumY"
        Me.NumY.Size = New System.Drawing.Size(80, 21)
        Me.NumY.TabIndex = 21
        '
        'NumX
        '
        Me.NumX.Location = New System.Drawing.Point(88, 37)
        Me.NumX.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NumX.Name = "NumX"
        Me.NumX.Size = New System.Drawing.Size(80, 21)
        Me.NumX.TabIndex = 20
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(8, 64)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(80, 16)
        Me.Label44.TabIndex = 17
        Me.Label44.Text = "纵向缩放比例"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(8, 40)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(80, 16)
        Me.Label43.TabIndex = 16
        Me.Label43.Text = "横向缩放比例"
        '
        'TxtXE
        '
        Me.TxtXE.Location = New System.Drawing.Point(128, 14)
        Me.TxtXE.Name = "TxtXE"
        Me.TxtXE.Size = New System.Drawing.Size(40, 21)
        Me.TxtXE.TabIndex = 2
        Me.TxtXE.Text = ""
        '
        'TxtXS
        '
        Me.TxtXS.Location = New System.Drawing.Point(88, 14)
        Me.TxtXS.Name = "TxtXS"
        Me.TxtXS.Size = New System.Drawing.Size(40, 21)
        Me.TxtXS.TabIndex = 1
        Me.TxtXS.Text = ""
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 18)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 16)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "描绘图像区域"
        '
        'BtnColor
        '
        Me.BtnColor.BackColor = System.Drawing.Color.DodgerBlue
        Me.BtnColor.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnColor.ForeColor = System.Drawing.Color.LavenderBlush
        Me.BtnColor.Location = New System.Drawing.Point(170, 14)
        Me.BtnColor.Name = "BtnColor"
        Me.BtnColor.Size = New System.Drawing.Size(62, 22)
        Me.BtnColor.TabIndex = 12
        Me.BtnColor.Text = "图像颜色"
        '
        'btnclearimg
        '
        Me.btnclearimg.Location = New System.Drawing.Point(231, 14)
        Me.btnclearimg.Name = "btnclearimg"
        Me.btnclearimg.Size = New System.Drawing.Size(62, 22)
        Me.btnclearimg.TabIndex = 15
        Me.btnclearimg.Text = "清空画布"
        '
        'GBfunckind
        '
        Me.GBfunckind.Controls.Add(Me.Lblparm)
        Me.GBfunckind.Controls.Add(Me.TxtC)
        Me.GBfunckind.Controls.Add(Me.TxtB)
        Me.GBfunckind.Controls.Add(Me.TxtA)
        Me.GBfunckind.Controls.Add(Me.Labelc)
        Me.GBfunckind.Controls.Add(Me.Labelb)
        Me.GBfunckind.Controls.Add(Me.Labela)
        Me.GBfunckind.Controls.Add(Me.Lblshowfunc)
        Me.GBfunckind.Controls.Add(Me.btnimgkind)
        Me.GBfunckind.Controls.Add(Me.Cmbfuncimgkind)
        Me.GBfunckind.Controls.Add(Me.Lblhelpfunc)
        Me.GBfunckind.Controls.Add(Me.BtnDraw)
        Me.GBfunckind.Location = New System.Drawing.Point(0, 2)
        Me.GBfunckind.Name = "GBfunckind"
        Me.GBfunckind.Size = New System.Drawing.Size(264, 143)
        Me.GBfunckind.TabIndex = 1
        Me.GBfunckind.TabStop = False
        Me.GBfunckind.Text = "数学函数图像"
        '
        'Lblparm
        '
        Me.Lblparm.Location = New System.Drawing.Point(8, 48)
        Me.Lblparm.Name = "Lblparm"
        Me.Lblparm.Size = New System.Drawing.Size(16, 54)
        Me.Lblparm.TabIndex = 17
        Me.Lblparm.Text = "系数参量"
        '
        'TxtC
        '
        Me.TxtC.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.TxtC.Location = New System.Drawing.Point(48, 88)
        Me.TxtC.Name = "TxtC"
        Me.TxtC.Size = New System.Drawing.Size(208, 21)
        Me.TxtC.TabIndex = 10
        Me.TxtC.Text = ""
        '
        'TxtB
        '
        Me.TxtB.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.TxtB.Location = New System.Drawing.Point(48, 68)
        Me.TxtB.Name = "TxtB"
        Me.TxtB.Size = New System.Drawing.Size(208, 21)
        Me.TxtB.TabIndex = 9
        Me.TxtB.Text = ""
        '
        'TxtA
        '
        Me.TxtA.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.TxtA.Location = New System.Drawing.Point(48, 48)
        Me.TxtA.Name = "TxtA"
        Me.TxtA.Size = New System.Drawing.Size(208, 21)
        Me.TxtA.TabIndex = 8
        Me.TxtA.Text = ""
        '
        'Labelc
        '
        Me.Labelc.Location = New System.Drawing.Point(31, 89)
        Me.Labelc.Name = "Labelc"
        Me.Labelc.Size = New System.Drawing.Size(24, 16)
        Me.Labelc.TabIndex = 7
        Me.Labelc.Text = "c="
        '
        'Labelb
        '
        Me.Labelb.Location = New System.Drawing.Point(32, 72)
        Me.Labelb.Name = "Labelb"
        Me.Labelb.Size = New System.Drawing.Size(24, 16)
        Me.Labelb.TabIndex = 6
        Me.Labelb.Text = "b="
        '
        'Labela
        '
        Me.Labela.Location = New System.Drawing.Point(32, 48)
        Me.Labela.Name = "Labela"
        Me.Labela.Size = New System.Drawing.Size(24, 16)
        Me.Labela.TabIndex = 5
        Me.Labela.Text = "a="
        '
        'Lblshowfunc
        '
        Me.Lblshowfunc.ForeColor = System.Drawing.Color.DeepPink
        Me.Lblshowfunc.Location = New System.Drawing.Point(160, 24)
        Me.Lblshowfunc.Name = "Lblshowfunc"
        Me.Lblshowfunc.Size = New System.Drawing.Size(100, 17)
        Me.Lblshowfunc.TabIndex = 3
        Me.Lblshowfunc.Text = "请选择函数类型"
        Me.Lblshowfunc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnimgkind
        '
        Me.btnimgkind.Location = New System.Drawing.Point(110, 20)
        Me.btnimgkind.Name = "btnimgkind"
        Me.btnimgkind.Size = New System.Drawing.Size(50, 22)
        Me.btnimgkind.TabIndex = 1
        Me.btnimgkind.Text = "自定义"
        '
        'Cmbfuncimgkind
        '
        Me.Cmbfuncimgkind.Items.AddRange(New Object() {"一次函数", "二次函数", "幂函数", "指数函数", "对数函数", "正弦函数", "余弦函数", "正切函数", "余切函数", "正割函数", "余割函数", "反正弦函数", "反余弦函数", "反正切函数", "反余切函数", "双曲正弦函数", "双曲余弦函数", "双曲正切函数", "反双曲正弦函数", "反双曲余弦函数", "反双曲正切函数", "正态分布", "对数正态分布", "伽玛分布", "贝塔分布"})
        Me.Cmbfuncimgkind.Location = New System.Drawing.Point(8, 20)
        Me.Cmbfuncimgkind.Name = "Cmbfuncimgkind"
        Me.Cmbfuncimgkind.Size = New System.Drawing.Size(104, 20)
        Me.Cmbfuncimgkind.TabIndex = 0
        Me.Cmbfuncimgkind.Text = "一次函数"
        '
        'Lblhelpfunc
        '
        Me.Lblhelpfunc.Location = New System.Drawing.Point(8, 70)
        Me.Lblhelpfunc.Name = "Lblhelpfunc"
        Me.Lblhelpfunc.Size = New System.Drawing.Size(248, 40)
        Me.Lblhelpfunc.TabIndex = 16
        Me.Lblhelpfunc.Text = "Label24"
        '
        'BtnDraw
        '
        Me.BtnDraw.Location = New System.Drawing.Point(8, 117)
        Me.BtnDraw.Name = "BtnDraw"
        Me.BtnDraw.Size = New System.Drawing.Size(248, 24)
        Me.BtnDraw.TabIndex = 11
        Me.BtnDraw.Text = "开始绘图"
        '
        'Pic
        '
        Me.Pic.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Pic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pic.Location = New System.Drawing.Point(272, 8)
        Me.Pic.Name = "Pic"
        Me.Pic.Size = New System.Drawing.Size(304, 240)
        Me.Pic.TabIndex = 0
        Me.Pic.TabStop = False
        '
        'SelectColor
        '
        Me.SelectColor.Color = System.Drawing.Color.Blue
        '
        'PnlReg
        '
        Me.PnlReg.BackColor = System.Drawing.Color.DarkKhaki
        Me.PnlReg.Controls.Add(Me.GroupBox3)
        Me.PnlReg.Controls.Add(Me.GroupBox2)
        Me.PnlReg.Controls.Add(Me.GroupBox1)
        Me.PnlReg.Location = New System.Drawing.Point(10, 54)
        Me.PnlReg.Name = "PnlReg"
        Me.PnlReg.Size = New System.Drawing.Size(592, 360)
        Me.PnlReg.TabIndex = 112
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.usedays)
        Me.GroupBox3.Controls.Add(Me.BtnRegClose)
        Me.GroupBox3.Controls.Add(Me.BtnReg)
        Me.GroupBox3.Controls.Add(Me.Label48)
        Me.GroupBox3.Controls.Add(Me.TxtReg2)
        Me.GroupBox3.Controls.Add(Me.TxtReg1)
        Me.GroupBox3.Controls.Add(Me.Label47)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(282, 130)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "产品注册"
        '
        'usedays
        '
        Me.usedays.ForeColor = System.Drawing.Color.Red
        Me.usedays.Location = New System.Drawing.Point(8, 76)
        Me.usedays.Name = "usedays"
        Me.usedays.Size = New System.Drawing.Size(266, 18)
        Me.usedays.TabIndex = 13
        Me.usedays.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnRegClose
        '
        Me.BtnRegClose.Location = New System.Drawing.Point(6, 95)
        Me.BtnRegClose.Name = "BtnRegClose"
        Me.BtnRegClose.Size = New System.Drawing.Size(88, 30)
        Me.BtnRegClose.TabIndex = 12
        Me.BtnRegClose.Text = "关闭"
        '
        'BtnReg
        '
        Me.BtnReg.Location = New System.Drawing.Point(95, 95)
        Me.BtnReg.Name = "BtnReg"
        Me.BtnReg.Size = New System.Drawing.Size(181, 30)
        Me.BtnReg.TabIndex = 11
        Me.BtnReg.Text = "请输入产品注册码"
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(10, 50)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(85, 21)
        Me.Label48.TabIndex = 10
        Me.Label48.Text = "产品注册码："
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtReg2
        '
        Me.TxtReg2.ForeColor = System.Drawing.Color.Red
        Me.TxtReg2.Location = New System.Drawing.Point(95, 50)
        Me.TxtReg2.Name = "TxtReg2"
        Me.TxtReg2.Size = New System.Drawing.Size(179, 21)
        Me.TxtReg2.TabIndex = 9
        Me.TxtReg2.Text = ""
        '
        'TxtReg1
        '
        Me.TxtReg1.Location = New System.Drawing.Point(95, 15)
        Me.TxtReg1.Name = "TxtReg1"
        Me.TxtReg1.ReadOnly = True
        Me.TxtReg1.Size = New System.Drawing.Size(179, 21)
        Me.TxtReg1.TabIndex = 8
        Me.TxtReg1.Text = ""
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(10, 15)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(85, 21)
        Me.Label47.TabIndex = 7
        Me.Label47.Text = "产品序列号："
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.RTreg)
        Me.GroupBox2.Controls.Add(Me.LinkLabel3)
        Me.GroupBox2.Controls.Add(Me.LinkLabel2)
        Me.GroupBox2.Controls.Add(Me.LinkLabel1)
        Me.GroupBox2.Controls.Add(Me.LinkLabelhj)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 140)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(576, 212)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "如何获得注册码"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Location = New System.Drawing.Point(274, 146)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(298, 48)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "点这里自动提交序列号并获得注册码"
        '
        'RTreg
        '
        Me.RTreg.DetectUrls = False
        Me.RTreg.HideSelection = False
        Me.RTreg.Location = New System.Drawing.Point(4, 18)
        Me.RTreg.MaxLength = 1000
        Me.RTreg.Name = "RTreg"
        Me.RTreg.ReadOnly = True
        Me.RTreg.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RTreg.ShowSelectionMargin = True
        Me.RTreg.Size = New System.Drawing.Size(246, 188)
        Me.RTreg.TabIndex = 5
        Me.RTreg.Text = "您可以到右边任何一个代理网站填写订单并提供你的产品序列号或直接与开发部联系" & ChrW(10) & "官网：www.mathtool.example" & ChrW(10) & "电话：13800000000" & ChrW(10) & "Mail：author1@mail.example" & ChrW(10) & "Msn ：author2@mail.example" & _
        ChrW(10) & "Q Q ：10000001" & ChrW(10) & "注册费用：50元" & ChrW(10) & "开户银行：中国农业银行" & ChrW(10) & "卡号：0000000000000000000" & _
        ChrW(10) & "户名：张三"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel3.Image = CType(resources.GetObject("LinkLabel3.Image"), System.Drawing.Image)
        Me.LinkLabel3.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabel3.Location = New System.Drawing.Point(424, 82)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(150, 54)
        Me.LinkLabel3.TabIndex = 4
        Me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel2.Image = CType(resources.GetObject("LinkLabel2.Image"), System.Drawing.Image)
        Me.LinkLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabel2.Location = New System.Drawing.Point(272, 82)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(146, 56)
        Me.LinkLabel2.TabIndex = 3
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel1.Image = CType(resources.GetObject("LinkLabel1.Image"), System.Drawing.Image)
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabel1.Location = New System.Drawing.Point(272, 20)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(146, 60)
        Me.LinkLabel1.TabIndex = 2
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabelhj
        '
        Me.LinkLabelhj.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabelhj.Image = CType(resources.GetObject("LinkLabelhj.Image"), System.Drawing.Image)
        Me.LinkLabelhj.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabelhj.Location = New System.Drawing.Point(424, 20)
        Me.LinkLabelhj.Name = "LinkLabelhj"
        Me.LinkLabelhj.Size = New System.Drawing.Size(150, 60)
        Me.LinkLabelhj.TabIndex = 1
        Me.LinkLabelhj.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Txtused)
        Me.GroupBox1.Location = New System.Drawing.Point(296, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(288, 130)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "使用协议"
        '
        'Txtused
        '
        Me.Txtused.Location = New System.Drawing.Point(4, 14)
        Me.Txtused.Multiline = True
        Me.Txtused.Name = "Txtused"
        Me.Txtused.ReadOnly = True
        Me.Txtused.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Txtused.Size = New System.Drawing.Size(278, 112)
        Me.Txtused.TabIndex = 0
        Me.Txtused.Text = "您一旦安装、复制或以其他方式使用本软件,即表示您同意接受协议各项条件的约束." & ChrW(13) & ChrW(10) & "1.本软件产品受中华人民共和国版权法及" & _
        "国际版权条约和其他知识产权法及条约的保护.用户获得的只是本软件产品的使用权,软件所有权归作者(张三)所有,受到版权法及其他知识产权法及条约的保护." & ChrW(13) & ChrW(10) & "2.您不得" & ChrW(13) & ChrW(10) & _
        "　 ★.删除本软件及其他副本上一切关于版权的信息;" & ChrW(13) & ChrW(10) & "　 ★.销售、出租此软件产品的任何部分;" & ChrW(13) & ChrW(10) & "　 ★.制作和提供该软件的注册机及破解程序;" & ChrW(13) & ChrW(10) & "　" & _
        " ★.对本软件进行反向工程,如反汇编、反编译等." & ChrW(13) & ChrW(10) & "3.共享版有限许可(Internet免费下载的共享版等):您可以通过Internet传播该软件的共享版,但必须完整保留本软件的版权信" & _
        "息及本协议.严禁通过其他途径传播本软件." & ChrW(13) & ChrW(10) & "4.通过购买得到的本软件的正式版本,用户可以终身使用." & ChrW(13) & ChrW(10) & "5.如果您未遵守本协议的任一条款,作者有权立即终止本协议,且您必须立即终止使用本" & _
        "软件并销毁本软件产品的所有副本.这项要求对各种拷贝形式有效." & ChrW(13) & ChrW(10) & "6.关于升级:若本软件开发了升级版本,正式版用户可以免费得到升级后的软件版本." & ChrW(13) & ChrW(10) & "7.责任承担:您使用本软件所造成的任何收益及损失均与作者无关." & ChrW(13) & ChrW(10) & "8.若您对本协议内容有任何疑问,可与作者联系(QQ:10000001 EMail:author3" & _
        "@mail.example"
        '
        'formMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(804, 585)
        Me.Controls.Add(Me.url)
        Me.Controls.Add(Me.PnlReg)
        Me.Controls.Add(Me.PnlImg)
        Me.Controls.Add(Me.Toolmain)
        Me.Controls.Add(Me.PnlMain)
        Me.Controls.Add(Me.StatusBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, 100)
        Me.Name = "formMain"
        Me.Text = "实用数学工具 v1.6.2"
        Me.Pnlinbut.ResumeLayout(False)
        Me.Pnlfunc.ResumeLayout(False)
        CType(Me.Sp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.count, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpCvar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sptime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlMain.ResumeLayout(False)
        Me.Pnladdconst.ResumeLayout(False)
        Me.PnlAddFunc.ResumeLayout(False)
        Me.PnlImg.ResumeLayout(False)
        Me.GBdeop.ResumeLayout(False)
        Me.GBana.ResumeLayout(False)
        Me.Tabana.ResumeLayout(False)
        Me.Tabcir.ResumeLayout(False)
        Me.Tabell.ResumeLayout(False)
        Me.Tabhyp.ResumeLayout(False)
        Me.Tabpar.ResumeLayout(False)
        Me.GBchangeImg.ResumeLayout(False)
        CType(Me.TxtYmv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtXmv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBfunckind.ResumeLayout(False)
        Me.PnlReg.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
