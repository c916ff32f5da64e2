''' <summary>
''' Fills the shared func table and Round directly, then checks that GetResult keeps operator
''' precedence without opening any form.
''' </summary>
Public Class ExpressionTests
    <Fact>
    Public Sub ArithmeticFollowsOperatorPrecedence()
        ReDim func(1, 0)
        func(0, 0) = "sin(" : func(1, 0) = "sin@("
        Round = 4
        Assert.Equal(7.0, CDbl(GetResult("1+2*3")))
        Assert.Equal(21.0, CDbl(GetResult("(1+2)*(3+4)")))
    End Sub
End Class
