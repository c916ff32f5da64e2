' Turns one line of calculator input into an action and appends what it yields to the shared
' result text. Input is first normalised to a form where commas separate values and semicolons
' separate rows. It is then sent to equation solving, deletion, differentiation or forecasting for
' "->" commands, and otherwise to evaluation or variable assignment. After any handled command,
' ShowReg, showresult and SaveResultTemp run in that order. The file also formats two-dimensional
' arrays as aligned text and lays out the form's panels on resize.
Imports System
Imports System.Math
Imports System.text
Imports System.Windows.Forms
Imports System.Drawing
Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    Private Sub dodata(ByVal value As String) '把字符传转化为变量
        showStatus("状态提示>>>正在处理输入的数据或表达式......")
        Dim allOperators As String = "&,+,-,*,/,^,~,!,|,[t],[r]"
        Dim operators As Object, i As Integer
        Dim hasOperator As Boolean = False
        Dim a, d, v
        ' Semicolons and line breaks become double spaces, longer runs shrink to two, and each
        ' remaining double space becomes a row separator, so "1 2;3 4" becomes "1 2;3 4" again
        ' with any line break turned into ";".
        value = value.Replace(";", "  ")
        value = value.Replace(vbCrLf, "  ")
        value = value.Replace("    ", "  ")
        value = value.Replace("   ", "  ")
        value = value.Trim
        value = value.Replace("  ", ";")
        ' Commas turn into spaces so mixed separators collapse before single spaces become commas:
        ' "1, 2" goes to "1  2", then "1 2", then "1,2".
        value = value.Replace(",", " ")


        value = value.Replace("   ", " ")
        value = value.Replace("  ", " ")
        value = value.Trim
        value = value.Replace(" ", ",")
        Dim command As Object
        ' For "->" commands the left side picks the action and the right side holds its arguments;
        ' "del" and "diff" match only as the whole left side, because the patterns have no
        ' wildcards.
        If value Like "*->*" Then '求解方程组
            command = Split(value, "->")
            If command(0) Like "*f(*)*" Then
                equation(command(1), command(0)) '解方程
            ElseIf command(0) Like "del" Then
                removevar(command(1))
            ElseIf command(0) Like "diff" Then
                diff(command(1))
            Else
                ' With one argument Forecast gets just it; with two or more it gets the second
                ' before the first, and any further ones are ignored.
                v = Split(command(1), ",")
                If UBound(v) = 0 Then
                    Forecast(command(0), v(0))
                Else
                    Forecast(command(0), v(1), v(0))
                End If
            End If
        Else
            ' Only the text before the first "{" is checked for "=", so "=" inside braces does not
            ' make an assignment. Two or more "=" leave the sub early, without refreshing the
            ' display.
            a = value.Split("{")
            d = a(0).Split("=")
            operators = Split(allOperators, ",")
            Select Case (UBound(d))
                Case 0
                    For i = 0 To UBound(operators)
                        ' IndexOf makes each entry, including "[t]" and "[r]", a literal substring
                        ' test rather than a pattern.
                        If value.IndexOf(operators(i)) > -1 Then
                            hasOperator = True
                            Exit For
                        End If
                    Next
                    If hasOperator = True Then '如果有关键字，就进行计算
                        v = GetResult(value)
                        If IsArray(v) Then
                            result &= vbCrLf & value & "　=　" & vbCrLf & MatrixToString(v)
                        Else
                            result &= vbCrLf & value & "　=　" & v
                        End If
                    Else
                        If value Like "*[,;]*" Then
                            v = GetResult(value)
                            If IsArray(v) Then
                                result &= vbCrLf & value & "　=　" & vbCrLf & MatrixToString(v)
                            Else
                                result &= vbCrLf & value & "　=　" & v
                            End If
                        Else
                            ' "clear" empties the result text only here, when the input has no
                            ' operator and no "," or ";"; every other path evaluates it the same
                            ' way through GetResult.
                            Select Case value
                                Case "clear"
                                    result = ""
                                Case Else
                                    v = GetResult(value)
                                    If IsArray(v) Then
                                        result &= vbCrLf & value & "　=　" & vbCrLf & MatrixToString(v)
                                    Else
                                        result &= vbCrLf & value & "　=　" & v
                                    End If
                            End Select
                        End If
                    End If
                Case 1
                    ' An assignment of exactly "00", as in "x=00", deletes the variable instead of
                    ' storing a value.
                    If d(1) = "00" Then
                        removevar(d(0))
                    Else
                        ' The right side is taken again from the full input so any "{...}" part
                        ' cut off at the first "{" is kept.
                        d(1) = value.Substring(value.IndexOf("=") + 1)
                        v = GetResult(d(1))
                        If IsArray(v) Then
                            ' Re-assigning replaces the entry. Padding the list with spaces means
                            ' only the whole name is removed, not names that contain it, and
                            ' prepending keeps the newest variable first.
                            If Var.ContainsKey(d(0)) Then
                                Var.Remove(d(0))
                                variable = (" " & variable & " ").Replace(" " & d(0) & " ", " ")
                            End If
                            variable = d(0) & " " & variable
                            Var.Add(d(0), v)
                            result &= vbCrLf & d(0) & "=" & vbCrLf & MatrixToString(v)
                            addvar(d(0), MatrixToString(v))
                        Else
                            ' A scalar result must be numeric to be stored; otherwise a failure
                            ' message is appended and any old value is left as it was.
                            If IsNumeric(v) Then
                                If Var.ContainsKey(d(0)) Then
                                    Var.Remove(d(0))
                                    variable = (" " & variable & " ").Replace(" " & d(0) & " ", " ")
                                End If
                                variable = d(0) & " " & variable
                                Var.Add(d(0), v)
                                result &= vbCrLf & d(0) & "=" & v

                                addvar(d(0), v)
                            Else
                                result &= vbCrLf & "创建变量　" & d(0) & "…………失败！！！" & "原因：给此变量付予了非法值"
                            End If

                        End If

                    End If
                Case Else
                    Exit Sub
            End Select
        End If
        ShowReg()
        showresult()
        SaveResultTemp()
    End Sub

    ''' <summary>
    ''' Focus goes to the result box so ScrollToCaret takes effect, then returns to the input box
    ''' for the next entry.
    ''' </summary>
    Private Sub showresult() '显示结果
        Rtxtresult.BackColor = Color.White
        Rtxtresult.ForeColor = Color.Black
        Rtxtresult.Text = result
        Rtxtresult.AppendText("")
        Rtxtresult.Focus()
        Rtxtresult.ScrollToCaret()
        txtInbut.Focus()
        showStatus("状态提示>>>数据处理完成，显示结果！")
    End Sub

    ''' <summary>
    ''' The label sits at x 8, at a y equal to the result box's height, with a fixed width and
    ''' auto-sizing off.
    ''' </summary>
    Private Sub showErr(ByVal value As String, ByVal cr As Color) '显示错误信息
        Lblhelp.Width = 168
        Lblhelp.Visible = True
        Lblhelp.AutoSize = False
        Lblhelp.ForeColor = cr
        Lblhelp.Location = New Point(8, Rtxtresult.Height)
        Lblhelp.Text = value

    End Sub

    ''' <summary>
    ''' The status bar shows one line, so line breaks become double spaces.
    ''' </summary>
    Private Sub showStatus(ByVal value As String) '显示状态栏
        Sp1.Text = value.Replace(vbCrLf, "  ")
    End Sub

    ''' <summary>
    ''' Non-arrays are returned unchanged; arrays are read as two-dimensional. A first pass finds
    ''' the widest cell text, and a second pads every cell to that width plus 3 and trims each row.
    ''' Cells 1 and 25 give width 5, so the row reads "1    25". Empty cells print as 0.
    ''' </summary>
    Private Function MatrixToString(ByVal value) As String
        Dim i, l, n, maxLen As Integer
        Dim b As Object
        Dim result As String

        If Not IsArray(value) Then Return value
        Dim c As Integer
        c = UBound(value, 1)
        l = UBound(value, 2)
        For i = 0 To c
            For n = 0 To l
                b = CStr(value(i, n))
                If maxLen < Len(b) Then maxLen = Len(b)
            Next
        Next

        For i = 0 To c
            For n = 0 To l
                b = value(i, n)
                If b = Nothing Then
                    result &= CStr(0).PadRight(maxLen + 3, " ")
                Else
                    result &= CStr(b).PadRight(maxLen + 3, " ")
                End If
            Next
            result = result.Trim & vbCrLf
        Next
        Return result
    End Function


    ''' <summary>
    ''' The window is held to at least 680 by 500, and the status text gets the width left after the
    ''' other status items.
    ''' </summary>
    Private Sub formMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.Width < 680 Then Me.Width = 680
        If Me.Height < 500 Then Me.Height = 500
        If Me.Width > 300 Then Sp1.Width = Me.Width - SpCvar.Width - sptime.Width - count.Width - 8

        PnlMain.Height = Me.Height - 96
        PnlMain.Width = Me.Width
        ' The result box and input panel stack to the right of Tv1, and the result box takes
        ' whatever height the input panel leaves.
        Rtxtresult.Height = PnlMain.Height - Pnlinbut.Height
        Rtxtresult.Width = PnlMain.Width - Tv1.Width - 9
        Pnlinbut.Width = PnlMain.Width - Tv1.Width - 9
        txtInbut.Width = Pnlinbut.Width - Labin.Width - Btn.Width - 2

        PnlAddFunc.Width = Rtxtresult.Width
        PnlAddFunc.Height = Tv1.Height - 2
        Pnladdconst.Width = Rtxtresult.Width
        Pnladdconst.Height = Tv1.Height - 2
        Pnladdconst.Location = New Point(Tv1.Width, 2)
        PnlAddFunc.Location = New Point(Tv1.Width, 2)
        Rtxtresult.Location = New Point(Tv1.Width, 0)
        Pnlinbut.Location = New Point(Tv1.Width, Rtxtresult.Height)
        PnlMain.Location = New Point(0, 42)
        PnlReg.Location = New Point((Me.Width / 2) - (PnlReg.Width / 2), (Me.Height / 2) - (PnlReg.Height / 2))

        ' The input panel's buttons are pinned to its right edge in fixed rows at y 0, 23 and 48.
        Btn.Location = New Point(Pnlinbut.Width - Btn.Width - 2, 48)
        delvar.Location = New Point(Pnlinbut.Width - delvar.Width - 2, 23)
        del1.Location = New Point(Pnlinbut.Width - delvar.Width - del1.Width - 1, 23)
        back.Location = New Point(Pnlinbut.Width - back.Width - 2, 0)
        fore.Location = New Point(Pnlinbut.Width - fore.Width - back.Width - 1, 0)

        PnlImg.Width = PnlMain.Width
        PnlImg.Height = PnlMain.Height
        ' GBdeop fills the height left under GBana and GBfunckind, and its list shrinks so Btndeop
        ' stays directly below it.
        GBdeop.Height = PnlImg.Height - GBana.Height - GBfunckind.Height - 7
        ClbDeop.Height = GBdeop.Height - Btndeop.Height - CmbDeop.Height - 18
        Btndeop.Location = New Point(8, ClbDeop.Height + ClbDeop.Location.Y)
        Pic.Width = Me.Width - GBfunckind.Width - 8
        Pic.Height = Tv1.Height - GBchangeImg.Height
        GBchangeImg.Width = Pic.Width
        Pic.Location = New Point(GBfunckind.Width, 0)
        GBchangeImg.Location = New Point(GBfunckind.Width, Pic.Height)

        PnlImg.Location = New Point(0, 42)
        GBdeop.Location = New Point(0, GBana.Location.Y + GBana.Height)
        ' clearimg runs only while the image panel is showing, after its size has been recomputed.
        If PnlImg.Visible Then clearimg()
    End Sub

End Class
