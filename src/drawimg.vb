' Plots one chosen function, distribution or conic on the main form's picture box with GDI+, and
' writes its properties in the top-left corner when the form's message checkbox is ticked. The
' constructor puts the origin at the picture's centre, offset by the form's two move boxes. draw
' paints the axes through drawXY, shifts the origin, then samples the chosen curve in small steps.
' It hands each pair of neighbouring points to drawline and each label to drawtxt. drawXY must run
' before either helper, because it creates the Graphics object both of them use. Option Strict Off
' lets numbers be passed straight into drawtxt's string parameter and lets text box contents go
' through Val and Int.
Option Strict Off
Option Explicit On
''' <summary>
''' Holds the plotting state for one form: the origin in pixels and its offset, shared by draw,
''' drawXY and the two drawing helpers.
''' </summary>
Public Class drawimg
    ''' <summary>
    ''' Form that supplies the picture box, the pen-width combo box and the message checkbox read
    ''' throughout; set by the constructor.
    ''' </summary>
    Public frm As formMain
    ''' <summary>
    ''' Graphics of the picture box, created anew by every drawXY call; drawline and drawtxt draw
    ''' through it, so they need drawXY to have run first.
    ''' </summary>
    Dim g As Graphics
    ''' <summary>
    ''' Pixel coordinates of the origin: the picture's centre after construction, and the shifted
    ''' origin once draw has run.
    ''' </summary>
    Public x As Single
    Public y As Single
    ''' <summary>
    ''' Origin offset in pixels, five times the numbers typed in the form's move boxes; a positive
    ''' vx moves the origin right and a positive vy moves it up.
    ''' </summary>
    Public vx As Single
    Public vy As Single

    ''' <summary>
    ''' Reads the picture size and the offsets once. Val yields 0 for text that does not start with
    ''' a number, so a blank box leaves the origin centred. Example: a 600 by 400 picture with move
    ''' boxes 2 and 1 gives x=300, y=200, vx=10, vy=5.
    ''' </summary>
    Sub New(ByVal obj As formMain)
        x = obj.Pic.Width / 2
        y = obj.Pic.Height / 2
        vx = Val(obj.TxtXmv.Text) * 5
        vy = Val(obj.TxtYmv.Text) * 5
        frm = obj
    End Sub
    ''' <summary>
    ''' Draws the curve named by kind with parameters a, b and c, sampling x from xs to xe in curve
    ''' units, while scalx and scaly set the zoom. Each case turns a value into pixels as origin
    ''' plus value times px or py; screen y is subtracted so larger values go up. The parameters are
    ''' ByVal, so the reassignments of a, b, c, xs and xe inside the cases stay local.
    ''' </summary>
    Sub draw(ByVal kind As String, ByVal a As Single, ByVal b As Single, ByVal c As Single, ByVal color As Color, ByVal xs As Single, ByVal xe As Single, ByVal scalx As Integer, ByVal scaly As Integer)
        ' Ends of the current segment. After the Select they still hold the last segment's start,
        ' which is where the formula text is finally written.
        Dim xa As Single, ya As Single, xb As Single, yb As Single
        Dim i As Single, j As Single
        ' Pixels per unit along x and y. Both come from the origin's y, not x, and are taken
        ' before the shift. Example: y=200 with scalx=50 gives 200*50/1000 = 10 pixels per unit.
        Dim px As Single = y * scalx / 1000
        Dim py As Single = y * scaly / 1000
        ' Formula text built by each case and drawn at the end next to the curve; some cases empty
        ' it once the property panel has shown it.
        Dim funstr As String
        ' Squeezed copy of a parameter that many cases use as a height, intercept or radius, so
        ' the drawing stays within about ten units.
        Dim fy As Single

        ' The axes come first, drawn from the unshifted fields, because this call also creates the
        ' Graphics object that every later drawline and drawtxt relies on.
        drawXY()

        ' From here x and y hold the pixel position of the moved origin, and vy is subtracted
        ' because screen y grows downward. The fields keep this shifted value after draw returns;
        ' drawline and drawtxt take their bounds from the picture's size.
        x = x + vx
        y = y - vy
        ' Chooses the curve by its label; a label that matches no case draws nothing but the end
        ' labels.
        Select Case kind
            Case "一次函数"
                ' Draws the line y = a*x + b unless both are zero.
                If a <> 0 Or b <> 0 Then
                    ' Tanh squeezes the intercept into -10..10 for drawing. b=5 gives 10*tanh(0.5)
                    ' = 4.62 and b=30 gives 9.95, while small values stay close: b=1 gives 0.997.
                    ' The labels still show the true b.
                    fy = Math.Tanh(b / 10) * 10
                    ' A straight line needs no fine sampling, so it goes in whole units; because i
                    ' is j+1, the last segment ends at xe.
                    For j = xs To xe - 1 Step 1
                        i = j + 1
                        xa = x + j * px
                        ya = y - (a * j + fy) * py
                        xb = x + i * px
                        yb = y - (a * i + fy) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    ' Builds the raw text and then tidies it. Example a=1, b=-3: "f(x)=1x+-3"
                    ' becomes "f(x)=x+-3" and then "f(x)=x-3". With a=0, b=3 the "=0x" and "=+"
                    ' steps turn "f(x)=0x+3" into "f(x)=3".
                    funstr = "f(x)=" & a & "x+" & b
                    funstr = funstr.Replace("=1x", "=x")
                    funstr = funstr.Replace("=-1x", "=-x")
                    funstr = funstr.Replace("=0x", "=")
                    funstr = funstr.Replace("=+", "=")
                    funstr = funstr.Replace("+-", "-")
                    ' Removes a "+0" term, with an optional x after it, unless a digit or point
                    ' follows. So "f(x)=2x+0" becomes "f(x)=2x", while "+0.5" is kept.
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    ' The intercept labels sit where the drawn line crosses the axes, using the
                    ' squeezed fy, but they show the true values. The drawn line meets the x-axis
                    ' at -fy/a.
                    drawtxt(b, x, y - fy * py, Color.Gray) '纵截距
                    drawtxt(-b / a, x - fy / a * px, y, Color.Gray) '横截距
                    ' The property panel is written from the top-left corner in rows 20 pixels
                    ' apart.
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("直线方程" & funstr, 20, 20, Color.Gray)
                        drawtxt("与y轴交于" & b, 20, 40, Color.Gray)
                        ' Only a non-zero slope reports a direction and the x-axis crossing -b/a.
                        Select Case a
                            Case Is > 0
                                drawtxt("单调递增", 20, 80, Color.Gray)
                                drawtxt("与x轴交于" & (-b / a), 20, 60, Color.Gray)
                            Case Is < 0
                                drawtxt("单调递减", 20, 80, Color.Gray)
                                drawtxt("与x轴交于" & (-b / a), 20, 60, Color.Gray)
                            Case 0
                        End Select
                    End If
                End If
            Case "二次函数"
                ' Draws a*x^2 + b*x + c only when a is non-zero.
                If a <> 0 Then
                    '小振荡水平代表值的变化而变化，大振荡水平不会随c值得变化而变化。
                    fy = Math.Tanh(c / 10) * 10
                    ' The y-intercept label sits at the squeezed height fy, which is where the
                    ' plotted curve crosses the axis.
                    drawtxt(c, x, y - fy * py, Color.Gray) '纵截距
                    ' Example a=1, b=1, c=0: "f(x)=1x^2+1x+0" becomes "f(x)=x^2+1x+0", then
                    ' "f(x)=x^2+x+0", and the regex strips the "+0". For b=-1 the text "+-1x"
                    ' becomes "+-x" and then "-x".
                    funstr = "f(x)=" & a & "x^2+" & b & "x+" & c
                    funstr = funstr.Replace("=1x", "=x")
                    funstr = funstr.Replace("=-1x", "=-x")
                    funstr = funstr.Replace("=0x^2", "=")
                    funstr = funstr.Replace("+1x", "+x")
                    funstr = funstr.Replace("-1x", "-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("二次方程" & funstr, 20, 20, Color.Gray)
                        ' Worked case a=1, b=-2, c=-3. The vertex x is cx=1 and the discriminant
                        ' pp=4+12=16. The vertex y is (4*1*(-3)-4)/4 = -4. The roots below come
                        ' out as (2+4)/2=3 and (2-4)/2=-1.
                        Dim cx As Single = -b / (2 * a) '顶点横坐标
                        Dim pp As Single = b ^ 2 - 4 * a * c '判别式
                        drawtxt("顶点：(" & cx & "," & (4 * a * c - b ^ 2) / (4 * a) & ")", 20, 40, Color.Gray)
                        drawtxt("对称轴：x=" & cx, 20, 60, Color.Gray)
                        ' The sign of a decides whether the vertex is a minimum or a maximum, and
                        ' which way the curve runs on each side of cx.
                        If a > 0 Then
                            drawtxt("当x<" & cx & "时，单调递减", 20, 80, Color.Gray)
                            drawtxt("当x>" & cx & "时，单调递增", 20, 100, Color.Gray)
                            drawtxt("当x=" & cx & "时，有最小值 Ymin=" & (4 * a * c - b ^ 2) / (4 * a), 20, 120, Color.Gray)
                        Else
                            drawtxt("当x<" & cx & "时，单调递增", 20, 80, Color.Gray)
                            drawtxt("当x>" & cx & "时，单调递减", 20, 100, Color.Gray)
                            drawtxt("当x=" & cx & "时，有最大值 Ymax=" & (4 * a * c - b ^ 2) / (4 * a), 20, 120, Color.Gray)
                        End If
                        ' The discriminant picks zero, one or two x-axis crossings, and each root
                        ' found is also labelled on the axis at its pixel position.
                        Select Case pp
                            Case 0
                                drawtxt("曲线与X轴有一个交点：(" & cx & ",0)", 20, 140, Color.Gray)
                                drawtxt(cx, x + cx * px, y, Color.Gray)
                            Case Is > 0
                                xa = (-b + Math.Sqrt(pp)) / (2 * a)
                                xb = (-b - Math.Sqrt(pp)) / (2 * a)
                                drawtxt("曲线与X轴有两个交点：(" & xa & ",0)，(" & xb & ",0)", 20, 140, Color.Gray)
                                drawtxt(xa, x + xa * px, y, Color.Gray)
                                drawtxt(xb, x + xb * px, y, Color.Gray)
                            Case Else
                                drawtxt("曲线与X轴没有交点", 20, 140, Color.Gray)
                        End Select
                    End If

                    ' Samples every 0.01 unit. The curve uses fy in place of c, so it follows the
                    ' true parabola only while c is small: c=-3 is drawn with fy=-2.91.
                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ya = y - (a * (j ^ 2) + b * j + fy) * py
                        xb = x + i * px
                        yb = y - (a * (i ^ 2) + b * i + fy) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                End If
            Case "对数函数"
                '对数函数y=logax(a>0,且 a ≠ 1),y=loga x 间的关系,y=logax 与 y=logbx 间的关系
                If a > 0 Then
                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' Change of base: log_a(j) = log10(j)/log10(a). For j at or below zero
                        ' Log10 gives NaN or negative infinity, and drawline silently drops those
                        ' segments, so only the part right of the y-axis shows.
                        ya = y - Math.Log10(j) / Math.Log10(a) * py
                        xb = x + i * px
                        yb = y - Math.Log10(i) / Math.Log10(a) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=log(" & a & ",x)"
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("对数方程" & funstr, 20, 20, Color.Gray)
                        ' A base above 1 rises and a base below 1 falls; both cross the x-axis at
                        ' 1.
                        Select Case a
                            Case Is > 1
                                drawtxt("单调递增", 20, 40, Color.Gray)
                                drawtxt("曲线与x轴交于" & 1, 20, 60, Color.Gray)
                            Case Is < 1
                                drawtxt("单调递减", 20, 40, Color.Gray)
                                drawtxt("曲线与x轴交于" & 1, 20, 60, Color.Gray)
                            Case 0
                        End Select

                    End If
                End If
            Case "指数函数"
                ' Draws a^x for a positive base other than 1.
                If a > 0 And a <> 1 Then
                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' Example a=2 at j=3 gives 8 units, which is 8*py pixels above the axis.
                        ya = y - (a ^ j) * py
                        xb = x + i * px
                        yb = y - (a ^ i) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "^x"
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("指数方程" & funstr, 20, 20, Color.Gray)
                        ' Every such curve meets the y-axis at 1, since a^0 = 1.
                        Select Case a
                            Case Is > 1
                                drawtxt("单调递增", 20, 40, Color.Gray)
                                drawtxt("曲线与y轴交于" & 1, 20, 60, Color.Gray)
                            Case Is < 1
                                drawtxt("单调递减", 20, 40, Color.Gray)
                                drawtxt("曲线与y轴交于" & 1, 20, 60, Color.Gray)
                            Case 0
                        End Select

                    End If
                End If
            Case "幂函数"
                ' Draws x^a for non-zero a.
                If a <> 0 Then
                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' For negative j with a non-integer exponent the power is NaN. For
                        ' negative a, j=0 gives infinity. Both are dropped by drawline.
                        ya = y - (j ^ a) * py
                        xb = x + i * px
                        yb = y - (i ^ a) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    ' Negative exponents are wrapped in brackets, so a=-2 gives "f(x)=x^(-2)".
                    If a > 0 Then
                        funstr = "f(x)=x^" & a
                    Else
                        funstr = "f(x)=x^(" & a & ")"
                    End If
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("幂函数方程" & funstr, 20, 20, Color.Gray)

                        Select Case a
                            Case Is > 1
                                drawtxt("图像经过点(0,0)和点(1,1)", 20, 40, Color.Gray)
                                ' Int(a)=a tests for a whole exponent. Mod 2 then splits even
                                ' powers, symmetric about the y-axis, from odd ones, symmetric
                                ' about the origin.
                                If Int(a) = a Then
                                    If a Mod 2 = 0 Then
                                        drawtxt("图像关于y轴对称", 20, 60, Color.Gray)
                                        drawtxt("当x<0时，单调递减", 20, 80, Color.Gray)
                                        drawtxt("当x>0时，单调递增", 20, 100, Color.Gray)
                                    Else
                                        drawtxt("图像关于原点对称", 20, 60, Color.Gray)
                                        drawtxt("单调递增", 20, 80, Color.Gray)
                                    End If
                                Else
                                    drawtxt("单调递增", 20, 60, Color.Gray)
                                End If
                            ' Case Is > 1 is tested first, so this branch takes 0 < a <= 1.
                            Case Is > 0
                                drawtxt("图像经过点(0,0)和点(1,1)", 20, 40, Color.Gray)
                                drawtxt("单调递增", 20, 60, Color.Gray)
                            Case Is < 0
                                drawtxt("图像经过点(1,1)", 20, 40, Color.Gray)
                                If Int(a) = a Then
                                    If a Mod 2 = 0 Then
                                        drawtxt("当x<0时，单调递增", 20, 60, Color.Gray)
                                        drawtxt("当x>0时，单调递减", 20, 80, Color.Gray)
                                    Else
                                        drawtxt("单调递减", 20, 60, Color.Gray)
                                    End If
                                Else
                                    drawtxt("单调递减", 20, 60, Color.Gray)
                                End If
                        End Select
                    End If
                End If
            Case "正弦函数"
                ' Draws a*sin(b*x + c), with the amplitude squeezed to fy.
                If a <> 0 Or b <> 0 Then
                    'y=asin(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10
                    ' The peak labels show the true a but sit at the squeezed heights ±fy, which
                    ' are the drawn curve's actual extremes.
                    drawtxt(a, x, y - fy * py, Color.Gray) '最大振幅
                    drawtxt(-a, x, y + fy * py, Color.Gray) '最小振幅
                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' With b=0 the curve is the flat line fy*sin(c).
                        ya = y - fy * Math.Sin(b * j + c) * py
                        xb = x + i * px
                        yb = y - fy * Math.Sin(b * i + c) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "sin(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1sin", "=sin")
                    funstr = funstr.Replace("=-1sin", "=-sin")
                    funstr = funstr.Replace("sin(1x", "sin(x")
                    funstr = funstr.Replace("sin(-1x", "sin(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("正弦函数" & funstr, 20, 20, Color.Gray)
                        ' The period 2π/b is printed as a multiple of π: b=2 gives "T=1∏" and b=4
                        ' gives "T=0.5∏".
                        drawtxt("周期 T=" & 2 / b & "∏", 20, 40, Color.Gray)
                        drawtxt("振幅 A＝" & a, 20, 60, Color.Gray)
                        ' The y-intercept a*sin(c) uses the true amplitude, not fy.
                        drawtxt("与y轴交于(0," & a * Math.Sin(c) & ")", 20, 80, Color.Gray)
                    End If
                End If
            Case "余弦函数"
                ' Same pattern as the sine case, using Cos; here a non-zero c alone is enough to
                ' draw.
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=acos(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10
                    drawtxt(a, x, y - fy * py, Color.Gray) '最大振幅
                    drawtxt(-a, x, y + fy * py, Color.Gray) '最小振幅
                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ya = y - fy * Math.Cos(b * j + c) * py
                        xb = x + i * px
                        yb = y - fy * Math.Cos(b * i + c) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "cos(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1cos", "=cos")
                    funstr = funstr.Replace("=-1cos", "=-cos")
                    funstr = funstr.Replace("cos(1x", "cos(x")
                    funstr = funstr.Replace("cos(-1x", "cos(-x")

                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("余弦函数" & funstr, 20, 20, Color.Gray)
                        drawtxt("周期 T=" & 2 / b & "∏", 20, 40, Color.Gray)
                        drawtxt("振幅 A＝" & a, 20, 60, Color.Gray)
                        drawtxt("与y轴交于(0," & a * Math.Cos(c) & ")", 20, 80, Color.Gray)
                    End If
                End If
            Case "正切函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=atan(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ya = y - fy * Math.Tan(b * j + c) * py
                        xb = x + i * px
                        yb = y - fy * Math.Tan(b * i + c) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "tg(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1tg", "=tg")
                    funstr = funstr.Replace("=-1tg", "=-tg")
                    funstr = funstr.Replace("tg(1x", "tg(x")
                    funstr = funstr.Replace("tg(-1x", "tg(-x")

                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("正切函数" & funstr, 20, 20, Color.Gray)
                        ' The period π/b is printed as 1/b followed by ∏.
                        drawtxt("周期 T=" & 1 / b & "∏", 20, 40, Color.Gray)
                    End If
                End If
            Case "余切函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=actg(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' When tan(bx+c) is 0 the quotient is Infinity, and drawline skips the
                        ' segment.
                        ya = y - (fy / Math.Tan(b * j + c)) * py
                        xb = x + i * px
                        yb = y - (fy / Math.Tan(b * i + c)) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "ctg(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1ctg", "=ctg")
                    funstr = funstr.Replace("=-1ctg", "=-ctg")
                    ' These two replacements also match inside "ctg(", which contains "tg(", so
                    ' b=1 turns "ctg(1x" into "ctg(x".
                    funstr = funstr.Replace("tg(1x", "tg(x")
                    funstr = funstr.Replace("tg(-1x", "tg(-x")

                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("余切函数" & funstr, 20, 20, Color.Gray)
                        drawtxt("周期 T=" & 1 / b & "∏", 20, 40, Color.Gray)
                    End If
                End If
            Case "正割函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=asec(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        Dim xaa = Math.Cos(b * j + c)
                        Dim xbb = Math.Cos(b * i + c)
                        ' The cosine is checked before dividing. Only exact zeros are caught;
                        ' values near zero give points outside the picture, which drawline
                        ' discards.
                        If xaa <> 0 And xbb <> 0 Then
                            xa = x + j * px
                            ' Secant as fy/cos(b*x + c). fy*py is grouped first, so the division
                            ' gives pixels directly.
                            ya = y - (fy * py) / xaa
                            xb = x + i * px
                            yb = y - (fy * py) / xbb
                            drawline(xa, ya, xb, yb, color)
                        End If

                    Next
                    funstr = "f(x)=" & a & "sec(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1sec", "=sec")
                    funstr = funstr.Replace("=-1sec", "=-sec")
                    funstr = funstr.Replace("sec(1x", "sec(x")
                    funstr = funstr.Replace("sec(-1x", "sec(-x")

                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("正割函数" & funstr, 20, 20, Color.Gray)
                        drawtxt("周期 T=" & 2 / b & "∏", 20, 40, Color.Gray)
                    End If
                End If
            Case "余割函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=acsc(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        Dim xaa = Math.Sin(b * j + c)
                        Dim xbb = Math.Sin(b * i + c)
                        ' Same as the secant case, using Sin, so exact zeros of the sine are
                        ' skipped.
                        If xaa <> 0 And xbb <> 0 Then
                            xa = x + j * px
                            ya = y - (fy * py) / xaa
                            xb = x + i * px
                            yb = y - (fy * py) / xbb
                            drawline(xa, ya, xb, yb, color)
                        End If

                    Next
                    funstr = "f(x)=" & a & "csc(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1csc", "=csc")
                    funstr = funstr.Replace("=-1csc", "=-csc")
                    funstr = funstr.Replace("csc(1x", "csc(x")
                    funstr = funstr.Replace("csc(-1x", "csc(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("余割函数" & funstr, 20, 20, Color.Gray)
                        drawtxt("周期 T=" & 2 / b & "∏", 20, 40, Color.Gray)
                    End If
                End If
            Case "反正弦函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=aarcsin(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10
                    drawtxt(a, x, y - fy * py, Color.Gray) '最大振幅
                    drawtxt(-a, x, y + fy * py, Color.Gray) '最小振幅
                    funstr = "f(x)=" & a & "arc sin(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1arc sin", "=arc sin")
                    funstr = funstr.Replace("=-1arc sin", "=-arc sin")
                    funstr = funstr.Replace("arc sin(1x", "arc sin(x")
                    funstr = funstr.Replace("arc sin(-1x", "arc sin(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("函数式" & funstr, 20, 20, Color.Gray)
                        ' When the panel is shown, xs and xe are replaced by the interval where
                        ' b*x + c stays within [-1, 1], ordered by the sign of b. Example b=2, c=0
                        ' gives xs=-0.5 and xe=0.5. The loop below and the end labels then use
                        ' these bounds.
                        If b > 0 Then
                            drawtxt("定义域(" & (-1 - c) / b & "," & (1 - c) / b & ")", 20, 40, Color.Gray)
                            xs = (-1 - c) / b
                            xe = (1 - c) / b
                        Else
                            drawtxt("定义域(" & (1 - c) / b & "," & (-1 - c) / b & ")", 20, 40, Color.Gray)
                            xs = (1 - c) / b
                            xe = (-1 - c) / b
                        End If
                        ' The range is printed as ±|a|/2 times π.
                        drawtxt("值域(-" & Math.Abs(a / 2) & "∏," & Math.Abs(a / 2) & "∏)", 20, 60, Color.Gray)
                    End If

                    ' With the panel off, the full xs..xe range is sampled; arguments outside [-1,
                    ' 1] make Asin return NaN, which drawline drops.
                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ya = y - fy * Math.Asin(b * j + c) * py
                        xb = x + i * px
                        yb = y - fy * Math.Asin(b * i + c) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                End If
            Case "反余弦函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=aarccos(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10
                    drawtxt(a, x, y - fy * py, Color.Gray) '最大振幅
                    drawtxt(-a, x, y + fy * py, Color.Gray) '最小振幅
                    funstr = "f(x)=" & a & "arc cos(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1arc cos", "=arc cos")
                    funstr = funstr.Replace("=-1arc cos", "=-arc cos")
                    funstr = funstr.Replace("arc cos(1x", "arc cos(x")
                    funstr = funstr.Replace("arc cos(-1x", "arc cos(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("函数式" & funstr, 20, 20, Color.Gray)
                        If b > 0 Then
                            drawtxt("定义域(" & (-1 - c) / b & "," & (1 - c) / b & ")", 20, 40, Color.Gray)
                            xs = (-1 - c) / b
                            xe = (1 - c) / b
                        Else
                            drawtxt("定义域(" & (1 - c) / b & "," & (-1 - c) / b & ")", 20, 40, Color.Gray)
                            xs = (1 - c) / b
                            xe = (-1 - c) / b
                        End If
                        drawtxt("值域(0," & a & "∏)", 20, 60, Color.Gray)
                    End If

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' Acos gives 0 to π, so the curve lies between 0 and fy*π above the axis.
                        ya = y - fy * Math.Acos(b * j + c) * py
                        xb = x + i * px
                        yb = y - fy * Math.Acos(b * i + c) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                End If
            Case "反正切函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=aarctg(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ya = y - fy * Math.Atan(b * j + c) * py
                        xb = x + i * px
                        yb = y - fy * Math.Atan(b * i + c) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "arc tg(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1arc tg", "=arc tg")
                    funstr = funstr.Replace("=-1arc tg", "=-arc tg")
                    funstr = funstr.Replace("arc tg(1x", "arc tg(x")
                    funstr = funstr.Replace("arc tg(-1x", "arc tg(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("函数式" & funstr, 20, 20, Color.Gray)
                        ' The centre of symmetry is where b*x + c = 0, so x = -c/b; with c=0 it is
                        ' the origin.
                        If c = 0 Then
                            drawtxt("图像关于点(0,0)对称", 20, 60, Color.Gray)
                        Else
                            drawtxt("图像关于点(" & -c / b & ",0)对称", 20, 60, Color.Gray)
                        End If
                        drawtxt("值域(-" & Math.Abs(a / 2) & "∏," & Math.Abs(a / 2) & "∏)", 20, 40, Color.Gray)
                    End If
                End If
            Case "反余切函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=aarctgc(bx+c)a正则振幅,b一个周期间隔数,c是初相

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' Arc-cotangent as π/2 minus the arctangent, scaled by a itself rather
                        ' than a squeezed value; the values run between 0 and a*π.
                        ya = y - a * (Math.PI / 2 - Math.Atan(b * j + c)) * py
                        xb = x + i * px
                        yb = y - a * (Math.PI / 2 - Math.Atan(b * i + c)) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "arc ctg(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1arc ctg", "=arc ctg")
                    funstr = funstr.Replace("=-1arc ctg", "=-arc ctg")
                    funstr = funstr.Replace("arc ctg(1x", "arc ctg(x")
                    funstr = funstr.Replace("arc ctg(-1x", "arc ctg(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("函数式" & funstr, 20, 20, Color.Gray)
                        drawtxt("单调递减", 20, 40, Color.Gray)
                        If c = 0 Then
                            drawtxt("图像关于点(0," & a / 2 & "∏)对称", 20, 60, Color.Gray)
                        Else
                            drawtxt("图像关于点(" & -c / b & "," & a / 2 & "∏)对称", 20, 60, Color.Gray)
                        End If
                        drawtxt("值域(0," & a & "∏)", 20, 80, Color.Gray)
                    End If
                End If
            Case "双曲正弦函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=asinh(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' Scaled by a directly. Sinh grows quickly, so the ends soon leave the
                        ' picture and drawline drops them.
                        ya = y - a * Math.Sinh(b * j + c) * py
                        xb = x + i * px
                        yb = y - a * Math.Sinh(b * i + c) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "shx(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1shx", "=shx")
                    funstr = funstr.Replace("=-1shx", "=-shx")
                    funstr = funstr.Replace("shx(1x", "shx(x")
                    funstr = funstr.Replace("shx(-1x", "shx(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("函数式" & funstr, 20, 20, Color.Gray)
                        drawtxt("单调递增", 20, 40, Color.Gray)
                        If c = 0 Then
                            drawtxt("图像关于原点对称", 20, 60, Color.Gray)
                        Else
                            ' Both the symmetry point and the sign change lie at x = -c/b.
                            drawtxt("图像关于点(" & -c / b & ",0)对称", 20, 60, Color.Gray)
                        End If
                        drawtxt("当x<" & -c / b & "时,y<0", 20, 80, Color.Gray)
                        drawtxt("当x>" & -c / b & "时,y>0", 20, 100, Color.Gray)
                    End If
                End If
            Case "双曲余弦函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=acosh(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 8

                    drawtxt(a, x, y - fy * py, Color.Gray) '最大振幅
                    drawtxt(-a, x, y + fy * py, Color.Gray) '最小振幅
                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' Cosh is at least 1, so the lowest drawn point is fy above the axis, at x
                        ' = -c/b.
                        ya = y - fy * Math.Cosh(b * j + c) * py
                        xb = x + i * px
                        yb = y - fy * Math.Cosh(b * i + c) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "chx(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1chx", "=chx")
                    funstr = funstr.Replace("=-1chx", "=-chx")
                    funstr = funstr.Replace("chx(1x", "chx(x")
                    funstr = funstr.Replace("chx(-1x", "chx(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("函数式" & funstr, 20, 20, Color.Gray)
                        ' The lower bound of the range is a, the value of a*cosh at its turning
                        ' point.
                        drawtxt("值域[" & a & ",+∞)", 20, 40, Color.Gray)
                        drawtxt("与y轴交于点(0," & a * Math.Cosh(c) & ")", 20, 60, Color.Gray)
                        If c = 0 Then
                            drawtxt("图像关于y轴对称", 20, 80, Color.Gray)
                            drawtxt("当x<0时,单调递减", 20, 100, Color.Gray)
                            drawtxt("当x>0时,单调递增", 20, 120, Color.Gray)
                        Else
                            ' The axis of symmetry is x = -c/b, where cosh(b*x + c) takes its
                            ' minimum.
                            drawtxt("图像关于直线x=" & -c / b & "对称", 20, 80, Color.Gray)
                            drawtxt("当x<" & -c / b & "时,单调递减", 20, 100, Color.Gray)
                            drawtxt("当x>" & -c / b & "时,单调递增", 20, 120, Color.Gray)
                        End If

                    End If
                End If
            Case "双曲正切函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=athx(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' The values stay within ±fy, because tanh lies in (-1, 1).
                        ya = y - fy * Math.Tanh(b * j + c) * py
                        xb = x + i * px
                        yb = y - fy * Math.Tanh(b * i + c) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "thx(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1thx", "=thx")
                    funstr = funstr.Replace("=-1thx", "=-thx")
                    funstr = funstr.Replace("thx(1x", "thx(x")
                    funstr = funstr.Replace("thx(-1x", "thx(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("函数式" & funstr, 20, 20, Color.Gray)
                        drawtxt("单调递增", 20, 40, Color.Gray)
                        If c = 0 Then
                            drawtxt("图像关于原点对称", 20, 60, Color.Gray)
                        Else
                            drawtxt("图像关于点(" & -c / b & ",0)对称", 20, 60, Color.Gray)
                        End If
                        drawtxt("当x<" & -c / b & "时,y<0", 20, 80, Color.Gray)
                        drawtxt("当x>" & -c / b & "时,y>0", 20, 100, Color.Gray)
                    End If
                End If
            Case "反双曲正弦函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=aarcsinh(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' asinh computed as ln(u + sqrt(u^2 + 1)) with u = b*x + c. It is defined
                        ' for every u; u=0 gives ln(1) = 0.
                        ya = y - fy * Math.Log(b * j + c + Math.Sqrt((b * j + c) ^ 2 + 1)) * py
                        xb = x + i * px
                        yb = y - fy * Math.Log(b * i + c + Math.Sqrt((b * i + c) ^ 2 + 1)) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "arc shx(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1arc shx", "=arc shx")
                    funstr = funstr.Replace("=-1arc shx", "=-arc shx")
                    funstr = funstr.Replace("arc shx(1x", "arc shx(x")
                    funstr = funstr.Replace("arc shx(-1x", "arc shx(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("函数式" & funstr, 20, 20, Color.Gray)
                        drawtxt("单调递增", 20, 40, Color.Gray)
                        If c = 0 Then
                            drawtxt("图像关于原点对称", 20, 60, Color.Gray)
                        Else
                            drawtxt("图像关于点(" & -c / b & ",0)对称", 20, 60, Color.Gray)
                        End If
                        drawtxt("当x<" & -c / b & "时,y<0", 20, 80, Color.Gray)
                        drawtxt("当x>" & -c / b & "时,y>0", 20, 100, Color.Gray)
                    End If
                End If
            Case "反双曲余弦函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=aarccosh(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' acosh computed as ln(u + sqrt(u^2 - 1)). For u below 1 the root or the
                        ' log yields NaN, which drawline drops, so only u >= 1 is drawn.
                        ya = y - fy * Math.Log(b * j + c + Math.Sqrt((b * j + c) ^ 2 - 1)) * py
                        xb = x + i * px
                        yb = y - fy * Math.Log(b * i + c + Math.Sqrt((b * i + c) ^ 2 - 1)) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "arc chx(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1arc chx", "=arc chx")
                    funstr = funstr.Replace("=-1arc chx", "=-arc chx")
                    funstr = funstr.Replace("arc chx(1x", "arc chx(x")
                    funstr = funstr.Replace("arc chx(-1x", "arc chx(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("函数式" & funstr, 20, 20, Color.Gray)
                        ' The domain starts where b*x + c = 1, that is x = (1-c)/b.
                        drawtxt("定义域(" & (1 - c) / b & ",+∞)", 20, 40, Color.Gray)
                        drawtxt("单调递增", 20, 60, Color.Gray)
                    End If
                End If
            Case "反双曲正切函数"
                If a <> 0 Or b <> 0 Or c <> 0 Then
                    'y=aarctanh(bx+c)a正则振幅,b一个周期间隔数,c是初相
                    fy = Math.Tanh(a / 10) * 10

                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' atanh computed as half of ln((1+u)/(1-u)). Outside -1 < u < 1 the result
                        ' is NaN or infinite and is dropped.
                        ya = y - fy * ((Math.Log((1 + (b * j + c)) / (1 - (b * j + c)))) / 2) * py
                        xb = x + i * px
                        yb = y - fy * ((Math.Log((1 + (b * i + c)) / (1 - (b * i + c)))) / 2) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & a & "arc thx(" & b & "x+" & c & ")"
                    funstr = funstr.Replace("=1arc thx", "=arc thx")
                    funstr = funstr.Replace("=-1arc thx", "=-arc thx")
                    funstr = funstr.Replace("arc thx(1x", "arc thx(x")
                    funstr = funstr.Replace("arc thx(-1x", "arc thx(-x")
                    funstr = funstr.Replace("+-", "-")
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "\+0(?![\d.])x?", "")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("函数式" & funstr, 20, 20, Color.Gray)
                        drawtxt("单调递增", 20, 40, Color.Gray)
                        If c = 0 Then
                            drawtxt("图像关于原点对称", 20, 60, Color.Gray)
                        Else
                            drawtxt("图像关于点(" & -c / b & ",0)对称", 20, 60, Color.Gray)
                        End If
                        drawtxt("当x<" & -c / b & "时,y<0", 20, 80, Color.Gray)
                        drawtxt("当x>" & -c / b & "时,y>0", 20, 100, Color.Gray)
                    End If
                End If
            Case "正态分布"
                If a > 0 Or b > 0 Then
                    '期望均值=a
                    '标准差=b
                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' Normal density with mean a and standard deviation b, multiplied by 10 so
                        ' it is visible. a=0, b=1 peaks at 1/sqrt(2π) = 0.399, drawn 3.99 units
                        ' high.
                        ya = y - (Math.Exp(-(((j - a) ^ 2) / (2 * b ^ 2))) / (Math.Sqrt(2 * Math.PI) * b)) * py * 10
                        xb = x + i * px
                        yb = y - (Math.Exp(-(((i - a) ^ 2) / (2 * b ^ 2))) / (Math.Sqrt(2 * Math.PI) * b)) * py * 10
                        drawline(xa, ya, xb, yb, color)
                    Next
                    ' Trace a=0, b=1: "f(x)=e^(-(x-0)^2/2)/(sqr(2∏)1)" becomes
                    ' "f(x)=e^(-x^2/2)/(sqr(2∏)1)" and then "f(x)=e^(-x^2/2)/sqr(2∏)". This case
                    ' has no property panel; the text appears only at the end.
                    funstr = "f(x)=e^(-(x-" & a & ")^2/" & 2 * b * b & ")/(sqr(2∏)" & b & ")"
                    funstr = funstr.Replace("(x-0)", "x")
                    funstr = funstr.Replace("(sqr(2∏)1)", "sqr(2∏)")
                End If
            Case "对数正态分布"
                If a > 0 Or b > 0 Then
                    '期望均值=a
                    '标准差=b
                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' Log-normal density with log-mean a and log-deviation b, also times 10.
                        ' Math.Log of zero or a negative j gives infinite or NaN points, so only j
                        ' > 0 is drawn.
                        ya = y - (Math.Exp(-((Math.Log(j) - a) ^ 2) / (2 * b ^ 2)) / (Math.Sqrt(2 * Math.PI) * b * j)) * py * 10
                        xb = x + i * px
                        yb = y - (Math.Exp(-((Math.Log(i) - a) ^ 2) / (2 * b ^ 2)) / (Math.Sqrt(2 * Math.PI) * b * i)) * py * 10
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=e^(-(ln(x)-" & a & ")^2/" & 2 * b * b & ")/(sqr(2∏)" & b & "x)"
                    funstr = funstr.Replace("(x-0)", "x")
                    funstr = funstr.Replace("(sqr(2∏)1)", "sqr(2∏)")
                End If
            Case "伽玛分布"
                ' Needs a >= 1; c is reused as the factorial that normalises the density.
                If a >= 1 Then
                    ' c becomes (a-1)! by multiplying 1 up to a-1. a=1 leaves the loop empty and
                    ' c=1; a=3 gives 1*1*2 = 2. For a non-integer a the loop stops at the last
                    ' whole j not above a-1, so a=3.5 also gives 2.
                    c = 1
                    For j = 1 To a - 1 Step 1
                        c = c * j
                    Next
                    For j = xs To xe Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ' Gamma density b^a * x^(a-1) * e^(-b*x) / c, times 10.
                        ya = y - ((b ^ a * j ^ (a - 1) * Math.Exp(-b * j)) / c) * py * 10
                        xb = x + i * px
                        yb = y - ((b ^ a * i ^ (a - 1) * Math.Exp(-b * i)) / c) * py * 10
                        drawline(xa, ya, xb, yb, color)
                    Next
                    ' & binds looser than arithmetic, so a - 1 is computed before joining. Example
                    ' a=3, b=2: 8/2 = 4 gives "f(x)=4x^2e^(-2x)"; for b=1 the "-1x" becomes "-x".
                    funstr = "f(x)=" & b ^ a / c & "x^" & a - 1 & "e^(-" & b & "x)"
                    funstr = funstr.Replace("-1x", "-x")
                End If
            Case "贝塔分布"
                Dim v1 As Single, v2 As Single, v3 As Single
                If a >= 2 Or b >= 1 Then
                    ' v1 = a!, v2 = b! and v3 = (a+b+1)!, each built by the same product loop
                    ' reusing c.
                    c = 1
                    For j = 1 To a Step 1
                        c = c * j
                    Next
                    v1 = c
                    c = 1
                    For j = 1 To b Step 1
                        c = c * j
                    Next
                    v2 = c
                    c = 1
                    For j = 1 To a + b + 1 Step 1
                        c = c * j
                    Next
                    v3 = c
                    ' x runs over [0, 1] and is stretched five times on screen. Example a=2, b=1:
                    ' v1=2, v2=1, v3=24, so the coefficient is 12 and f = 12x^2(1-x). Its integral
                    ' over [0, 1] is 12*(1/3 - 1/4) = 1.
                    For j = 0 To 1 Step 0.01
                        i = j + 0.01
                        xa = x + j * px * 5
                        ya = y - ((v3 / (v1 * v2)) * j ^ a * (1 - j) ^ b) * py
                        xb = x + i * px * 5
                        yb = y - ((v3 / (v1 * v2)) * i ^ a * (1 - i) ^ b) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    funstr = "f(x)=" & v3 / (v1 * v2) & "x^" & a & "(1-x)^" & b
                End If
            Case "圆"
                ' Centre (a, b) and radius c; drawn only for a positive c.
                If c > 0 Then
                    ' The drawn radius is fy, squeezed like other values: c=3 draws about 2.91. j
                    ' still sweeps -c..c; beyond ±fy the square root is NaN and dropped, so the
                    ' visible circle has radius fy.
                    fy = Math.Tanh(c / 10) * 10
                    ' Upper half, left to right.
                    For j = -c To c Step 0.01
                        i = j + 0.01
                        xa = x + (j + a) * px
                        ya = y - (Math.Sqrt(fy ^ 2 - j ^ 2) + b) * py
                        xb = x + (i + a) * px
                        yb = y - (Math.Sqrt(fy ^ 2 - i ^ 2) + b) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    ' Lower half, right to left. i is still j+0.01, so each segment joins a point
                    ' to its right-hand neighbour.
                    For j = c To -c Step -0.01
                        i = j + 0.01
                        xa = x + (j + a) * px
                        ya = y - (b - Math.Sqrt(fy ^ 2 - j ^ 2)) * py
                        xb = x + (i + a) * px
                        yb = y - (b - Math.Sqrt(fy ^ 2 - i ^ 2)) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    ' Trace a=0, b=-2, c=3: "(x-0)^2+(y--2)^2=3^2" becomes "(x)^2+(y--2)^2=3^2",
                    ' then "x^2+(y--2)^2=3^2", then "x^2+(y+2)^2=3^2". With c=1 the text ends in
                    ' "=1".
                    funstr = "(x-" & a & ")^2+(y-" & b & ")^2=" & c & "^2"
                    funstr = funstr.Replace("-0)", ")")
                    funstr = funstr.Replace("(x)", "x")
                    funstr = funstr.Replace("(y)", "y")
                    funstr = funstr.Replace("--", "+")
                    funstr = funstr.Replace("1^2", "1")
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("圆方程：" & funstr, 20, 20, Color.Gray)
                        drawtxt("圆心：(" & a & "," & b & ")", 20, 40, Color.Gray)
                        drawtxt("半径：R=" & c, 20, 60, Color.Gray)
                        ' Emptied so that the final label beside the curve is blank once the panel
                        ' has shown the equation.
                        funstr = ""
                    End If

                End If
            Case "椭圆"
                Dim cp As Single
                If a > 0 And b > 0 Then
                    ' Example a=5, b=3 gives "x^2/25+y^2/9=1". The regex drops a "/1" not followed
                    ' by a digit or point, so a=1 gives "x^2+y^2/9=1".
                    funstr = "x^2/" & a ^ 2 & "+y^2/" & b ^ 2 & "=1"
                    funstr = System.Text.RegularExpressions.Regex.Replace(funstr, "/1(?![\d.])", "")
                    '定义域
                    'x范围是 -a 到 a
                    '定义域
                    'y范围是 -b 到 b
                    If frm.CHBMsg.Checked = True Then
                        drawtxt("椭圆方程：" & funstr, 20, 20, Color.Gray)
                        ' The longer semi-axis decides the layout: a > b puts vertices and foci on
                        ' the x-axis, otherwise on the y-axis. Example a=5, b=3: cp = 4, e = 0.8,
                        ' directrices x = ±6.25.
                        If a > b Then
                            drawtxt("顶点：A1(" & -a & ",0),A2(" & a & ",0),B1(0," & -b & "),B2(0," & b & ")", 20, 40, Color.Gray)
                            ' The vertex labels use the true a and b, while the ellipse below is
                            ' drawn with squeezed values, so labels and curve coincide only for
                            ' small axes.
                            drawtxt("A1", x - a * px, y + 3, Color.Gray)
                            drawtxt("A2", x + a * px, y + 3, Color.Gray)
                            drawtxt("B1", x, y + b * py, Color.Gray)
                            drawtxt("B2", x, y - b * py, Color.Gray)
                            cp = Math.Sqrt(a ^ 2 - b ^ 2)
                            drawtxt("焦点：F1(" & -cp & ",0),F2(" & cp & ",0)", 20, 60, Color.Gray)
                            drawtxt("F1", x - cp * px, y + 3, Color.Gray)
                            drawtxt("F2", x + cp * px, y + 3, Color.Gray)
                            drawtxt("焦距：|F1F2|=" & 2 * cp, 20, 80, Color.Gray)
                            drawtxt("离心率：e=" & cp / a, 20, 100, Color.Gray)
                            drawtxt("准线：x=±" & a ^ 2 / cp, 20, 120, Color.Gray)
                            ' Each directrix is a vertical segment at x = ±a^2/cp, as tall as the
                            ' minor axis.
                            drawline(x - a ^ 2 / cp * px, y - b * py, x - a ^ 2 / cp * px, y + b * py, color)
                            drawline(x + a ^ 2 / cp * px, y - b * py, x + a ^ 2 / cp * px, y + b * py, color)
                            funstr = ""
                        Else
                            drawtxt("顶点：A1(0," & -b & "),A2(0," & b & "),B1(" & -a & ",0),B2(" & a & ",0)", 20, 40, Color.Gray)
                            drawtxt("A1", x, y + b * py, Color.Gray)
                            drawtxt("A2", x, y - b * py, Color.Gray)
                            drawtxt("B1", x - a * px, y + 3, Color.Gray)
                            drawtxt("B2", x + a * px, y + 3, Color.Gray)
                            cp = Math.Sqrt(b ^ 2 - a ^ 2)
                            drawtxt("焦点：F1(0," & -cp & "),F2(0," & cp & ")", 20, 60, Color.Gray)
                            drawtxt("F1", x, y + cp * py, Color.Gray)
                            drawtxt("F2", x, y - cp * py, Color.Gray)
                            drawtxt("焦距：|F1F2|=" & 2 * cp, 20, 80, Color.Gray)
                            drawtxt("离心率：e=" & cp / b, 20, 100, Color.Gray)
                            drawtxt("准线：y=±" & b ^ 2 / cp, 20, 120, Color.Gray)
                            drawline(x - a * px, y - (b ^ 2 / cp) * py, x + a * px, y - (b ^ 2 / cp) * py, color)
                            drawline(x - a * px, y + (b ^ 2 / cp) * py, x + a * px, y + (b ^ 2 / cp) * py, color)
                            funstr = ""
                        End If
                    End If
                    ' The panel above has used the true a and b; from here they are replaced by
                    ' squeezed values for drawing.
                    a = Math.Tanh(a / 10) * 10
                    b = Math.Tanh(b / 10) * 10
                    ' Upper half, left to right. At the right end i passes a, 1-(i/a)^2 turns
                    ' negative, and the NaN segment is dropped.
                    For j = -a To a Step 0.01
                        i = j + 0.01
                        xa = x + j * px
                        ya = y - b * Math.Sqrt(1 - (j / a) ^ 2) * py
                        xb = x + i * px
                        yb = y - b * Math.Sqrt(1 - (i / a) ^ 2) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                    ' Lower half, right to left, mirrored below the origin.
                    For j = a To -a Step -0.01
                        i = j + 0.01
                        xa = x + j * px
                        ya = y + b * Math.Sqrt(1 - (j / a) ^ 2) * py
                        xb = x + i * px
                        yb = y + b * Math.Sqrt(1 - (i / a) ^ 2) * py
                        drawline(xa, ya, xb, yb, color)
                    Next
                End If
            Case "双曲线"
                Dim ct As Single
                ' c=0 selects a horizontal opening; any other c selects a vertical one.
                If a > 0 And b > 0 Then
                    Dim kx As Single
                    Dim ky As Single
                    If c = 0 Then
                        ' Drawing semi-axes squeezed to at most 5 units.
                        kx = Math.Tanh(a / 10) * 5
                        ky = Math.Tanh(b / 10) * 5
                        'x小于0
                        For j = xs To -kx Step 0.01
                            i = j + 0.01
                            xa = x + j * px
                            ya = y - (ky * Math.Sqrt((j / kx) ^ 2 - 1)) * py
                            xb = x + i * px
                            yb = y - (ky * Math.Sqrt((i / kx) ^ 2 - 1)) * py
                            drawline(xa, ya, xb, yb, color)
                        Next

                        ' Left branch, lower half, walked back from the vertex to xs.
                        For j = -kx To xs Step -0.01
                            i = j + 0.01
                            xa = x + j * px
                            ya = y + (ky * Math.Sqrt((j / kx) ^ 2 - 1)) * py
                            xb = x + i * px
                            yb = y + (ky * Math.Sqrt((i / kx) ^ 2 - 1)) * py
                            drawline(xa, ya, xb, yb, color)
                        Next
                        'x大于0
                        For j = kx To xe Step 0.01
                            i = j + 0.01
                            xa = x + j * px
                            ya = y - (ky * Math.Sqrt((j / kx) ^ 2 - 1)) * py
                            xb = x + i * px
                            yb = y - (ky * Math.Sqrt((i / kx) ^ 2 - 1)) * py
                            drawline(xa, ya, xb, yb, color)
                        Next
                        For j = xe To kx Step -0.01
                            i = j + 0.01
                            xa = x + j * px
                            ya = y + (ky * Math.Sqrt((j / kx) ^ 2 - 1)) * py
                            xb = x + i * px
                            yb = y + (ky * Math.Sqrt((i / kx) ^ 2 - 1)) * py
                            drawline(xa, ya, xb, yb, color)
                        Next
                        ' Example a=3, b=4 gives "x^2/9 - y^2/16=1".
                        funstr = "x^2/" & a ^ 2 & " - y^2/" & b ^ 2 & "=1"
                        funstr = funstr.Replace("/1-", "-")
                        funstr = funstr.Replace("/1=", "=")
                        If frm.CHBMsg.Checked = True Then
                            drawtxt("双曲线方程：" & funstr, 20, 20, Color.Gray)
                            drawtxt("顶点：A1(" & -a & ",0),A2(" & a & ",0)", 20, 40, Color.Gray)
                            drawtxt("A1", x - kx * px, y + 3, Color.Gray)
                            drawtxt("A2", x + kx * px, y + 3, Color.Gray)
                            ' Foci from ct² = a² + b². a=3, b=4 gives ct=5, e=5/3, directrices x =
                            ' ±1.8 and asymptotes y = ±4/3 x.
                            ct = Math.Sqrt(a ^ 2 + b ^ 2)
                            drawtxt("焦点：F1(" & -ct & ",0),F2(" & ct & ",0)", 20, 60, Color.Gray)
                            drawtxt("F1", x - ct * px, y + 3, Color.Gray)
                            drawtxt("F2", x + ct * px, y + 3, Color.Gray)
                            drawtxt("焦距：|F1F2|=" & 2 * ct, 20, 80, Color.Gray)
                            drawtxt("离心率：e=" & ct / a, 20, 100, Color.Gray)
                            drawtxt("准线：x=±" & a ^ 2 / ct, 20, 120, Color.Gray)
                            drawtxt("渐近线：y=±" & b / a & "x", 20, 140, Color.Gray)
                            ' The directrix lines use the squeezed kx and ky, while the asymptote
                            ' lines after them use the true a and b.
                            drawline(x - (kx ^ 2 / ct) * px, y - ky * py, x - (kx ^ 2 / ct) * px, y + ky * py, Color.Gray)
                            drawline(x + (kx ^ 2 / ct) * px, y - ky * py, x + (kx ^ 2 / ct) * px, y + ky * py, Color.Gray)
                            drawline(x - a * px, y + b * py, x + a * px, y - b * py, Color.Gray)
                            drawline(x - a * px, y - b * py, x + a * px, y + b * py, Color.Gray)

                        End If
                    Else
                        ' Vertical case, squeezed to at most 10 units: kx is the vertical
                        ' semi-axis and ky the horizontal one.
                        kx = Math.Tanh(a / 10) * 10
                        ky = Math.Tanh(b / 10) * 10
                        '上
                        For j = xs To xe Step 0.01
                            i = j + 0.01
                            xa = x + j * px
                            ' Upper branch y = kx*sqrt((x/ky)^2 + 1). It is defined for all x, so
                            ' it runs over the whole xs..xe range.
                            ya = y - (kx * Math.Sqrt((j / ky) ^ 2 + 1)) * py
                            xb = x + i * px
                            yb = y - (kx * Math.Sqrt((i / ky) ^ 2 + 1)) * py
                            drawline(xa, ya, xb, yb, color)
                        Next
                        '下
                        For j = xe To xs Step -0.01
                            i = j + 0.01
                            xa = x + j * px
                            ya = y + (kx * Math.Sqrt((j / ky) ^ 2 + 1)) * py
                            xb = x + i * px
                            yb = y + (kx * Math.Sqrt((i / ky) ^ 2 + 1)) * py
                            drawline(xa, ya, xb, yb, color)
                        Next
                        funstr = "y^2/" & a ^ 2 & " - x^2/" & b ^ 2 & "=1"
                        funstr = funstr.Replace("/1-", "-")
                        funstr = funstr.Replace("/1=", "=")
                        If frm.CHBMsg.Checked = True Then
                            drawtxt("双曲线方程：" & funstr, 20, 20, Color.Gray)
                            drawtxt("顶点：A1(0," & -a & "),A2(0," & a & ")", 20, 40, Color.Gray)
                            drawtxt("A1", x, y + kx * py, Color.Gray)
                            drawtxt("A2", x, y - kx * py, Color.Gray)
                            ct = Math.Sqrt(b ^ 2 + a ^ 2)
                            drawtxt("焦点：F1(0," & -ct & "),F2(0," & ct & ")", 20, 60, Color.Gray)
                            drawtxt("F1", x, y + ct * py, Color.Gray)
                            drawtxt("F2", x, y - ct * py, Color.Gray)
                            drawtxt("焦距：|F1F2|=" & 2 * ct, 20, 80, Color.Gray)
                            drawtxt("离心率：e=" & ct / a, 20, 100, Color.Gray)
                            drawtxt("准线：y=±" & a ^ 2 / ct, 20, 120, Color.Gray)
                            drawline(x - a * px, y - (a ^ 2 / ct) * py, x + a * px, y - (a ^ 2 / ct) * py, Color.Gray)
                            drawline(x - a * px, y + (a ^ 2 / ct) * py, x + a * px, y + (a ^ 2 / ct) * py, Color.Gray)
                            drawtxt("渐近线：y=±" & a / b & "x", 20, 140, Color.Gray)
                            drawline(x - b * px, y + a * py, x + b * px, y - a * py, Color.Gray)
                            drawline(x - b * px, y - a * py, x + b * px, y + a * py, Color.Gray)
                        End If
                    End If
                End If
            Case "抛物线"
                ' a is the parameter p, and c chooses the opening: 1 right, 2 left, 3 up, 4 down.
                ' Any other value of c draws nothing.
                If a > 0 And c > 0 Then
                    Select Case c
                        Case 1 '右
                            'x = (y^2) / (2 * p)
                            For j = xe To 0 Step -0.01
                                i = j + 0.01
                                xa = x + j * px
                                ya = y - Math.Sqrt(2 * a * j) * py
                                xb = x + i * px
                                yb = y - Math.Sqrt(2 * a * i) * py
                                drawline(xa, ya, xb, yb, color)
                            Next
                            For j = 0 To xe Step 0.01
                                i = j + 0.01
                                xa = x + j * px
                                ya = y + Math.Sqrt(2 * a * j) * py
                                xb = x + i * px
                                yb = y + Math.Sqrt(2 * a * i) * py
                                drawline(xa, ya, xb, yb, color)
                            Next
                            ' Example a=2 gives "y^2=4x", with focus (1, 0) and directrix x = -1;
                            ' a=0.5 gives "y^2=x".
                            funstr = "y^2=" & 2 * a & "x"
                            funstr = funstr.Replace("=1x", "=x")
                            If frm.CHBMsg.Checked = True Then
                                drawtxt("抛物线方程：" & funstr, 20, 20, Color.Gray)
                                drawtxt("顶点：" & "(0,0)", 20, 40, Color.Gray)
                                drawtxt("焦点：" & "F(" & a / 2 & ",0)", 20, 60, Color.Gray)
                                drawtxt("F", x + (a / 2) * px, y, Color.Gray)
                                drawtxt("离心率：" & "e=1", 20, 80, Color.Gray)
                                drawtxt("准线：" & "x=" & -a / 2, 20, 100, Color.Gray)
                                ' The directrix x = -a/2 is drawn as a vertical segment reaching a
                                ' units above and below the axis.
                                drawline(x - (a / 2) * px, y - a * py, x - (a / 2) * px, y + a * py, Color.Gray)
                            End If
                        Case 2 '左 
                            '      (x = - (y^2) / (2 * a))
                            For j = xs To 0 Step 0.01
                                i = j + 0.01
                                xa = x + j * px
                                ya = y - Math.Sqrt(-2 * a * j) * py
                                xb = x + i * px
                                yb = y - Math.Sqrt(-2 * a * i) * py
                                drawline(xa, ya, xb, yb, color)
                            Next
                            ' Lower half, from 0 down to xs.
                            For j = 0 To xs Step -0.01
                                i = j + 0.01
                                xa = x + j * px
                                ya = y + Math.Sqrt(-2 * a * j) * py
                                xb = x + i * px
                                yb = y + Math.Sqrt(-2 * a * i) * py
                                drawline(xa, ya, xb, yb, color)
                            Next
                            funstr = "y^2=" & -2 * a & "x"
                            funstr = funstr.Replace("=-1x", "=-x")
                            If frm.CHBMsg.Checked = True Then
                                drawtxt("抛物线方程：" & funstr, 20, 20, Color.Gray)
                                drawtxt("顶点：" & "(0,0)", 20, 40, Color.Gray)
                                drawtxt("焦点：" & "F(" & -a / 2 & ",0)", 20, 60, Color.Gray)
                                drawtxt("F", x - (a / 2) * px, y, Color.Gray)
                                drawtxt("离心率：" & "e=1", 20, 80, Color.Gray)
                                drawtxt("准线：" & "x=" & a / 2, 20, 100, Color.Gray)
                                drawline(x + (a / 2) * px, y - a * py, x + (a / 2) * px, y + a * py, Color.Gray)
                            End If
                        Case 3 '上
                            'y = (x^2) / (2 * a)
                            For j = xs To xe Step 0.01
                                i = j + 0.01
                                xa = x + j * px
                                ' Up opening y = x^2/(2a), whose focus is (0, a/2).
                                ya = y - ((j ^ 2) / (2 * a)) * py
                                xb = x + i * px
                                yb = y - ((i ^ 2) / (2 * a)) * py
                                drawline(xa, ya, xb, yb, color)
                            Next
                            funstr = "x^2=" & 2 * a & "y"
                            funstr = funstr.Replace("=1y", "=y")
                            If frm.CHBMsg.Checked = True Then
                                drawtxt("抛物线方程：" & funstr, 20, 20, Color.Gray)
                                drawtxt("顶点：" & "(0,0)", 20, 40, Color.Gray)
                                drawtxt("焦点：" & "F(0," & a / 2 & ")", 20, 60, Color.Gray)
                                drawtxt("F", x, y - (a / 2) * py, Color.Gray)
                                drawtxt("离心率：" & "e=1", 20, 80, Color.Gray)
                                drawtxt("准线：" & "y=" & -a / 2, 20, 100, Color.Gray)
                                drawline(x - a * px, y + (a / 2) * py, x + a * px, y + (a / 2) * py, Color.Gray)
                            End If
                        Case 4
                            '下
                            '      (y = - (x^2) / (2 * a))
                            For j = xs To xe Step 0.01
                                i = j + 0.01
                                xa = x + j * px
                                ' The down opening mirrors the up case by adding to screen y
                                ' instead of subtracting.
                                ya = y + ((j ^ 2) / (2 * a)) * py
                                xb = x + i * px
                                yb = y + ((i ^ 2) / (2 * a)) * py
                                drawline(xa, ya, xb, yb, color)
                            Next
                            funstr = "x^2=" & -2 * a & "y"
                            funstr = funstr.Replace("=-1y", "=-y")
                            If frm.CHBMsg.Checked = True Then
                                drawtxt("抛物线方程：" & funstr, 20, 20, Color.Gray)
                                drawtxt("顶点：" & "(0,0)", 20, 40, Color.Gray)
                                drawtxt("焦点：" & "F(0," & -a / 2 & ")", 20, 60, Color.Gray)
                                drawtxt("F", x, y + (a / 2) * py, Color.Gray)
                                drawtxt("离心率：" & "e=1", 20, 80, Color.Gray)
                                drawtxt("准线：" & "y=" & a / 2, 20, 100, Color.Gray)
                                drawline(x - a * px, y - (a / 2) * py, x + a * px, y - (a / 2) * py, Color.Gray)
                            End If
                    End Select
                End If
        End Select
        ' The formula text goes at the start of the last segment computed, which for most curves
        ' is near the right end of the range.
        drawtxt(funstr, xa, ya, color)
        ' Labels the ends of the sampled range on the x-axis; in the arcsine and arccosine cases,
        ' with the panel on, these are the domain bounds set there.
        drawtxt(xs, xs * px + x, y, Color.Gray)
        drawtxt(xe, xe * px + x, y, Color.Gray)
    End Sub
    ''' <summary>
    ''' Refresh repaints the picture box, which erases whatever was drawn through CreateGraphics.
    ''' </summary>
    Sub clearImg()
        frm.Pic.Refresh()
    End Sub
    ''' <summary>
    ''' Draws the axes through the shifted origin. It reads x and y before draw changes them, so y -
    ''' vy and x + vx give the new origin.
    ''' </summary>
    Sub drawXY()
        ' A new Graphics is made on every call; drawline and drawtxt both draw through it.
        g = frm.Pic.CreateGraphics()
        ' Horizontal axis from 50 pixels in on the left to 2*x - 50; while x is half the width,
        ' that is 50 pixels in from the right. The next two lines form an arrowhead 10 pixels long
        ' and 5 pixels to each side.
        drawline(50, y - vy, 2 * x - 50, y - vy, Color.Gray)
        drawline(2 * x - 60, ((y - vy) + 5), (2 * x - 50), y - vy, Color.Gray)
        drawline(2 * x - 60, ((y - vy) - 5), (2 * x - 50), y - vy, Color.Gray)

        ' Vertical axis from 50 pixels below the top to 2*y - 50, with its arrowhead at the top.
        drawline(x + vx, 50, ((x + vx)), (2 * y - 50), Color.Gray)
        drawline(((x + vx) + 5), 60, (x + vx), 50, Color.Gray)
        drawline(((x + vx) - 5), 60, (x + vx), 50, Color.Gray)
        Dim myBrush As New SolidBrush(Color.Gray)
        ' The 0 mark is drawn at the origin itself.
        g.DrawString("0", New Font("Times New Roman", 10, FontStyle.Regular), myBrush, (x + vx), y - vy)
    End Sub
    ''' <summary>
    ''' Draws one segment in the given colour, with the width taken from the form's combo box.
    ''' </summary>
    Sub drawline(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal color As Color)
        ' Int turns the combo text into a whole width. The pen starts blue, is recoloured at once,
        ' and is disposed at the end of every call.
        Dim myPen As New Pen(System.Drawing.Color.Blue, Int(frm.cmbbs.Text))
        myPen.Color = color

        ' A segment is drawn only when both ends lie strictly inside the picture. Every comparison with NaN is false and Infinity fails the
        ' upper bound. So points that come from the log of a non-positive number, the root of a
        ' negative or a division by zero in the plotting loops are dropped here, with no error
        ' raised.
        If (x1 > 0) And (x1 < frm.Pic.Width) And (x2 > 0) And (x2 < frm.Pic.Width) And (y1 > 0) And (y1 < frm.Pic.Height) And (y2 > 0) And (y2 < frm.Pic.Height) Then '失能自动溢出处理
            g.DrawLine(myPen, x1, y1, x2, y2)
        End If
        myPen.Dispose()
    End Sub
    ''' <summary>
    ''' Writes s at (xx, yy), pushed back inside the picture: the right edge, the top and the bottom
    ''' are clamped, the left edge is not.
    ''' </summary>
    Sub drawtxt(ByVal s As String, ByVal xx As Single, ByVal yy As Single, ByVal cr As Color)
        ' Text starting within 80 pixels of the right edge moves to 90 pixels in, so a short label
        ' stays visible. Example: with width 600, xx=550 becomes 510.
        If xx > frm.Pic.Width - 80 Then
            xx = frm.Pic.Width - 90
        End If

        ' A position above the top moves to 30 rather than 0.
        If yy < 0 Then
            yy = 30
        End If

        ' The bottom clamp keeps a line of 8-point text inside the picture.
        If yy > frm.Pic.Height - 30 Then
            yy = frm.Pic.Height - 30
        End If
        Dim myBrush As New SolidBrush(cr)
        ' A new font and brush are made on every call, at size 8.
        g.DrawString(s, New Font("Times New Roman", 8, FontStyle.Regular), myBrush, xx, yy)

    End Sub

End Class
