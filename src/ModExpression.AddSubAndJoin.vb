' Evaluates addition, subtraction, range-sum (`) and join (&) inside expression strings whose
' operands are six-character names of values kept in the TmpVar table. GetAddSub and GetLink each
' find the first operator and look up both operands. They compute the result through Op or an
' inline summing loop, store it with SetValue under a fresh name, substitute that name into the
' string and recurse until no operator remains. StringToMatrix turns a row/column text into a 2-D
' array, sends each element through dofunc, and registers the array the same way. SetValue is the
' single point where temporary names are created.
Imports System.Math
Imports System.Collections


Partial Module ModExpression
    '求连加函数,是返回一个值，严格地讲，值前面没有+号
    Private Function GetAddSub(ByVal value As String) As String
        '假定value是字符串（至少经过了初步处理 ）
        Dim RightName As String
        Dim NewName As String

        Dim ptr As Integer
        Dim LeftName As String
        Dim Sign As String
        Dim result, Var1, Var2, TmpArray As Object
        Dim GetIt As Boolean = False

        Dim MaxVar As Decimal
        Dim MinVar As Decimal
        Dim i, j, x, y As Integer
        Dim Rows1, Cols1, Rows2, Cols2 As Integer

        ' A leading minus gets a "000000" left operand, so the six-character slice before the
        ' operator exists; later that name is read as 0, so "-v10000" becomes 0 - v10000. The
        ' value must be non-empty, or Substring throws.
        If value.Substring(0, 1) = "-" Then  '当第一个字符为-号时，在其左方补000000
            value = "000000" & value
        End If
        ' The same padding is applied to a minus that opens an element after a comma or a row
        ' after a semicolon.
        If value Like "*,-*" Then value = value.Replace(",-", ",000000-")
        If value Like "*;-*" Then value = value.Replace(";-", ";000000-")

        ' Only the first operator is handled per call; the recursive call handles the rest, so
        ' a-b+c is evaluated as (a-b)+c.
        For ptr = 0 To value.Length - 1 Step 1
            Sign = value.Substring(ptr, 1)
            Select Case Sign
                Case "+", "-", "`" '以加减运算为依据进行分割
                    ' Operands are assumed to be exactly six characters on each side of the
                    ' operator, which is the length of the names SetValue produces.
                    LeftName = value.Substring(ptr - 6, 6)
                    RightName = value.Substring(ptr + 1, 6)
                    GetIt = True
                    Exit For
            End Select
        Next
        If GetIt Then
            '将字符串转换成真实的变量
            If LeftName <> "000000" Then
                Var1 = TmpVar.Item(LeftName)
            Else
                ' The "000000" padding name stands for zero and is never looked up.
                Var1 = 0
            End If

            Var2 = TmpVar.Item(RightName)


            Select Case Sign
                Case "+"
                    result = Op.Add(Var1, Var2)
                Case "-"
                    result = Op.Minus(Var1, Var2)
                Case "`" '连加运算符，即从`符号左边的值到右边的值逐个整数相加
                    '计算时要先找到赋值符号的的最大值与最小值并实现自动的颠倒,以使两边的矩阵连续计算
                    If IsNumeric(Var1) And IsNumeric(Var2) Then
                        ' The order of the bounds does not matter: 5`2 and 2`5 both give 2+3+4+5 =
                        ' 14. Convert.ToInt32 rounds fractional bounds first.
                        MaxVar = Math.Max(Var1, Var2)
                        MinVar = Math.Min(Var1, Var2)
                        result = 0
                        For ptr = Convert.ToInt32(MinVar) To Convert.ToInt32(MaxVar)
                            result += ptr
                        Next
                    ElseIf (IsNumeric(Var1) And IsArray(Var2)) Then
                        ' With a scalar and a matrix, each element gets its own range sum, with
                        ' the scalar as the other bound; for example, scalar 1 and element 3 give
                        ' 1+2+3 = 6. Arrays are assumed to be two-dimensional.
                        TmpArray = New Object(UBound(Var2, 1), UBound(Var2, 2)) {}
                        For i = 0 To UBound(Var2, 1)
                            For j = 0 To UBound(Var2, 2)
                                MaxVar = Math.Max(Var1, Var2(i, j))
                                MinVar = Math.Min(Var1, Var2(i, j))
                                result = 0
                                For ptr = Convert.ToInt32(MinVar) To Convert.ToInt32(MaxVar)
                                    result += ptr
                                Next
                                TmpArray(i, j) = result
                            Next
                        Next
                        result = TmpArray
                    ElseIf (IsNumeric(Var2) And IsArray(Var1)) Then
                        TmpArray = New Object(UBound(Var1, 1), UBound(Var1, 2)) {}
                        For i = 0 To UBound(Var1, 1)
                            For j = 0 To UBound(Var1, 2)
                                MaxVar = Math.Max(Var2, Var1(i, j))
                                MinVar = Math.Min(Var2, Var1(i, j))
                                result = 0
                                For ptr = Convert.ToInt32(MinVar) To Convert.ToInt32(MaxVar)
                                    result += ptr
                                Next
                                TmpArray(i, j) = result
                            Next
                        Next
                        result = TmpArray
                    ElseIf (IsArray(Var1) And IsArray(Var2)) Then
                        Rows1 = UBound(Var1, 1)
                        Cols1 = UBound(Var1, 2)
                        Rows2 = UBound(Var2, 1)
                        Cols2 = UBound(Var2, 2)
                        ' Both matrices must have equal upper bounds; the sums are taken element
                        ' by element.
                        If (Cols1 = Cols2) And (Rows1 = Rows2) Then
                            TmpArray = New Object(Rows1, Cols2) {}
                            For x = 0 To Rows1
                                For y = 0 To Cols1
                                    MaxVar = Math.Max(Var1(x, y), Var2(x, y))
                                    MinVar = Math.Min(Var1(x, y), Var2(x, y))
                                    result = 0
                                    For ptr = Convert.ToInt32(MinVar) To Convert.ToInt32(MaxVar)
                                        result += ptr
                                    Next
                                    TmpArray(x, y) = result
                                Next
                            Next
                            result = TmpArray
                        Else
                            MsgBox("由于两个矩阵不同型，所以不能作连加运算!")
                            ' On any failure the string "0" is returned instead of a temporary
                            ' name.
                            Return 0
                        End If
                    Else
                        MsgBox("求矩阵的连加时，出现了一个错误！原因：遇到不可识别的数据")
                        Return 0
                    End If
            End Select

            ' Replace with count -1 substitutes every identical occurrence of this sub-expression,
            ' and then recursion continues on the shorter string.
            NewName = SetValue(result)
            '将表达式变成矩阵
            value = Replace(value, LeftName & Sign & RightName, NewName, 1, -1)
            Return GetAddSub(value)
        Else
            Return value '当表达式中不含加减运算时返回
        End If

    End Function
    '求paa&pbb  矩阵连接运算符
    Private Function GetLink(ByVal value As String) As String
        '假定value是字符串（至少经过了初步处理 ）

        Dim ptr As Integer
        Dim LeftName As String
        Dim result, Var1, Var2 As Object
        Dim GetIt As Boolean = False
        Dim Sign As String
        Dim RightName As String
        Dim NewName As String

        ' The scan mirrors GetAddSub but has no minus padding, so both sides of each & must be
        ' six-character names.
        For ptr = 0 To value.Length - 1 Step 1
            Sign = value.Substring(ptr, 1)
            Select Case Sign
                Case "&"
                    LeftName = value.Substring(ptr - 6, 6)
                    RightName = value.Substring(ptr + 1, 6)
                    GetIt = True
                    Exit For
            End Select
        Next
        If GetIt Then
            '将字符串转换成真实的变量

            Var1 = TmpVar.Item(LeftName)
            Var2 = TmpVar.Item(RightName)

            result = Op.Join(Var1, Var2) '连接运算符
            NewName = SetValue(result)
            '将表达式变成矩阵
            value = Replace(value, LeftName & Sign & RightName, NewName, 1, -1)
            Return GetLink(value)
        Else
            Return value '当表达式中不含连接运算符时返回
        End If

    End Function
    '这里特殊地进行复杂的转换，因为要向函数中传递一个参数，目前看来只能用字符串的
    '格式来进行传递：paa&pbb，需要先使用标准的分隔函数进行初步的分裂;矩阵的元素可
    '能比是一个表达式，所以分裂之后，需要在值中进行函数调用
    Private Function StringToMatrix(ByVal value As String) As String
        Dim tmp, TmpCols, i, j As Integer

        value = value.Trim '去掉两侧的空格
        ' & becomes a column separator, so "1&2;3&4" yields a 2x2 array.
        value = value.Replace("&", ",") '将矩阵符号变成逗号

        Dim Vars, SubVars As Object '字符串数组
        Vars = Split(value, ";")
        SubVars = Split(Vars(0), ",")

        tmp = UBound(Vars)
        TmpCols = UBound(SubVars)
        ' The array is first sized from the column count of the first row.
        Dim TempArray(tmp, TmpCols) As Object
        For i = 0 To tmp
            SubVars = Split(Vars(i), ",")
            ' ReDim Preserve can only widen the last dimension, which holds the columns here.
            ' Cells that shorter rows do not fill stay Nothing; for example, "1,2;3,4,5" leaves
            ' cell (0,2) empty.
            If UBound(SubVars) > TmpCols Then
                TmpCols = UBound(SubVars)
                ReDim Preserve TempArray(tmp, TmpCols)
            End If
            For j = 0 To UBound(SubVars)
                ' Each element text goes through dofunc, so an element may itself be an
                ' expression.
                TempArray(i, j) = dofunc(SubVars(j))
            Next

        Next
        Return SetValue(TempArray)
    End Function
    ''将矩阵转换成一个临时变量，并加入到HashTable中
    Public Function SetValue(ByVal value As Object) As String
        '加入表中，并获得值
        Dim ptr As Integer = 10000
        ' Keys are probed upward from v10000 to the first unused one. Names stay six characters
        ' for 10000 through 99999, which matches the operand slices in GetAddSub and GetLink.
        While TmpVar.ContainsKey("v" & ptr) = True
            ptr += 1
        End While
        TmpVar.Add("v" & ptr, value)
        Return "v" & ptr
    End Function

End Module
