#Region "导入命名空间"

Imports Microsoft.Win32

#End Region

Partial Public Class formMain
    Inherits System.Windows.Forms.Form

#Region "Windows 窗体设计器生成的代码 "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(formMain))
        '
        'kur
        '
        Me.kur.Location = New System.Drawing.Point(324, 76)
        Me.kur.Name = "kur"
        Me.kur.Size = New System.Drawing.Size(31, 20)
        Me.kur.TabIndex = 178
        Me.kur.Text = "Kur"
        Me.ToolTip1.SetToolTip(Me.kur, "峰度")
        '
        'min
        '
        Me.min.Cursor = System.Windows.Forms.Cursors.Hand
        Me.min.Location = New System.Drawing.Point(324, 57)
        Me.min.Name = "min"
        Me.min.Size = New System.Drawing.Size(31, 20)
        Me.min.TabIndex = 177
        Me.min.Text = "Min"
        Me.ToolTip1.SetToolTip(Me.min, "数列最小数 ")
        '
        'gvg
        '
        Me.gvg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.gvg.Location = New System.Drawing.Point(324, 38)
        Me.gvg.Name = "gvg"
        Me.gvg.Size = New System.Drawing.Size(31, 20)
        Me.gvg.TabIndex = 176
        Me.gvg.Text = "Gvg"
        Me.ToolTip1.SetToolTip(Me.gvg, "几何平均值")
        '
        'svg
        '
        Me.svg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.svg.Location = New System.Drawing.Point(324, 19)
        Me.svg.Name = "svg"
        Me.svg.Size = New System.Drawing.Size(31, 20)
        Me.svg.TabIndex = 175
        Me.svg.Text = "Svg"
        Me.ToolTip1.SetToolTip(Me.svg, "平方平均值")
        '
        'ssv
        '
        Me.ssv.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ssv.Location = New System.Drawing.Point(324, 0)
        Me.ssv.Name = "ssv"
        Me.ssv.Size = New System.Drawing.Size(31, 20)
        Me.ssv.TabIndex = 174
        Me.ssv.Text = "Ssv"
        Me.ToolTip1.SetToolTip(Me.ssv, "标准方差")
        '
        'sumr
        '
        Me.sumr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sumr.Location = New System.Drawing.Point(294, 95)
        Me.sumr.Name = "sumr"
        Me.sumr.Size = New System.Drawing.Size(31, 20)
        Me.sumr.TabIndex = 173
        Me.sumr.Text = "∑r"
        Me.ToolTip1.SetToolTip(Me.sumr, "例数和")
        '
        'def
        '
        Me.def.Cursor = System.Windows.Forms.Cursors.Hand
        Me.def.Location = New System.Drawing.Point(294, 76)
        Me.def.Name = "def"
        Me.def.Size = New System.Drawing.Size(31, 20)
        Me.def.TabIndex = 172
        Me.def.Text = "Def"
        Me.ToolTip1.SetToolTip(Me.def, "偏态")
        '
        'max
        '
        Me.max.Cursor = System.Windows.Forms.Cursors.Hand
        Me.max.Location = New System.Drawing.Point(294, 57)
        Me.max.Name = "max"
        Me.max.Size = New System.Drawing.Size(31, 20)
        Me.max.TabIndex = 171
        Me.max.Text = "Max"
        Me.ToolTip1.SetToolTip(Me.max, "数列最大数 ")
        '
        'rvg
        '
        Me.rvg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rvg.Location = New System.Drawing.Point(294, 38)
        Me.rvg.Name = "rvg"
        Me.rvg.Size = New System.Drawing.Size(31, 20)
        Me.rvg.TabIndex = 170
        Me.rvg.Text = "Rvg"
        Me.ToolTip1.SetToolTip(Me.rvg, "调和平均值")
        '
        'ssq
        '
        Me.ssq.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ssq.Location = New System.Drawing.Point(294, 19)
        Me.ssq.Name = "ssq"
        Me.ssq.Size = New System.Drawing.Size(31, 20)
        Me.ssq.TabIndex = 169
        Me.ssq.Text = "Ssq"
        Me.ToolTip1.SetToolTip(Me.ssq, "标准差系数")
        '
        'sqv
        '
        Me.sqv.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sqv.Location = New System.Drawing.Point(294, 0)
        Me.sqv.Name = "sqv"
        Me.sqv.Size = New System.Drawing.Size(31, 20)
        Me.sqv.TabIndex = 168
        Me.sqv.Text = "Sqv"
        Me.ToolTip1.SetToolTip(Me.sqv, "数列方差")
        '
        'sumn
        '
        Me.sumn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sumn.Location = New System.Drawing.Point(264, 95)
        Me.sumn.Name = "sumn"
        Me.sumn.Size = New System.Drawing.Size(31, 20)
        Me.sumn.TabIndex = 167
        Me.sumn.Text = "∑n"
        Me.ToolTip1.SetToolTip(Me.sumn, "数列n次方之和")
        '
        'log
        '
        Me.log.Cursor = System.Windows.Forms.Cursors.Hand
        Me.log.Location = New System.Drawing.Point(264, 76)
        Me.log.Name = "log"
        Me.log.Size = New System.Drawing.Size(31, 20)
        Me.log.TabIndex = 166
        Me.log.Text = "Log"
        Me.ToolTip1.SetToolTip(Me.log, "任意数的对数 格式：log(n,m)n为底数m为真数")
        '
        'sqr
        '
        Me.sqr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sqr.Location = New System.Drawing.Point(264, 57)
        Me.sqr.Name = "sqr"
        Me.sqr.Size = New System.Drawing.Size(31, 20)
        Me.sqr.TabIndex = 165
        Me.sqr.Text = "Sqr"
        Me.ToolTip1.SetToolTip(Me.sqr, "开平方根")
        '
        'avg
        '
        Me.avg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.avg.Location = New System.Drawing.Point(264, 38)
        Me.avg.Name = "avg"
        Me.avg.Size = New System.Drawing.Size(31, 20)
        Me.avg.TabIndex = 164
        Me.avg.Text = "Avg"
        Me.ToolTip1.SetToolTip(Me.avg, "数列平均值")
        '
        'saq
        '
        Me.saq.Cursor = System.Windows.Forms.Cursors.Hand
        Me.saq.Location = New System.Drawing.Point(264, 19)
        Me.saq.Name = "saq"
        Me.saq.Size = New System.Drawing.Size(31, 20)
        Me.saq.TabIndex = 163
        Me.saq.Text = "Saq"
        Me.ToolTip1.SetToolTip(Me.saq, "平均差系数")
        '
        'sav
        '
        Me.sav.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sav.Location = New System.Drawing.Point(264, 0)
        Me.sav.Name = "sav"
        Me.sav.Size = New System.Drawing.Size(31, 20)
        Me.sav.TabIndex = 162
        Me.sav.Text = "Sav"
        Me.ToolTip1.SetToolTip(Me.sav, "数列平均差")
        '
        'sum
        '
        Me.sum.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sum.Location = New System.Drawing.Point(240, 95)
        Me.sum.Name = "sum"
        Me.sum.Size = New System.Drawing.Size(25, 20)
        Me.sum.TabIndex = 161
        Me.sum.Text = "∑"
        Me.ToolTip1.SetToolTip(Me.sum, "求和")
        '
        'ln
        '
        Me.ln.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ln.Location = New System.Drawing.Point(240, 76)
        Me.ln.Name = "ln"
        Me.ln.Size = New System.Drawing.Size(25, 20)
        Me.ln.TabIndex = 160
        Me.ln.Text = "Ln"
        Me.ToolTip1.SetToolTip(Me.ln, "自然对数")
        '
        'nnn
        '
        Me.nnn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.nnn.Location = New System.Drawing.Point(240, 57)
        Me.nnn.Name = "nnn"
        Me.nnn.Size = New System.Drawing.Size(25, 20)
        Me.nnn.TabIndex = 159
        Me.nnn.Text = "～"
        Me.ToolTip1.SetToolTip(Me.nnn, "开方")
        '
        'baifen
        '
        Me.baifen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.baifen.Location = New System.Drawing.Point(240, 38)
        Me.baifen.Name = "baifen"
        Me.baifen.Size = New System.Drawing.Size(25, 20)
        Me.baifen.TabIndex = 158
        Me.baifen.Text = "%"
        Me.ToolTip1.SetToolTip(Me.baifen, "百分号")
        '
        'zhu
        '
        Me.zhu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.zhu.Location = New System.Drawing.Point(240, 19)
        Me.zhu.Name = "zhu"
        Me.zhu.Size = New System.Drawing.Size(25, 20)
        Me.zhu.TabIndex = 157
        Me.zhu.Text = "/"
        Me.ToolTip1.SetToolTip(Me.zhu, "除法")
        '
        'jian
        '
        Me.jian.Cursor = System.Windows.Forms.Cursors.Hand
        Me.jian.Location = New System.Drawing.Point(240, 0)
        Me.jian.Name = "jian"
        Me.jian.Size = New System.Drawing.Size(25, 20)
        Me.jian.TabIndex = 156
        Me.jian.Text = "-"
        Me.ToolTip1.SetToolTip(Me.jian, "减法")
        '
        'ccc
        '
        Me.ccc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ccc.Location = New System.Drawing.Point(216, 95)
        Me.ccc.Name = "ccc"
        Me.ccc.Size = New System.Drawing.Size(25, 20)
        Me.ccc.TabIndex = 155
        Me.ccc.Text = "C"
        Me.ToolTip1.SetToolTip(Me.ccc, "组合 格式：c(n,m) 说明从n个元素中取出m个做组合")
        '
        'lg
        '
        Me.lg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lg.Location = New System.Drawing.Point(216, 76)
        Me.lg.Name = "lg"
        Me.lg.Size = New System.Drawing.Size(25, 20)
        Me.lg.TabIndex = 154
        Me.lg.Text = "Lg"
        Me.ToolTip1.SetToolTip(Me.lg, "常用对数")
        '
        'abshao
        '
        Me.abshao.Cursor = System.Windows.Forms.Cursors.Hand
        Me.abshao.Location = New System.Drawing.Point(216, 57)
        Me.abshao.Name = "abshao"
        Me.abshao.Size = New System.Drawing.Size(25, 20)
        Me.abshao.TabIndex = 153
        Me.abshao.Text = "|"
        Me.ToolTip1.SetToolTip(Me.abshao, "取得行列式的值或求绝对值")
        '
        'exp
        '
        Me.exp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.exp.Location = New System.Drawing.Point(216, 38)
        Me.exp.Name = "exp"
        Me.exp.Size = New System.Drawing.Size(25, 20)
        Me.exp.TabIndex = 152
        Me.exp.Text = "∧"
        Me.ToolTip1.SetToolTip(Me.exp, "乘方")
        '
        'cheng
        '
        Me.cheng.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cheng.Location = New System.Drawing.Point(216, 19)
        Me.cheng.Name = "cheng"
        Me.cheng.Size = New System.Drawing.Size(25, 20)
        Me.cheng.TabIndex = 151
        Me.cheng.Text = "*"
        Me.ToolTip1.SetToolTip(Me.cheng, "乘法")
        '
        'jia
        '
        Me.jia.Cursor = System.Windows.Forms.Cursors.Hand
        Me.jia.Location = New System.Drawing.Point(216, 0)
        Me.jia.Name = "jia"
        Me.jia.Size = New System.Drawing.Size(25, 20)
        Me.jia.TabIndex = 150
        Me.jia.Text = "+"
        Me.ToolTip1.SetToolTip(Me.jia, "加法")
        '
        'ppp
        '
        Me.ppp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ppp.Location = New System.Drawing.Point(192, 95)
        Me.ppp.Name = "ppp"
        Me.ppp.Size = New System.Drawing.Size(25, 20)
        Me.ppp.TabIndex = 149
        Me.ppp.Text = "P"
        Me.ToolTip1.SetToolTip(Me.ppp, "排列 格式：p(n,m) 说明从n个元素中取出m个做排列")
        '
        'maohao
        '
        Me.maohao.Cursor = System.Windows.Forms.Cursors.Hand
        Me.maohao.Location = New System.Drawing.Point(192, 76)
        Me.maohao.Name = "maohao"
        Me.maohao.Size = New System.Drawing.Size(25, 20)
        Me.maohao.TabIndex = 148
        Me.maohao.Text = "："
        Me.ToolTip1.SetToolTip(Me.maohao, "冒号　条件变量分隔符")
        '
        'deng
        '
        Me.deng.Cursor = System.Windows.Forms.Cursors.Hand
        Me.deng.Location = New System.Drawing.Point(192, 57)
        Me.deng.Name = "deng"
        Me.deng.Size = New System.Drawing.Size(25, 20)
        Me.deng.TabIndex = 147
        Me.deng.Text = "="
        Me.ToolTip1.SetToolTip(Me.deng, "等于号")
        '
        'b9
        '
        Me.b9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b9.Location = New System.Drawing.Point(192, 38)
        Me.b9.Name = "b9"
        Me.b9.Size = New System.Drawing.Size(25, 20)
        Me.b9.TabIndex = 146
        Me.b9.Text = "9"
        Me.ToolTip1.SetToolTip(Me.b9, "数字 9")
        '
        'b6
        '
        Me.b6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b6.Location = New System.Drawing.Point(192, 19)
        Me.b6.Name = "b6"
        Me.b6.Size = New System.Drawing.Size(25, 20)
        Me.b6.TabIndex = 145
        Me.b6.Text = "6"
        Me.ToolTip1.SetToolTip(Me.b6, "数字 6")
        '
        'b3
        '
        Me.b3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b3.Location = New System.Drawing.Point(192, 0)
        Me.b3.Name = "b3"
        Me.b3.Size = New System.Drawing.Size(25, 20)
        Me.b3.TabIndex = 144
        Me.b3.Text = "3"
        Me.ToolTip1.SetToolTip(Me.b3, "数字 3")
        '
        'pos
        '
        Me.pos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pos.Location = New System.Drawing.Point(168, 95)
        Me.pos.Name = "pos"
        Me.pos.Size = New System.Drawing.Size(25, 20)
        Me.pos.TabIndex = 143
        Me.pos.Text = "->"
        Me.ToolTip1.SetToolTip(Me.pos, "指令操作符")
        '
        'fenhao
        '
        Me.fenhao.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fenhao.Location = New System.Drawing.Point(168, 76)
        Me.fenhao.Name = "fenhao"
        Me.fenhao.Size = New System.Drawing.Size(25, 20)
        Me.fenhao.TabIndex = 142
        Me.fenhao.Text = "；"
        Me.ToolTip1.SetToolTip(Me.fenhao, "分号 数列分行分隔符")
        '
        'dian
        '
        Me.dian.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dian.Location = New System.Drawing.Point(168, 57)
        Me.dian.Name = "dian"
        Me.dian.Size = New System.Drawing.Size(25, 20)
        Me.dian.TabIndex = 141
        Me.dian.Text = "·"
        Me.ToolTip1.SetToolTip(Me.dian, "小数点符号")
        '
        'b8
        '
        Me.b8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b8.Location = New System.Drawing.Point(168, 38)
        Me.b8.Name = "b8"
        Me.b8.Size = New System.Drawing.Size(25, 20)
        Me.b8.TabIndex = 140
        Me.b8.Text = "8"
        Me.ToolTip1.SetToolTip(Me.b8, "数字 8")
        '
        'b5
        '
        Me.b5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b5.Location = New System.Drawing.Point(168, 19)
        Me.b5.Name = "b5"
        Me.b5.Size = New System.Drawing.Size(25, 20)
        Me.b5.TabIndex = 139
        Me.b5.Text = "5"
        Me.ToolTip1.SetToolTip(Me.b5, "数字 5")
        '
        'b2
        '
        Me.b2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b2.Location = New System.Drawing.Point(168, 0)
        Me.b2.Name = "b2"
        Me.b2.Size = New System.Drawing.Size(25, 20)
        Me.b2.TabIndex = 138
        Me.b2.Text = "2"
        Me.ToolTip1.SetToolTip(Me.b2, "数字 2")
        '
        'del
        '
        Me.del.Cursor = System.Windows.Forms.Cursors.Hand
        Me.del.Location = New System.Drawing.Point(144, 95)
        Me.del.Name = "del"
        Me.del.Size = New System.Drawing.Size(25, 20)
        Me.del.TabIndex = 137
        Me.del.Text = "<-"
        Me.ToolTip1.SetToolTip(Me.del, "删除一个字符或一个变量")
        '
        'daohao
        '
        Me.daohao.Cursor = System.Windows.Forms.Cursors.Hand
        Me.daohao.Location = New System.Drawing.Point(144, 76)
        Me.daohao.Name = "daohao"
        Me.daohao.Size = New System.Drawing.Size(25, 20)
        Me.daohao.TabIndex = 136
        Me.daohao.Text = "，"
        Me.ToolTip1.SetToolTip(Me.daohao, "逗号 数列数据分隔符")
        '
        'b0
        '
        Me.b0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b0.Location = New System.Drawing.Point(144, 57)
        Me.b0.Name = "b0"
        Me.b0.Size = New System.Drawing.Size(25, 20)
        Me.b0.TabIndex = 135
        Me.b0.Text = "0"
        Me.ToolTip1.SetToolTip(Me.b0, "数字 0")
        '
        'b7
        '
        Me.b7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b7.Location = New System.Drawing.Point(144, 38)
        Me.b7.Name = "b7"
        Me.b7.Size = New System.Drawing.Size(25, 20)
        Me.b7.TabIndex = 134
        Me.b7.Text = "7"
        Me.ToolTip1.SetToolTip(Me.b7, "数字 7")
        '
        'b4
        '
        Me.b4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b4.Location = New System.Drawing.Point(144, 19)
        Me.b4.Name = "b4"
        Me.b4.Size = New System.Drawing.Size(25, 20)
        Me.b4.TabIndex = 133
        Me.b4.Text = "4"
        Me.ToolTip1.SetToolTip(Me.b4, "数字 4")
        '
        'b1
        '
        Me.b1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b1.Location = New System.Drawing.Point(144, 0)
        Me.b1.Name = "b1"
        Me.b1.Size = New System.Drawing.Size(25, 20)
        Me.b1.TabIndex = 131
        Me.b1.Text = "1"
        Me.ToolTip1.SetToolTip(Me.b1, "数字 1")
        '
        'z
        '
        Me.z.Cursor = System.Windows.Forms.Cursors.Hand
        Me.z.Location = New System.Drawing.Point(120, 95)
        Me.z.Name = "z"
        Me.z.Size = New System.Drawing.Size(25, 20)
        Me.z.TabIndex = 124
        Me.z.Text = "Zz"
        Me.ToolTip1.SetToolTip(Me.z, "字母 z")
        '
        'y
        '
        Me.y.Cursor = System.Windows.Forms.Cursors.Hand
        Me.y.Location = New System.Drawing.Point(96, 95)
        Me.y.Name = "y"
        Me.y.Size = New System.Drawing.Size(25, 20)
        Me.y.TabIndex = 123
        Me.y.Text = "Yy"
        Me.ToolTip1.SetToolTip(Me.y, "字母 y")
        '
        'mei
        '
        Me.mei.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mei.Location = New System.Drawing.Point(120, 76)
        Me.mei.Name = "mei"
        Me.mei.Size = New System.Drawing.Size(25, 20)
        Me.mei.TabIndex = 122
        Me.mei.Text = "$"
        Me.ToolTip1.SetToolTip(Me.mei, "条件变量标识符")
        '
        'lian
        '
        Me.lian.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lian.Location = New System.Drawing.Point(96, 76)
        Me.lian.Name = "lian"
        Me.lian.Size = New System.Drawing.Size(25, 20)
        Me.lian.TabIndex = 121
        Me.lian.Text = "＆"
        Me.ToolTip1.SetToolTip(Me.lian, "数列连接符")
        '
        'rj
        '
        Me.rj.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rj.Location = New System.Drawing.Point(120, 57)
        Me.rj.Name = "rj"
        Me.rj.Size = New System.Drawing.Size(25, 20)
        Me.rj.TabIndex = 120
        Me.rj.Text = ">"
        Me.ToolTip1.SetToolTip(Me.rj, "大于号")
        '
        'lj
        '
        Me.lj.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lj.Location = New System.Drawing.Point(96, 57)
        Me.lj.Name = "lj"
        Me.lj.Size = New System.Drawing.Size(25, 20)
        Me.lj.TabIndex = 119
        Me.lj.Text = "<"
        Me.ToolTip1.SetToolTip(Me.lj, "小于号")
        '
        'rb
        '
        Me.rb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rb.Location = New System.Drawing.Point(120, 38)
        Me.rb.Name = "rb"
        Me.rb.Size = New System.Drawing.Size(25, 20)
        Me.rb.TabIndex = 118
        Me.rb.Text = "}"
        Me.ToolTip1.SetToolTip(Me.rb, "右大括号 条件操作结束符")
        '
        'lb
        '
        Me.lb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lb.Location = New System.Drawing.Point(96, 38)
        Me.lb.Name = "lb"
        Me.lb.Size = New System.Drawing.Size(25, 20)
        Me.lb.TabIndex = 117
        Me.lb.Text = "{"
        Me.ToolTip1.SetToolTip(Me.lb, "左大括号 条件操作开始符")
        '
        'rm
        '
        Me.rm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rm.Location = New System.Drawing.Point(120, 19)
        Me.rm.Name = "rm"
        Me.rm.Size = New System.Drawing.Size(25, 20)
        Me.rm.TabIndex = 116
        Me.rm.Text = "]"
        Me.ToolTip1.SetToolTip(Me.rm, "右中括号 矩阵变换操作结束符")
        '
        'lm
        '
        Me.lm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lm.Location = New System.Drawing.Point(96, 19)
        Me.lm.Name = "lm"
        Me.lm.Size = New System.Drawing.Size(25, 20)
        Me.lm.TabIndex = 115
        Me.lm.Text = "["
        Me.ToolTip1.SetToolTip(Me.lm, "左中括号 矩阵变换操作开始符")
        '
        'rs
        '
        Me.rs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rs.Location = New System.Drawing.Point(120, 0)
        Me.rs.Name = "rs"
        Me.rs.Size = New System.Drawing.Size(25, 20)
        Me.rs.TabIndex = 114
        Me.rs.Text = ")"
        Me.ToolTip1.SetToolTip(Me.rs, "右小括号")
        '
        'ls
        '
        Me.ls.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ls.Location = New System.Drawing.Point(96, 0)
        Me.ls.Name = "ls"
        Me.ls.Size = New System.Drawing.Size(25, 20)
        Me.ls.TabIndex = 110
        Me.ls.Text = "("
        Me.ToolTip1.SetToolTip(Me.ls, "左小括号")
        '
        'x
        '
        Me.x.Location = New System.Drawing.Point(72, 95)
        Me.x.Name = "x"
        Me.x.Size = New System.Drawing.Size(25, 20)
        Me.x.TabIndex = 44
        Me.x.Text = "Xx"
        Me.ToolTip1.SetToolTip(Me.x, "字母 x")
        '
        'w
        '
        Me.w.Location = New System.Drawing.Point(48, 95)
        Me.w.Name = "w"
        Me.w.Size = New System.Drawing.Size(25, 20)
        Me.w.TabIndex = 43
        Me.w.Text = "Ww"
        Me.ToolTip1.SetToolTip(Me.w, "字母 w")
        '
        'v
        '
        Me.v.Location = New System.Drawing.Point(24, 95)
        Me.v.Name = "v"
        Me.v.Size = New System.Drawing.Size(25, 20)
        Me.v.TabIndex = 42
        Me.v.Text = "Vv"
        Me.ToolTip1.SetToolTip(Me.v, "字母 v")
        '
        'u
        '
        Me.u.Location = New System.Drawing.Point(0, 95)
        Me.u.Name = "u"
        Me.u.Size = New System.Drawing.Size(25, 20)
        Me.u.TabIndex = 41
        Me.u.Text = "Uu"
        Me.ToolTip1.SetToolTip(Me.u, "字母 u")
        '
        't
        '
        Me.t.Location = New System.Drawing.Point(72, 76)
        Me.t.Name = "t"
        Me.t.Size = New System.Drawing.Size(25, 20)
        Me.t.TabIndex = 40
        Me.t.Text = "Tt"
        Me.ToolTip1.SetToolTip(Me.t, "字母 t")
        '
        's
        '
        Me.s.Location = New System.Drawing.Point(48, 76)
        Me.s.Name = "s"
        Me.s.Size = New System.Drawing.Size(25, 20)
        Me.s.TabIndex = 38
        Me.s.Text = "Ss"
        Me.ToolTip1.SetToolTip(Me.s, "字母 s")
        '
        'r
        '
        Me.r.Location = New System.Drawing.Point(24, 76)
        Me.r.Name = "r"
        Me.r.Size = New System.Drawing.Size(25, 20)
        Me.r.TabIndex = 37
        Me.r.Text = "Rr"
        Me.ToolTip1.SetToolTip(Me.r, "字母 r")
        '
        'q
        '
        Me.q.Location = New System.Drawing.Point(0, 76)
        Me.q.Name = "q"
        Me.q.Size = New System.Drawing.Size(25, 20)
        Me.q.TabIndex = 36
        Me.q.Text = "Qq"
        Me.ToolTip1.SetToolTip(Me.q, "字母 q")
        '
        'p
        '
        Me.p.Location = New System.Drawing.Point(72, 57)
        Me.p.Name = "p"
        Me.p.Size = New System.Drawing.Size(25, 20)
        Me.p.TabIndex = 35
        Me.p.Text = "Pp"
        Me.ToolTip1.SetToolTip(Me.p, "字母 p")
        '
        'o
        '
        Me.o.Location = New System.Drawing.Point(48, 57)
        Me.o.Name = "o"
        Me.o.Size = New System.Drawing.Size(25, 20)
        Me.o.TabIndex = 34
        Me.o.Text = "Oo"
        Me.ToolTip1.SetToolTip(Me.o, "字母 o")
        '
        'n
        '
        Me.n.Location = New System.Drawing.Point(24, 57)
        Me.n.Name = "n"
        Me.n.Size = New System.Drawing.Size(25, 20)
        Me.n.TabIndex = 33
        Me.n.Text = "Nn"
        Me.ToolTip1.SetToolTip(Me.n, "字母 n")
        '
        'm
        '
        Me.m.Location = New System.Drawing.Point(0, 57)
        Me.m.Name = "m"
        Me.m.Size = New System.Drawing.Size(25, 20)
        Me.m.TabIndex = 32
        Me.m.Text = "Mm"
        Me.ToolTip1.SetToolTip(Me.m, "字母 m")
        '
        'l
        '
        Me.l.Location = New System.Drawing.Point(72, 38)
        Me.l.Name = "l"
        Me.l.Size = New System.Drawing.Size(25, 20)
        Me.l.TabIndex = 30
        Me.l.Text = "Ll"
        Me.ToolTip1.SetToolTip(Me.l, "字母 l")
        '
        'k
        '
        Me.k.Location = New System.Drawing.Point(48, 38)
        Me.k.Name = "k"
        Me.k.Size = New System.Drawing.Size(25, 20)
        Me.k.TabIndex = 29
        Me.k.Text = "Kk"
        Me.ToolTip1.SetToolTip(Me.k, "字母 k")
        '
        'j
        '
        Me.j.Location = New System.Drawing.Point(24, 38)
        Me.j.Name = "j"
        Me.j.Size = New System.Drawing.Size(25, 20)
        Me.j.TabIndex = 28
        Me.j.Text = "Jj"
        Me.ToolTip1.SetToolTip(Me.j, "字母 j")
        '
        'i
        '
        Me.i.Location = New System.Drawing.Point(0, 38)
        Me.i.Name = "i"
        Me.i.Size = New System.Drawing.Size(25, 20)
        Me.i.TabIndex = 27
        Me.i.Text = "Ii"
        Me.ToolTip1.SetToolTip(Me.i, "字母 i")
        '
        'h
        '
        Me.h.Location = New System.Drawing.Point(72, 19)
        Me.h.Name = "h"
        Me.h.Size = New System.Drawing.Size(25, 20)
        Me.h.TabIndex = 26
        Me.h.Text = "Hh"
        Me.ToolTip1.SetToolTip(Me.h, "字母 h")
        '
        'g
        '
        Me.g.Location = New System.Drawing.Point(48, 19)
        Me.g.Name = "g"
        Me.g.Size = New System.Drawing.Size(25, 20)
        Me.g.TabIndex = 25
        Me.g.Text = "Gg"
        Me.ToolTip1.SetToolTip(Me.g, "字母 g")
        '
        'f
        '
        Me.f.Location = New System.Drawing.Point(24, 19)
        Me.f.Name = "f"
        Me.f.Size = New System.Drawing.Size(25, 20)
        Me.f.TabIndex = 24
        Me.f.Text = "Ff"
        Me.ToolTip1.SetToolTip(Me.f, "字母 f")
        '
        'e
        '
        Me.e.Location = New System.Drawing.Point(0, 19)
        Me.e.Name = "e"
        Me.e.Size = New System.Drawing.Size(25, 20)
        Me.e.TabIndex = 20
        Me.e.Text = "Ee"
        Me.ToolTip1.SetToolTip(Me.e, "字母 e")
        '
        'd
        '
        Me.d.Location = New System.Drawing.Point(72, 0)
        Me.d.Name = "d"
        Me.d.Size = New System.Drawing.Size(25, 20)
        Me.d.TabIndex = 19
        Me.d.Text = "Dd"
        Me.ToolTip1.SetToolTip(Me.d, "字母 d")
        '
        'c
        '
        Me.c.Location = New System.Drawing.Point(48, 0)
        Me.c.Name = "c"
        Me.c.Size = New System.Drawing.Size(25, 20)
        Me.c.TabIndex = 18
        Me.c.Text = "Cc"
        Me.ToolTip1.SetToolTip(Me.c, "字母 c")
        '
        'b
        '
        Me.b.Location = New System.Drawing.Point(24, 0)
        Me.b.Name = "b"
        Me.b.Size = New System.Drawing.Size(25, 20)
        Me.b.TabIndex = 17
        Me.b.Text = "Bb"
        Me.ToolTip1.SetToolTip(Me.b, "字母 b")
        '
        'a
        '
        Me.a.Location = New System.Drawing.Point(0, 0)
        Me.a.Name = "a"
        Me.a.Size = New System.Drawing.Size(25, 20)
        Me.a.TabIndex = 16
        Me.a.Text = "Aa"
        Me.ToolTip1.SetToolTip(Me.a, "字母 a")
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'url
        '
        Me.url.Cursor = System.Windows.Forms.Cursors.Hand
        Me.url.ImageIndex = 0
        Me.url.ImageList = Me.Imgurl
        Me.url.Location = New System.Drawing.Point(520, 8)
        Me.url.Name = "url"
        Me.url.Size = New System.Drawing.Size(146, 30)
        Me.url.TabIndex = 113
        Me.url.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.url, "官方网站")
        '
        'Imgurl
        '
        Me.Imgurl.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.Imgurl.ImageSize = New System.Drawing.Size(142, 32)
        Me.Imgurl.ImageStream = CType(resources.GetObject("Imgurl.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Imgurl.TransparentColor = System.Drawing.Color.Transparent
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 557)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.Sp1, Me.count, Me.SpCvar, Me.sptime})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(804, 28)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 106
        '
        'Sp1
        '
        Me.Sp1.Icon = CType(resources.GetObject("Sp1.Icon"), System.Drawing.Icon)
        Me.Sp1.Text = "等待输入信息...."
        Me.Sp1.Width = 200
        '
        'count
        '
        Me.count.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.count.Text = "0"
        Me.count.Width = 50
        '
        'SpCvar
        '
        Me.SpCvar.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpCvar.Text = "0"
        Me.SpCvar.Width = 50
        '
        'sptime
        '
        Me.sptime.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.sptime.Icon = CType(resources.GetObject("sptime.Icon"), System.Drawing.Icon)
        Me.sptime.Width = 145
        '
        'PnlMain
        '
        Me.PnlMain.Controls.Add(Me.Pnladdconst)
        Me.PnlMain.Controls.Add(Me.PnlAddFunc)
        Me.PnlMain.Controls.Add(Me.Lblhelp)
        Me.PnlMain.Controls.Add(Me.Rtxtresult)
        Me.PnlMain.Controls.Add(Me.Tv1)
        Me.PnlMain.Controls.Add(Me.Pnlinbut)
        Me.PnlMain.Location = New System.Drawing.Point(0, 42)
        Me.PnlMain.Name = "PnlMain"
        Me.PnlMain.Size = New System.Drawing.Size(808, 494)
        Me.PnlMain.TabIndex = 108
        '
        'Pnladdconst
        '
        Me.Pnladdconst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnladdconst.Controls.Add(Me.BtnConstClear)
        Me.Pnladdconst.Controls.Add(Me.LblConstId)
        Me.Pnladdconst.Controls.Add(Me.btnConstDel)
        Me.Pnladdconst.Controls.Add(Me.btnConstMod)
        Me.Pnladdconst.Controls.Add(Me.btnConstEdit)
        Me.Pnladdconst.Controls.Add(Me.btnAddConst)
        Me.Pnladdconst.Controls.Add(Me.Label15)
        Me.Pnladdconst.Controls.Add(Me.Label16)
        Me.Pnladdconst.Controls.Add(Me.Label17)
        Me.Pnladdconst.Controls.Add(Me.Label18)
        Me.Pnladdconst.Controls.Add(Me.Label19)
        Me.Pnladdconst.Controls.Add(Me.CmbAddConstKind)
        Me.Pnladdconst.Controls.Add(Me.txtAddConstUsed)
        Me.Pnladdconst.Controls.Add(Me.txtAddConstValue)
        Me.Pnladdconst.Controls.Add(Me.txtAddConstLogo)
        Me.Pnladdconst.Controls.Add(Me.txtAddConstname)
        Me.Pnladdconst.Controls.Add(Me.Label20)
        Me.Pnladdconst.Controls.Add(Me.Label21)
        Me.Pnladdconst.Controls.Add(Me.Label22)
        Me.Pnladdconst.Controls.Add(Me.Label23)
        Me.Pnladdconst.Location = New System.Drawing.Point(680, -120)
        Me.Pnladdconst.Name = "Pnladdconst"
        Me.Pnladdconst.Size = New System.Drawing.Size(528, 416)
        Me.Pnladdconst.TabIndex = 108
        '
        'BtnConstClear
        '
        Me.BtnConstClear.Location = New System.Drawing.Point(404, 352)
        Me.BtnConstClear.Name = "BtnConstClear"
        Me.BtnConstClear.Size = New System.Drawing.Size(80, 45)
        Me.BtnConstClear.TabIndex = 55
        Me.BtnConstClear.Text = "清空"
        '
        'LblConstId
        '
        Me.LblConstId.Location = New System.Drawing.Point(224, 8)
        Me.LblConstId.Name = "LblConstId"
        Me.LblConstId.Size = New System.Drawing.Size(208, 16)
        Me.LblConstId.TabIndex = 54
        '
        'btnConstDel
        '
        Me.btnConstDel.Enabled = False
        Me.btnConstDel.Location = New System.Drawing.Point(325, 352)
        Me.btnConstDel.Name = "btnConstDel"
        Me.btnConstDel.Size = New System.Drawing.Size(80, 45)
        Me.btnConstDel.TabIndex = 53
        Me.btnConstDel.Text = "删除"
        '
        'btnConstMod
        '
        Me.btnConstMod.Enabled = False
        Me.btnConstMod.Location = New System.Drawing.Point(246, 352)
        Me.btnConstMod.Name = "btnConstMod"
        Me.btnConstMod.Size = New System.Drawing.Size(80, 45)
        Me.btnConstMod.TabIndex = 52
        Me.btnConstMod.Text = "修改"
        '
        'btnConstEdit
        '
        Me.btnConstEdit.Enabled = False
        Me.btnConstEdit.Location = New System.Drawing.Point(167, 352)
        Me.btnConstEdit.Name = "btnConstEdit"
    End Sub

#End Region
End Class
