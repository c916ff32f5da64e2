Imports System.Diagnostics
Imports System.IO
Imports System.Reflection

' Moddata is shared state: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Opens the form as the program does, in a folder holding a fresh dll/func.dll made from the shipped SQL.
Module FormHost
    Public Folder As String

    Public Function OpenForm(Optional ByVal fresh As Boolean = True, Optional ByVal sql As String = "") As formMain
        If fresh Then
            Folder = Path.Combine(Path.GetTempPath(), "mathtool-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Path.Combine(Folder, "dll"))
            Dim sqlite As Process = Process.Start(New ProcessStartInfo("sqlite3", Path.Combine(Folder, "dll", "func.dll")) With {.UseShellExecute = False, .RedirectStandardInput = True})
            sqlite.StandardInput.Write(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "func.sql")) & sql)
            sqlite.StandardInput.Close()
            sqlite.WaitForExit()
        End If
        Directory.SetCurrentDirectory(Folder)
        result = ""
        Dim form As New formMain()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ' Types a line into the input box and presses Enter twice, as a matrix needs.
    Public Sub Enter(ByVal form As formMain, ByVal line As String)
        form.txtInbut.Text = line & vbCrLf & vbCrLf
    End Sub

    ' Types a line and returns its answer from the log, rows joined by ";" and columns by ",".
    Public Function Calc(ByVal form As formMain, ByVal line As String) As String
        Assert.Null(Answer(DialogResult.OK, Sub() Enter(form, line)))
        Dim log As String = form.Rtxtresult.Text
        Dim rows = log.Substring(log.LastIndexOf("　=　") + 3).Trim().Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Return String.Join(";", Array.ConvertAll(rows, Function(row) String.Join(",", row.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))))
    End Function

    ' Runs a private member of the form, as its own event handlers do.
    Public Function Run(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Function

    ' Clicks a tool bar button by its text.
    Public Sub Tool(ByVal form As formMain, ByVal text As String)
        For Each button As ToolBarButton In form.Toolmain.Buttons
            If button.Text = text Then Run(form.Toolmain, "OnButtonClick", New ToolBarButtonClickEventArgs(button))
        Next
    End Sub

    ' Runs an action, answering each message box it shows with the given button; returns their texts.
    Public Function Answer(ByVal result As DialogResult, ByVal action As Action) As String
        Dim text As String = Nothing
        Dim timer As New Timer() With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If open.GetType().Name = "MessageBoxForm" AndAlso open.Visible Then
                                           text &= open.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(open) & vbLf
                                           open.DialogResult = result
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Stop()
        Return text
    End Function
End Module
