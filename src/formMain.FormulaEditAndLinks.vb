Imports System.net
Imports System.Data.OleDb
Imports System.Management
Imports System.Math


Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the edited function back to the treeviewmenu row whose id is in LblFuncId, then
    ''' clears the edit boxes and reloads the dependent views through ShowReg, showmenu, SetFunc,
    ''' SetConst and SetVar.
    ''' </summary>
    Private Sub BtnFuncMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFuncMod.Click
        Dim title As String
        Dim Func As String
        Dim funcname As String
        Dim forename As String
        Dim funcparm As String
        Dim i As Integer
        Dim sql As String
        Dim usage As String
        Dim cmd As System.Data.OleDb.OleDbCommand

        title = TxtAddFuncName.Text   '名称
        funcname = TxtAddFuncLogo.Text  '函数标识
        Func = TxtAddFuncExpress.Text   '公式
        funcparm = TxtAddFuncParm.Text    '函数参数
        ' All four boxes must be filled and the expression must pass checkexpress before anything
        ' is lowercased or written.
        If title = "" Or funcname = "" Or Func = "" Or funcparm = "" Then
            MsgBox("信息未填完整，不能修改！")
            Exit Sub
        End If
        If Not checkexpress(Func) Then
            MsgBox("你输入的公式不正确!请你重新检查....")
            Exit Sub
        End If
        title = title.ToLower()
        funcname = funcname.ToLower()
        Func = Func.ToLower()
        funcparm = funcparm.ToLower()
        Dim params = Split(funcparm, ",")
        Dim showname As String
        ' showname holds the name plus one comma per separator in the parameter list, with no
        ' parameter names. Example: name "f" with parameters "a,b,c" gives "f(,,)", and a single
        ' parameter gives "f()".
        showname = funcname + "("
        For i = 0 To UBound(params) - 1
            showname = showname + ","
        Next i
        showname = showname + ")"
        forename = funcname + "("
        ' Single quotes are stripped from the usage text before it is stored.
        usage = TxtAddFuncUsed.Text.Replace("'", "")
        Dim funclen As String
        ' lenname gets the character count of the lowercased name, for example 4 for "mysq".
        funclen = Len(funcname)
        '开始处理
        OpenConn()
        ' OleDb binds ? placeholders by position, not by the names given below, so the
        ' AddWithValue calls must stay in placeholder order. lenname and id are joined into the
        ' text instead. Val of an empty label gives id 0.
        sql = "update treeviewmenu set forename=?,showname=?,lenname=" & funclen & ", title=?,funcname=?,func=?,funcparm=?,txt=?  where id=" & Val(LblFuncId.Text)
        cmd = New System.Data.OleDb.OleDbCommand(sql, conn)
        cmd.Parameters.AddWithValue("@forename", forename)
        cmd.Parameters.AddWithValue("@showname", showname)
        cmd.Parameters.AddWithValue("@title", title)
        cmd.Parameters.AddWithValue("@funcname", funcname)
        cmd.Parameters.AddWithValue("@func", Func)
        cmd.Parameters.AddWithValue("@funcparm", funcparm)
        cmd.Parameters.AddWithValue("@txt", usage)
        cmd.ExecuteNonQuery()
        CloseConn()
        cmd = Nothing


        MsgBox("修改成功!")
        '清空函数的值
        TxtAddFuncName.Text = ""
        TxtAddFuncLogo.Text = ""
        TxtAddFuncParm.Text = ""
        TxtAddFuncExpress.Text = ""
        TxtAddFuncUsed.Text = ""
        LblFuncId.Text = ""
        ' The same refresh sequence follows a delete, so both edits leave the menus and lists in
        ' step with the table.
        ShowReg()
        showmenu()
        SetFunc()
        SetConst()
        SetVar()
    End Sub

    Private Sub BtnFuncDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnFuncDel.Click
        Dim sql As String
        Dim cmd As System.Data.OleDb.OleDbCommand
        OpenConn()
        ' The row is removed without confirmation, and an empty label gives id 0.
        sql = "delete from treeviewmenu where id=" & Val(LblFuncId.Text)
        cmd = New System.Data.OleDb.OleDbCommand(sql, conn)
        cmd.ExecuteNonQuery()
        CloseConn()
        cmd = Nothing

        MsgBox("删除成功!")
        '清空函数的值
        TxtAddFuncName.Text = ""
        TxtAddFuncLogo.Text = ""
        TxtAddFuncParm.Text = ""
        TxtAddFuncExpress.Text = ""
        TxtAddFuncUsed.Text = ""
        LblFuncId.Text = ""
        ShowReg()
        showmenu()
        SetFunc()
        SetConst()
        SetVar()
    End Sub

    Private Sub Btnshowhelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btnshowhelp.Click
        ' Turning help off also calls showresult. Turning it on only flips the flag and the
        ' caption.
        If ishelp Then
            Btnshowhelp.Text = "开启帮助"
            ishelp = False
            showresult()
        Else
            Btnshowhelp.Text = "关闭帮助"
            ishelp = True
        End If

    End Sub

    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        ' Each link handler hands its address to Process.Start, which opens it with the system
        ' default handler.
        System.Diagnostics.Process.Start("http://shareware.skycn.com/orderform.php?purtype=unreg&soft_id=YOUR_SOFT_ID")
    End Sub


    Private Sub LinkLabelhj_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabelhj.Click
        System.Diagnostics.Process.Start("http://www.pcsoft.com.cn/Order/form_set_order.aspx?CardID=YOUR_CARD_ID")
    End Sub

    Private Sub LinkLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel2.Click
        System.Diagnostics.Process.Start("http://www.softreg.com.cn/shareware_view.asp?id=/YOUR_SOFTWARE_ID/#regform")
    End Sub

    Private Sub LinkLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel3.Click
        System.Diagnostics.Process.Start("http://www.sharebank.com.cn/soft/softbuy.php?soid=YOUR_SOFT_ID&type=show")
    End Sub

    Private Sub url_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles url.Click
        System.Diagnostics.Process.Start("http://www.mathtool.example/mathtool/")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' TxtReg1 text is appended to the query string as is, with no encoding.
        System.Diagnostics.Process.Start("http://www.mathtool.example/mathtool/jion.asp?code=" & TxtReg1.Text)
    End Sub


End Class
