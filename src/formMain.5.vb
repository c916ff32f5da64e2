Imports System.Data.oledb
Imports System.Math
Imports System.Text.RegularExpressions   '正则表达式（通配字符）
Imports Microsoft.Win32 '调用注册表INI类
Imports System.Management
Imports System.Drawing.Printing '0704

Partial Public Class formMain
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

#End Region
    '------------定义控件


End Class
