' Evaluates an expression followed by a condition in braces, written "expr{cond}", and chooses a
' behaviour from the condition's text. A condition holding "|" searches a numeric range of a named
' variable for the first value whose result passes every sub-condition checked by iscondition. A
' comparison condition (>=>, >>=, >=, >, <<=, <=<, <=, <, =) filters the cells of a
' two-dimensional array result and passes the matches, as "value,row,column" strings, to
' formatresult. A bare "name:spec" condition tabulates the expression over a ";" range or a ","
' list. Getresult does the evaluation and SetValue turns values back into text for substitution.
' When text follows the closing brace, the result replaces everything up to that brace and the
' whole string is evaluated again.
Partial Friend Module ModExpression

    ''' <summary>
    ''' Expects value to contain a "{" with a "}" after it, and only the first of each is used:
    ''' cstr1 is everything before "{" and cstr2 is everything between the braces. The result may be
    ''' an error string, a number, a 2-D array or whatever Getresult yields, so callers must check
    ''' its type.
    ''' </summary>
    Private Function docondition(ByVal value As Object) As Object
        Dim cstr1 As String
        Dim cstr2 As String
        Dim cname As String
        Dim isit As Boolean
        isit = False
        Dim value1 As String
        Dim value2 As Object
        Dim returnvalue As Object
        Dim retu As Integer
        Dim condstr As Object
        Dim cstart As Decimal = value.indexof("{")
        Dim cend As Decimal = value.indexof("}")
        Dim strlen As Integer = value.length
        ' iscut keeps the closing brace position so the final step can tell whether text follows
        ' it. For example, "a{>1}" has length 5 and its brace at 4, so nothing follows.
        Dim iscut As Integer = Convert.ToInt32(cend)
        cstr1 = value.Substring(0, cstart)
        cstr2 = value.Substring(cstart + 1, cend - cstart - 1)
        ' A "|" separates a range spec from its conditions, as in
        ' "name=first;step;last|cond1;cond2", and only the first two "|" parts are read. This test
        ' comes before every operator test, so any condition holding "|" takes this path whatever
        ' operators it also contains.
        If cstr2 Like "*|*" Then
            Dim resultarr = Split(cstr2, "|")
            ' Both ";" and "=" become ":", so "x=1;2;10" splits into the name x followed by 1, 2
            ' and 10.
            value1 = resultarr(0).replace(";", ":")
            value1 = value1.Replace("=", ":")
            Dim resultarr1 = Split(value1, ":")
            Dim lastValue As Decimal
            Dim firstValue As Decimal
            Dim stepSize As Decimal
            Dim temp1 As Object
            ' The number of fields after the name picks the range.
            Select Case UBound(resultarr1)
                ' Start only: the step is 1 and the end is 1000 above the start. For example, 40
                ' runs from 40 to 1040, which is 1001 values.
                Case 1 '例如40:3，循环条件表达式
                    stepSize = 1
                    temp1 = Getresult(resultarr1(1))
                    If IsNumeric(temp1) Then
                        firstValue = CDec(temp1)
                        lastValue = firstValue + 1000
                    Else
                        Return "循环条件出错!"
                    End If
                ' Start and step: an end 999 steps further gives 1000 values. For example, start 5
                ' and step 2 run from 5 to 2003.
                Case 2
                    temp1 = Getresult(resultarr1(1))
                    If IsNumeric(temp1) Then
                        firstValue = CDec(temp1)
                    Else
                        Return "循环条件出错!"
                    End If
                    temp1 = Getresult(resultarr1(2))
                    If IsNumeric(temp1) Then
                        stepSize = CDec(temp1)
                    Else
                        Return "循环条件出错!"
                    End If
                    lastValue = 999 * stepSize + firstValue

                ' Start, step and end are all given. Each part goes through Getresult, so it may
                ' be an expression, and a non-numeric result aborts with the error string.
                Case 3
                    temp1 = Getresult(resultarr1(1))
                    If IsNumeric(temp1) Then
                        firstValue = CDec(temp1)
                    Else
                        Return "循环条件出错!"
                    End If
                    temp1 = Getresult(resultarr1(2))
                    If IsNumeric(temp1) Then
                        stepSize = CDec(temp1)
                    Else
                        Return "循环条件出错!"
                    End If
                    temp1 = Getresult(resultarr1(3))
                    If IsNumeric(temp1) Then
                        lastValue = CDec(temp1)
                    Else
                        Return "循环条件出错!"
                    End If
                ' Reached with only a name, or with more than three fields after it. The search
                ' then covers 1 to 1000 in steps of 1.
                Case Else '例如40，循环条件表达式
                    firstValue = 1
                    lastValue = 1000
                    stepSize = 1
            End Select
            ' A trial with the first value checks that the expression gives one number before the
            ' loop starts. Replace substitutes the first value for every occurrence of the name's
            ' text in cstr1.
            value2 = cstr1.Replace(resultarr1(0), SetValue(firstValue))
            value2 = Getresult(value2)
            ' An array or non-numeric trial result is rejected with a message string before any
            ' searching.
            If IsArray(value2) Then
                Return "表达式的值为数组！不能穷举！"
            ElseIf Not IsNumeric(value2) Then
                Return "表达式不能计算！"
            Else
                ' The conditions after "|" are separated by ";" or ":", and all of them must hold.
                ' resultarr2 has at least one entry because Split returns at least one part.
                resultarr(1) = resultarr(1).Replace(";", ":")
                Dim resultarr2 = Split(resultarr(1), ":")
                isit = False '''条件表达式是否满足
                ' The counter is Decimal, so fractional steps such as 0.1 add up exactly. If the
                ' start already lies past the end in the direction of the step, the loop body
                ' never runs.
                For i As Decimal = firstValue To lastValue Step stepSize
                    value2 = cstr1.Replace(resultarr1(0), SetValue(i))
                    value2 = Getresult(value2)

                    ' iscondition receives the condition text, the current value, the variable
                    ' name and the expression result. The first failing condition ends the inner
                    ' loop with isit False.
                    For j As Integer = 0 To UBound(resultarr2)
                        isit = iscondition(resultarr2(j), i, resultarr1(0), value2)
                        If isit = False Then Exit For
                    Next

                    ' The first value that passes every condition wins. It comes back as a 1x2
                    ' array holding the result at (0,0) and the variable value at (0,1).
                    If isit = True Then
                        ReDim returnvalue(0, 1)
                        returnvalue(0, 0) = value2
                        returnvalue(0, 1) = i
                        Return returnvalue
                    End If
                Next
                ' Zero means no value in the range met the conditions. This branch returns
                ' directly, so any text after the closing brace is never re-evaluated.
                Return 0
            End If

        ElseIf cstr2 Like "*>=>*" Then
            ' The order of the operator branches matters. ">=>" and ">>=" are tested before ">="
            ' and ">", which they contain, and "=" comes last because ">=" and "<=" also contain
            ' "=". Here "a>=>b" keeps cells with a >= v > b; for example, "10>=>2" keeps 10 but
            ' not 2.
            Dim tst2(1) As Decimal
            Dim tempstr2 As String
            Dim resultlist
            Dim value3
            Dim tmpstr3

            ' Without a ":" part, ":0" is appended so that the split below gives formatresult a
            ' second part.
            If Not cstr2 Like "*:*" Then
                tempstr2 = cstr2 & ":0"
            Else
                tempstr2 = cstr2
            End If
            ' Only an array result is filtered. A scalar result of cstr1 is returned unchanged and
            ' the condition is ignored.
            value3 = Getresult(cstr1)
            If IsArray(value3) Then
                Dim tempstr As Object = tempstr2.Split(":")
                ' Turning the operator into "#" lets a single Split yield the two bound
                ' expressions, the left one first.
                tempstr(0) = tempstr(0).replace(">=>", "#")
                tmpstr3 = tempstr(0).Split("#")
                ' Val takes the leading number of each evaluated bound, so a bound that does not
                ' evaluate to a number counts as 0.
                tst2(0) = Val(Getresult(tmpstr3(0)))
                tst2(1) = Val(Getresult(tmpstr3(1)))
                ' The result is walked as a two-dimensional array, with rows taken from dimension
                ' 1 and columns from dimension 2.
                For i As Decimal = 0 To UBound(value3, 1)
                    For j As Decimal = 0 To UBound(value3, 2)
                        If (tst2(0) >= value3(i, j)) And (value3(i, j) > tst2(1)) Then
                            ' retu starts at 0 and is shared by all branches. ReDim Preserve grows
                            ' resultlist by one entry per match, and each entry is
                            ' "value,row,column"; for example, 7 at row 1, column 2 becomes
                            ' "7,1,2".
                            ReDim Preserve resultlist(retu)
                            resultlist(retu) = value3(i, j) & "," & i & "," & j
                            retu += 1
                        End If
                    Next j
                Next i
                ' With no matches, a fixed message string is returned instead of calling
                ' formatresult.
                If retu > 0 Then
                    returnvalue = formatresult(retu, tempstr, resultlist)
                Else
                    returnvalue = "没有符合条件的结果"
                End If
            Else
                returnvalue = value3
            End If
        ElseIf cstr2 Like "*>>=*" Then
            ' ">>=" keeps cells with a > v >= b. For example, "10>>=3" keeps 3 and 9 but not 10.
            Dim tst2(1) As Decimal
            Dim tempstr2 As String
            Dim resultlist
            Dim value3
            Dim tmpstr3
            If Not cstr2 Like "*:*" Then
                tempstr2 = cstr2 & ":0"
            Else
                tempstr2 = cstr2
            End If
            value3 = Getresult(cstr1)
            If IsArray(value3) Then
                Dim tempstr As Object = tempstr2.Split(":")
                tempstr(0) = tempstr(0).replace(">>=", "#")
                ' The same "#" substitution as above gives the left bound in tmpstr3(0) and the
                ' right bound in tmpstr3(1).
                tmpstr3 = tempstr(0).Split("#")
                tst2(0) = Val(Getresult(tmpstr3(0)))
                tst2(1) = Val(Getresult(tmpstr3(1)))
                For i As Decimal = 0 To UBound(value3, 1)
                    For j As Decimal = 0 To UBound(value3, 2)
                        If (tst2(0) > value3(i, j)) And (value3(i, j) >= tst2(1)) Then
                            ReDim Preserve resultlist(retu)
                            resultlist(retu) = value3(i, j) & "," & i & "," & j
                            retu += 1
                        End If
                    Next j
                Next i
                If retu > 0 Then
                    returnvalue = formatresult(retu, tempstr, resultlist)
                Else
                    returnvalue = "没有符合条件的结果"
                End If
            Else
                returnvalue = value3
            End If

        ElseIf cstr2 Like "*>=*" Then
            ' ">=" may be one-sided. Once ">=" becomes "#", a leading "#" means only a right-hand
            ' bound, a trailing "#" means only a left-hand bound, and otherwise both bounds apply.
            Dim tst2(1) As Decimal
            Dim tempstr2 As String
            Dim resultlist
            Dim value3
            Dim tmpstr3
            If Not cstr2 Like "*:*" Then
                tempstr2 = cstr2 & ":0"
            Else
                tempstr2 = cstr2
            End If
            value3 = Getresult(cstr1)
            If IsArray(value3) Then
                Dim tempstr As Object = tempstr2.Split(":")
                tempstr(0) = tempstr(0).replace(">=", "#")
                tmpstr3 = tempstr(0).Split("#")
                ' Form ">=b": tmpstr3(0) is empty, so only tst2(1) is read, and cells with v >= b
                ' are kept.
                If tempstr(0).StartsWith("#") Then
                    tst2(1) = Val(Getresult(tmpstr3(1)))
                    For i As Decimal = 0 To UBound(value3, 1)
                        For j As Decimal = 0 To UBound(value3, 2)
                            If value3(i, j) >= tst2(1) Then
                                ReDim Preserve resultlist(retu)
                                resultlist(retu) = value3(i, j) & "," & i & "," & j
                                retu += 1
                            End If
                        Next j
                    Next i

                Else
                    ' Form "a>=": only tst2(0) is read, and cells with v <= a are kept.
                    If tempstr(0).endsWith("#") Then
                        tst2(0) = Val(Getresult(tmpstr3(0)))
                        For i As Decimal = 0 To UBound(value3, 1)
                            For j As Decimal = 0 To UBound(value3, 2)
                                If (tst2(0) >= value3(i, j)) Then
                                    ReDim Preserve resultlist(retu)
                                    resultlist(retu) = value3(i, j) & "," & i & "," & j
                                    retu += 1
                                End If
                            Next j
                        Next i
                    Else
                        ' Form "a>=b" keeps a >= v >= b. For example, "10>=3" keeps the cells from
                        ' 3 to 10 inclusive.
                        tst2(0) = Val(Getresult(tmpstr3(0)))
                        tst2(1) = Val(Getresult(tmpstr3(1)))
                        For i As Decimal = 0 To UBound(value3, 1)
                            For j As Decimal = 0 To UBound(value3, 2)
                                If (tst2(0) >= value3(i, j)) And (value3(i, j) >= tst2(1)) Then
                                    ReDim Preserve resultlist(retu)
                                    resultlist(retu) = value3(i, j) & "," & i & "," & j
                                    retu += 1
                                End If
                            Next j
                        Next i
                    End If
                End If

                ' The formatting step is the same as in the other operator branches.
                If retu > 0 Then
                    returnvalue = formatresult(retu, tempstr, resultlist)
                Else
                    returnvalue = "没有符合条件的结果"
                End If
            Else
                returnvalue = value3
            End If

        ElseIf cstr2 Like "*>*" Then
            ' ">" uses the same three forms as ">=" with strict comparisons: ">b" keeps v > b,
            ' "a>" keeps v < a, and "a>b" keeps a > v > b.
            Dim tst2(1) As Decimal
            Dim tempstr2 As String
            Dim resultlist
            Dim value3
            Dim tmpstr3
            If Not cstr2 Like "*:*" Then
                tempstr2 = cstr2 & ":0"
            Else
                tempstr2 = cstr2
            End If
            value3 = Getresult(cstr1)
            If IsArray(value3) Then
                Dim tempstr As Object = tempstr2.Split(":")
                tempstr(0) = tempstr(0).replace(">", "#")
                tmpstr3 = tempstr(0).Split("#")
                ' Form ">b": cells strictly above b are kept.
                If tempstr(0).StartsWith("#") Then
                    tst2(1) = Val(Getresult(tmpstr3(1)))
                    For i As Decimal = 0 To UBound(value3, 1)
                        For j As Decimal = 0 To UBound(value3, 2)
                            If (value3(i, j) > tst2(1)) Then
                                ReDim Preserve resultlist(retu)
                                resultlist(retu) = value3(i, j) & "," & i & "," & j
                                retu += 1
                            End If
                        Next j
                    Next i

                Else
                    ' Form "a>": cells strictly below a are kept.
                    If tempstr(0).endsWith("#") Then
                        tst2(0) = Val(Getresult(tmpstr3(0)))
                        For i As Decimal = 0 To UBound(value3, 1)
                            For j As Decimal = 0 To UBound(value3, 2)
                                If (tst2(0) > value3(i, j)) Then
                                    ReDim Preserve resultlist(retu)
                                    resultlist(retu) = value3(i, j) & "," & i & "," & j
                                    retu += 1
                                End If
                            Next j
                        Next i
                    Else
                        ' Form "a>b" keeps cells strictly between the bounds. For example, "10>2"
                        ' keeps 3 but neither 2 nor 10.
                        tst2(0) = Val(Getresult(tmpstr3(0)))
                        tst2(1) = Val(Getresult(tmpstr3(1)))
                        For i As Decimal = 0 To UBound(value3, 1)
                            For j As Decimal = 0 To UBound(value3, 2)
                                If (tst2(0) > value3(i, j)) And (value3(i, j) > tst2(1)) Then
                                    ReDim Preserve resultlist(retu)
                                    resultlist(retu) = value3(i, j) & "," & i & "," & j
                                    retu += 1
                                End If
                            Next j
                        Next i
                    End If
                End If

                If retu > 0 Then
                    returnvalue = formatresult(retu, tempstr, resultlist)
                Else
                    returnvalue = "没有符合条件的结果"
                End If
            Else
                returnvalue = value3
            End If
        ElseIf cstr2 Like "*<<=*" Then
            ' "<<=" keeps a < v <= b. For example, "0<<=5" keeps 5 but not 0. It is tested before
            ' "<=" and "<", which it contains.
            Dim tst2(1) As Decimal
            Dim tempstr2 As String
            Dim resultlist
            Dim value3
            Dim tmpstr3
            If Not cstr2 Like "*:*" Then
                tempstr2 = cstr2 & ":0"
            Else
                tempstr2 = cstr2
            End If
            value3 = Getresult(cstr1)
            If IsArray(value3) Then
                Dim tempstr As Object = tempstr2.Split(":")
                tempstr(0) = tempstr(0).replace("<<=", "#")
                tmpstr3 = tempstr(0).Split("#")
                tst2(0) = Val(Getresult(tmpstr3(0)))
                tst2(1) = Val(Getresult(tmpstr3(1)))
                For i As Decimal = 0 To UBound(value3, 1)
                    For j As Decimal = 0 To UBound(value3, 2)
                        If (tst2(0) < value3(i, j)) And (value3(i, j) <= tst2(1)) Then
                            ReDim Preserve resultlist(retu)
                            resultlist(retu) = value3(i, j) & "," & i & "," & j
                            retu += 1
                        End If
                    Next j
                Next i
                If retu > 0 Then
                    returnvalue = formatresult(retu, tempstr, resultlist)
                Else
                    returnvalue = "没有符合条件的结果"
                End If
            Else
                returnvalue = value3
            End If
        ElseIf cstr2 Like "*<=<*" Then
            ' "<=<" keeps a <= v < b. For example, "0<=<5" keeps 0 but not 5.
            Dim tst2(1) As Decimal
            Dim tempstr2 As String
            Dim resultlist
            Dim value3
            Dim tmpstr3
            If Not cstr2 Like "*:*" Then
                tempstr2 = cstr2 & ":0"
            Else
                tempstr2 = cstr2
            End If
            value3 = Getresult(cstr1)
            If IsArray(value3) Then
                Dim tempstr As Object = tempstr2.Split(":")
                tempstr(0) = tempstr(0).replace("<=<", "#")
                tmpstr3 = tempstr(0).Split("#")
                tst2(0) = Val(Getresult(tmpstr3(0)))
                tst2(1) = Val(Getresult(tmpstr3(1)))
                For i As Decimal = 0 To UBound(value3, 1)
                    For j As Decimal = 0 To UBound(value3, 2)
                        If (tst2(0) <= value3(i, j)) And (value3(i, j) < tst2(1)) Then
                            ReDim Preserve resultlist(retu)
                            resultlist(retu) = value3(i, j) & "," & i & "," & j
                            retu += 1
                        End If
                    Next j
                Next i
                If retu > 0 Then
                    returnvalue = formatresult(retu, tempstr, resultlist)
                Else
                    returnvalue = "没有符合条件的结果"
                End If
            Else
                returnvalue = value3
            End If
        ElseIf cstr2 Like "*<=*" Then
            ' "<=" uses three forms: "<=b" keeps v <= b, "a<=" keeps v >= a, and "a<=b" keeps a <=
            ' v <= b.
            Dim tst2(1) As Decimal
            Dim tempstr2 As String
            Dim resultlist
            Dim value3
            Dim tmpstr3
            If Not cstr2 Like "*:*" Then
                tempstr2 = cstr2 & ":0"
            Else
                tempstr2 = cstr2
            End If
            value3 = Getresult(cstr1)
            If IsArray(value3) Then
                Dim tempstr As Object = tempstr2.Split(":")
                tempstr(0) = tempstr(0).replace("<=", "#")
                tmpstr3 = tempstr(0).Split("#")
                ' Form "<=b": only the right-hand bound is read.
                If tempstr(0).StartsWith("#") Then
                    tst2(1) = Val(Getresult(tmpstr3(1)))
                    For i As Decimal = 0 To UBound(value3, 1)
                        For j As Decimal = 0 To UBound(value3, 2)
                            If value3(i, j) <= tst2(1) Then
                                ReDim Preserve resultlist(retu)
                                resultlist(retu) = value3(i, j) & "," & i & "," & j
                                retu += 1
                            End If
                        Next j
                    Next i

                Else
                    ' Form "a<=": only the left-hand bound is read, which makes it a lower limit.
                    If tempstr(0).endsWith("#") Then
                        tst2(0) = Val(Getresult(tmpstr3(0)))
                        For i As Decimal = 0 To UBound(value3, 1)
                            For j As Decimal = 0 To UBound(value3, 2)
                                If (tst2(0) <= value3(i, j)) Then
                                    ReDim Preserve resultlist(retu)
                                    resultlist(retu) = value3(i, j) & "," & i & "," & j
                                    retu += 1
                                End If
                            Next j
                        Next i
                    Else
                        ' Form "a<=b" is an inclusive range. For example, "1<=4" keeps 1, 2.5 and
                        ' 4.
                        tst2(0) = Val(Getresult(tmpstr3(0)))
                        tst2(1) = Val(Getresult(tmpstr3(1)))
                        For i As Decimal = 0 To UBound(value3, 1)
                            For j As Decimal = 0 To UBound(value3, 2)
                                If (tst2(0) <= value3(i, j)) And (value3(i, j) <= tst2(1)) Then
                                    ReDim Preserve resultlist(retu)
                                    resultlist(retu) = value3(i, j) & "," & i & "," & j
                                    retu += 1
                                End If
                            Next j
                        Next i
                    End If
                End If

                If retu > 0 Then
                    returnvalue = formatresult(retu, tempstr, resultlist)
                Else
                    returnvalue = "没有符合条件的结果"
                End If
            Else
                returnvalue = value3
            End If
        ElseIf cstr2 Like "*<*" Then
            ' "<" uses the same three forms with strict comparisons: "<b" keeps v < b, "a<" keeps
            ' v > a, and "a<b" keeps a < v < b.
            Dim tst2(1) As Decimal
            Dim tempstr2 As String
            Dim resultlist
            Dim value3
            Dim tmpstr3
            If Not cstr2 Like "*:*" Then
                tempstr2 = cstr2 & ":0"
            Else
                tempstr2 = cstr2
            End If
            value3 = Getresult(cstr1)
            If IsArray(value3) Then
                Dim tempstr As Object = tempstr2.Split(":")
                tempstr(0) = tempstr(0).replace("<", "#")
                tmpstr3 = tempstr(0).Split("#")
                ' Form "<b": cells below b are kept.
                If tempstr(0).StartsWith("#") Then
                    tst2(1) = Val(Getresult(tmpstr3(1)))
                    For i As Decimal = 0 To UBound(value3, 1)
                        For j As Decimal = 0 To UBound(value3, 2)
                            If value3(i, j) < tst2(1) Then
                                ReDim Preserve resultlist(retu)
                                resultlist(retu) = value3(i, j) & "," & i & "," & j
                                retu += 1
                            End If
                        Next j
                    Next i

                Else
                    ' Form "a<": cells above a are kept.
                    If tempstr(0).endsWith("#") Then
                        tst2(0) = Val(Getresult(tmpstr3(0)))
                        For i As Decimal = 0 To UBound(value3, 1)
                            For j As Decimal = 0 To UBound(value3, 2)
                                If tst2(0) < value3(i, j) Then
                                    ReDim Preserve resultlist(retu)
                                    resultlist(retu) = value3(i, j) & "," & i & "," & j
                                    retu += 1
                                End If
                            Next j
                        Next i
                    Else
                        tst2(0) = Val(Getresult(tmpstr3(0)))
                        tst2(1) = Val(Getresult(tmpstr3(1)))
                        For i As Decimal = 0 To UBound(value3, 1)
                            For j As Decimal = 0 To UBound(value3, 2)
                                If (tst2(0) < value3(i, j)) And (value3(i, j) < tst2(1)) Then
                                    ReDim Preserve resultlist(retu)
                                    resultlist(retu) = value3(i, j) & "," & i & "," & j
                                    retu += 1
                                End If
                            Next j
                        Next i
                    End If
                End If

                If retu > 0 Then
                    returnvalue = formatresult(retu, tempstr, resultlist)
                Else
                    returnvalue = "没有符合条件的结果"
                End If
            Else
                returnvalue = value3
            End If
        ElseIf cstr2 Like "*=*" Then
            ' A plain "=" condition must begin with "=" because Substring(1) drops the first
            ' character. For example, "=5" tests each cell against 5 and keeps the cells equal to
            ' it.
            Dim tstvalue As Decimal
            Dim tempstr2 As String
            Dim resultlist
            Dim value3
            If Not cstr2 Like "*:*" Then
                tempstr2 = cstr2 & ":0"
            Else
                tempstr2 = cstr2
            End If
            value3 = Getresult(cstr1)
            Dim tempstr As Object = tempstr2.Split(":")
            ' tstvalue is computed before the array check, so it is evaluated even when a scalar
            ' result is returned unchanged.
            tstvalue = Getresult(tempstr(0).Substring(1))
            If IsArray(value3) Then
                For i As Decimal = 0 To UBound(value3, 1)
                    For j As Decimal = 0 To UBound(value3, 2)
                        If value3(i, j) = tstvalue Then
                            ReDim Preserve resultlist(retu)
                            resultlist(retu) = value3(i, j) & "," & i & "," & j
                            retu += 1
                        End If
                    Next j
                Next i
                If retu > 0 Then
                    returnvalue = formatresult(retu, tempstr, resultlist)
                Else
                    returnvalue = "没有符合条件的结果"
                End If
            Else
                returnvalue = value3
            End If
        Else
            ' A condition with no operator and no ":" is not recognised. The user sees a message
            ' box and the method returns an error string.
            If Not cstr2 Like "*:*" Then
                MsgBox("错误：条件表达式语法错误!!!原因条件无法识别!")
                Return "条件表达式语法错误"
            Else
                ' The "name:spec" form: cname is the text replaced in cstr1. A ";" spec gives a
                ' stepped range, and a "," spec gives a list of values.
                Dim tempstr As Object = cstr2.Split(":")
                Dim tempstr2
                Dim tempvalue As Object
                Dim value3
                Dim tempfirst As Double
                Dim tempend As Double
                Dim tempincrease As Double
                cname = tempstr(0)
                ' Because ";" is present, the split has at least two parts, so the two-part and
                ' three-part cases do the work.
                If tempstr(1) Like "*;*" Then
                    tempstr2 = tempstr(1).Split(";")
                    Select Case UBound(tempstr2)
                        Case 0
                            tempincrease = 1
                            If IsNumeric(tempstr2(0)) Then
                                tempend = CDbl(tempstr2(0))
                                tempfirst = tempend + 999
                            Else
                                tempvalue = Getresult(tempstr2(0))
                                If IsNumeric(tempvalue) Then
                                    tempend = CDbl(tempvalue)
                                    tempfirst = tempend + 999
                                Else
                                    Return "循环条件出错!"
                                End If
                            End If

                        ' Two parts, "start;end", with step 1. tempend holds the loop start and
                        ' tempfirst the loop end.
                        Case 1
                            tempincrease = 1
                            If IsNumeric(tempstr2(0)) Then
                                tempend = CDbl(tempstr2(0))
                            Else
                                tempvalue = Getresult(tempstr2(0))
                                If IsNumeric(tempvalue) Then
                                    tempend = CDbl(tempvalue)
                                Else
                                    Return "循环条件出错!"
                                End If
                            End If
                            If IsNumeric(tempstr2(1)) Then
                                tempfirst = CDbl(tempstr2(1))
                            Else
                                tempvalue = Getresult(tempstr2(1))
                                If IsNumeric(tempvalue) Then
                                    tempfirst = CDbl(tempvalue)
                                Else
                                    Return "循环条件出错!"
                                End If
                            End If
                        ' Three parts, "start;step;end". A numeric part is used directly and any
                        ' other part is evaluated through Getresult; a non-numeric result aborts
                        ' with the error string.
                        Case 2
                            If IsNumeric(tempstr2(0)) Then
                                tempend = CDbl(tempstr2(0))
                            Else
                                tempvalue = Getresult(tempstr2(0))
                                If IsNumeric(tempvalue) Then
                                    tempend = CDbl(tempvalue)
                                Else
                                    Return "循环条件出错!"
                                End If
                            End If
                            If IsNumeric(tempstr2(1)) Then
                                tempincrease = CDbl(tempstr2(1))
                            Else
                                tempvalue = Getresult(tempstr2(1))
                                If IsNumeric(tempvalue) Then
                                    tempincrease = CDbl(tempvalue)
                                Else
                                    Return "循环条件出错!"
                                End If
                            End If
                            If IsNumeric(tempstr2(2)) Then
                                tempfirst = CDbl(tempstr2(2))
                            Else
                                tempvalue = Getresult(tempstr2(2))
                                If IsNumeric(tempvalue) Then
                                    tempfirst = CDbl(tempvalue)
                                Else
                                    Return "循环条件出错!"
                                End If
                            End If
                    End Select


                    ' Each loop value is substituted for cname and evaluated. For example,
                    ' "x*2{x:1;3}" yields 2, 4 and 6.
                    retu = 0
                    For tindme As Double = tempend To tempfirst Step tempincrease
                        ' tindme goes in through SetValue, so a negative value keeps its sign
                        ' under ^.
                        tempvalue = cstr1.Replace(cname, SetValue(tindme))
                        value2 = Getresult(tempvalue)
                        ' Only numeric results are kept, so column positions need not match loop
                        ' steps. The row dimension stays 0 because ReDim Preserve can only resize
                        ' the last dimension.
                        If IsNumeric(value2) Then
                            ReDim Preserve returnvalue(0, retu)
                            returnvalue(0, retu) = Val(value2)
                            retu += 1
                        End If
                    Next
                Else
                    ' List form: one row per listed value in a single column. For example,
                    ' "x:1,2,5" gives a 3x1 array.
                    If tempstr(1) Like "*,*" Then
                        tempstr2 = tempstr(1).Split(",")
                        ReDim returnvalue(UBound(tempstr2), 0)
                        ' Only the first list item is run through Getresult as a check. A result
                        ' that is neither numeric nor an array shows a message box and returns an
                        ' error string.
                        value1 = cstr1.Replace(cname, SetValue(Getresult(tempstr2(0))))
                        value3 = Getresult(value1)
                        If Not IsNumeric(value3) And Not IsArray(value3) Then
                            MsgBox("错误：条件表达式写法错误!!!原因可能是表达式变量前没有加$，致使表达式无法计算!")
                            Return "条件表达式写法错误"
                        End If
                        ' Non-numeric items are evaluated first, so an item may itself be an
                        ' expression. Each row then holds dofunc's result for the substituted
                        ' text, not Getresult's.
                        For i As Decimal = 0 To UBound(tempstr2)
                            If Not IsNumeric(tempstr2(i)) Then
                                tempstr2(i) = Getresult(tempstr2(i))
                            End If
                            value1 = cstr1.Replace(cname, SetValue(tempstr2(i)))
                            returnvalue(i, 0) = dofunc(value1)
                        Next
                    Else
                        ' A spec with neither ";" nor "," is rejected in the same way as a missing
                        ' ":".
                        MsgBox("错误：条件表达式语法错误!!!原因条件无法识别")
                        Return "条件表达式语法错误"
                    End If
                End If
            End If
        End If
        ' When text follows the closing brace, condstr equals the whole prefix through "}", so the
        ' result text replaces that prefix and the full string is evaluated again. For example,
        ' "a{>1}+3" has length 7 and its brace at 4, so it becomes the result text followed by
        ' "+3".
        If strlen > iscut + 1 Then
            returnvalue = SetValue(returnvalue)
            condstr = cstr1 & "{" & cstr2 & "}"
            value = value.Replace(condstr, returnvalue)
            returnvalue = Getresult(value)
        End If
        ' Returns the raw result when nothing follows the brace, and the re-evaluated string
        ' otherwise.
        Return returnvalue

    End Function

End Module
