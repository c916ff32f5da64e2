' Reduces an expression string whose operands are already six-character names of entries in the
' TmpVar table, by evaluating its "*", "/" and "_" operators. GetMulDiv finds the leftmost such
' operator and looks up both operand values in TmpVar. It computes the result through Op or
' through its own loops, and stores it with SetValue, which returns a new name. That name replaces
' the operator and its operands in the string. The function then calls itself until none of these
' operators is left, so they are evaluated strictly left to right.
Partial Module ModExpression

    'Op对象是用于进行一般的数学运算的。如：加、减、乘、除、连加、连乘、以及其他矩阵运算等

    '先进行乘除运算，并把运算结果赋给临时的变量
    Private Function GetMulDiv(ByVal value As String) As String
        Dim k As Integer
        Dim MulDivValue As Object
        Dim Temp As Object
        Dim l, m As Integer
        Dim p1, p2 As Decimal
        Dim Min, Max As Object
        Dim MulDiv, TmpVar1, TmpVar2 As String
        Dim HasSpecial As Boolean
        HasSpecial = False
        ' Only the first operator found is handled on this pass; later ones wait for the recursive
        ' call.
        For k = 0 To value.Length - 1
            MulDiv = value.Substring(k, 1)
            If MulDiv = "/" Or MulDiv = "*" Or MulDiv = "_" Then
                ' Operand names are assumed to be exactly six characters on each side of the
                ' operator; fewer characters there makes Substring throw.
                TmpVar1 = value.Substring(k - 6, 6)   '取乘除算符左侧的临时变量
                TmpVar2 = value.Substring(k + 1, 6)   '取乘除算符右侧的临时变量
                HasSpecial = True
                Exit For
            End If
        Next
        If HasSpecial = True Then
            Dim LeftOp, RightOp As Object
            LeftOp = TmpVar.Item(TmpVar1)
            RightOp = TmpVar.Item(TmpVar2)
            Select Case MulDiv
                Case "*"
                    MulDivValue = Op.MMul(LeftOp, RightOp)
                Case "/"
                    MulDivValue = Op.Division(LeftOp, RightOp)
                Case "_"
                    If IsNumeric(LeftOp) = True And IsNumeric(RightOp) = True Then
                        ' "_" multiplies every integer between the two bounds inclusive, whichever
                        ' side is larger, e.g. 3_5 or 5_3 gives 3*4*5 = 60 and 5_5 gives 5; bounds
                        ' are rounded to Integer by CType.
                        p1 = Math.Max(LeftOp, RightOp)
                        p2 = Math.Min(LeftOp, RightOp)
                        MulDivValue = 1
                        For k = CType(p2, Integer) To CType(p1, Integer)
                            MulDivValue *= k
                        Next
                    ElseIf IsNumeric(LeftOp) = True And IsArray(RightOp) Then
                        ' A scalar with a matrix applies the same range product between the scalar
                        ' and each element, giving a new array of the matrix's shape.
                        Temp = New Object(UBound(RightOp, 1), UBound(RightOp, 2)) {}
                        For l = 0 To UBound(RightOp, 1)
                            For m = 0 To UBound(RightOp, 2)
                                p1 = Math.Max(LeftOp, RightOp(l, m))
                                p2 = Math.Min(LeftOp, RightOp(l, m))
                                MulDivValue = 1
                                For k = CType(p2, Integer) To CType(p1, Integer)
                                    MulDivValue *= k
                                Next
                                Temp(l, m) = MulDivValue
                            Next
                        Next
                        MulDivValue = Temp

                    ElseIf IsNumeric(RightOp) = True And IsArray(LeftOp) Then
                        Temp = New Object(UBound(LeftOp, 1), UBound(LeftOp, 2)) {}
                        For l = 0 To UBound(LeftOp, 1)
                            For m = 0 To UBound(LeftOp, 2)
                                p1 = Math.Max(RightOp, LeftOp(l, m))
                                p2 = Math.Min(RightOp, LeftOp(l, m))
                                MulDivValue = 1
                                For k = CType(p2, Integer) To CType(p1, Integer)
                                    MulDivValue *= k
                                Next
                                Temp(l, m) = MulDivValue
                            Next
                        Next
                        MulDivValue = Temp
                    ElseIf IsArray(LeftOp) And IsArray(RightOp) Then
                        Dim Row1, Col1, Row2, col2 As Integer
                        Row1 = UBound(LeftOp, 1)
                        Col1 = UBound(LeftOp, 2)
                        Row2 = UBound(RightOp, 1)
                        col2 = UBound(RightOp, 2)
                        ' Two matrices are combined element by element and must share both upper
                        ' bounds; otherwise a message is shown and "0" is returned instead of a
                        ' reduced expression.
                        If Col1 = col2 And Row1 = Row2 Then
                            Temp = New Object(Row1, col2) {}
                            For Max = 0 To Row1
                                For Min = 0 To Col1
                                    p1 = Math.Max(LeftOp(Max, Min), RightOp(Max, Min))
                                    p2 = Math.Min(LeftOp(Max, Min), RightOp(Max, Min))
                                    MulDivValue = 1
                                    For k = CType(p2, Integer) To CType(p1, Integer)
                                        MulDivValue *= k
                                    Next
                                    Temp(Max, Min) = MulDivValue
                                Next Min
                            Next Max
                            MulDivValue = Temp
                        Else
                            MsgBox("由于两个矩阵不同型，所以不能作连乘运算!")
                            Return 0
                        End If
                    Else
                        MsgBox("求矩阵的连加时，出现了一个错误！" & "原因：遇到不可识别的数据")
                        Return 0
                    End If
            End Select
            Dim S As String
            S = SetValue(MulDivValue)  '将运算的结果加入临时变量散列表，并赋给变量S
            ' Replace rewrites every occurrence of this exact name-operator-name text, so repeated
            ' identical subexpressions are all reduced at once.
            value = Replace(value, TmpVar1 & MulDiv & TmpVar2, S) '将结果替换掉原表达式中的乘除运算量
            ' Recursion continues on the shortened string until no operator is left.
            GetMulDiv = GetMulDiv(value)
        Else
            ' No operator remains, so the string is returned unchanged as the base case.
            Return value
        End If
    End Function
End Module
