' Shared module state: formatresult looks up Var entries by name, each a scalar or a
' two-dimensional array.
Imports System.Math


Module Moddata
    Public Var As New System.Collections.Hashtable '用于储存变量和函数
    Public result As String    '用于显示结果
    Public SysVar As New System.Collections.Hashtable '用于系统变量,程序不可更改
    Public func(1, 0) As String '自定义函数栏
    Public newfunc(2, 0) As String '临时自定义函数存储栏
    Public Round As Byte
    Public HowMany As Byte
End Module
