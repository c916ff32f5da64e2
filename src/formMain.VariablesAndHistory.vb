' Keeps user variables in the var table (kind 6) through the shared conn, mirrored in the Var
' collection, the space-separated name list variable, child nodes of tree node 6 and CmbDeop.
' SetVar reloads all of them from the table, addvar, removevar and delallvar change one or all
' rows, and showvar redraws the tree and combo from variable and Var. Calculation text collects in
' result. SaveResultTemp writes the result box to dll/result.dat, SaveResult moves that text into
' the result table and deletes the file, and CheckResult offers to recover the text when the file
' is still there. The input box handler tidies spacing, then sends finished entries to dodata and
' records them in done.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    '设置参数
    Private Sub SetVar()
        ' Tree nodes, Var and the name list are all emptied first, so rows deleted from the table
        ' leave nothing stale behind after the reload.
        Tv1.Nodes(6).Nodes.Clear()      '清除节点
        Var.Clear()                       '删除所有参数
        Dim vname As String
        Dim value As String
        variable = ""
        OpenConn()
        Dim cmd As OleDbCommand
        Dim sql As String
        ' Ordering by addtime keeps the name list, and so the tree, in creation order.
        sql = "select varname,varvalue from var where kind=6 order by addtime"
        cmd = New OleDbCommand(sql, conn)
        Dim dr As OleDbDataReader
        dr = cmd.ExecuteReader
        Dim item As Integer
        While dr.Read()
            vname = dr("varname")
            value = dr("varvalue")
            '参数统计
            variable &= vname & " "
            ' A value holding a comma or semicolon is a matrix: semicolons split rows and commas
            ' split columns, for example "1,2;3,4,5".
            If value Like "*[,;]*" Then
                '-----------处理多维数组-------------------------------
                Dim a1 = Split(value, ";")                            '数组1
                Dim a As Object
                a = Split(a1(0), ",") '数组2
                Dim m, n As Integer
                Dim i, j As Integer
                Dim tempmatrix(,) As Decimal
                ' For "1,2;3,4,5", m = 1 and the first row gives n = 1, so the array starts as 2
                ' by 2.
                m = UBound(a1)
                n = UBound(a)
                ReDim tempmatrix(m, n)
                For i = 0 To m
                    a = Split(a1(i), ",") '数组2
                    ' A longer row widens every row; ReDim Preserve may change only the last
                    ' dimension, which is the one grown here. In the example row 1 makes n = 2, so
                    ' the result is [[1,2,0],[3,4,5]], and cells a short row lacks stay 0.
                    If UBound(a) > n Then
                        n = UBound(a)
                        ReDim Preserve tempmatrix(m, n)
                    End If
                    For j = 0 To UBound(a)
                        ' Val reads the leading number of each cell; text that is not a number
                        ' gives 0.
                        tempmatrix(i, j) = Val(a(j))
                    Next
                Next
                Var.Add(vname, tempmatrix)
            Else
                Var.Add(vname, Val(value))
            End If
            item += 1
        End While
        dr.Close()
        cmd = Nothing
        dr = Nothing
        CloseConn()
        ' item counts the rows loaded and is shown against doconst.
        SpCvar.Text = item & "/" & doconst
        showvar()
    End Sub

    '检查上次计算是否正常关闭的
    Private Sub CheckResult()
        ' The file exists only while results have not been saved, because SaveResult deletes it
        ' after storing them.
        If File.Exists("dll/result.dat") Then
            ' Mono's LoadFile reads UnicodePlainText as single bytes.
            Rtxtresult.Text = File.ReadAllText("dll/result.dat", System.Text.Encoding.Unicode)
            ' Style 4 shows Yes and No buttons. On No the file stays, so the same question comes
            ' back at the next check.
            If MsgBox("由于断电或其它意外原因，导致上次计算意外中止，本系统临时为你保存了上次的计算结果！" & vbCrLf & _
                   "如果你需要这些结果，请你点击是保存到磁盘，否则将永远丢失！", 4) = vbYes Then
                ' The recovered text becomes result, and since the file still exists SaveResult
                ' stores it and deletes the file.
                result = Rtxtresult.Text
                SaveResult()
            End If
        End If
    End Sub

    '添加变量
    Private Sub addvar(ByVal varname As String, ByVal value As String)
        OpenConn()
        ' Lines become rows separated by ";" and space runs become single commas, so "1  2" on one
        ' line and "3 4" on the next are stored as "1,2;3,4", the form SetVar parses.
        value = value.Trim
        value = value.Replace(vbCrLf, ";")
        value = value.Replace("    ", " ")
        value = value.Replace("   ", " ")
        value = value.Replace("  ", " ")
        value = value.Replace(" ", ",")
        Dim Strsql As String

        Dim sql As String
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        ' Looking the name up first keeps one kind-6 row per name when values are written here: an
        ' existing row is updated and a new name is inserted.
        sql = "select id from var where varname=? and kind=6"
        cmd = New OleDbCommand(sql, conn)
        cmd.Parameters.Add(New OleDbParameter("@varname", varname))
        dr = cmd.ExecuteReader
        If dr.Read() Then
            Strsql = "update var set varvalue =? where id=" & dr("id")
            cmd = New OleDbCommand(Strsql, conn)
            cmd.Parameters.Add(New OleDbParameter("@varvalue", value))
        Else
            Strsql = "insert into var (varname,varvalue,kind) values (?, ?,6)"
            cmd = New OleDbCommand(Strsql, conn)
            cmd.Parameters.Add(New OleDbParameter("@varname", varname))
            cmd.Parameters.Add(New OleDbParameter("@varvalue", value))
        End If
        ' The reader must be closed before the same connection runs the update or insert.
        dr.Close()
        cmd.ExecuteNonQuery()
        cmd = Nothing
        dr = Nothing
        CloseConn()
        ' Only the table changes here. Var and variable are left as they were, so showvar lists a
        ' new name only after SetVar has reloaded it.
        showvar()
    End Sub

    '删除变量
    Private Sub removevar(ByVal value As String)
        result &= vbCrLf & ">>>　删除变量"
        If Var.ContainsKey(value) Then
            ' Padding both ends with spaces lets only whole names match. Removing "a" from "a ab"
            ' gives " ab ", not " b".
            variable = (" " & variable & " ").Replace(" " & value & " ", " ")
            OpenConn()
            Dim strsql As String
            Dim cmd As OleDbCommand
            strsql = "DELETE FROM var where varname=? and kind=6"
            cmd = New OleDbCommand(strsql, conn)
            cmd.Parameters.Add(New OleDbParameter("@varname", value))
            cmd.ExecuteNonQuery()
            CloseConn()
            cmd = Nothing
            Var.Remove(value)
            result &= vbCrLf & "删除变量　" & value & "　成功！！！"
            showvar()
        Else
            result &= vbCrLf & "删除变量　" & value & "　失败！！！原因：此变量不存在"

        End If
        ' The log line is shown whether or not the name existed.
        showresult()
    End Sub

    '显示参数
    Private Sub showvar()
        ' With an empty name list the tree and combo are left untouched, so callers that empty
        ' everything clear them first.
        If Not variable = "" Then
            Tv1.Nodes(6).Nodes.Clear()
            CmbDeop.Items.Clear()
            variable = variable.Trim
            variable = variable.Replace("   ", " ")
            variable = variable.Replace("  ", " ")
            Dim itemc As Object
            Dim itemv As Object
            Dim itemd As Object
            Dim i As Integer
            itemc = variable.Split(" "c)
            For i = 0 To UBound(itemc)
                ' Only names present in Var get a tree node.
                If Var.ContainsKey(itemc(i)) Then
                    itemv = Var.Item(itemc(i))
                    ' The value is turned back to text and normalized the same way as in addvar,
                    ' so the node text matches what the table holds.
                    itemv = MatrixToString(itemv)
                    itemv = itemv.trim()
                    itemv = itemv.replace(vbCrLf, ";")
                    itemv = itemv.replace("    ", " ")
                    itemv = itemv.replace("   ", " ")
                    itemv = itemv.replace("  ", " ")
                    itemv = itemv.replace(" ", ",")
                    Tv1.Nodes(6).Nodes.Add(itemc(i) & "=" & itemv)
                    ' Only matrices with at least four elements go to CmbDeop. "1,2;3,4" flattens
                    ' to 4 items and is added, while "1,2,3" has 3 and is not.
                    If itemv Like "*[,;]*" Then
                        itemd = itemv.replace(";", ",").split(",")
                        If UBound(itemd) > 2 Then
                            CmbDeop.Items.Add(itemc(i) & "=" & itemv)
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    '清除历史计算次数
    Private Sub clearvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearvar.Click
        ' Clears the entry history and the counter shown next to it.
        done.Clear()
        donum = 0
        count.Text = 0
    End Sub

    '删除所有数据
    Private Sub delallvar()
        ' Style 1 gives OK and Cancel, and 2 is the Cancel answer, so only OK goes on to delete.
        If MsgBox("真的要删除所有数据吗？此操作将不可恢复!", 1, "删除提示") = 2 Then
            Exit Sub
        End If
        variable = ""
        Var.Clear()
        result &= vbCrLf & ">>>　删除数据"
        result &= vbCrLf & "成功删除了所有数据!!!"
        showresult()
        Tv1.Nodes(6).Nodes.Clear()
        CmbDeop.Items.Clear()
        OpenConn()
        Dim strsql As String
        Dim cmd As OleDbCommand
        strsql = "delete from var where kind=6"
        cmd = New OleDbCommand(strsql, conn)
        cmd.ExecuteNonQuery()
        cmd = Nothing
        CloseConn()
        ' The name list is empty by now, so this call leaves the already cleared tree and combo as
        ' they are.
        showvar()
    End Sub

    '为了兼容以前的doevents程序
    Private Sub doevents(ByVal str As String)
        ' The text is matched against a menu entry's title or function name. If none has a
        ' showname, it is matched against the built-in constants.
        If str = "" Then Exit Sub
        OpenConn()
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim i As Integer
        Dim dr As OleDbDataReader
        sql = "select showname from treeviewmenu where len(showname)>0 and (title=? or funcname=?)"
        cmd = New OleDbCommand(sql, conn)
        cmd.Parameters.Add(New OleDbParameter("@title", str))
        cmd.Parameters.Add(New OleDbParameter("@funcname", str))
        dr = cmd.ExecuteReader
        If dr.Read() Then
            addmsg(dr("showname"))
            '显示内部函数
        Else
            ' Column i of VarConst holds a name in row 0 and its text in row 1, and the first
            ' exact name match is added.
            For i = 0 To UBound(VarConst, 2) '搜索内部常量,不管是用函数名还是用函数说明入口都空行.
                If str = VarConst(0, i) Then
                    addmsg(VarConst(1, i))
                    Exit For
                End If
            Next
        End If
        dr.Close()
        cmd = Nothing
        CloseConn()
    End Sub

    '计算结果
    Private Sub SaveResult()
        ' An empty session has nothing to store, and the temporary file is then left in place.
        If result = "" Then Exit Sub
        ' Without the file the results were already saved, so repeated calls report that instead
        ' of writing twice.
        If File.Exists("dll/result.dat") Then
            OpenConn()
            Dim sql As String
            Dim cmd As OleDbCommand
            sql = "select top 1  id,result,addtime from result order by id desc"
            cmd = New OleDbCommand(sql, conn)
            Dim dr As OleDbDataReader
            dr = cmd.ExecuteReader
            Dim txt1, txt2 As String
            If dr.Read() Then
                ' The same-day test compares the dates alone.
                If CType(dr("addtime"), Date).Date = Today Then
                    txt1 = CType(dr("result"), String)
                    ' If the session text already begins with today's stored text, the full text
                    ' replaces today's row. Otherwise it is appended to today's row.
                    sql = "update  result set result =? where id=" & dr("id")
                    ' When today's row holds "A", a session text "AB" replaces it with "AB", while
                    ' a session text "C" makes the row "AC".
                    If result.StartsWith(txt1) Then
                        txt2 = result
                    Else
                        txt2 = txt1 & result
                    End If
                Else
                    txt2 = result
                    sql = "insert into result (result) values (?)"
                End If
                dr.Close()
                cmd = New OleDbCommand(sql, conn)
                cmd.Parameters.Add(New OleDbParameter("@result", txt2))
                cmd.ExecuteNonQuery()
            Else
                txt2 = result
                sql = "insert into result (result) values (?)"
                dr.Close()
                cmd = New OleDbCommand(sql, conn)
                cmd.Parameters.Add(New OleDbParameter("@result", txt2))
                cmd.ExecuteNonQuery()
            End If
            cmd = Nothing
            CloseConn()
            ' Deleting the file marks the session as saved for the next SaveResult call and for
            ' CheckResult.
            File.Delete("dll/result.dat")
            showStatus("计算结果保存成功!")
        Else
            showStatus("结果已经保存过了!")
        End If
    End Sub

    '调出历史计算结果
    Private Sub showhistory()
        OpenConn()
        Dim sql As String
        Dim cmd As OleDbCommand
        ' Every stored result is joined oldest first, each under a banner with its time.
        sql = "select  result,addtime from result order by addtime"
        cmd = New OleDbCommand(sql, conn)
        Dim dr As OleDbDataReader
        Dim str As String
        dr = cmd.ExecuteReader
        While dr.Read()
            str &= vbCrLf & vbCrLf & "******************************************************************"
            str &= vbCrLf & dr("addtime")
            str &= vbCrLf & "******************************************************************"
            str &= vbCrLf & vbCrLf & dr("result")
        End While
        ' str stays Nothing when there are no rows, and Nothing equals "" in this comparison, so
        ' the message box appears.
        If Not str = "" Then
            Rtxtresult.Text = str
        Else
            MsgBox("暂无计算结果!")
        End If
        dr.Close()
        cmd = Nothing
        CloseConn()
    End Sub

    '清除历史计算结果
    Private Sub clearhistory()
        OpenConn()
        Dim strsql As String
        Dim cmd As OleDbCommand
        ' Removes every stored result row, whatever its day.
        strsql = "delete from result"
        cmd = New OleDbCommand(strsql, conn)
        cmd.ExecuteNonQuery()
        cmd = Nothing
        CloseConn()
        MsgBox("历史记录清删成功!!")
    End Sub

    '临时保存计算结果
    Private Sub SaveResultTemp()
        ' Written as Unicode plain text, the encoding CheckResult uses to read it back.
        Rtxtresult.SaveFile("dll/result.dat", RichTextBoxStreamType.UnicodePlainText)
    End Sub

    '时间组件
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        sptime.Text = Now()
    End Sub

    '检查输入
    Private Sub txtInbut_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInbut.TextChanged
        ' Any typing brings back the main input and result view and hides the help, image and add
        ' panels.
        Lblhelp.Visible = False
        PnlImg.Visible = False
        Pnladdconst.Visible = False
        PnlAddFunc.Visible = False
        PnlMain.Visible = True
        Rtxtresult.Visible = True
        Pnlinbut.Visible = True
        Dim str As String
        ' Mono's TextBox ends a line typed with Enter in vbLf alone, Windows' in vbCrLf.
        str = txtInbut.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        If str = "" Then
            showStatus("状态信息>>>等待输入信息....")
        Else
            showStatus("状态信息>>>正在输入信息...." & str)
        End If
        ' Setting Text below raises TextChanged again, and that pass goes on with the tidied text.
        ' This test stops the repeat once no pattern is left, and each pass only shortens the text.
        If str Like "* ,*" OrElse str Like "* ;*" OrElse str Like "*  *" OrElse str Like "*, *" OrElse str Like "*; *" OrElse str Like "*= *" OrElse str Like "*=;*" OrElse str Like "*=,*" OrElse str Like "* =*" OrElse str Like "*,=*" OrElse str Like "*;=*" OrElse str Like "*+ *" OrElse str Like "*- *" OrElse str Like "*/ *" OrElse str Like "* ~*" OrElse str Like "*& *" OrElse str Like "* +*" OrElse str Like "* /*" OrElse str Like "* ^*" OrElse str Like "* &*" Then
            ' The replacements work in order on one pass. "1 , 2" becomes "1, 2" and then "1,2",
            ' and "a=;1" becomes "a=1".
            str = str.Replace(" ,", ",")
            str = str.Replace(" ;", ";")
            str = str.Replace("  ", " ")
            str = str.Replace(", ", ",")
            str = str.Replace("; ", ";")
            str = str.Replace("= ", "=")
            str = str.Replace("=;", "=")
            str = str.Replace("=,", "=")
            str = str.Replace(" =", "=")
            str = str.Replace(",=", "=")
            str = str.Replace(";=", "=")
            str = str.Replace(" +", "+")
            str = str.Replace(" /", "/")
            str = str.Replace(" ^", "^")
            str = str.Replace(" &", "&")
            str = str.Replace("+ ", "+")
            str = str.Replace("- ", "-")
            str = str.Replace("/ ", "/")
            str = str.Replace(" ~", "~")
            str = str.Replace("& ", "&")
            txtInbut.Text = str
            ' Appending nothing puts the caret at the end of the newly set text, so typing carries
            ' on where it was.
            txtInbut.AppendText("")
            txtInbut.Focus()
            ' The pass raised by setting Text has handled the tidied text.
            Return
        End If
        Select Case mode
            Case 0
                ' And evaluates both calls, so Showhelp runs even when Checkexpress returns False.
                ' Nothing happens until the text ends with Enter.
                If Checkexpress(str) And Showhelp(str) Then
                    If str.EndsWith(vbCrLf) Then
                        ' Text with a separator may be a matrix typed over several lines, so it
                        ' runs only after a blank line. Other text runs on the first Enter.
                        If str Like "*[,; ]*" Then
                            If str.EndsWith(vbCrLf & vbCrLf) Then
                                str = str.Trim
                                ' For "1 2", then "3 4", then a blank line, trimming and this
                                ' replacement give "1,2" and "3,4" on two lines. The log line
                                ' joins the lines with ";".
                                str = str.Replace(" ", ",")
                                If Not str = "" Then
                                    result &= vbCrLf & ">>>　" & txtInbut.Text.Trim.Replace(vbCrLf, ";")
                                    dodata(str)
                                    done.Add(str.Trim)
                                    ' The counter reads position/total, and donum points at the
                                    ' newest entry.
                                    count.Text = done.Count & "/" & done.Count
                                    donum = done.Count
                                    txtInbut.Clear()
                                End If
                            End If
                        Else
                            str = str.Trim
                            str = str.Replace(" ", ",")
                            If Not str = "" Then
                                result &= vbCrLf & ">>>　" & txtInbut.Text.Trim
                                dodata(str)
                                done.Add(str.Trim)
                                count.Text = done.Count & "/" & done.Count
                                donum = done.Count
                                txtInbut.Clear()
                            End If
                        End If
                    End If
                End If
            Case 1
                ' Mode 1 waits for a blank line, stores the whole block as one history entry and
                ' sends each line to dodata separately.
                If str.EndsWith(vbCrLf & vbCrLf) Then
                    str = str.Trim
                    done.Add(str.Trim)
                    count.Text = done.Count & "/" & done.Count
                    donum = done.Count
                    Dim strArr
                    strArr = Split(str, vbCrLf)
                    result &= vbCrLf & ">>>　" & txtInbut.Text.Trim.Replace(vbCrLf, " ： ")
                    Dim i As Integer
                    For i = 0 To UBound(strArr)
                        dodata(strArr(i))
                    Next
                    txtInbut.Clear()
                End If
        End Select


    End Sub

End Class
