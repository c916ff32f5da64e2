' Fits forecast curves to a number series, draws them, and edits the constants and user functions
' kept in the database. Choosing an entry in CmbDeop runs Forecast for each curve model and lists
' the usable formulas in ClbDeop. Btndeop then draws each checked formula through DrawForecast,
' which draws the curve and then calls itself with dataOnly True to lay the original values over
' it in red. All drawing goes straight onto Pic's screen surface, not a stored bitmap. In the
' editors, the Edit buttons load one row and put its id in LblConstId or LblFuncId, whose
' TextChanged handlers enable Modify and Delete for that row.
Imports System.Math
Imports System.Management
Imports System.Text
Partial Public Class formMain
    Inherits System.Windows.Forms.Form


    '*******************************************************************
    '成员函数：曲线预测选择处理函数
    '函数意义：选择相应的曲线
    '********************************************************************
    Private Sub CmbDeop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbDeop.SelectedIndexChanged
        Dim express As String
        Dim k As Integer
        Dim g As Graphics
        ' Curve model names, each passed to Forecast in turn.
        Dim kk As String = "gm,line,conic,cube,log,pexp,hyp,rpexp,power,spow,respow,exp,rexp" '曲线预测分
        ' 型 a向量
        Dim kkz As Object = Split(kk, ",")
        express = CmbDeop.Text
        ' The text must contain "=": kz(0) is the part before it and kz(1) the number list after
        ' it.
        Dim kz As Object = Split(express, "=", , 0) 'kz是一个数组，将express的表达式解析为数组储存
        ClbDeop.Items.Clear()
        For k = 0 To UBound(kkz)
            express = Forecast(kkz(k), kz(0), "", True)
            ' A formula is listed only if it is non-empty, is not a bare number and contains no
            ' NaN.
            If express <> "" And Not IsNumeric(express) And Not express Like "*NaN*" Then
                ClbDeop.Items.Add(express)
                ' Turns the separators into commas: for "1;  2" the semicolon becomes a third
                ' space, the three spaces shrink to one, and the result is "1,2".
                kz(1) = kz(1).replace(";", " ")
                kz(1) = kz(1).Replace("    ", " ")
                kz(1) = kz(1).Replace("   ", " ")
                kz(1) = kz(1).Replace("  ", " ")
                kz(1) = kz(1).Replace(" ", ",")
                Dim kz1 As Object = kz(1).split(",")
                TxtXS.Text = 1
                ' The x range runs from 1 to the last data index plus HowMany, e.g. 5 values and
                ' HowMany 3 give 4 + 3 = 7.
                TxtXE.Text = UBound(kz1) + HowMany
            End If
        Next
        ' Clears the picture, since any curves on it belong to the previous series.
        g = Me.Pic.CreateGraphics
        g.Clear(Color.White)
        g.Dispose()
    End Sub

    '*************************************************************************
    '成员函数：按钮开始描绘函数
    '函数意义：描绘所选的曲函数
    '**************************************************************************
    Private Sub Btndeop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btndeop.Click
        Dim i As Integer
        ShowReg()
        For i = 0 To ClbDeop.Items.Count - 1
            ' dataOnly is False here, so each call also redraws the original data on top of its
            ' curve.
            If ClbDeop.GetItemChecked(i) Then DrawForecast(ClbDeop.Items(i), False)
        Next
    End Sub

    '****************************************************************************
    '成员函数：DrawForecast
    '函数意义：进行所选函数的描绘
    '****************************************************************************
    Private Sub DrawForecast(ByVal curve As String, ByVal dataOnly As Boolean)
        ' curve为具体 的曲线描述
        Dim SB As New SolidBrush(Color.Red)
        ' b ends up as the mean of the values and divides every y value, and a is the horizontal
        ' shrink factor, both starting at 1.
        Dim b, a As Single
        Dim stX, stY As Integer
        Dim g As Graphics
        ' Object, so an error text from GetResult reaches the IsNumeric checks.
        Dim ya, yb
        b = 1 'X方向缩小的倍数，可给予参数化
        a = 1
        Dim P As New Pen(Color.Gray, Int(cmbbs.Text))
        ' Adding 101 keeps the scale factors positive, e.g. NumX 99 with a 600-pixel-high Pic
        ' gives stX 200 and py = 200 * 600 / 1200 = 100 pixels per step.
        stX = System.Convert.ToInt32(NumX.Value + 101)
        stY = System.Convert.ToInt32(NumY.Value + 101)
        g = Me.Pic.CreateGraphics()
        Dim Ptx, Pty As Single
        Dim Pthy As Single = Pic.Width
        Dim hy As Single = Pic.Height
        Dim expstr As String
        Dim howm As String
        Dim py As Single   '每一计算单位在图形中表示的 数值
        Dim sa As Single
        ' expstr is the first t value to evaluate.
        expstr = 1
        howm = HowMany
        py = stX * hy / 1200
        sa = stY * hy / 200
        showStatus("状态信息>>>正在描绘图像，请稍后。。。")
        g.DrawLine(P, 50, hy - 50, Pthy - 50, hy - 50) '绘制横坐标
        g.DrawLine(P, 50, 50, 50, hy - 50) '绘制纵坐标

        Dim k As Object
        Dim kz As Object

        k = CmbDeop.Text

        kz = Split(k, "=", , 0)
        '存储函数的定义域

        k = kz(1).replace(";", " ")
        k = k.replace("    ", " ")
        k = k.replace("   ", " ")
        k = k.replace("  ", " ")
        k = k.replace(" ", ",")
        k = k.Split(",")
        P.Color = Color.Red

        Dim bk As Object = k

        ' kkx starts at the first value and becomes the minimum of the series.
        Dim kkx As Single = bk(0)
        Dim TD As Integer
        Dim sxd As Integer
        Dim jdn As Integer
        Dim yl As Single

        ' 求出一个最小的数值
        sxd = 0
        jdn = UBound(k)
        For TD = sxd To jdn
            yl = yl + k(TD)
            If kkx > k(TD) Then
                kkx = k(TD)
            End If
        Next
        ' After the loop TD is one past UBound, i.e. the count, so for 2, 4, 6 the sum 12 gives b
        ' = 4.
        b = yl / TD
        If UBound(k) * py > Pthy Then
            ' If the series is wider than the picture, x is compressed, e.g. 10 steps of 100
            ' pixels in 500 pixels gives a = 2.5.
            a = (UBound(k) * py) / Pthy + 0.5
        End If

        ' k is reused here as the vertical offset typed into TxtYmv.
        k = Val(TxtYmv.Text)
        ' This shift puts the minimum value (with offset 0) at hy - 100, 50 pixels above the x
        ' axis drawn at hy - 50.
        kkx = kkx * sa / b - 50
        ' howm becomes the last t to evaluate, e.g. 3 values and HowMany 2 give 5, and the segment
        ' from it reaches t = 6.
        howm = CDbl(howm) + TD
        If dataOnly Then
            ' Joins each value to the next, labelling the value at the left margin and its 1-based
            ' index under the axis.
            For TD = 0 To UBound(bk) - 1
                sxd = TD + 1
                Ptx = 50 + ((TD + Val(TxtXmv.Text)) * py) / a
                Pty = 50 + ((sxd + Val(TxtXmv.Text)) * py) / a
                ya = (hy - 50) - ((bk(TD) + k) * sa / b) + kkx
                yb = (hy - 50) - ((bk(sxd) + k) * sa / b) + kkx
                g.DrawLine(P, Ptx, CSng(ya), Pty, CSng(yb))
                g.DrawString(bk(TD), New Font("Times New Roman", 8), SB, 10, ya - 5)
                g.DrawString(sxd, New Font("Times New Roman", 8), SB, Ptx, hy - 40)
            Next TD
            ' After the loop TD is UBound(bk), so the last value gets its label here.
            g.DrawString(bk(TD), New Font("Times New Roman", 8), SB, 10, yb - 5)
            g.DrawString(sxd, New Font("Times New Roman", 8), SB, Pty, hy - 40)
            g.DrawString("红色为原数据及曲线图", New Font("Times New Roman", 8), SB, 50, 10)
        Else
            ' Probes the formula at t = 1, and a non-numeric result stops before anything else is
            ' drawn.
            kz = SetValue(expstr)
            kz = curve.Replace("t", kz)
            ya = GetResult(kz)
            If Not IsNumeric(ya) Then
                MsgBox("此曲线无法绘图！", , "绘图错误!!!")
                Exit Sub
            End If
            P.Color = SelectColor.Color
            SB.Color = SelectColor.Color
            '把函数f（x）的定义域给放到k数组中，逐个逐个进行计算，然后经计算结果直接带入，得到其f（x）的x位置值，f(x),
            '实现曲线的描绘
            Dim first As Integer = CInt(expstr), last As Integer = CInt(howm)
            ' Each step draws a segment from t to t + 1, both computed by substituting into every
            ' "t" of the formula.
            For TD = first To last 'expstr From 1 to howm  
                sxd = TD + 1
                ' Subtracting py puts t = 1 at the same x as data index 0 in the dataOnly
                ' branch, so predicted point t matches original value t - 1.
                Ptx = 50 + ((TD + Val(TxtXmv.Text)) * py - py) / a
                Pty = 50 + ((sxd + Val(TxtXmv.Text)) * py - py) / a
                kz = SetValue(TD)
                kz = curve.Replace("t", kz) '曲线
                ya = GetResult(kz)
                kz = SetValue(sxd)
                kz = curve.Replace("t", kz) '预测第N+1个数据
                yb = GetResult(kz)
                If CHBMsg.Checked Then
                    ' Value labels use the same vertical mapping as the lines, shifted 5 pixels
                    ' up.
                    g.DrawString(ya, New Font("Times New Roman", 8), SB, 50, (hy - 55) - ((ya + k) * sa / b) + kkx)
                    g.DrawString(yb, New Font("Times New Roman", 8), SB, 50, (hy - 55) - ((yb + k) * sa / b) + kkx)
                    g.DrawString(TD, New Font("Times New Roman", 8), SB, Ptx, hy - 40)
                End If
                ' A segment is drawn only when both ends evaluate to numbers, so gaps appear where
                ' the formula fails.
                If IsNumeric(ya) And IsNumeric(yb) Then
                    ya = (hy - 50) - ((ya + k) * sa / b) + kkx
                    yb = (hy - 50) - ((yb + k) * sa / b) + kkx
                    g.DrawLine(P, Ptx, CSng(ya), Pty, CSng(yb))
                End If
            Next TD
            If CHBMsg.Checked Then
                g.DrawString(TD, New Font("Times New Roman", 8), SB, Pty, hy - 40)
                ' Keeps the formula label inside a fixed range around the last point.
                If Ptx > Pthy * 2 - 80 Then Ptx = Pthy * 2 - 90
                If ya < 0 Then ya = 30
                If ya > hy * 2 - 30 Then ya = hy * 2 - 30
                g.DrawString("其他色为预测数据及曲线图", New Font("Times New Roman", 8), SB, 200, 10)
                ' The formula is shown without "$" and "*" markers.
                g.DrawString("y=" & curve.Replace("$", "").Replace("*", ""), New Font("Times New Roman", 8), SB, Ptx, ya)
            End If
            ' The dataOnly branch does not call back, so this recursion is one level deep.
            DrawForecast(CmbDeop.Text, True)
        End If
        showStatus("状态信息>>>图像描绘完成!!!")
    End Sub

    '*************************************************************************
    '成员函数：BtnRegClose_Click
    '函数意义：隐藏PnlReg面板
    '**************************************************************************
    Private Sub BtnRegClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRegClose.Click
        Me.PnlReg.Visible = False
    End Sub

    '*************************************************************************
    '成员函数：BtnSaveImg_Click
    '函数意义：保存曲线图像
    '**************************************************************************
    Private Sub BtnSaveImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSaveImg.Click
        Dim g As Graphics       ' 图像句柄
        Dim bmp As Bitmap = New Bitmap(Pic.Width, Pic.Height) ' 图像的长宽同窗口的长宽
        g = Graphics.FromImage(bmp)
        ' The curves are drawn straight onto the screen, so the picture is taken from there
        ' before the dialog covers it.
        g.CopyFromScreen(Pic.PointToScreen(Point.Empty), Point.Empty, Pic.Size)
        If SFDimg.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' An existing file is never overwritten, and the user must pick another name.
        If System.IO.File.Exists(SFDimg.FileName) Then
            MsgBox("此文件已存在！请另选别的名字！")
            Exit Sub
        End If
        bmp.Save(SFDimg.FileName)
        g.Dispose()
        g = Nothing
        bmp = Nothing
    End Sub
    Private Sub btnConstEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConstEdit.Click
        Call OpenConn()
        Dim sqlstr As String
        Dim cmd As OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        '*********************************************************************************************************************
        '在Acess中的常数表或变量表中，所有变量或常数都是以 $开头，如：$sqrt2 , $π等等，这样做的目的是在执行计算表达式时
        '加速常数或变量的查找速度，因为表中的常数及变量都已进行了排序，所以加速了计算速度。
        '*********************************************************************************************************************
        sqlstr = "select id,title,varvalue,txt from var where varname=? and kind >=1500 and kind<1600"
        cmd = New OleDb.OleDbCommand(sqlstr, conn)
        ' Constant logos are stored lowercase with a leading "$", and kind 1500 to 1599 limits the
        ' search to constants.
        cmd.Parameters.AddWithValue("@varname", "$" + txtAddConstLogo.Text.Trim.ToLower)
        dr = cmd.ExecuteReader
        ' Only the first matching row is loaded, and with no match the fields keep their current
        ' text.
        If dr.Read Then
            txtAddConstname.Text = dr("title")
            txtAddConstValue.Text = dr("varvalue")
            txtAddConstUsed.Text = dr("txt")
            LblConstId.Text = dr("id")
        End If
        dr.Close()
        Call CloseConn()
        cmd = Nothing
        dr = Nothing
    End Sub

    Private Sub btnConstMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConstMod.Click
        Dim Sqlstr As String
        Dim oledbcmd As OleDb.OleDbCommand
        Dim constName, constLogo, constValue, constUsed As String
        constName = txtAddConstname.Text.Trim
        constLogo = "$" + txtAddConstLogo.Text.Trim.ToLower
        constValue = txtAddConstValue.Text.Trim
        constUsed = txtAddConstUsed.Text
        Call OpenConn()
        ' LblConstId holds the row that 编辑 loaded; 修改 is offered only while it does.
        Sqlstr = "update var set title=?,varname=?,varvalue=?,txt=?  where id=" + CStr(Val(LblConstId.Text))
        oledbcmd = New OleDb.OleDbCommand(Sqlstr, conn)
        oledbcmd.Parameters.AddWithValue("@title", constName)
        oledbcmd.Parameters.AddWithValue("@varname", constLogo)
        oledbcmd.Parameters.AddWithValue("@varvalue", constValue)
        oledbcmd.Parameters.AddWithValue("@txt", constUsed)
        oledbcmd.ExecuteNonQuery()
        Call CloseConn()
        oledbcmd = Nothing
        MsgBox("修改成功!")
        txtAddConstname.Text = ""
        txtAddConstValue.Text = ""
        txtAddConstUsed.Text = ""
        LblConstId.Text = ""
        txtAddConstLogo.Text = ""
        ' Reloads the menus and the function, constant and variable lists so the change takes
        ' effect at once.
        Call ShowReg()
        Call showmenu()
        Call SetFunc()
        Call SetConst()
        Call SetVar()
    End Sub

    Private Sub btnConstDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConstDel.Click
        Dim sqlstr As String
        Dim oledbcmd As OleDb.OleDbCommand
        Call OpenConn()
        ' Deletes the loaded row without asking for confirmation.
        sqlstr = "delete from var where id=" + CStr(Val(LblConstId.Text))
        oledbcmd = New OleDb.OleDbCommand(sqlstr, conn)
        oledbcmd.ExecuteNonQuery()
        Call CloseConn()
        oledbcmd = Nothing
        MsgBox("删除成功!")
        ' Clearing LblConstId disables Modify and Delete through its TextChanged handler.
        txtAddConstname.Text = ""
        txtAddConstValue.Text = ""
        txtAddConstUsed.Text = ""
        LblConstId.Text = ""
        txtAddConstLogo.Text = ""
        Call ShowReg()
        Call showmenu()
        Call SetFunc()
        Call SetConst()
        Call SetVar()
    End Sub

    ''' <summary>
    ''' Clearing LblConstId also disables Modify and Delete.
    ''' </summary>
    Private Sub BtnConstClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConstClear.Click
        txtAddConstname.Text = ""
        txtAddConstValue.Text = ""
        txtAddConstUsed.Text = ""
        LblConstId.Text = ""
        txtAddConstLogo.Text = ""
    End Sub

    Private Sub btnFuncEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFuncEdit.Click
        Call OpenConn()
        Dim sqlstr As String
        Dim cmd As OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        ' Function logos are matched as typed, with no "$" and no lowercasing, within kind 140000
        ' to 150000 inclusive.
        sqlstr = "select top 1 id,title,funcname,func,funcparm,txt from treeviewmenu where funcname=? and kind >=140000 and kind<=150000"
        cmd = New OleDb.OleDbCommand(sqlstr, conn)
        cmd.Parameters.AddWithValue("@funcname", TxtAddFuncLogo.Text.Trim)
        dr = cmd.ExecuteReader
        If dr.Read Then
            TxtAddFuncName.Text = dr("title")
            TxtAddFuncLogo.Text = dr("funcname")
            TxtAddFuncParm.Text = dr("funcparm")
            TxtAddFuncExpress.Text = dr("func")
            TxtAddFuncUsed.Text = dr("txt")
            LblFuncId.Text = dr("id")
        Else
            ' A logo outside that kind range, or not found, is treated as a system function and
            ' loads nothing.
            MsgBox("系统函数， 不可编辑修")
        End If
        dr.Close()
        Call CloseConn()
        cmd = Nothing
        dr = Nothing
    End Sub

    ' 修改 and 删除 act on the row that 编辑 loaded, so they are offered only while one is loaded.
    Private Sub LblFuncId_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblFuncId.TextChanged
        BtnFuncMod.Enabled = LblFuncId.Text <> ""
        BtnFuncDel.Enabled = LblFuncId.Text <> ""
    End Sub

    ''' <summary>
    ''' Same rule as LblFuncId, for the constant editor.
    ''' </summary>
    Private Sub LblConstId_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblConstId.TextChanged
        btnConstMod.Enabled = LblConstId.Text <> ""
        btnConstDel.Enabled = LblConstId.Text <> ""
    End Sub

    Private Sub BtnFuncClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFuncClear.Click
        TxtAddFuncName.Text = ""
        TxtAddFuncLogo.Text = ""
        TxtAddFuncParm.Text = ""
        TxtAddFuncExpress.Text = ""
        TxtAddFuncUsed.Text = ""
        ' Clearing the id disables the function Modify and Delete buttons.
        LblFuncId.Text = ""
    End Sub
End Class 'formMain
