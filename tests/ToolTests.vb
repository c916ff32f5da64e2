' User formulas, constants, history and the other tool bar screens (issues 7 and 12).
Public Class ToolTests
    ''' <summary>
    ''' Fills every field of the add-formula screen and returns Answer's text for the click answered
    ''' No, which tests compare with success or refusal messages.
    ''' </summary>
    Private Shared Function AddFormula(ByVal form As formMain, ByVal kind As String, ByVal name As String, ByVal symbol As String, ByVal parms As String, ByVal express As String) As String
        Tool(form, "添加公式")
        form.CmbAddFuncKind.Text = kind
        form.TxtAddFuncName.Text = name
        form.TxtAddFuncLogo.Text = symbol
        form.TxtAddFuncParm.Text = parms
        form.TxtAddFuncExpress.Text = express
        Return Answer(DialogResult.No, Sub() form.btnAddFunc.PerformClick())
    End Function

    Private Shared Function Titles(ByVal nodes As TreeNodeCollection) As String()
        ' Gives the texts of one tree level in order, so a whole level can be compared or
        ' searched.
        Return (From node As TreeNode In nodes Select node.Text).ToArray()
    End Function

    <Fact>
    Public Sub FormulasAreAddedUsedViewedEditedAndDeleted()
        Dim form = OpenForm()
        Assert.StartsWith("添加成功", AddFormula(form, "我的公式", "斜边", "hyp", "$a,$b", "sqr($a^2+$b^2)"))
        ' hyp(3,4) = √(3²+4²) = 5.
        Assert.Equal("5", Calc(form, "hyp(3,4)"))
        Assert.StartsWith("添加成功", AddFormula(form, "几何", "面积", "area", "$a,$b", "$a*$b"))
        Assert.Contains("几何", Titles(form.Tv1.Nodes(4).Nodes))
        ' The new kind 几何 becomes the second child of node 4 and holds only 面积.
        Assert.Equal({"面积"}, Titles(form.Tv1.Nodes(4).Nodes(1).Nodes))
        ' 5 + 2·3 = 11, so two user formulas combine in one expression.
        Assert.Equal("11", Calc(form, "hyp(3,4)+area(2,3)"))
        ' The name 斜边 is refused even with a new symbol, and showmenu's rebuild must not add the
        ' kind 新类.
        Assert.Equal("你添加的公式已存在!" & vbLf, AddFormula(form, "新类", "斜边", "hyp2", "$a,$b", "$a+$b"))
        Run(form, "showmenu")
        Assert.DoesNotContain("新类", Titles(form.Tv1.Nodes(4).Nodes))
        Tool(form, "查看自定义公式")
        Assert.Contains("公式名称:斜边", form.Rtxtresult.Text)
        Assert.Contains("公式名称:面积", form.Rtxtresult.Text)

        Tool(form, "添加公式")
        form.TxtAddFuncLogo.Text = "hyp"
        ' An existing symbol disables adding. Modify and delete stay off until btnFuncEdit loads
        ' the formula.
        Assert.False(form.btnAddFunc.Enabled)
        Assert.False(form.BtnFuncMod.Enabled Or form.BtnFuncDel.Enabled)
        form.btnFuncEdit.PerformClick()
        Assert.Equal("sqr($a^2+$b^2)", form.TxtAddFuncExpress.Text)
        form.TxtAddFuncExpress.Text = "$a+$b"
        form.Tv1.SelectedNode = form.Tv1.Nodes(0)
        Assert.Equal("修改成功!" & vbLf, Answer(DialogResult.OK, Sub() form.BtnFuncMod.PerformClick()))
        ' After the change to $a+$b, hyp(3,4) gives 3+4 = 7.
        Assert.Equal("7", Calc(form, "hyp(3,4)"))
        Tool(form, "添加公式")
        form.TxtAddFuncLogo.Text = "hyp"
        form.btnFuncEdit.PerformClick()
        Assert.Equal("删除成功!" & vbLf, Answer(DialogResult.OK, Sub() form.BtnFuncDel.PerformClick()))
        ' After the deletion, both kind nodes together list only 面积.
        Assert.Equal({"面积"}, Titles(form.Tv1.Nodes(4).Nodes(0).Nodes).Concat(Titles(form.Tv1.Nodes(4).Nodes(1).Nodes)))
        Assert.False(form.BtnFuncMod.Enabled Or form.BtnFuncDel.Enabled)
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub ConstantsAreAddedUsedViewedEditedAndDeleted()
        Dim form = OpenForm()
        Tool(form, "添加常量")
        form.CmbAddConstKind.Text = "数学常量"
        form.txtAddConstname.Text = "引力常数"
        form.txtAddConstLogo.Text = "G"
        form.txtAddConstValue.Text = "6.67"
        Assert.StartsWith("添加成功", Answer(DialogResult.No, Sub() form.btnAddConst.PerformClick()))
        ' 6.67·2 = 13.34. The table lists the symbol as $g, so lower case is expected to resolve
        ' too.
        Assert.Equal("13.34", Calc(form, "$G*2"))
        Tool(form, "查看常量表")
        Assert.Contains("常量标识:$g", form.Rtxtresult.Text)
        Tool(form, "添加常量")
        form.txtAddConstLogo.Text = "G"
        Assert.False(form.btnConstMod.Enabled Or form.btnConstDel.Enabled)
        form.btnConstEdit.PerformClick()
        Assert.Equal("6.67", form.txtAddConstValue.Text)
        form.txtAddConstValue.Text = "7"
        form.txtAddConstLogo.Text = "G"
        Answer(DialogResult.OK, Sub() form.btnConstMod.PerformClick())
        Assert.Equal("7", Calc(form, "$g"))
        Tool(form, "添加常量")
        ' Lower case g must find the constant entered as G.
        form.txtAddConstLogo.Text = "g"
        form.btnConstEdit.PerformClick()
        Answer(DialogResult.OK, Sub() form.btnConstDel.PerformClick())
        Assert.DoesNotContain("引力常数", Titles(form.Tv1.Nodes(5).Nodes(0).Nodes))
        Tool(form, "添加常量")
        form.CmbAddConstKind.Text = "物理常量"
        form.txtAddConstname.Text = "重力加速度"
        form.txtAddConstLogo.Text = "gr"
        form.txtAddConstValue.Text = "9.8"
        Answer(DialogResult.No, Sub() form.btnAddConst.PerformClick())
        ' A new kind 物理常量 becomes the second child of node 5.
        Assert.Equal("物理常量", form.Tv1.Nodes(5).Nodes(1).Text)
        Assert.Equal({"重力加速度"}, Titles(form.Tv1.Nodes(5).Nodes(1).Nodes))
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub MissingFieldsAreRefused()
        Dim form = OpenForm()
        ' An empty name refuses the formula, and an empty value refuses the constant.
        Assert.Equal("信息未填完整，不能添加！" & vbLf, AddFormula(form, "我的公式", "", "sq", "$a", "$a^2"))
        Tool(form, "添加常量")
        form.txtAddConstname.Text = "空"
        form.txtAddConstLogo.Text = "k"
        Assert.Equal("信息未填完整，不能添加！" & vbLf, Answer(DialogResult.OK, Sub() form.btnAddConst.PerformClick()))
        form.Close()
    End Sub

    <Fact>
    Public Sub ResultsAreSavedShownAndCleared()
        Dim form = OpenForm()
        Enter(form, "1+1")
        Tool(form, "保存结果")
        Enter(form, "2+2")
        Tool(form, "保存结果")
        Tool(form, "显示结果")
        Dim history = form.Rtxtresult.Text
        ' This counts occurrences as removed length divided by entry length. One means 1+1 was
        ' stored once, even though saving ran again after 2+2; two copies would give 2.
        Assert.Equal(1, (history.Length - history.Replace("1+1　=　2", "").Length) \ "1+1　=　2".Length)
        Assert.Contains("2+2　=　4", history)
        Tool(form, "返回显示结果")
        ' Returning to the result view must end with the latest entry.
        Assert.EndsWith("2+2　=　4", form.Rtxtresult.Text)
        Tool(form, "清空显示结果")
        Assert.Equal("", form.Rtxtresult.Text)
        ' Clearing history is confirmed with Yes, after which showing results must report none.
        Assert.Contains("历史记录清删成功!!", Answer(DialogResult.Yes, Sub() Tool(form, "清空历史计算结果")))
        Assert.Equal("暂无计算结果!" & vbLf, Answer(DialogResult.OK, Sub() Tool(form, "显示结果")))
        form.Close()
    End Sub

    <Fact>
    Public Sub VariablesClearedInputHistoryAndModes()
        Dim form = OpenForm()
        Enter(form, "a=1")
        Enter(form, "2+2")
        Assert.Equal("2/2", form.count.Text)
        ' count reads position/total. Two steps back reach a=1, and one step forward returns to
        ' 2+2.
        form.fore.PerformClick()
        form.fore.PerformClick()
        Assert.Equal("a=1", form.txtInbut.Text)
        form.back.PerformClick()
        Assert.Equal("2+2", form.txtInbut.Text)
        Assert.Equal("2/2", form.count.Text)
        form.clearvar.PerformClick()
        ' clearvar resets count to 0, and stepping either way must leave it at 0.
        Assert.Equal("0", form.count.Text)
        form.fore.PerformClick()
        form.back.PerformClick()
        Assert.Equal("0", form.count.Text)
        form.txtInbut.Text = ""
        Answer(DialogResult.OK, Sub() Tool(form, "清空所有变量"))
        Assert.Equal(0, form.Tv1.Nodes(6).Nodes.Count)
        ' A second clear must report that no variables are left.
        Assert.Equal("系统中已无变量！！！" & vbLf, Answer(DialogResult.OK, Sub() Tool(form, "清空所有变量")))
        form.BtnBat.PerformClick()
        form.txtInbut.Text = "b=3" & vbCrLf
        form.Tv1.SelectedNode = form.Tv1.Nodes(3).Nodes(0).Nodes(0)
        Run(form.Tv1, "OnDoubleClick", EventArgs.Empty)
        ' In batch mode a double-clicked function is inserted into the text, with the caret placed
        ' just after "f(".
        Assert.Equal(form.txtInbut.Text.IndexOf("f(") + 2, form.txtInbut.SelectionStart)
        ' The blank line at the end runs the batch, so b*2 uses b=3 from the same batch.
        form.txtInbut.Text = "b=3" & vbCrLf & "b*2" & vbCrLf & vbCrLf
        Assert.Contains("b*2　=　6", form.Rtxtresult.Text)
        form.btnSig.PerformClick()
        form.cmbRound.SelectedIndex = 2
        ' Rounding choice 2 gives 1/3 as 0.33.
        Assert.Equal("0.33", Calc(form, "1/3"))
        form.CmbHowMany.SelectedIndex = 4
        Enter(form, "line->1;2;3")
        ' Choice 4 asks for five predictions, so 1;2;3 continues as 4 to 8.
        Assert.Contains("预测结果：4  5  6  7  8", form.Rtxtresult.Text)
        form.Btnshowhelp.PerformClick()
        ' Turning help off changes the caption, and selecting a node then adds no help text.
        Assert.Equal("开启帮助", form.Btnshowhelp.Text)
        form.Tv1.SelectedNode = form.Tv1.Nodes(0).Nodes(0).Nodes(0)
        Assert.DoesNotContain("三角正弦", form.Rtxtresult.Text)
        Answer(DialogResult.No, Sub() form.Close())
    End Sub
End Class
