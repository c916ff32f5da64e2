' Handles every click on the main form's toolbar by matching the clicked button's caption and
' rearranging which panels are shown, then calling helper routines of the same class. Most cases
' hide the image, constant, formula and registration panels and show the main panel with the
' result box and input buttons. The add-formula and add-constant cases hide the result box instead
' and show their own entry panel before initializing it. The two listing cases open the shared
' connection with OpenConn, read rows through an OleDb reader, join them into one text block for
' the result box and then call CloseConn.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms.Control
Imports System.Math
Partial Public Class formMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Cases match on e.Button.Text and there is no Case Else, so changing a button's caption makes
    ''' its click do nothing.
    ''' </summary>
    Private Sub Toolmain_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles Toolmain.ButtonClick
        '工具栏按钮事件
        Select Case e.Button.Text
            Case "保存结果"
                Call SaveResult()
            Case "显示结果"
                PnlReg.Visible = False
                PnlImg.Visible = False
                Pnladdconst.Visible = False
                PnlAddFunc.Visible = False
                PnlMain.Visible = True
                Rtxtresult.Visible = True
                Pnlinbut.Visible = True
                Call showhistory()
            Case "清空历史计算结果"
                ' clearhistory runs only when the user answers Yes; No leaves the history
                ' untouched.
                If MsgBox("真的要删除所有的历史计算结果吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Call clearhistory()
                End If
            Case "添加公式"
                PnlImg.Visible = False
                Rtxtresult.Visible = False
                Pnladdconst.Visible = False
                Pnlinbut.Visible = False
                PnlReg.Visible = False
                PnlMain.Visible = True
                PnlAddFunc.Visible = True
                Call init_addfunc()
            Case "查看自定义公式"
                PnlImg.Visible = False
                Pnladdconst.Visible = False
                PnlAddFunc.Visible = False
                PnlReg.Visible = False
                PnlMain.Visible = True
                Rtxtresult.Visible = True
                Pnlinbut.Visible = True
                ' OpenConn has to run before the command is built, because the command takes the
                ' shared conn field, which CloseConn closes after the text is assembled.
                Call OpenConn()
                Dim sql As String
                ' Kinds 140000 to 149999 count as user formulas. Newest entries are listed first.
                sql = "select title,funcname,func,funcparm from treeviewmenu where kind>=140000 and kind<150000 order by addtime desc"
                Dim cmd As System.Data.OleDb.OleDbCommand
                cmd = New System.Data.OleDb.OleDbCommand(sql, conn)
                Dim reader As System.Data.OleDb.OleDbDataReader
                reader = cmd.ExecuteReader
                ' allfunc starts as Nothing; with no matching rows it stays Nothing and the result
                ' box ends up with no text.
                Dim allfunc As String
                Do While reader.Read()
                    ' Each record adds four labelled lines: title, identifier, parameter list and
                    ' formula. The extra vbCrLf after the formula leaves a blank line between
                    ' records, so two rows give ten lines.
                    allfunc = allfunc & "公式名称:" & reader.Item("title") & vbCrLf
                    allfunc = allfunc & "公式标识:" & reader.Item("funcname") & vbCrLf
                    allfunc = allfunc & "参数列表:" & reader.Item("funcparm") & vbCrLf
                    allfunc = allfunc & "计算公式:" & reader.Item("func") & vbCrLf & vbCrLf
                Loop
                Rtxtresult.Text = allfunc
                Call CloseConn()
                reader = Nothing
            Case "函数图像"
                PnlMain.Visible = False
                PnlImg.Visible = True
                Call clearimg()
            Case "添加常量"
                PnlImg.Visible = False
                PnlAddFunc.Visible = False
                Rtxtresult.Visible = False
                Pnlinbut.Visible = False

                PnlReg.Visible = False
                PnlMain.Visible = True
                Pnladdconst.Visible = True
                Call init_addconst()
            Case "查看常量表"
                PnlImg.Visible = False
                Pnladdconst.Visible = False
                PnlAddFunc.Visible = False
                PnlReg.Visible = False
                Pnlinbut.Visible = True
                PnlMain.Visible = True
                Rtxtresult.Visible = True
                Call OpenConn()
                Dim sql As String
                ' Constants are rows of var whose kind is from 1500 to 1599, newest first. Each
                ' one becomes three labelled lines followed by a blank separator line.
                sql = "select title,varname,varvalue from var where kind>=1500 and kind<1600 order by addtime desc"
                Dim cmd As System.Data.OleDb.OleDbCommand
                cmd = New System.Data.OleDb.OleDbCommand(sql, conn)
                Dim reader As System.Data.OleDb.OleDbDataReader
                reader = cmd.ExecuteReader
                Dim allconst As String
                Do While reader.Read()
                    allconst = allconst & "常量名称:" & reader.Item("title") & vbCrLf
                    allconst = allconst & "常量标识:" & reader.Item("varname") & vbCrLf
                    allconst = allconst & "常量数值:" & reader.Item("varvalue") & vbCrLf & vbCrLf
                Loop
                Rtxtresult.Text = allconst
                Call CloseConn()
                reader = Nothing
            Case "返回运算"
                PnlImg.Visible = False
                Pnladdconst.Visible = False
                PnlAddFunc.Visible = False
                PnlReg.Visible = False
                PnlMain.Visible = True
                Rtxtresult.Visible = True
                Pnlinbut.Visible = True
            Case "清空显示结果"
                PnlImg.Visible = False
                Pnladdconst.Visible = False
                PnlAddFunc.Visible = False
                PnlReg.Visible = False
                PnlMain.Visible = True
                Rtxtresult.Visible = True
                Pnlinbut.Visible = True
                ' The stored result in Moddata is reset as well as the visible text.
                Moddata.result = ""
                Rtxtresult.Text = ""
            Case "清空所有变量"
                PnlImg.Visible = False
                PnlReg.Visible = False
                PnlMain.Visible = True
                ' delallvar is called only while the variable string is non-empty; otherwise a
                ' message box says there are no variables left.
                If variable <> "" Then
                    Call delallvar()
                Else
                    MsgBox("系统中已无变量！！！")
                End If
            Case "关于帮助"
                Dim fhelp As String
                ' The page lies beside the program. The file opens in the program associated with
                ' .htm files.
                fhelp = System.IO.Path.Combine(Application.StartupPath, "安装使用说明.htm")
                System.Diagnostics.Process.Start(fhelp)
            Case "返回显示结果"
                ' showresult is called before the panels are switched. The show-results case, by
                ' contrast, switches panels first and then calls showhistory.
                showresult()
                PnlImg.Visible = False
                Pnladdconst.Visible = False
                PnlAddFunc.Visible = False
                PnlReg.Visible = False
                PnlMain.Visible = True
                Rtxtresult.Visible = True
                Pnlinbut.Visible = True
            Case "注册"
                PnlImg.Visible = False
                Pnladdconst.Visible = False
                PnlAddFunc.Visible = False
                Rtxtresult.Visible = True
                Pnlinbut.Visible = True
                ' BtnReg is disabled on every visit to this panel, and nothing in this handler
                ' enables it again.
                BtnReg.Enabled = False
                PnlMain.Visible = True
                PnlReg.Visible = True
                ' When IsReg is 1, the button caption changes, TxtReg2 becomes read-only and
                ' usedays shows a thank-you text.
                If IsReg = 1 Then
                    BtnReg.Text = "产品已经注册为正式版本了!"
                    TxtReg2.ReadOnly = True
                    usedays.Text = "非常感谢你支持国产软件事业！"
                End If
        End Select
    End Sub
End Class
