' Helpers that turn parsed text into numbers. formatresult builds a two-dimensional table of row
' values, resolving names against the shared Var table. iscondition tests one comparison after
' putting a loop value in place of a variable name.
Imports System.Math

Partial Module ModExpression

    Private Function formatresult(ByVal i, ByRef str, ByRef cvalue)
        Dim arr, v, s
        Dim cnt As Integer, stnum As Integer, j As Integer
        Dim u As Integer = UBound(str)
        ' A zero or non-numeric row count in str(1) falls back to i rows, giving rows 0 to i-1;
        ' str(0) is never read.
        If Val(str(1)) = 0 Then
            stnum = i - 1
        Else
            stnum = Val(str(1)) - 1
        End If
        ReDim Preserve arr(stnum, u - 1)
        For cnt = 0 To stnum
            j = 0
            ' Each cvalue entry is split on commas. Its first field fills column 0 and the next
            ' two index array variables, so "5,1,0" with str {_, "3", "x", "2"} gives 5, then
            ' x(1,0) or scalar x, then 2.
            s = cvalue(cnt).split(",")
            arr(cnt, j) = Val(s(0))
            For i = 2 To u
                j = j + 1
                If Var.ContainsKey(str(i)) Then
                    v = Var(str(i))
                    If IsArray(v) Then arr(cnt, j) = v(Int(s(1)), Int(s(2)))
                    If IsArray(v) = False Then arr(cnt, j) = v
                Else
                    arr(cnt, j) = Val(str(i))
                End If

            Next
        Next
        Return arr
    End Function

    Private Function iscondition(ByVal con, ByVal j, ByVal var, ByVal cvalue) As Boolean
        Dim conn As Byte
        Dim tmp
        Dim tmp1
        Dim code As String
        Dim c1 As Double
        Dim c2 As Double
        ' Two-character operators are tested first so that >= or <= is not split at its lone > or
        ' <; the operator becomes # for Split.
        If con Like "*>=*" Then
            con = con.Replace(">=", "#")
            conn = 0
        ElseIf con Like "*<=*" Then '<=
            con = con.Replace("<=", "#")
            conn = 1
        ElseIf con Like "*>*" Then ' >
            con = con.Replace(">", "#")
            conn = 2
        ElseIf con Like "*<*" Then ' <
            con = con.Replace("<", "#")
            conn = 3
        ElseIf con Like "*=*" Then ' =
            con = con.Replace("=", "#")
            conn = 4
        End If
        tmp = Split(con, "#")
        ' For con "x*2>=value", var "x", j 3 and cvalue 5, the left side becomes "3*2"; if
        ' GetResult gives 6, 6 >= 5 returns True.
        If tmp(0) = "value" Then
            c1 = cvalue
        Else
            code = tmp(0).Replace(var, j)
            If IsNumeric(code) Then ' 如果是数字
                c1 = code
            Else
                '再次推算求出具体值
                tmp1 = GetResult(code)
                ' A side that stays non-numeric makes the whole condition False.
                If IsNumeric(tmp1) Then
                    c1 = tmp1
                Else
                    Return False
                End If
            End If
        End If
        If tmp(1) = "value" Then
            c2 = cvalue
        Else
            code = tmp(1).Replace(var, j)
            If IsNumeric(code) Then
                c2 = code
            Else
                '再次推算求出具体值
                tmp1 = GetResult(code)
                If IsNumeric(tmp1) Then
                    c2 = tmp1
                Else
                    Return False
                End If
            End If
        End If
        Select Case conn
            Case 0
                If c1 >= c2 Then Return True
            Case 1
                If c1 <= c2 Then Return True
            Case 2
                If c1 > c2 Then Return True
            Case 3
                If c1 < c2 Then Return True
            Case 4
                If c1 = c2 Then Return True
        End Select
        Return False
    End Function

End Module
