' Runs a new instance of this form as the entry point on an STA thread, and frees the form's
' component container when it is disposed.
Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    Private ishelp As Boolean = True
    Private done As New System.Collections.ArrayList()
    Private VarConst(1, 0) As Object

    <System.STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New formMain())
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is freed only when disposing is True, not on the finalizer path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
