Imports System.Drawing

' The graph panel: function graphs, conics and fitted curves, checked by what reaches Pic (issues 6 and 11).
Public Class GraphTests
    ' What Pic shows now.
    Private Shared Function Picture(ByVal form As formMain) As Bitmap
        ' Copies the screen pixels under Pic, so the form must be visible and uncovered. The
        ' capture holds whatever is on screen at that moment, including text drawn straight onto
        ' the control with CreateGraphics.
        Dim bmp As New Bitmap(form.Pic.Width, form.Pic.Height)
        Using g = Graphics.FromImage(bmp)
            g.CopyFromScreen(form.Pic.PointToScreen(Point.Empty), Point.Empty, form.Pic.Size)
        End Using
        Return bmp
    End Function

    ' Pixels of a colour in an area of the picture (all of it when the area is empty).
    Private Shared Function Count(ByVal bmp As Bitmap, ByVal color As Color, Optional ByVal area As Rectangle = Nothing) As Integer
        ' A default Rectangle is empty, so leaving out area counts the whole bitmap. A zero-size
        ' area passed on purpose also falls back to the whole bitmap.
        If area.IsEmpty Then area = New Rectangle(0, 0, bmp.Width, bmp.Height)
        ' Clipping keeps GetPixel inside the bitmap. Near((0, 5)) gives (-2, 3, 5, 5), which
        ' Intersect trims to (0, 3, 3, 5). An area wholly outside becomes empty, and the loops
        ' then count nothing.
        area.Intersect(New Rectangle(0, 0, bmp.Width, bmp.Height))
        Dim found As Integer
        For i = area.Left To area.Right - 1
            For j = area.Top To area.Bottom - 1
                ' Colours are compared by ARGB value, so a pixel read back as an unnamed colour
                ' still matches Color.Blue. Antialiased pixels of another shade are not counted.
                If bmp.GetPixel(i, j).ToArgb() = color.ToArgb() Then found += 1
            Next
        Next
        Return found
    End Function

    ' The area within r pixels of a point.
    Private Shared Function Near(ByVal p As Point, Optional ByVal r As Integer = 2) As Rectangle
        ' A side of 2r+1 centres the square on p. With r = 2 it is a 5×5 area from p-2 to p+2 on
        ' both axes.
        Return New Rectangle(p.X - r, p.Y - r, 2 * r + 1, 2 * r + 1)
    End Function

    ' The property text in row n (drawn at y = 20n) of a shot reads text.
    Private Shared Function Says(ByVal form As formMain, ByVal shot As Bitmap, ByVal row As Integer, ByVal text As String) As Boolean
        ' Rows start at x = 20 and are 20 pixels apart, so row 3 is checked at (20, 60).
        Return Shows(form, shot, text, New PointF(20, 20 * row))
    End Function

    ' A shot holds text drawn at p the way the panel draws it: each pixel that the same text
    ' drawn on a cleared Pic changes is the same in the shot.
    Private Shared Function Shows(ByVal form As formMain, ByVal shot As Bitmap, ByVal text As String, ByVal p As PointF, Optional ByVal colour As KnownColor = KnownColor.Gray) As Boolean
        ' Repainting before the blank capture makes the reference capture start from the control's
        ' own painting, without text an earlier call drew on top.
        form.Pic.Refresh()
        Application.DoEvents()
        Dim blank = Picture(form)
        Dim font As New Font("Times New Roman", 8, FontStyle.Regular)
        Dim width As Integer
        Using g = form.Pic.CreateGraphics()
            ' The reference text is drawn onto the live control surface, not into a bitmap, so it
            ' only reaches the next Picture through the screen.
            g.DrawString(text, font, New SolidBrush(Color.FromKnownColor(colour)), p)
            ' The measured width plus 4 pixels bounds the compared columns, which leaves slack for
            ' glyphs that overhang their measured box.
            width = CInt(g.MeasureString(text, font).Width) + 4
        End Using
        Dim expected = Picture(form)
        ' A second repaint removes the reference text from the screen so it does not show up in
        ' later captures.
        form.Pic.Refresh()
        Application.DoEvents()
        ' The compared box is inclusive: columns from p.X to p.X+width and 14 rows from p.Y. Both
        ' are clamped to the shot's size.
        For i = CInt(p.X) To Math.Min(CInt(p.X) + width, shot.Width - 1)
            For j = CInt(p.Y) To Math.Min(CInt(p.Y) + 13, shot.Height - 1)
                ' Only pixels the reference text changed are compared. One such pixel that differs
                ' in the shot fails the check, while untouched pixels such as curve lines may hold
                ' anything.
                If expected.GetPixel(i, j) <> blank.GetPixel(i, j) AndAlso shot.GetPixel(i, j) <> expected.GetPixel(i, j) Then Return False
            Next
        Next
        Return True
    End Function

    ' Where the panel puts a label for the point (x, y) at the default scale, as drawimg reckons it.
    Private Shared Function Label(ByVal form As formMain, ByVal x As Single, ByVal y As Single) As PointF
        ' With Pic 600×400, half is 200 and a unit is 200*101/1000 = 20.2 pixels, so (1, 1) maps
        ' to (320.2, 179.8).
        Dim half As Single = form.Pic.Height / 2
        Dim unit As Single = half * 101 / 1000
        ' Y is subtracted because screen y grows downward while the axis grows upward.
        Return New PointF(CSng(form.Pic.Width / 2) + x * unit, half - y * unit)
    End Function

    Private Shared Function Graph(ByVal form As formMain, ByVal kind As String, ByVal a As String, ByVal b As String, ByVal c As String) As Bitmap
        ' Clearing first keeps curves from earlier calls out of this capture.
        form.btnclearimg.PerformClick()
        form.Cmbfuncimgkind.SelectedItem = kind
        form.TxtA.Text = a : form.TxtB.Text = b : form.TxtC.Text = c
        Application.DoEvents()
        ' Because the click runs inside Answer and the result must be Nothing, any graph drawn
        ' through this helper fails the test if Answer returns text.
        Assert.Null(Answer(DialogResult.OK, Sub() form.BtnDraw.PerformClick()))
        ' The capture follows the click directly, so the curve must already be on screen when
        ' PerformClick returns.
        Return Picture(form)
    End Function

    Private Shared Function OpenPanel() As formMain
        Dim form = OpenForm()
        Tool(form, "函数图像")
        Application.DoEvents()
        Return form
    End Function

    ' Axis units to pixels: the origin is the centre, each unit 101/1000 of half the height.
    Private Shared Function At(ByVal form As formMain, ByVal x As Double, ByVal y As Double) As Point
        ' Rounding to a whole pixel lets Near look for the curve within a couple of pixels of the
        ' exact position.
        Return Point.Round(Label(form, x, y))
    End Function

    <Fact>
    Public Sub EachFamilyDrawsItsCurve()
        Dim form = OpenPanel()
        ' Every family in the combo is drawn with a=2, b=1, c=0 and must leave more than 40 pure
        ' blue pixels. The kind is the assertion message, so a failure names the family.
        For Each kind As String In form.Cmbfuncimgkind.Items
            Dim shot = Graph(form, kind, "2", "1", "0")
            Assert.True(Count(shot, Color.Blue) > 40, kind)
        Next
        ' 1.974 / tan(1) is about 1.27, so the cotangent curve is sought near (1, 1.27).
        Dim p = At(form, 1, 1.974 / Math.Tan(1))
        Assert.True(Count(Graph(form, "余切函数", "2", "1", "0"), Color.Blue, Near(p)) > 0)
        ' With a=1, b=1, the arccotangent at x = 1 is π/4, about 0.785.
        p = At(form, 1, Math.PI / 4)
        Assert.True(Count(Graph(form, "反余切函数", "1", "1", "0"), Color.Blue, Near(p)) > 0)
        form.Close()
    End Sub

    <Fact>
    Public Sub InverseFunctionRangeCentresOnTheCurve()
        Dim form = OpenPanel()
        form.CHBMsg.Checked = False
        Graph(form, "反双曲正切函数", "1", "1", "2")
        ' With b=1 and c=2, the range is expected to be -3 to -1: centred on -2 and one unit
        ' either side.
        Assert.Equal("-3", form.TxtXS.Text)
        Assert.Equal("-1", form.TxtXE.Text)
        Assert.True(Count(Picture(form), Color.Blue) > 40)
        ' No draw follows these changes, so the range fields must update from the kind and text
        ' changes alone.
        form.Cmbfuncimgkind.SelectedItem = "反正切函数"
        form.TxtC.Text = "3" : form.TxtB.Text = "0.5"
        ' With c=3 and b=0.5, the expected range is -9 to -3, centred on -6.
        Assert.Equal("-9", form.TxtXS.Text)
        Assert.Equal("-3", form.TxtXE.Text)
        form.Cmbfuncimgkind.SelectedItem = "反双曲余弦函数"
        form.TxtC.Text = "2" : form.TxtB.Text = "1"
        ' For this family the range stays symmetric about 0 even with c=2.
        Assert.Equal("-2", form.TxtXS.Text)
        Assert.Equal("2", form.TxtXE.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub PropertyTextOfTheFunctions()
        Dim form = OpenPanel()
        ' a = 0.5 makes both the logarithm and the exponential expect the same row-2 text.
        Assert.True(Says(form, Graph(form, "对数函数", "0.5", "", ""), 2, "单调递减"))
        Assert.True(Says(form, Graph(form, "指数函数", "0.5", "", ""), 2, "单调递减"))
        Assert.True(Says(form, Graph(form, "反正切函数", "1", "1", "2"), 3, "图像关于点(-2,0)对称"))
        Assert.True(Says(form, Graph(form, "双曲余弦函数", "1", "1", "2"), 4, "图像关于直线x=-2对称"))
        Dim shot = Graph(form, "双曲正弦函数", "1", "2", "-2")
        ' One capture is read at rows 4 and 5, so a single draw is checked twice.
        Assert.True(Says(form, shot, 4, "当x<1时,y<0"))
        Assert.True(Says(form, shot, 5, "当x>1时,y>0"))
        shot = Graph(form, "反余切函数", "1", "1", "2")
        Assert.True(Says(form, shot, 3, "图像关于点(-2,0.5∏)对称"))
        Assert.True(Says(form, shot, 4, "值域(0,1∏)"))
        Assert.True(Says(form, Graph(form, "反正弦函数", "1", "1", "0"), 3, "值域(-0.5∏,0.5∏)"))
        Assert.True(Says(form, Graph(form, "反余弦函数", "1", "1", "0"), 3, "值域(0,1∏)"))
        Assert.True(Says(form, Graph(form, "一次函数", "1", "0.5", ""), 1, "直线方程f(x)=x+0.5"))
        Assert.True(Says(form, Graph(form, "二次函数", "1", "0", "0"), 1, "二次方程f(x)=x^2"))
        ' The equation goes where the curve ends: here off the top and past the right edge.
        form.btnclearimg.PerformClick()
        form.Cmbfuncimgkind.SelectedItem = "正态分布"
        ' The mean is 20 with XE also set to 20, and σ is 0.2. The 0.08 in the expected text is
        ' 2·0.2².
        form.TxtA.Text = "20" : form.TxtB.Text = "0.2" : form.TxtXE.Text = "20"
        form.BtnDraw.PerformClick()
        ' The equation is expected in blue rather than the default gray, 90 pixels in from the
        ' right edge and 30 down.
        Assert.True(Shows(form, Picture(form), "f(x)=e^(-(x-20)^2/0.08)/(sqr(2∏)0.2)", New PointF(form.Pic.Width - 90, 30), KnownColor.Blue))
        ' The same edge whatever the offset.
        form.TxtXmv.Text = "-10"
        form.BtnDraw.PerformClick()
        Assert.True(Shows(form, Picture(form), "f(x)=e^(-(x-20)^2/0.08)/(sqr(2∏)0.2)", New PointF(form.Pic.Width - 90, 30), KnownColor.Blue))
        form.Close()
    End Sub

    <Fact>
    Public Sub TypedFunctionFollowsTheOffset()
        Dim form = OpenPanel()
        ' After btnimgkind, TxtA takes a whole expression in $x instead of a coefficient.
        form.btnimgkind.PerformClick()
        form.TxtA.Text = "f($x)=$x"
        form.TxtXmv.Text = "10"
        form.BtnDraw.PerformClick()
        Dim shot = Picture(form)
        Dim centre As New Point(form.Pic.Width \ 2, form.Pic.Height \ 2)
        ' The line y = x is expected 50 pixels right of the centre after the offset of 10, with no
        ' blue left at the centre itself.
        Assert.True(Count(shot, Color.Blue, Near(centre + New Size(50, 0))) > 0)
        Assert.Equal(0, Count(shot, Color.Blue, Near(centre)))
        ' Defined at the middle of the range only: the other points are left out.
        form.TxtA.Text = "f($x)=leg($x,0)"
        ' A curve defined at one point only must still draw with no text from Answer.
        Assert.Null(Answer(DialogResult.OK, Sub() form.BtnDraw.PerformClick()))
        form.Close()
    End Sub

    <Fact>
    Public Sub SavedImageHoldsTheCurve()
        Dim form = OpenPanel()
        Dim shot = Graph(form, "正弦函数", "1", "1", "0")
        Dim file = IO.Path.Combine(Folder, "curve.png")
        ' The save dialog is modal, so this timer answers it from the UI thread. It reads
        ' FileDialog's private fileNameComboBox and openSaveButton fields by reflection and late
        ' binding, and waits until the name box is visible.
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim name = GetType(FileDialog).GetField("fileNameComboBox", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form.SFDimg)
                                   If Not name.Visible Then Return
                                   ' Stopping before typing and clicking keeps later ticks from
                                   ' touching the dialog once it has closed.
                                   timer.Stop()
                                   name.Text = file
                                   GetType(FileDialog).GetField("openSaveButton", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form.SFDimg).PerformClick()
                               End Sub
        timer.Start()
        ' The handler is called by name through Run, and the timer above answers the dialog it
        ' opens.
        Run(form, "BtnSaveImg_Click", form.BtnSaveImg, EventArgs.Empty)
        ' The file must hold exactly as many pure blue pixels as the screen capture, so the saved
        ' image may not be scaled or smoothed.
        Assert.Equal(Count(shot, Color.Blue), Count(New Bitmap(file), Color.Blue))
        form.Close()
    End Sub

    <Fact>
    Public Sub ConicsDrawWithTheirProperties()
        Dim form = OpenPanel()
        form.TxtcriA.Text = "-2" : form.TxtcriB.Text = "0.5" : form.TxtcriR.Text = "2"
        form.Btncri.PerformClick()
        Dim shot = Picture(form)
        ' Blue is sought 1.974 units right of the centre (-2, 0.5), at the centre's height.
        Dim p = At(form, -2 + 1.974, 0.5)
        Assert.True(Count(shot, Color.Blue, Near(p)) > 0)
        Assert.True(Says(form, shot, 1, "圆方程：(x+2)^2+(y-0.5)^2=2^2"))
        form.Tabana.SelectedTab = form.Tabell
        form.TxtellA.Text = "4" : form.TxtellB.Text = "3"
        form.Btnell.PerformClick()
        shot = Picture(form)
        Assert.True(Count(shot, Color.Blue) > 40)
        Assert.True(Says(form, shot, 1, "椭圆方程：x^2/16+y^2/9=1"))
        ' For a=4, b=3, the label B1 is expected at the minor-axis vertex (0, -3).
        Assert.True(Shows(form, shot, "B1", Label(form, 0, -3)))
        ' The offset of 10 moves the origin 50 pixels right.
        Dim moved As New SizeF(50, 0)
        form.TxtXmv.Text = "10"
        form.TxtellA.Text = "3" : form.TxtellB.Text = "4"
        form.Btnell.PerformClick()
        shot = Picture(form)
        ' With b > a, the major axis turns vertical: A1 and A2 lie on y, and B1 and B2 lie on x.
        Assert.True(Says(form, shot, 2, "顶点：A1(0,-4),A2(0,4),B1(-3,0),B2(3,0)"))
        Assert.True(Shows(form, shot, "A1", Label(form, 0, -4) + moved))
        ' B2 alone sits 3 pixels lower than its shifted label point.
        Assert.True(Shows(form, shot, "B2", Label(form, 3, 0) + moved + New SizeF(0, 3)))
        ' The foci lie at (0, ±√(4²−3²)) = (0, ±√7), about ±2.65.
        Assert.True(Shows(form, shot, "F1", Label(form, 0, -CSng(Math.Sqrt(7))) + moved))
        form.Tabana.SelectedTab = form.Tabhyp
        form.TxtXS.Text = "-5" : form.TxtXE.Text = "5"
        ' With RhypX cleared, the foci are expected on the y axis.
        form.TxthypA.Text = "3" : form.TxtHypB.Text = "4" : form.RhypX.Checked = False
        form.Btnhyp.PerformClick()
        shot = Picture(form)
        Assert.True(Count(shot, Color.Blue) > 40)
        ' c = √(9+16) = 5, so e = 5/3. Building it with Singles makes the expected text use Single
        ' formatting.
        Assert.True(Says(form, shot, 5, "离心率：e=" & CSng(5) / CSng(3)))
        ' The focus F1 is expected at (0, -5), still shifted 50 pixels by the offset set earlier.
        Assert.True(Shows(form, shot, "F1", Label(form, 0, -5) + moved))
        form.Pic.Refresh()
        form.Tabana.SelectedTab = form.Tabpar
        form.TxtParP.Text = "2"
        form.Btnpar.PerformClick()
        Assert.True(Count(Picture(form), Color.Blue) > 40)
        form.Close()
    End Sub

    <Fact>
    Public Sub OffsetScaleWidthColourAndClear()
        Dim form = OpenPanel()
        form.CHBMsg.Checked = False
        form.TxtXmv.Text = "-20"
        Dim shot = Graph(form, "正弦函数", "1", "1", "0")
        form.TxtXS.Text = "-20" : form.TxtXE.Text = "20"
        form.BtnDraw.PerformClick()
        shot = Picture(form)
        ' The area runs from 10 pixels past the centre and overflows Pic, and Count clips it.
        Assert.True(Count(shot, Color.Blue, New Rectangle(form.Pic.Width \ 2 + 10, 0, form.Pic.Width, form.Pic.Height)) > 40)
        form.TxtXmv.Text = "0"
        ' Red separates these curves from any blue left on Pic.
        form.SelectColor.Color = Color.Red
        form.cmbbs.Text = "3"
        Dim wide = Count(Graph(form, "正弦函数", "1", "1", "0"), Color.Red)
        form.cmbbs.Text = "1"
        ' cmbbs at 3 must paint more red pixels than at 1 for the same sine.
        Assert.True(wide > Count(Graph(form, "正弦函数", "1", "1", "0"), Color.Red))
        form.NumY.Value = 100
        Dim p = At(form, Math.PI / 2, 1)
        ' At places points for the default scale. After NumY becomes 100, the sine peak must no
        ' longer be there, within one pixel.
        Assert.Equal(0, Count(Graph(form, "正弦函数", "1", "1", "0"), Color.Red, Near(p, 1)))
        form.btnclearimg.PerformClick()
        Assert.Equal(0, Count(Picture(form), Color.Red))
        form.Close()
    End Sub

    <Fact>
    Public Sub FittedCurvesFromAVariable()
        Dim form = OpenForm()
        ' v has five values and n four. The first fitted list may not hold any NaN curve.
        Enter(form, "v=2.87,3.28,3.337,3.39,3.679")
        Enter(form, "n=-1,2,3,4")
        Tool(form, "函数图像")
        form.CmbDeop.SelectedIndex = 0
        Assert.DoesNotContain(form.ClbDeop.Items.Cast(Of String), Function(curve) curve.Contains("NaN"))
        form.CmbDeop.SelectedIndex = 1
        ' This is the least-squares line of v against t = 1..5: slope 1.728/10 = 0.1728, intercept
        ' 3.3112 − 3·0.1728 = 2.7928.
        Assert.Contains("2.7928+0.1728*t", form.ClbDeop.Items.Cast(Of String))
        form.ClbDeop.SetItemChecked(form.ClbDeop.Items.IndexOf("2.7928+0.1728*t"), True)
        Dim tops As New List(Of Integer)
        ' The same curves drawn at Y offsets 0 and 2 must have their top blue row at different
        ' heights.
        For Each offset In {"0", "2"}
            form.TxtYmv.Text = offset
            form.Pic.Refresh()
            Assert.Null(Answer(DialogResult.OK, Sub() form.Btndeop.PerformClick()))
            Dim shot = Picture(form)
            Assert.True(Count(shot, Color.Blue) > 20)
            Assert.True(Count(shot, Color.Red) > 20)
            ' The top is the first y whose one-pixel strip holds any blue. First throws if no row
            ' has blue, which the assertion above already rules out.
            tops.Add(Enumerable.Range(0, shot.Height).First(Function(y) Count(shot, Color.Blue, New Rectangle(0, y, shot.Width, 1)) > 0))
        Next
        Assert.NotEqual(tops(0), tops(1))
        Answer(DialogResult.No, Sub() form.Close())
    End Sub
End Class
