' Sets up the function-graph panel of the main form whenever a different function kind is picked
' in the combo box. The single handler first resets the formula label's visibility, position and
' sizing, then branches on the exact item text. Each branch writes the formula into Lblshowfunc
' and renames, shows or hides the three parameter label/text-box pairs (Labela/TxtA, Labelb/TxtB,
' Labelc/TxtC). It also fills each shown box with a default and sets a default X range in TxtXS
' and TxtXE. Every listed branch assigns all of these controls, so after a recognised pick the
' panel depends only on that pick, not on the one before it.
Imports System.CodeDom.Compiler
Imports System.Resources
Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every selection change, including changes made from code. An item whose text matches
    ''' no Case still gets the four reset lines below but keeps the formula, parameter boxes and X
    ''' range from the previous pick.
    ''' </summary>
    Private Sub Cmbfuncimgkind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmbfuncimgkind.SelectedIndexChanged '选择作函数图中不同函数  
        Lblparm.Visible = True
        Lblhelpfunc.Visible = False
        ' This is the default spot for the short formulas. The distribution branches move the
        ' label to (20, 88) to fit their longer text. Because this reset runs first, going back
        ' from, say, 正态分布 to 一次函数 puts the label back at (160, 24).
        Lblshowfunc.Location = New Point(160, 24)
        ' With AutoSize on, the label widens to the formula text instead of clipping long strings
        ' such as the log-normal one.
        Lblshowfunc.AutoSize = True
        ' Matching is on the literal item text, so renaming or translating a combo entry means
        ' changing the Case string here as well.
        Select Case Cmbfuncimgkind.Text
            ' Defaults a=1, b=0 give y=x, so over -10..10 the line runs from (-10,-10) to (10,10).
            Case "一次函数" '  y=ax+b 
                Lblshowfunc.Text = "Y=aX+b"
                Labela.Visible = True
                Labela.Text = "a"
                TxtA.Visible = True
                TxtA.Text = "1"
                Labelb.Visible = True
                Labelb.Text = "b"
                TxtB.Visible = True
                TxtB.Text = "0"
                ' A hidden pair is still reset: the label goes back to "c" and the box is emptied,
                ' so a value from a three-parameter pick such as 二次函数 does not linger.
                Labelc.Visible = False
                Labelc.Text = "c"
                TxtC.Visible = False
                TxtC.Text = ""
                ' Numeric literals assigned to Text go through Visual Basic's implicit conversion
                ' to String, which compiles only with Option Strict Off.
                TxtXS.Text = -10
                TxtXE.Text = 10
            Case "正态分布" ' =e^(-(x-μ)^2/(2*δ))/(sqr(2*PI)*δ) 
                ' The long distribution formula does not fit at (160, 24), so it goes to the left
                ' edge lower down.
                Lblshowfunc.Location = New Point(20, 88)
                Lblshowfunc.Text = "Y=e^(-(x-μ)^2/(2*δ))/(sqr(2*Π)*δ)"
                Labela.Visible = True
                Labela.Text = "μ"
                TxtA.Visible = True
                ' μ=0 and δ=1 are the standard-normal defaults, and -5..5 covers the bell on both
                ' sides of the mean.
                TxtA.Text = 0
                Labelb.Visible = True
                Labelb.Text = "δ"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = False
                Labelc.Text = "c"
                TxtC.Visible = False
                TxtC.Text = ""
                TxtXS.Text = -5
                TxtXE.Text = 5
            ' With n=2 and β=1 the formula reduces to y = 1^2/1! * x * e^(-x) = x*e^(-x), which
            ' peaks at x=1 with y≈0.368 and has mostly decayed by the end of the 0..5 range.
            Case "伽玛分布" 'P(x)=β^n/(n-1)!*x^(n-1)*e^(-βx) 
                Lblshowfunc.Location = New Point(20, 88)
                Lblshowfunc.Text = "Y=β^n/(n-1)!*x^(n-1)*e^(-βx)"
                Labela.Visible = True
                Labela.Text = "n"
                TxtA.Visible = True
                TxtA.Text = 2
                Labelb.Visible = True
                Labelb.Text = "β"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = False
                Labelc.Text = "c"
                TxtC.Visible = False
                TxtC.Text = ""
                ' The range starts at 0 because the gamma formula is written for non-negative x.
                TxtXS.Text = 0
                TxtXE.Text = 5
            Case "对数正态分布" 'P(x)=e^(-(ln(x)-μ)^2/(2*δ))/(sqr(2*PI)*δx) 
                Lblshowfunc.Location = New Point(20, 88)
                Lblshowfunc.Text = "Y=e^(-(ln(x)-μ)^2/(2*δ))/(sqr(2*Π)*δx)"
                Labela.Visible = True
                Labela.Text = "μ"
                TxtA.Visible = True
                TxtA.Text = 0
                Labelb.Visible = True
                Labelb.Text = "δ"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = False
                Labelc.Text = "c"
                TxtC.Visible = False
                TxtC.Text = ""
                TxtXS.Text = 0
                TxtXE.Text = 5
            ' With m=2 and n=1 the formula gives 3!/(1!*2!)... actually (2+1+1)!/(1!*2!) = 24/2 =
            ' 12, so y = 12x^2(1-x); at x=0.5 this is 12*0.25*0.5 = 1.5.
            Case "贝塔分布" 'P(x)=(m+n+1)!*x^m*(1-x)^n/(n!m!) 0<=x<=1 
                Lblshowfunc.Location = New Point(20, 88)
                Lblshowfunc.Text = "Y=(m+n+1)!*x^m*(1-x)^n/(n!m!)"
                Labela.Visible = True
                Labela.Text = "m"
                TxtA.Visible = True
                TxtA.Text = 2
                Labelb.Visible = True
                Labelb.Text = "n"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = False
                Labelc.Text = "c"
                TxtC.Visible = False
                TxtC.Text = ""
                ' 0..1 matches the 0<=x<=1 interval noted in the case comment.
                TxtXS.Text = 0
                TxtXE.Text = 1
            ' Defaults a=1, b=1, c=0 give y=x^2+x, whose vertex at x=-0.5, y=-0.25 sits near the
            ' middle of -5..5.
            Case "二次函数" ' =aX^2+bX+c 
                Lblshowfunc.Text = "Y=aX^2+bX+c"
                Labela.Visible = True
                Labela.Text = "a"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "b"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "c"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -5
                TxtXE.Text = 5
            ' Only a, the base, is used, so the b and c pairs are hidden and their boxes cleared.
            Case "对数函数" ' =Log(a,x) 
                Lblshowfunc.Text = "Y=Log(a,X)"
                Labela.Visible = True
                Labela.Text = "a"
                TxtA.Visible = True
                TxtA.Text = 3
                Labelb.Visible = False
                Labelb.Text = "b"
                TxtB.Visible = False
                TxtB.Text = ""
                Labelc.Visible = False
                Labelc.Text = "c"
                TxtC.Visible = False
                TxtC.Text = ""
                ' The range starts at 0.1, not 0, because the logarithm has no value at 0. With
                ' base 3, the first point is log3(0.1) ≈ -2.10.
                TxtXS.Text = 0.1
                TxtXE.Text = 15
            ' With a=3 this is the cubic y=X^3, running from -125 at X=-5 to 125 at X=5.
            Case "幂函数" ' =X^a  
                Lblshowfunc.Text = "Y=X^a"
                Labela.Visible = True
                Labela.Text = "a"
                TxtA.Visible = True
                TxtA.Text = 3
                Labelb.Visible = False
                Labelb.Text = "b"
                TxtB.Visible = False
                TxtB.Text = ""
                Labelc.Visible = False
                Labelc.Text = "c"
                TxtC.Visible = False
                TxtC.Text = ""
                TxtXS.Text = -5
                TxtXE.Text = 5
            ' With a=3 over -1..1, y runs from 1/3 up to 3.
            Case "指数函数" ' =a^X
                Lblshowfunc.Text = "Y=a^X"
                Labela.Visible = True
                Labela.Text = "a"
                TxtA.Visible = True
                TxtA.Text = 3
                Labelb.Visible = False
                Labelb.Text = "b"
                TxtB.Visible = False
                TxtB.Text = ""
                Labelc.Visible = False
                Labelc.Text = "c"
                TxtC.Visible = False
                TxtC.Text = ""
                TxtXS.Text = -1
                TxtXE.Text = 1
            ' All trigonometric and hyperbolic kinds share the A, ω, φ layout. Defaults A=1, ω=1,
            ' φ=0 give the plain function, and -6.28..6.28 is roughly ±2π, two full periods.
            Case "正弦函数"
                Lblshowfunc.Text = "y=Asin(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -6.28
                TxtXE.Text = 6.28
            Case "余弦函数"
                Lblshowfunc.Text = "y=Acos(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -6.28
                TxtXE.Text = 6.28
            ' ±1.5 stays inside ±π/2 ≈ ±1.571, where tan has its asymptotes for ω=1 and φ=0. The
            ' curve still climbs to about ±14.1 at the ends.
            Case "正切函数"
                Lblshowfunc.Text = "y=Atg(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -1.5
                TxtXE.Text = 1.5
            ' ±3 ends just short of ±π, where cot has asymptotes for the default ω and φ.
            Case "余切函数"
                Lblshowfunc.Text = "y=Actg(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -3
                TxtXE.Text = 3
            ' ±6 stays just inside ±2π, about ±6.283, for the default ω and φ.
            Case "正割函数"
                Lblshowfunc.Text = "y=Asec(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -6
                TxtXE.Text = 6
            Case "余割函数"
                Lblshowfunc.Text = "y=Acsc(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -6
                TxtXE.Text = 6
            ' With ω=1 and φ=0, -1..1 is exactly the interval on which ωx+φ is a valid arcsine
            ' argument.
            Case "反正弦函数"
                Lblshowfunc.Text = "y=Aasin(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -1
                TxtXE.Text = 1
            ' The range is the same -1..1 as the arcsine case for the same reason.
            Case "反余弦函数"
                Lblshowfunc.Text = "y=Aacos(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -1
                TxtXE.Text = 1
            ' Arctangent accepts any argument, so ±3 only sets how much of its flattening toward
            ' ±π/2 is shown.
            Case "反正切函数"
                Lblshowfunc.Text = "y=Aatg(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -3
                TxtXE.Text = 3
            Case "反余切函数"
                Lblshowfunc.Text = "y=Aactg(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -5
                TxtXE.Text = 5
            ' sinh grows fast: at the range end, sinh(2) ≈ 3.63.
            Case "双曲正弦函数"
                Lblshowfunc.Text = "y=Ashx(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -2
                TxtXE.Text = 2
            Case "双曲余弦函数"
                Lblshowfunc.Text = "y=Achx(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -2
                TxtXE.Text = 2
            ' A wider ±4 range shows tanh flattening out, since tanh(4) ≈ 0.9993.
            Case "双曲正切函数"
                Lblshowfunc.Text = "y=Athx(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -4
                TxtXE.Text = 4
            Case "反双曲正弦函数"
                Lblshowfunc.Text = "y=Aashx(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -4
                TxtXE.Text = 4
            Case "反双曲余弦函数"
                Lblshowfunc.Text = "y=Aachx(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -4
                TxtXE.Text = 4
            ' With the defaults, -1..1 is the edge of the open interval where ωx+φ is a valid
            ' inverse hyperbolic tangent argument.
            Case "反双曲正切函数"
                Lblshowfunc.Text = "y=Aathx(ωx+φ)"
                Labela.Visible = True
                Labela.Text = "A"
                TxtA.Visible = True
                TxtA.Text = 1
                Labelb.Visible = True
                Labelb.Text = "ω"
                TxtB.Visible = True
                TxtB.Text = 1
                Labelc.Visible = True
                Labelc.Text = "φ"
                TxtC.Visible = True
                TxtC.Text = 0
                TxtXS.Text = -1
                TxtXE.Text = 1
        End Select
    End Sub
 
End Class
