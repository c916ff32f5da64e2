Imports System.IO

' The program starts, loads its database and answers typed input (issues 3 and 12).
Public Class StartTests
    <Fact>
    Public Sub StartFillsTheMenuConstantsAndTrial()
        Dim form = OpenForm()
        ' The tree has seven top-level nodes. Other tests read variables under node 6, formulas
        ' under 4 and constants under 5.
        Assert.Equal(7, form.Tv1.Nodes.Count)
        Assert.Equal("三角函数", form.Tv1.Nodes(0).Nodes(0).Text)
        Assert.Contains("sin", form.Tv1.Nodes(0).Nodes(0).Nodes(0).Text)
        Assert.Equal(2, form.Tv1.Nodes(5).Nodes(0).Nodes.Count)
        Assert.Equal("0/2", form.SpCvar.Text)
        Assert.StartsWith("你已使用", form.usedays.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub TypedExpressionAndMatrixReachTheLog()
        Dim form = OpenForm()
        Enter(form, "1+2*3")
        Assert.Contains("1+2*3　=　7", form.Rtxtresult.Text)
        ' A matrix is typed as CRLF-separated rows ending in a blank line. It is logged with ';'
        ' between rows, and the input box is emptied.
        form.txtInbut.Text = "1 2" & vbCrLf & "3 4" & vbCrLf & vbCrLf
        Assert.Contains("1,2;3,4　=　", form.Rtxtresult.Text)
        Assert.Equal("", form.txtInbut.Text)
        Enter(form, "2 +2")
        ' Three entries give 3/3, so "2 +2" with its space is accepted as an entry.
        Assert.Equal("3/3", form.count.Text)
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub VariablesAreKeptUsedAndDeleted()
        Dim form = OpenForm()
        Enter(form, "a=5")
        Enter(form, "a*2")
        Assert.Contains("a*2　=　10", form.Rtxtresult.Text)
        Assert.Equal("a=5", form.Tv1.Nodes(6).Nodes(0).Text)
        Answer(DialogResult.No, Sub() form.Close())
        ' a=5 must survive a close answered No and still be listed when the form is reopened.
        form = OpenForm(False)
        Assert.Equal("a=5", form.Tv1.Nodes(6).Nodes(0).Text)
        ' Assigning 00 is expected to leave no variables under node 6.
        Enter(form, "a=00")
        Assert.Equal(0, form.Tv1.Nodes(6).Nodes.Count)
        Enter(form, "b=1")
        Enter(form, "del->b")
        Assert.Contains("删除变量　b　成功", form.Rtxtresult.Text)
        ' Using a deleted variable must bring up the unassigned-variable warning that Answer
        ' returns.
        Assert.StartsWith("警告！遇到未付值的变量", Answer(DialogResult.OK, Sub() Enter(form, "b+1")))
        Enter(form, "del->zz")
        Assert.Contains("删除变量　zz　失败！！！原因：此变量不存在", form.Rtxtresult.Text)
        Answer(DialogResult.No, Sub() form.Close())
    End Sub

    <Fact>
    Public Sub ButtonsAndTreeInsertFunctionsAndShowHelp()
        Dim form = OpenForm()
        form.sin.PerformClick()
        Assert.Equal("sin()", form.txtInbut.Text)
        form.txtInbut.Text = ""
        Dim node = form.Tv1.Nodes(1).Nodes(3).Nodes(0)
        form.Tv1.SelectedNode = node
        Assert.StartsWith("组合 格式：c(n,m)", form.Rtxtresult.Text)
        ' OnDoubleClick is protected, so Run calls it on the tree. It inserts the selected node's
        ' template.
        Run(form.Tv1, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("c(,)", form.txtInbut.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub WrongRegistrationCodeKeepsTheButtonDisabled()
        Dim form = OpenForm()
        Tool(form, "注册")
        ' Setting 24 characters first makes the change to 25 its own text change. The check then
        ' happens at 25.
        form.TxtReg2.Text = New String("A"c, 24)
        form.TxtReg2.Text = New String("A"c, 25)
        Assert.False(form.BtnReg.Enabled)
        Assert.Equal("注册码错误,请重新检查!", form.BtnReg.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub ResultsLeftByACrashAreOfferedAndSavedOnce()
        Dim form = OpenForm()
        Enter(form, "2+2")
        ' Hiding instead of closing leaves dll/result.dat behind for the next start to find.
        form.Hide()
        Assert.True(File.Exists("dll/result.dat"))
        Dim offer As String = Nothing
        offer = Answer(DialogResult.Yes, Sub() form = OpenForm(False))
        Assert.Contains("上次计算意外中止", offer)
        ' Accepting the offer with Yes must remove the file.
        Assert.False(File.Exists("dll/result.dat"))
        Enter(form, "3+3")
        Tool(form, "保存结果")
        ' The second save must be refused with the "already saved" text in Sp1.
        Tool(form, "保存结果")
        Assert.Equal("结果已经保存过了!", form.Sp1.Text)
        Tool(form, "显示结果")
        Assert.Contains("2+2　=　4", form.Rtxtresult.Text)
        Assert.Contains("3+3　=　6", form.Rtxtresult.Text)
        form.Close()
    End Sub
End Class
