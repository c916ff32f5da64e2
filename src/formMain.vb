' Holds the form's controls and a small set of form-wide state fields; nothing here runs logic.
' Every control field is declared WithEvents, so any method whose Handles clause names one of
' these fields is bound to that control's events whenever the field is assigned. The state fields
' at the end are Private by default and live as long as the form, so every member of formMain
' reads and writes the same values. The Imports line brings the Microsoft.VisualBasic.FileIO
' namespace, such as TextFieldParser and FileSystem, into scope for the whole file without
' qualification.
Imports Microsoft.VisualBasic.FileIO

Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend lets any code in the same assembly reach these controls, not only the form. Assigning
    ''' a WithEvents field goes through a generated property that detaches Handles-bound handlers
    ''' from the old control and attaches them to the new one. Replacing a control by assignment
    ''' therefore keeps its handlers working, while setting the field to Nothing silently drops
    ''' them.
    ''' </summary>
    Friend WithEvents txtAddConstUsed As System.Windows.Forms.TextBox
    Friend WithEvents CmbAddConstKind As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddConst As System.Windows.Forms.Button
    Friend WithEvents CmbAddFuncKind As System.Windows.Forms.ComboBox
    Friend WithEvents TxtAddFuncName As System.Windows.Forms.TextBox
    Friend WithEvents TxtAddFuncLogo As System.Windows.Forms.TextBox
    Friend WithEvents TxtAddFuncExpress As System.Windows.Forms.TextBox
    Friend WithEvents TxtAddFuncUsed As System.Windows.Forms.TextBox
    Friend WithEvents TxtAddFuncParm As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtAddConstLogo As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtAddConstname As System.Windows.Forms.TextBox
    Friend WithEvents Pnladdconst As System.Windows.Forms.Panel
    Friend WithEvents btnAddFunc As System.Windows.Forms.Button
    ''' <summary>
    ''' A ToolBarButton raises no Click event of its own. Presses arrive through the owning
    ''' ToolBar's ButtonClick event, with e.Button set to the pressed button. A handler tells these
    ''' buttons apart by comparing e.Button against fields like this one.
    ''' </summary>
    Friend WithEvents ToolSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolShow As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ToolDelResult As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolAddfunc As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolShowFunc As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ToolDrawImg As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolAddConst As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolShowConst As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ToolDelVar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolCount As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolClearResult As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Hiding a Panel hides every control placed in it. Child controls keep their text and values
    ''' while hidden, so showing the panel again restores what was typed before.
    ''' </summary>
    Friend WithEvents PnlImg As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' The PictureBox only displays whatever Image is assigned; the caller owns that bitmap.
    ''' Assigning a new Image does not dispose the previous one.
    ''' </summary>
    Friend WithEvents Pic As System.Windows.Forms.PictureBox
    Friend WithEvents Cmbfuncimgkind As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnimgkind As System.Windows.Forms.Button
    Friend WithEvents PnlAddFunc As System.Windows.Forms.Panel
    ''' <summary>
    ''' A ToolBar raises ButtonClick for every ToolBarButton in its Buttons collection. It is the
    ''' single entry point for clicks on the ToolBarButton fields in this class.
    ''' </summary>
    Friend WithEvents Toolmain As System.Windows.Forms.ToolBar
    ''' <summary>
    ''' Text is always a String, so any numeric use needs a conversion. Val("") returns 0, while
    ''' CDbl("") throws InvalidCastException, so the choice of conversion decides how an empty box
    ''' behaves.
    ''' </summary>
    Friend WithEvents TxtA As System.Windows.Forms.TextBox
    Friend WithEvents rea As System.Windows.Forms.Button
    Friend WithEvents sumn As System.Windows.Forms.Button
    Friend WithEvents TxtB As System.Windows.Forms.TextBox
    Friend WithEvents TxtC As System.Windows.Forms.TextBox
    Friend WithEvents Lblshowfunc As System.Windows.Forms.Label
    Friend WithEvents Labela As System.Windows.Forms.Label
    Friend WithEvents ashx As System.Windows.Forms.Button
    Friend WithEvents achx As System.Windows.Forms.Button
    Friend WithEvents athx As System.Windows.Forms.Button
    Friend WithEvents Labelb As System.Windows.Forms.Label
    Friend WithEvents clearvar As System.Windows.Forms.Button
    Friend WithEvents Labelc As System.Windows.Forms.Label
    Friend WithEvents clear As System.Windows.Forms.Button
    Friend WithEvents BtnDraw As System.Windows.Forms.Button
    Friend WithEvents btnclearimg As System.Windows.Forms.Button
    Friend WithEvents GBfunckind As System.Windows.Forms.GroupBox
    Friend WithEvents GBchangeImg As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' ShowDialog returns a DialogResult, and Color is meaningful only when that result is OK.
    ''' Because the dialog lives in a form field, it keeps the last chosen color between openings.
    ''' </summary>
    Friend WithEvents SelectColor As System.Windows.Forms.ColorDialog
    Friend WithEvents BtnColor As System.Windows.Forms.Button
    Friend WithEvents delvar As System.Windows.Forms.Button
    Friend WithEvents Lblhelpfunc As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TxtXS As System.Windows.Forms.TextBox
    Friend WithEvents TxtXE As System.Windows.Forms.TextBox
    Friend WithEvents GBana As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' SelectedIndex or SelectedTab tells which TabPage is showing. Controls on the pages that are
    ''' not selected still exist and keep their values.
    ''' </summary>
    Friend WithEvents Tabana As System.Windows.Forms.TabControl
    Friend WithEvents Tabcir As System.Windows.Forms.TabPage
    Friend WithEvents Tabell As System.Windows.Forms.TabPage
    Friend WithEvents Tabhyp As System.Windows.Forms.TabPage
    Friend WithEvents Tabpar As System.Windows.Forms.TabPage
    Friend WithEvents Lblparm As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents del1 As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtcriB As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtcriR As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents back As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents fore As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' A StatusBarPanel's Text is shown only while the owning StatusBar has ShowPanels set to True.
    ''' Otherwise the StatusBar's own Text is displayed instead.
    ''' </summary>
    Friend WithEvents count As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents min As System.Windows.Forms.Button
    Friend WithEvents kur As System.Windows.Forms.Button
    Friend WithEvents pol As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents shx As System.Windows.Forms.Button
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents sec As System.Windows.Forms.Button
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents leg As System.Windows.Forms.Button
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents sor As System.Windows.Forms.Button
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Btncri As System.Windows.Forms.Button
    Friend WithEvents chx As System.Windows.Forms.Button
    Friend WithEvents Btnell As System.Windows.Forms.Button
    Friend WithEvents Btnhyp As System.Windows.Forms.Button
    Friend WithEvents Btnpar As System.Windows.Forms.Button
    ''' <summary>
    ''' RadioButtons inside the same container are mutually exclusive. Checking one unchecks its
    ''' siblings, and CheckedChanged fires for both the button being unchecked and the one being
    ''' checked, so a handler must test Checked before acting.
    ''' </summary>
    Friend WithEvents RhypY As System.Windows.Forms.RadioButton
    Friend WithEvents RhypX As System.Windows.Forms.RadioButton
    Friend WithEvents TxtcriA As System.Windows.Forms.TextBox
    Friend WithEvents csc As System.Windows.Forms.Button
    Friend WithEvents TxtellB As System.Windows.Forms.TextBox
    Friend WithEvents med As System.Windows.Forms.Button
    Friend WithEvents TxtellA As System.Windows.Forms.TextBox
    Friend WithEvents TxthypA As System.Windows.Forms.TextBox
    Friend WithEvents TxtParP As System.Windows.Forms.TextBox
    Friend WithEvents rev As System.Windows.Forms.Button
    Friend WithEvents RparX2 As System.Windows.Forms.RadioButton
    Friend WithEvents thx As System.Windows.Forms.Button
    Friend WithEvents RparX1 As System.Windows.Forms.RadioButton
    Friend WithEvents RparY2 As System.Windows.Forms.RadioButton
    Friend WithEvents pvg As System.Windows.Forms.Button
    Friend WithEvents RparY1 As System.Windows.Forms.RadioButton
    Friend WithEvents TxtHypB As System.Windows.Forms.TextBox
    Friend WithEvents ttt As System.Windows.Forms.Button
    Friend WithEvents re As System.Windows.Forms.Button
    Friend WithEvents Pnlfunc As System.Windows.Forms.Panel
    Friend WithEvents actg As System.Windows.Forms.Button
    Friend WithEvents acos As System.Windows.Forms.Button
    Friend WithEvents GBdeop As System.Windows.Forms.GroupBox
    Friend WithEvents atan As System.Windows.Forms.Button
    Friend WithEvents asin As System.Windows.Forms.Button
    Friend WithEvents ctg As System.Windows.Forms.Button
    Friend WithEvents txtAddConstValue As System.Windows.Forms.TextBox
    Friend WithEvents Btndeop As System.Windows.Forms.Button
    ''' <summary>
    ''' SelectedIndex is -1 when nothing is chosen. With the DropDown style, Text can hold typed
    ''' input that matches no item, so SelectedIndex and Text can disagree.
    ''' </summary>
    Friend WithEvents CmbDeop As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' CheckedItems and SelectedItems are separate collections. With CheckOnClick False, the first
    ''' click on an item only selects it and a second click toggles its check, so code that reads
    ''' checks must use CheckedItems or GetItemChecked.
    ''' </summary>
    Friend WithEvents ClbDeop As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents cos As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    ''' <summary>
    ''' Value is a Decimal and must stay within Minimum to Maximum. Assigning a value outside that
    ''' range throws ArgumentOutOfRangeException. Under Option Strict, using Value as Integer or
    ''' Double requires an explicit conversion.
    ''' </summary>
    Friend WithEvents NumX As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the Txt prefix, this is a NumericUpDown, not a TextBox. The number to use is its
    ''' Decimal Value; Text holds only the displayed string.
    ''' </summary>
    Friend WithEvents TxtXmv As System.Windows.Forms.NumericUpDown
    Friend WithEvents tan As System.Windows.Forms.Button
    Friend WithEvents TxtYmv As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Checked is a Boolean. When ThreeState is enabled, the indeterminate state is visible only
    ''' through CheckState.
    ''' </summary>
    Friend WithEvents CHBMsg As System.Windows.Forms.CheckBox
    Friend WithEvents PnlReg As System.Windows.Forms.Panel
    Friend WithEvents ToolReg As System.Windows.Forms.ToolBarButton
    Friend WithEvents sin As System.Windows.Forms.Button
    Friend WithEvents BtnSaveImg As System.Windows.Forms.Button
    ''' <summary>
    ''' FileName holds the user's choice only after ShowDialog returns OK. If the user cancels,
    ''' FileName still holds the previous value, so the DialogResult must be checked before writing.
    ''' </summary>
    Friend WithEvents SFDimg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents gvg As System.Windows.Forms.Button
    Friend WithEvents Toolshowresult As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnFuncEdit As System.Windows.Forms.Button
    Friend WithEvents BtnFuncMod As System.Windows.Forms.Button
    Friend WithEvents svg As System.Windows.Forms.Button
    Friend WithEvents BtnFuncDel As System.Windows.Forms.Button
    Friend WithEvents btnConstEdit As System.Windows.Forms.Button
    Friend WithEvents ssv As System.Windows.Forms.Button
    Friend WithEvents btnConstMod As System.Windows.Forms.Button
    Friend WithEvents btnConstDel As System.Windows.Forms.Button
    Friend WithEvents sumr As System.Windows.Forms.Button
    Friend WithEvents LblFuncId As System.Windows.Forms.Label
    Friend WithEvents LblConstId As System.Windows.Forms.Label
    Friend WithEvents BtnConstClear As System.Windows.Forms.Button
    Friend WithEvents def As System.Windows.Forms.Button
    Friend WithEvents BtnFuncClear As System.Windows.Forms.Button
    Friend WithEvents Btnshowhelp As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BtnRegClose As System.Windows.Forms.Button
    Friend WithEvents BtnReg As System.Windows.Forms.Button
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents TxtReg2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtReg1 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Txtused As System.Windows.Forms.TextBox
    Friend WithEvents max As System.Windows.Forms.Button
    ''' <summary>
    ''' A LinkLabel reports clicks on its link area through LinkClicked, not Click. Opening a target
    ''' from it needs a LinkClicked handler.
    ''' </summary>
    Friend WithEvents LinkLabelhj As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents cmbbs As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents usedays As System.Windows.Forms.Label
    Friend WithEvents RTreg As System.Windows.Forms.RichTextBox
    Friend WithEvents Imgurl As System.Windows.Forms.ImageList
    Friend WithEvents url As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Btn As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbRound As System.Windows.Forms.ComboBox
    Friend WithEvents Labin As System.Windows.Forms.Label
    Friend WithEvents CmbHowMany As System.Windows.Forms.ComboBox
    Friend WithEvents rvg As System.Windows.Forms.Button
    Friend WithEvents txtInbut As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread through the message loop. Tick handlers
    ''' can therefore touch controls directly, but slow work inside Tick freezes the form. Nothing
    ''' fires until Enabled is True or Start is called, and the default Interval is 100
    ''' milliseconds.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Tips are attached per control with SetToolTip, so one ToolTip component serves every control
    ''' on the form.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents x As System.Windows.Forms.Button
    Friend WithEvents w As System.Windows.Forms.Button
    Friend WithEvents v As System.Windows.Forms.Button
    Friend WithEvents u As System.Windows.Forms.Button
    Friend WithEvents t As System.Windows.Forms.Button
    Friend WithEvents s As System.Windows.Forms.Button
    Friend WithEvents r As System.Windows.Forms.Button
    Friend WithEvents q As System.Windows.Forms.Button
    Friend WithEvents p As System.Windows.Forms.Button
    Friend WithEvents o As System.Windows.Forms.Button
    Friend WithEvents n As System.Windows.Forms.Button
    Friend WithEvents ssq As System.Windows.Forms.Button
    Friend WithEvents m As System.Windows.Forms.Button
    Friend WithEvents l As System.Windows.Forms.Button
    Friend WithEvents k As System.Windows.Forms.Button
    Friend WithEvents j As System.Windows.Forms.Button
    Friend WithEvents sqv As System.Windows.Forms.Button
    Friend WithEvents i As System.Windows.Forms.Button
    Friend WithEvents h As System.Windows.Forms.Button
    Friend WithEvents log As System.Windows.Forms.Button
    Friend WithEvents g As System.Windows.Forms.Button
    Friend WithEvents f As System.Windows.Forms.Button
    Friend WithEvents sqr As System.Windows.Forms.Button
    Friend WithEvents avg As System.Windows.Forms.Button
    Friend WithEvents e As System.Windows.Forms.Button
    Friend WithEvents d As System.Windows.Forms.Button
    Friend WithEvents c As System.Windows.Forms.Button
    Friend WithEvents b As System.Windows.Forms.Button
    Friend WithEvents saq As System.Windows.Forms.Button
    Friend WithEvents a As System.Windows.Forms.Button
    Friend WithEvents sav As System.Windows.Forms.Button
    Friend WithEvents BtnBat As System.Windows.Forms.Button
    Friend WithEvents btnSig As System.Windows.Forms.Button
    Friend WithEvents sum As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents Sp1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Tv1 As System.Windows.Forms.TreeView
    Friend WithEvents Rtxtresult As System.Windows.Forms.RichTextBox
    Friend WithEvents Lblhelp As System.Windows.Forms.Label
    Friend WithEvents Pnlinbut As System.Windows.Forms.Panel
    Friend WithEvents PnlMain As System.Windows.Forms.Panel
    Friend WithEvents SpCvar As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ln As System.Windows.Forms.Button
    Friend WithEvents sptime As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Img As System.Windows.Forms.ImageList
    Friend WithEvents ls As System.Windows.Forms.Button
    Friend WithEvents nnn As System.Windows.Forms.Button
    Friend WithEvents rs As System.Windows.Forms.Button
    Friend WithEvents lm As System.Windows.Forms.Button
    Friend WithEvents rm As System.Windows.Forms.Button
    Friend WithEvents lb As System.Windows.Forms.Button
    Friend WithEvents rb As System.Windows.Forms.Button
    Friend WithEvents lj As System.Windows.Forms.Button
    Friend WithEvents rj As System.Windows.Forms.Button
    Friend WithEvents baifen As System.Windows.Forms.Button
    Friend WithEvents lian As System.Windows.Forms.Button
    Friend WithEvents mei As System.Windows.Forms.Button
    Friend WithEvents y As System.Windows.Forms.Button
    Friend WithEvents zhu As System.Windows.Forms.Button
    Friend WithEvents z As System.Windows.Forms.Button
    Friend WithEvents b1 As System.Windows.Forms.Button
    Friend WithEvents b4 As System.Windows.Forms.Button
    Friend WithEvents b7 As System.Windows.Forms.Button
    Friend WithEvents b0 As System.Windows.Forms.Button
    Friend WithEvents jian As System.Windows.Forms.Button
    Friend WithEvents ccc As System.Windows.Forms.Button
    Friend WithEvents daohao As System.Windows.Forms.Button
    Friend WithEvents lg As System.Windows.Forms.Button
    Friend WithEvents del As System.Windows.Forms.Button
    Friend WithEvents b2 As System.Windows.Forms.Button
    Friend WithEvents b5 As System.Windows.Forms.Button
    Friend WithEvents b8 As System.Windows.Forms.Button
    Friend WithEvents dian As System.Windows.Forms.Button
    Friend WithEvents fenhao As System.Windows.Forms.Button
    Friend WithEvents pos As System.Windows.Forms.Button
    Friend WithEvents abshao As System.Windows.Forms.Button
    Friend WithEvents exp As System.Windows.Forms.Button
    Friend WithEvents b3 As System.Windows.Forms.Button
    Friend WithEvents b6 As System.Windows.Forms.Button
    Friend WithEvents cheng As System.Windows.Forms.Button
    Friend WithEvents b9 As System.Windows.Forms.Button
    Friend WithEvents deng As System.Windows.Forms.Button
    Friend WithEvents maohao As System.Windows.Forms.Button
    Friend WithEvents jia As System.Windows.Forms.Button
    Friend WithEvents ppp As System.Windows.Forms.Button
    ''' <summary>
    ''' Components added to this container are disposed when it is disposed. The field stays Nothing
    ''' until something assigns it, so disposal code must check for Nothing before calling Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Dim at class level is Private. The field starts at 0 when the form is created. VB checks
    ''' integer overflow by default, so assigning -1 or 256 raises OverflowException rather than
    ''' wrapping.
    ''' </summary>
    Dim mode As Byte
    ''' <summary>
    ''' The field starts as Nothing, not as an empty string. VB's = "" comparison and Len treat
    ''' Nothing as empty, but calling an instance member such as .Length on it throws
    ''' NullReferenceException until a value is assigned.
    ''' </summary>
    Dim variable As String
    ''' <summary>
    ''' The field starts at 0. Arithmetic past the Integer range throws OverflowException; for
    ''' example, 2147483647 + 1 fails instead of becoming -2147483648.
    ''' </summary>
    Dim donum As Integer
    ''' <summary>
    ''' This follows the same Integer rules as donum: it starts at 0 and overflow past 2147483647
    ''' throws. It is one value shared by every member of the form.
    ''' </summary>
    Dim doconst As Integer
    ''' <summary>
    ''' This is a Byte like mode, so only 0 to 255 fit.
    ''' </summary>
    Dim IsReg As Byte
    ''' <summary>
    ''' The field starts at 0 and follows the same Integer overflow rules as donum.
    ''' </summary>
    Dim days As Integer
    ''' <summary>
    ''' The field starts as Nothing. It must be created with a connection string and opened before
    ''' any OleDbCommand can use it. Opening it while it is already open throws
    ''' InvalidOperationException. An exception between Open and Close leaves the provider
    ''' connection open unless the code uses Try/Finally or Using.
    ''' </summary>
    Dim conn As System.Data.OleDb.OleDbConnection
End Class
