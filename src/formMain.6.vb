Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Partial Public Class formMain
	Inherits System.Windows.Forms.Form
#Region "窗体设计器生成的代码"

#End Region
    
End Class
