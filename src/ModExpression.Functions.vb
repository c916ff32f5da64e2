' Evaluates the built-in named functions of the expression evaluator, plus user-defined ones, for
' one function tag and its raw argument text. math_func picks a case by the tag. Most cases pass
' the argument text to dofunc, which gives back either a scalar or a zero-based 2-D array. The
' case then either applies the operation to each element, giving a result with the same bounds, or
' folds the elements into one statistic. Multi-argument functions split the text on commas before
' evaluating each piece. Integration and user-defined functions instead put values into expression
' text and evaluate it through GetResult. Problems come back as message strings in place of a
' numeric result.
Partial Module ModExpression

#Region "函数计算模块"

    ''' <summary>
    ''' Returns a Double, a 2-D Object array, or a string (a formatted list, a percentage or an
    ''' error message), so callers must check the type. getvalue arrives as the argument text, and
    ''' most cases replace it with the evaluated value; being ByVal, the caller's copy is untouched.
    ''' </summary>
    Private Function math_func(ByVal flagstr As String, ByVal getvalue As Object) As Object
        Dim i As Integer, j As Integer, RowNum As Integer, ColNum As Integer, count As Integer
        Dim r As Integer, s As Integer, halfSteps As Integer, total As Integer, pos As Integer, upperInt As Integer
        Dim result As Object, temp As Object, arg1 As Object, arg2 As Object, product As Object
        Dim numer As Object, denom As Object, pick As Object
        Dim thirdMoment As Object, squareSum As Object, squareSumK As Object
        Dim stepSize As Object, xValue As Object, integral As Object, IntegrationControl As Object
        Dim upper As Decimal
        Dim position As Single
        Dim ave As Double
        ' Each tag includes the "@(" or "$(" suffix, so the same three letters name two different
        ' functions: the "$(" form is generally the inverse.
        Select Case flagstr
            ' Applies to the trigonometric cases: an input greater than 10 is taken as degrees and
            ' converted to radians, while 10 or less, and any negative value, is used as radians.
            ' Example: sin@(30) becomes 0.5236 rad and gives 0.5; sin@(1.5) stays in radians and
            ' gives 0.9975.
            Case "sin@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            ' The conversion writes back into the evaluated array, so the element
                            ' holds radians before Val reads it.
                            If getvalue(i, j) > 10 Then getvalue(i, j) = getvalue(i, j) * 3.1415926536 / 180
                            result(i, j) = Math.Sin(Val(getvalue(i, j)))
                        Next j
                    Next i
                Else
                    ' The scalar path tests Val of the value, whereas the array path above
                    ' compares the element directly.
                    If Val(getvalue) > 10 Then getvalue = getvalue * 3.1415926536 / 180
                    result = Math.Sin(Val(getvalue))
                End If
            ' Arcsine of each value, in radians, with no degree handling; Math.Asin gives NaN
            ' outside -1 to 1.
            Case "sin$("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            result(i, j) = Math.Asin(Val(getvalue(i, j)))
                        Next j
                    Next i
                Else
                    result = Math.Asin(Val(getvalue))
                End If
            Case "cos@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            If getvalue(i, j) > 10 Then getvalue(i, j) = getvalue(i, j) * 3.1415926536 / 180
                            result(i, j) = Math.Cos(Val(getvalue(i, j)))
                        Next j
                    Next i
                Else
                    If Val(getvalue) > 10 Then getvalue = getvalue * 3.1415926536 / 180
                    result = Math.Cos(Val(getvalue))
                End If
            Case "cos$("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            result(i, j) = Math.Acos(Val(getvalue(i, j)))
                        Next j
                    Next i
                Else
                    result = Math.Acos(Val(getvalue))
                End If
            Case "tan@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            If getvalue(i, j) > 10 Then getvalue(i, j) = getvalue(i, j) * 3.1415926536 / 180
                            result(i, j) = Math.Tan(Val(getvalue(i, j)))
                        Next j
                    Next i
                Else
                    If Val(getvalue) > 10 Then getvalue = getvalue * 3.1415926536 / 180
                    result = Math.Tan(Val(getvalue))
                End If
            Case "tan$("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            result(i, j) = Math.Atan(Val(getvalue(i, j)))
                        Next j
                    Next i
                Else
                    result = Math.Atan(Val(getvalue))
                End If
            ' Cotangent is taken as the reciprocal of the tangent, with the same degree rule as
            ' above.
            Case "ctg@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            If getvalue(i, j) > 10 Then getvalue(i, j) = getvalue(i, j) * 3.1415926536 / 180
                            result(i, j) = Math.Tan(Val(getvalue(i, j)))
                            ' A tangent of exactly zero yields 0 instead of dividing. Example:
                            ' ctg@(0) gives 0.
                            If result(i, j) <> 0 Then
                                result(i, j) = 1 / result(i, j)
                            Else
                                result(i, j) = 0
                            End If
                        Next j
                    Next i
                Else
                    If Val(getvalue) > 10 Then getvalue = getvalue * 3.1415926536 / 180
                    result = Math.Tan(Val(getvalue))
                    If result <> 0 Then
                        result = 1 / result
                    Else
                        result = 0
                    End If
                End If
            ' Arccotangent as pi/2 minus the arctangent. Example: ctg$(1) = 1.5708 - 0.7854 =
            ' 0.7854.
            Case "ctg$("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            result(i, j) = Math.PI / 2 - Math.Atan(Val(getvalue(i, j)))
                        Next j
                    Next i
                Else
                    result = Math.PI / 2 - Math.Atan(Val(getvalue))
                End If
            ' Secant as the reciprocal of the cosine; a cosine of exactly zero yields 0.
            Case "sec@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            If getvalue(i, j) > 10 Then getvalue(i, j) = getvalue(i, j) * 3.1415926536 / 180
                            result(i, j) = Math.Cos(Val(getvalue(i, j)))
                            If result(i, j) <> 0 Then
                                result(i, j) = 1 / result(i, j)
                            Else
                                result(i, j) = 0
                            End If
                        Next j
                    Next i
                Else
                    If Val(getvalue) > 10 Then getvalue = getvalue * 3.1415926536 / 180
                    result = Math.Cos(Val(getvalue))
                    If result <> 0 Then
                        result = 1 / result
                    Else
                        result = 0
                    End If
                End If
            ' Cosecant as the reciprocal of the sine; a sine of exactly zero yields 0, so csc@(0)
            ' gives 0.
            Case "csc@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            If getvalue(i, j) > 10 Then getvalue(i, j) = getvalue(i, j) * 3.1415926536 / 180
                            result(i, j) = Math.Sin(Val(getvalue(i, j)))
                            If result(i, j) <> 0 Then
                                result(i, j) = 1 / result(i, j)
                            Else
                                result(i, j) = 0
                            End If
                        Next j
                    Next i
                Else
                    If Val(getvalue) > 10 Then getvalue = getvalue * 3.1415926536 / 180
                    result = Math.Sin(Val(getvalue))
                    If result <> 0 Then
                        result = 1 / result
                    Else
                        result = 0
                    End If
                End If
            Case "shx@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            result(i, j) = Math.Sinh(Val(getvalue(i, j)))
                        Next j
                    Next i
                Else
                    result = Math.Sinh(Val(getvalue))
                End If
            ' Inverse hyperbolic sine from ln(x + sqrt(x^2 + 1)). Example: x = 0 gives ln 1 = 0.
            Case "shx$("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            ' Elements go into the formula without Val, so they rely on late-bound
                            ' arithmetic on whatever dofunc stored.
                            result(i, j) = Math.Log(getvalue(i, j) + Math.Sqrt(getvalue(i, j) * getvalue(i, j) + 1))
                        Next j
                    Next i
                Else
                    result = Math.Log(getvalue + Math.Sqrt(getvalue * getvalue + 1))
                End If
            ' Hyperbolic cosine; unlike the trigonometric cases there is no degree conversion for
            ' the hyperbolic ones.
            Case "chx@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            result(i, j) = Math.Cosh(Val(getvalue(i, j)))
                        Next j
                    Next i
                Else
                    result = Math.Cosh(Val(getvalue))
                End If
            ' Inverse hyperbolic cosine from ln(x + sqrt(x^2 - 1)). It is real only for x >= 1; x
            ' = 1 gives 0, and below 1 the square root gives NaN.
            Case "chx$("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            result(i, j) = Math.Log(getvalue(i, j) + Math.Sqrt(getvalue(i, j) * getvalue(i, j) - 1))
                        Next j
                    Next i
                Else
                    result = Math.Log(getvalue + Math.Sqrt(getvalue * getvalue - 1))
                End If
            Case "thx@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            result(i, j) = Math.Tanh(Val(getvalue(i, j)))
                        Next j
                    Next i
                Else
                    result = Math.Tanh(Val(getvalue))
                End If
            ' Inverse hyperbolic tangent as half of ln((1 + x) / (1 - x)). Example: x = 0.5 gives
            ' 0.5 * ln 3 = 0.5493.
            Case "thx$("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            ' In the array path an element equal to 1 yields 0 instead of dividing
                            ' by zero.
                            If getvalue(i, j) <> 1 Then
                                result(i, j) = Math.Log((1 + getvalue(i, j)) / (1 - getvalue(i, j))) / 2
                            Else
                                result(i, j) = 0
                            End If
                        Next j
                    Next i
                Else
                    result = Math.Log((1 + getvalue) / (1 - getvalue)) / 2
                End If
            ' Square root of each value; Math.Sqrt returns NaN for a negative input.
            Case "sqr@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    RowNum = UBound(getvalue, 1)
                    ColNum = UBound(getvalue, 2)
                    result = New Object(RowNum, ColNum) {}
                    For i = 0 To RowNum
                        For j = 0 To ColNum
                            result(i, j) = Math.Sqrt(getvalue(i, j))
                        Next j
                    Next i
                Else
                    result = Math.Sqrt(getvalue)
                End If
            ' One argument gives the natural log. Two arguments give the log of the second to the
            ' base of the first. Example: log@(2,8) = ln 8 / ln 2 = 3.
            Case "log@("
                ' Splitting comes before any evaluation, so getvalue must still be the raw text
                ' here. One piece means there is a single argument.
                temp = getvalue.Split(",")
                If UBound(temp, 1) = 0 Then
                    arg1 = dofunc(getvalue)
                    If IsArray(arg1) Then
                        RowNum = UBound(arg1, 1)
                        ColNum = UBound(arg1, 2)
                        result = New Object(RowNum, ColNum) {}
                        For i = 0 To RowNum
                            For j = 0 To ColNum
                                result(i, j) = Math.Log(Val(arg1(i, j)))
                            Next j
                        Next i
                    Else
                        result = Math.Log(Val(arg1))
                    End If
                Else
                    ' The first piece is always the base, whatever the number of pieces.
                    arg1 = dofunc(temp(0))
                    If UBound(temp, 1) = 1 Then
                        arg2 = dofunc(temp(1))
                    Else
                        ' With three or more pieces, the values after the base are gathered
                        ' unevaluated into a one-row array. Example: "2,4,8" gives base 2 and row
                        ' ["4","8"], so the result is [2, 3].
                        arg2 = New Object(0, UBound(temp, 1) - 1) {}
                        For i = 1 To UBound(temp, 1)
                            arg2(0, i - 1) = temp(i)
                        Next i
                    End If

                    ' The four branches cover scalar or array for each operand. Arrays are
                    ' combined element by element, and a scalar is paired with every element.
                    If IsNumeric(arg1) And IsNumeric(arg2) Then
                        result = Math.Log(CDbl(arg2)) / Math.Log(CDbl(arg1))
                    ElseIf IsNumeric(arg1) And IsArray(arg2) Then
                        RowNum = UBound(arg2, 1)
                        ColNum = UBound(arg2, 2)
                        result = New Object(RowNum, ColNum) {}
                        For i = 0 To RowNum
                            For j = 0 To ColNum
                                result(i, j) = Math.Log(CDbl(arg2(i, j))) / Math.Log(CDbl(arg1))
                            Next j
                        Next i
                    ElseIf IsArray(arg1) And IsNumeric(arg2) Then
                        RowNum = UBound(arg1, 1)
                        ColNum = UBound(arg1, 2)
                        result = New Object(RowNum, ColNum) {}
                        For i = 0 To RowNum
                            For j = 0 To ColNum
                                result(i, j) = Math.Log(CDbl(arg2)) / Math.Log(CDbl(arg1(i, j)))
                            Next j
                        Next i
                    ElseIf IsArray(arg1) And IsArray(arg2) Then
                        ' Two arrays must have identical bounds in both dimensions. Otherwise the
                        ' result is an error message string, not an exception.
                        If UBound(arg1, 1) = UBound(arg2, 1) And UBound(arg1, 2) = UBound(arg2, 2) Then
                            RowNum = UBound(arg1, 1)
                            ColNum = UBound(arg1, 2)
                            result = New Object(RowNum, ColNum) {}
                            For i = 0 To RowNum
                                For j = 0 To ColNum
                                    result(i, j) = Math.Log(CDbl(arg2(i, j))) / Math.Log(CDbl(arg1(i, j)))
                                Next j
                            Next i
                        Else
                            result = "在求向量的对数时出错！原因：遇到不同型的两个向量作对数运算！"
                        End If
                    Else
                        result = "在求向量的对数时出错！原因：遇到无法识别的数据！"
                    End If
                End If
            ' Falling product. One argument n gives n·(n-1)·…·1. Two arguments n, k give
            ' n·(n-1)·…·(n-k+1), with k capped at n. Example: ppp@(5,2) = 5·4 = 20, and ppp@(4) =
            ' 24.
            Case "ppp@("
                temp = getvalue.Split(",")
                If UBound(temp, 1) = 0 Then
                    arg1 = dofunc(temp(0))
                    If IsArray(arg1) Then
                        RowNum = UBound(arg1, 1)
                        ColNum = UBound(arg1, 2)
                        result = New Object(RowNum, ColNum) {}
                        For i = 0 To RowNum
                            For j = 0 To ColNum
                                ' Int rounds down before the loop, so 3.7 counts as 3. A value of
                                ' 0 or less makes the loop run zero times and gives 1.
                                arg1(i, j) = Int(arg1(i, j))
                                product = 1
                                For count = 0 To arg1(i, j) - 1
                                    product = product * (arg1(i, j) - count)
                                Next count
                                result(i, j) = product
                            Next j
                        Next i
                    Else
                        arg1 = Int(arg1)
                        ' With a single argument the factor count equals n itself, so the product
                        ' is the full factorial.
                        arg2 = arg1
                        product = 1
                        For count = 0 To arg2 - 1
                            product = product * (arg1 - count)
                        Next count
                        result = product
                    End If
                Else
                    arg1 = dofunc(temp(0))
                    arg2 = dofunc(temp(1))
                    If IsNumeric(arg1) And IsNumeric(arg2) Then
                        arg1 = Int(arg1)
                        ' upper is Decimal, so Int keeps the truncated count exactly. Capping it
                        ' at n stops the product from reaching zero or negative factors.
                        upper = Int(arg2)
                        If upper > arg1 Then upper = arg1
                        product = 1
                        For count = 0 To upper - 1
                            product = product * (arg1 - count)
                        Next count
                        result = product
                    ElseIf IsNumeric(arg1) And IsArray(arg2) Then
                        RowNum = UBound(arg2, 1)
                        ColNum = UBound(arg2, 2)
                        result = New Object(RowNum, ColNum) {}
                        For i = 0 To RowNum
                            For j = 0 To ColNum
                                ' The scalar is truncated inside the loop, and it yields the same
                                ' value each time.
                                arg1 = Int(arg1)
                                upper = Int(arg2(i, j))
                                If upper > arg1 Then upper = arg1
                                product = 1
                                For count = 0 To upper - 1
                                    product = product * (arg1 - count)
                                Next count
                                result(i, j) = product
                            Next j
                        Next i
                    ElseIf IsArray(arg1) And IsNumeric(arg2) Then
                        RowNum = UBound(arg1, 1)
                        ColNum = UBound(arg1, 2)
                        result = New Object(RowNum, ColNum) {}
                        For i = 0 To RowNum
                            For j = 0 To ColNum
                                arg1(i, j) = Int(arg1(i, j))
                                upper = Int(arg2)
                                If upper > arg1(i, j) Then upper = arg1(i, j)
                                product = 1
                                For count = 0 To upper - 1
                                    product = product * (arg1(i, j) - count)
                                Next count
                                result(i, j) = product
                            Next j
                        Next i
                    Else
                        ' Reached when the operands are not a number paired with an array, and
                        ' both are treated as arrays of equal bounds. In this branch the elements
                        ' are not passed through Int first.
                        If UBound(arg1, 1) = UBound(arg2, 1) And UBound(arg1, 2) = UBound(arg2, 2) Then
                            RowNum = UBound(arg1, 1)
                            ColNum = UBound(arg1, 2)
                            result = New Object(RowNum, ColNum) {}
                            For i = 0 To RowNum
                                For j = 0 To ColNum
                                    ' upperInt is an Integer, so the element is converted to an
                                    ' integer on assignment.
                                    upperInt = arg2(i, j)
                                    If upperInt > arg1(i, j) Then upperInt = arg1(i, j)
                                    product = 1
                                    For count = 0 To upperInt - 1
                                        product = product * (arg1(i, j) - count)
                                    Next count
                                    result(i, j) = product
                                Next j
                            Next i
                        Else
                            result = "在求向量的排列时出错！原因：遇到不同型的两个向量作排列运算！"
                        End If
                    End If
                End If
            ' Binomial coefficient C(n, k). A single argument always gives 1, or an array of 1s of
            ' the same shape. k >= n also gives 1.
            Case "ccc@("
                temp = getvalue.Split(",")
                If UBound(temp, 1) = 0 Then
                    arg1 = dofunc(temp(0))
                    If IsArray(arg1) Then
                        RowNum = UBound(arg1, 1)
                        ColNum = UBound(arg1, 2)
                        result = New Object(RowNum, ColNum) {}
                        For i = 0 To RowNum
                            For j = 0 To ColNum
                                result(i, j) = 1
                            Next j
                        Next i
                    Else
                        result = 1
                    End If
                Else
                    ' Only the first two comma pieces are used; any further pieces are ignored.
                    arg1 = dofunc(temp(0))
                    arg2 = dofunc(temp(1))
                    If IsNumeric(arg1) And IsNumeric(arg2) Then
                        arg1 = Int(arg1)
                        arg2 = Int(arg2)
                        If arg2 >= arg1 Then
                            result = 1
                        Else
                            ' Using the smaller of k and n-k gives the same coefficient with fewer
                            ' multiplications. Example: C(5,3) turns k into 2, numer = 5·4 = 20,
                            ' denom = 2·1 = 2, result 10.
                            If arg2 > arg1 / 2 Then arg2 = arg1 - arg2
                            numer = 1
                            denom = 1
                            For i = 0 To arg2 - 1
                                numer = numer * (arg1 - i)
                            Next i
                            For i = 0 To arg2 - 1
                                denom = denom * (arg2 - i)
                            Next i
                            ' Int drops any fractional residue left by the floating-point division
                            ' of the two products.
                            result = Int(numer / denom)
                        End If
                    ElseIf IsNumeric(arg1) And IsArray(arg2) Then
                        RowNum = UBound(arg2, 1)
                        ColNum = UBound(arg2, 2)
                        result = New Object(RowNum, ColNum) {}
                        ' n is shared by all elements, so it is truncated once before the loop.
                        ' Each k is overwritten in place with its truncated or mirrored value.
                        arg1 = Int(arg1)
                        For i = 0 To RowNum
                            For j = 0 To ColNum
                                arg2(i, j) = Int(arg2(i, j))
                                If arg2(i, j) >= arg1 Then
                                    result(i, j) = 1
                                Else
                                    If arg2(i, j) > arg1 / 2 Then arg2(i, j) = arg1 - arg2(i, j)
                                    numer = 1
                                    denom = 1
                                    For count = 0 To arg2(i, j) - 1
                                        numer = numer * (arg1 - count)
                                    Next count
                                    For count = 0 To arg2(i, j) - 1
                                        denom = denom * (arg2(i, j) - count)
                                    Next count
                                    result(i, j) = Int(numer / denom)
                                End If
                            Next j
                        Next i
                    ElseIf IsArray(arg1) And IsNumeric(arg2) Then
                        RowNum = UBound(arg1, 1)
                        ColNum = UBound(arg1, 2)
                        result = New Object(RowNum, ColNum) {}
                        arg2 = Int(arg2)
                        For i = 0 To RowNum
                            For j = 0 To ColNum
                                arg1(i, j) = Int(arg1(i, j))
                                ' k is copied into pick for each element. Mirroring k to n-k for
                                ' one element therefore does not carry over to the next one.
                                pick = arg2
                                If pick >= arg1(i, j) Then
                                    result(i, j) = 1
                                Else
                                    If pick > arg1(i, j) / 2 Then pick = arg1(i, j) - pick
                                    numer = 1
                                    denom = 1
                                    For count = 0 To pick - 1
                                        numer = numer * (arg1(i, j) - count)
                                    Next count
                                    For count = 0 To pick - 1
                                        denom = denom * (pick - count)
                                    Next count
                                    result(i, j) = Int(numer / denom)
                                End If
                            Next j
                        Next i
                    Else
                        ' The remaining combination has two arrays with equal bounds, both
                        ' truncated and combined element by element. Otherwise an error message
                        ' string is returned.
                        If UBound(arg1, 1) = UBound(arg2, 1) And UBound(arg1, 2) = UBound(arg2, 2) Then
                            RowNum = UBound(arg1, 1)
                            ColNum = UBound(arg1, 2)
                            result = New Object(RowNum, ColNum) {}
                            For i = 0 To RowNum
                                For j = 0 To ColNum
                                    arg1(i, j) = Int(arg1(i, j))
                                    arg2(i, j) = Int(arg2(i, j))
                                    If arg2(i, j) >= arg1(i, j) Then
                                        result(i, j) = 1
                                    Else
                                        If arg2(i, j) > arg1(i, j) / 2 Then arg2(i, j) = arg1(i, j) - arg2(i, j)
                                        numer = 1
                                        denom = 1
                                        For count = 0 To arg2(i, j) - 1
                                            numer = numer * (arg1(i, j) - count)
                                        Next count
                                        For count = 0 To arg2(i, j) - 1
                                            denom = denom * (arg2(i, j) - count)
                                        Next count
                                        result(i, j) = Int(numer / denom)
                                    End If
                                Next j
                            Next i
                        Else
                            result = "在求向量的组合时出错！原因：遇到不同型的两个向量作组合运算！"
                        End If
                    End If
                End If
            ' With a comma, the text before it is read by Val and passed to Arr_Sum as its second
            ' argument, and the text after it must evaluate to an array. Without a comma, Arr_Sum
            ' gets 1 as that argument.
            Case "sum@("
                ' The Like pattern matches any text containing at least one comma. Only the first
                ' two pieces of the split are then read.
                If getvalue Like "*,*" Then
                    temp = getvalue.split(",")
                    arg1 = Val(temp(0))
                    arg2 = dofunc(temp(1))
                    If IsArray(arg2) Then
                        result = Arr_Sum(arg2, arg1)
                    Else
                        ' When the second piece is not an array, the whole argument text,
                        ' including the first piece, is evaluated and summed with 1.
                        result = Arr_Sum(dofunc(getvalue), 1)
                    End If
                Else
                    getvalue = dofunc(getvalue)
                    If IsArray(getvalue) Then
                        result = Arr_Sum(getvalue, 1)
                    Else
                        ' A scalar is returned as is.
                        result = getvalue
                    End If
                End If
            ' Arrays go to Arr_Re_Sum; a scalar gives its square.
            Case "sum$("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    result = Arr_Re_Sum(getvalue)
                Else
                    result = getvalue * getvalue
                End If
            ' Mean of squares. Example: [1, 2, 3] gives (1 + 4 + 9) / 3 = 4.667. A scalar x gives
            ' x^2 / 1.
            Case "svg@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    result = 0
                    count = 0
                    For i = 0 To UBound(getvalue, 1)
                        For j = 0 To UBound(getvalue, 2)
                            result = result + getvalue(i, j) * getvalue(i, j)
                            count = count + 1
                        Next j
                    Next i
                Else
                    count = 1
                    result = getvalue * getvalue
                End If
                ' Both paths meet here, and count is at least 1 for a scalar.
                result = Val(result) / count
            ' Geometric mean as the product raised to 1/count. Example: [2, 8] gives 16^0.5 = 4.
            ' Any zero element makes the result 0.
            Case "gvg@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    result = 1
                    count = 0
                    For i = 0 To UBound(getvalue, 1)
                        For j = 0 To UBound(getvalue, 2)
                            result = result * getvalue(i, j)
                            count = count + 1
                        Next j
                    Next i
                    result = result ^ (1 / count)
                Else
                    result = getvalue
                End If
            ' Harmonic mean as count divided by the sum of reciprocals. Example: [1, 2, 4] gives 3
            ' / 1.75 = 1.714. A zero element makes the reciprocal sum fail.
            Case "rvg@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    result = 0
                    count = 0
                    For i = 0 To UBound(getvalue, 1)
                        For j = 0 To UBound(getvalue, 2)
                            result = result + 1 / getvalue(i, j)
                            count = count + 1
                        Next j
                    Next i
                    result = count / result
                Else
                    result = getvalue
                End If
            ' These statistics share the first pass over the elements. A scalar input is returned
            ' unchanged by every one of them, the count included.
            Case "avg@(", "sav@(", "sqv@(", "ssv@(", "saq@(", "ssq@(", "def@(", "kur@(", "nnn@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    arg1 = UBound(getvalue, 1)
                    arg2 = UBound(getvalue, 2)
                    result = 0
                    count = 0
                    ' Sum and count gathered here feed every branch below. count is the number of
                    ' elements, (rows+1)·(cols+1).
                    For i = 0 To arg1
                        For j = 0 To arg2
                            result = result + getvalue(i, j)
                            count = count + 1
                        Next j
                    Next i
                    ' Most branches return directly. def@( and kur@( store their value in result
                    ' and leave through the final Return.
                    Select Case flagstr
                        Case "nnn@("
                            Return count
                        Case "avg@("
                            Return result / count
                        Case "sav@("
                            ' Mean absolute deviation from the mean. Example: [1, 2, 3] has mean 2
                            ' and gives (1 + 0 + 1) / 3 = 0.667.
                            ave = result / count
                            temp = 0
                            For i = 0 To arg1
                                For j = 0 To arg2
                                    temp = temp + Math.Abs(getvalue(i, j) - ave)
                                Next j
                            Next i
                            Return temp / count
                        ' Population variance, dividing by count and not by count - 1. Example:
                        ' [1, 2, 3] gives 2/3 = 0.667.
                        Case "sqv@("
                            ave = result / count
                            temp = 0
                            For i = 0 To arg1
                                For j = 0 To arg2
                                    temp = temp + (getvalue(i, j) - ave) ^ 2
                                Next j
                            Next i
                            Return temp / count
                        ' Population standard deviation, the square root of the variance above.
                        ' For [1, 2, 3] that is 0.8165.
                        Case "ssv@("
                            ave = result / count
                            temp = 0
                            For i = 0 To arg1
                                For j = 0 To arg2
                                    temp = temp + (getvalue(i, j) - ave) ^ 2
                                Next j
                            Next i
                            Return Math.Sqrt(temp / count)
                        ' Standard deviation as a percentage of the mean, rounded to Moddata.Round
                        ' places with "%" appended. Example: [1, 2, 3] gives 0.8165·100/2, shown
                        ' as 40.82% at two places.
                        Case "ssq@("
                            ave = result / count
                            temp = 0
                            For i = 0 To arg1
                                For j = 0 To arg2
                                    temp = temp + (getvalue(i, j) - ave) ^ 2
                                Next j
                            Next i
                            arg1 = Math.Sqrt(temp / count)
                            ' Dividing by the mean means a zero mean cannot produce a finite
                            ' percentage.
                            arg1 = arg1 * 100 / ave
                            arg1 = Math.Round(arg1, Moddata.Round)
                            Return arg1 & "%"
                        ' Mean absolute deviation as a percentage of the mean, rounded and
                        ' suffixed like the case above. Example: [1, 2, 3] gives 0.667·100/2 =
                        ' 33.33%.
                        Case "saq@("
                            ave = result / count
                            temp = 0
                            For i = 0 To arg1
                                For j = 0 To arg2
                                    temp = temp + Math.Abs(getvalue(i, j) - ave)
                                Next j
                            Next i
                            arg1 = temp / count
                            arg1 = arg1 * 100 / ave
                            arg1 = Math.Round(arg1, Moddata.Round)
                            Return arg1 & "%"
                        ' Third central moment divided by the cube of the population standard
                        ' deviation, both built in one pass.
                        Case "def@("
                            ave = result / count
                            temp = 0
                            For i = 0 To arg1
                                For j = 0 To arg2
                                    temp = temp + (getvalue(i, j) - ave) ^ 3
                                    squareSum = squareSum + (getvalue(i, j) - ave) ^ 2
                                Next j
                            Next i
                            thirdMoment = temp / count
                            squareSum = Math.Pow(Math.Sqrt(squareSum / count), 3)
                            result = thirdMoment / squareSum
                        ' n·Σd^4 / (Σd^2)^2, which equals the fourth central moment over the
                        ' squared variance. No 3 is subtracted.
                        Case "kur@("
                            ave = result / count
                            temp = 0
                            For i = 0 To arg1
                                For j = 0 To arg2
                                    temp = temp + (getvalue(i, j) - ave) ^ 4
                                    squareSumK = squareSumK + (getvalue(i, j) - ave) ^ 2
                                Next j
                            Next i
                            result = temp * count / (squareSumK ^ 2)
                    End Select
                Else
                    result = getvalue
                End If
            ' Arrays go to Arr_Re; a scalar gives its reciprocal.
            Case "rem@("
                getvalue = dofunc(getvalue)
                result = If(IsArray(getvalue), Arr_Re(getvalue), 1 / getvalue)
            ' Reverses both dimensions, so element (i, j) moves to (R-i, C-j). Example: a row [1,
            ' 2, 3] becomes [3, 2, 1], and a 2-D array is turned end for end.
            Case "rev@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    arg1 = UBound(getvalue, 1)
                    arg2 = UBound(getvalue, 2)
                    ' The bounds are held in Object variables, so CInt converts them for the array
                    ' size.
                    temp = New Object(CInt(arg1), CInt(arg2)) {}
                    For i = arg1 To 0 Step -1
                        For j = arg2 To 0 Step -1
                            temp(arg1 - i, arg2 - j) = getvalue(i, j)
                        Next j
                    Next i
                    result = temp
                Else
                    result = getvalue
                End If
            ' Running total in row-major order, and it carries across rows. Example: [[1, 2], [3,
            ' 4]] becomes [[1, 3], [6, 10]].
            Case "add@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    arg1 = UBound(getvalue, 1)
                    arg2 = UBound(getvalue, 2)
                    temp = New Object(CInt(arg1), CInt(arg2)) {}
                    result = 0
                    For i = 0 To arg1
                        For j = 0 To arg2
                            result = result + getvalue(i, j)
                            temp(i, j) = result
                        Next j
                    Next i
                    result = temp
                Else
                    result = getvalue
                End If
            ' First differences in row-major order. Each element minus the one before it, with the
            ' first element minus 0. Example: [1, 4, 9] becomes [1, 3, 5]. The first element of a
            ' row is compared with the last element of the previous row.
            Case "nul@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    arg1 = UBound(getvalue, 1)
                    arg2 = UBound(getvalue, 2)
                    temp = New Object(CInt(arg1), CInt(arg2)) {}
                    result = 0
                    For i = 0 To arg1
                        For j = 0 To arg2
                            result = getvalue(i, j) - result
                            temp(i, j) = result
                            ' Keeps the current raw value as the "previous" for the next step, so
                            ' the differences are taken between original values.
                            result = getvalue(i, j)
                        Next j
                    Next i
                    result = temp
                Else
                    result = getvalue
                End If
            ' These cases flatten the array into a one-dimensional Double array in row-major order
            ' and sort it ascending. Min, max, range, sorted row and mode then read from the
            ' sorted order.
            Case "max@(", "min@(", "leg@(", "pol@(", "sor@("
                getvalue = dofunc(getvalue)
                If IsArray(getvalue) Then
                    arg1 = UBound(getvalue, 1)
                    arg2 = UBound(getvalue, 2)
                    ' The upper bound (R+1)·(C+1)-1 gives one slot per element. count is still 0
                    ' here because nothing in this case assigned it earlier.
                    result = New Object(CInt((arg1 + 1) * (arg2 + 1) - 1)) {}
                    For i = 0 To arg1
                        For j = 0 To arg2
                            result(count) = CDbl(getvalue(i, j))
                            count = count + 1
                        Next j
                    Next i
                    Array.Sort(result)
                    Select Case flagstr
                        Case "sor@("
                            ' The sorted values are returned as a one-row 2-D array, so the result
                            ' has the same shape convention as the other array results.
                            temp = New Object(0, UBound(result, 1)) {}
                            For i = 0 To UBound(result, 1)
                                temp(0, i) = Val(result(i))
                            Next i
                            result = temp
                        Case "pol@("
                            ' Range, the last sorted value minus the first.
                            result = Val(result(UBound(result, 1))) - Val(result(0))
                        Case "max@("
                            result = result(UBound(result, 1))
                        Case "min@("
                            result = result(0)
                        Case "leg@("
                            count = 0
                            ' Equal values are adjacent after sorting. Counting matches from r to
                            ' the end therefore gives a value its full frequency at its first
                            ' index. Later copies get smaller counts and cannot replace or
                            ' duplicate it. The last index is not visited.
                            For r = 0 To UBound(result, 1) - 1
                                i = 0
                                For s = r To UBound(result, 1)
                                    If result(s) = result(r) Then i = i + 1
                                Next s
                                ' A tie with the best count so far appends the value after a
                                ' space, and a higher count starts the list again.
                                If i = count Then
                                    temp = temp & " " & result(r)
                                ElseIf i > count Then
                                    temp = result(r)
                                    count = i
                                End If
                            Next r
                            ' When every value occurs once the highest count is 1 and the
                            ' result is the no-mode message. Examples: [1, 2, 2, 3] gives "2";
                            ' [1, 1, 2, 2] gives "1 2"; [5, 5] gives "5".
                            If count = 1 Then
                                result = "无众数"
                            Else
                                result = temp
                            End If
                    End Select
                Else
                    result = getvalue
                End If
            ' Simpson's rule. After ":" becomes ";", the pieces are: variable name, expression,
            ' lower bound, upper bound, and an optional number of half-intervals n (default 50).
            ' The step is h = (b - a) / (2n).
            Case "int@("
                getvalue = Replace(getvalue, ":", ";")
                temp = Split(getvalue, ";")
                ' At least four pieces are needed. The fifth piece is read only when there are
                ' exactly five, and a sixth or later piece leaves n at 50.
                If UBound(temp, 1) > 2 Then
                    If UBound(temp, 1) = 4 Then
                        halfSteps = CInt(Val(temp(4)))
                    Else
                        halfSteps = 50
                    End If
                    ' The bounds are evaluated as expressions through GetResult, so they may be
                    ' written as formulas.
                    arg1 = GetResult(temp(2))
                    arg2 = GetResult(temp(3))
                    ' With a above b the step is negative, so the sum runs from a down to b and
                    ' the integral takes its sign.
                    stepSize = (arg2 - arg1) / (2 * halfSteps)
                    ' Both ends are sampled h/100 inside the interval instead of exactly at a and
                    ' b. Each sample replaces every occurrence of the variable name in the
                    ' expression text with what SetValue returns for the point.
                    IntegrationControl = SetValue(arg1 + stepSize / 100)
                    result = temp(1).replace(temp(0), IntegrationControl)
                    integral = GetResult(result)
                    ' Only this first sample is checked; a non-numeric value shows a message box
                    ' and returns an error string.
                    If Not IsNumeric(integral) Then
                        MsgBox("表达式输入有误，请检查后重计算。。。")
                        Return "非法积分表达式"
                    End If
                    IntegrationControl = SetValue(arg2 - stepSize / 100)
                    result = temp(1).replace(temp(0), IntegrationControl)
                    ' The loop below ends by adding 2·f(b). Subtracting one sample near b here
                    ' leaves b with the single endpoint weight that Simpson's rule uses.
                    integral = integral - GetResult(result)
                    xValue = arg1
                    ' Each pass adds the odd point with weight 4 and the next even point with
                    ' weight 2, for n passes in all. Example: x^2 on [0, 2] with n = 1 and h = 1:
                    ' 0.0001 - 3.9601 + 4·1 + 2·4 = 8.04, times 1/3 gives 2.68 against the exact
                    ' 2.667.
                    For i = 1 To 2 * halfSteps - 1 Step 2
                        xValue = xValue + stepSize
                        IntegrationControl = SetValue(xValue)
                        result = temp(1).replace(temp(0), IntegrationControl)
                        integral = integral + 4 * GetResult(result)
                        xValue = xValue + stepSize
                        IntegrationControl = SetValue(xValue)
                        result = temp(1).replace(temp(0), IntegrationControl)
                        integral = integral + 2 * GetResult(result)
                    Next i
                    ' The weighted sum times h/3 is the Simpson estimate. When a > b, h is
                    ' negative and the sign carries through.
                    integral = integral * stepSize / 3
                    Return integral
                End If
            ' Equal-count cut points of the sorted values. "k,array" gives k-1 cut points, and a
            ' lone array gives the median (k = 2).
            Case "pvg@("
                temp = getvalue.Split(",")
                If UBound(temp, 1) > 0 Then
                    arg1 = dofunc(temp(1))
                    If IsArray(arg1) Then
                        ' The group count comes from the text of the first piece, converted to
                        ' Integer on assignment.
                        count = temp(0)
                        getvalue = arg1
                    Else
                        getvalue = dofunc(getvalue.substring(2))
                        count = 2
                    End If
                Else
                    getvalue = dofunc(temp(0))
                    count = 2
                End If
                ' Elements are joined into one space-separated string and read back with Val,
                ' which yields a Double array ready for sorting.
                If IsArray(getvalue) Then
                    For i = 0 To UBound(getvalue, 1)
                        For j = 0 To UBound(getvalue, 2)
                            result = result + (getvalue(i, j) & " ")
                        Next j
                    Next i
                    result = result.Trim()
                    result = Array.ConvertAll(Split(result, " "), Function(text) Val(text))
                    Array.Sort(result)
                    total = UBound(result, 1) + 2 '可作比较的数有total-1个。
                    ' At most n groups are allowed for n values, where total is n+1.
                    If count > total - 1 Then count = total - 1
                    temp = ""
                    For i = 1 To count - 1
                        ' The cut point i falls at 1-based rank (n+1)·i/k. A whole rank takes that
                        ' value; otherwise the values at ranks pos and pos+1 are averaged.
                        ' Example: [1, 2, 3, 4] with k = 2 gives rank 2.5, so (2 + 3) / 2 = 2.5.
                        position = total * i / count
                        pos = CInt(Fix(position))
                        If position = pos Then
                            temp = temp & result(pos - 1) & "  "
                        Else
                            ' pos - 1 and pos are the zero-based indices of ranks pos and pos+1.
                            temp = temp & (Val(result(pos - 1)) + Val(result(pos))) / 2 & "  "
                        End If
                    Next i
                    ' The cut points are returned as one string, each followed by two spaces.
                    result = temp
                Else
                    result = getvalue
                End If
            ' Any other tag is looked up as a user-defined function in newfunc. Row 0 holds the
            ' tag, row 1 the expression text, and row 2 the comma-separated parameter names.
            Case Else
                ' Linear search; i is left at the matching column when Exit For fires.
                For i = 0 To UBound(newfunc, 2)
                    If flagstr = newfunc(0, i) Then Exit For
                Next i
                arg1 = newfunc(1, i) '取得自定义函数表达式
                ' Arguments are split on every comma, so the argument count is the number of comma
                ' pieces.
                arg2 = getvalue.split(",")
                temp = Split(newfunc(2, i), ",") '取得自定义函数的变量
                ' The number of parameters must equal the number of argument pieces exactly.
                ' Otherwise a message box is shown and an error string is returned.
                If UBound(temp, 1) = UBound(arg2, 1) Then
                    For j = 0 To UBound(temp, 1)
                        ' Each argument is evaluated and substituted as a temporary, in
                        ' parameter order. A parameter name that occurs inside another name is
                        ' replaced as well.
                        arg1 = arg1.Replace(temp(j), SetValue(dofunc(arg2(j))))
                    Next j
                Else
                    MsgBox("错误！输入的参数与自定义函数的参数个数不符!!")
                    Return "参数个数不符！运算中止！"
                End If
                ' The fully substituted expression text is evaluated as a whole by GetResult.
                Return GetResult(arg1)
        End Select
        ' Cases that did not return early leave through here with whatever they stored in result.
        Return result
    End Function

#End Region

End Module
