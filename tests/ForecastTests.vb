' Forecasts, curve fits, differences and equations through dodata (issues 5 and 10).
Public Class ForecastTests
    ''' <summary>
    ''' Returns only the text this line adds to the log, after asserting that it raised no message
    ''' box.
    ''' </summary>
    Private Shared Function Log(ByVal form As formMain, ByVal line As String) As String
        Dim before As Integer = form.Rtxtresult.Text.Length
        Assert.Null(Answer(DialogResult.OK, Sub() Enter(form, line)))
        Return form.Rtxtresult.Text.Substring(before)
    End Function

    <Fact>
    Public Sub ForecastPerModelFamily()
        Dim form = OpenForm()
        Dim text = Log(form, "line->2.87;3.28;3.337;3.39;3.679")
        ' With t = 1..5, the predictions are t = 6, 7, 8: 2.7928+0.1728*6 = 3.8296.
        Assert.Contains("预测方程：2.7928+0.1728*t", text)
        Assert.Contains("拟合误差：-0.0956 0.1416  0.0258  -0.094  0.0222", text)
        Assert.Contains("预测结果：3.8296  4.0024  4.1752", text)
        text = Log(form, "gm->2.87;3.28;3.337;3.39;3.679")
        Assert.Contains("预测方程：3.00262187*e^(0.03702559*t)", text)
        Assert.Contains("预测结果：3.7496  3.891  4.0378", text)
        text = Log(form, "conic->1;2;3;4;5.0002")
        Assert.Contains("预测方程：0.00012+0.99986857*t+0.00002857*t^2", text)
        Assert.Contains("预测结果：6.0004  7.0006  8.0009", text)
        ' Ordinary answers still come out to four decimals after an equation printed with eight.
        Assert.Equal("0.3333", Calc(form, "1/3"))
        text = Log(form, "cube->3;5;4;7;9")
        Assert.Contains("预测方程：0.6+3.61904762*t-1.21428571*t^2+0.16666667*t^3", text)
        Assert.Contains("预测结果：14.6  23.6  37.1714", text)
        text = Log(form, "pexp->1;2;3;4;5")
        Assert.Contains("预测方程：0.80564784*e^(0.3912023*t)", text)
        Assert.Contains("预测结果：8.4242  12.4573  18.4213", text)
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub FitsWithTimesAndStoredVariables()
        Dim form = OpenForm()
        Enter(form, "t=1,2,3,4,5")
        Enter(form, "v=2.87,3.28,3.337,3.39,3.679")
        ' Given explicit times, the output names a fitted curve with its correlation and makes no
        ' prediction.
        Dim text = Log(form, "line->t,v")
        Assert.Contains("拟合曲线：2.7928+0.1728*t", text)
        Assert.Contains("相关系数：0.9402", text)
        Assert.DoesNotContain("预测结果", text)
        Assert.Contains("相关系数：0.9402", Log(form, "gm->t,v"))
        ' Two ";" lists joined by "," are read as times then values.
        Assert.Contains("拟合曲线：2.20787879+0.94242424*t", Log(form, "line->1;2;4;7;11,3.2;4.1;5.9;8.8;12.6"))
        Assert.Contains("预测结果：3.8296  4.0024  4.1752", Log(form, "line->v"))
        Enter(form, "y=2001,2002,2003,2004,2005")
        Enter(form, "k=3,5,4,7,9")
        Assert.Contains("相关系数：", Log(form, "cube->y,k"))
        ' A scalar in place of the times vector must raise a message box naming the error.
        Assert.Contains("不是数据向量", Answer(DialogResult.OK, Sub() Enter(form, "line->5,1;2;3")))
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub RoundingSetsOnlyTheResults()
        Dim form = OpenForm()
        ' Index 0 rounds results to integers: fitted values 2.9656, 3.1384, 3.3112, 3.484, 3.6568
        ' show as 3 3 3 3 4, while the equation and raw data stay exact.
        form.cmbRound.SelectedIndex = 0
        Dim text = Log(form, "line->2.87;3.28;3.337;3.39;3.679")
        Assert.Contains("预测方程：2.7928+0.1728*t", text)
        Assert.Contains("原始数据：2.87 3.28 3.337 3.39 3.679", text)
        Assert.Contains("曲线数据：3   3   3   3   4", text)
        Assert.Contains("精度等级：一级", text)
        Assert.Contains("验差比值：0                        精度等级：二级", Log(form, "line->20;24;22;27;26;31"))
        form.cmbRound.SelectedIndex = 2
        ' Index 2 gives two decimals, so 4.0024 shows as 4.
        Assert.Contains("预测结果：3.83  4  4.18", Log(form, "line->2.87;3.28;3.337;3.39;3.679"))
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub SCurveWithUnitSlopeEvaluates()
        Dim form = OpenForm()
        form.cmbRound.SelectedIndex = 15
        ' The data are 1/(0.5+e^(-t)) at t = 1..5, so at t = 6 the prediction is 1/(0.5+0.00248) =
        ' 1.9901.
        Dim text = Log(form, "spow->1.1522337695316582;1.573972084323197;1.8188859970254838;1.9293263119438075;1.973406582084536")
        Assert.Contains("预测方程：1/(0.5+e^(-t))", text)
        Assert.Contains("预测结果：1.9901", text)
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub DifferencesAtEveryRounding()
        Dim form = OpenForm()
        Dim text = Log(form, "diff->1,4,9,16,25")
        Assert.Contains("实际数据：1     4     9     16    25", text)
        ' The differences are padded with zeros at the front, so the second difference of the
        ' squares, 2, starts at the third place.
        Assert.Contains("二阶差分：0     0     2     2     2", text)
        text = Log(form, "diff->0;1;4;9;16")
        Assert.Contains("实际数据：0     1     4     9     16", text)
        ' With a zero in the data, no first-order ratio line is printed.
        Assert.DoesNotContain("一阶比率", text)
        form.cmbRound.SelectedIndex = 0
        text = Log(form, "diff->2.5;3.1;4.0;5.2;6.7;8.5")
        Assert.Contains("实际数据：2.5 3.1 4 5.2 6.7 8.5", text)
        Assert.Contains("一阶差分：0 0.6 0.9 1.2 1.5 1.8", text)
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub Equations()
        Dim form = OpenForm()
        Assert.Contains("其解为：x=4", Log(form, "f(x)->2,8"))
        ' A leading zero coefficient drops the equation to 2x+4 = 0, so x = -2.
        Assert.Contains("其解为：x=-2", Log(form, "f(x)->0,2,4"))
        Dim text = Log(form, "f(x)->1,0.5,-3")
        Assert.Contains("解方程：x^2+0.5*x-3=0", text)
        Assert.Contains("两根分别为： x1=1.5  x2=-2", text)
        ' The discriminant 400-416 = -16 gives roots 10±2i.
        Assert.Contains("两复根分别为： x1=10+2*i  x2=10-2*i", Log(form, "f(x)->1,-20,104"))
        Assert.Contains("两复根分别为： x1=2*i  x2=-2*i", Log(form, "f(x)->1,0,4"))
        Enter(form, "a=2,1;1,3")
        Enter(form, "b=3;5")
        ' 2*x1+x2 = 3 and x1+3*x2 = 5 give x1 = 0.8 and x2 = 1.4.
        Assert.Contains("其解为：x1=0.8  x2=1.4", Log(form, "f(x)->a,b"))
        Enter(form, "h=1,2;2,4")
        ' h has determinant 0, so the equations are printed with a zero right-hand side instead of
        ' being solved.
        Assert.Contains("解方程组：x1+2*x2=0  2*x1+4*x2=0", Log(form, "f(x)->h"))
        Answer(DialogResult.No, Sub() form.Close())
    End Sub
End Class
