' Provides matrix arithmetic over late-bound Object values, where a matrix is a zero-based
' two-dimensional array and a scalar is anything IsNumeric accepts. Most functions check whether
' each argument is a number or an array, copy into a new array, and return that array, a scalar,
' or 0 after a MsgBox when input is unrecognized or shapes differ, so a returned 0 can mean either
' a result or an error. MVal depends on MTri's triangular form to take the product of the
' diagonal, and MRe runs Gauss-Jordan elimination against an identity matrix. EditByCommand parses
' short text commands that swap, scale, delete, replace or insert rows and columns, handing
' expression text to ModExpression.dofunc.
Imports System.Math
Public Class ClsMatrix
#Region "求方阵的值"
    ''' <summary>
    ''' For a square array the value is the product of the diagonal of MTri's triangular copy; e.g.
    ''' [[2,1],[4,3]] becomes [[2,1],[0,1]], giving 2*1 = 2.
    ''' </summary>
    Public Function MVal(ByVal value As Object) As Object
        Dim row, col, i, j, ua As Integer
        ' Anything that is not an array, a plain number included, yields 0 after the message.
        If IsArray(value) = False Then MsgBox("计算行列式的值时出现了一个错误！" & Chr(13) & Chr(10) & "原因：遇到不可识别的数据！" & Chr(13) & Chr(10) & "计算将继续，但可能会得到不可预料的结果！！") : Return 0
        ' The function name serves as the running product, so it must start at 1.
        MVal = 1
        ua = UBound(value, 1)
        col = UBound(value, 2)
        ' When row and column bounds differ, the result is an array of element-wise absolute
        ' values, not a scalar.
        If ua <> col Then
            Dim M(ua, col) As Object
            For row = 0 To ua
                For j = 0 To col
                    M(row, j) = Math.Abs(value(row, j))
                Next
            Next
            MVal = M
        Else
            Dim M As Object
            ' MTri works on its own copy, so the caller's array is left untouched.
            M = MTri(value)
            For i = 0 To ua
                MVal = MVal * M(i, i)
            Next
        End If
        Return MVal
    End Function
#End Region

#Region "求矩阵的积和逆矩阵"
    ''' <summary>
    ''' Brings a copy of the array to upper-triangular form by Gaussian elimination, column by
    ''' column, zeroing every entry below the diagonal; used by MVal, which needs row operations
    ''' that keep the determinant unchanged.
    ''' </summary>
    Public Function MTri(ByVal value As Object) As Object
        Dim i, j, k, r, ua, u As Integer
        ' The copy loops use Byte counters, so an upper bound of 255 or more overflows the
        ' counter.
        Dim t, f As Byte
        Dim N(UBound(value, 1), UBound(value, 2)) As Object
        For t = 0 To UBound(value, 1)
            For f = 0 To UBound(value, 2)
                N(t, f) = value(t, f)
            Next
        Next

        j = UBound(N, 1)
        ua = UBound(N, 2)

        ' The last column is skipped because it has no entries below the diagonal of a square
        ' array.
        For i = 0 To ua - 1
            For u = i To j - 1
                ' A zero pivot is replaced by adding a later row with a nonzero entry in column i;
                ' when u = i this is a row addition rather than a swap, so the determinant keeps
                ' its sign.
                If N(i, i) = 0 Then
                    For k = u + 1 To j
                        If N(k, i) <> 0 Then
                            Exit For
                        End If
                    Next
                    ' No usable row below means the column is already zero under the pivot; the
                    ' inner loop is left and the zero pivot stays, which makes MVal's product 0.
                    If k > j Then
                        Exit For
                    End If
                    For r = u To ua
                        N(u, r) = N(k, r) + N(u, r)
                    Next
                End If
                ' Subtracts the multiple N(u+1,i)/N(i,i) of the pivot row; e.g. pivot row [2,1]
                ' and row [4,3] give factor 2 and row [0,1].
                If N(u + 1, i) <> 0 And N(i, i) <> 0 Then
                    For r = i + 1 To ua
                        N(u + 1, r) = N(u + 1, r) - (N(i, r) * N(u + 1, i) / N(i, i))
                    Next
                    ' The eliminated entry is set to exactly 0 instead of being computed, so no
                    ' rounding residue is left in column i.
                    N(u + 1, i) = 0
                End If
            Next
        Next
        Return N
    End Function
    ''' <summary>
    ''' Inverts a square array by Gauss-Jordan elimination: every row operation on the copy N is
    ''' repeated on M, which starts as the identity, so M becomes the inverse once N is reduced.
    ''' Returns 0 when no nonzero pivot can be found. Example: [[2,0],[0,4]] gives
    ''' [[0.5,0],[0,0.25]].
    ''' </summary>
    Public Function MRe(ByVal value As Object) As Object
        Dim i, j, k, p, u, ua As Integer
        Dim t, f As Byte
        If IsArray(value) = False Then MsgBox("求矩阵的逆矩阵时出现了一个错误！" & "原因：遇到不可识别的数据！") : Return 0
        Dim N(UBound(value, 1), UBound(value, 2)) As Object
        For t = 0 To UBound(value, 1)
            For f = 0 To UBound(value, 2)
                N(t, f) = value(t, f)
            Next
        Next
        j = UBound(N, 1)
        ua = UBound(N, 2)
        ' M is sized from the row bound alone, so the input is taken to be square.
        Dim M(j, j) As Object
        For i = 0 To ua
            M(i, i) = 1
        Next
        For i = 0 To ua
            ' All the work for column i happens at u = i; after that the pivot is 1 and the
            ' entries below it are 0, so later passes change nothing.
            For u = i To j
                If N(i, i) = 0 Then
                    For k = u + 1 To j
                        If N(k, i) <> 0 Then
                            Exit For
                        End If
                    Next
                    ' An all-zero column at and below the pivot means the matrix is singular,
                    ' signalled by returning 0.
                    If k > j Then
                        Return 0
                    End If
                    For p = 0 To ua
                        N(u, p) = N(u, p) + N(k, p)
                        M(u, p) = M(u, p) + M(k, p)
                    Next
                End If
                ' M's row is divided across its full width, but N only from column i+1, because
                ' N's earlier columns in this row are already zero and its pivot is set to 1
                ' directly.
                If N(i, i) <> 1 Then
                    For k = 0 To ua
                        M(u, k) = M(u, k) / N(i, i)
                    Next
                    For k = i + 1 To ua
                        N(u, k) = N(u, k) / N(i, i)
                    Next
                    N(i, i) = 1
                End If
                ' Clears column i in every row below by subtracting N(k,i) times the normalized
                ' pivot row from both N and M.
                For k = u + 1 To j
                    If N(k, i) <> 0 Then
                        For p = 0 To ua
                            M(k, p) = M(k, p) - (M(u, p) * N(k, i))
                        Next
                        For p = i + 1 To ua
                            N(k, p) = N(k, p) - (N(u, p) * N(k, i))
                        Next
                        N(k, i) = 0
                    End If
                Next
            Next
        Next
        ' A zero left in the bottom-right entry after the forward pass is also treated as
        ' singular.
        If N(j, ua) = 0 Then
            Return 0
        End If
        ' Back substitution runs from the last column leftward, so row i of N is already a unit
        ' row when it is used; only M needs the full-width update, and N just has entry (k,i)
        ' cleared.
        For i = ua To 1 Step -1
            For k = 0 To i - 1
                If N(k, i) <> 0 Then
                    For p = 0 To j
                        M(k, p) = M(k, p) - (M(i, p) * N(k, i))
                    Next
                    N(k, i) = 0
                End If
            Next
        Next
        Return M
    End Function
#End Region

#Region "四则运算"
    ''' <summary>
    ''' Multiplies a scalar by a scalar, a scalar by every entry, or two arrays. Arrays take the
    ''' standard product when the first's column bound equals the second's row bound, e.g. [[1,2]]
    ''' times [[3],[4]] gives [[11]]; otherwise arrays of the same shape are multiplied entry by
    ''' entry.
    ''' </summary>
    Public Function MMul(ByVal value1 As Object, ByVal value2 As Object) As Object
        Dim j, q, w, e, k As Integer
        Dim M As Object
        Dim cell As Object
        ' Val parses the scalar text into a Double; arrays fail IsNumeric, so they fall through to
        ' the array branches.
        If IsNumeric(value1) And IsNumeric(value2) Then
            M = Val(value1) * Val(value2)
        ElseIf IsNumeric(value1) And IsArray(value2) Then
            ReDim M(UBound(value2, 1), UBound(value2, 2))
            For q = 0 To UBound(value2, 1)
                For w = 0 To UBound(value2, 2)
                    M(q, w) = value2(q, w) * Val(value1)
                Next
            Next
        ElseIf IsNumeric(value2) And IsArray(value1) Then
            ReDim M(UBound(value1, 1), UBound(value1, 2))
            For e = 0 To UBound(value1, 1)
                For k = 0 To UBound(value1, 2)
                    M(e, k) = value1(e, k) * Val(value2)
                Next
            Next
        ElseIf IsArray(value1) And IsArray(value2) Then
            Dim Column1, Row1, Row2, Column2 As Integer
            Row1 = UBound(value1, 1)
            Column1 = UBound(value1, 2)
            Row2 = UBound(value2, 1)
            Column2 = UBound(value2, 2)
            If Column1 = Row2 Then
                '标准矩阵相乘
                ReDim M(Row1, Column2)
                For e = 0 To Row1
                    For k = 0 To Column2
                        ' Each output entry is the dot product of row e of the first array and
                        ' column k of the second, summed over the shared index j.
                        cell = 0
                        For j = 0 To Column1
                            cell = cell + value1(e, j) * value2(j, k)
                        Next
                        M(e, k) = cell
                    Next
                Next
            ElseIf Column1 = Column2 And Row1 = Row2 Then
                '方阵相乘
                ReDim M(Row1, Column2)
                For q = 0 To Row1
                    For w = 0 To Column1
                        M(q, w) = value1(q, w) * value2(q, w)
                    Next
                Next
            Else
                MsgBox("由于第一个矩阵的列数和第二个矩阵的行数不相等，所以不能相乘!")
                Return 0
            End If
        Else
            MsgBox("求矩阵的乘积时，出现了一个错误！原因：遇到不可识别的数据")
            Return 0
        End If
        Return M
    End Function
    ''' <summary>
    ''' Divides a scalar by a scalar, a scalar by each entry, each entry by a scalar, or two
    ''' same-shaped arrays entry by entry; there is no matrix-inverse division.
    ''' </summary>
    Public Function Division(ByVal value1 As Object, ByVal value2 As Object) As Object
        Dim i, j As Integer
        Dim M As Object
        If IsNumeric(value1) And IsNumeric(value2) Then
            ' Both operands are Doubles from Val, so a zero divisor gives Infinity or NaN rather
            ' than an exception.
            Division = Val(value1) / Val(value2)
        ElseIf IsNumeric(value1) And IsArray(value2) Then
            ReDim M(UBound(value2, 1), UBound(value2, 2))
            For i = 0 To UBound(value2, 1)
                For j = 0 To UBound(value2, 2)
                    ' The order is kept: the scalar is the numerator and each entry the
                    ' denominator.
                    M(i, j) = Val(value1) / value2(i, j)
                Next
            Next
            Division = M
        ElseIf IsNumeric(value2) And IsArray(value1) Then
            ReDim M(UBound(value1, 1), UBound(value1, 2))
            For i = 0 To UBound(value1, 1)
                For j = 0 To UBound(value1, 2)
                    M(i, j) = value1(i, j) / Val(value2)
                Next
            Next
            Division = M
        ElseIf IsArray(value1) And IsArray(value2) Then
            ' Arrays must match in both bounds; anything else shows a message and returns 0.
            If UBound(value1, 1) = UBound(value2, 1) And UBound(value1, 2) = UBound(value2, 2) Then
                ReDim M(UBound(value1, 1), UBound(value1, 2))
                For i = 0 To UBound(value2, 1)
                    For j = 0 To UBound(value2, 2)
                        M(i, j) = value1(i, j) / value2(i, j)
                    Next
                Next
                Division = M
            Else
                MsgBox("错误！原因：不是同型的矩阵不能相除!")
                Return 0
            End If
        Else
            MsgBox("求矩阵相除时，出现了一个错误！原因：遇到不可识别的数据")
            Return 0
        End If
        Return Division
    End Function
    ''' <summary>
    ''' Adds scalars, broadcasts a scalar over every entry, or adds same-shaped arrays entry by
    ''' entry; mismatched shapes and unrecognized input return 0.
    ''' </summary>
    Public Function Add(ByVal value1 As Object, ByVal value2 As Object) As Object
        Dim i, j As Integer
        Dim M As Object
        If IsNumeric(value1) And IsNumeric(value2) Then
            Add = Val(value1) + Val(value2)
        ElseIf IsNumeric(value1) And IsArray(value2) Then
            ReDim M(UBound(value2, 1), UBound(value2, 2))
            For i = 0 To UBound(value2, 1)
                For j = 0 To UBound(value2, 2)
                    M(i, j) = value2(i, j) + Val(value1)
                Next
            Next
            Add = M
        ElseIf IsNumeric(value2) And IsArray(value1) Then
            ReDim M(UBound(value1, 1), UBound(value1, 2))
            For i = 0 To UBound(value1, 1)
                For j = 0 To UBound(value1, 2)
                    M(i, j) = value1(i, j) + Val(value2)
                Next
            Next
            Add = M
        ElseIf IsArray(value1) And IsArray(value2) Then
            If UBound(value1, 1) = UBound(value2, 1) And UBound(value1, 2) = UBound(value2, 2) Then
                ReDim M(UBound(value1, 1), UBound(value1, 2))
                For i = 0 To UBound(value2, 1)
                    For j = 0 To UBound(value2, 2)
                        M(i, j) = value1(i, j) + value2(i, j)
                    Next
                Next
                Add = M
            Else
                MsgBox("错误！原因：不是同型的矩阵不能相加!")
                Return 0
            End If
        Else
            MsgBox("求矩阵相加时，出现了一个错误！原因：遇到不可识别的数据")
            Return 0
        End If
        Return Add
    End Function
    ''' <summary>
    ''' Subtracts with the same dispatch as Add, keeping operand order, so a scalar minus an array
    ''' gives the scalar minus each entry.
    ''' </summary>
    Public Function Minus(ByVal value1 As Object, ByVal value2 As Object) As Object
        Dim i, j As Integer
        Dim M As Object
        If IsNumeric(value1) And IsNumeric(value2) Then
            Minus = Val(value1) - Val(value2)
        ElseIf IsNumeric(value1) And IsArray(value2) Then
            ReDim M(UBound(value2, 1), UBound(value2, 2))
            For i = 0 To UBound(value2, 1)
                For j = 0 To UBound(value2, 2)
                    M(i, j) = Val(value1) - value2(i, j)
                Next
            Next
            Minus = M
        ElseIf IsNumeric(value2) And IsArray(value1) Then
            ReDim M(UBound(value1, 1), UBound(value1, 2))
            For i = 0 To UBound(value1, 1)
                For j = 0 To UBound(value1, 2)
                    M(i, j) = value1(i, j) - Val(value2)
                Next
            Next
            Minus = M
        ElseIf IsArray(value1) And IsArray(value2) Then
            If UBound(value1, 1) = UBound(value2, 1) And UBound(value1, 2) = UBound(value2, 2) Then
                ReDim M(UBound(value1, 1), UBound(value1, 2))
                For i = 0 To UBound(value2, 1)
                    For j = 0 To UBound(value2, 2)
                        M(i, j) = value1(i, j) - value2(i, j)
                    Next
                Next
                Return M
            Else
                MsgBox("错误！原因：不是同型的矩阵不能相减!")
                Return 0
            End If
        Else
            MsgBox("求矩阵相减时，出现了一个错误！原因：遇到不可识别的数据")
            Return 0
        End If
        Return Minus
    End Function
#End Region

#Region "求转置矩阵"
    ''' <summary>
    ''' Swaps the two indices into a new array with the bounds reversed; a non-array is returned as
    ''' it is, so a scalar is its own transpose.
    ''' </summary>
    Public Function MTra(ByVal value As Object) As Object
        If IsArray(value) = True Then
            Dim i, j, row, col As Integer
            Dim M(UBound(value, 2), UBound(value, 1)) As Object
            row = UBound(value, 1)
            col = UBound(value, 2)
            For i = 0 To row
                For j = 0 To col
                    M(j, i) = value(i, j)
                Next
            Next
            Return M
        Else
            Return value
        End If
    End Function
#End Region

#Region "独立函数"
    ''' <summary>
    ''' Flattens the array in row-major order through a space-separated string, then refills it into
    ''' rows of col columns, padding the tail with 0; col = 0 gives a single row. Example: 5 entries
    ''' with col = 2 give 3 rows of 2, the last cell 0.
    ''' </summary>
    Public Function Reshape(ByVal value As Object, ByVal col As Byte) As Object
        ' A scalar needs no reshaping and is returned unchanged.
        If IsNumeric(value) = True Then Return value
        Dim k, i, j, kuan, gao As Integer
        Dim sr, str As String
        Dim re, M As Object
        If IsArray(value) = True Then
            For k = 0 To UBound(value, 1)
                For j = 0 To UBound(value, 2)
                    ' Each entry goes through its string form and comes back through Val, so text
                    ' that is not numeric becomes 0.
                    str = str & " " & value(k, j)
                Next
            Next
            ' The first concatenation adds a leading space, which is removed so Split does not
            ' produce an empty first piece.
            sr = str.TrimStart
        Else
            MsgBox("错误！原因：遇到不可识别的数据")
            Return 0
        End If
        re = Split(sr, " ")
        kuan = UBound(re, 1)
        If col = 0 Then
            ReDim M(0, kuan)
            For k = 0 To kuan
                M(0, k) = Val(re(k))
            Next
        Else
            ' Row count: with kuan+1 = 5 and col = 2, 5 Mod 2 = 1, so gao = Int(2.5) = 2, i.e. 3
            ' rows; with 6 entries and col = 3 the remainder is 0, so gao = 2 - 1 = 1, i.e. 2
            ' rows.
            If (kuan + 1) Mod col > 0 Then
                gao = Int((kuan + 1) / col)
            Else
                gao = Int((kuan + 1) / col) - 1
            End If
            Dim gaoy As Integer = col - 1
            ReDim M(gao, gaoy)
            ' The entry counter is a Byte, so reshaping 256 or more entries overflows it.
            Dim i1 As Byte = 0
            For i = 0 To gao
                For j = 0 To gaoy
                    ' Once every source entry has been placed, the remaining cells are filled with
                    ' 0.
                    If i1 <= kuan Then
                        M(i, j) = Val(re(i1))
                        i1 = i1 + 1
                    Else
                        M(i, j) = 0
                    End If
                Next
            Next
        End If
        Return M
    End Function
    ''' <summary>
    ''' Concatenates the entries of both arguments, each array in row-major order, into one
    ''' single-row array, the first argument first; e.g. Join(1, [[2,3]]) gives [[1,2,3]].
    ''' </summary>
    Public Function Join(ByVal value1 As Object, ByVal value2 As Object) As Object
        Dim i, j, k, kuan As Integer
        Dim sr, M As Object
        Dim re As Object
        If IsNumeric(value1) And IsNumeric(value2) Then
            sr = value1 & " " & value2
        ElseIf IsNumeric(value1) And IsArray(value2) Then
            sr = value1
            For i = 0 To UBound(value2, 1)
                For j = 0 To UBound(value2, 2)
                    sr = sr & " " & value2(i, j)
                Next
            Next
        ElseIf IsNumeric(value2) And IsArray(value1) Then
            ' The separator goes after each entry here, so the trailing scalar ends up last
            ' without a leading space.
            For i = 0 To UBound(value1, 1)
                For j = 0 To UBound(value1, 2)
                    sr = sr & value1(i, j) & " "
                Next
            Next
            sr = sr & value2
        ElseIf IsArray(value1) And IsArray(value2) Then
            For i = 0 To UBound(value1, 1)
                For j = 0 To UBound(value1, 2)
                    sr = sr & " " & value1(i, j)
                Next
            Next
            For i = 0 To UBound(value2, 1)
                For j = 0 To UBound(value2, 2)
                    sr = sr & " " & value2(i, j)
                Next
            Next
            ' Only this branch starts from an empty string, so only it has a leading space to
            ' trim.
            sr = sr.Trim
        Else
            MsgBox("错误！原因：遇到不可识别的数据")
            Return 0
        End If
        re = Split(sr, " ")
        kuan = UBound(re, 1)
        ReDim M(0, kuan)
        For k = 0 To kuan
            M(0, k) = Val(re(k))
        Next
        Return M
    End Function
    ''' <summary>
    ''' Applies one text command to a copy of the array, chosen by its first character: r and c work
    ''' on rows and columns, d deletes, e replaces entries, a inserts. Indices in the commands are
    ''' 1-based and clamped into range; any other first character returns an unchanged copy.
    ''' </summary>
    Public Function EditByCommand(ByVal value As Object, ByVal kind As String) As Object
        If IsArray(value) = False Then Return value '不是矩阵,离开
        Dim action As Char
        Dim R As Integer = UBound(value, 1)
        Dim C As Integer = UBound(value, 2)
        ' A 1x1 array is returned as is, with no command applied.
        If R = 0 And C = 0 Then Return value '单个值的矩阵,不计算
        Dim i, j As Integer
        Dim Sp, X As Object
        Dim ro1, ro2 As Integer
        Dim y, v As Integer
        Dim x1 As String
        ' All writes go into M while reads come from value, so a swap needs no temporary and one
        ' row's update cannot feed into another.
        Dim M(R, C) As Object
        For i = 0 To R
            For j = 0 To C
                M(i, j) = value(i, j)
            Next
        Next
        action = kind.Substring(0, 1)
        Select Case action
            Case "r"
                If kind Like "*:*" Then
                    Sp = kind.Split(":")
                    ' Val reads only the leading digits after the letters are removed; e.g. "r2*3"
                    ' becomes "2*3", Val gives 2, so ro1 = 1.
                    ro1 = Val(Sp(0).replace("r", "")) - 1
                    If Sp(1).substring(0, 1) = "r" Then
                        ro2 = Val(Sp(1).replace("r", "")) - 1
                        If ro1 < 0 Then ro1 = 0
                        If ro2 < 0 Then ro2 = 0
                        If ro1 > R Then ro1 = R
                        If ro2 > R Then ro2 = R
                        ' Finds the first operator character after the index. In the Like pattern,
                        ' +-/ is a character range, so comma and period also match. If nothing
                        ' matches, y ends at the length and the tail is empty.
                        For y = 1 To Sp(1).length - 1
                            x1 = Sp(1).substring(y, 1)
                            If x1 Like "[*+-/~^]" Then
                                Exit For
                            End If
                        Next
                        x1 = Sp(1).substring(y)
                        ' Without an operator tail, "rA:rB" swaps the two rows; the same row named
                        ' twice returns the original.
                        If x1 = "" Then
                            For v = 0 To C
                                If ro1 = ro2 Then Return value
                                M(ro2, v) = value(ro1, v)
                                M(ro1, v) = value(ro2, v)
                            Next
                        Else
                            ' With a tail, the text from row B's entry joined to the tail goes to
                            ' ModExpression.dofunc, and the result is added to row A's entry; e.g.
                            ' "r1:r2*2" adds twice row 2 to row 1.
                            For v = 0 To C
                                X = ModExpression.dofunc(value(ro2, v) & x1)
                                M(ro1, v) = value(ro1, v) + X
                            Next
                        End If
                    Else
                        ' "rA:cB" selects a single entry and returns that scalar, not an array.
                        ro2 = Val(Sp(1).substring(1)) - 1
                        If ro1 < 0 Then ro1 = 0
                        If ro2 < 0 Then ro2 = 0
                        If ro1 > R Then ro1 = R
                        If ro2 > C Then ro2 = C
                        Return value(ro1, ro2)
                    End If
                Else
                    ' Without a colon, the text after the row number is appended to each entry of
                    ' that row and given to ModExpression.dofunc, whose result replaces the entry;
                    ' e.g. "r2*3" handles row 2 with "*3".
                    ro1 = Val(kind.Replace("r", "")) - 1
                    If ro1 < 0 Then ro1 = 0
                    If ro1 > R Then ro1 = R
                    For y = 1 To kind.Length - 1
                        x1 = kind.Substring(y, 1)
                        If x1 Like "[*+-/~^]" Then
                            Exit For
                        End If
                    Next
                    x1 = kind.Substring(y)
                    For v = 0 To C
                        M(ro1, v) = ModExpression.dofunc(value(ro1, v) & x1)
                    Next
                End If
            ' Column commands mirror the row commands with the roles of the indices exchanged.
            Case "c"
                If kind Like "*:*" Then
                    Sp = kind.Split(":")
                    ro1 = Val(Sp(0).replace("c", "")) - 1
                    If Sp(1).substring(0, 1) = "c" Then
                        ro2 = Val(Sp(1).replace("c", "")) - 1
                        If ro1 < 0 Then ro1 = 0
                        If ro2 < 0 Then ro2 = 0
                        If ro1 > C Then ro1 = C
                        If ro2 > C Then ro2 = C
                        For y = 1 To Sp(1).length - 1
                            x1 = Sp(1).substring(y, 1)
                            If x1 Like "[*+-/~^]" Then
                                Exit For
                            End If
                        Next
                        x1 = Sp(1).substring(y)
                        If x1 = "" Then
                            For v = 0 To R
                                If ro1 = ro2 Then Return value
                                M(v, ro2) = value(v, ro1)
                                M(v, ro1) = value(v, ro2)
                            Next
                        Else
                            For v = 0 To R
                                X = ModExpression.dofunc(value(v, ro2) & x1)
                                M(v, ro1) = value(v, ro1) + X
                            Next
                        End If
                    Else
                        ' For "cA:rB" the column number comes first in the command but is the
                        ' second index of the entry returned.
                        ro2 = Val(Sp(1).substring(1)) - 1
                        If ro1 < 0 Then ro1 = 0
                        If ro2 < 0 Then ro2 = 0
                        If ro1 > C Then ro1 = C
                        If ro2 > R Then ro2 = R
                        Return value(ro2, ro1)
                    End If
                Else
                    ro1 = Val(kind.Replace("c", "")) - 1
                    If ro1 < 0 Then ro1 = 0
                    If ro1 > C Then ro1 = C
                    For y = 1 To kind.Length - 1
                        x1 = kind.Substring(y, 1)
                        If x1 Like "[*+-/~^]" Then
                            Exit For
                        End If
                    Next
                    x1 = kind.Substring(y)
                    For v = 0 To R
                        M(v, ro1) = ModExpression.dofunc(value(v, ro1) & x1)
                    Next
                End If
            Case "d"
                Dim ro As Integer
                Dim ki As Char
                ' The third character selects row or column, and the text from the fourth
                ' character on is the 1-based index to delete.
                ro = Val(kind.Substring(3)) - 1
                ki = kind.Substring(2, 1)
                If ro < 0 Then ro = 0
                Select Case ki
                    Case "r"
                        If ro > R Then ro = R
                        Dim zhi As Integer = 0
                        ' The result has one row fewer; rows after the deleted one move up by one.
                        ReDim M(R - 1, C)
                        For i = 0 To R
                            If i = ro Then
                            Else
                                If i > ro Then
                                    zhi = i - 1
                                Else
                                    zhi = i
                                End If
                                For j = 0 To C
                                    M(zhi, j) = value(i, j)
                                Next
                            End If
                        Next
                    Case "c"
                        If ro > C Then ro = C
                        Dim zhi As Integer = 0
                        ' The result has one column fewer; columns after the deleted one move left
                        ' by one.
                        ReDim M(R, C - 1)
                        For i = 0 To R
                            For j = 0 To C
                                If j = ro Then
                                Else
                                    If j > ro Then
                                        zhi = j - 1
                                    Else
                                        zhi = j
                                    End If
                                    M(i, zhi) = value(i, j)
                                End If
                            Next
                        Next
                End Select
            Case "e"
                Dim q As Object
                Dim ww As String
                ' The text after two characters splits at the colon into a target and a
                ' replacement; q is reused for the target's comma-separated parts.
                q = kind.Substring(2)
                q = q.split(":")
                ww = q(1)
                q = q(0).split(",")
                Select Case UBound(q, 1)
                    ' A target with no comma is a value: it goes through ModExpression.dofunc and
                    ' Val, and every entry exactly equal to it is set to the replacement. An empty
                    ' target or replacement stands for 0.
                    Case 0
                        If q(0) = "" Then
                            q = 0
                        Else
                            q = Val(ModExpression.dofunc(q(0)))
                        End If
                        If ww = "" Then
                            ww = 0
                        Else
                            ww = ModExpression.dofunc(ww)
                        End If
                        For i = 0 To R
                            For j = 0 To C
                                If value(i, j) = Val(q) Then
                                    M(i, j) = Val(ww)
                                End If
                            Next
                        Next
                    Case 1
                        ' A target with one comma names a position: the first character of each
                        ' part is skipped, and the rest is a 1-based row number and column number.
                        ro1 = Val(q(0).substring(1)) - 1
                        ro2 = Val(q(1).substring(1)) - 1
                        If ro1 < 0 Then ro1 = 0
                        If ro2 < 0 Then ro2 = 0
                        If ro1 > R Then ro1 = R
                        If ro2 > C Then ro2 = C
                        If ww = "" Then
                            ww = 0
                        End If
                        ww = ModExpression.dofunc(ww)
                        M(ro1, ro2) = Val(ww)
                End Select
            Case "a"
                Dim dai, r1, c1 As Integer
                Dim wz As Char
                Dim w, wv As Object
                Dim w1 As String
                ' The parts are the command, a position whose first character picks r or c
                ' followed by a 0-based insertion index, and the expression text for the new row
                ' or column.
                w = kind.Split(":")
                wz = w(1).Substring(0, 1)
                dai = Val(w(1).substring(1))
                w1 = w(2)
                If dai < 0 Then dai = 0
                ' An empty expression inserts nothing and returns the original.
                If w1 = "" Then Return value
                w = ModExpression.dofunc(w1)
                Select Case wz
                    Case "r"
                        ' A scalar result is spread across a whole new row of C+1 entries.
                        If IsArray(w) = False Then
                            wv = Val(w)
                            ReDim w(0, C)
                            For j = 0 To C
                                w(0, j) = wv
                            Next
                        End If
                        ' An index of R+1 appends after the last row.
                        If dai > R + 1 Then dai = R + 1
                        ' An array result must have exactly C+1 columns, otherwise nothing is
                        ' inserted; only its first row is used.
                        If UBound(w, 2) = C Then
                            ReDim M(R + 1, C)
                            ' Rows before dai copy straight across, row dai takes the new values,
                            ' and later rows read from one row earlier; e.g. with 2 rows and dai =
                            ' 1 the order is old row 0, new row, old row 1.
                            For i = 0 To R + 1
                                For j = 0 To C
                                    If i > dai Then
                                        r1 = i - 1
                                    Else
                                        r1 = i
                                    End If
                                    Select Case i
                                        Case Is < dai
                                            M(i, j) = value(r1, j)
                                        Case Is = dai
                                            M(i, j) = w(0, j)
                                        Case Is > dai
                                            M(i, j) = value(r1, j)
                                    End Select
                                Next
                            Next
                        Else
                            Return value
                        End If
                    Case "c"
                        ' Column insertion mirrors row insertion: a scalar fills a new column of
                        ' R+1 entries, and an array must have R+1 rows, with only its first column
                        ' used.
                        If IsArray(w) = False Then
                            wv = Val(w)
                            ReDim w(R, 0)
                            For i = 0 To R
                                w(i, 0) = wv
                            Next
                        End If
                        If dai > C + 1 Then dai = C + 1
                        If UBound(w, 1) = R Then
                            ReDim M(R, C + 1)
                            For i = 0 To R
                                For j = 0 To C + 1
                                    If j > dai Then
                                        c1 = j - 1
                                    Else
                                        c1 = j
                                    End If
                                    Select Case j
                                        Case Is < dai
                                            M(i, j) = value(i, c1)
                                        Case Is = dai
                                            M(i, j) = w(i, 0)
                                        Case Is > dai
                                            M(i, j) = value(i, c1)
                                    End Select
                                Next
                            Next
                        Else
                            Return value
                        End If
                End Select
        End Select
        Return M
    End Function
#End Region

End Class
