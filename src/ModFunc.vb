' Aggregate statistics over two-dimensional arrays indexed from 0 in both dimensions: sums,
' powers, products, reciprocals and means, each walking every element row by row.
Imports System.Math

Module ModFunc
    Public Function Arr_Sqv_Sum(ByVal value As Object, Optional ByVal n As Byte = 2)
        Dim i As Integer, j As Integer, s As Integer
        Dim avg, sum
        Dim s1 As Integer
        sum = 0
        ' Subtracts the overall mean before raising to n, so n = 2 gives the sum of squared
        ' deviations: {1, 3} has mean 2 and gives 1 + 1 = 2.
        avg = Arr_Sum(value) / Arr_Num(value)
        s1 = UBound(value)
        s = UBound(value, 2)
        For i = 0 To s1
            For j = 0 To s
                sum = sum + ((value(i, j) - avg) ^ n)
            Next
        Next
        Arr_Sqv_Sum = sum
    End Function
    Public Function Arr_Dot(ByVal value)
        Dim i As Integer, j As Integer, s As Integer
        Dim s1 As Integer
        Dim sum
        ' Starts at 1, the identity for multiplication, so the result is the product of all
        ' elements.
        sum = 1
        s1 = UBound(value)
        s = UBound(value, 2)
        For i = 0 To s1
            For j = 0 To s
                sum = sum * value(i, j)
            Next
        Next
        Arr_Dot = sum
    End Function
    Public Function Arr_Re_Avg(ByVal value)
        Dim i As Integer, j As Integer, s As Integer
        Dim s1 As Integer, sum
        Dim e As Integer
        s1 = UBound(value)
        s = UBound(value, 2)
        sum = 0
        For i = 0 To s1
            For j = 0 To s
                sum = sum + (1 / value(i, j))
                e = e + 1
            Next
        Next
        ' Element count divided by the sum of reciprocals is the harmonic mean: {1, 2} gives 2 /
        ' 1.5, about 1.333.
        sum = e / sum
        Arr_Re_Avg = sum
    End Function
    Public Function Arr_Re_Sum(ByVal value)
        Dim i As Integer, j As Integer, s As Integer
        Dim s1 As Integer
        Dim sum
        sum = 0
        s1 = UBound(value)
        s = UBound(value, 2)
        For i = 0 To s1
            For j = 0 To s
                sum = sum + (1 / value(i, j))
            Next
        Next
        Arr_Re_Sum = sum
    End Function
    Public Function Arr_Re(ByVal value)
        Dim i As Integer, j As Integer, s As Integer
        Dim s1 As Integer
        Dim arr
        s1 = UBound(value)
        s = UBound(value, 2)
        ' Builds a new array with the same bounds holding each element's reciprocal; only arr is
        ' written.
        ReDim arr(s1, s)
        For i = 0 To s1
            For j = 0 To s
                arr(i, j) = 1 / value(i, j)
            Next
        Next
        Arr_Re = arr
    End Function
    Public Function Arr_Sum(ByVal value As Object, Optional ByVal n As Integer = 1)
        Dim i As Integer, j As Integer
        Dim s As Integer, s1 As Integer
        Dim sum
        sum = 0
        s1 = UBound(value)
        s = UBound(value, 2)
        For i = 0 To s1
            For j = 0 To s
                ' Raises each element to n before adding, so the default n = 1 is a plain sum and
                ' n = 2 a sum of squares; Arr_Sqv_Sum relies on the plain sum for its mean.
                sum = sum + (value(i, j) ^ n)
            Next
        Next
        Arr_Sum = sum
    End Function
    ''' <summary>
    ''' Multiplies the two dimension lengths, so a 2 by 3 array gives 6.
    ''' </summary>
    Public Function Arr_Num(ByVal value) As Integer
        Dim s As Integer, s2 As Integer
        s = UBound(value) + 1
        s2 = UBound(value, 2) + 1
        Arr_Num = s * s2
    End Function
End Module
