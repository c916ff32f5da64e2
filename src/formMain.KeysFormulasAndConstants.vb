' Handles the calculator form's input keys, entry history, help lookup and the panels that add
' user functions and constants to the OleDb database. Key buttons feed addmsg, which inserts text
' into txtInbut at an empty bracket pair or at the caret, depending on mode. Function keys, and
' tree entries without "=", go to doevents instead. Every query opens the shared conn with
' OpenConn and releases it with CloseConn around its OleDbCommands, which use positional "?"
' parameters. After an add succeeds, ShowReg, showmenu, SetFunc, SetConst and SetVar run before
' the panels are reset, and Option Strict Off allows the late-bound sender.name and sender.text
' reads in the shared click handlers.
Option Strict Off
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Data.oledb
Partial Public Class formMain
    Inherits System.Windows.Forms.Form

#Region "生成部分"
    ''' <summary>
    ''' Inserts value into txtInbut and leaves the caret where the next input belongs. The first
    ''' empty "()" wins over the first "(,)", and only when neither exists does the text go in at
    ''' the caret. Example: with text "sin()" and value "3", slen is 4, so the text becomes "sin(3)"
    ''' and the caret moves to 5, just after the 3.
    ''' </summary>
    Private Sub addmsg(ByVal value As String)
        Dim s As String = txtInbut.Text '要输入的字符串
        Dim slen As Integer '插入位置
        If mode = 0 Then
            If s Like "*()*" Then
                ' slen points just past the "(" so that the value lands between the brackets.
                slen = s.IndexOf("()") + 1
                txtInbut.Text = s.Insert(slen, value)
            ElseIf s Like "*(,)*" Then
                slen = s.IndexOf("(,)") + 1
                txtInbut.Text = s.Insert(slen, value)
            Else
                ' With no empty bracket pair the value goes in at the caret, and any selected text
                ' stays, since Insert uses only the position.
                slen = txtInbut.SelectionStart
                txtInbut.Text = s.Insert(slen, value) '显示到窗体上
            End If
        Else
            ' In mode 1, set by BtnBat, a value containing "->" always goes at the end of the
            ' text, so slen is the old length and the caret rules below measure from there.
            If value Like "*->*" Then
                slen = s.Length
                txtInbut.Text += value
            Else
                If s Like "*()*" Then
                    slen = s.IndexOf("()") + 1
                    txtInbut.Text = s.Insert(slen, value)
                ElseIf s Like "*(,)*" Then
                    slen = s.IndexOf("(,)") + 1
                    txtInbut.Text = s.Insert(slen, value)
                Else
                    slen = txtInbut.SelectionStart
                    txtInbut.Text = s.Insert(slen, value) '显示到窗体上
                End If
            End If
        End If
        ' "f()->" is 5 long, so slen+2 puts the caret inside its brackets. Any other "()" value
        ' gets the caret before ")", and a "(," value steps back over each comma plus the ")".
        ' Example: "log(,)" has one comma, so slen+6-1-1 leaves the caret just after "log(". Any
        ' other value leaves the caret after it.
        If value = "f()->" Then
            txtInbut.SelectionStart = slen + value.Length - 3
        ElseIf value Like "*()*" Then
            txtInbut.SelectionStart = slen + value.Length - 1
        ElseIf value Like "*(,*" Then
            Dim i As Object = Split(value, ",")
            txtInbut.SelectionStart = slen + value.Length - UBound(i) - 1
        Else
            txtInbut.SelectionStart = slen + value.Length
        End If
        txtInbut.SelectionLength = 0
        txtInbut.Focus()
    End Sub
    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        ' The white background marks mode 0, in which addmsg treats "->" values like any other
        ' text.
        Me.txtInbut.BackColor = Color.White
        mode = 0
    End Sub
    Private Sub BtnBat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBat.Click
        ' The YellowGreen background marks mode 1, in which addmsg appends every value containing
        ' "->" to the end.
        Me.txtInbut.BackColor = Color.YellowGreen
        mode = 1
    End Sub

    ''' <summary>
    ''' Acts as a backspace: it removes the one character before the caret, ignoring any selection,
    ''' and puts the caret back at that spot. At position 0 nothing is removed.
    ''' </summary>
    Private Sub del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles del.Click, del1.Click
        Dim s As String = txtInbut.Text '要输入的字符串
        Dim slen As Integer '插入位置
        slen = txtInbut.SelectionStart
        If slen > 0 Then
            txtInbut.Text = s.Remove(slen - 1, 1) '显示到窗体上
            txtInbut.Focus()
            txtInbut.SelectionStart = slen - 1
            txtInbut.SelectionLength = 0
        Else
            txtInbut.AppendText("")
            txtInbut.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Ends the current entry with two CR LF pairs; an empty box is left alone.
    ''' </summary>
    Private Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn.Click
        If txtInbut.Text <> "" Then
            txtInbut.Text = txtInbut.Text + vbCr + vbLf + vbCr + vbLf
        End If
    End Sub

    ''' <summary>
    ''' Every function key passes its control Name, not its caption, to doevents, so renaming one of
    ''' these buttons changes what is sent.
    ''' </summary>
    Private Sub BtNfunc_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lg.Click, ln.Click, log.Click, sin.Click, cos.Click, tan.Click, acos.Click, asin.Click, atan.Click, ccc.Click, med.Click, min.Click, max.Click, kur.Click, pvg.Click, sqv.Click, svg.Click, gvg.Click, rvg.Click, thx.Click, achx.Click, ashx.Click, athx.Click, chx.Click, shx.Click, sor.Click, sqr.Click, pol.Click, rev.Click, ppp.Click, csc.Click, sec.Click, ctg.Click, actg.Click, avg.Click, def.Click, sav.Click, ssv.Click, sum.Click, sumn.Click, sumr.Click, ssq.Click, saq.Click, rea.Click, leg.Click

        doevents(sender.name)
    End Sub
    Private Sub BtNname_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles a.Click, b.Click, c.Click, d.Click, e.Click, f.Click, g.Click, h.Click, i.Click, j.Click, k.Click, l.Click, m.Click, n.Click, o.Click, p.Click, q.Click, r.Click, s.Click, t.Click, u.Click, v.Click, w.Click, x.Click, y.Click, z.Click
        ' Letter keys insert their control Name, so each button's Name is exactly the text it
        ' types.
        addmsg(sender.name)
    End Sub
    Private Sub BtNtxt_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ls.Click, rs.Click, lm.Click, rm.Click, lb.Click, rb.Click, lj.Click, rj.Click, ttt.Click, mei.Click, pos.Click, baifen.Click, abshao.Click, re.Click, jia.Click, jian.Click, cheng.Click, zhu.Click, b0.Click, b1.Click, b2.Click, b3.Click, b4.Click, b5.Click, b6.Click, b7.Click, b8.Click, b9.Click
        ' These keys insert their visible Text, so changing a caption changes what is typed.
        addmsg(sender.text)
    End Sub

    Private Sub Tv1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tv1.DoubleClick
        ' A tree entry containing "=" inserts only the part before its first "=" (for "x=5" that
        ' is "x"). Any other entry goes to doevents.
        Dim s As String = Tv1.SelectedNode.Text
        If s Like "*=*" Then
            addmsg(s.Split("=")(0))
        Else
            doevents(s)
        End If
    End Sub

    Private Sub nnn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nnn.Click
        addmsg("~")
    End Sub

    Private Sub dian_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dian.Click
        addmsg(".")
    End Sub

    Private Sub lian_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lian.Click
        addmsg("&")
    End Sub

    Private Sub daohao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles daohao.Click
        addmsg(",")
    End Sub

    Private Sub fenhao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fenhao.Click
        addmsg(";")
    End Sub

    Private Sub maohao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles maohao.Click
        addmsg(":")
    End Sub

    Private Sub exp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exp.Click
        addmsg("^")
    End Sub

    Private Sub clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clear.Click
        Me.txtInbut.Text = ""
        txtInbut.Focus()
    End Sub

    ''' <summary>
    ''' The "=" key either ends the entry or starts an assignment. Text holding any of + / ~ % ^
    ''' &amp; | ) , } ; = or a "*" or "!" gets a CR LF appended. Only text with none of these, such
    ''' as "x", gets "=" through addmsg, and empty text does nothing. Example: "2*3" fails the first
    ''' test but becomes "2+3" in the second, so it ends with a newline.
    ''' </summary>
    Private Sub deng_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deng.Click
        Dim s As String
        Dim i As Object
        s = txtInbut.Text
        If s <> "" Then
            If s Like "*[+/~%^&|),};=]*" Then
                txtInbut.Text = s + vbCr + vbLf
            Else
                ' The "*" and "!" tests each replace that character in s with "+" and then look
                ' for "+".
                i = s.Replace("*", "+")
                If i Like "*[+]*" Then
                    txtInbut.Text = s + vbCr + vbLf
                Else
                    i = s.Replace("!", "+")
                    If i Like "*[+]*" Then
                        txtInbut.Text = s + vbCr + vbLf
                    Else
                        addmsg("=")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With text present, the whole box goes to removevar and is then cleared. An empty box gets
    ''' the text "del-&gt;" instead.
    ''' </summary>
    Private Sub delvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delvar.Click
        Dim s As String
        s = Me.txtInbut.Text
        If s <> "" Then
            removevar(s)
            Me.txtInbut.Text = ""
            Me.txtInbut.Focus()
        Else
            Me.txtInbut.Text = "del->"
            Me.txtInbut.AppendText("")
            Me.txtInbut.Focus()
        End If
    End Sub

    Private Sub fore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fore.Click
        ' Steps back one entry in the done history, doing nothing at donum 0. The label is set
        ' before the decrement, so it shows the 1-based position of the entry now loaded. With 5
        ' entries and donum 3 it reads "3/5" and loads done.Item(2).
        If donum > 0 Then
            Me.count.Text = donum & "/" & done.Count
            donum -= 1
            Me.txtInbut.Text = done.Item(donum)
            Me.txtInbut.AppendText("")
            Me.txtInbut.Focus()
        End If
    End Sub

    Private Sub back_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles back.Click
        ' Steps forward one entry and stops at index Count-1. After the increment, donum+1 is
        ' again the 1-based position shown in the label.
        If donum < done.Count - 1 Then
            donum += 1
            Me.txtInbut.Text = done.Item(donum)
            Me.count.Text = donum + 1 & "/" & done.Count
            Me.txtInbut.AppendText("")
            Me.txtInbut.Focus()
        End If
    End Sub


    Private Sub Tv1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tv1.AfterSelect
        ' Help text is shown only while ishelp is set. The title is looked up first in
        ' treeviewmenu and then in var, taking only rows with non-empty txt. The first match is
        ' shown in blue on light blue, and with no match Rtxtresult keeps its text.
        If ishelp Then
            Dim title As String
            Dim sql As String
            Dim reader As OleDbDataReader
            title = Tv1.SelectedNode.Text
            If title = "" Then
                Lblhelp.Visible = False
                Return
            End If
            ' "*[!=]*" matches when the title has at least one character other than "=", so a
            ' title made only of "=" signs skips the lookup and never opens the connection.
            If title Like "*[!=]*" Then
                OpenConn()
                sql = "select txt from treeviewmenu where (title=? and len(txt)>0)"
                Dim com As New OleDbCommand(sql, conn)
                com.Parameters.AddWithValue("?", title)
                reader = com.ExecuteReader()
                If reader.Read Then
                    Rtxtresult.BackColor = Color.LightBlue
                    Rtxtresult.ForeColor = Color.Blue
                    Rtxtresult.Text = reader("txt")
                    reader.Close()
                Else
                    ' The first reader is closed before the var query runs on the same conn.
                    reader.Close()
                    sql = "select txt from var where (title=? and len(txt)>0)"
                    com = New OleDbCommand(sql, conn)
                    com.Parameters.AddWithValue("?", title)
                    reader = com.ExecuteReader()
                    If reader.Read Then
                        Rtxtresult.BackColor = Color.LightBlue
                        Rtxtresult.ForeColor = Color.Blue
                        Rtxtresult.Text = reader("txt")
                    End If
                    reader.Close()
                End If
                com = Nothing
                CloseConn()
            End If
        End If
    End Sub

    Private Sub txtInbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInbut.Click

    End Sub

    Private Sub cmbRound_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRound.SelectedIndexChanged
        ' Val reads only the leading number of the text, so non-numeric text sets Round to 0.
        Round = Val(cmbRound.Text)
    End Sub

    Private Sub CmbHowMany_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbHowMany.SelectedIndexChanged
        ' As with Round, Val turns non-numeric text into 0 for HowMany.
        HowMany = Val(CmbHowMany.Text)
    End Sub

#End Region

#Region "自定义函数"
    '初始化自定义函数的公式类别
    Private Sub init_addfunc()
        ' Fills CmbAddFuncKind with the titles of category rows whose kind is 1400 to 1499;
        ' btnAddFunc_Click numbers new functions from the chosen row's kind.
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        OpenConn()
        sql = "select title from treeviewmenu where kind >=1400 and kind<1500"
        cmd = New OleDbCommand(sql, conn)
        reader = cmd.ExecuteReader
        CmbAddFuncKind.Items.Clear()
        While reader.Read()
            CmbAddFuncKind.Items.Add(reader("title"))
        End While
        reader.Close()
        CloseConn()
        cmd = Nothing
        reader = Nothing
    End Sub
    '功能：添加自定义的函数，其它信息默认为空或系统自动生成
    Private Sub btnAddFunc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFunc.Click
        ' Adds one user function row to treeviewmenu. The fields are trimmed and lowercased, and
        ' the usage text is only lowercased. The row must be complete and pass Checkexpress, and
        ' it is refused if any row already has the same title or funcname. Its kind is the
        ' category kind times 100, then one past the highest kind already used in that hundred.
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim showname As String '显示名称
        Dim forename As String '执行名称
        Dim funcname As String '函数名称
        Dim express As String '表达式
        Dim parm As String '参数列表
        Dim i As Integer '循环变量
        Dim txt As String '备注
        Dim reader As OleDbDataReader
        '相关参数的处理，需要有效检查
        Dim title As String = CmbAddFuncKind.Text.Trim.ToLower
        Dim formulaname As String = TxtAddFuncName.Text.Trim.ToLower '公式名称
        funcname = TxtAddFuncLogo.Text.Trim.ToLower  '函数名
        express = TxtAddFuncExpress.Text.Trim.ToLower
        parm = TxtAddFuncParm.Text.Trim.ToLower
        If title = "选择公式类型" OrElse formulaname = "" OrElse funcname = "" OrElse express = "" _
          OrElse parm = "" Then
            MsgBox("信息未填完整，不能添加！")
            Return
        End If
        If Not Checkexpress(express) Then
            MsgBox("你输入的公式不正确!请你重新检查....")
            Return
        End If
        Dim parmlist As Object = Split(parm, ",") '参数列表，数组
        ' showname gets one comma per extra parameter. "x,y,z" splits into three parts with UBound
        ' 2, so the loop adds two commas and "f" shows as "f(,,)". One parameter gives "f()", a
        ' shape addmsg puts the caret inside.
        showname = funcname & "("   '显示名称
        For i = 0 To UBound(parmlist) - 1
            showname = showname & ","
        Next
        showname = showname & ")"
        forename = funcname & "("   '执行函数名
        txt = TxtAddFuncUsed.Text.ToLower '用法
        ' namelen holds the length of funcname as text and is concatenated into the insert below
        ' as the lenname value.
        Dim namelen As String = Len(funcname)
        Dim kind As Integer '类型编号
        Dim funcbuild As String '自定义函数名表示法
        OpenConn()
        '检查是否已存在
        sql = "select top 1 id from treeviewmenu where title = ? or funcname=?"
        cmd = New OleDbCommand(sql, conn)
        cmd.Parameters.AddWithValue("?", formulaname)
        cmd.Parameters.AddWithValue("?", funcname)
        reader = cmd.ExecuteReader()
        If reader.Read Then '已存在
            MsgBox("你添加的公式已存在!")
            reader.Close()
            CloseConn()
            Return
        End If
        reader.Close()
        '通过公式类型获得起始编号
        sql = "select top 1 kind,doname from treeviewmenu where title = ?"
        cmd = New OleDbCommand(sql, conn)
        cmd.Parameters.AddWithValue("?", title)
        reader = cmd.ExecuteReader
        If reader.Read Then
            kind = reader("kind")
        Else
            kind = 14 '默认函数
        End If
        reader.Close()
        ' Multiplying by 100 opens the numbering block. Category 1403 becomes 140300, whose third
        ' and fourth digits, "03", pick letters(3), "d". The fallback 14 becomes 1400, a
        ' four-digit value handled by the branch further down.
        kind = kind * 100
        Dim letters() As Char = {"a", "b", "c", "d", "e", "f", "g", "h", "i", "j", "k", "l", "m", "n", _
                                "o", "p", "q", "r", "s", "t", "u", "v", "w", "x"}
        ' letters holds 24 entries, a to x, so this lookup needs those two digits to be 00 to 23.
        Dim n As Integer = Val(kind.ToString.Substring(2, 2))
        Dim letter As Char = letters(n)
        '查找是否有自定函数
        sql = "select top 1 kind from treeviewmenu where kind>=" & kind & " and kind<=" & kind + 99 & " order by kind desc"
        cmd = New OleDbCommand(sql, conn)
        reader = cmd.ExecuteReader
        If reader.Read Then
            kind = reader("kind") + 1
        End If
        reader.Close()
        ' A kind below 140000 means the category was a four-digit block. The typed category is first
        ' stored as a new category row, and the function then gets that kind times 100 with the
        ' letter of the new category and the suffix "00".
        If kind < 140000 Then
            sql = "insert into treeviewmenu (title,kind)"
            sql = sql & " values (?," & kind & ")"
            ' Example: category rows up to 1405 make kind 1406; times 100 that is 140600, whose
            ' digits "06" pick "g", so doname becomes "g00@(".
            kind *= 100 : n = kind.ToString.Substring(2, 2)
            funcbuild = letters(n) & "00@("
            cmd = New OleDbCommand(sql, conn)
            cmd.Parameters.AddWithValue("?", title)
            cmd.ExecuteNonQuery()
        Else
            ' Example: kind 140306 in category 1403 gives "d" and the digits "06", so doname is
            ' "d06@(".
            funcbuild = letter & kind.ToString.Substring(4, 2) & "@("
        End If
        '添加
        sql = "insert into treeviewmenu (title,funcname,showname,forename,doname,func,funcparm,lenname,kind,txt)"
        sql = sql & " values (?,?,?,?,?,?,?," & namelen & "," & kind & ",?)"
        cmd = New OleDbCommand(sql, conn)
        cmd.Parameters.AddWithValue("?", formulaname)
        cmd.Parameters.AddWithValue("?", funcname)
        cmd.Parameters.AddWithValue("?", showname)
        cmd.Parameters.AddWithValue("?", forename)
        cmd.Parameters.AddWithValue("?", funcbuild)
        cmd.Parameters.AddWithValue("?", express)
        cmd.Parameters.AddWithValue("?", parm)
        cmd.Parameters.AddWithValue("?", txt)
        cmd.ExecuteNonQuery()
        CloseConn()
        cmd = Nothing
        reader = Nothing
        Dim MsgRes As MsgBoxResult
        ' The refresh calls run whatever the answer, so the new function is listed before the
        ' fields are cleared or the input panels return.
        MsgRes = MsgBox("添加成功！是否继续添加？？？", MsgBoxStyle.YesNo, "公式添加成功")
        ShowReg()
        showmenu()
        SetFunc()
        SetConst()
        SetVar()
        If MsgRes = MsgBoxResult.Yes Then '继续添加
            Me.TxtAddFuncName.Text = ""
            Me.TxtAddFuncLogo.Text = ""
            Me.TxtAddFuncExpress.Text = ""
            Me.TxtAddFuncParm.Text = ""
            Me.TxtAddFuncUsed.Text = ""
        Else '取消其添加
            Rtxtresult.Visible = True
            Pnlinbut.Visible = True
            Pnladdconst.Visible = False
            PnlAddFunc.Visible = False
            txtInbut.Focus()
        End If
    End Sub
    Private Sub TxtAddFuncLogo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddFuncLogo.TextChanged
        ' Checks the typed function name against func(0, i), whose entries end in "(". An exact
        ' match disables adding, enables editing and stops. Otherwise, names starting with the
        ' typed text are gathered into ct without "(", separated by spaces.
        Dim funcname As String
        Dim ct As String
        Dim i As Integer
        funcname = TxtAddFuncLogo.Text.ToLower.Trim
        ct = ""
        ' func is walked along its second dimension. The typed name is used as a Like pattern, so
        ' an empty name matches every entry.
        For i = 0 To UBound(func, 2)
            If func(0, i) = funcname & "(" Then
                showStatus("提示信息>>>函数名" & funcname & "已存在,不可使用，请选其它的名称")
                btnFuncEdit.Enabled = True
                btnAddFunc.Enabled = False
                Return
            ElseIf func(0, i) Like funcname & "*" Then
                ct = ct & func(0, i).Replace("(", "") & " "
            End If
        Next
        ' A new name can be added. Button states change here only while LblFuncId is empty.
        If LblFuncId.Text = "" Then
            btnFuncEdit.Enabled = False
            BtnFuncMod.Enabled = False
            BtnFuncDel.Enabled = False
            btnAddFunc.Enabled = True
        End If
        ' Example: "si" with "sin(" and "sinh(" gives "sin sinh ", 9 characters, so the list is
        ' shown. A single match "ab " is only 3 long and gets the plain message instead.
        If Len(ct) > 3 Then
            showStatus("提示信息>>>与" & funcname & "的相关函数名：" & ct)
        Else
            showStatus("提示信息>>>你输入的函数名是：" & funcname)
        End If
    End Sub
    Private Sub TxtAddFuncExpress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAddFuncExpress.TextChanged
        ' The status line is updated only when Checkexpress accepts the text; a failing expression
        ' shows nothing here.
        If Checkexpress(TxtAddFuncExpress.Text) Then
            showStatus("提示信息>>>你输入的运算公式是：" & TxtAddFuncExpress.Text)
        End If
    End Sub
#End Region

#Region "自定义常量"
    '功能：初始化自定义常量的下拉列表选项
    Private Sub init_addconst()
        ' Works like init_addfunc, for constant categories with kind 1500 to 1599.
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        OpenConn()
        sql = "select title from treeviewmenu where kind >=1500 and kind<1600"
        cmd = New OleDbCommand(sql, conn)
        reader = cmd.ExecuteReader
        CmbAddConstKind.Items.Clear()
        While reader.Read()
            CmbAddConstKind.Items.Add(reader("title"))
        End While
        reader.Close()
        CloseConn()
        cmd = Nothing
        reader = Nothing
    End Sub
    '添加常量
    Private Sub btnAddConst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddConst.Click
        ' Adds one constant row to var under a category kind. The name is stored as "$" plus the
        ' lowercased code, the same key form txtAddConstLogo_TextChanged looks up in SysVar. The
        ' category lookup matches any treeviewmenu row with that title, whatever its kind range.
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim category As String = CmbAddConstKind.Text.Trim
        Dim title As String = txtAddConstname.Text.Trim
        Dim varname As String = "$" & txtAddConstLogo.Text.Trim.ToLower
        Dim varvalue As String = txtAddConstValue.Text.Trim
        Dim txt As String = txtAddConstUsed.Text
        Dim kind As Integer
        Dim reader As OleDbDataReader
        If category = "选择常量类型" OrElse title = "" OrElse varname = "$" OrElse varvalue = "" Then
            MsgBox("信息未填完整，不能添加！")
            Return
        End If
        OpenConn()
        sql = "select top 1 kind from treeviewmenu where title = ?"
        cmd = New OleDbCommand(sql, conn)
        cmd.Parameters.AddWithValue("?", category)
        reader = cmd.ExecuteReader
        ' A chosen category supplies its own kind. Otherwise a new category row titled with the
        ' typed category takes the next kind in 1500 to 1599.
        If reader.Read Then
            kind = reader("kind")
            reader.Close()
        Else
            kind = 1500  '默认自定义常量
            reader.Close()
            ' Example: with categories 1500 and 1501 present, the new category gets 1502; with
            ' none, it gets 1500 itself.
            sql = "select top 1 kind from treeviewmenu where kind>=" & kind & " and kind<=" & kind + 99 & " order by kind desc"
            cmd = New OleDbCommand(sql, conn)
            reader = cmd.ExecuteReader
            If reader.Read Then
                kind = reader("kind") + 1
            End If
            reader.Close()
            sql = "insert into treeviewmenu (title,kind) values (?," & kind & ")"
            cmd = New OleDbCommand(sql, conn)
            cmd.Parameters.AddWithValue("?", category)
            cmd.ExecuteNonQuery()
        End If
        ' The positional "?" markers take title, varname, varvalue and then txt, with kind written
        ' into the SQL.
        sql = "insert into var (title,varname,varvalue,kind,txt) values (?,?,?," & kind & ",?)"
        cmd = New OleDbCommand(sql, conn)
        cmd.Parameters.AddWithValue("?", title)
        cmd.Parameters.AddWithValue("?", varname)
        cmd.Parameters.AddWithValue("?", varvalue)
        cmd.Parameters.AddWithValue("?", txt)
        cmd.ExecuteNonQuery()
        CloseConn()
        cmd = Nothing
        reader = Nothing
        Dim MsgRes As MsgBoxResult
        MsgRes = MsgBox("添加成功！是否继续添加？？？", MsgBoxStyle.YesNo, "常量添加成功")
        ShowReg()
        showmenu()
        SetFunc()
        SetConst()
        SetVar()
        If MsgRes = MsgBoxResult.Yes Then '继续添加
            Me.txtAddConstname.Text = ""
            Me.txtAddConstLogo.Text = ""
            Me.txtAddConstUsed.Text = ""
            Me.txtAddConstValue.Text = ""
        Else '取消其添加
            ' Unlike the function panel, answering No here also clears the constant fields.
            Rtxtresult.Visible = True
            Pnlinbut.Visible = True
            Pnladdconst.Visible = False
            PnlAddFunc.Visible = False
            txtAddConstname.Text = ""
            txtAddConstValue.Text = ""
            txtAddConstLogo.Text = ""
            txtAddConstUsed.Text = ""
            txtInbut.Focus()
        End If
    End Sub

    Private Sub txtAddConstLogo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddConstLogo.TextChanged
        ' Enables editing instead of adding when "$" plus the typed name is already a key of
        ' SysVar. Each pass of the loop tests the same key, so the first pass decides. A match
        ' exits at once; otherwise the same message and button states are set on every pass, and
        ' the buttons change only while LblConstId is empty.
        Dim constname As String
        Dim i As Integer
        constname = txtAddConstLogo.Text.ToLower.Trim
        For i = 0 To SysVar.Count
            If SysVar.ContainsKey("$" & constname) Then
                showStatus("提示信息>>>常量名" & constname & "已存在,不可使用，请选其它的名称")
                btnConstEdit.Enabled = True
                btnAddConst.Enabled = False
                Exit For
            Else
                If LblConstId.Text = "" Then
                    btnConstEdit.Enabled = False
                    btnConstMod.Enabled = False
                    btnConstDel.Enabled = False
                    btnAddConst.Enabled = True
                    showStatus("提示信息>>>你正在添加常量" & constname)
                Else
                    showStatus("提示信息>>>你正在修改常量")
                End If
            End If
        Next
    End Sub

#End Region

End Class
