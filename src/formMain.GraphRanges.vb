' Recomputes the suggested x-axis plotting range in TxtXS and TxtXE whenever the A or B parameter
' text changes, based on the function kind currently selected in Cmbfuncimgkind. Each branch
' places a fixed-width window around a point derived from the parameters: A for the distribution
' kinds, the vertex -B/(2A) for the quadratic, and C/B or -C/B for the trigonometric, inverse and
' hyperbolic kinds. Both handlers carry the same formulas, so a changed range must be edited in
' both to keep them agreeing. Parameters are read with Val, so empty or non-numeric text counts as
' 0, and each Double result is converted to text on assignment.
Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every edit of A, so partial input such as "-" reads as 0 until the next keystroke.
    ''' For the normal distribution the window is A±5: with A=2 the range becomes -3 to 7.
    ''' </summary>
    Private Sub TxtA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtA.TextChanged
        Dim ss As String = Cmbfuncimgkind.Text
        If ss = "正态分布" Then
            TxtXS.Text = -5 + Val(TxtA.Text)
            TxtXE.Text = 5 + Val(TxtA.Text)

        ElseIf ss = "伽玛分布" Then
            ' The gamma range always starts at 0 and reaches 5+A, so A=3 gives 0 to 8.
            TxtXS.Text = 0
            TxtXE.Text = 5 + Val(TxtA.Text)

        ElseIf ss = "对数正态分布" Then
            TxtXS.Text = 0
            ' The log-normal upper end uses A doubled, so A=1.5 gives 0 to 8.
            TxtXE.Text = 5 + Val(TxtA.Text) * 2

        ElseIf ss = "二次函数" Then
            ' The window is ±5 around the vertex -B/(2A). With A=1 and B=4 the vertex is -2,
            ' giving -7 to 3.
            TxtXS.Text = -Val(TxtB.Text) / (2 * Val(TxtA.Text)) - 5
            TxtXE.Text = 5 - Val(TxtB.Text) / (2 * Val(TxtA.Text))

        ElseIf ss = "正弦函数" Then
            ' The sine and cosine windows extend 2*3.14 on each side of C/B. With B=2 and C=4 the
            ' center is 2, giving about -4.28 to 8.28.
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 2 * 3.14
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 2 * 3.14

        ElseIf ss = "余弦函数" Then
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 2 * 3.14
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 2 * 3.14

        ElseIf ss = "正切函数" Then
            ' The tangent window is only ±1.5 around C/B, narrower than the sine window.
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 3 / 2
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 3 / 2

        ElseIf ss = "余切函数" Then
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 3
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 3
        ElseIf ss = "正割函数" Then
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 6
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 6

        ElseIf ss = "余割函数" Then
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 6
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 6
        ElseIf ss = "反正弦函数" Then
            ' The inverse and hyperbolic kinds center on -C/B, the opposite sign from the
            ' trigonometric kinds above. With B=2 and C=4 the center is -2, so the arcsine range
            ' is -3 to -1.
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 1
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 1
        ElseIf ss = "反余弦函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 1
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 1
        ElseIf ss = "反正切函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 3
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 3
        ElseIf ss = "反余切函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 5
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 5
        ElseIf ss = "双曲正弦函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 2
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 2
        ElseIf ss = "双曲余弦函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 2
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 2
        ElseIf ss = "双曲正切函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 4
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 4
        ElseIf ss = "反双曲正弦函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 4
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 4
        ElseIf ss = "反双曲余弦函数" Then
            ' This range starts at -C/B itself and extends only upward, by 4.
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text)
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 4
        ElseIf ss = "反双曲正切函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 1
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 1
        End If
    End Sub

    ''' <summary>
    ''' Mirrors TxtA_TextChanged branch for branch, so editing B refreshes the range too. B only
    ''' affects the quadratic, trigonometric, inverse and hyperbolic kinds, since the three
    ''' distributions read A alone.
    ''' </summary>
    Private Sub TxtB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtB.TextChanged
        Dim ss As String = Cmbfuncimgkind.Text
        If ss = "正态分布" Then
            TxtXS.Text = -5 + Val(TxtA.Text)
            TxtXE.Text = 5 + Val(TxtA.Text)

        ElseIf ss = "伽玛分布" Then
            TxtXS.Text = 0
            TxtXE.Text = 5 + Val(TxtA.Text)

        ElseIf ss = "对数正态分布" Then
            TxtXS.Text = 0
            TxtXE.Text = 5 + Val(TxtA.Text) * 2

        ElseIf ss = "二次函数" Then
            ' Gives the same value as the quadratic start in TxtA_TextChanged, with the terms in a
            ' different order.
            TxtXS.Text = -5 - Val(TxtB.Text) / (2 * Val(TxtA.Text))
            TxtXE.Text = 5 - Val(TxtB.Text) / (2 * Val(TxtA.Text))

        ElseIf ss = "正弦函数" Then
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 2 * 3.14
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 2 * 3.14

        ElseIf ss = "余弦函数" Then
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 2 * 3.14
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 2 * 3.14

        ElseIf ss = "正切函数" Then
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 3 / 2
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 3 / 2

        ElseIf ss = "余切函数" Then
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 3
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 3
        ElseIf ss = "正割函数" Then
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 6
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 6

        ElseIf ss = "余割函数" Then
            TxtXS.Text = Val(TxtC.Text) / Val(TxtB.Text) - 6
            TxtXE.Text = Val(TxtC.Text) / Val(TxtB.Text) + 6
        ElseIf ss = "反正弦函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 1
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 1
        ElseIf ss = "反余弦函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 1
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 1
        ElseIf ss = "反正切函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 3
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 3
        ElseIf ss = "反余切函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 5
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 5
        ElseIf ss = "双曲正弦函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 2
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 2
        ElseIf ss = "双曲余弦函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 2
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 2
        ElseIf ss = "双曲正切函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 4
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 4
        ElseIf ss = "反双曲正弦函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 4
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 4
        ElseIf ss = "反双曲余弦函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text)
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 4
        ElseIf ss = "反双曲正切函数" Then
            TxtXS.Text = -Val(TxtC.Text) / Val(TxtB.Text) - 1
            ' If the selected kind matches none of the branches, both range boxes keep their
            ' previous text.
            TxtXE.Text = -Val(TxtC.Text) / Val(TxtB.Text) + 1
        End If
    End Sub

End Class
