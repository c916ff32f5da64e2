Partial Public Class formMain
    Inherits System.Windows.Forms.Form
#Region "窗体控件"
#End Region
End Class
