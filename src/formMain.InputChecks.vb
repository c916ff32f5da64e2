' Checks and assists the text typed into the main form's expression input. Checkexpress rejects an
' expression on its first problem and reports it through showStatus; it looks for forbidden
' character sequences, leading or trailing operators and unbalanced brackets. Showhelp inspects
' partly typed input and shows hints: command completions, matching names from the variable
' string, warnings about the equals sign, and syntax help for bracketed matrix commands. It
' reports through showStatus and showErr and can hide Lblhelp.
Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    Private Function Checkexpress(ByVal Value As String) As Boolean
        Dim I As Integer
        Dim bars, openRounds, closeRounds, openSquares, closeSquares, openBraces, closeBraces As Integer
        Dim TestChar, NoSuchChar As String
        Dim tokens As Object
        ' Each comma-separated entry is a substring that may not appear anywhere in the
        ' expression. Entries such as "{}" and "[]" reject empty conditions and commands, and ")("
        ' rejects adjacent groups with no operator between them.
        NoSuchChar = "||,(),)(,"
        NoSuchChar = NoSuchChar + "|(,#,<>,_,\,?,`,{},[],@,"
        NoSuchChar = NoSuchChar + "(*,(/,(+,(^,(&,"
        NoSuchChar = NoSuchChar + "+~,-~,*~,/~,&~,=~,=!,"
        NoSuchChar = NoSuchChar + "*),*/,*+,*-,*^,*=,*&,***,"
        NoSuchChar = NoSuchChar + "//,/),/*,/+,/-,/^,/+,/&,"
        NoSuchChar = NoSuchChar + "+++,+),+/,+*,+-,+^,+=,+&,"
        NoSuchChar = NoSuchChar + "--,-),-/,-*,-+,-^,-+,-&,"
        NoSuchChar = NoSuchChar + "==,=),=/,=*,=+,=^,=&,"
        NoSuchChar = NoSuchChar + "&&,&),&/,&*,&+,&^"
        tokens = Split(NoSuchChar, ",")
        ' Tokens are tried in list order, so the reported token is the first listed one present,
        ' not necessarily the leftmost in the text. The reported position is the zero-based first
        ' occurrence given by IndexOf.
        For I = 0 To UBound(tokens)
            If Value.IndexOf(tokens(I)) > -1 Then
                showStatus("错误提示>>>表达式输入有误！位置：　" & Value.IndexOf(tokens(I)) & "　错误字符：　" & tokens(I))
                Return False
            End If
        Next
        ' Only an operator immediately followed by vbNewLine counts as trailing, so "a+" with no
        ' newline passes this test.
        If Value.EndsWith("*" + vbNewLine) Or Value.EndsWith("/" + vbNewLine) Or Value.EndsWith("+" + vbNewLine) Or Value.EndsWith("-" + vbNewLine) Or Value.EndsWith("&" + vbNewLine) Then
            showStatus("错误提示>>>表达式不能以运算符结尾")
            Return False
        End If
        ' A leading "-" is not in this list, so negative expressions such as "-x" are accepted.
        If Value.StartsWith("=") Or Value.StartsWith("*") Or Value.StartsWith("/") Or Value.StartsWith("+") Or Value.StartsWith("&") Or Value.StartsWith("^") Or Value.StartsWith("~") Or Value.StartsWith("!") Then
            showStatus("错误提示>>>表达式不能以运算符开头")
            Return False
        End If

        ' Only totals are counted, not nesting order; order problems such as ")(" were already
        ' caught by the token list.
        For I = 0 To Value.Length - 1
            TestChar = Value.Substring(I, 1)
            If TestChar = "|" Then bars = bars + 1
            If TestChar = "(" Then openRounds = openRounds + 1
            If TestChar = ")" Then closeRounds = closeRounds + 1
            If TestChar = "[" Then openSquares = openSquares + 1
            If TestChar = "]" Then closeSquares = closeSquares + 1
            If TestChar = "{" Then openBraces = openBraces + 1
            If TestChar = "}" Then closeBraces = closeBraces + 1
        Next
        ' The checks run for round brackets, then square brackets, then braces, so only the first
        ' imbalance is reported. For example, "((a)" gives openRounds 2 and closeRounds 1,
        ' producing a message that one ")" is missing.
        If openRounds > closeRounds Then showStatus("错误提示>>>　缺少" & openRounds - closeRounds & "个括号 )") : Return False
        If openRounds < closeRounds Then showStatus("错误提示>>>　缺少" & closeRounds - openRounds & "个括号 (") : Return False
        If openSquares > closeSquares Then showStatus("错误提示>>>　缺少" & openSquares - closeSquares & "个指令结束符 ]") : Return False
        If openSquares < closeSquares Then showStatus("错误提示>>>　缺少" & closeSquares - openSquares & "个指令开始符 [") : Return False
        If openBraces > closeBraces Then showStatus("错误提示>>>　缺少条件结束符 }") : Return False
        If openBraces < closeBraces Then showStatus("错误提示>>>　缺少条件开始符 {") : Return False
        ' Inside a condition "|" separates its parts; elsewhere bars come in pairs.
        If openBraces > 0 Then
        Else
            ' For example, "|x|" has bars 2 and passes, while "|x" has 1 and fails. When any brace
            ' is present the count is not checked.
            If bars Mod 2 <> 0 Then showStatus("错误提示>>> 缺少符号 |　") : Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Showhelp is set True on entry and never changed, so callers always get True; its work is the
    ''' hints it shows.
    ''' </summary>
    Private Function Showhelp(ByVal Value As String) As Boolean
        Dim sides As Object = Value.Split("="c)
        Dim msg As String
        Dim I As Integer
        Dim Vnames As String = ""
        Dim parts() As String
        Showhelp = True
        ' UBound of the split equals the number of "=" signs, giving three cases: none, exactly
        ' one, or more.
        Select Case UBound(sides)
            Case Is = 0
                ' Input containing "->" is a command: the text before the arrow picks the hint and
                ' the text after it is echoed.
                If Value Like "*->*" Then
                    parts = Split(Value, "->")
                    Select Case parts(0)
                        Case Is = "del"
                            msg = "删除变量　" & parts(1)
                        Case Is = "diff"
                            msg = "查看数列的差分及比率　" & parts(1)
                        Case Else
                            If parts(0) Like "*f(*)*" Then
                                msg = "解方程或方程组　" & parts(1)
                            Else
                                msg = "进入预测系统　" & parts(1)
                            End If
                    End Select
                    showStatus("友情提示>>> " & msg)
                Else
                    ' Each Select below matches a prefix of a command name, so typing "cl" already
                    ' shows the clear hint. Each added hint is prefixed with a newline.
                    msg = ""
                    Select Case Value
                        Case Is = "f", Is = "f("
                            msg = vbNewLine & msg & "解方程 　f(x)->方程系数表"
                    End Select
                    Select Case Value
                        Case Is = "c", Is = "cl", Is = "cle", Is = "clea", Is = "clear"
                            msg = vbNewLine & msg & " 清空结果显示信息  clear"
                    End Select
                    Select Case Value
                        Case Is = "d", Is = "de", Is = "del", Is = "del-", Is = "del->"
                            msg = vbNewLine & msg & "删除一个变量 del->变量名 或　变量名=00 "
                    End Select
                    Dim v(), v2 As String
                    ' Brackets are removed so "[ab" still searches for names starting "ab". An
                    ' empty remainder skips the search, since Like "*" would match every name.
                    v2 = Value.Replace("[", "")
                    v2 = v2.Replace("]", "")
                    If v2 <> "" Then
                        ' variable holds names separated by spaces; each name having v2 as a
                        ' prefix is collected.
                        v = Split(variable, " ")
                        For I = 0 To UBound(v)
                            If v(I) Like v2 & "*" Then
                                Vnames = Vnames & v(I) & " "
                            End If
                        Next
                    End If
                    If Vnames <> "" And msg <> "" Then
                        showErr("友情提示>>> " & msg & vbNewLine & "与" & Value & "相关的变量：" & Vnames, Color.Blue)
                    ElseIf Vnames <> "" Then
                        showErr("友情提示>>> " & vbNewLine & "与" & Value & "相关的变量：" & Vnames, Color.Blue)
                    ElseIf msg <> "" Then
                        showErr("友情提示>>> " & msg, Color.Blue)
                    End If
                End If
            Case Is = 1
                ' With one "=", the left side is flagged when it contains operator or bracket
                ' characters, warning that the input should be a condition.
                If sides(0) Like "*[+-/^()<>|&%*{}$]*" Or sides(0) = "*" Or sides(0) = "[" Or sides(0) = "]" Then
                    showStatus("警告提示>>> ！你输入的表达式中，等号前包含了运算符，请确保此表达式为条件运算！！！")
                    showErr("警告提示>>> ！你输入的表达式中，等号前包含了运算符，请确保此表达式为条件运算并且输入正确！！！", Color.Red)
                End If
            Case Else
                showStatus("警告提示>>> ！你输入的表达式中，等号前包含了运算符，请确保此表达式为条件运算！！！")
                showErr("警告提示>>> ！你输入的表达式中，包含了两个等号，请确保此表达式为条件运算并且输入正确！！！", Color.Red)
        End Select
        ' "[" is turned into "\", which Like treats literally, so "*\r*" finds "[r". Branches are
        ' tried in order and only the first match shows a hint, with the bare "[" fallback last.
        ' For example, "m[r1:r2]" shows the row-operation help.
        If Value.Replace("[", "\") Like "*\r*" Then
            msg = "[rn:rm] 第n行与第m行交换,n m 均为整数"
            msg = msg & vbNewLine & "[rn*k(/k +k -k ^k)]　第n行与k做四则运算"
            msg = msg & vbNewLine & "[rn:rm*k(/k +k -k ^k)]　第m行与k做四则运算之后加到第n行上"
            showErr("友情提示>>> " & vbNewLine & msg, Color.Blue)
        ElseIf Value.Replace("[", "\") Like "*\c*" Then
            msg = "[cn:cm] 第n列与第m列交换,n m 均为整数"
            msg = msg & vbNewLine & "[cn*k(/k +k -k ^k)]　第n列与k做四则运算"
            msg = msg & vbNewLine & "[cn:cm*k(/k +k -k ^k)]　第m列与k做四则运算之后加到第n列上"
            showErr("友情提示>>> " & vbNewLine & msg, Color.Blue)
        ElseIf Value.Replace("[", "\") Like "*\a*" Then
            msg = vbNewLine & "[a:rn:k]  第n行之后插入行k，其中k为一行矩阵"
            msg = msg & vbNewLine & "[a:cn:k]　第n列之后插入列k，其中k为一列矩阵"
            msg = msg & vbNewLine & "如果k为一常数，则插入的行或列为一常数行或列"
            showErr("友情提示>>> " & msg, Color.Blue)
        ElseIf Value.Replace("[", "\") Like "*\e*" Then
            msg = vbNewLine & "[e:rn,cm:k] 把矩阵里第n行第m列的项更改为k"
            msg = msg & vbNewLine & "k可以是常数值，也可以是一个表达式,如：sin(pi/4)+4-sqr(2)"
            showErr("友情提示>>> 更新矩阵中的某个数" & msg, Color.Blue)
        ElseIf Value.Replace("[", "\") Like "*\d*" Then
            msg = vbNewLine & "[d:rn]  删除矩阵中的第n行"
            msg = msg & vbNewLine & "[d:cn]　删除矩阵中的第n列"
            showErr("友情提示>>> 删除矩阵中的一行（列）" & msg, Color.Blue)
        ElseIf Value.Replace("[", "\") Like "*\t*" Then
            msg = vbNewLine & "[t]  转置矩阵"
            showErr("友情提示>>> " & msg, Color.Blue)
        ElseIf Value.Replace("[", "\") Like "*\'*" Then
            msg = vbNewLine & "[']  转置矩阵"
            showErr("友情提示>>> " & msg, Color.Blue)
        ElseIf Value.Replace("[", "\") Like "*\-1*" Then
            msg = vbNewLine & "[-1]  求逆矩阵"
            showErr("友情提示>>> " & msg, Color.Blue)
        ElseIf Value.Replace("[", "\") Like "*\*" Then
            msg = vbNewLine & "[]  矩阵操作符"
            showErr("友情提示>>> " & msg, Color.Blue)

        End If
        ' Any "]" in the input hides Lblhelp, whichever branch above ran.
        If Value.Replace("]", "\") Like "*\*" Then
            Lblhelp.Visible = False
        End If
    End Function


End Class
