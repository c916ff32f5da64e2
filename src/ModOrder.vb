''' <summary>
''' Fits one of several trend models to a number series and writes the results into the shared
''' result text: the fitted equation, a residual table with an accuracy grade, and either a
''' correlation figure or forecasts. It also builds ratio and difference tables and solves linear
''' and quadratic equations. Forecast turns the input into parallel arrays of values, times and
''' their transforms. Each model then fits a line through LeastSquares, solves normal equations
''' through GetResult, or builds the grey-model matrices, and the coefficients are formatted as
''' equation text. CheckFit evaluates that text at each time through GetData and compares it with
''' the data. GetData swaps the shared Round setting around each evaluation and restores it, while
''' diff and equation read Round directly for rounding and column widths.
''' </summary>
Module ModOrder
    ''' <summary>
    ''' Fits the model named by kind to value. Without equationOnly it appends the equation, fit table,
    ''' accuracy grade and, when no tt is given, forecasts to result; with equationOnly it returns only the
    ''' equation text. tt supplies matching time values; otherwise the times are 1, 2, 3 and so on,
    ''' in reading order.
    ''' </summary>
    Public Function Forecast(ByVal kind As String, ByVal value As Object, Optional ByVal tt As String = "", Optional ByVal equationOnly As Boolean = False)
        ' Typed rows are merged into one comma-separated list before GetData reads them, so the
        ' layout of the input does not matter.
        value = Replace(value, " ", ",")
        value = Replace(value, ";", ",")
        ' ori keeps the typed text for the error message, since value is replaced by the parsed
        ' array on the next line.
        Dim ori As String = value
        value = GetData(value) '取原始数据向量
        ' jd is the number of decimal places every fitted coefficient is rounded to before it goes
        ' into the equation text.
        Dim jd As Byte = 8
        If Not IsArray(value) Then
            MsgBox("不能进行预测分析，原因是你要预测的数据(" & ori & ")不是数据向量！请检查你输入的数据是否有误！")
        Else
            Dim w As Integer = UBound(value, 1)
            Dim h As Integer = UBound(value, 2)
            ' n starts as the index of the last value: if GetData returns one row of three values,
            ' w = 0, h = 2 and n = 2, which just passes the three-value check below.
            Dim n As Integer = (w + 1) * (h + 1) - 1
            If n < 2 Then
                MsgBox("不能进行多项式预测分析，因为原始数据少于3个!!!")
                Return Nothing
            Else
                ' Each array has one slot per value (indices 0 to n). x and xl pair values with
                ' times, lnx and lx hold their natural logs, and ebxj holds e^(−t). ebxj_ and zxj
                ' are filled later, only by the models that need 1/t or 1/x.
                Dim xl(n), x(n), lnx(n), lx(n), zxj(n), ebxj(n), ebxj_(n) 'x为原始数据、xl为原始数据所对应的时间 
                Dim i, j, k As Integer
                Dim zt As String
                Dim a, b, c, d
                Dim jdsj, jdsj2
                Dim xb As Object
                Dim sj As Object
                Dim yuce As Object

                '原始数据与时间处理
                n = 0
                ' From here n counts the entries written, so after either fill loop it is the
                ' number of values rather than the last index, and every model below uses it as
                ' the count.
                If tt <> "" Then
                    xb = GetData(Replace(tt, ";", ","))
                    If IsArray(xb) Then
                        ' Times must have exactly the data's shape; both are walked in the same
                        ' row-major order, so x(n) and xl(n) stay paired.
                        If w <> UBound(xb, 1) OrElse h <> UBound(xb, 2) Then
                            MsgBox("不能进行多项式预测分析，因为相关两数列的数据个数不相等!!!")
                            Return Nothing
                        Else
                            For i = 0 To w
                                For j = 0 To h
                                    x(n) = value(i, j) '获得原始数据
                                    xl(n) = xb(i, j) '获得对应时间
                                    ' Logs are taken for every value whatever the model; a zero
                                    ' value gives −Infinity and a negative one NaN, which matters
                                    ' only to models that read lnx or lx.
                                    lnx(n) = Math.Log(x(n)) '创建原始数据的对数数列
                                    lx(n) = Math.Log(xl(n))
                                    ebxj(n) = Math.Exp(-xl(n)) '此数列为exp(-xl(n)) 年份的负数之指数
                                    n += 1
                                Next j
                            Next i
                        End If
                    Else
                        MsgBox("不能进行预测分析，原因是时间数据(" & tt & ")不是数据向量！请检查你输入的数据是否有误！")
                        Return Nothing
                    End If
                Else
                    For i = 0 To w
                        For j = 0 To h
                            x(n) = value(i, j) '获得原始数据
                            ' Without tt the times are 1, 2, 3 and so on, so the forecast range
                            ' further down starts at the count plus one.
                            xl(n) = n + 1 '设置年份
                            lnx(n) = Math.Log(x(n)) '创建原始数据的对数数列
                            lx(n) = Math.Log(xl(n))
                            ' E^(−n−1), with n still the zero-based position, equals e^(−t) for t
                            ' = n + 1, matching the Exp(−xl(n)) used when times are given.
                            ebxj(n) = Math.E ^ (-n - 1) '此数列为exp(-xl(n)) 年份的负数之指数
                            n += 1
                        Next j
                    Next i
                End If
                ' kind must match one of these Case names exactly, since zt is given a value only
                ' inside a Case and is read after the Select.
                Select Case kind
                    Case "gm"
                        Dim bya(n - 2), bb(n - 2, 1), bt(1, n - 2), jzb(1, n - 2), jz(1, 1)
                        ' lnx is reused here for the running total of x, which this model needs
                        ' instead of logs: for 2, 3, 4 it becomes 2, 5, 9.
                        lnx(0) = x(0)
                        For i = 1 To n - 1
                            lnx(i) = lnx(i - 1) + x(i) '生成向量1
                            bya(i - 1) = x(i) '生成向量2
                            ' Each row of B holds minus the mean of two neighbouring running
                            ' totals, then a 1. With totals 2, 5, 9 the rows are (−3.5, 1) and
                            ' (−7, 1), and Y is (3, 4).
                            bb(i - 1, 0) = -0.5 * (lnx(i - 1) + lnx(i)) '创建矩阵B
                            bb(i - 1, 1) = 1
                            bt(0, i - 1) = bb(i - 1, 0) '矩阵B的转置矩阵
                            bt(1, i - 1) = 1
                        Next i
                        ' jz becomes BᵀB, a 2×2 matrix summed over the n − 1 rows of B.
                        For i = 0 To 1 '创建矩阵BT*B
                            For j = 0 To 1
                                yuce = 0
                                For k = 0 To n - 2
                                    yuce += bt(i, k) * bb(k, j)
                                Next k
                                jz(i, j) = yuce
                            Next j
                        Next i
                        Dim fr As New ClsMatrix
                        ' Whatever MRe returns for BᵀB is multiplied by Bᵀ below, and that 2×(n−1)
                        ' product times Y gives the pair a, b.
                        jz = fr.MRe(jz) '创建(BT.B)(-1)
                        fr = Nothing
                        For i = 0 To 1
                            For j = 0 To n - 2
                                yuce = 0
                                For k = 0 To 1
                                    yuce += jz(i, k) * bt(k, j)
                                Next k
                                jzb(i, j) = yuce
                            Next j
                        Next i
                        a = 0
                        b = 0
                        For j = 0 To n - 2
                            a += jzb(0, j) * bya(j)
                            b += jzb(1, j) * bya(j)
                        Next j
                        ' From here b holds b/a. It is rounded before c is formed, while the a
                        ' used in c is still unrounded.
                        b = b / a
                        b = Num(Math.Round(b, jd))
                        ' With b already b/a, the equation yields (x(0) − b)(1 − e^a)·e^(−a(t −
                        ' 1)) at time t. That is the step between consecutive accumulated values
                        ' of the fitted grey model.
                        c = (x(0) - b) * (1 - Math.Exp(a))
                        c *= Math.Exp(a) '求得exp(aj)
                        a = Num(Math.Round(a, jd))
                        c = Num(Math.Round(c, jd))
                        ' The negated a is written so the exponent reads −a·t. $e marks e in the
                        ' text handed to GetResult; the $ is stripped only when the equation is
                        ' shown.
                        zt = c & "*$e^(" & -a & "*t)"
                        If equationOnly Then
                            Return zt
                        End If
                        ' jdsj and jdsj2 name the pair Correlation measures when times are given;
                        ' for this model that is the raw values against the times.
                        jdsj = x
                        jdsj2 = xl
                    Case "line" '使用线性模型
                        ' LeastSquares fits x = a + b·t, returning the intercept first and the
                        ' slope second.
                        sj = LeastSquares(x, xl) 'sj(0)=a,sj(1)=b
                        a = Val(sj(0))
                        b = Val(sj(1))
                        ' Rounding to jd places first turns a value within 5e-9 of a whole number
                        ' into that number, so the tidying below sees exact 0s and 1s.
                        a = Num(Math.Round(a, jd)) '删除浮点误差
                        b = Num(Math.Round(b, jd))
                        ' With a zero intercept only the slope term is written, so the text never
                        ' starts with 0+.
                        If Not a = 0 Then
                            zt = a & "+" & b & "*t"
                        Else
                            zt = b & "*t"
                        End If
                        ' Tidying runs in this order: with a = 3 and b = −1, 3+-1*t becomes 3+-t
                        ' and then 3-t; with b = 0, 3+0*t becomes 3. Coefficients such as 10 or
                        ' 0.1 are untouched, as each pattern needs the sign right before the
                        ' digit.
                        zt = zt.Replace("+0*t", "") '删去多余的
                        zt = zt.Replace("+1*", "+") '优化方程，删除多余的数值，如：+1*
                        zt = zt.Replace("-1*", "-")
                        zt = zt.Replace("+-", "-")

                        If equationOnly Then
                            Return zt
                        End If
                        jdsj = x
                        jdsj2 = xl
                    Case "conic" '使用二次曲线
                        ' These Decimal sums of t, t², t³, t⁴, x, t·x and t²·x are the entries of
                        ' the normal equations for x = a + b·t + c·t².
                        Dim rnd1, lxj2, zl3, zl4, zx, zxlxj, zxlxj2 As Decimal
                        For i = 0 To n - 1 '求出各东西的实参数
                            rnd1 += xl(i)
                            lxj2 += xl(i) ^ 2
                            zl3 += xl(i) ^ 3
                            zl4 += xl(i) ^ 4
                            zx += x(i)
                            zxlxj += xl(i) * x(i)
                            zxlxj2 += (xl(i) ^ 2) * x(i)
                        Next i
                        ' Builds the quadratic normal equations as text for GetResult: rows are
                        ' split by ";" and entries by ",", and the result rows are a, b, c. The
                        ' sums are Decimal, whose text never takes E notation. The numbers are
                        ' concatenated in the current culture's format, so a comma decimal
                        ' separator would mix with the entry separator.
                        sj = "(" & n & "," & rnd1 & "," & lxj2 & ";" & rnd1 & "," & lxj2 & "," & zl3 & ";" & lxj2 & "," & zl3 & "," & zl4 & ")[-1]*"  '创造矩阵
                        sj &= "(" & zx & ";" & zxlxj & ";" & zxlxj2 & ")"
                        ' The solve runs at 8 places, whatever 精度 is.
                        yuce = GetData(sj, 8) '计算矩阵
                        ' The solution comes back as one column, read as a, b and c from rows 0 to
                        ' 2.
                        a = yuce(0, 0)
                        b = yuce(1, 0)
                        c = yuce(2, 0)
                        a = Num(Math.Round(a, jd)) '删除浮点误差
                        b = Num(Math.Round(b, jd))
                        c = Num(Math.Round(c, jd))
                        If Not a = 0 Then
                            zt = a & "+" & b & "*t+" & c & "*t^2"
                        Else
                            zt = b & "*t+" & c & "*t^2"
                        End If
                        ' The t² term goes first because "+0*t" is also the start of "+0*t^2": in
                        ' the other order, 3+2*t+0*t^2 would become 3+2*t^2.
                        zt = zt.Replace("+0*t^2", "") '删去多余的
                        zt = zt.Replace("+0*t", "")
                        zt = zt.Replace("+1*", "+") '优化方程，删除多余的数值，如：+1*
                        zt = zt.Replace("-1*", "-")
                        zt = zt.Replace("+-", "-")
                        If equationOnly Then
                            Return zt
                        End If
                        jdsj = x
                        jdsj2 = xl
                    Case "cube" '使用三次曲线
                        ' Four coefficients need at least four values; with fewer the function
                        ' returns Nothing without a message.
                        If n < 4 Then
                            Return Nothing
                        End If
                        ' Sums of t up to t⁶ and of x, t·x, t²·x and t³·x fill the 4×4 normal
                        ' equations for a + b·t + c·t² + d·t³. The text is built the same way as
                        ' for the quadratic.
                        Dim xlj, xlj2, xlj3, xlj4, xlj5, xlj6, x_, xxl, xl2x, xl3x As Decimal
                        For i = 0 To n - 1 '求出各东西的实参数
                            xlj += xl(i)
                            xlj2 += xl(i) ^ 2
                            xlj3 += xl(i) ^ 3
                            xlj4 += xl(i) ^ 4
                            xlj5 += xl(i) ^ 5
                            xlj6 += xl(i) ^ 6
                            x_ += x(i)
                            xxl += xl(i) * x(i)
                            xl2x += (xl(i) ^ 2) * x(i)
                            xl3x += (xl(i) ^ 3) * x(i)
                        Next i
                        sj = "(" & n & "," & xlj & "," & xlj2 & "," & xlj3 & ";" & xlj & "," & xlj2 & "," & xlj3 & "," & xlj4 & ";" & xlj2 & "," & xlj3 & "," & xlj4 & "," & xlj5 & ";" & xlj3 & "," & xlj4 & "," & xlj5 & "," & xlj6 & ")[-1]*"
                        sj &= "(" & x_ & ";" & xxl & ";" & xl2x & ";" & xl3x & ")" '创建矩阵
                        ' Solved at 8 places and read back as a to d from rows 0 to 3 of the
                        ' result column.
                        yuce = GetData(sj, 8)
                        a = yuce(0, 0) '取值
                        b = yuce(1, 0)
                        c = yuce(2, 0)
                        d = yuce(3, 0)
                        a = Num(Math.Round(a, jd)) '删除浮点误差
                        b = Num(Math.Round(b, jd))
                        c = Num(Math.Round(c, jd))
                        d = Num(Math.Round(d, jd))
                        If Not a = 0 Then
                            zt = a & "+" & b & "*t+" & c & "*t^2+" & d & "*t^3"
                        Else
                            zt = b & "*t+" & c & "*t^2+" & d & "*t^3"
                        End If
                        ' Zero terms are removed from the highest power down, for the same reason
                        ' as in the quadratic: each shorter pattern is the start of a longer one.
                        zt = zt.Replace("+0*t^3", "") '删去多余的
                        zt = zt.Replace("+0*t^2", "")
                        zt = zt.Replace("+0*t", "")
                        zt = zt.Replace("+1*", "+") '优化方程，删除多余的数值，如：+1*
                        zt = zt.Replace("-1*", "-")
                        zt = zt.Replace("+-", "-")
                        If equationOnly Then
                            Return zt
                        End If
                        jdsj = x
                        jdsj2 = xl
                    Case "log" '使用对数曲线
                        ' x = a + b·ln t is a straight line in ln t, so x is regressed on lx, and
                        ' Correlation gets the same pair.
                        sj = LeastSquares(x, lx)
                        a = Val(sj(0))
                        b = Val(sj(1))
                        a = Num(Math.Round(a, jd)) '删除浮点误差
                        b = Num(Math.Round(b, jd))
                        zt = a & "+" & b & "*ln(t)"
                        zt = zt.Replace("+0*ln(t)", "") '删去多余的
                        zt = zt.Replace("+1*", "+") '优化方程，删除多余的数值，如：+1*
                        zt = zt.Replace("-1*", "-")
                        zt = zt.Replace("+-", "-")
                        If equationOnly Then
                            Return zt
                        End If
                        jdsj = x
                        jdsj2 = lx
                    Case "exp" '使用指数曲线
                        ' Logs turn x = a·b^t into ln x = ln a + t·ln b, so the line through (t,
                        ' ln x) gives ln a and ln b, and exponentials recover a and b. With x = 2,
                        ' 4, 8 at t = 1, 2, 3 the line is 0 + ln 2·t, so a = 1, b = 2 and the text
                        ' is 2^t.
                        sj = LeastSquares(lnx, xl)
                        a = Math.Exp(sj(0))
                        b = Math.Exp(sj(1))
                        a = Num(Math.Round(a, jd)) '删除浮点误差
                        b = Num(Math.Round(b, jd))
                        ' A coefficient that rounds to 0 at jd places makes the whole curve the
                        ' text 0, and b = 1 reduces it to the constant a.
                        If a = 0 OrElse b = 0 Then
                            zt = "0"
                        Else
                            If b = 1 Then
                                zt = a
                            ElseIf a = 1 Then
                                If b > 0 Then zt = b & "^t" Else zt = "(" & b & ")^t"
                            Else
                                If b > 0 Then zt = a & "*" & b & "^t" Else zt = a & "(" & b & ")^t"
                            End If
                        End If
                        If equationOnly Then
                            Return zt
                        End If
                        ' Correlation for this model is measured on ln x against t, the pair the
                        ' line was fitted to.
                        jdsj = lnx
                        jdsj2 = xl
                    Case "rexp" '使用倒指数曲线
                        ' This pass rebuilds n from 0 to the count while filling 1/t. Any zero
                        ' time or value ends the function with an empty string, since 1/t or ln x
                        ' could not be formed.
                        n = 0
                        For i = 0 To w
                            For j = 0 To h
                                If xl(n) = 0 OrElse x(n) = 0 Then Return ""
                                ebxj_(n) = 1 / xl(n)
                                n += 1
                            Next j
                        Next i
                        ' ln x = ln a + (1/t)·ln b, so the line through (1/t, ln x) gives x =
                        ' a·b^(1/t).
                        sj = LeastSquares(lnx, ebxj_) 'sj(0)=a,sj(1)=b
                        a = Math.Exp(sj(0))
                        b = Math.Exp(sj(1))
                        a = Num(Math.Round(a, jd)) '删除浮点误差
                        b = Num(Math.Round(b, jd))
                        If a = 0 OrElse b = 0 Then Return ""
                        If b = 1 Then '去除多余位数
                            zt = a
                        ElseIf a = 1 Then
                            If b > 0 Then zt = b & "^(1/t)" Else zt = "(" & b & ")^(1/t)"
                        Else
                            ' A negative b is bracketed so its sign stays with the base.
                            If b > 0 Then zt = a & "*" & b & "^(1/t)" Else zt = a & "*(" & b & ")^(1/t)"
                        End If
                        If equationOnly Then
                            Return zt
                        End If
                        jdsj = lnx
                        jdsj2 = ebxj_
                    Case "hyp" '使用双曲线
                        ' Same pass as above, but only a zero time stops the fit, as this model
                        ' uses x itself and not ln x.
                        n = 0
                        For i = 0 To w
                            For j = 0 To h
                                If xl(n) = 0 Then Return ""
                                ebxj_(n) = 1 / xl(n)
                                n += 1
                            Next j
                        Next i
                        ' x = a + b/t is a straight line in 1/t, fitted on the raw values.
                        sj = LeastSquares(x, ebxj_) 'sj(0)=a,sj(1)=b
                        a = Val(sj(0))
                        b = Val(sj(1))
                        a = Num(Math.Round(a, jd)) '删除浮点误差
                        b = Num(Math.Round(b, jd))
                        If Not a = 0 Then
                            zt = a & "+" & b & "/t"
                        Else
                            zt = b & "/t"
                        End If
                        zt = zt.Replace("+0/t", "") '删去多余的
                        zt = zt.Replace("+-", "-")
                        If equationOnly Then
                            Return zt
                        End If
                        jdsj = x
                        jdsj2 = ebxj_
                    Case "power"
                        ' ln x = ln a + b·ln t, so the slope is the power b itself and only the
                        ' intercept is exponentiated.
                        sj = LeastSquares(lnx, lx)
                        a = Math.Exp(Val(sj(0))) '使用幂曲线，a
                        b = Val(sj(1)) '求得幂曲线，b
                        a = Num(Math.Round(a, jd)) '删除浮点误差
                        b = Num(Math.Round(b, jd))
                        If Not a = 1 Then
                            ' Exponents other than 1 are written out, with a negative one
                            ' bracketed so the minus stays inside the power; a = 1 drops the
                            ' factor.
                            If b > 0 And Not b = 1 Then
                                zt = a & "*t^" & b
                            ElseIf b < 0 Then
                                zt = a & "*t^(" & b & ")"
                            Else
                                zt = a & "*t"
                            End If
                        Else
                            If b > 0 And Not b = 1 Then
                                zt = "t^" & b
                            ElseIf b < 0 Then
                                zt = "t^(" & b & ")"
                            Else
                                zt = "t"
                            End If
                        End If
                        If equationOnly Then
                            Return zt
                        End If
                        jdsj = lnx
                        jdsj2 = lx
                    Case "pexp"
                        ' Same regression as exp, but the slope is kept as the rate in a·e^(b·t)
                        ' instead of being exponentiated into a base.
                        sj = LeastSquares(lnx, xl)
                        a = Math.Exp(Val(sj(0))) '使用指数曲线，a
                        b = Val(sj(1))
                        a = Num(Math.Round(a, jd)) '删除浮点误差
                        b = Num(Math.Round(b, jd))
                        If Not a = 1 Then
                            If Not b = 1 Then
                                zt = a & "*$e^(" & b & "*t)"
                            Else
                                zt = a & "*$e^t"
                            End If
                        Else
                            If Not b = 1 Then
                                zt = "$e^(" & b & "*t)"
                            Else
                                zt = "$e^t"
                            End If
                        End If
                        If equationOnly Then
                            Return zt
                        End If
                        jdsj = lnx
                        jdsj2 = xl
                    Case "rpexp"
                        ' Zero times or values end the fit with an empty string, as for rexp. The
                        ' line ln x = ln a + b/t then gives a·e^(b/t).
                        n = 0
                        For i = 0 To w
                            For j = 0 To h
                                If xl(n) = 0 OrElse x(n) = 0 Then Return ""
                                ebxj_(n) = 1 / xl(n)
                                n += 1
                            Next j
                        Next i
                        sj = LeastSquares(lnx, ebxj_) '执行指数分配
                        a = Math.Exp(Val(sj(0))) '使用指数曲线，a
                        b = Val(sj(1))
                        a = Num(Math.Round(a, jd)) '删除浮点误差
                        b = Num(Math.Round(b, jd))
                        If Not a = 1 Then
                            If Not b = 1 Then
                                zt = a & "*$e^(" & b & "/t)"
                            Else
                                zt = a & "*$e^(1/t)"
                            End If
                        Else
                            If Not b = 1 Then
                                zt = "$e^(" & b & "/t)"
                            Else
                                zt = "$e^(1/t)"
                            End If
                        End If
                        If equationOnly Then
                            Return zt
                        End If
                        jdsj = lnx
                        jdsj2 = ebxj_
                    Case "spow"
                        ' Only a zero value stops this fit, since 1/x is taken; the times enter
                        ' through e^(−t), already held in ebxj.
                        n = 0
                        For i = 0 To w
                            For j = 0 To h
                                If x(n) = 0 Then Return ""
                                zxj(n) = 1 / x(n)
                                n += 1
                            Next j
                        Next i
                        sj = LeastSquares(zxj, ebxj) '执行S曲线分配
                        a = Num(Math.Round(sj(0), jd)) '删除浮点误差
                        b = Num(Math.Round(sj(1), jd))
                        If b = 1 Then
                            If Not a = 0 Then
                                zt = "1/(" & a & "+$e^(-t))"
                            Else
                                zt = "1/$e^(-t)"
                            End If
                        ElseIf b > 0 Then
                            If Not a = 0 Then
                                zt = "1/(" & a & "+" & b & "*$e^(-t))"
                            Else
                                zt = "1/(" & b & "*$e^(-t))"
                            End If
                        ElseIf b < 0 Then
                            If Not a = 0 Then
                                ' A negative b carries its own minus, so a and b are joined
                                ' without a plus: a = 2 and b = −0.5 give 1/(2-0.5*$e^(-t)).
                                zt = "1/(" & a & b & "*$e^(-t))"
                            Else
                                zt = "1/(" & b & "*$e^(-t))"
                            End If
                        Else
                            ' With b = 0 the curve is the constant 1/a, bracketed when a is
                            ' negative; with a = 0 as well it is 0.
                            If a > 0 Then
                                zt = "1/" & a
                            ElseIf a < 0 Then
                                zt = "1/(" & a & ")"
                            Else
                                zt = "0"
                            End If
                        End If
                        If equationOnly Then
                            Return zt
                        End If
                        jdsj = zxj
                        jdsj2 = ebxj
                    Case "respow"
                        n = 0
                        For i = 0 To w
                            For j = 0 To h
                                If xl(n) = 0 OrElse x(n) = 0 Then Return ""
                                ebxj_(n) = 1 / xl(n)
                                zxj(n) = 1 / x(n)
                                n += 1
                            Next j
                        Next i
                        sj = LeastSquares(zxj, ebxj_) '执行指数分配
                        a = Num(Math.Round(sj(0), jd)) '删除浮点误差
                        b = Num(Math.Round(sj(1), jd))
                        zt = "1/(" & a & "+" & b & "/t)"
                        ' A zero intercept turns 1/(0+2/t) into 1/(2/t), and a negative b turns +-
                        ' into -.
                        zt = zt.Replace("(0+", "(")
                        zt = zt.Replace("+-", "-")
                        If equationOnly Then
                            Return zt
                        End If
                        jdsj = zxj
                        jdsj2 = ebxj_
                End Select


                ' Both branches check the fit against the original values and times, whatever
                ' transform the model used. Only with supplied times is the correlation of the
                ' fitted pair added, and only without them are forecasts made.
                If tt = "" Then
                    result = result & vbCrLf & "预测方程：" & zt.Replace("$", "")
                    ' n here is the count, which every branch above leaves equal to the number of
                    ' values.
                    Call CheckFit(x, xl, zt, n)
                Else
                    result = result & vbCrLf & "拟合曲线：" & zt.Replace("$", "")
                    Call CheckFit(x, xl, zt, n)
                    Call Correlation(jdsj, jdsj2)
                End If

                If tt = "" And Not equationOnly Then
                    result &= vbCrLf & "预测结果："
                    ' Every t written by the model branches is marked as $t, and the range starts
                    ' one step after the last default time: with 5 values and HowMany 3 the suffix
                    ' is {$t:6;9}. Only the first HowMany results of row 0 are read.
                    sj = zt.Replace("t", "$t")
                    sj &= "{$t:" & n + 1 & ";" & n + HowMany + 1 & "}" '设置预测范围
                    yuce = GetResult(sj)
                    For i = 0 To HowMany - 1
                        result &= yuce(0, i) & "  "
                    Next
                End If
            End If
        End If
    End Function
    ' GetResult at the given places (by default the data as typed): GetResult rounds to Round
    ' (精度), which sets only the results' decimals.
    Private Function GetData(ByVal value As String, Optional ByVal places As Byte = 15)
        ' Round is shared, so it is saved and put back in Finally; an error inside GetResult still
        ' leaves the caller's precision in place.
        Dim keep As Byte = Round
        Round = places
        Try
            Return GetResult(value)
        Finally
            Round = keep
        End Try
    End Function

    ' A coefficient for the equation text: a Decimal's text never takes the E notation that
    ' GetResult can't read. NaN and infinity stay as they are.
    Private Function Num(ByVal value As Double) As Object
        If Double.IsNaN(value) OrElse Double.IsInfinity(value) Then Return value
        ' CDec throws OverflowException for magnitudes beyond Decimal's range, about 7.9e28.
        Return CDec(value)
    End Function

    '误差处理模块
    Private Sub CheckFit(ByVal vx As Object, ByVal vt As Object, ByVal curve As String, ByVal n As Integer)
        Dim rnd1 As Object
        Dim rnd2 As Object
        Dim zt As String
        Dim length As Integer
        Dim yuan As String
        Dim qian As String
        Dim cha As String
        Dim avg_yuan As Object
        Dim sum1 As Object
        Dim sum2 As Object
        Dim avg_cha As Object
        Dim wucha As Object
        Dim curve_ As String
        Dim curveValue As Object
        Dim j As Integer
        sum1 = 0
        sum2 = 0
        ' The equation is evaluated at every time in one call. Times 1, 2, 3 end the text with
        ' {$t:1,2,3}, once the trailing space is trimmed and the rest turned into commas, and the
        ' fitted values come back down column 0.
        curve_ = curve.Replace("t", "$t") & "{$t:"
        For j = 0 To n - 1
            curve_ &= vt(j) & " "
        Next j
        curve_ = curve_.Trim().Replace(" ", ",")
        curve_ &= "}"
        curveValue = GetData(curve_)
        ' length is the widest integer part among the data, and each column is Round + length + 3
        ' characters wide: with 125.5 the largest value and Round 4, that is 10.
        For j = 0 To n - 1
            If Len(CStr(Int(vx(j)))) > length Then length = Len(CStr(Int(vx(j))))
        Next
        For j = 0 To n - 1
            sum1 += vx(j) '求原数据的均值
            wucha = vx(j) - curveValue(j, 0) '求一次偏差
            sum2 += wucha '对偏差求和
            ' Only the listed values are rounded: the spreads below are taken from the exact ones.
            wucha = Math.Round(wucha, Round)
            ' Each data entry gets a space before padding so long values stay apart; the fitted
            ' and error rows are only padded.
            yuan &= (CStr(vx(j)) & " ").PadRight(Round + length + 3, " ")
            qian &= CStr(Math.Round(curveValue(j, 0), Round)).PadRight(Round + length + 3, " ")
            cha &= CStr(wucha).PadRight(Round + length + 3, " ")
        Next j
        avg_yuan = sum1 / n
        avg_cha = sum2 / n
        sum1 = 0
        sum2 = 0
        ' sum1 is n times the variance of the data, and sum2 is n times the variance of the
        ' residuals about their mean. n cancels, so rnd2 is the ratio of the two standard
        ' deviations.
        For j = 0 To n - 1 '求方差
            sum1 += (vx(j) - avg_yuan) ^ 2
            sum2 += (vx(j) - curveValue(j, 0) - avg_cha) ^ 2
        Next j
        rnd2 = (sum2 / sum1) ^ 0.5
        ' rnd1 keeps the unrounded ratio, so the grade is judged before display rounding: 0.3504
        ' grades 二级 even though Round 2 shows it as 0.35.
        rnd1 = rnd2
        rnd2 = Math.Round(rnd2, Round)
        ' Grades step at 0.35, 0.5 and 0.65, each bound inclusive; anything larger is grade four.
        If rnd1 <= 0.35 Then
            rnd2 = "验差比值：" & CStr(rnd2).PadRight(25, " ") & "精度等级：一级"
        ElseIf rnd1 <= 0.5 Then
            rnd2 = "验差比值：" & CStr(rnd2).PadRight(25, " ") & "精度等级：二级"
        ElseIf rnd1 <= 0.65 Then
            rnd2 = "验差比值：" & CStr(rnd2).PadRight(25, " ") & "精度等级：三级"
        Else
            rnd2 = "验差比值：" & CStr(rnd2).PadRight(25, " ") & "精度等级：四级(不宜使用)"
        End If
        ' The three aligned rows follow the equation line in result, then the ratio and grade
        ' line.
        zt &= "原始数据：" & yuan
        zt &= vbCrLf & "曲线数据：" & qian
        zt &= vbCrLf & "拟合误差：" & cha
        result = result & vbCrLf & zt & vbCrLf & rnd2
    End Sub

    '进行回归所需的矩阵计算，求得A、B参数
    Private Function LeastSquares(ByVal dx As Object, ByVal dt As Object)
        ' Fits dx = data(0) + data(1)·dt. The slope is (nΣ(t·x) − Σt·Σx)/(nΣt² − (Σt)²) and the
        ' intercept is mean(x) − slope·mean(t). With dx 2, 4, 6 and dt 1, 2, 3 the slope is (84 −
        ' 72)/(42 − 36) = 2 and the intercept 4 − 2·2 = 0.
        Dim data(1), sx1, sx1t, xt2, xtt
        Dim i, n As Integer
        ' n comes from dx, so dt must have at least as many entries.
        n = UBound(dx, 1) + 1
        For i = 0 To n - 1
            sx1 += dx(i)
            xtt += dt(i)
            sx1t += dt(i) ^ 2
            xt2 += dt(i) * dx(i)
        Next i
        data(1) = ((n * xt2) - (xtt * sx1)) / ((n * sx1t) - (xtt ^ 2)) '计算公式
        data(0) = (sx1 / n) - ((data(1) * xtt) / n)
        ' Both are rounded to 8 places before return, so models that exponentiate them start from
        ' the rounded values.
        data(0) = Math.Round(data(0), 8) '删除浮点误差
        data(1) = Math.Round(data(1), 8) '删除浮点误差
        Return data
    End Function

    ''' <summary>
    ''' Computes the Pearson correlation of dx with dt from Decimal sums and appends the coefficient
    ''' and a verbal strength to result.
    ''' </summary>
    Private Sub Correlation(ByVal dx As Object, ByVal dt As Object)
        Dim i As Integer
        Dim k As Decimal
        Dim n As Integer = UBound(dx, 1) + 1
        Dim x1, x2, xt, t2, sx, st As Decimal
        Dim j As Decimal

        For i = 0 To n - 1
            sx += dx(i)
            st += dt(i)
        Next i
        ' xt and x1 are the two means; xt is reused afterwards to hold the coefficient.
        xt = sx / n
        x1 = st / n
        For i = 0 To n - 1
            x2 += (dx(i) - xt) ^ 2
            t2 += (dt(i) - x1) ^ 2
            k += (dx(i) - xt) * (dt(i) - x1)
        Next i
        ' r = Σ(dx − mean)(dt − mean) / √(Σ(dx − mean)² · Σ(dt − mean)²), with the square roots
        ' taken in Double.
        xt = (k / (Math.Pow(x2, 0.5) * Math.Pow(t2, 0.5)))
        ' Rounding comes first and decides the band: with Round 4, r = 0.99996 becomes 1 and reads
        ' 完全, while r = −0.92 reads 高度 through its absolute value.
        xt = Math.Round(xt, Round)
        result &= vbCrLf & "相关系数：" & CStr(xt).PadRight(25, " ")
        j = Math.Abs(xt)
        Select Case j
            Case 0
                result &= "相关程度：不存在相关性"
            Case Is < 0.3
                result &= "相关程度：微弱"
            Case Is < 0.5
                result &= "相关程度：底度"
            Case Is < 0.8
                result &= "相关程度：显著"
            Case Is < 1
                result &= "相关程度：高度"
            Case 1
                result &= "相关程度：完全"
        End Select
    End Sub

    ''' <summary>
    ''' Lists the data, its consecutive ratios when no value is zero, and its first, second and
    ''' third differences. Each row is led by the population standard deviation of its entries.
    ''' </summary>
    Public Sub diff(ByVal value As String)
        value = Replace(value, " ", ",")
        value = Replace(value, ";", ",")
        ' As in Forecast, rows are merged into one comma list before parsing.
        Dim x As Object = GetData(value) '转换原始数据为数组
        Dim ratiosPossible As Boolean
        Dim i, j, m, n, length As Integer
        Dim index As Integer = 0
        Dim temp() As String
        Dim buf As String
        Dim total() As Decimal
        Dim mean() As Decimal
        Dim roi(,) As Decimal
        If Not IsArray(x) Then
            MsgBox("不能进行差分分析，因为原始数据无法分析")
        Else
            m = UBound(x, 1)
            n = UBound(x, 2) '数据个数
            Dim z((n + 1) * (m + 1))
            ratiosPossible = True
            For i = 0 To m
                For j = 0 To n
                    z(index) = x(i, j)
                    ' length starts as the widest integer part among the values and later becomes
                    ' the column width.
                    If length < Len(CStr(Int(x(i, j)))) Then
                        length = Len(CStr(Int(x(i, j))))
                    End If
                    ' A zero anywhere turns the ratio row off, since each ratio divides by the
                    ' value before it.
                    If z(index) = 0 Then
                        ratiosPossible = False
                    End If
                    index += 1
                Next j
            Next i
            ' Third differences need at least four values, which also keeps the divisors index − 3
            ' below at 1 or more.
            If index < 4 Then
                MsgBox("数据太少，不能进行差分!")
            Else
                ' ReDim fills roi and total with zeros, so entries a row never sets print as 0.
                ReDim roi(2, index - 1)
                ReDim total(2)
                ReDim mean(2)
                ReDim temp(2)
                ' Round - 2, at least 0, is passed to Math.Round as a digit count.
                length += Round 'Round计算精度
                buf = "实际数据："
                For i = 0 To index - 1
                    buf &= (CStr(z(i)) & " ").PadRight(length, " ")
                Next
                result &= vbCrLf & buf
                If ratiosPossible Then '判断是不是满足求比率的情况
                    total(0) = 0
                    For i = 1 To index - 1
                        roi(0, i) = z(i) / z(i - 1)
                        total(0) = total(0) + roi(0, i)
                        ' Each ratio enters the total unrounded and is stored rounded, so the mean
                        ' comes from exact ratios and the spread from rounded ones. For 1, 2, 4, 8
                        ' the row reads 0, 2, 2, 2.
                        roi(0, i) = Math.Round(roi(0, i), Math.Max(Round - 2, 0))
                    Next
                    mean(0) = total(0) / (index - 1)
                    total(0) = 0
                    For i = 1 To index - 1
                        total(0) = total(0) + (roi(0, i) - mean(0)) ^ 2
                    Next
                    mean(0) = Math.Sqrt(total(0) / (index - 1))
                    ' Position 0 of each row holds that row's spread, ahead of its values at
                    ' positions 1 onward.
                    roi(0, 0) = Math.Round(mean(0), Math.Max(Round - 2, 0))
                    temp(0) = "一阶比率："
                    For i = 0 To index - 1
                        temp(0) += (roi(0, i).ToString() & " ").PadRight(length, " ") ' 整理显示结果
                    Next
                    result &= vbCrLf & temp(0)
                End If
                ' Row 0 is reused for first differences, so the ratio row must already be appended
                ' to result by this point.
                total(0) = 0
                '差分开始
                For i = 1 To index - 1
                    ' For 1, 2, 4, 8 the first differences are 1, 2, 4, the second 1, 2, and the
                    ' third 1.
                    roi(0, i) = z(i) - z(i - 1)
                    total(0) = total(0) + roi(0, i)
                Next
                mean(0) = total(0) / (index - 1)

                total(0) = 0
                For i = 1 To index - 1
                    total(0) = total(0) + (roi(0, i) - mean(0)) ^ 2
                Next
                mean(0) = Math.Sqrt(total(0) / (index - 1))
                roi(0, 0) = Math.Round(mean(0), Math.Max(Round - 2, 0))
                ' Starting at 2 keeps roi(0, 0), which now holds a spread, out of the second
                ' differences; the third-order loop starts at 3 for the same reason.
                For i = 2 To index - 1
                    roi(1, i) = roi(0, i) - roi(0, i - 1)
                    total(1) = total(1) + roi(1, i)
                Next
                mean(1) = total(1) / (index - 2) '均值
                total(1) = 0
                For i = 2 To index - 1
                    total(1) = total(1) + (roi(1, i) - mean(1)) ^ 2
                Next
                mean(1) = Math.Sqrt(total(1) / (index - 2)) '求方差
                roi(1, 0) = Math.Round(mean(1), Math.Max(Round - 2, 0))
                For i = 3 To index - 1
                    roi(2, i) = roi(1, i) - roi(1, i - 1)
                    total(2) = total(2) + roi(2, i)
                Next
                mean(2) = total(2) / (index - 3)
                total(2) = 0
                For i = 3 To index - 1
                    total(2) = total(2) + (roi(2, i) - mean(2)) ^ 2
                Next
                mean(2) = Math.Sqrt(total(2) / (index - 3))
                roi(2, 0) = Math.Round(mean(2), Math.Max(Round - 2, 0))
                temp(0) = "一阶差分："
                temp(1) = "二阶差分："
                temp(2) = "三阶差分："
                ' Leading positions a row never fills print as 0: position 1 for second
                ' differences, positions 1 and 2 for third.
                For i = 0 To index - 1
                    temp(0) &= (roi(0, i).ToString & " ").PadRight(length, " ")
                    temp(1) &= (roi(1, i).ToString & " ").PadRight(length, " ")
                    temp(2) &= (roi(2, i).ToString & " ").PadRight(length, " ")
                Next
                result &= vbCrLf & temp(0) & vbCrLf & temp(1) & vbCrLf & temp(2) & vbCrLf  '整理显示结果
            End If
        End If
    End Sub

    '解方程
    Public Sub equation(ByVal value As Object, ByVal var As String)
        Dim zt As String
        Dim jg As String
        Dim i, j As Integer
        ' f(x) becomes x, the name used for the unknown in the text; with several unknowns it is
        ' numbered x1, x2 and so on.
        var = var.Replace("f(", "")
        var = var.Replace(")", "")
        value = Replace(value, " ", ",")
        value = Replace(value, ";", ",")
        ' The number of comma-separated parts picks the form. One part is a matrix or value set to
        ' zero, two are a coefficient and a right side, and three are a quadratic's a, b and c.
        ' More than three are refused.
        Dim xe As Object = value.split(",") '分离自变数、等号右边
        Dim zsx As String
        Select Case UBound(xe) '判断是几元方程
            Case 0 '解一元方程
                value = GetResult(value) '获得系数矩阵
                ' A matrix is only written out and reported as having infinitely many solutions; a
                ' single value v is written as v*x=0, with x = 0 as the answer.
                If IsArray(value) Then '解方程
                    Dim w As Integer = UBound(value, 1)
                    Dim h As Integer = UBound(value, 2)
                    If w = 0 Then '解一元多次方程
                        zt = "解方程："
                        ' Zero coefficients are skipped except the last, which always closes the
                        ' row: 2, 0, 3 gives 2*x1+3*x3=0.
                        For i = 0 To h - 1
                            If Not value(0, i) = 0 Then
                                zt &= value(0, i) & "*" & var & (i + 1) & "+"
                            End If
                        Next i
                        zt &= value(0, i) & "*" & var & (i + 1) & "=0"
                        jg = "其解为：无穷多个解 "
                    Else '解多元方程
                        zt = "解方程组："
                        For i = 0 To w
                            For j = 0 To h
                                If Not value(i, j) = 0 Then
                                    zt &= value(i, j) & "*" & var & (j + 1) & "+"
                                End If
                            Next
                            ' Drops the trailing plus of each row before appending =0.
                            zt = Left(zt, Len(zt) - 1) & "=0"
                            zt &= "  "
                        Next
                        jg = "其解为：无穷多个解"
                    End If
                Else
                    zt = "解方程：" & value & "*" & var & "=0"
                    jg = "其解为：" & var & "=0"
                End If
            Case 1 '以下是处理二元方程式，因为可以化简为二元方程式
                Dim first As Object = GetResult(xe(0))
                Dim second As Object = GetResult(xe(1))
                Dim jz As Object
                Dim j1 As Object
                If IsArray(first) Then '多元多次方程
                    Dim w1, h1, h2, h3 As Integer
                    h1 = UBound(first, 1)
                    h2 = UBound(first, 2)
                    ' A right-hand matrix is copied into one with as many rows as first has
                    ' columns, padded with zero rows. A single value is repeated down one column
                    ' instead, so 5 against a 2×2 matrix gives the column 5, 5.
                    If IsArray(second) Then 'X^?+(+X^??)+C=0
                        w1 = UBound(second, 1)
                        h3 = UBound(second, 2)
                        jz = New Object(h2, h3) {}
                        For i = 0 To h2
                            For j = 0 To h3
                                If i <= w1 Then
                                    jz(i, j) = second(i, j) '将!数据存入第二行
                                Else
                                    jz(i, j) = 0
                                End If
                            Next
                        Next
                    Else
                        jz = New Object(h2, 0) {}
                        For i = 0 To h2
                            jz(i, 0) = second
                        Next
                    End If
                    ' Only square coefficient matrices are solved. With h3 = 0 (one right-hand
                    ' column) each row is written out; otherwise the compact form is shown.
                    If UBound(first, 1) = UBound(first, 2) Then
                        If h3 = 0 Then
                            zt = "解方程组：{"
                            For i = 0 To UBound(first, 1)
                                For j = 0 To UBound(first, 2)
                                    If Not first(i, j) = 0 Then
                                        If first(i, j) = -1 Then
                                            zt = zt & "-" & var & (j + 1) & "+"
                                        ElseIf first(i, j) = 1 Then
                                            zt = zt & var & (j + 1) & "+"
                                        Else
                                            zt = zt & first(i, j) & "*" & var & (j + 1) & "+"
                                        End If
                                    End If
                                Next j
                                zt = zt & "="
                                zt = zt & jz(i, 0) & "  " '左右分别加等于号，再加上第一项和第二项
                            Next
                            zt = zt.Trim & "}"
                        Else
                            zt = "解方程：" & xe(0) & "*" & var & "=" & xe(1)
                        End If
                        ' The MRe result for the coefficient matrix is multiplied by jz through
                        ' MMul. Row j of the product is unknown j + 1, with one value per
                        ' right-hand column.
                        Dim s As ClsMatrix = New ClsMatrix
                        first = s.MRe(first)
                        jz = s.MMul(first, jz)
                        jg = "其解为："
                        For j = 0 To h2
                            jg &= var & (j + 1) & "="
                            For i = 0 To UBound(jz, 2)
                                jg &= Math.Round(jz(j, i), Round) & "  "
                            Next
                        Next
                    Else
                        zt = "解方程：" & xe(0) & "*X+" & xe(1) & "=0"
                        jg = "未知解法"
                    End If
                Else
                    ' Both parts are single values, so x = second/first: "2,6" gives x = 3. Parts
                    ' typed as expressions have their evaluated values listed after the equation.
                    If IsNumeric(first) And IsNumeric(second) Then '一元一次方程 
                        zt = "解方程：" & xe(0) & "*" & var & "=" & xe(1)
                        If Not (IsNumeric(xe(0)) AndAlso IsNumeric(xe(1))) Then
                            zt &= "    (其中："
                            If Not IsNumeric(xe(0)) Then zt = zt & xe(0) & "=" & first & "  "
                            If Not IsNumeric(xe(1)) Then zt = zt & xe(1) & "=" & second
                            zt &= ")"
                        End If
                        j1 = second / first
                        j1 = Math.Round(j1, Round)
                        jg = "其解为：" & var & "=" & j1
                    ElseIf IsNumeric(first) And IsArray(second) Then
                        ' A vector right side is divided by the scalar through GetResult and read
                        ' back one row per unknown.
                        jz = GetResult(xe(1) & "/" & xe(0))
                        zt = "解方程：" & xe(0) & var & "=" & xe(1) '整理方程式
                        jg = "其解为："
                        For j = 0 To UBound(jz, 1)
                            jg &= var & (j + 1) & "="
                            For i = 0 To UBound(jz, 2)
                                jg &= Math.Round(jz(j, i), Round) & "  "
                            Next
                        Next
                    End If
                End If
            Case 2
                Dim first As Object = GetResult(xe(0))
                Dim second As Object = GetResult(xe(1))
                Dim third As Object = GetResult(xe(2))
                Dim zc, z1
                Dim data1, data2
                If IsNumeric(first) And IsNumeric(second) And IsNumeric(third) Then
                    ' With a zero x^2 coefficient, b*x + c = 0 goes to the two-part form as b*x = -c
                    ' and this call ends, so nothing below runs.
                    If first = 0 Then '解一元一次方程
                        equation(second & "," & -third, var)
                        Exit Sub
                    End If
                    zt = "解方程：" & xe(0) & "*" & var & "^2+" & xe(1) & "*" & var & "+" & xe(2) & "=0"
                    If Not (IsNumeric(xe(0)) AndAlso IsNumeric(xe(1)) AndAlso IsNumeric(xe(2))) Then
                        zt &= vbCrLf & "（其中："
                        If Not IsNumeric(xe(0)) Then zt = zt & xe(0) & "=" & first & "  "
                        If Not IsNumeric(xe(1)) Then zt = zt & xe(1) & "=" & second & "  "
                        If Not IsNumeric(xe(2)) Then zt = zt & xe(2) & "=" & third
                        zt &= "）"
                    End If

                    ' The discriminant picks the case: for 1, −3, 2 it is 9 − 8 = 1 > 0, giving x1
                    ' = 2 and x2 = 1.
                    z1 = second ^ 2 - (4 * first * third)
                    zsx = vbCrLf
                    If z1 > 0 Then
                        zsx &= "因为  Deta=b^2 - 4ac = " & z1 & " > 0  " & vbCrLf & "所以  方程有两个不相等实数根"
                        zc = (-second + Math.Sqrt(z1)) / (2 * first)
                        zc = Math.Round(zc, Round)
                        jg = "两根分别为： " & var & "1=" & zc & "  "
                        zc = (-second - Math.Sqrt(z1)) / (2 * first)
                        zc = Math.Round(zc, Round)
                        jg &= var & "2=" & zc
                    ElseIf z1 = 0 Then
                        zsx &= "因为  Deta=b^2 - 4ac  = 0  " & vbCrLf & "所以  方程有两个相等实数根"
                        zc = (-second + Math.Sqrt(z1)) / (2 * first)
                        zc = Math.Round(zc, Round)
                        jg = "其解为： " & var & "1=" & var & "2=" & zc
                    Else
                        zsx &= "因为  Deta=b^2 - 4ac = " & z1 & " < 0  " & vbCrLf & "所以  方程无实数解， 有两个共扼复数根"
                        ' The real part is −b/(2a) and the imaginary part √|D|/(2a): for 1, 2, 5,
                        ' D = −16 and the roots are −1+2i and −1−2i.
                        z1 = Math.Abs(z1)
                        data1 = -second / (2 * first)
                        data1 = Math.Round(data1, Round)
                        data2 = Math.Sqrt(z1) / (2 * first) '开平方根
                        data2 = Math.Round(data2, Round)
                        zc = data1 & "+" & data2 & "*i"
                        jg = "两复根分别为： " & var & "1=" & zc & "  "
                        data1 = -second / (2 * first)
                        data1 = Math.Round(data1, Round)
                        data2 = Math.Sqrt(z1) / (2 * first)
                        data2 = Math.Round(data2, Round)
                        zc = data1 & "-" & data2 & "*i"
                        jg &= var & "2=" & zc
                    End If
                Else
                    zt = "方程：" & xe(0) & "*" & var & "^2+" & xe(1) & "*" & var & "+" & xe(2) & "=0"
                    jg &= "未知解法"
                End If
            Case Else
                ' More than three parts end the call here, before the tidying below.
                result &= vbCrLf & "暂时不能解此方程！！！"
                Exit Sub
        End Select
        '处理结果，优化结果
        zt = zt.Replace("+1*", "+")
        zt = zt.Replace("-1*", "-")
        zt = zt.Replace("+0*" & var, "")
        ' A +0 that no digit or point follows is removed: …*x+0=0 loses it, while +0.5 and +05
        ' keep it.
        zt = System.Text.RegularExpressions.Regex.Replace(zt, "\+0(?![\d.])", "")
        ' Rows built with a trailing plus before = lose it here.
        zt = zt.Replace("+=", "=")
        zt = zt.Replace("：1*", "：")
        zt = zt.Replace("+-", "-")
        jg = jg.Replace("+-", "-")
        jg = jg.Replace("+1*", "+")
        jg = jg.Replace("-1*", "-")
        ' A zero real part in a complex root is dropped: x1=0+2*i becomes x1=2*i, and x1=0-2*i
        ' becomes x1=-2*i.
        jg = jg.Replace("=0-", "=-")
        jg = jg.Replace("=0+", "=")
        ' zsx is set only for quadratics; elsewhere it is Nothing and adds nothing to the text.
        result = result & vbCrLf & zt & zsx & vbCrLf & jg
    End Sub
End Module
