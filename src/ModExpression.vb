' Evaluates an expression string by rewriting it in stages: each stage finds a piece, evaluates
' it, stores the value through SetValue and puts the returned text back in its place, until dofunc
' is left with one key of TmpVar. GetResult is the entry point: it lowercases the input, sends
' text containing "{" to docondition and everything else to dofunc, then rounds the scalar or
' matrix result to Round digits. dofunc runs a fixed order: integrals, function calls,
' square-bracket groups and parentheses, then GetVal, then the operator stages. The bracket and
' function stages call dofunc on their inner text, so evaluation recurses, and all these calls
' share TmpVar.
Imports System.Math

Partial Module ModExpression

    ''' <summary>
    ''' Maps intermediate names to values; dofunc returns the entry for the string its stages reduce
    ''' to, and GetVal leaves text that is already a key untouched.
    ''' </summary>
    Private TmpVar As Hashtable = New Hashtable
    ' GetResult calls under way: a nested one (int@(, user formulas) leaves TmpVar to the outer one.
    Private Depth As Integer

    Private Op As New ClsMatrix

    Public Function GetResult(ByVal value As String)
        '过滤空白的计算
        If value = "" Then Exit Function
        value = value.ToLower '把所有大写变成小写，以便模块函数识别


        Dim tmp
        ' Depth is raised before evaluating and lowered in Finally, so an exception thrown inside
        ' still restores the count; otherwise Depth would never return to 0 and TmpVar would stop
        ' being cleared.
        Depth += 1
        Try
            If value Like "*{*" Then
                tmp = docondition(value)
            Else
                tmp = dofunc(value)
            End If
        Finally
            Depth -= 1
        End Try

        If Depth = 0 Then TmpVar.Clear() '把所有临时变量的hashtable清空，要不可能内存不够

        Dim Rtn
        Dim i, j, m, n As Integer
        Dim GetV
        Dim Cnt As Integer

        ' Three result shapes are handled. The first is a 2-D array whose cells are arrays, which
        ' is flattened cell by cell into one row with non-numeric entries set to 0, so two 1×2
        ' cells give Rtn(0,0..3). The second is a plain 2-D array, where a 1×1 array becomes a
        ' scalar. The third is a scalar.
        If IsArray(tmp) Then
            If IsArray(tmp(0, 0)) Then
                For i = 0 To UBound(tmp, 1)
                    For j = 0 To UBound(tmp, 2)
                        For m = 0 To UBound(tmp(i, j), 1)
                            For n = 0 To UBound(tmp(i, j), 2)
                                ' ReDim Preserve can only grow the last dimension, so the flat
                                ' result is one row widened by one slot per element.
                                ReDim Preserve Rtn(0, Cnt)
                                If IsNumeric(tmp(i, j)(m, n)) Then
                                    Rtn(0, Cnt) = Math.Round(tmp(i, j)(m, n), Round)

                                Else
                                    Rtn(0, Cnt) = 0
                                End If
                                Cnt += 1
                            Next
                        Next
                    Next
                Next
                GetResult = Rtn
                Exit Function
            Else
                If UBound(tmp, 1) = 0 And UBound(tmp, 2) = 0 Then
                    GetV = Math.Round(tmp(0, 0), Round)
                Else
                    ' GetV refers to the same array as tmp, so the rounding below overwrites tmp's
                    ' cells.
                    GetV = tmp
                    For i = 0 To UBound(tmp, 1)
                        For j = 0 To UBound(tmp, 2)
                            GetV(i, j) = Math.Round(tmp(i, j), Round)
                        Next
                    Next
                End If
            End If
        Else
            If IsNumeric(tmp) Then
                GetV = Math.Round(Val(tmp), Round)
            Else
                GetV = tmp
            End If
        End If
        GetResult = GetV

    End Function

    ''' <summary>
    ''' Returns Nothing for a string that is not a TmpVar key, as Hashtable does for a missing key.
    ''' </summary>
    Public Function dofunc(ByVal value As Object)
        '预处理，把乘方和其他方法中的“**”改成“_”,把“++”改成“`”(这个字符在一般应用中用不到，仅作为标识符，以便与加号相区分）,以便识别
        value = value.replace("**", "_").replace("++", "`")
        '预处理阶段：遍历所有调用内置函数，把所有的调用函数中的括号改成{}表示。为了是在处理括号内容的时候不会涉及到函数中的子括号。
        Dim i As Integer
        For i = 0 To UBound(func, 2)
            value = value.replace(func(0, i), func(1, i))
        Next

        ' Integrals and function calls are resolved before SmallBracket so their argument
        ' parentheses are not treated as plain groups. GetVal runs only after all bracket text has
        ' been evaluated by nested dofunc calls.
        value = GetIntegral(value, 0)
        value = GetFunction(value, 0)
        value = SquareBracket(value, 0)
        If value Like "*(*" Then value = SmallBracket(value)

        value = GetVal(value)
        value = GetMatrix(value)
        ' In Like, "^" is not a negation, so this is a plain list: GetPower runs when ^, ~, % or !
        ' occurs.
        If value Like "*[^~%!]*" Then value = GetPower(value)
        value = GetMulDiv(value)
        ' The trailing "-" is literal, and "`" stands for the "++" rewritten above.
        If value Like "*[+`-]*" Then value = GetAddSub(value)
        If value Like "*[,;]*" Then value = StringToMatrix(value)
        If value Like "*&*" Then value = GetLink(value)
        dofunc = TmpVar(value)
    End Function

    ''' <summary>
    ''' Finds "int@(" at or after start and collects its argument up to the matching ")", using temp
    ''' to count nested parentheses. It passes both to math_func, puts the stored result in place of
    ''' the call and rescans from 0 until no "int@(" is left.
    ''' </summary>
    Private Function GetIntegral(ByVal value As String, ByVal start As Integer)
        Dim i As Integer, cont As Boolean = False, out As Boolean = False
        Dim funct As String, funct_value As Object, temp As Integer, targ As String
        Dim rtn_str As String, rep As String, j As Integer
        ' Stopping at Length - 6 leaves at least one character after the five-character window.
        For i = start To value.Length - 6
            funct = value.Substring(i, 5)
            If funct = "int@(" Then
                cont = True
                For j = i + 5 To value.Length - 1
                    If value.Substring(j, 1) = "(" Then
                        temp = temp + 1
                    End If
                    If value.Substring(j, 1) = ")" Then
                        If temp = 0 Then
                            Exit For
                        Else
                            temp = temp - 1
                        End If

                    End If
                    targ = targ & value.Substring(j, 1)

                    ' An inner call makes the scan restart one past the outer one. In
                    ' "int@(1+int@(x))" the outer match at 0 restarts at 1, so the inner call at 7
                    ' is replaced first.
                    If j <= value.Length - 8 Then
                        rep = value.Substring(j, 5)
                        If rep = "int@(" Then
                            Return GetIntegral(value, i + 1)
                        End If
                    End If
                Next
                ' No matching ")": the call could never be replaced.
                If j = value.Length Then MsgBox("错误！括号不配对，缺少 )！") : Return 0
            End If
            If cont Then Exit For
        Next
        If cont Then
            funct_value = math_func(funct, targ)
            rtn_str = SetValue(funct_value)
            ' Every identical copy of the call is replaced at once.
            value = Replace(value, funct & targ & ")", rtn_str)
            GetIntegral = GetIntegral(value, 0)
        Else
            GetIntegral = value
        End If
    End Function


    ''' <summary>
    ''' Like GetIntegral but for the rewritten function tokens. Only entries of func(1, …) that are
    ''' five characters long can match the window.
    ''' </summary>
    Private Function GetFunction(ByVal value As String, ByVal start As Integer)
        Dim i As Integer, k As Integer, funct_value As Object, cont As Boolean = False
        Dim funct As String, Temp As Integer, targ As String, needdo As Boolean = False, rep As String, substr
        For i = start To value.Length - 6
            funct = value.Substring(i, 5)
            For Temp = 0 To UBound(func, 2)
                If funct = func(1, Temp) Then
                    cont = True
                    ' The argument ends at the first ")" with no depth count, so a nested group is
                    ' handled separately below.
                    For k = i + 5 To value.Length - 1

                        If value.Substring(k, 1) = ")" Then
                            Exit For
                        End If
                        targ = targ & value.Substring(k, 1)
                        If k <= value.Length - 8 Then
                            rep = value.Substring(k, 5)
                            For substr = 0 To UBound(func, 2)
                                If rep = func(1, substr) Then

                                    Return GetFunction(value, i + 1)

                                End If

                            Next
                        End If
                        ' A "(" inside the argument discards what was gathered, so targ ends as
                        ' the innermost group. For token T, "T2*(1+1))" leaves targ = "1+1" and
                        ' needdo set.
                        If value.Substring(k, 1) = "(" Then
                            targ = "" : needdo = True
                        End If
                    Next
                    ' No ")" after the function: the call could never be replaced.
                    If k = value.Length Then MsgBox("错误！括号不配对，缺少 )！") : Return 0
                    Exit For
                End If
            Next
            If cont Then Exit For
        Next
        If needdo Then
            funct_value = dofunc(targ)
            funct_value = SetValue(funct_value)
            ' Only the first "(targ)" in the whole string is cut out; its length is targ plus the
            ' two parentheses. The function call itself is then found again on the rescan.
            Temp = value.IndexOf("(" & targ & ")")
            k = targ.Length + 2
            value = value.Remove(Temp, k)
            value = value.Insert(Temp, funct_value)
            GetFunction = GetFunction(value, 0)
        Else
            If cont Then
                funct_value = math_func(funct, targ)
                funct_value = SetValue(funct_value)
                value = Replace(value, funct & targ & ")", funct_value)
                GetFunction = GetFunction(value, 0)
            Else
                GetFunction = value
            End If
        End If
    End Function

    ''' <summary>
    ''' Replaces the contents of each [ ] group with SetValue's result while keeping the brackets,
    ''' one group per recursive call.
    ''' </summary>
    Private Function SquareBracket(ByVal value As String, ByVal start As Integer) As String
        Dim i As Integer
        Dim Out As Boolean = False
        Dim tmp As Char, Res As String, m As Integer, OutRes
        For i = start To value.Length - 1
            tmp = value.Substring(i, 1)


            If tmp = "[" Then
                Out = True
                For m = i + 1 To value.Length - 1
                    tmp = value.Substring(m, 1)
                    If tmp = "]" Then Exit For
                    ' The empty branches fall through to the error for a nested [, { or }.
                    If tmp = "[" OrElse tmp = "{" Then
                    ElseIf tmp = "}" Then

                    Else
                        Res = Res & tmp
                        Continue For
                    End If
                    MsgBox("错误！向量标识符号[]之中不能包含有‘｛｝[]’！")
                    ' Because the function is declared As String, the 0 comes back as "0".
                    Return 0
                Next
                Exit For
            End If
        Next
        If Out Then
            OutRes = SetValue(Res)
            ' Only the first copy: the scan resumes after it and reaches the others in turn.
            value = Replace(value, "[" & Res & "]", "[" & OutRes & "]", 1, 1)
            ' Resuming at i + 6 rather than 0 keeps the rewritten group, which still starts with
            ' "[", from being wrapped again. A start past the end returns value unchanged.
            Return SquareBracket(value, i + 6)
        Else
            Return (value)
        End If
    End Function


    ''' <summary>
    ''' Splits the text at operator characters and replaces each operand with stored text. Numbers
    ''' go through SetValue, and user variables are checked before TmpVar keys and then system
    ''' variables, so a user name hides a system name. Array values are copied with Clone first, so
    ''' later stages do not write into the stored variable.
    ''' </summary>
    Private Function GetVal(ByVal value As String) As String
        Dim i As Integer
        Dim output As String, tmp As Char, IsN As Boolean
        Dim res As String
        ' A leading minus becomes binary: "-3*x" is read as "0-3*x".
        If value.StartsWith("-") Then value = "0" & value
        For i = 0 To value.Length - 1
            IsN = False
            tmp = value.Substring(i, 1)
            ' "+-/" inside brackets is a character range covering + , - . and /, so "." and ","
            ' also match here.
            If tmp Like "[+-/^|@&,;%()~_\#`]" OrElse tmp = "[" OrElse tmp = "]" _
                OrElse tmp = "*" _
                OrElse tmp = "!" Then
                If i = 0 Then
                    output = tmp
                Else
                    ' A "." past the first position is kept as part of the number rather than
                    ' splitting it.
                    If tmp = "." Then
                        res = res & "."
                    Else
                        IsN = True
                    End If
                End If
            Else
                res = res & tmp
            End If

            If IsN OrElse i = value.Length - 1 Then
                If res <> "" Then
                    If IsNumeric(res) Then
                        output = output & SetValue(Val(res))
                    Else
                        If Moddata.Var.ContainsKey(res) Then
                            output = output & SetValue(If(IsArray(Moddata.Var(res)), Moddata.Var(res).Clone, Moddata.Var(res)))

                        ElseIf TmpVar.ContainsKey(res) Then
                            output = output & res

                        ElseIf Moddata.SysVar.ContainsKey(res) Then
                            output = output & SetValue(If(IsArray(Moddata.SysVar(res)), Moddata.SysVar(res).Clone, Moddata.SysVar(res)))
                        Else
                            TmpVar.Clear() '把所有临时变量的hashtable清空否则内存太浪费
                            MsgBox("警告！遇到未付值的变量、错误的操作指令或函数！　运算停止！")
                            ' Evaluation stops at the first unknown name and returns this marker
                            ' text instead of an expression.
                            Return "尚未付值"


                        End If
                    End If
                    res = ""
                End If
                If IsN Then
                    output = output & tmp
                Else
                    If tmp = "|" OrElse tmp = ")" OrElse tmp = "]" Then
                        output = output & tmp
                    End If
                End If
            End If

        Next i
        GetVal = output
    End Function

    ''' <summary>
    ''' Evaluates the innermost parenthesised group with dofunc, replaces every copy of it with the
    ''' stored result and repeats until no "(" is left. "(1+(2*3))" first yields res "2*3", and the
    ''' next pass takes "1+" plus that result.
    ''' </summary>
    Private Function SmallBracket(ByVal value As String)
        Dim i As Integer, cont As Boolean = False

        Dim res As String, tmp, Res2

        Dim j As Integer
        For i = 0 To value.Length - 1
            If value.Substring(i, 1) = "(" Then
                cont = True
                For j = i + 1 To value.Length - 1
                    ' res restarts at each "(", so it holds only the text after the last "("
                    ' before the first ")".
                    If value.Substring(j, 1) = ")" Then Exit For
                    res = res & value.Substring(j, 1)
                    If value.Substring(j, 1) = "(" Then res = ""

                Next
                ' No ")" after this "(": the group could never be replaced.
                If j = value.Length Then MsgBox("错误！括号不配对，缺少 )！") : Return 0
                Exit For
            End If
        Next
        If cont Then
            tmp = dofunc(res)
            Res2 = SetValue(tmp)
            value = Replace(value, "(" & res & ")", Res2)

            SmallBracket = SmallBracket(value)
        Else
            SmallBracket = value
        End If
    End Function

End Module
