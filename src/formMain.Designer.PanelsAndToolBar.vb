Imports System.Environment
Imports System.Math
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Management
Partial Public Class formMain
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(formMain))
        '
        'btnConstEdit
        '
        Me.btnConstEdit.Size = New System.Drawing.Size(80, 45)
        Me.btnConstEdit.TabIndex = 51
        Me.btnConstEdit.Text = "编辑"
        '
        'btnAddConst
        '
        Me.btnAddConst.Enabled = False
        Me.btnAddConst.Location = New System.Drawing.Point(88, 352)
        Me.btnAddConst.Name = "btnAddConst"
        Me.btnAddConst.Size = New System.Drawing.Size(80, 45)
        Me.btnAddConst.TabIndex = 50
        Me.btnAddConst.Text = "添加"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(32, 224)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 104)
        Me.Label15.TabIndex = 49
        Me.Label15.Text = "这里是单击时显示的用法或帮助说明文字"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(320, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(140, 16)
        Me.Label16.TabIndex = 48
        Me.Label16.Text = "如：3.1415926"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(224, 56)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(256, 16)
        Me.Label17.TabIndex = 47
        Me.Label17.Text = "如：pi  此标识符为调用此常量时使用"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(224, 32)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(224, 16)
        Me.Label18.TabIndex = 46
        Me.Label18.Text = "如：圆周率"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(16, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 16)
        Me.Label19.TabIndex = 45
        Me.Label19.Text = "选择类型："
        '
        'CmbAddConstKind
        '
        Me.CmbAddConstKind.Location = New System.Drawing.Point(88, 6)
        Me.CmbAddConstKind.Name = "CmbAddConstKind"
        Me.CmbAddConstKind.Size = New System.Drawing.Size(120, 20)
        Me.CmbAddConstKind.TabIndex = 44
        Me.CmbAddConstKind.Text = "选择常量类型"
        '
        'txtAddConstUsed
        '
        Me.txtAddConstUsed.Location = New System.Drawing.Point(88, 125)
        Me.txtAddConstUsed.Multiline = True
        Me.txtAddConstUsed.Name = "txtAddConstUsed"
        Me.txtAddConstUsed.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAddConstUsed.Size = New System.Drawing.Size(392, 219)
        Me.txtAddConstUsed.TabIndex = 43
        Me.txtAddConstUsed.Text = ""
        '
        'txtAddConstValue
        '
        Me.txtAddConstValue.Location = New System.Drawing.Point(88, 85)
        Me.txtAddConstValue.Name = "txtAddConstValue"
        Me.txtAddConstValue.Size = New System.Drawing.Size(216, 21)
        Me.txtAddConstValue.TabIndex = 42
        Me.txtAddConstValue.Text = ""
        '
        'txtAddConstLogo
        '
        Me.txtAddConstLogo.Location = New System.Drawing.Point(88, 58)
        Me.txtAddConstLogo.Name = "txtAddConstLogo"
        Me.txtAddConstLogo.Size = New System.Drawing.Size(120, 21)
        Me.txtAddConstLogo.TabIndex = 41
        Me.txtAddConstLogo.Text = ""
        '
        'txtAddConstname
        '
        Me.txtAddConstname.Location = New System.Drawing.Point(88, 33)
        Me.txtAddConstname.Name = "txtAddConstname"
        Me.txtAddConstname.Size = New System.Drawing.Size(120, 21)
        Me.txtAddConstname.TabIndex = 40
        Me.txtAddConstname.Text = ""
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(16, 123)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(72, 16)
        Me.Label20.TabIndex = 39
        Me.Label20.Text = "使用说明："
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(16, 88)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 16)
        Me.Label21.TabIndex = 38
        Me.Label21.Text = "常量数值："
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(16, 61)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(72, 16)
        Me.Label22.TabIndex = 37
        Me.Label22.Text = "标识符号："
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(16, 35)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(72, 16)
        Me.Label23.TabIndex = 36
        Me.Label23.Text = "常量名称："
        '
        'PnlAddFunc
        '
        Me.PnlAddFunc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlAddFunc.Controls.Add(Me.BtnFuncClear)
        Me.PnlAddFunc.Controls.Add(Me.LblFuncId)
        Me.PnlAddFunc.Controls.Add(Me.BtnFuncDel)
        Me.PnlAddFunc.Controls.Add(Me.BtnFuncMod)
        Me.PnlAddFunc.Controls.Add(Me.btnFuncEdit)
        Me.PnlAddFunc.Controls.Add(Me.Label11)
        Me.PnlAddFunc.Controls.Add(Me.Label10)
        Me.PnlAddFunc.Controls.Add(Me.Label9)
        Me.PnlAddFunc.Controls.Add(Me.Label8)
        Me.PnlAddFunc.Controls.Add(Me.Label1)
        Me.PnlAddFunc.Controls.Add(Me.TxtAddFuncParm)
        Me.PnlAddFunc.Controls.Add(Me.TxtAddFuncUsed)
        Me.PnlAddFunc.Controls.Add(Me.TxtAddFuncExpress)
        Me.PnlAddFunc.Controls.Add(Me.TxtAddFuncLogo)
        Me.PnlAddFunc.Controls.Add(Me.TxtAddFuncName)
        Me.PnlAddFunc.Controls.Add(Me.Label2)
        Me.PnlAddFunc.Controls.Add(Me.Label3)
        Me.PnlAddFunc.Controls.Add(Me.CmbAddFuncKind)
        Me.PnlAddFunc.Controls.Add(Me.btnAddFunc)
        Me.PnlAddFunc.Controls.Add(Me.Label4)
        Me.PnlAddFunc.Controls.Add(Me.Label12)
        Me.PnlAddFunc.Controls.Add(Me.Label13)
        Me.PnlAddFunc.Controls.Add(Me.Label14)
        Me.PnlAddFunc.Location = New System.Drawing.Point(688, 72)
        Me.PnlAddFunc.Name = "PnlAddFunc"
        Me.PnlAddFunc.Size = New System.Drawing.Size(504, 416)
        Me.PnlAddFunc.TabIndex = 107
        '
        'BtnFuncClear
        '
        Me.BtnFuncClear.Location = New System.Drawing.Point(404, 352)
        Me.BtnFuncClear.Name = "BtnFuncClear"
        Me.BtnFuncClear.Size = New System.Drawing.Size(80, 45)
        Me.BtnFuncClear.TabIndex = 40
        Me.BtnFuncClear.Text = "清空"
        '
        'LblFuncId
        '
        Me.LblFuncId.Location = New System.Drawing.Point(224, 8)
        Me.LblFuncId.Name = "LblFuncId"
        Me.LblFuncId.Size = New System.Drawing.Size(168, 16)
        Me.LblFuncId.TabIndex = 39
        '
        'BtnFuncDel
        '
        Me.BtnFuncDel.Enabled = False
        Me.BtnFuncDel.Location = New System.Drawing.Point(325, 352)
        Me.BtnFuncDel.Name = "BtnFuncDel"
        Me.BtnFuncDel.Size = New System.Drawing.Size(80, 45)
        Me.BtnFuncDel.TabIndex = 38
        Me.BtnFuncDel.Text = "删除"
        '
        'BtnFuncMod
        '
        Me.BtnFuncMod.Enabled = False
        Me.BtnFuncMod.Location = New System.Drawing.Point(246, 352)
        Me.BtnFuncMod.Name = "BtnFuncMod"
        Me.BtnFuncMod.Size = New System.Drawing.Size(80, 45)
        Me.BtnFuncMod.TabIndex = 37
        Me.BtnFuncMod.Text = "修改"
        '
        'btnFuncEdit
        '
        Me.btnFuncEdit.Enabled = False
        Me.btnFuncEdit.Location = New System.Drawing.Point(167, 352)
        Me.btnFuncEdit.Name = "btnFuncEdit"
        Me.btnFuncEdit.Size = New System.Drawing.Size(80, 45)
        Me.btnFuncEdit.TabIndex = 36
        Me.btnFuncEdit.Text = "编辑"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(32, 224)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 104)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "这里是单击时显示的用法或帮助说明文字"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(88, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(376, 16)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "如：sqr($a^2+$b^2-2*$a*$b*cos($c))"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(216, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(240, 32)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "如：$a,$b,$c　参数由""$""加一个字母组成　多个参数用"",""分隔"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(216, 61)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(256, 16)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "如：loc   　　此标识符为调用此公式时使用"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(216, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 16)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "如：余弦定理"
        '
        'TxtAddFuncParm
        '
        Me.TxtAddFuncParm.Location = New System.Drawing.Point(88, 85)
        Me.TxtAddFuncParm.Name = "TxtAddFuncParm"
        Me.TxtAddFuncParm.Size = New System.Drawing.Size(120, 21)
        Me.TxtAddFuncParm.TabIndex = 30
        Me.TxtAddFuncParm.Text = ""
        '
        'TxtAddFuncUsed
        '
        Me.TxtAddFuncUsed.Location = New System.Drawing.Point(88, 176)
        Me.TxtAddFuncUsed.Multiline = True
        Me.TxtAddFuncUsed.Name = "TxtAddFuncUsed"
        Me.TxtAddFuncUsed.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtAddFuncUsed.Size = New System.Drawing.Size(400, 168)
        Me.TxtAddFuncUsed.TabIndex = 25
        Me.TxtAddFuncUsed.Text = ""
        '
        'TxtAddFuncExpress
        '
        Me.TxtAddFuncExpress.Location = New System.Drawing.Point(88, 120)
        Me.TxtAddFuncExpress.Name = "TxtAddFuncExpress"
        Me.TxtAddFuncExpress.Size = New System.Drawing.Size(384, 21)
        Me.TxtAddFuncExpress.TabIndex = 24
        Me.TxtAddFuncExpress.Text = ""
        '
        'TxtAddFuncLogo
        '
        Me.TxtAddFuncLogo.Location = New System.Drawing.Point(88, 58)
        Me.TxtAddFuncLogo.Name = "TxtAddFuncLogo"
        Me.TxtAddFuncLogo.Size = New System.Drawing.Size(120, 21)
        Me.TxtAddFuncLogo.TabIndex = 23
        Me.TxtAddFuncLogo.Text = ""
        '
        'TxtAddFuncName
        '
        Me.TxtAddFuncName.Location = New System.Drawing.Point(88, 33)
        Me.TxtAddFuncName.Name = "TxtAddFuncName"
        Me.TxtAddFuncName.Size = New System.Drawing.Size(120, 21)
        Me.TxtAddFuncName.TabIndex = 22
        Me.TxtAddFuncName.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "参数列表："
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "选择类型："
        '
        'CmbAddFuncKind
        '
        Me.CmbAddFuncKind.Location = New System.Drawing.Point(88, 6)
        Me.CmbAddFuncKind.Name = "CmbAddFuncKind"
        Me.CmbAddFuncKind.Size = New System.Drawing.Size(120, 20)
        Me.CmbAddFuncKind.TabIndex = 27
        Me.CmbAddFuncKind.Text = "选择公式类型"
        '
        'btnAddFunc
        '
        Me.btnAddFunc.Enabled = False
        Me.btnAddFunc.Location = New System.Drawing.Point(88, 352)
        Me.btnAddFunc.Name = "btnAddFunc"
        Me.btnAddFunc.Size = New System.Drawing.Size(80, 45)
        Me.btnAddFunc.TabIndex = 26
        Me.btnAddFunc.Text = "添加"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 176)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "使用说明："
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 123)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "计算公式："
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(16, 61)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "标识符号："
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(16, 35)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "公式名称："
        '
        'Lblhelp
        '
        Me.Lblhelp.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Lblhelp.Location = New System.Drawing.Point(8, 192)
        Me.Lblhelp.Name = "Lblhelp"
        Me.Lblhelp.Size = New System.Drawing.Size(168, 232)
        Me.Lblhelp.TabIndex = 106
        '
        'Rtxtresult
        '
        Me.Rtxtresult.Location = New System.Drawing.Point(184, 0)
        Me.Rtxtresult.Name = "Rtxtresult"
        Me.Rtxtresult.Size = New System.Drawing.Size(488, 232)
        Me.Rtxtresult.TabIndex = 105
        Me.Rtxtresult.Text = ""
        '
        'Tv1
        '
        Me.Tv1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Tv1.ImageIndex = -1
        Me.Tv1.Location = New System.Drawing.Point(0, 0)
        Me.Tv1.Name = "Tv1"
        Me.Tv1.SelectedImageIndex = -1
        Me.Tv1.Size = New System.Drawing.Size(184, 494)
        Me.Tv1.TabIndex = 104
        '
        'Img
        '
        Me.Img.ImageSize = New System.Drawing.Size(30, 30)
        Me.Img.ImageStream = CType(resources.GetObject("Img.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Img.TransparentColor = System.Drawing.Color.Transparent
        '
        'Toolmain
        '
        Me.Toolmain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolCount, Me.ToolDrawImg, Me.ToolAddfunc, Me.ToolAddConst, Me.ToolShowFunc, Me.ToolShowConst, Me.ToolSave, Me.ToolShow, Me.Toolshowresult, Me.ToolDelResult, Me.ToolDelVar, Me.ToolClearResult, Me.ToolReg, Me.ToolHelp})
        Me.Toolmain.ButtonSize = New System.Drawing.Size(37, 37)
        Me.Toolmain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Toolmain.Divider = False
        Me.Toolmain.Dock = System.Windows.Forms.DockStyle.None
        Me.Toolmain.DropDownArrows = True
        Me.Toolmain.ImageList = Me.Img
        Me.Toolmain.Location = New System.Drawing.Point(0, 0)
        Me.Toolmain.Name = "Toolmain"
        Me.Toolmain.ShowToolTips = True
        Me.Toolmain.Size = New System.Drawing.Size(520, 41)
        Me.Toolmain.TabIndex = 109
        Me.Toolmain.Wrappable = False
        '
        'ToolCount
        '
        Me.ToolCount.ImageIndex = 11
        Me.ToolCount.Text = "返回运算"
        Me.ToolCount.ToolTipText = "智能表达式计算"
        '
        'ToolDrawImg
        '
        Me.ToolDrawImg.ImageIndex = 8
        Me.ToolDrawImg.Text = "函数图像"
        Me.ToolDrawImg.ToolTipText = "函数图像"
        '
        'ToolAddfunc
        '
        Me.ToolAddfunc.ImageIndex = 6
        Me.ToolAddfunc.Text = "添加公式"
        Me.ToolAddfunc.ToolTipText = "添加公式"
        '
        'ToolAddConst
        '
        Me.ToolAddConst.ImageIndex = 7
        Me.ToolAddConst.Text = "添加常量"
        Me.ToolAddConst.ToolTipText = "添加常量"
        '
        'ToolShowFunc
        '
        Me.ToolShowFunc.ImageIndex = 14
        Me.ToolShowFunc.Text = "查看自定义公式"
        Me.ToolShowFunc.ToolTipText = "查看自定义公式"
        '
        'ToolShowConst
        '
        Me.ToolShowConst.ImageIndex = 13
        Me.ToolShowConst.Text = "查看常量表"
        Me.ToolShowConst.ToolTipText = "查看常量表"
        '
        'ToolSave
        '
        Me.ToolSave.ImageIndex = 3
        Me.ToolSave.Text = "保存结果"
        Me.ToolSave.ToolTipText = "保存结果"
        '
        'ToolShow
        '
        Me.ToolShow.ImageIndex = 5
        Me.ToolShow.Text = "显示结果"
        Me.ToolShow.ToolTipText = "查看历史计算结果"
        '
        'Toolshowresult
        '
        Me.Toolshowresult.ImageIndex = 18
        Me.Toolshowresult.Text = "返回显示结果"
        Me.Toolshowresult.ToolTipText = "返回显示结果"
        '
        'ToolDelResult
        '
        Me.ToolDelResult.ImageIndex = 12
        Me.ToolDelResult.Text = "清空显示结果"
        Me.ToolDelResult.ToolTipText = "清空显示结果"
        '
        'ToolDelVar
        '
        Me.ToolDelVar.ImageIndex = 10
        Me.ToolDelVar.Text = "清空所有变量"
        Me.ToolDelVar.ToolTipText = "删除所有变量"
        '
        'ToolClearResult
        '
        Me.ToolClearResult.ImageIndex = 16
        Me.ToolClearResult.Text = "清空历史计算结果"
        Me.ToolClearResult.ToolTipText = "删除历史计算结果"
        '
        'ToolReg
        '
        Me.ToolReg.ImageIndex = 17
        Me.ToolReg.Text = "注册"
        Me.ToolReg.ToolTipText = "注册"
        '
        'ToolHelp
        '
        Me.ToolHelp.ImageIndex = 15
        Me.ToolHelp.Text = "关于帮助"
        Me.ToolHelp.ToolTipText = "关于帮助"
        '
        'PnlImg
        '
        Me.PnlImg.Controls.Add(Me.GBdeop)
        Me.PnlImg.Controls.Add(Me.GBana)
        Me.PnlImg.Controls.Add(Me.GBchangeImg)
        Me.PnlImg.Controls.Add(Me.GBfunckind)
        Me.PnlImg.Controls.Add(Me.Pic)
        Me.PnlImg.Location = New System.Drawing.Point(624, 228)
        Me.PnlImg.Name = "PnlImg"
        Me.PnlImg.Size = New System.Drawing.Size(734, 440)
        Me.PnlImg.TabIndex = 111
        '
        'GBdeop
        '
        Me.GBdeop.Controls.Add(Me.ClbDeop)
        Me.GBdeop.Controls.Add(Me.CmbDeop)
        Me.GBdeop.Controls.Add(Me.Btndeop)
        Me.GBdeop.Location = New System.Drawing.Point(0, 296)
        Me.GBdeop.Name = "GBdeop"
        Me.GBdeop.Size = New System.Drawing.Size(264, 104)
        Me.GBdeop.TabIndex = 4
        Me.GBdeop.TabStop = False
        Me.GBdeop.Text = "预测检验方程"
        '
        'ClbDeop
        '
        Me.ClbDeop.CheckOnClick = True
        Me.ClbDeop.Location = New System.Drawing.Point(8, 38)
        Me.ClbDeop.Name = "ClbDeop"
        Me.ClbDeop.Size = New System.Drawing.Size(248, 52)
        Me.ClbDeop.TabIndex = 10
        '
        'CmbDeop
        '
        Me.CmbDeop.Location = New System.Drawing.Point(8, 16)
        Me.CmbDeop.Name = "CmbDeop"
        Me.CmbDeop.Size = New System.Drawing.Size(246, 20)
        Me.CmbDeop.TabIndex = 9
        Me.CmbDeop.Text = "选择原数据向量"
        '
        'Btndeop
        '
        Me.Btndeop.Location = New System.Drawing.Point(8, 104)
        Me.Btndeop.Name = "Btndeop"
        Me.Btndeop.Size = New System.Drawing.Size(246, 24)
        Me.Btndeop.TabIndex = 8
        Me.Btndeop.Text = "开始绘图"
        '
        'GBana
        '
        Me.GBana.Controls.Add(Me.Tabana)
        Me.GBana.Location = New System.Drawing.Point(0, 150)
        Me.GBana.Name = "GBana"
        Me.GBana.Size = New System.Drawing.Size(264, 138)
        Me.GBana.TabIndex = 3
        Me.GBana.TabStop = False
        Me.GBana.Text = "平面解析几何"
        '
        'Tabana
        '
        Me.Tabana.Controls.Add(Me.Tabcir)
        Me.Tabana.Controls.Add(Me.Tabell)
        Me.Tabana.Controls.Add(Me.Tabhyp)
        Me.Tabana.Controls.Add(Me.Tabpar)
        Me.Tabana.Location = New System.Drawing.Point(8, 17)
        Me.Tabana.Name = "Tabana"
        Me.Tabana.SelectedIndex = 0
        Me.Tabana.Size = New System.Drawing.Size(248, 119)
        Me.Tabana.TabIndex = 0
        '
        'Tabcir
        '
        Me.Tabcir.Controls.Add(Me.Btncri)
        Me.Tabcir.Controls.Add(Me.TxtcriR)
        Me.Tabcir.Controls.Add(Me.Label28)
        Me.Tabcir.Controls.Add(Me.TxtcriB)
        Me.Tabcir.Controls.Add(Me.Label27)
        Me.Tabcir.Controls.Add(Me.TxtcriA)
        Me.Tabcir.Controls.Add(Me.Label26)
        Me.Tabcir.Controls.Add(Me.Label25)
        Me.Tabcir.Location = New System.Drawing.Point(4, 21)
        Me.Tabcir.Name = "Tabcir"
        Me.Tabcir.Size = New System.Drawing.Size(240, 94)
        Me.Tabcir.TabIndex = 0
        Me.Tabcir.Text = "圆"
        '
        'Btncri
        '
        Me.Btncri.Location = New System.Drawing.Point(0, 72)
        Me.Btncri.Name = "Btncri"
        Me.Btncri.Size = New System.Drawing.Size(246, 24)
        Me.Btncri.TabIndex = 7
        Me.Btncri.Text = "开始绘图"
        '
        'TxtcriR
        '
        Me.TxtcriR.Location = New System.Drawing.Point(200, 26)
        Me.TxtcriR.Name = "TxtcriR"
        Me.TxtcriR.Size = New System.Drawing.Size(24, 21)
        Me.TxtcriR.TabIndex = 6
        Me.TxtcriR.Text = "1"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(144, 28)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 16)
        Me.Label28.TabIndex = 5
        Me.Label28.Text = "半径：r="
        '
        'TxtcriB
        '
        Me.TxtcriB.Location = New System.Drawing.Point(112, 26)
        Me.TxtcriB.Name = "TxtcriB"
        Me.TxtcriB.Size = New System.Drawing.Size(24, 21)
        Me.TxtcriB.TabIndex = 4
        Me.TxtcriB.Text = "0"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(88, 28)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(22, 16)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "b="
        '
        'TxtcriA
        '
        Me.TxtcriA.Location = New System.Drawing.Point(64, 26)
        Me.TxtcriA.Name = "TxtcriA"
        Me.TxtcriA.Size = New System.Drawing.Size(24, 21)
        Me.TxtcriA.TabIndex = 2
        Me.TxtcriA.Text = "0"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 28)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 16)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "圆心：a="
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(8, 8)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(224, 16)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "圆的标准方程：(x-a)^2+(y-b)^2=r^2"
        '
        'Tabell
        '
        Me.Tabell.Controls.Add(Me.Btnell)
        Me.Tabell.Controls.Add(Me.Label37)
        Me.Tabell.Controls.Add(Me.TxtellB)
        Me.Tabell.Controls.Add(Me.Label31)
        Me.Tabell.Controls.Add(Me.TxtellA)
        Me.Tabell.Controls.Add(Me.Label30)
        Me.Tabell.Controls.Add(Me.Label29)
        Me.Tabell.Location = New System.Drawing.Point(4, 21)
        Me.Tabell.Name = "Tabell"
        Me.Tabell.Size = New System.Drawing.Size(240, 94)
        Me.Tabell.TabIndex = 1
        Me.Tabell.Text = "椭圆"
        '
        'Btnell
        '
        Me.Btnell.Location = New System.Drawing.Point(0, 72)
        Me.Btnell.Name = "Btnell"
        Me.Btnell.Size = New System.Drawing.Size(246, 24)
        Me.Btnell.TabIndex = 8
        Me.Btnell.Text = "开始绘图"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(184, 24)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(48, 16)
        Me.Label37.TabIndex = 5
        '
        'TxtellB
        '
        Me.TxtellB.Location = New System.Drawing.Point(136, 26)
        Me.TxtellB.Name = "TxtellB"
        Me.TxtellB.Size = New System.Drawing.Size(40, 21)
        Me.TxtellB.TabIndex = 4
        Me.TxtellB.Text = "3"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(120, 28)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(24, 16)
        Me.Label31.TabIndex = 3
        Me.Label31.Text = "b="
        '
        'TxtellA
        '
        Me.TxtellA.Location = New System.Drawing.Point(88, 26)
        Me.TxtellA.Name = "TxtellA"
        Me.TxtellA.Size = New System.Drawing.Size(32, 21)
        Me.TxtellA.TabIndex = 2
        Me.TxtellA.Text = "2"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(8, 28)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 16)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "轴长半径：a="
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(8, 8)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(216, 16)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "椭圆的标准方程：x^2/a^2+y^2/b^2=1"
        '
        'Tabhyp
        '
        Me.Tabhyp.Controls.Add(Me.Btnhyp)
        Me.Tabhyp.Controls.Add(Me.Label36)
        Me.Tabhyp.Controls.Add(Me.RhypY)
        Me.Tabhyp.Controls.Add(Me.Label35)
        Me.Tabhyp.Controls.Add(Me.RhypX)
        Me.Tabhyp.Controls.Add(Me.TxtHypB)
        Me.Tabhyp.Controls.Add(Me.Label32)
        Me.Tabhyp.Controls.Add(Me.TxthypA)
        Me.Tabhyp.Controls.Add(Me.Label33)
        Me.Tabhyp.Controls.Add(Me.Label34)
        Me.Tabhyp.Location = New System.Drawing.Point(4, 21)
        Me.Tabhyp.Name = "Tabhyp"
        Me.Tabhyp.Size = New System.Drawing.Size(240, 94)
        Me.Tabhyp.TabIndex = 2
        Me.Tabhyp.Text = "双曲线"
        '
        'Btnhyp
        '
        Me.Btnhyp.Location = New System.Drawing.Point(0, 72)
        Me.Btnhyp.Name = "Btnhyp"
        Me.Btnhyp.Size = New System.Drawing.Size(246, 24)
        Me.Btnhyp.TabIndex = 14
        Me.Btnhyp.Text = "开始绘图"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(176, 28)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(60, 17)
        Me.Label36.TabIndex = 13
        Me.Label36.Text = "(a>0,b>0)"
        '
        'RhypY
        '
        Me.RhypY.Location = New System.Drawing.Point(120, 10)
        Me.RhypY.Name = "RhypY"
        Me.RhypY.Size = New System.Drawing.Size(16, 8)
        Me.RhypY.TabIndex = 12
        Me.RhypY.Text = "1"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(136, 8)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 17)
        Me.Label35.TabIndex = 11
        Me.Label35.Text = "y^2/a^2-x^2/b^2=1"
        '
        'RhypX
        '
        Me.RhypX.Checked = True
        Me.RhypX.Location = New System.Drawing.Point(2, 10)
        Me.RhypX.Name = "RhypX"
        Me.RhypX.Size = New System.Drawing.Size(16, 8)
        Me.RhypX.TabIndex = 10
        Me.RhypX.TabStop = True
        Me.RhypX.Text = "0"
        '
        'TxtHypB
        '
        Me.TxtHypB.Location = New System.Drawing.Point(136, 26)
        Me.TxtHypB.Name = "TxtHypB"
        Me.TxtHypB.Size = New System.Drawing.Size(40, 21)
        Me.TxtHypB.TabIndex = 9
        Me.TxtHypB.Text = "3"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(112, 28)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(24, 16)
        Me.Label32.TabIndex = 8
        Me.Label32.Text = "b="
        '
        'TxthypA
        '
        Me.TxthypA.Location = New System.Drawing.Point(80, 26)
        Me.TxthypA.Name = "TxthypA"
        Me.TxthypA.Size = New System.Drawing.Size(32, 21)
        Me.TxthypA.TabIndex = 7
        Me.TxthypA.Text = "2"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(0, 28)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(96, 16)
        Me.Label33.TabIndex = 6
        Me.Label33.Text = "轴长半径：a="
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(16, 10)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(112, 16)
        Me.Label34.TabIndex = 5
        Me.Label34.Text = "x^2/a^2-y^2/b^2=1"
        '
        'Tabpar
        '
        Me.Tabpar.Controls.Add(Me.Btnpar)
        Me.Tabpar.Controls.Add(Me.TxtParP)
        Me.Tabpar.Controls.Add(Me.Label42)
        Me.Tabpar.Controls.Add(Me.Label41)
        Me.Tabpar.Controls.Add(Me.RparX2)
        Me.Tabpar.Controls.Add(Me.Label40)
        Me.Tabpar.Controls.Add(Me.RparX1)
        Me.Tabpar.Controls.Add(Me.Label39)
        Me.Tabpar.Controls.Add(Me.RparY2)
        Me.Tabpar.Controls.Add(Me.Label38)
        Me.Tabpar.Controls.Add(Me.RparY1)
        Me.Tabpar.Location = New System.Drawing.Point(4, 21)
        Me.Tabpar.Name = "Tabpar"
        Me.Tabpar.Size = New System.Drawing.Size(240, 94)
        Me.Tabpar.TabIndex = 3
        Me.Tabpar.Text = "抛物线"
        '
        'Btnpar
        '
        Me.Btnpar.Location = New System.Drawing.Point(0, 72)
        Me.Btnpar.Name = "Btnpar"
        Me.Btnpar.Size = New System.Drawing.Size(246, 24)
        Me.Btnpar.TabIndex = 13
        Me.Btnpar.Text = "开始绘图"
        '
        'TxtParP
        '
        Me.TxtParP.Location = New System.Drawing.Point(206, 12)
        Me.TxtParP.Name = "TxtParP"
        Me.TxtParP.Size = New System.Drawing.Size(32, 21)
        Me.TxtParP.TabIndex = 12
        Me.TxtParP.Text = "1"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(152, 16)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(56, 16)
        Me.Label42.TabIndex = 11
        Me.Label42.Text = "参数：P="
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(96, 24)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(56, 16)
        Me.Label41.TabIndex = 10
        Me.Label41.Text = "x^2=-2Py"
        '
        'RparX2
        '
        Me.RparX2.Location = New System.Drawing.Point(80, 24)
        Me.RparX2.Name = "RparX2"
        Me.RparX2.Size = New System.Drawing.Size(16, 16)
        Me.RparX2.TabIndex = 9
        Me.RparX2.Text = "4"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(100, 8)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(56, 16)
        Me.Label40.TabIndex = 8
        Me.Label40.Text = "x^2=2Py"
        '
        'RparX1
        '
        Me.RparX1.Location = New System.Drawing.Point(80, 8)
        Me.RparX1.Name = "RparX1"
        Me.RparX1.Size = New System.Drawing.Size(16, 16)
        Me.RparX1.TabIndex = 7
        Me.RparX1.Text = "3"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(24, 24)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(56, 16)
        Me.Label39.TabIndex = 6
        Me.Label39.Text = "y^2=-2Px"
        '
        'RparY2
        '
        Me.RparY2.Location = New System.Drawing.Point(8, 24)
        Me.RparY2.Name = "RparY2"
        Me.RparY2.Size = New System.Drawing.Size(16, 16)
        Me.RparY2.TabIndex = 5
        Me.RparY2.Text = "2"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(24, 8)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(56, 16)
        Me.Label38.TabIndex = 4
        Me.Label38.Text = "y^2=2Px"
        '
        'RparY1
        '
        Me.RparY1.Checked = True
        Me.RparY1.Location = New System.Drawing.Point(8, 8)
        Me.RparY1.Name = "RparY1"
        Me.RparY1.Size = New System.Drawing.Size(16, 16)
        Me.RparY1.TabIndex = 0
        Me.RparY1.TabStop = True
        Me.RparY1.Text = "1"
        '
        'GBchangeImg
        '
        Me.GBchangeImg.Controls.Add(Me.Label5)
        Me.GBchangeImg.Controls.Add(Me.cmbbs)
        Me.GBchangeImg.Controls.Add(Me.BtnSaveImg)
        Me.GBchangeImg.Controls.Add(Me.CHBMsg)
        Me.GBchangeImg.Controls.Add(Me.TxtYmv)
        Me.GBchangeImg.Controls.Add(Me.TxtXmv)
        Me.GBchangeImg.Controls.Add(Me.Label46)
        Me.GBchangeImg.Controls.Add(Me.Label45)
        Me.GBchangeImg.Controls.Add(Me.NumY)
        Me.GBchangeImg.Controls.Add(Me.NumX)
        Me.GBchangeImg.Controls.Add(Me.Label44)
        Me.GBchangeImg.Controls.Add(Me.Label43)
        Me.GBchangeImg.Controls.Add(Me.TxtXE)
        Me.GBchangeImg.Controls.Add(Me.TxtXS)
        Me.GBchangeImg.Controls.Add(Me.Label24)
        Me.GBchangeImg.Controls.Add(Me.BtnColor)
        Me.GBchangeImg.Controls.Add(Me.btnclearimg)
        Me.GBchangeImg.Location = New System.Drawing.Point(268, 256)
        Me.GBchangeImg.Name = "GBchangeImg"
        Me.GBchangeImg.Size = New System.Drawing.Size(420, 88)
        Me.GBchangeImg.TabIndex = 2
        Me.GBchangeImg.TabStop = False
        Me.GBchangeImg.Text = "图像控制及变换"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(298, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "线条精细"
    End Sub
#End Region
End Class
