' Rewrites an expression string whose operands are six-character keys into the shared TmpVar
' table, resolving matrix operations in GetMatrix and power-like operators in GetPower by repeated
' text substitution. Each function finds the leftmost operator it knows and reads the operand
' values from TmpVar. It computes the result by scalar arithmetic, element-wise loops over
' two-dimensional arrays, or calls on Op. It then turns the result into text with SetValue,
' replaces the operator text with it and calls itself again until no such operator remains.
Imports System
Imports System.Windows.Forms
Imports System.Collections

Partial Module ModExpression


    '查找数组
    Private Function GetMatrix(ByVal value As String) As String
        Dim i, j As Integer
        Dim Done As Boolean = False
        Dim Pri As Object
        Dim Key As String
        Dim Tail, Head As String
        Dim SingleC As Char
        ' Scans left to right and stops at the first bar or bracket; Head keeps that character for
        ' the second stage.
        For i = 0 To value.Length - 1
            Head = value.Substring(i, 1)
            Select Case Head
                Case "|"
                    ' The character seven places after the bar decides the form: in |AbCdEf| it is
                    ' the closing bar, so the six characters between are one key; otherwise the
                    ' bars enclose a longer sub-expression.
                    SingleC = CType(value.Substring(i + 6 + 1, 1), Char)
                    If SingleC <> "|" Then
                        ' Collects characters up to the next bar into Key, evaluates that text
                        ' with dofunc, substitutes the SetValue text for it and rescans; the
                        ' enclosing bars stay in place for a later pass.
                        For j = i + 1 To value.Length - 1
                            SingleC = CType(value.Substring(j, 1), Char)
                            If SingleC = "|" Then
                                Pri = SetValue(dofunc(Key))
                                value = Replace(value, Key, Pri)
                                Return GetMatrix(value)
                            Else
                                Key = Key & SingleC
                            End If
                        Next
                    Else
                        Key = value.Substring(i + 1, 6)
                    End If
                    Done = True
                Case "["
                    ' The operand key is the six characters before the bracket, so a bracket
                    ' before position 6 has no operand and the function returns 0, as the string
                    ' "0".
                    If i < 6 Then
                        MsgBox("错误！没有指定要操作的向量!")
                        Return 0
                    Else
                        Key = value.Substring(i - 6, 6)
                    End If
                    ' Tail is the six-character key inside the brackets; the closing bracket
                    ' follows it.
                    Tail = value.Substring(i + 1, 6)
                    Done = True
            End Select
            If Done Then Exit For
        Next
        '有每一步的运算
        If Done Then
            ' Pri is the stored value of the operand key, either a number or a two-dimensional
            ' array.
            Pri = TmpVar.Item(Key)
            Select Case Head
                Case "|"
                    ' Numbers give their absolute value, e.g. a key holding -3 becomes 3; arrays
                    ' go to Op.MVal; anything else becomes 0.
                    If IsNumeric(Pri) Then
                        Pri = Math.Abs(Val(Pri))
                    ElseIf IsArray(Pri) Then
                        Pri = Op.MVal(Pri)
                    Else
                        Pri = 0
                    End If
                    ' Key and Head together form the text to replace, here |key|.
                    Key = "|" & Key
                Case "["
                    Head = "]"
                    ' Key is built from Tail before Tail is overwritten with its stored value, so
                    ' Key plus Head spells the full text key[tail] to replace.
                    Key = Key & "[" & Tail
                    Tail = TmpVar.Item(Tail)
                    ' The stored content of the bracket key selects the operation: a non-negative
                    ' number goes to Op.Reshape, a negative one to Op.MRe, t or ' to Op.MTra, tri
                    ' to Op.MTri, and any other text to Op.EditByCommand.
                    If IsNumeric(Tail) Then
                        If Val(Tail) >= 0 Then
                            Pri = Op.Reshape(Pri, Tail)
                        Else
                            Pri = Op.MRe(Pri)
                        End If
                    ElseIf Tail = "t" OrElse Tail = "'" Then
                        Pri = Op.MTra(Pri)
                    ElseIf Tail = "tri" Then
                        Pri = Op.MTri(Pri)
                    Else
                        Pri = Op.EditByCommand(Pri, Tail)
                    End If
            End Select
            Dim Value2 As String = SetValue(Pri)
            ' Replace swaps every occurrence of the matched text, so identical sub-expressions are
            ' resolved together; recursion ends when a pass finds no bar or bracket.
            value = Replace(value, Key & Head, Value2)
            Return GetMatrix(value)
        End If
        Return value
    End Function

    '查找乘方
    Private Function GetPower(ByVal value As String) As String
        Dim i As Integer
        Dim Done As Boolean = False
        Dim Pri As Object
        Dim Key As String
        Dim Head, Tail As String
        Dim Mid As Object
        Dim Out As String
        Dim dim1, dim2, i1, i2 As Integer
        Dim OutArr, MidArr As Object
        Dim arr As Object
        ' Only the leftmost of ^, ~, ! and % is handled per call, so these operators apply left to
        ' right regardless of kind, e.g. in a!^b the factorial is replaced first.
        For i = 0 To value.Length - 1
            Head = value.Substring(i, 1)
            Select Case Head
                Case "^", "~"
                    ' The base is the six characters just before the operator.
                    Key = value.Substring(i - 6, 6)
                    ' An exponent key is read only when at least six characters follow; otherwise
                    ' Tail stays empty and the default exponent applies.
                    If value.Length - i - 1 >= 6 Then
                        Tail = value.Substring(i + 1, 6)
                        ' A negative exponent is "-" and its key, e.g. 2^-1.
                        If Tail.StartsWith("-") AndAlso value.Length - i - 1 >= 7 Then Tail = value.Substring(i + 1, 7)
                    Else
                        Tail = ""
                    End If
                    Done = True
                Case "!"
                    Key = value.Substring(i - 6, 6)
                    Done = True
                Case "%"
                    Key = value.Substring(i - 6, 6)
                    Done = True
            End Select
            If Done Then Exit For
        Next
        If Done Then
            Pri = TmpVar.Item(Key)
            Select Case Head
                Case "^"
                    If Tail <> "" Then
                        ' The exponent text is tried as a key, then as a minus sign plus a numeric
                        ' key, whose value is negated; if neither matches, Tail is emptied so only
                        ' key^ is replaced and Mid stays unset.
                        If TmpVar.ContainsKey(Tail) = True Then
                            Mid = TmpVar.Item(Tail)
                        ElseIf TmpVar.ContainsKey(Tail.Substring(1)) AndAlso IsNumeric(TmpVar.Item(Tail.Substring(1))) Then
                            Mid = -TmpVar.Item(Tail.Substring(1))
                        Else
                            Tail = ""
                        End If
                    End If
                    ' An unset Mid falls through to the default exponent 2, so a key with no
                    ' usable exponent is squared, e.g. 3 gives 9.
                    If IsNumeric(Mid) Then
                        MidArr = Mid
                    ElseIf IsArray(Mid) Then
                        ' An array exponent is copied element by element into a new array with the
                        ' same bounds.
                        ReDim MidArr(UBound(Mid, 1), UBound(Mid, 2))
                        For i1 = 0 To UBound(Mid, 1)
                            For i2 = 0 To UBound(Mid, 2)
                                MidArr(i1, i2) = Mid(i1, i2)
                            Next
                        Next
                    Else
                        MidArr = 2
                    End If
                    ' Scalar^scalar is plain; array^scalar and scalar^array work element by
                    ' element; array^array needs equal bounds in both dimensions and otherwise
                    ' leaves the base array unchanged.
                    If IsNumeric(Pri) And IsNumeric(MidArr) Then
                        arr = Pri ^ MidArr
                    ElseIf IsArray(Pri) And IsNumeric(MidArr) Then
                        ReDim OutArr(UBound(Pri, 1), UBound(Pri, 2))
                        For i1 = 0 To UBound(Pri, 1)
                            For i2 = 0 To UBound(Pri, 2)
                                OutArr(i1, i2) = Pri(i1, i2) ^ MidArr
                            Next
                        Next
                        arr = OutArr
                    ElseIf IsArray(MidArr) And IsNumeric(Pri) Then
                        ReDim OutArr(UBound(MidArr, 1), UBound(MidArr, 2))
                        For i1 = 0 To UBound(MidArr, 1)
                            For i2 = 0 To UBound(MidArr, 2)
                                OutArr(i1, i2) = Pri ^ MidArr(i1, i2)
                            Next
                        Next
                        arr = OutArr
                    ElseIf IsArray(Pri) And IsArray(MidArr) Then
                        dim1 = UBound(Pri, 1)
                        dim2 = UBound(Pri, 2)
                        Dim dim3, dim4 As Integer
                        dim3 = UBound(MidArr, 1)
                        dim4 = UBound(MidArr, 2)
                        If dim1 = dim3 And dim2 = dim4 Then
                            ReDim OutArr(dim1, dim2)
                            For i1 = 0 To dim1
                                For i2 = 0 To dim4
                                    OutArr(i1, i2) = Pri(i1, i2) ^ MidArr(i1, i2)
                                Next
                            Next
                        Else
                            OutArr = Pri
                        End If
                        arr = OutArr
                    Else
                        ' Any other combination shows a message and returns 0, as the string "0".
                        MsgBox("计算乘方时，出现了一个错误!")
                        Return 0
                    End If
                    Out = SetValue(arr)
                    ' With an empty Tail only the text key^ is replaced.
                    value = Replace(value, Key & "^" & Tail, Out)
                    Return GetPower(value)
                Case "%"
                    If IsNumeric(Pri) Then
                        ' Percent divides by 100, element-wise for arrays, e.g. 50 becomes 0.5; a
                        ' value that is neither number nor array returns 0 without a message.
                        arr = Pri / 100
                    ElseIf IsArray(Pri) Then
                        ReDim OutArr(UBound(Pri, 1), UBound(Pri, 2))
                        For i1 = 0 To UBound(Pri, 1)
                            For i2 = 0 To UBound(Pri, 2)
                                OutArr(i1, i2) = (Pri(i1, i2) / 100)
                            Next
                        Next
                        arr = OutArr
                    Else
                        Return 0
                    End If
                    Out = SetValue(arr)
                    value = Replace(value, Key & "%", Out)
                    Return GetPower(value)
                Case "!"
                    If IsNumeric(Pri) Then
                        ' The product runs from 2 up to the value, so 4 gives 24, while values
                        ' below 2 give 1 because the loop body never runs.
                        arr = 1
                        For i1 = 2 To Pri
                            arr = arr * i1
                        Next
                    ElseIf IsArray(Pri) Then
                        arr = 1
                        ReDim OutArr(UBound(Pri, 1), UBound(Pri, 2))
                        For i1 = 0 To UBound(Pri, 1)
                            For i2 = 0 To UBound(Pri, 2)
                                For dim1 = 2 To Pri(i1, i2)
                                    arr = arr * dim1
                                Next
                                OutArr(i1, i2) = arr
                                ' The running product is reset so each element's factorial starts
                                ' again from 1.
                                arr = 1
                            Next
                        Next
                        arr = OutArr
                    Else
                        MsgBox("计算阶乘时，出现了一个错误!")
                        Return 0
                    End If
                    Out = SetValue(arr)
                    value = Replace(value, Key & "!", Out)
                    Return GetPower(value)
                Case "~"
                    ' Unlike ^, the root accepts Tail only as an exact key; a leading minus sign
                    ' is not handled, and an unknown tail falls back to the default index.
                    If Tail <> "" Then
                        If TmpVar.ContainsKey(Tail) = True Then
                            Mid = TmpVar.Item(Tail)
                        Else
                            Tail = ""
                        End If
                    End If
                    ' The index is inverted so a root of n becomes a power of 1/n, e.g. 8 with an
                    ' index key holding 3 gives 8^(1/3) = 2; with no index the default 0.5 takes
                    ' the square root.
                    If IsNumeric(Mid) Then
                        MidArr = 1 / Mid
                    ElseIf IsArray(Mid) Then
                        ReDim MidArr(UBound(Mid, 1), UBound(Mid, 2))
                        For i1 = 0 To UBound(Mid, 1)
                            For i2 = 0 To UBound(Mid, 2)
                                MidArr(i1, i2) = (1 / Mid(i1, i2))
                            Next
                        Next
                    Else
                        MidArr = 0.5
                    End If
                    ' The shape cases match those of ^, with the inverted index as the exponent.
                    If IsNumeric(Pri) And IsNumeric(MidArr) Then
                        arr = Pri ^ MidArr
                    ElseIf IsArray(Pri) And IsNumeric(MidArr) Then
                        ReDim OutArr(UBound(Pri, 1), UBound(Pri, 2))
                        For i1 = 0 To UBound(Pri, 1)
                            For i2 = 0 To UBound(Pri, 2)
                                OutArr(i1, i2) = Pri(i1, i2) ^ MidArr
                            Next
                        Next
                        arr = OutArr
                    ElseIf IsArray(MidArr) And IsNumeric(Pri) Then
                        ReDim OutArr(UBound(MidArr, 1), UBound(MidArr, 2))
                        For i1 = 0 To UBound(MidArr, 1)
                            For i2 = 0 To UBound(MidArr, 2)
                                OutArr(i1, i2) = Pri ^ MidArr(i1, i2)
                            Next
                        Next
                        arr = OutArr
                    ElseIf IsArray(Pri) And IsArray(MidArr) Then
                        dim1 = UBound(Pri, 1)
                        dim2 = UBound(Pri, 2)
                        Dim dim3, dim4 As Integer
                        dim3 = UBound(MidArr, 1)
                        dim4 = UBound(MidArr, 2)
                        If dim1 = dim3 And dim2 = dim4 Then
                            ReDim OutArr(dim1, dim2)
                            For i1 = 0 To dim1
                                For i2 = 0 To dim4
                                    OutArr(i1, i2) = Pri(i1, i2) ^ MidArr(i1, i2)
                                Next
                            Next
                        Else
                            OutArr = Pri
                        End If
                        arr = OutArr
                    Else
                        MsgBox("计算开方时，出现了一个错误!")
                        Return 0
                    End If
                    Out = SetValue(arr)
                    ' The replaced text is key~ followed by Tail, which is empty when no index key
                    ' was found.
                    value = Replace(value, Key & "~" & Tail, Out)
                    Return GetPower(value)
            End Select
        End If
        Return value
    End Function

End Module
