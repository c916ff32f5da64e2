' Event handlers on the main form that read parameter, range and offset text boxes, turn them into
' numbers and pass them to a drawimg object that paints on Pic. Standard kinds go through draw,
' which evaluates a, b and c with Checkexpress and GetResult before one call to drawimg.draw. A
' custom "f($x)=..." expression is sampled here instead: each x is substituted into the text,
' evaluated, and joined to the next point by a short line. The circle, ellipse, hyperbola and
' parabola buttons read their own boxes but share the NumX/NumY zoom, each adding 101 to get a
' scale base. TxtC's change handler re-centres the x range in TxtXS/TxtXE around c / b for the
' chosen kind.
Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    '将输入的常数表达式的文本自动填入到其它两个文本中。
    Private Sub TxtC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtC.TextChanged

        '根据函数类型的不同，分别操作
        Select Case CmbFuncImgKind.Text
            ' Val gives 0 for empty or non-numeric text, so an empty b makes the Double quotient
            ' infinite or NaN instead of raising an error. Example: c 3.14, b 1 gives a range of
            ' -3.14 to 9.42, about 2π either side.
            Case "正弦函数"
                TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 6.28
                TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 6.28
            Case "余弦函数"
                TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 6.28
                TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 6.28
            ' Tangent uses a narrower half width of 1.5. Example: c 0, b 2 gives -1.5 to 1.5.
            Case "正切函数"
                TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 3 / 2
                TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 3 / 2
            Case "余切函数"
                TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 3
                TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 3
            Case "正割函数"
                TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 2 * 3
                TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 2 * 3
            Case "余割函数"
                TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 2 * 3
                TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 2 * 3
            ' From this case down the centre is -c / b, the opposite sign from the trigonometric
            ' cases above. Example: c 2, b 1 gives -3 to -1.
            Case "反正弦函数"
                TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 1
                TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 1
            Case "反余弦函数"
                TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 1
                TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 1
            Case "反正切函数"
                TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 3
                TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 3
            Case "反余切函数"
                TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 5
                TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 5
            Case "双曲正弦函数"
                TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 2
                TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 2
            Case "双曲余弦函数"
                TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 2
                TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 2
            Case "双曲正切函数"
                TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 4
                TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 4
            Case "反双曲正弦函数"
                TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 4
                TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 4
            Case "反双曲余弦函数"
                ' Only this case starts at -c / b itself rather than below it, which gives a
                ' one-sided range of width 4.
                TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text)
                TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 4
            Case "反双曲正切函数"
                TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 1
                TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 1
        End Select
    End Sub

    '绘制所选择的函数图象
    Private Sub BtnDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDraw.Click
        '获取函数类型
        Dim kind As String = CmbFuncImgKind.Text

        ' An empty kind is sent as the custom kind. Draw then only plots something if TxtA holds a
        ' full "f(...)=..." expression.
        If kind <> "" Then
            '绘制函数图象
            draw(kind)
        Else
            draw("自定义")
        End If


    End Sub

    '清除图象
    Private Sub btnclearimg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclearimg.Click
        ' A new drawimg is made around the form for each call, so clearing holds no state between
        ' clicks.
        clearimg()
    End Sub

    'Pic清除图象
    Private Sub clearimg()
        '定义绘图类
        Dim mydraw As New drawimg(Me)
        '清除所画内容
        mydraw.clearImg()

    End Sub

    '函数图象绘制子函数
    Private Sub draw(ByVal kind As String)
        '存放参量a、b、c
        Dim a, b, c
        '自变量及其下一个取值
        Dim x1 As Single, x2 As Single
        'mystr存放切分后的表达式，expstr为代入自变量后的表达式，varstr为自变量名称
        Dim mystr, expstr, varstr
        'y1new、y2new为函数值，换算后存放绘图坐标
        ' Object, so an error text from GetResult reaches the IsNumeric check.
        Dim y1new, y2new
        Dim x1new As Single, x2new As Single, dx As Single, dy As Single

        '检查函数表达式参数是否已经传到过来
        If TxtA.Text = "" And TxtB.Text = "" And TxtC.Text = "" OrElse kind = "" Then
            ' And binds tighter than OrElse, so this exits when all three boxes are empty, or when
            ' kind is empty.
            Exit Sub
        End If

        '保留显示区间
        ShowReg()

        '判断用户选择的自变量的范围
        Dim fromx As Single, torx As Single
        ' Val yields 0 for unreadable text, so a bad range box becomes 0, not an error.
        fromx = Val(txtxs.Text)
        torx = Val(txtxe.Text)

        '判断起始点的选择坐标是否已改变，改变了会影响到预置点
        Dim beginX As Integer, beginY As Integer
        '计算坐标原点，并由坐标原点推算出其它起始点
        beginX = NumX.Value + 101
        ' With NumX and NumY at 0 both bases are 101; they feed the pixel scales below and are
        ' also passed on to drawimg.draw.
        beginY = NumY.Value + 101

        '定义绘图类
        Dim mydraw As New drawimg(Me)
        Dim originX As Single, originY As Single
        '设置原点
        originX = Pic.Width / 2
        ' The half height is also the base of both scales below.
        originY = Pic.Height / 2
        '将坐标起始点进行平移
        dx = Val(TxtXmv.Text) * 5
        ' Each unit typed in the shift boxes moves the plot 5 pixels. Example: TxtXmv 2 gives dx
        ' 10, shifting right.
        dy = Val(TxtYmv.Text) * 5
        '重设绘图区间
        Dim scaleX, scaleY As Single
        ' These are pixels per unit, and both scales use originY, the half height. Example: NumX 0
        ' and a box 400 high give scaleX = 101 * 200 / 500 = 40.4. NumY 0 gives scaleY = 101 * 200
        ' / 300, about 67.3.
        scaleX = beginX * originY / 500
        scaleY = beginY * originY / 300

        ' If TxtA is empty, a stays Nothing and is passed that way to drawimg.draw.
        If Me.TxtA.Text <> "" Then

            '验证参数a的表达式是否有效
            a = Me.TxtA.Text.ToLower
            ' Any expression Checkexpress rejects stops the whole drawing, before anything is
            ' plotted.
            If Checkexpress(a) = False Then
                MsgBox("你输入的系数参量 a 的表达式不正确!请你重新检查....")
                Exit Sub
            End If

            ' In custom mode TxtA holds the whole "f(var)=body" expression rather than a
            ' coefficient.
            If kind <> "自定义" Then
                '计算得出的函数表达式
                '先求出参数表达式的计算结果，再将表达式取值存入变量。
                If IsNumeric(a) Then
                    '参数表达式本身就是一个常数表达式
                    a = Val(a)
                Else
                    ' a is untyped, so a non-numeric result from GetResult survives until the
                    ' IsNumeric check below.
                    a = GetResult(a)
                End If
                '再验证一下参量1是否为数值形式，即参数表达式可求
                If IsNumeric(a) = False Then
                    MsgBox("你输入的系数参量  a  不是数值或是不可计算的表达式!")
                    Exit Sub
                End If
            Else
                '规定自变量为 $x，函数值为y
                '将表达式切分为：f($x)=2*$x+5*tan($x) 的形式,并将=两边值分为一个数组
                mystr = a.split("=")
                '如果不等于两个，则函数表达式不正确
                If UBound(mystr) = 1 Then
                    '显示坐标轴
                    mydraw.drawXY()

                    '去除函数表达式两边的标志符号，得到自变量名称
                    varstr = mystr(0).replace("f(", "")
                    ' Example: "f($x)" becomes "$x". Every ")" on the left side is removed, so
                    ' only the exact "f(" prefix form yields a clean name.
                    varstr = varstr.replace(")", "")

                    '计算自变量初始值
                    c = SetValue((fromx + torx) / 2)

                    ' Substitution is plain text replacement of every occurrence of the variable
                    ' name. The trial point is the middle of the range, e.g. 0 for -5 to 5.
                    expstr = mystr(1).replace(varstr, c)

                    '将字符串形式的表达式内容转化为实数
                    c = GetResult(expstr)
                    '验证自定义函数的表达式是否有效
                    If IsNumeric(c) = False Then
                        ' Only the midpoint is tested, so a body undefined there aborts the
                        ' drawing even if it is defined elsewhere in the range.
                        MsgBox("自定义表达式不正确,原因可能是自变量前没有加 $ 或是与前导变量不同，或函数名写错,或绘图区间无法绘图！请重新检察。。。", MsgBoxStyle.OkOnly, "绘图错误!!!")
                        Exit Sub
                    End If


                    '开始循环绘点
                    '从x起始值开始，到x终止值结束，每次变化0.1
                    '显示状态信息
                    showStatus("状态信息>>>正在描绘图像，请稍后。。。")
                    ' The Single loop counter is itself rounded inside the loop, keeping
                    ' accumulated step error from drifting. The range -5 to 5 gives about 100
                    ' segments.
                    For x1 = fromx To torx Step 0.1
                        '防止因自增步长为小数而导致的精度丢失
                        x1 = Math.Round(x1, 5)
                        '直接求出下一个自变量的值，防止二次循环
                        x2 = x1 + 0.1
                        ' On the last pass x2 can lie 0.1 beyond torx.
                        x2 = Math.Round(x2, 5)
                        '求出自变量的新值
                        x1new = originX + dx + x1 * scaleX
                        ' Pixel x is originX + dx + x·scaleX. Example: Pic width 600, dx 0, x 1,
                        ' scaleX 40.4 gives 340.4.
                        x2new = originX + dx + x2 * scaleX

                        '求出x1处的函数值
                        c = SetValue(x1)
                        expstr = mystr(1).replace(varstr, c)
                        ' Each interior point is evaluated twice: once as the right end of one
                        ' segment and again as the left end of the next.
                        y1new = GetResult(expstr)

                        '求出x2处的函数值
                        c = SetValue(x2)
                        expstr = mystr(1).replace(varstr, c)
                        y2new = GetResult(expstr)

                        '验证表达式的是否为数值
                        If IsNumeric(y1new) And IsNumeric(y2new) Then
                            '将函数值换算为绘图坐标
                            y1new = originY - dy - y1new * scaleY
                            ' Screen y grows downward, so the value is subtracted from the centre.
                            ' Example: value 1 with scaleY 67.3 and originY 200 gives pixel 132.7.
                            y2new = originY - dy - y2new * scaleY
                            ' A segment is drawn only when both ends evaluate to numbers, so
                            ' points where the body is undefined leave gaps.
                            mydraw.drawline(x1new, y1new, x2new, y2new, SelectColor.Color)
                        End If
                    Next x1
                    '加标识
                    If IsNumeric(y1new) Then mydraw.drawtxt(TxtA.Text.ToLower.Replace("$", ""), x1new, y1new, SelectColor.Color)
                    '恢复状态栏的状态信息
                    showStatus("状态信息>>>图像描绘完成!!!")

                Else
                    ' Reached when the text has no "=" or more than one, since the split must give
                    ' exactly two parts.
                    MsgBox("自定义表达式有误!")
                    Exit Sub
                End If
                ' The custom path always returns here, so the b and c handling below applies only
                ' to standard kinds.
                Exit Sub
            End If

        End If
        ' b is checked and evaluated the same way as a; an empty TxtB leaves b as Nothing.
        If TxtB.Text <> "" Then
            '验证参数b的表达式是否有效
            b = TxtB.Text.ToLower
            If Checkexpress(b) = False Then
                MsgBox("你输入的系数参量 b 的表达式不正确!请你重新检查....")
                Exit Sub
            End If
            '计算得出的函数表达式
            '先求出参数表达式的计算结果，再将表达式取值存入变量。
            If IsNumeric(b) Then
                '参数表达式本身就是一个常数表达式
                b = Val(b)
            Else
                ' A non-numeric GetResult result is caught by the IsNumeric test that follows.
                b = GetResult(b)
            End If
            '再验证一下参量1是否为数值形式，即参数表达式可求
            If IsNumeric(b) = False Then
                MsgBox("你输入的系数参量  b 不是数值或是不可计算的表达式!")
                Exit Sub
            End If
        End If
        ' c follows the same check-then-evaluate rule. Any failure exits before the status text
        ' changes.
        If Me.TxtC.Text <> "" Then
            '验证参数c的表达式是否有效
            c = TxtC.Text.ToLower
            If Checkexpress(c) = False Then
                MsgBox("你输入的系数参量 c 的表达式不正确!请你重新检查....")
                Exit Sub
            End If
            '计算得出的函数表达式
            '先求出参数表达式的计算结果，再将表达式取值存入变量。
            If IsNumeric(c) Then
                '参数表达式本身就是一个常数表达式
                c = Val(c)
            Else
                ' Like a and b, an unevaluable c is reported by the IsNumeric test below.
                c = GetResult(c)
            End If
            '再验证一下参量1是否为数值形式，即参数表达式可求
            If IsNumeric(c) = False Then
                MsgBox("你输入的系数参量  c  不是数值或是不可计算的表达式!")
                Exit Sub
            End If
        End If

        '显示状态信息
        showStatus("状态信息>>>正在描绘图像，请稍后。。。")
        '描绘标准函数图象
        mydraw.draw(kind, a, b, c, SelectColor.Color, fromx, torx, beginX, beginY)
        '恢复状态栏的状态信息
        showStatus("状态信息>>>图像描绘完成!!!")
    End Sub

    '设置画笔的颜色
    Private Sub BtnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnColor.Click
        '允许有自定义性
        SelectColor.AllowFullOpen = True
        '直接打开扩展设置
        SelectColor.FullOpen = True
        '显示颜色对话框
        SelectColor.ShowDialog()
        '将所选择的颜色赋予画笔
        BtnColor.BackColor = SelectColor.Color
    End Sub

    '自定义函数
    Private Sub btnimgkind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnimgkind.Click
        ' These steps switch the panel to custom mode: the coefficient labels are hidden and the
        ' help text is shown.
        Lblparm.Visible = False
        Labela.Visible = False
        Labelb.Visible = False
        Labelc.Visible = False
        Lblhelpfunc.Visible = True
        Lblhelpfunc.Text = "例如：f($x)=cos(sin(|$x|))+sqr(|$x|)" & vbCrLf & "注意：表达式中的变量要在前面加上符号 $" & vbCrLf & _
            "而且，f()中的变量与表达式中的变量要一致"

        Lblshowfunc.Text = "请输入表达式"
        ' Setting this text makes BtnDraw pass the custom kind to draw.
        Cmbfuncimgkind.Text = "自定义"
        ' The default range -5 to 5 puts draw's trial evaluation at x = 0.
        TxtXS.Text = -5
        TxtXE.Text = 5
        ' The seed text supplies the "f(var)=" left side that draw splits on "=".
        TxtA.Text = "f($x)="

        ' Hiding the boxes leaves their text in place; draw's custom path never reads them.
        TxtB.Visible = False
        TxtC.Visible = False
    End Sub

    '绘制圆
    Private Sub Btncri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btncri.Click
        ' The centre (a, b) comes from its own boxes, not from the coefficient boxes.
        Dim a As Single, b As Single
        '定义绘图类
        Dim mydraw As New drawimg(Me)

        '获取x,y的值
        a = Val(TxtcriA.Text)
        b = Val(TxtcriB.Text)


        '获取半径的长度
        Dim r As Single
        ' Val gives 0 for empty text, so a blank radius fails the r > 0 test and nothing is drawn.
        r = Val(TxtcriR.Text)


        '只有当半径大于0时才绘图
        If r > 0 Then
            '将所输入的坐标值进行变换,坐标点原先是500，300
            Dim xx As Single, yy As Single
            xx = NumX.Value + 101
            ' The same zoom bases as in draw, so the circle matches the function plots in scale.
            yy = NumY.Value + 101
            '绘制圆
            mydraw.draw("圆", a, b, r, SelectColor.Color, 0, 0, xx, yy)
        End If

    End Sub

    '绘制椭圆
    Private Sub Btnell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnell.Click
        '定义绘图类
        Dim mydraw As New drawimg(Me)

        '获取x,y的值
        Dim a, b As Single
        a = Val(TxtellA.Text)
        b = Val(TxtellB.Text)

        '当a>0,b>0时进行绘制,并且a不能等于b,否则就是一个圆了
        If a <> b And a > 0 And b > 0 Then
            '将所输入的坐标值进行变换,坐标点原先是500，300
            Dim xx As Single, yy As Single
            xx = NumX.Value + 101
            yy = NumY.Value + 101
            '绘制椭圆
            mydraw.draw("椭圆", a, b, 0, SelectColor.Color, 0, 0, xx, yy)
        End If

    End Sub
    '绘制双曲线
    Private Sub Btnhyp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnhyp.Click
        '定义绘图类
        Dim mydraw As New drawimg(Me)
        Dim AB As Single
        ' The radio button picks code 0 or 1, sent to drawimg.draw in the third parameter slot.
        If RhypX.Checked = True Then
            AB = 0
        Else
            AB = 1
        End If
        '获取开始值与结尾值
        Dim fromx As Single, torx As Single, xx As Single, yy As Single
        fromx = Val(txtxs.Text)
        torx = Val(txtxe.Text)
        '将所输入的坐标值进行变换,坐标点原先是500，300
        xx = NumX.Value + 101
        ' The hyperbola reuses the function range in TxtXS/TxtXE.
        yy = NumY.Value + 101
        '绘制双曲线
        mydraw.draw("双曲线", Val(TxthypA.Text), Val(TxtHypB.Text), AB, SelectColor.Color, fromx, torx, xx, yy)
    End Sub


    '绘制抛物线
    Private Sub Btnpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnpar.Click
        '定义绘图类
        Dim mydraw As New drawimg(Me)
        Dim AB As Single
        ' Codes 3, 4 and 1 follow the first three buttons; when none of them is checked the code
        ' is 2.
        If Me.RparX1.Checked = True Then
            AB = 3
        ElseIf Me.RparX2.Checked = True Then
            AB = 4
        ElseIf Me.RparY1.Checked = True Then
            AB = 1
        Else
            AB = 2
        End If

        '获取开始值与结尾值
        Dim fromx As Single, torx As Single, xx As Single, yy As Single
        fromx = Val(txtxs.Text)
        torx = Val(txtxe.Text)
        '将所输入的坐标值进行变换,坐标点原先是500，300
        xx = NumX.Value + 101
        ' The parabola passes p as the first parameter and 0 for the second.
        yy = NumY.Value + 101
        '绘制抛物线
        mydraw.draw("抛物线", Val(TxtParP.Text), 0, AB, SelectColor.Color, fromx, torx, xx, yy)
    End Sub

End Class
