''' <summary>
''' The rules of the equation text that the solver and the checks rest on.
''' </summary>
Public Class MathTests

    ''' <summary>
    ''' Restore changes its argument ByRef, so this returns the rewritten text.
    ''' </summary>
    Private Shared Function Restored(ByVal Fm As String) As String
        MathMethodsBasic.Restore(Fm)
        Return Fm
    End Function

    ''' <summary>
    ''' Element is returned at once, before another TakeApart can replace it.
    ''' </summary>
    Private Shared Function Parts(ByVal Fm As String) As String()
        MathMethodsBasic.TakeApart(Fm)
        Return MathMethodsBasic.Element
    End Function

    <Test>
    Public Sub RestoreAndMakeConvertBetweenDisplayAndExplicitForms()
        ' Each row is a display form and the explicit form Restore must give for it, with
        ' brackets, "*", decimals and letter products included.
        Dim Cases = {{"x-y=3", "+1x-1y=+3"}, {"x/2+3x/4=-y/3", "+1/2x+3/4x=-1/3y"},
                     {"(x+y)/3=2", "+1(+1x+1y)/3=+2"}, {"-(x-2)=0.5y", "-1(+1x-2)=+0.5y"},
                     {"3*2+y=7", "+3*2+1y=+7"}, {"3*(-1)+y=7", "+3*(-1)+1y=+7"}, {"xy=3", "+1xy=+3"}}
        For I As Integer = 0 To Cases.GetLength(0) - 1
            Assert.AreEqual(Cases(I, 1), Restored(Cases(I, 0)), Cases(I, 0))
            ' A second Restore leaves explicit text as it is, which lets the other methods call
            ' Restore on text that may already be explicit.
            Assert.AreEqual(Cases(I, 1), Restored(Cases(I, 1)), "explicit text stays as it is")
        Next
        Assert.AreEqual("x-y=3", MathMethodsBasic.Make("+1x-1y=+3"))
        Assert.AreEqual("x+2y=3", MathMethodsBasic.Make("1x+2y=3"))
        Assert.AreEqual("-x+3y=5", MathMethodsBasic.Make("-1x+3y=5"))
        ' "-1(+1y)" loses both ones and the "+" after the bracket, while "11x" keeps its digits
        ' because its first 1 is followed by a digit, not a letter.
        Assert.AreEqual("11x-(y)=1/2", MathMethodsBasic.Make("+11x-1(+1y)=+1/2"))
    End Sub

    <Test>
    Public Sub TakeApartSplitsSignedTermsBracketsAndCoefficients()
        ' The bracket's factor, both brackets and each signed term are separate elements.
        Assert.AreEqual({"+2", "(", "+1x", "+1y", ")", "-1y", "=", "+5"}, Parts("2(x+y)-y=5"))
        Assert.AreEqual({"+1/3", "(", "+1x", "+1y", ")", "=", "+2"}, Parts("+1/3(+1x+1y)=+2"))
        Dim Coefficients = {{"+2x", "+2", "x"}, {"-1/2y", "-1/2", "y"}, {"+5", "+5", ""}, {"3y", "3", "y"}, {"x", "1", "x"}, {"-y", "-1", "y"}}
        For I As Integer = 0 To Coefficients.GetLength(0) - 1
            Assert.AreEqual(Coefficients(I, 1), MathMethodsBasic.CoTrim(Coefficients(I, 0)))
            Assert.AreEqual(Coefficients(I, 2), MathMethodsBasic.VarTrim(Coefficients(I, 0)))
        Next
        ' "(" has no coefficient, so CoTrim gives "" and DecimalDepth 0.
        Assert.AreEqual(0, MathMethodsBasic.DecimalDepth(MathMethodsBasic.CoTrim("(")))
        Assert.AreEqual(2, MathMethodsBasic.DecimalDepth("+0.25"))
    End Sub

    <Test>
    Public Sub ArithmeticKeepsExactSignedFractions()
        ' A cancelled letter term vanishes as "", while a cancelled constant stays as "+0".
        Assert.AreEqual("", MathMethodsBasic.Add("+2x", "-2x"), "a vanished letter term")
        Assert.AreEqual("+0", MathMethodsBasic.Add("+5", "-5"), "a vanished constant")
        Assert.AreEqual("+5/6x", MathMethodsBasic.Add("+1/2x", "+1/3x"))
        Assert.AreEqual("+3/4", MathMethodsBasic.Add("+0.5", "+0.25"))
        Assert.AreEqual("-3x", MathMethodsBasic.Mlt("-1", "+3x"))
        Assert.AreEqual("+2", MathMethodsBasic.Mlt("+6", "1/3"))
        Assert.AreEqual("-1/2y", MathMethodsBasic.Mlt("-2/3", "+3/4y"))
        Assert.AreEqual({"+1/2", "+3/1", "-2/3"}, {MathMethodsBasic.CFract("0.5"), MathMethodsBasic.CFract("+3"), MathMethodsBasic.CFract("-4/6")})
        Assert.AreEqual({"+0.25", "-0.5"}, {MathMethodsBasic.SignAdd(0.25), MathMethodsBasic.SignAdd(-0.5)})
        ' GCD is positive even for negative input and GCD(0, -5) is 5; LCM(-4, 6) is 12.
        Assert.AreEqual({2, 5, 2, 12}, {MathMethodsBasic.GCD(-4, 6), MathMethodsBasic.GCD(0, -5), MathMethodsBasic.LCM(1, 2), MathMethodsBasic.LCM(-4, 6)})
    End Sub

    <Test>
    Public Sub MltFmMultipliesBothSidesAndABracketByItsFactorOnly()
        ' K is 10 ^ 2, so 100. Only the bracket's factor 0.3 is scaled, to 30, and the bracket's
        ' contents are unchanged.
        Assert.AreEqual("+30(+1x+2)+25y=+100", MathMethodsBasic.MltFm("+0.3(+1x+2)+0.25y=+1", 10 ^ 2))
        Assert.AreEqual("-1x+1y=-3", MathMethodsBasic.MltFm("x-y=3", "-1"))
        Assert.AreEqual("+2x+3y=+1", MathMethodsBasic.MltFm("+4x+6y=+2", "+1/2"))
    End Sub

    <Test>
    Public Sub BracketAndTransposeMoveTermsWithTheirSigns()
        ' The last case nests one bracket in another; the inner one goes first.
        Dim Cases = {{"+2(+1x-3y)=+4", "+2x-6y=+4"}, {"-(x+y)=2", "-1x-1y=+2"}, {"(x+y)/3=2", "+1/3x+1/3y=+2"},
                     {"2(0.5x+y)=5", "+1x+2y=+5"}, {"2(x+3(y+1))=4", "+2x+6y+6=+4"}}
        For I As Integer = 0 To Cases.GetLength(0) - 1
            Dim Fm = Cases(I, 0)
            MathMethodsBasic.Bracket(Fm)
            Assert.AreEqual(Cases(I, 1), Fm, Cases(I, 0))
        Next
        ' The middle column is the Mode passed to Transpose.
        Dim Moves = {{"+2x+6+3y=+19", "1", "+2x+3y=+19-6"}, {"x=2y", "1", "+1x-2y=+0"}, {"3=x", "1", "-1x=-3"}, {"x+y=3", "0", "+1x+1y-3=+0"}}
        For I As Integer = 0 To Moves.GetLength(0) - 1
            Dim Fm = Moves(I, 0)
            MathMethodsBasic.Transpose(Fm, CInt(Moves(I, 1)))
            Assert.AreEqual(Moves(I, 2), Fm, Moves(I, 0))
        Next
    End Sub

    <Test>
    Public Sub StandardFormHasWholeCoprimeCoefficientsLeadingPlus()
        Dim Fm = "+2x+3x-5+5=+0"
        MathMethodsBasic.CombineLikeTerms(Fm, 0)
        Assert.AreEqual("+5x=+0", Fm)
        ' In Mode 1 the x terms cancel away, but the right side's constant sum stays as "+0".
        Fm = "+1x-1x+2=+1-1"
        MathMethodsBasic.CombineLikeTerms(Fm, 1)
        Assert.AreEqual("+2=+0", Fm)
        Fm = "+3-1y+2x=+0"
        MathMethodsBasic.AlignTerms(Fm)
        Assert.AreEqual("+2x-1y+3=+0", Fm)
        ' Each pair shows the denominators or decimals cleared, the common divisor removed and a
        ' leading minus turned to plus.
        For Each Pair In {({"+1/3x+1/3y-2=+0", "+1x+1y-6=+0"}), ({"-2x+4y=+0", "+1x-2y=+0"}), ({"+0.5x-1.5y=+1", "+1x-3y=+2"})}
            Fm = Pair(0)
            MathMethodsBasic.ClearEquation(Fm)
            Assert.AreEqual(Pair(1), Fm, Pair(0))
        Next
        ' A pair with a bracket, a fraction and a decimal is accepted. A product of letters, a
        ' third letter, a one-letter equation or a single equation is rejected.
        Assert.IsTrue(New IsSimultaneous("2(x+y)/3=y & 0.5x-y=1").ResultIsSimultaneous())
        For Each Rejected In {"xy=3&x+y=2", "x+y=3&x+z=2", "x+y=3&x=2", "x+y=3"}
            Assert.IsFalse(New IsSimultaneous(Rejected).ResultIsSimultaneous(), Rejected)
        Next
    End Sub

End Class
