' Typed expressions, matrices, functions and conditions through dodata (issue 4).
Public Class EngineTests
    ''' <summary>
    ''' Appended to the shipped SQL by IntegralsAndUserFormulasNest, this row defines loc with
    ''' parameters $a,$b, so loc(3,4) evaluates sqr(3^2+4^2) = 5.
    ''' </summary>
    Private Const Formula As String = "INSERT INTO treeviewmenu (title, kind, funcname, showname, forename, doname, func, funcparm, lenname) VALUES ('loc', 140000, 'loc', 'loc(,)', 'loc(', 'a00@(', 'sqr($a^2+$b^2)', '$a,$b', 3);"

    Private Shared Sub Check(ByVal form As formMain, ByVal ParamArray cases() As String)
        For i = 0 To cases.Length - 1 Step 2
            If cases(i + 1) = "" Then Enter(form, cases(i)) Else Assert.Equal(cases(i + 1), Calc(form, cases(i)))
        Next
    End Sub

    <Fact>
    Public Sub ArithmeticAndEachOperator()
        Dim form = OpenForm()
        ' "7-2-1" giving 4 shows left association, and "2^-2*4" giving 1 shows the minus bound
        ' into the exponent first: 0.25*4.
        Check(form, "1+2*3", "7", "(1+2)*(3+4)", "21", "7-2-1", "4", "2^3", "8", "2^-1", "0.5", "2^-2*4", "1",
              "8~3", "2", "5!", "120", "50%", "0.5", "2**4", "24", "3++5", "12", "|0-3|", "3", "1,2&3", "1,2,3")
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub MatrixInputAndCommands()
        Dim form = OpenForm()
        ' With m=1,2;3,4 the determinant is -2, so m[-1] = (1/-2)*(4,-2;-3,1) = -2,1;1.5,-0.5;
        ' m[t] and m['] both transpose.
        Check(form, "m=1,2;3,4", "", "m[t]", "1,3;2,4", "m[']", "1,3;2,4", "m[-1]", "-2,1;1.5,-0.5",
              "m[tri]", "1,2;0,-2", "(1,2,3,4)[2]", "1,2;3,4", "m[r1:r2]", "3,4;1,2", "m[c1:c2]", "2,1;4,3",
              "m[r1*2]", "2,4;3,4", "m[r2:r1*2]", "1,2;5,8", "m[c1-1]", "0,2;2,4", "m[c2:c1+1]", "1,4;3,8",
              "m[d:r1]", "3,4", "m[d:c2]", "1;3", "m[e:r1,c2:9]", "1,9;3,4", "m[e:r2,c1:sqr(4)]", "1,2;2,4",
              "m[a:r1:9]", "1,2;9,9;3,4", "m[a:c1:7]", "1,7,2;3,7,4", "m&m", "1,2,3,4,1,2,3,4",
              "(1,2;3,4)[-1]", "-2,1;1.5,-0.5", "(m+m)", "2,4;6,8", "2*(1,2)", "2,4",
              "m[r3:c1]", "3", "m[c3:r1]", "2", "m[t]+m[t]", "2,6;4,8")
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub FunctionsOfTheButtons()
        Dim form = OpenForm()
        ' sin(30) = 0.5 shows degrees in, while asin(1) = 1.5708 is radians out; sumn(2,w) with
        ' w=1,2,3 is 1+4+9 = 14, and leg answers with text when no value repeats.
        Check(form, "sin(30)", "0.5", "cos(60)", "0.5", "tan(45)", "1", "ctg(45)", "1", "sec(60)", "2", "csc(30)", "2",
              "asin(1)", "1.5708", "acos(1)", "0", "atan(1)", "0.7854", "actg(1)", "0.7854",
              "shx(1)", "1.1752", "chx(0)", "1", "thx(0)", "0", "ashx(0)", "0", "achx(1)", "0", "athx(0)", "0",
              "ln(1)", "0", "lg(100)", "2", "log(2,8)", "3", "sqr(16)", "4", "c(5,2)", "10", "p(5,2)", "20", "p(5)", "120",
              "sum(1,2,3)", "6", "w=1,2,3", "", "sumn(2,w)", "14", "sumr(w)", "1.8333", "avg(1,2,3)", "2", "svg(1,2,3)", "4.6667",
              "max(3,9,1)", "9", "min(3,9,1)", "1", "pol(3,9,1)", "8", "sor(3,9,1)", "1,3,9", "rev(1,2,3)", "3,2,1",
              "rem(2,4)", "0.5,0.25", "rem(4)", "0.25", "leg(1,2,2,3)", "2", "leg(5,5)", "5", "leg(1,2,3)", "无众数",
              "med(10,9,100)", "10", "v=1,2,3,4,5,6,7", "", "pvg(4,v)", "2,4,6", "sqv(1,2,3)", "0.6667")
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub FunctionsLeaveStoredVariablesAlone()
        Dim form = OpenForm()
        ' Functions applied to d and m must leave both stored values as they were.
        Check(form, "d=30,60,90", "", "sin(d)", "0.5,0.866,1", "d", "30,60,90", "m=1,2;3,4", "", "c(5,m)", "5,10;10,5",
              "m", "1,2;3,4", "q=1.23456,2", "")
        ' q keeps full precision: index 1 shows 1.2 and index 4 shows 1.2346, so the selection
        ' only changes how it is shown.
        form.cmbRound.SelectedIndex = 1
        Assert.Equal("1.2,2", Calc(form, "q"))
        form.cmbRound.SelectedIndex = 4
        Assert.Equal("1.2346,2", Calc(form, "q"))
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub IntegralsAndUserFormulasNest()
        Dim form = OpenForm(True, Formula)
        ' Swapping the limits, 2 then 0, gives the negated integral, and a user formula must nest
        ' with built-ins, as in 0.5+5 = 5.5.
        Check(form, "int(x;x^2;0;2)", "2.6667", "int(x;x^2;0;2)+int(x;x;0;2)", "4.6667", "int(x;x^2;2;0)", "-2.6667",
              "loc(3,4)", "5", "loc(3,4)+loc(6,8)", "15", "loc(-3,4)", "5", "sin(30)+loc(3,4)", "5.5")
        ' EndsWith allows for other box texts collected before it, each ending in vbLf.
        Assert.EndsWith("表达式输入有误，请检查后重计算。。。" & vbLf, Answer(DialogResult.OK, Sub() Enter(form, "int(x;zz;0;1)")))
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub UnclosedBracketsAreRefused()
        Dim form = OpenForm()
        ' Each line has a ) before any (, so it must be refused whatever follows.
        For Each line In {"2)+(3", "2)+sin(3", "2)+int(x;x;0;1"}
            Assert.Equal("错误！括号不配对，缺少 )！" & vbLf, Answer(DialogResult.OK, Sub() Enter(form, line)))
        Next
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub ConditionsFilterSearchAndTabulate()
        Dim form = OpenForm()
        ' "x^2{x:1|value>500}" searches x upward from 1 until x^2 exceeds 500, giving 23 with 529;
        ' filtered vector elements come back as rows, joined by ";".
        Check(form, "w=1,2,4,8", "", "w{>2}", "4;8", "w{=4}", "4", "w{10>=>2}", "4;8",
              "x^2{x:1|value>500}", "529,23", "x^2{x:-2;2}", "4,1,0,1,4")
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub VariablesReassignedByWholeNameAndReadBackAsDecimals()
        Dim form = OpenForm()
        ' Reassigning b must not touch ab, so ab+b = 1+3 = 4; the variable node lists newest
        ' first.
        Check(form, "ab=1", "", "b=2", "", "b=3", "", "ab+b", "4", "m=1,2;3,4", "")
        Assert.Equal({"m=1,2;3,4", "b=3", "ab=1"}, (From node As TreeNode In form.Tv1.Nodes(6).Nodes Select node.Text).ToArray())
        Answer(DialogResult.No, Sub() form.Close())
        ' Passing False reuses Folder, so m stored by the closed form is read back here; appending
        ' the row 2.5,2.5 and sorting gives 1,2,2.5,2.5,3,4.
        form = OpenForm(False)
        Check(form, "max(m[a:r1:9])", "9", "sor(m[a:r1:2.5])", "1,2,2.5,2.5,3,4")
        Answer(DialogResult.No, Sub() form.Close())
    End Sub
End Class
