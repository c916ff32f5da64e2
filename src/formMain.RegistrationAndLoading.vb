' Handles the main form's licence registration, its trial-period counting and its start-up
' loading. A reversible text encoder (md5) links the machine code from getregsn, the 25-character
' registration code and a 50-character trial record, which is kept in two files: one under the
' system directory and one under dll. CheckReg sets IsReg and days, and ShowReg reads them. On
' load, the tree menu, function tables and constants are read from an OLE DB database through the
' shared conn field; each loader opens conn, reads, then closes it.
Imports System.IO
Imports System.Data.OleDb
Imports System.Management
Imports System.Text

Partial Public Class formMain
    Inherits System.Windows.Forms.Form

#Region "局部变量"
    '自定义变量计数器，每输入一个自定义变量该值加1
    '注册标记 方案： = 1 表示已注册 =0 表示未注册-测试版 =2　表示试用版 =3 表示已过试用期
    '到期时间
    '定义数据库连接对象

#End Region

#Region "局部过程"

    ''' <summary>
    ''' Opens the shared conn on the Jet database file under the relative dll folder; every caller
    ''' pairs this with CloseConn after its readers are closed.
    ''' </summary>
    Private Sub OpenConn()
        conn = New OleDbConnection("provider=Microsoft.Jet.OLEDB.4.0;Data Source=dll\func.dll")
        conn.Open()
    End Sub
    Private Sub CloseConn()
        conn.Close()
        conn = Nothing
    End Sub

    ''' <summary>
    ''' Gives live feedback on the entered code. Only a 25-character code is decoded and compared
    ''' with the machine code in TxtReg1. A 25-character code that does not match leaves the button
    ''' as the previous keystroke left it, which is disabled with the error text.
    ''' </summary>
    Private Sub Txtreg2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtReg2.TextChanged
        Dim nLen As Byte
        nLen = Len(TxtReg2.Text)
        Select Case nLen
            Case 0
                BtnReg.ForeColor = System.Drawing.Color.Black
                BtnReg.Text = "请输入产品注册码"
                BtnReg.Enabled = False
            Case 25
                If md5(TxtReg2.Text.Trim) = TxtReg1.Text Then
                    BtnReg.ForeColor = System.Drawing.Color.Green
                    TxtReg2.ForeColor = System.Drawing.Color.Green
                    BtnReg.Text = "注册码正确,可以注册了!"
                    BtnReg.Enabled = True
                End If
            Case Else
                BtnReg.Text = "注册码错误,请重新检查!"
                BtnReg.ForeColor = System.Drawing.Color.Red
                BtnReg.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Runs only once the text handler has enabled the button. It replaces dll/sys.dat with the
    ''' code, copies the same code into the system-directory file, and marks the program registered
    ''' for this session.
    ''' </summary>
    Private Sub BtnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReg.Click
        If File.Exists("dll/sys.dat") Then
            File.Delete("dll/sys.dat")
        End If
        Dim data_file As New FileInfo("dll/sys.dat")
        Dim reg_text_write As StreamWriter
        reg_text_write = data_file.CreateText()
        reg_text_write.Write(TxtReg2.Text)
        reg_text_write.Flush()
        reg_text_write.Close()
        reg_text_write = Nothing
        data_file = Nothing
        Call writeTxtReg(TxtReg2.Text)
        IsReg = 1
        MsgBox("注册成功!")
        PnlReg.Visible = False
    End Sub
    ''' <summary>
    ''' Works out IsReg and days. The system-directory file is checked first. A 25-character line
    ''' there counts as registered without being compared with the machine code. A 50-character line
    ''' is kept as the trial record, and any other length starts a new trial. If that file is
    ''' absent, dll/sys.dat is used, and its code must match the machine code.
    ''' </summary>
    Private Sub CheckReg()
        Dim filename As String
        Dim regstatus As Object
        Dim regcode, mustregcode As String
        Dim regdate, regday As Date
        filename = Environment.SystemDirectory 'Windows\System32目录
        filename = filename & "/mathreg.dat"
        If File.Exists(filename) Then
            Dim filestream As FileStream = File.OpenRead(filename)
            Dim streamreader As New System.IO.StreamReader(filestream, _
                 System.Text.Encoding.Default)
            regstatus = streamreader.ReadLine
            streamreader.Close()
            filestream.Close()
            streamreader = Nothing
            filestream = Nothing
            Select Case Len(regstatus)
                Case 25 '已经注册
                    IsReg = 1
                    TxtReg1.Text = md5(regstatus)
                    TxtReg2.Text = regstatus
                    Exit Sub
                ' A 50-character value falls through unchanged to the trial calculation below.
                Case 50
                Case Else '试用期
                    regstatus = md5(Date.Today) & md5(Date.Today)
            End Select
        Else
            If File.Exists("dll/sys.dat") Then
                Dim filestream2 As FileStream = File.OpenRead("dll/sys.dat")
                Dim streamreader2 As New System.IO.StreamReader(filestream2, _
                     System.Text.Encoding.Default)
                regstatus = streamreader2.ReadLine
                streamreader2.Close()
                filestream2.Close()
                streamreader2 = Nothing
                filestream2 = Nothing
                Select Case Len(regstatus)
                    Case 25 '认为是注册码
                        regcode = md5(regstatus)
                        mustregcode = getregsn()
                        If regcode = mustregcode Then
                            IsReg = 1
                            TxtReg1.Text = mustregcode
                            TxtReg2.Text = regstatus
                            Call writeTxtReg(regstatus)
                            Exit Sub
                        Else
                            TxtReg1.Text = mustregcode
                            regstatus = md5(Date.Today) & md5(Date.Today)
                            '删除注册文件
                            File.Delete("dll/sys.dat")

                        End If
                    Case Else '认为试用期
                        regstatus = md5(Date.Today) & md5(Date.Today)
                End Select
            Else
                regstatus = md5(Date.Today) & md5(Date.Today)
            End If
        End If
        ' The trial record holds two encoded dates of 25 characters each: the first day of use,
        ' then the last day seen. For example, first seen 9 days before the last day seen, and
        ' today 2 days after it: days = 9 + 2 = 11, the record's second half becomes today, and 19
        ' days remain.
        If IsReg <> 1 Then
            mustregcode = getregsn()
            TxtReg1.Text = mustregcode
            regdate = md5(regstatus.substring(0, 25))
            regday = md5(regstatus.substring(25, 25))
            days = DateDiff(DateInterval.Day, regdate, regday)
            If DateDiff(DateInterval.Day, regday, Date.Today) >= 0 Then
                days = days + DateDiff(DateInterval.Day, regday, Date.Today)
                regstatus = regstatus.substring(0, 25) & md5(Date.Today)
                writeTxtReg(regstatus)
            Else
                days = 31 + DateDiff(DateInterval.Day, Date.Today, regday)
            End If
            If days > 30 OrElse days < 0 Then
                IsReg = 3
                usedays.Text = "你已使用" & days & "天了！请你注册后再使用！"
            Else
                IsReg = 2
                usedays.Text = "你已使用" & days & "天了！试用期还有" & 30 - days & "天"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Overwrites the system-directory file with value. It holds either a registration code or a
    ''' 50-character trial record.
    ''' </summary>
    Private Sub writeTxtReg(ByVal value As String)
        Dim filename As String
        filename = Environment.SystemDirectory 'Windows\System32目录
        filename = filename & "/mathreg.dat"
        If File.Exists(filename) Then
            File.Delete(filename)
        End If
        Dim data_file As New FileInfo(filename)
        Dim mathreg_text_write As StreamWriter
        mathreg_text_write = data_file.CreateText()
        mathreg_text_write.Write(value)
        mathreg_text_write.Flush()
        mathreg_text_write.Close()
        mathreg_text_write = Nothing
        data_file = Nothing
    End Sub
    ''' <summary>
    ''' Only the expired state (3) shows the reminder; the other states show nothing.
    ''' </summary>
    Private Sub ShowReg()
        '已过试用期
        Select Case IsReg
            Case 3
                MsgBox("您已使用本软件　" & days & "　天了，如果您觉得本软件对你的学习和工作有所帮助或你喜欢它并想长期使用，请您注册为正式版本!享受终身免费升级和技术支持服务!再次感谢您的支持！", MsgBoxStyle.DefaultButton1, "友好注册提示")

        End Select
    End Sub

    ''' <summary>
    ''' Builds the machine code from the ProcessorId of the last Win32_Processor instance returned
    ''' by WMI. It is always 10 characters: longer IDs keep their last 10, and shorter ones are
    ''' right-padded with "0".
    ''' </summary>
    Private Function getregsn() As String
        Dim objWMIService, objItem, colItems
        Dim sn As String
        Dim re As Byte
        objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}")
        colItems = objWMIService.InstancesOf("Win32_Processor")
        For Each objItem In colItems
            sn = objItem.ProcessorId
        Next
        re = Len(sn)
        If re > 10 Then
            sn = sn.Substring(re - 10, 10)
        ElseIf re < 10 Then
            sn = sn.PadRight(10, "0")
        End If
        Return sn
    End Function

    ''' <summary>
    ''' A reversible encoder and decoder, not a hash; the input length picks the direction. Text of
    ''' 10 characters or fewer is encoded into 25 characters, 25 characters are decoded, and any
    ''' other length comes back unchanged. Every random character comes from rndnum's allowed set,
    ''' and values of 22 or less are stored plus 100, so the output stays printable.
    ''' </summary>
    Public Function md5(ByVal txt As String) As String
        Dim pos, charCode As Short
        Dim code(1) As Short '两位数字代码
        Dim delta, hideNum As Short
        Dim result As String
        Dim ch As String
        Dim nLen As Short
        Dim st As Short
        Dim lst As Short
        nLen = Len(txt)
        '在字符串txt中增加5位字符作为MD5
        If nLen <= 10 Then
            hideNum = rndnum() '随机生成数字字符
            If hideNum <= 22 Then
                hideNum = hideNum + 100
            End If
            ' The first character is a random marker whose parity picks addition or subtraction.
            ' The second character stores the input length plus 100.
            result = Chr(hideNum) & Chr(nLen + 100)
            If hideNum Mod 2 = 0 Then '如果隐藏数字字符hideNum为偶数，则字符后面接字符串长度nLen
                For pos = 1 To nLen
                    ch = Mid(txt, pos, 1)
                    charCode = Asc(ch)
                    ' Each printable character becomes a pair (delta, lst) with lst = delta +
                    ' code. For example, 'A' (65) with delta 10 gives lst 75, stored as 'n' (110)
                    ' and 'K'. Characters outside 33–126 are copied as they are.
                    If charCode > 32 And charCode < 127 Then
                        If charCode > 99 Then
                            charCode = charCode - 100
                        End If
                        Do
                            '产生随机增量字符
                            delta = rndnum()
                            lst = delta + charCode  '只有能在数字字符，英文字母字符，奇数小写字符和偶数小写字符中出现的数字
                            If lst >= 0 And lst <= 22 Or lst >= 48 And lst <= 57 Or _
                                lst >= 65 And lst <= 90 Or _
                                lst >= 97 And lst <= 99 Then
                                Exit Do
                            End If
                        Loop
                        If delta <= 22 Then
                            delta = delta + 100
                        End If
                        If lst <= 22 Then
                            lst = lst + 100
                        End If
                        result = result & Chr(delta) & Chr(lst)
                    Else
                        result = result & ch
                    End If
                Next
            Else
                '隐藏数字字符为奇数
                For pos = 1 To nLen
                    ch = Mid(txt, pos, 1)
                    charCode = Asc(ch)
                    If charCode > 32 And charCode < 127 Then
                        If charCode > 99 Then
                            charCode = charCode - 100
                        End If
                        Do
                            '产生随机数
                            delta = rndnum()
                            lst = delta - charCode  '只有能在数字字符，英文字母字符，奇数小写字符和偶数小写字符中出现的数字
                            If lst >= 0 And lst <= 22 Or lst >= 48 And lst <= 57 Or _
                                lst >= 65 And lst <= 90 Or _
                                lst >= 97 And lst <= 99 Then
                                Exit Do
                            End If
                        Loop
                        If delta <= 22 Then
                            delta = delta + 100
                        End If
                        If lst <= 22 Then
                            lst = lst + 100
                        End If
                        result = result & Chr(delta) & Chr(lst)
                    Else
                        result = result & ch
                    End If
                Next
            End If
            ' Pads with random allowed characters up to 25. At most 2 + 2×10 = 22 characters exist
            ' before padding, so padding always runs. The string is then reversed.
            For pos = 1 To 25 - Len(result)
                hideNum = rndnum() '随机生成数字字符
                If hideNum <= 22 Then
                    hideNum = hideNum + 100
                End If
                result = result & Chr(hideNum)
            Next
            Return StrReverse(result)
        ElseIf nLen = 25 Then
            '反转加密字符串，提高安全度
            txt = StrReverse(txt)
            ch = Mid(txt, 1, 1)
            hideNum = Asc(ch) 'MD5+长度的反转后长度的两位数字
            nLen = Asc(Mid(txt, 2, 1)) '字符长度的个位
            If nLen > 100 Then
                nLen = nLen - 100
            End If
            ' Characters with a negative Asc, such as double-byte characters, were copied as
            ' single characters when encoding, so each one takes one position fewer in the span.
            ' lst starts at 0 here.
            For pos = 1 To 25
                ch = Mid(txt, pos, 1)
                If Asc(ch) < 0 Then
                    lst = lst + 1 '统计汉字字符数
                End If
            Next
            nLen = nLen * 2 - lst '因加密时反转所以解密相同方向
            txt = Mid(txt, 3, nLen)
            nLen = Len(txt)
            st = 0
            If hideNum Mod 2 = 0 Then
                '如果隐藏数字字符hideNum为偶数，则字符后面接字符串长度nLen
                For pos = 1 To nLen
                    ch = Mid(txt, pos, 1)
                    charCode = Asc(ch)
                    If charCode > 32 And charCode < 127 Then
                        If charCode >= 100 Then
                            charCode = charCode - 100
                        End If
                        code(st) = charCode
                        If st = 1 Then
                            delta = code(1) - code(0)  '相邻字符之差
                            If delta <= 22 Then
                                delta = delta + 100
                            End If
                            result = result & Chr(delta)  '加上100，成为数字和大写字母小写字符的一部分
                            st = 0
                        Else
                            st = 1
                        End If
                    Else
                        result = result & ch
                    End If
                Next
            Else
                '隐藏数字字符hideNum为奇数
                For pos = 1 To nLen
                    ch = Mid(txt, pos, 1)
                    charCode = Asc(ch)
                    If charCode > 32 And charCode < 127 Then
                        If charCode >= 100 Then
                            charCode = charCode - 100
                        End If
                        code(st) = charCode
                        If st = 1 Then
                            delta = code(0) - code(1)  '相邻字符之差
                            If delta <= 22 Then
                                delta = delta + 100
                            End If
                            result = result & Chr(delta)  '加上100，成为数字和大写字母小写字符的一部分
                            st = 0
                        Else
                            st = 1
                        End If
                    Else
                        result = result & ch
                    End If
                Next
            End If
            Return result
        Else
            Return txt
        End If
    End Function
    ''' <summary>
    ''' Draws rounded values from 0 to 100 until one falls in 0–22, 48–57, 65–90 or 97–99. Reseeding
    ''' on each attempt uses the timer.
    ''' </summary>
    Private Function rndnum() As Short
        Do
            Randomize()               '初使化随机数生成器。
            rndnum = CSng(Rnd() * 100)        '得到在0至100之间的随机数。
            If rndnum >= 0 And rndnum <= 22 Or rndnum >= 48 And rndnum <= 57 Or _
                    rndnum >= 65 And rndnum <= 90 Or _
                    rndnum >= 97 And rndnum <= 99 Then
                Exit Do
            End If
        Loop
    End Function

    ''' <summary>
    ''' dll/result.dat existing means unsaved results. Answering No deletes it, so the question is
    ''' not asked again.
    ''' </summary>
    Private Sub formMain_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        If File.Exists("dll/result.dat") Then
            Dim ire As MsgBoxResult
            ire = MsgBox("结果还没保存！你要保存本次计算结果吗？", MsgBoxStyle.YesNo)
            If ire = MsgBoxResult.Yes Then
                Call SaveResult()
            Else
                File.Delete("dll/result.dat")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. showmenu builds the tree before SetConst adds constants under its nodes,
    ''' and CheckReg runs after the form is shown.
    ''' </summary>
    Private Sub formMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Show()
        Lblhelp.Visible = False
        PnlAddFunc.Visible = False
        Pnladdconst.Visible = False
        PnlReg.Visible = False
        PnlImg.Visible = False
        Rtxtresult.SelectionIndent = 10
        Rtxtresult.SelectionHangingIndent = 0
        Rtxtresult.SelectionRightIndent = 10
        Me.Width = 680
        Me.Height = 500
        ' Weekday counts Sunday as 1, so the image index alternates from day to day: Sunday gives
        ' 0 and Monday gives 1.
        url.ImageIndex = (Weekday(Today, FirstDayOfWeek.Sunday) + 1) Mod 2
        showmenu()
        SetFunc()
        SetConst()
        SetVar()
        CheckResult()
        CheckReg()
        txtInbut.Focus()
    End Sub

    Private Sub showmenu()
        ' Clearing can raise AfterSelect, which opens and closes the connection itself.
        Tv1.Nodes.Clear()
        Call OpenConn()
        Dim sql As String
        ' Rows are ordered by kind, so parent nodes exist before their children. Kind digits
        ' encode the position. For example, 1203 goes under top node 12−10 = 2, and 120305 goes
        ' under that node's child 3.
        sql = "select title,kind from treeviewmenu where len(title)>0 order by kind"
        Dim comm As OleDbCommand = New OleDbCommand(sql, conn)
        Dim dr As OleDbDataReader = comm.ExecuteReader()
        Dim i As Integer, j As Integer, kind As Integer
        While dr.Read()
            kind = dr("kind")
            Select Case kind
                Case Is < 100
                    Tv1.Nodes.Add(dr("title"))
                Case Is < 10000
                    i = Val(CType(kind, String).Substring(0, 2)) - 10
                    Tv1.Nodes(i).Nodes.Add(dr("title"))
                Case Is < 1000000
                    i = Val(CType(kind, String).Substring(0, 2)) - 10
                    j = Val(CType(kind, String).Substring(2, 2))
                    Tv1.Nodes(i).Nodes.Item(j).Nodes.Add(dr("title"))
            End Select
        End While
        dr.Close()
        comm = Nothing
        Call CloseConn()
    End Sub
    ''' <summary>
    ''' Fills func (forename, doname pairs) ordered by lenname descending. It also fills newfunc
    ''' (doname, func, funcparm) for kinds 140000–149999, which sit under top node 4. ReDim Preserve
    ''' can grow only the last dimension, so the row index is the second subscript. With no rows, an
    ''' array keeps its earlier contents.
    ''' </summary>
    Private Sub SetFunc()
        Dim sql As String
        Call OpenConn()
        sql = "select forename,doname from treeviewmenu where len(forename)>0 and len(doname)>0 order by lenname desc"
        Dim comm As OleDbCommand = New OleDbCommand(sql, conn)
        Dim dr As OleDbDataReader = comm.ExecuteReader()
        Dim i As Integer
        i = 0
        While dr.Read()
            ReDim Preserve func(1, i)
            func(0, i) = dr("forename")
            func(1, i) = dr("doname")
            i = i + 1
        End While
        dr.Close()

        sql = "select doname,func,funcparm from treeviewmenu where len(func)>0 and len(funcparm)>0"
        sql = sql & " and kind>=140000 and kind<150000"
        comm = New OleDbCommand(sql, conn)
        dr = comm.ExecuteReader()
        i = 0
        While dr.Read()
            ReDim Preserve newfunc(2, i)
            newfunc(0, i) = dr("doname")
            newfunc(1, i) = dr("func")
            newfunc(2, i) = dr("funcparm")
            i = i + 1
        End While
        dr.Close()
        comm = Nothing
        Call CloseConn()
    End Sub
    ''' <summary>
    ''' Each row of var is added to the tree under the node named by its kind digits. Its
    ''' title/varname pair goes into VarConst, counted by doconst, and its value goes into SysVar
    ''' under varname.
    ''' </summary>
    Private Sub SetConst()
        Call OpenConn()
        SysVar.Clear()
        Dim sql As String
        Dim tl, j, icode, i As Integer
        sql = "select title,varname,varvalue,kind from var where kind>1000 order by addtime"
        Dim comm As OleDbCommand = New OleDbCommand(sql, conn)
        Dim dr As OleDbDataReader = comm.ExecuteReader()
        doconst = 0
        While dr.Read()
            tl = (CType(dr("kind"), String).Substring(0, 2)) - 10 '第一个TreeNode
            j = (CType(dr("kind"), String).Substring(2, 2)) '第二个TreeNode
            Tv1.Nodes(tl).Nodes(j).Nodes.Add(dr("title"))
            ReDim Preserve VarConst(1, doconst)
            VarConst(0, doconst) = dr("title")
            VarConst(1, doconst) = dr("varname")
            doconst = doconst + 1
            Dim str As String, ary1, ary2
            str = dr("varvalue")
            ' A comma or semicolon marks a matrix: rows are split on ';' and columns on ','. The
            ' width starts from the first row and grows for longer rows, and missing cells stay 0.
            ' For example, "1,2;3,4,5" gives [[1,2,0],[3,4,5]].
            If str Like "*[,;]*" Then '什么都有 认为是矩阵
                ary1 = Split(str, ";")
                ary2 = Split(ary1(0), ",") '取第一个算列数
                icode = UBound(ary1) '行数
                tl = UBound(ary2)
                Dim fr(icode, tl) As Decimal
                For j = 0 To icode '第二层构造行
                    ary2 = Split(ary1(j), ",") '各一维数组的长度
                    If UBound(ary2) > tl Then
                        tl = UBound(ary2)
                        ReDim Preserve fr(icode, tl) '根据第一个行数与矩阵的列数重新定义
                    End If
                    For i = 0 To UBound(ary2) '第一层存储列
                        fr(j, i) = Val(ary2(i))
                    Next
                Next
                SysVar.Add(dr("varname"), fr)
            Else '1个变量
                SysVar.Add(dr("varname"), Val(str))
            End If
        End While
        dr.Close()
        comm = Nothing
        Call CloseConn()
        ' Shows 0 out of the number of constants loaded.
        SpCvar.Text = "0/" & doconst
    End Sub

#End Region

End Class
