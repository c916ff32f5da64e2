Partial Class formMain
    Inherits System.Windows.Forms.Form

    'NOTE: 以下程序段是 Windows 窗体设计器所必需的。
    'Windows 窗体设计器可以用来修改此程序段。

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(formMain))
        Me.Pnlinbut = New System.Windows.Forms.Panel
        Me.Btnshowhelp = New System.Windows.Forms.Button
        Me.clearvar = New System.Windows.Forms.Button
        Me.clear = New System.Windows.Forms.Button
        Me.delvar = New System.Windows.Forms.Button
        Me.del1 = New System.Windows.Forms.Button
        Me.back = New System.Windows.Forms.Button
        Me.fore = New System.Windows.Forms.Button
        Me.BtnBat = New System.Windows.Forms.Button
        Me.btnSig = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.CmbHowMany = New System.Windows.Forms.ComboBox
        Me.cmbRound = New System.Windows.Forms.ComboBox
        Me.Btn = New System.Windows.Forms.Button
        Me.txtInbut = New System.Windows.Forms.TextBox
        Me.Labin = New System.Windows.Forms.Label
        Me.Pnlfunc = New System.Windows.Forms.Panel
        Me.re = New System.Windows.Forms.Button
        Me.ttt = New System.Windows.Forms.Button
        Me.athx = New System.Windows.Forms.Button
        Me.achx = New System.Windows.Forms.Button
        Me.actg = New System.Windows.Forms.Button
        Me.acos = New System.Windows.Forms.Button
        Me.rea = New System.Windows.Forms.Button
        Me.pvg = New System.Windows.Forms.Button
        Me.thx = New System.Windows.Forms.Button
        Me.ashx = New System.Windows.Forms.Button
        Me.atan = New System.Windows.Forms.Button
        Me.asin = New System.Windows.Forms.Button
        Me.rev = New System.Windows.Forms.Button
        Me.med = New System.Windows.Forms.Button
        Me.csc = New System.Windows.Forms.Button
        Me.chx = New System.Windows.Forms.Button
        Me.ctg = New System.Windows.Forms.Button
        Me.cos = New System.Windows.Forms.Button
        Me.sor = New System.Windows.Forms.Button
        Me.leg = New System.Windows.Forms.Button
        Me.sec = New System.Windows.Forms.Button
        Me.shx = New System.Windows.Forms.Button
        Me.tan = New System.Windows.Forms.Button
        Me.sin = New System.Windows.Forms.Button
        Me.pol = New System.Windows.Forms.Button
        Me.kur = New System.Windows.Forms.Button
        Me.min = New System.Windows.Forms.Button
        Me.gvg = New System.Windows.Forms.Button
        Me.svg = New System.Windows.Forms.Button
        Me.ssv = New System.Windows.Forms.Button
        Me.sumr = New System.Windows.Forms.Button
        Me.def = New System.Windows.Forms.Button
        Me.max = New System.Windows.Forms.Button
        Me.rvg = New System.Windows.Forms.Button
        Me.ssq = New System.Windows.Forms.Button
        Me.sqv = New System.Windows.Forms.Button
        Me.sumn = New System.Windows.Forms.Button
        Me.log = New System.Windows.Forms.Button
        Me.sqr = New System.Windows.Forms.Button
        Me.avg = New System.Windows.Forms.Button
        Me.saq = New System.Windows.Forms.Button
        Me.sav = New System.Windows.Forms.Button
        Me.sum = New System.Windows.Forms.Button
        Me.ln = New System.Windows.Forms.Button
        Me.nnn = New System.Windows.Forms.Button
        Me.baifen = New System.Windows.Forms.Button
        Me.zhu = New System.Windows.Forms.Button
        Me.jian = New System.Windows.Forms.Button
        Me.ccc = New System.Windows.Forms.Button
        Me.lg = New System.Windows.Forms.Button
        Me.abshao = New System.Windows.Forms.Button
        Me.exp = New System.Windows.Forms.Button
        Me.cheng = New System.Windows.Forms.Button
        Me.jia = New System.Windows.Forms.Button
        Me.ppp = New System.Windows.Forms.Button
        Me.maohao = New System.Windows.Forms.Button
        Me.deng = New System.Windows.Forms.Button
        Me.b9 = New System.Windows.Forms.Button
        Me.b6 = New System.Windows.Forms.Button
        Me.b3 = New System.Windows.Forms.Button
        Me.pos = New System.Windows.Forms.Button
        Me.fenhao = New System.Windows.Forms.Button
        Me.dian = New System.Windows.Forms.Button
        Me.b8 = New System.Windows.Forms.Button
        Me.b5 = New System.Windows.Forms.Button
        Me.b2 = New System.Windows.Forms.Button
        Me.del = New System.Windows.Forms.Button
        Me.daohao = New System.Windows.Forms.Button
        Me.b0 = New System.Windows.Forms.Button
        Me.b7 = New System.Windows.Forms.Button
        Me.b4 = New System.Windows.Forms.Button
        Me.b1 = New System.Windows.Forms.Button
        Me.z = New System.Windows.Forms.Button
        Me.y = New System.Windows.Forms.Button
        Me.mei = New System.Windows.Forms.Button
        Me.lian = New System.Windows.Forms.Button
        Me.rj = New System.Windows.Forms.Button
        Me.lj = New System.Windows.Forms.Button
        Me.rb = New System.Windows.Forms.Button
        Me.lb = New System.Windows.Forms.Button
        Me.rm = New System.Windows.Forms.Button
        Me.lm = New System.Windows.Forms.Button
        Me.rs = New System.Windows.Forms.Button
        Me.ls = New System.Windows.Forms.Button
        Me.x = New System.Windows.Forms.Button
        Me.w = New System.Windows.Forms.Button
        Me.v = New System.Windows.Forms.Button
        Me.u = New System.Windows.Forms.Button
        Me.t = New System.Windows.Forms.Button
        Me.s = New System.Windows.Forms.Button
        Me.r = New System.Windows.Forms.Button
        Me.q = New System.Windows.Forms.Button
        Me.p = New System.Windows.Forms.Button
        Me.o = New System.Windows.Forms.Button
        Me.n = New System.Windows.Forms.Button
        Me.m = New System.Windows.Forms.Button
        Me.l = New System.Windows.Forms.Button
        Me.k = New System.Windows.Forms.Button
        Me.j = New System.Windows.Forms.Button
        Me.i = New System.Windows.Forms.Button
        Me.h = New System.Windows.Forms.Button
        Me.g = New System.Windows.Forms.Button
        Me.f = New System.Windows.Forms.Button
        Me.e = New System.Windows.Forms.Button
        Me.d = New System.Windows.Forms.Button
        Me.c = New System.Windows.Forms.Button
        Me.b = New System.Windows.Forms.Button
        Me.a = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.url = New System.Windows.Forms.Label
        Me.Imgurl = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.Sp1 = New System.Windows.Forms.StatusBarPanel
        Me.count = New System.Windows.Forms.StatusBarPanel
        Me.SpCvar = New System.Windows.Forms.StatusBarPanel
        Me.sptime = New System.Windows.Forms.StatusBarPanel
        Me.PnlMain = New System.Windows.Forms.Panel
        Me.Pnladdconst = New System.Windows.Forms.Panel
        Me.BtnConstClear = New System.Windows.Forms.Button
        Me.LblConstId = New System.Windows.Forms.Label
        Me.btnConstDel = New System.Windows.Forms.Button
        Me.btnConstMod = New System.Windows.Forms.Button
        Me.btnConstEdit = New System.Windows.Forms.Button
        Me.btnAddConst = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.CmbAddConstKind = New System.Windows.Forms.ComboBox
        Me.txtAddConstUsed = New System.Windows.Forms.TextBox
        Me.txtAddConstValue = New System.Windows.Forms.TextBox
        Me.txtAddConstLogo = New System.Windows.Forms.TextBox
        Me.txtAddConstname = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.PnlAddFunc = New System.Windows.Forms.Panel
        Me.BtnFuncClear = New System.Windows.Forms.Button
        Me.LblFuncId = New System.Windows.Forms.Label
        Me.BtnFuncDel = New System.Windows.Forms.Button
        Me.BtnFuncMod = New System.Windows.Forms.Button
        Me.btnFuncEdit = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtAddFuncParm = New System.Windows.Forms.TextBox
        Me.TxtAddFuncUsed = New System.Windows.Forms.TextBox
        Me.TxtAddFuncExpress = New System.Windows.Forms.TextBox
        Me.TxtAddFuncLogo = New System.Windows.Forms.TextBox
        Me.TxtAddFuncName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmbAddFuncKind = New System.Windows.Forms.ComboBox
        Me.btnAddFunc = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Lblhelp = New System.Windows.Forms.Label
        Me.Rtxtresult = New System.Windows.Forms.RichTextBox
        Me.Tv1 = New System.Windows.Forms.TreeView
        Me.Img = New System.Windows.Forms.ImageList(Me.components)
        Me.Toolmain = New System.Windows.Forms.ToolBar
        Me.ToolCount = New System.Windows.Forms.ToolBarButton
        Me.ToolDrawImg = New System.Windows.Forms.ToolBarButton
        Me.ToolAddfunc = New System.Windows.Forms.ToolBarButton
        Me.ToolAddConst = New System.Windows.Forms.ToolBarButton
        Me.ToolShowFunc = New System.Windows.Forms.ToolBarButton
        Me.ToolShowConst = New System.Windows.Forms.ToolBarButton
        Me.ToolSave = New System.Windows.Forms.ToolBarButton
        Me.ToolShow = New System.Windows.Forms.ToolBarButton
        Me.Toolshowresult = New System.Windows.Forms.ToolBarButton
        Me.ToolDelResult = New System.Windows.Forms.ToolBarButton
        Me.ToolDelVar = New System.Windows.Forms.ToolBarButton
        Me.ToolClearResult = New System.Windows.Forms.ToolBarButton
        Me.ToolReg = New System.Windows.Forms.ToolBarButton
        Me.ToolHelp = New System.Windows.Forms.ToolBarButton
        Me.PnlImg = New System.Windows.Forms.Panel
        Me.GBdeop = New System.Windows.Forms.GroupBox
        Me.ClbDeop = New System.Windows.Forms.CheckedListBox
        Me.CmbDeop = New System.Windows.Forms.ComboBox
        Me.Btndeop = New System.Windows.Forms.Button
        Me.GBana = New System.Windows.Forms.GroupBox
        Me.Tabana = New System.Windows.Forms.TabControl
        Me.Tabcir = New System.Windows.Forms.TabPage
        Me.Btncri = New System.Windows.Forms.Button
        Me.TxtcriR = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.TxtcriB = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TxtcriA = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Tabell = New System.Windows.Forms.TabPage
        Me.Btnell = New System.Windows.Forms.Button
        Me.Label37 = New System.Windows.Forms.Label
        Me.TxtellB = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.TxtellA = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Tabhyp = New System.Windows.Forms.TabPage
        Me.Btnhyp = New System.Windows.Forms.Button
        Me.Label36 = New System.Windows.Forms.Label
        Me.RhypY = New System.Windows.Forms.RadioButton
        Me.Label35 = New System.Windows.Forms.Label
        Me.RhypX = New System.Windows.Forms.RadioButton
        Me.TxtHypB = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TxthypA = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Tabpar = New System.Windows.Forms.TabPage
        Me.Btnpar = New System.Windows.Forms.Button
        Me.TxtParP = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.RparX2 = New System.Windows.Forms.RadioButton
        Me.Label40 = New System.Windows.Forms.Label
        Me.RparX1 = New System.Windows.Forms.RadioButton
        Me.Label39 = New System.Windows.Forms.Label
        Me.RparY2 = New System.Windows.Forms.RadioButton
        Me.Label38 = New System.Windows.Forms.Label
        Me.RparY1 = New System.Windows.Forms.RadioButton
        Me.GBchangeImg = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbbs = New System.Windows.Forms.ComboBox
        Me.BtnSaveImg = New System.Windows.Forms.Button
        Me.CHBMsg = New System.Windows.Forms.CheckBox
        Me.TxtYmv = New System.Windows.Forms.NumericUpDown
        Me.TxtXmv = New System.Windows.Forms.NumericUpDown
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.NumY = New System.Windows.Forms.NumericUpDown
        Me.NumX = New System.Windows.Forms.NumericUpDown
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.TxtXE = New System.Windows.Forms.TextBox
        Me.TxtXS = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.BtnColor = New System.Windows.Forms.Button
        Me.btnclearimg = New System.Windows.Forms.Button
        Me.GBfunckind = New System.Windows.Forms.GroupBox
        Me.Lblparm = New System.Windows.Forms.Label
        Me.TxtC = New System.Windows.Forms.TextBox
        Me.TxtB = New System.Windows.Forms.TextBox
        Me.TxtA = New System.Windows.Forms.TextBox
        Me.Labelc = New System.Windows.Forms.Label
        Me.Labelb = New System.Windows.Forms.Label
        Me.Labela = New System.Windows.Forms.Label
        Me.Lblshowfunc = New System.Windows.Forms.Label
        Me.btnimgkind = New System.Windows.Forms.Button
        Me.Cmbfuncimgkind = New System.Windows.Forms.ComboBox
        Me.Lblhelpfunc = New System.Windows.Forms.Label
        Me.BtnDraw = New System.Windows.Forms.Button
        Me.Pic = New System.Windows.Forms.PictureBox
        Me.SelectColor = New System.Windows.Forms.ColorDialog
        Me.PnlReg = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.usedays = New System.Windows.Forms.Label
        Me.BtnRegClose = New System.Windows.Forms.Button
        Me.BtnReg = New System.Windows.Forms.Button
        Me.Label48 = New System.Windows.Forms.Label
        Me.TxtReg2 = New System.Windows.Forms.TextBox
        Me.TxtReg1 = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.RTreg = New System.Windows.Forms.RichTextBox
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabelhj = New System.Windows.Forms.LinkLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Txtused = New System.Windows.Forms.TextBox
        Me.SFDimg = New System.Windows.Forms.SaveFileDialog
        Me.Pnlinbut.SuspendLayout()
        Me.Pnlfunc.SuspendLayout()
        CType(Me.Sp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.count, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpCvar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sptime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlMain.SuspendLayout()
        Me.Pnladdconst.SuspendLayout()
        Me.PnlAddFunc.SuspendLayout()
        Me.PnlImg.SuspendLayout()
        Me.GBdeop.SuspendLayout()
        Me.GBana.SuspendLayout()
        Me.Tabana.SuspendLayout()
        Me.Tabcir.SuspendLayout()
        Me.Tabell.SuspendLayout()
        Me.Tabhyp.SuspendLayout()
        Me.Tabpar.SuspendLayout()
        Me.GBchangeImg.SuspendLayout()
        CType(Me.TxtYmv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtXmv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBfunckind.SuspendLayout()
        Me.PnlReg.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pnlinbut
        '
        Me.Pnlinbut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnlinbut.Controls.Add(Me.Btnshowhelp)
        Me.Pnlinbut.Controls.Add(Me.clearvar)
        Me.Pnlinbut.Controls.Add(Me.clear)
        Me.Pnlinbut.Controls.Add(Me.delvar)
        Me.Pnlinbut.Controls.Add(Me.del1)
        Me.Pnlinbut.Controls.Add(Me.back)
        Me.Pnlinbut.Controls.Add(Me.fore)
        Me.Pnlinbut.Controls.Add(Me.BtnBat)
        Me.Pnlinbut.Controls.Add(Me.btnSig)
        Me.Pnlinbut.Controls.Add(Me.Label6)
        Me.Pnlinbut.Controls.Add(Me.Label7)
        Me.Pnlinbut.Controls.Add(Me.CmbHowMany)
        Me.Pnlinbut.Controls.Add(Me.cmbRound)
        Me.Pnlinbut.Controls.Add(Me.Btn)
        Me.Pnlinbut.Controls.Add(Me.txtInbut)
        Me.Pnlinbut.Controls.Add(Me.Labin)
        Me.Pnlinbut.Controls.Add(Me.Pnlfunc)
        Me.Pnlinbut.Location = New System.Drawing.Point(184, 232)
        Me.Pnlinbut.Name = "Pnlinbut"
        Me.Pnlinbut.Size = New System.Drawing.Size(488, 244)
        Me.Pnlinbut.TabIndex = 15
        '
        'Btnshowhelp
        '
        Me.Btnshowhelp.Location = New System.Drawing.Point(268, 103)
        Me.Btnshowhelp.Name = "Btnshowhelp"
        Me.Btnshowhelp.Size = New System.Drawing.Size(62, 25)
        Me.Btnshowhelp.TabIndex = 110
        Me.Btnshowhelp.Text = "关闭帮助"
        '
        'clearvar
        '
        Me.clearvar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.clearvar.Location = New System.Drawing.Point(207, 103)
        Me.clearvar.Name = "clearvar"
        Me.clearvar.Size = New System.Drawing.Size(62, 25)
        Me.clearvar.TabIndex = 109
        Me.clearvar.Text = "清空操作"
        '
        'clear
        '
        Me.clear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.clear.Location = New System.Drawing.Point(146, 103)
        Me.clear.Name = "clear"
        Me.clear.Size = New System.Drawing.Size(62, 25)
        Me.clear.TabIndex = 108
        Me.clear.Text = "清空输入"
        '
        'delvar
        '
        Me.delvar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.delvar.Location = New System.Drawing.Point(451, 23)
        Me.delvar.Name = "delvar"
        Me.delvar.Size = New System.Drawing.Size(35, 24)
        Me.delvar.TabIndex = 107
        Me.delvar.Text = "Del"
        Me.ToolTip1.SetToolTip(Me.delvar, "删除一个变量")
        '
        'del1
        '
        Me.del1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.del1.Location = New System.Drawing.Point(417, 23)
        Me.del1.Name = "del1"
        Me.del1.Size = New System.Drawing.Size(35, 24)
        Me.del1.TabIndex = 106
        Me.del1.Text = "<-"
        Me.ToolTip1.SetToolTip(Me.del1, "删除一个字符或一个变量")
        '
        'back
        '
        Me.back.Cursor = System.Windows.Forms.Cursors.Hand
        Me.back.Image = CType(resources.GetObject("back.Image"), System.Drawing.Image)
        Me.back.Location = New System.Drawing.Point(451, 0)
        Me.back.Name = "back"
        Me.back.Size = New System.Drawing.Size(35, 24)
        Me.back.TabIndex = 105
        Me.ToolTip1.SetToolTip(Me.back, "后一次操作")
        '
        'fore
        '
        Me.fore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fore.Image = CType(resources.GetObject("fore.Image"), System.Drawing.Image)
        Me.fore.Location = New System.Drawing.Point(417, 0)
        Me.fore.Name = "fore"
        Me.fore.Size = New System.Drawing.Size(35, 24)
        Me.fore.TabIndex = 104
        Me.ToolTip1.SetToolTip(Me.fore, "前一次操作")
        '
        'BtnBat
        '
        Me.BtnBat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnBat.Location = New System.Drawing.Point(85, 103)
        Me.BtnBat.Name = "BtnBat"
        Me.BtnBat.Size = New System.Drawing.Size(62, 25)
        Me.BtnBat.TabIndex = 26
        Me.BtnBat.Text = "批量运算"
        '
        'btnSig
        '
        Me.btnSig.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSig.Location = New System.Drawing.Point(24, 103)
        Me.btnSig.Name = "btnSig"
        Me.btnSig.Size = New System.Drawing.Size(62, 25)
        Me.btnSig.TabIndex = 25
        Me.btnSig.Text = "单步运算"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.CausesValidation = False
        Me.Label6.Location = New System.Drawing.Point(416, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 17)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "预测"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.CausesValidation = False
        Me.Label7.Location = New System.Drawing.Point(340, 110)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 17)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "精度"
        '
        'CmbHowMany
        '
        Me.CmbHowMany.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30"})
        Me.CmbHowMany.Location = New System.Drawing.Point(445, 104)
        Me.CmbHowMany.Name = "CmbHowMany"
        Me.CmbHowMany.Size = New System.Drawing.Size(40, 20)
        Me.CmbHowMany.TabIndex = 6
        Me.CmbHowMany.Text = "3"
        '
        'cmbRound
        '
        Me.cmbRound.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"})
        Me.cmbRound.Location = New System.Drawing.Point(368, 104)
        Me.cmbRound.Name = "cmbRound"
        Me.cmbRound.Size = New System.Drawing.Size(38, 20)
        Me.cmbRound.TabIndex = 5
        Me.cmbRound.Text = "4"
        '
        'Btn
        '
        Me.Btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Btn.Font = New System.Drawing.Font("黑体", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Btn.ForeColor = System.Drawing.Color.MediumVioletRed
        Me.Btn.Location = New System.Drawing.Point(416, 48)
        Me.Btn.Name = "Btn"
        Me.Btn.Size = New System.Drawing.Size(70, 56)
        Me.Btn.TabIndex = 4
        Me.Btn.Text = "确 定"
        '
        'txtInbut
        '
        Me.txtInbut.BackColor = System.Drawing.Color.White
        Me.txtInbut.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtInbut.ForeColor = System.Drawing.Color.Black
        Me.txtInbut.Location = New System.Drawing.Point(24, 0)
        Me.txtInbut.Multiline = True
        Me.txtInbut.Name = "txtInbut"
        Me.txtInbut.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInbut.Size = New System.Drawing.Size(384, 104)
        Me.txtInbut.TabIndex = 1
        Me.txtInbut.Text = ""
        '
        'Labin
        '
        Me.Labin.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Labin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Labin.CausesValidation = False
        Me.Labin.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Labin.ForeColor = System.Drawing.Color.White
        Me.Labin.Location = New System.Drawing.Point(0, 0)
        Me.Labin.Name = "Labin"
        Me.Labin.Size = New System.Drawing.Size(24, 127)
        Me.Labin.TabIndex = 12
        Me.Labin.Text = "数据输入及命令操作"
        Me.Labin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Pnlfunc
        '
        Me.Pnlfunc.Controls.Add(Me.re)
        Me.Pnlfunc.Controls.Add(Me.ttt)
        Me.Pnlfunc.Controls.Add(Me.athx)
        Me.Pnlfunc.Controls.Add(Me.achx)
        Me.Pnlfunc.Controls.Add(Me.actg)
        Me.Pnlfunc.Controls.Add(Me.acos)
        Me.Pnlfunc.Controls.Add(Me.rea)
        Me.Pnlfunc.Controls.Add(Me.pvg)
        Me.Pnlfunc.Controls.Add(Me.thx)
        Me.Pnlfunc.Controls.Add(Me.ashx)
        Me.Pnlfunc.Controls.Add(Me.atan)
        Me.Pnlfunc.Controls.Add(Me.asin)
        Me.Pnlfunc.Controls.Add(Me.rev)
        Me.Pnlfunc.Controls.Add(Me.med)
        Me.Pnlfunc.Controls.Add(Me.csc)
        Me.Pnlfunc.Controls.Add(Me.chx)
        Me.Pnlfunc.Controls.Add(Me.ctg)
        Me.Pnlfunc.Controls.Add(Me.cos)
        Me.Pnlfunc.Controls.Add(Me.sor)
        Me.Pnlfunc.Controls.Add(Me.leg)
        Me.Pnlfunc.Controls.Add(Me.sec)
        Me.Pnlfunc.Controls.Add(Me.shx)
        Me.Pnlfunc.Controls.Add(Me.tan)
        Me.Pnlfunc.Controls.Add(Me.sin)
        Me.Pnlfunc.Controls.Add(Me.pol)
        Me.Pnlfunc.Controls.Add(Me.kur)
        Me.Pnlfunc.Controls.Add(Me.min)
        Me.Pnlfunc.Controls.Add(Me.gvg)
        Me.Pnlfunc.Controls.Add(Me.svg)
        Me.Pnlfunc.Controls.Add(Me.ssv)
        Me.Pnlfunc.Controls.Add(Me.sumr)
        Me.Pnlfunc.Controls.Add(Me.def)
        Me.Pnlfunc.Controls.Add(Me.max)
        Me.Pnlfunc.Controls.Add(Me.rvg)
        Me.Pnlfunc.Controls.Add(Me.ssq)
        Me.Pnlfunc.Controls.Add(Me.sqv)
        Me.Pnlfunc.Controls.Add(Me.sumn)
        Me.Pnlfunc.Controls.Add(Me.log)
        Me.Pnlfunc.Controls.Add(Me.sqr)
        Me.Pnlfunc.Controls.Add(Me.avg)
        Me.Pnlfunc.Controls.Add(Me.saq)
        Me.Pnlfunc.Controls.Add(Me.sav)
        Me.Pnlfunc.Controls.Add(Me.sum)
        Me.Pnlfunc.Controls.Add(Me.ln)
        Me.Pnlfunc.Controls.Add(Me.nnn)
        Me.Pnlfunc.Controls.Add(Me.baifen)
        Me.Pnlfunc.Controls.Add(Me.zhu)
        Me.Pnlfunc.Controls.Add(Me.jian)
        Me.Pnlfunc.Controls.Add(Me.ccc)
        Me.Pnlfunc.Controls.Add(Me.lg)
        Me.Pnlfunc.Controls.Add(Me.abshao)
        Me.Pnlfunc.Controls.Add(Me.exp)
        Me.Pnlfunc.Controls.Add(Me.cheng)
        Me.Pnlfunc.Controls.Add(Me.jia)
        Me.Pnlfunc.Controls.Add(Me.ppp)
        Me.Pnlfunc.Controls.Add(Me.maohao)
        Me.Pnlfunc.Controls.Add(Me.deng)
        Me.Pnlfunc.Controls.Add(Me.b9)
        Me.Pnlfunc.Controls.Add(Me.b6)
        Me.Pnlfunc.Controls.Add(Me.b3)
        Me.Pnlfunc.Controls.Add(Me.pos)
        Me.Pnlfunc.Controls.Add(Me.fenhao)
        Me.Pnlfunc.Controls.Add(Me.dian)
        Me.Pnlfunc.Controls.Add(Me.b8)
        Me.Pnlfunc.Controls.Add(Me.b5)
        Me.Pnlfunc.Controls.Add(Me.b2)
        Me.Pnlfunc.Controls.Add(Me.del)
        Me.Pnlfunc.Controls.Add(Me.daohao)
        Me.Pnlfunc.Controls.Add(Me.b0)
        Me.Pnlfunc.Controls.Add(Me.b7)
        Me.Pnlfunc.Controls.Add(Me.b4)
        Me.Pnlfunc.Controls.Add(Me.b1)
        Me.Pnlfunc.Controls.Add(Me.z)
        Me.Pnlfunc.Controls.Add(Me.y)
        Me.Pnlfunc.Controls.Add(Me.mei)
        Me.Pnlfunc.Controls.Add(Me.lian)
        Me.Pnlfunc.Controls.Add(Me.rj)
        Me.Pnlfunc.Controls.Add(Me.lj)
        Me.Pnlfunc.Controls.Add(Me.rb)
        Me.Pnlfunc.Controls.Add(Me.lb)
        Me.Pnlfunc.Controls.Add(Me.rm)
        Me.Pnlfunc.Controls.Add(Me.lm)
        Me.Pnlfunc.Controls.Add(Me.rs)
        Me.Pnlfunc.Controls.Add(Me.ls)
        Me.Pnlfunc.Controls.Add(Me.x)
        Me.Pnlfunc.Controls.Add(Me.w)
        Me.Pnlfunc.Controls.Add(Me.v)
        Me.Pnlfunc.Controls.Add(Me.u)
        Me.Pnlfunc.Controls.Add(Me.t)
        Me.Pnlfunc.Controls.Add(Me.s)
        Me.Pnlfunc.Controls.Add(Me.r)
        Me.Pnlfunc.Controls.Add(Me.q)
        Me.Pnlfunc.Controls.Add(Me.p)
        Me.Pnlfunc.Controls.Add(Me.o)
        Me.Pnlfunc.Controls.Add(Me.n)
        Me.Pnlfunc.Controls.Add(Me.m)
        Me.Pnlfunc.Controls.Add(Me.l)
        Me.Pnlfunc.Controls.Add(Me.k)
        Me.Pnlfunc.Controls.Add(Me.j)
        Me.Pnlfunc.Controls.Add(Me.i)
        Me.Pnlfunc.Controls.Add(Me.h)
        Me.Pnlfunc.Controls.Add(Me.g)
        Me.Pnlfunc.Controls.Add(Me.f)
        Me.Pnlfunc.Controls.Add(Me.e)
        Me.Pnlfunc.Controls.Add(Me.d)
        Me.Pnlfunc.Controls.Add(Me.c)
        Me.Pnlfunc.Controls.Add(Me.b)
        Me.Pnlfunc.Controls.Add(Me.a)
        Me.Pnlfunc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Pnlfunc.Location = New System.Drawing.Point(0, 128)
        Me.Pnlfunc.Name = "Pnlfunc"
        Me.Pnlfunc.Size = New System.Drawing.Size(488, 116)
        Me.Pnlfunc.TabIndex = 103
        '
        're
        '
        Me.re.Cursor = System.Windows.Forms.Cursors.Hand
        Me.re.Location = New System.Drawing.Point(450, 95)
        Me.re.Name = "re"
        Me.re.Size = New System.Drawing.Size(37, 20)
        Me.re.TabIndex = 203
        Me.re.Text = "[-1]"
        Me.ToolTip1.SetToolTip(Me.re, "求逆矩阵")
        '
        'ttt
        '
        Me.ttt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ttt.Location = New System.Drawing.Point(450, 76)
        Me.ttt.Name = "ttt"
        Me.ttt.Size = New System.Drawing.Size(37, 20)
        Me.ttt.TabIndex = 202
        Me.ttt.Text = "[T]"
        Me.ToolTip1.SetToolTip(Me.ttt, "矩阵转置")
        '
        'athx
        '
        Me.athx.Cursor = System.Windows.Forms.Cursors.Hand
        Me.athx.Location = New System.Drawing.Point(450, 57)
        Me.athx.Name = "athx"
        Me.athx.Size = New System.Drawing.Size(37, 20)
        Me.athx.TabIndex = 201
        Me.athx.Text = "Athx"
        Me.ToolTip1.SetToolTip(Me.athx, "反双曲正切")
        '
        'achx
        '
        Me.achx.Cursor = System.Windows.Forms.Cursors.Hand
        Me.achx.Location = New System.Drawing.Point(450, 38)
        Me.achx.Name = "achx"
        Me.achx.Size = New System.Drawing.Size(37, 20)
        Me.achx.TabIndex = 200
        Me.achx.Text = "Achx"
        Me.ToolTip1.SetToolTip(Me.achx, "反双曲余弦")
        '
        'actg
        '
        Me.actg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.actg.Location = New System.Drawing.Point(450, 19)
        Me.actg.Name = "actg"
        Me.actg.Size = New System.Drawing.Size(37, 20)
        Me.actg.TabIndex = 199
        Me.actg.Text = "Actg"
        Me.ToolTip1.SetToolTip(Me.actg, "反三角余切")
        '
        'acos
        '
        Me.acos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.acos.Location = New System.Drawing.Point(450, 0)
        Me.acos.Name = "acos"
        Me.acos.Size = New System.Drawing.Size(37, 20)
        Me.acos.TabIndex = 198
        Me.acos.Text = "Acos"
        Me.ToolTip1.SetToolTip(Me.acos, "反三角余弦")
        '
        'rea
        '
        Me.rea.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rea.Location = New System.Drawing.Point(414, 95)
        Me.rea.Name = "rea"
        Me.rea.Size = New System.Drawing.Size(37, 20)
        Me.rea.TabIndex = 197
        Me.rea.Text = "Rem"
        Me.ToolTip1.SetToolTip(Me.rea, "数列的倒数数列")
        '
        'pvg
        '
        Me.pvg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pvg.Location = New System.Drawing.Point(414, 76)
        Me.pvg.Name = "pvg"
        Me.pvg.Size = New System.Drawing.Size(37, 20)
        Me.pvg.TabIndex = 196
        Me.pvg.Text = "Pvg"
        Me.ToolTip1.SetToolTip(Me.pvg, "数列分位数 格式：pvg(k,m) k为要分的位数，m为数列")
        '
        'thx
        '
        Me.thx.Cursor = System.Windows.Forms.Cursors.Hand
        Me.thx.Location = New System.Drawing.Point(414, 57)
        Me.thx.Name = "thx"
        Me.thx.Size = New System.Drawing.Size(37, 20)
        Me.thx.TabIndex = 195
        Me.thx.Text = "Thx"
        Me.ToolTip1.SetToolTip(Me.thx, "双曲正切")
        '
        'ashx
        '
        Me.ashx.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ashx.Location = New System.Drawing.Point(414, 38)
        Me.ashx.Name = "ashx"
        Me.ashx.Size = New System.Drawing.Size(37, 20)
        Me.ashx.TabIndex = 194
        Me.ashx.Text = "Ashx"
        Me.ToolTip1.SetToolTip(Me.ashx, "反双曲正弦")
        '
        'atan
        '
        Me.atan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.atan.Location = New System.Drawing.Point(414, 19)
        Me.atan.Name = "atan"
        Me.atan.Size = New System.Drawing.Size(37, 20)
        Me.atan.TabIndex = 193
        Me.atan.Text = "Atan"
        Me.ToolTip1.SetToolTip(Me.atan, "反三角正切")
        '
        'asin
        '
        Me.asin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.asin.Location = New System.Drawing.Point(414, 0)
        Me.asin.Name = "asin"
        Me.asin.Size = New System.Drawing.Size(37, 20)
        Me.asin.TabIndex = 192
        Me.asin.Text = "Asin"
        Me.ToolTip1.SetToolTip(Me.asin, "反三角正弦")
        '
        'rev
        '
        Me.rev.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rev.Location = New System.Drawing.Point(384, 95)
        Me.rev.Name = "rev"
        Me.rev.Size = New System.Drawing.Size(31, 20)
        Me.rev.TabIndex = 191
        Me.rev.Text = "Rev"
        Me.ToolTip1.SetToolTip(Me.rev, "逆转数列")
        '
        'med
        '
        Me.med.Cursor = System.Windows.Forms.Cursors.Hand
        Me.med.Location = New System.Drawing.Point(384, 76)
        Me.med.Name = "med"
        Me.med.Size = New System.Drawing.Size(31, 20)
        Me.med.TabIndex = 190
        Me.med.Text = "Med"
        Me.ToolTip1.SetToolTip(Me.med, "数列中位数")
        '
        'csc
        '
        Me.csc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.csc.Location = New System.Drawing.Point(384, 57)
        Me.csc.Name = "csc"
        Me.csc.Size = New System.Drawing.Size(31, 20)
        Me.csc.TabIndex = 189
        Me.csc.Text = "Csc"
        Me.ToolTip1.SetToolTip(Me.csc, "三角余割")
        '
        'chx
        '
        Me.chx.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chx.Location = New System.Drawing.Point(384, 38)
        Me.chx.Name = "chx"
        Me.chx.Size = New System.Drawing.Size(31, 20)
        Me.chx.TabIndex = 188
        Me.chx.Text = "Chx"
        Me.ToolTip1.SetToolTip(Me.chx, "双曲余弦")
        '
        'ctg
        '
        Me.ctg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ctg.Location = New System.Drawing.Point(384, 19)
        Me.ctg.Name = "ctg"
        Me.ctg.Size = New System.Drawing.Size(31, 20)
        Me.ctg.TabIndex = 187
        Me.ctg.Text = "Ctg"
        Me.ToolTip1.SetToolTip(Me.ctg, "三角余切")
        '
        'cos
        '
        Me.cos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cos.Location = New System.Drawing.Point(384, 0)
        Me.cos.Name = "cos"
        Me.cos.Size = New System.Drawing.Size(31, 20)
        Me.cos.TabIndex = 186
        Me.cos.Text = "Cos"
        Me.ToolTip1.SetToolTip(Me.cos, "三角余弦")
        '
        'sor
        '
        Me.sor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sor.Location = New System.Drawing.Point(354, 95)
        Me.sor.Name = "sor"
        Me.sor.Size = New System.Drawing.Size(31, 20)
        Me.sor.TabIndex = 185
        Me.sor.Text = "Sor"
        Me.ToolTip1.SetToolTip(Me.sor, "数列大少排序")
        '
        'leg
        '
        Me.leg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.leg.Location = New System.Drawing.Point(354, 76)
        Me.leg.Name = "leg"
        Me.leg.Size = New System.Drawing.Size(31, 20)
        Me.leg.TabIndex = 184
        Me.leg.Text = "Leg"
        Me.ToolTip1.SetToolTip(Me.leg, "数列众数")
        '
        'sec
        '
        Me.sec.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sec.Location = New System.Drawing.Point(354, 57)
        Me.sec.Name = "sec"
        Me.sec.Size = New System.Drawing.Size(31, 20)
        Me.sec.TabIndex = 183
        Me.sec.Text = "Sec"
        Me.ToolTip1.SetToolTip(Me.sec, "三角正割　")
        '
        'shx
        '
        Me.shx.Cursor = System.Windows.Forms.Cursors.Hand
        Me.shx.Location = New System.Drawing.Point(354, 38)
        Me.shx.Name = "shx"
        Me.shx.Size = New System.Drawing.Size(31, 20)
        Me.shx.TabIndex = 182
        Me.shx.Text = "Shx"
        Me.ToolTip1.SetToolTip(Me.shx, "双曲余弦")
        '
        'tan
        '
        Me.tan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tan.Location = New System.Drawing.Point(354, 19)
        Me.tan.Name = "tan"
        Me.tan.Size = New System.Drawing.Size(31, 20)
        Me.tan.TabIndex = 181
        Me.tan.Text = "Tan"
        Me.ToolTip1.SetToolTip(Me.tan, "三角正切")
        '
        'sin
        '
        Me.sin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sin.Location = New System.Drawing.Point(354, 0)
        Me.sin.Name = "sin"
        Me.sin.Size = New System.Drawing.Size(31, 20)
        Me.sin.TabIndex = 180
        Me.sin.Text = "Sin"
        Me.ToolTip1.SetToolTip(Me.sin, "三角正弦")
        '
        'pol
        '
        Me.pol.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pol.Location = New System.Drawing.Point(324, 95)
        Me.pol.Name = "pol"
        Me.pol.Size = New System.Drawing.Size(31, 20)
        Me.pol.TabIndex = 179
        Me.pol.Text = "Pol"
        Me.ToolTip1.SetToolTip(Me.pol, "极差")
        '
        'kur
        '
        Me.kur.Cursor = System.Windows.Forms.Cursors.Hand
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
