''' <summary>
''' Generates practice pairs of two-variable linear equations for a named course and stores each
''' pair as one string, with the two equations joined by a comma. The constructor picks the course's
''' recipe, and that recipe calls generator functions in a fixed order and appends their pairs to
''' SimulEquation, which ResultEquation hands out. Base generators enumerate coefficient sets that
''' pass course-specific divisibility tests, choose integer solutions from -3 to 3 excluding 0, and
''' keep only pairs whose constants stay under 10 in magnitude. Derived generators rewrite a base
''' pair by exchanging x and y, negating the second equation or swapping the two equations. Each
''' generator seeds a new Random from the current millisecond, so BuyTime pauses between generator
''' calls.
''' </summary>
Public Class BuildSimultaneousEquation

    ''' <summary>
    ''' Filled only by the constructor. Each entry is one "first,second" equation pair, kept in the
    ''' order the course recipe appends them.
    ''' </summary>
    Private SimulEquation As List(Of String) = New List(Of String)
    Private Course As String

    ''' <summary>
    ''' Builds the whole set during construction; a course name that matches no case leaves the list
    ''' empty.
    ''' </summary>
    Sub New(Course As String)
        GetSimulEquation(Course)
    End Sub

    Function ResultEquation() As List(Of String)
        ' Returns the field itself rather than a copy, so a caller's changes to the list show up
        ' in this object.
        Return SimulEquation
    End Function

    Private Sub GetSimulEquation(Course As String)

        Select Case Course

            Case "AddSubBasic" : GetAddSubBasic()
            Case "AddSubStandard" : GetAddSubStandard()
            Case "AddSubAdvanced" : GetAddSubAdvanced()

            Case "Substitute" : GetSubstitute()

        End Select

    End Sub

    ''' <summary>
    ''' Four pairs, one from each of Build1 to Build4, with a pause between builders so their
    ''' millisecond seeds are likely to differ.
    ''' </summary>
    Private Sub GetAddSubBasic()
        SimulEquation.Add(Build1)
        BuyTime()
        SimulEquation.Add(Build2)
        BuyTime()
        SimulEquation.Add(Build3)
        BuyTime()
        SimulEquation.Add(Build4)
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the basic course, using Build5 to Build8, whose pairs need one
    ''' equation scaled before a variable cancels.
    ''' </summary>
    Private Sub GetAddSubStandard()
        SimulEquation.Add(Build5)
        BuyTime()
        SimulEquation.Add(Build6)
        BuyTime()
        SimulEquation.Add(Build7)
        BuyTime()
        SimulEquation.Add(Build8)
    End Sub

    Private Sub GetAddSubAdvanced()
        ' Three independent Build9 pairs, each preceded by a pause.
        For x = 0 To 2
            BuyTime()
            SimulEquation.Add(Build9)
        Next
    End Sub

    Private Sub GetSubstitute()
        ' Seeded once per call; both random choices below are drawn from this one generator.
        Dim r As New Random(DateTime.Now.Millisecond)
        SimulEquation.Add(SBuild1)
        BuyTime()
        ' The upper bound of Random.Next is exclusive, so this picks 2, 3 or 4; the second call
        ' likewise picks 6, 7 or 8.
        Select Case r.Next(2, 5)
            Case 2 : SimulEquation.Add(SBuild2)
            Case 3 : SimulEquation.Add(SBuild3)
            Case 4 : SimulEquation.Add(SBuild4)
        End Select
        BuyTime()
        SimulEquation.Add(SBuild5)
        ' k is drawn before the pause, so the pause only separates the seed of SBuild5 from the
        ' seed of the builder chosen below.
        Dim k = r.Next(6, 9)
        BuyTime()
        Select Case k
            Case 6 : SimulEquation.Add(SBuild6)
            Case 7 : SimulEquation.Add(SBuild7)
            Case 8 : SimulEquation.Add(SBuild8)
        End Select
    End Sub

    ''' <summary>
    ''' Base pair for the basic course: the x coefficients are opposites, so adding the two
    ''' equations removes x.
    ''' </summary>
    Private Function Build1() As String

        Dim Elements As New List(Of String)
        Dim SEElementsCollection As New List(Of String)
        Dim EL1, EL2, Er1, Er2 As Integer

        For EL1 = -3 To 3 Step 1
            ' Nothing converts to 0 for an Integer, so this check and the ones like it skip zero
            ' coefficients.
            If EL1 = Nothing Then Continue For
            For EL2 = -5 To 5
                If EL2 = Nothing Then Continue For
                For Er1 = -3 To 3 Step 1
                    If Er1 = Nothing Then Continue For
                    For Er2 = -5 To 5 Step 1
                        If Er2 = Nothing Then Continue For
                        ' Example: EL1=2, EL2=3, Er1=-2, Er2=5 passes: neither y coefficient is
                        ' ±1, 2 = -(-2), 3 ≠ 5, and GCD(2,3), GCD(-2,5) and GCD(3,5) are all 1.
                        Dim A = Math.Abs(EL2) <> 1 And Math.Abs(Er2) <> 1
                        Dim B = EL1 = -Er1 And EL2 <> Er2
                        Dim C = MathMethodsBasic.GCD(EL1, EL2) = 1 And MathMethodsBasic.GCD(Er1, Er2) = 1
                        Dim D = MathMethodsBasic.GCD(EL2, Er2) = 1
                        Dim IsKaisou = A And B And C = True And D
                        If IsKaisou = True Then SEElementsCollection.Add(EL1 & "," & EL2 & "," & Er1 & "," & Er2)
                    Next
                Next
            Next
        Next

        Dim r As New Random(DateTime.Now.Millisecond)
        Dim n As List(Of Integer) = New List(Of Integer) From {-3, -2, -1, 1, 2, 3}
        Dim ResultsElements() As String

        For Each x In SEElementsCollection
            ResultsElements = x.Split(",")
            EL1 = ResultsElements(0)
            EL2 = ResultsElements(1)
            Er1 = ResultsElements(2)
            Er2 = ResultsElements(3)

            Dim Listup As New List(Of String)

            ' Tries all 36 solutions (a, b). With a and b both ±1, |Er| ≤ 3+5 = 8 and |Er0| ≤ 8,
            ' so Listup always gets at least one entry. For the set above, a=1, b=-1 gives Er=-1
            ' and Er0=-7, so "2x+3y=-1" and "-2x+5y=-7".
            For Each a In n
                For Each b In n
                    Dim T1 = a : Dim T2 = b
                    Dim Er = EL1 * T1 + EL2 * T2
                    Dim Er0 = Er1 * T1 + Er2 * T2
                    If Math.Abs(Er) < 10 And Math.Abs(Er0) < 10 Then
                        Dim ExpEL As String
                        ' A positive y coefficient needs an explicit "+"; a negative one brings
                        ' its own "-" from the number.
                        If EL2 > 0 Then
                            ExpEL = EL1 & "x+" & EL2 & "y=" & Er
                        Else
                            ExpEL = EL1 & "x" & EL2 & "y=" & Er
                        End If
                        Dim ExpEl0 As String
                        If Er2 > 0 Then
                            ExpEl0 = Er1 & "x+" & Er2 & "y=" & Er0
                        Else
                            ExpEl0 = Er1 & "x" & Er2 & "y=" & Er0
                        End If
                        Listup.Add(ExpEL & "," & ExpEl0)
                    End If
                Next
            Next
            ' One solution is kept at random for each coefficient set, and then one pair is picked
            ' from all the sets at the end.
            Elements.Add(Listup(r.Next(0, Listup.Count)))
        Next

        For x = 0 To Elements.Count - 1

            ResultsElements = Elements(x).Split(",")
            ' Each equation is passed separately through MathMethodsBasic.Make, then the pair is
            ' rejoined with a comma.
            Elements(x) = MathMethodsBasic.Make(ResultsElements(0)) & "," & MathMethodsBasic.Make(ResultsElements(1))

        Next

        Build1 = Elements(r.Next(0, Elements.Count))

    End Function

    ''' <summary>
    ''' Exchanges x and y in both equations of a Build1 pair, so the y coefficients become the
    ''' opposites instead. Example: 2x+3y=-1 becomes 3x+2y=-1, and the solution (1,-1) becomes
    ''' (-1,1).
    ''' </summary>
    Private Function Build2() As String

        Dim Pair As String = Build1()
        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(0)
        Dim Eq2 As String = Eqs(1)

        Eq1 = Exchange(Eq1)
        Eq2 = Exchange(Eq2)

        Pair = Eq1 & "," & Eq2
        Build2 = Pair

    End Function

    ''' <summary>
    ''' Negates the second equation of a Build1 pair. Its x coefficient then equals the first one's,
    ''' so x is removed by subtracting rather than adding.
    ''' </summary>
    Private Function Build3() As String

        Dim Pair As String = Build1()
        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(0)
        Dim Eq2 As String = Eqs(1)

        MathMethodsBasic.Restore(Eq2)

        ' Normalised before the sign flip so a zero right side is not turned into "=-0".
        If Eq2.Contains("=+0") Then Eq2 = Eq2.Replace("=+0", "=0")

        ' The "@" placeholder lets "+" and "-" trade places. Two direct replacements would leave
        ' every sign the same. Every term must carry an explicit sign for the whole equation to be
        ' multiplied by -1.
        Eq2 = Eq2.Replace("+", "@")
        Eq2 = Eq2.Replace("-", "+")
        Eq2 = Eq2.Replace("@", "-")

        Eq2 = MathMethodsBasic.Make(Eq2)

        Pair = Eq1 & "," & Eq2

        Build3 = Pair

    End Function

    ''' <summary>
    ''' Applies the same negation as Build3 to a Build2 pair, so the y coefficients become equal.
    ''' </summary>
    Private Function Build4() As String

        Dim Pair As String = Build2()

        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(0)
        Dim Eq2 As String = Eqs(1)

        MathMethodsBasic.Restore(Eq2)

        If Eq2.Contains("=+0") Then Eq2 = Eq2.Replace("=+0", "=0")

        Eq2 = Eq2.Replace("+", "@")
        Eq2 = Eq2.Replace("-", "+")
        Eq2 = Eq2.Replace("@", "-")

        Eq2 = MathMethodsBasic.Make(Eq2)

        Pair = Eq1 & "," & Eq2

        Build4 = Pair

    End Function

    ''' <summary>
    ''' Base pair for the standard course: the first x coefficient divides the second, while neither
    ''' y coefficient divides the other. Eliminating x therefore needs the first equation scaled.
    ''' </summary>
    Private Function Build5() As String
        Dim Elements As New List(Of String)
        Dim SEElementsCollection As New List(Of String)
        Dim EL1, EL2, Er1, Er2 As Integer

        For EL1 = -5 To 5 Step 1
            If EL1 = Nothing Then Continue For
            For EL2 = -5 To 5
                If EL2 = Nothing Then Continue For
                For Er1 = -9 To 9 Step 1
                    If Er1 = Nothing Then Continue For
                    ' A first x coefficient of ±1 divides anything, so the second x coefficient is
                    ' held to |Er1| ≤ 3 in that case.
                    If Math.Abs(EL1) = 1 And Math.Abs(Er1) > 3 Then Continue For
                    For Er2 = -5 To 5 Step 1
                        If Er2 = Nothing Then Continue For
                        Dim A = MathMethodsBasic.GCD(EL1, EL2) = 1 And MathMethodsBasic.GCD(Er1, Er2) = 1
                        ' Example: EL1=2, EL2=3, Er1=6, Er2=5 passes. GCD(2,6)=2 equals EL1 and
                        ' |2| ≠ |6|, while GCD(3,5)=1 matches neither 3 nor 5.
                        Dim B = MathMethodsBasic.GCD(EL1, Er1) = EL1 And Math.Abs(EL1) <> Math.Abs(Er1)
                        Dim C = MathMethodsBasic.GCD(EL2, Er2) <> Math.Abs(EL2) And MathMethodsBasic.GCD(EL2, Er2) <> Math.Abs(Er2)
                        Dim IsKaisou = A And B = True And C
                        If IsKaisou = True Then SEElementsCollection.Add(EL1 & "," & EL2 & "," & Er1 & "," & Er2)
                    Next
                Next
            Next
        Next

        Dim r As New Random(DateTime.Now.Millisecond)
        Dim n As List(Of Integer) = New List(Of Integer) From {-3, -2, -1, 1, 2, 3}
        Dim ResultsElements() As String

        For Each x In SEElementsCollection
            ResultsElements = x.Split(",")
            EL1 = ResultsElements(0)
            EL2 = ResultsElements(1)
            Er1 = ResultsElements(2)
            Er2 = ResultsElements(3)

            ' Only one random solution is tried per set, and the set adds nothing if a constant
            ' reaches 10. For the example above, T1=1 and T2=-1 give "2x+3y=-1" and "6x+5y=1".
            Dim T1 = n(r.Next(0, n.Count))
            Dim T2 = n(r.Next(0, n.Count))
            Dim Er = EL1 * T1 + EL2 * T2
            Dim Er0 = Er1 * T1 + Er2 * T2
            If Math.Abs(Er) < 10 And Math.Abs(Er0) < 10 Then
                Dim ExpEL As String
                If EL2 > 0 Then
                    ExpEL = EL1 & "x+" & EL2 & "y=" & Er
                Else
                    ExpEL = EL1 & "x" & EL2 & "y=" & Er
                End If
                Dim ExpEl0 As String
                If Er2 > 0 Then
                    ExpEl0 = Er1 & "x+" & Er2 & "y=" & Er0
                Else
                    ExpEl0 = Er1 & "x" & Er2 & "y=" & Er0
                End If
                Elements.Add(ExpEL & "," & ExpEl0)
            End If
        Next

        For x = 0 To Elements.Count - 1

            ResultsElements = Elements(x).Split(",")
            Elements(x) = MathMethodsBasic.Make(ResultsElements(0)) & "," & MathMethodsBasic.Make(ResultsElements(1))

        Next

        Build5 = Elements(r.Next(0, Elements.Count))

    End Function

    ''' <summary>
    ''' Build5 with x and y exchanged in both equations, so the divisibility now sits on the y
    ''' coefficients.
    ''' </summary>
    Private Function Build6() As String

        Dim Pair As String = Build5()

        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(0)
        Dim Eq2 As String = Eqs(1)

        Eq1 = Exchange(Eq1)
        Eq2 = Exchange(Eq2)

        Pair = Eq1 & "," & Eq2
        Build6 = Pair

    End Function

    ''' <summary>
    ''' Build5 with the two equations in reverse order.
    ''' </summary>
    Private Function Build7() As String

        Dim Pair As String = Build5()
        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(1)
        Dim Eq2 As String = Eqs(0)

        Pair = Eq1 & "," & Eq2

        Build7 = Pair

    End Function

    ''' <summary>
    ''' Build6 with the two equations in reverse order.
    ''' </summary>
    Private Function Build8() As String

        Dim Pair As String = Build6()
        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(1)
        Dim Eq2 As String = Eqs(0)

        Pair = Eq1 & "," & Eq2

        Build8 = Pair

    End Function

    ''' <summary>
    ''' Base pair for the advanced course: no coefficient is ±1, and within each variable neither
    ''' coefficient divides the other. Both equations must be scaled to eliminate either variable.
    ''' </summary>
    Private Function Build9() As String
        Dim Elements As New List(Of String)
        Dim SEElementsCollection As New List(Of String)
        Dim EL1, EL2, Er1, Er2 As Integer

        For EL1 = 1 To 5 Step 1
            If EL1 = Nothing Then Continue For
            For EL2 = -5 To 5
                If EL2 = Nothing Then Continue For
                For Er1 = -5 To 5 Step 1
                    If Er1 = Nothing Then Continue For
                    For Er2 = -5 To 5 Step 1
                        If Er2 = Nothing Then Continue For
                        Dim A = MathMethodsBasic.GCD(EL1, EL2) = 1 And MathMethodsBasic.GCD(Er1, Er2) = 1
                        Dim B = Math.Abs(EL1) <> 1 And Math.Abs(EL2) <> 1 And Math.Abs(Er1) <> 1 And Math.Abs(Er2) <> 1
                        Dim C = Math.Abs(EL1) <> Math.Abs(Er1) And Math.Abs(EL2) <> Math.Abs(Er2)
                        ' An LCM that equals neither absolute value means neither divides the
                        ' other. Example: 2x+3y and 3x+5y pass, with LCM(2,3)=6 and LCM(3,5)=15;
                        ' T1=T2=1 gives "2x+3y=5,3x+5y=8".
                        Dim D = MathMethodsBasic.LCM(Math.Abs(EL1), Math.Abs(Er1)) <> Math.Abs(EL1) And MathMethodsBasic.LCM(Math.Abs(EL1), Math.Abs(Er1)) <> Math.Abs(Er1)
                        Dim E = MathMethodsBasic.LCM(Math.Abs(EL2), Math.Abs(Er2)) <> Math.Abs(EL2) And MathMethodsBasic.LCM(Math.Abs(EL2), Math.Abs(Er2)) <> Math.Abs(Er2)
                        Dim IsKaisou = A And B = True And C = True And D = True And E
                        If IsKaisou = True Then SEElementsCollection.Add(EL1 & "," & EL2 & "," & Er1 & "," & Er2)
                    Next
                Next
            Next
        Next

        Dim r As New Random(DateTime.Now.Millisecond)
        Dim n As List(Of Integer) = New List(Of Integer) From {-3, -2, -1, 1, 2, 3}
        Dim ResultsElements() As String

        For Each x In SEElementsCollection
            ResultsElements = x.Split(",")
            EL1 = ResultsElements(0)
            EL2 = ResultsElements(1)
            Er1 = ResultsElements(2)
            Er2 = ResultsElements(3)

            Dim T1 = n(r.Next(0, n.Count))
            Dim T2 = n(r.Next(0, n.Count))
            Dim Er = EL1 * T1 + EL2 * T2
            Dim Er0 = Er1 * T1 + Er2 * T2
            If Math.Abs(Er) < 10 And Math.Abs(Er0) < 10 Then
                Dim ExpEL As String
                If EL2 > 0 Then
                    ExpEL = EL1 & "x+" & EL2 & "y=" & Er
                Else
                    ExpEL = EL1 & "x" & EL2 & "y=" & Er
                End If
                Dim ExpEl0 As String
                If Er2 > 0 Then
                    ExpEl0 = Er1 & "x+" & Er2 & "y=" & Er0
                Else
                    ExpEl0 = Er1 & "x" & Er2 & "y=" & Er0
                End If
                Elements.Add(ExpEL & "," & ExpEl0)
            End If
        Next

        ' Unlike Build1 and Build5, the chosen pair is returned as concatenated, without passing
        ' through MathMethodsBasic.Make.
        Build9 = Elements(r.Next(0, Elements.Count))

    End Function

    ''' <summary>
    ''' First equation is solved for x as x = EL2·y + Er, ready to substitute into the second, whose
    ''' x coefficient is ±1.
    ''' </summary>
    Private Function SBuild1() As String

        Dim Elements As New List(Of String)
        Dim SEElementsCollection As New List(Of String)
        Dim EL1 As Integer = 1
        Dim EL2, Er1, Er2 As Integer

        For Er1 = -1 To 1 Step 1
            If Er1 = Nothing Then Continue For
            For EL2 = -5 To 5
                If EL2 = Nothing Then Continue For
                For Er2 = -5 To 5
                    If Er2 = Nothing Then Continue For
                    Dim A = Math.Abs(EL2) <> Math.Abs(Er2)
                    If A = True Then SEElementsCollection.Add(EL1 & "," & EL2 & "," & Er1 & "," & Er2)
                Next
            Next
        Next

        Dim r As New Random(DateTime.Now.Millisecond)
        Dim n As List(Of Integer) = New List(Of Integer) From {-3, -2, -1, 1, 2, 3}
        Dim ResultsElements() As String

        For Each x In SEElementsCollection
            ResultsElements = x.Split(",")
            EL1 = ResultsElements(0)
            EL2 = ResultsElements(1)
            Er1 = ResultsElements(2)
            Er2 = ResultsElements(3)

            Dim T1 = n(r.Next(0, n.Count))
            Dim T2 = n(r.Next(0, n.Count))

            ' Er is the constant left after moving EL2·y to the right; a zero constant skips the
            ' set. Example: EL2=2, Er1=1, Er2=3, T1=1, T2=2 gives Er=1-4=-3 and Er0=1+6=7, so
            ' "1x=2y-3" and "1x+3y=7".
            Dim Er = EL1 * T1 - EL2 * T2
            If Er = Nothing Then Continue For

            Dim Er0 = Er1 * T1 + Er2 * T2
            If Math.Abs(Er) < 10 And Math.Abs(Er0) < 10 Then
                Dim ExpEL As String
                ' A positive constant needs an explicit "+"; a negative one brings its own "-".
                If Er > 0 Then
                    ExpEL = EL1 & "x=" & EL2 & "y+" & Er
                Else
                    ExpEL = EL1 & "x=" & EL2 & "y" & Er
                End If
                Dim ExpEl0 As String
                If Er2 > 0 Then
                    ExpEl0 = Er1 & "x+" & Er2 & "y=" & Er0
                Else
                    ExpEl0 = Er1 & "x" & Er2 & "y=" & Er0
                End If
                MathMethodsBasic.Restore(ExpEL)
                MathMethodsBasic.Restore(ExpEl0)
                ExpEL = MathMethodsBasic.Make(ExpEL)
                ExpEl0 = MathMethodsBasic.Make(ExpEl0)
                Elements.Add(ExpEL & "," & ExpEl0)
            End If
        Next

        SBuild1 = Elements(r.Next(0, Elements.Count))

    End Function

    ''' <summary>
    ''' Exchanges x and y in both equations, so the first equation is solved for y instead.
    ''' </summary>
    Private Function SBuild2() As String

        Dim Pair As String = SBuild1()
        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(0)
        Dim Eq2 As String = Eqs(1)

        ' "z" is a temporary name for the swap. Two direct replacements would merge both letters
        ' into one, so the equation must not already contain "z".
        Eq1 = Eq1.Replace("y", "z")
        Eq1 = Eq1.Replace("x", "y")
        Eq1 = Eq1.Replace("z", "x")

        Eq2 = Exchange(Eq2)

        Pair = Eq1 & "," & Eq2
        SBuild2 = Pair

    End Function

    ''' <summary>
    ''' SBuild1 with the two equations in reverse order.
    ''' </summary>
    Private Function SBuild3() As String

        Dim Pair As String = SBuild1()
        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(0)
        Dim Eq2 As String = Eqs(1)

        Dim k = Eq1
        Eq1 = Eq2
        Eq2 = k

        Pair = Eq1 & "," & Eq2

        SBuild3 = Pair

    End Function

    ''' <summary>
    ''' SBuild2 with the two equations in reverse order.
    ''' </summary>
    Private Function SBuild4() As String

        Dim Pair As String = SBuild2()
        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(0)
        Dim Eq2 As String = Eqs(1)

        Dim k = Eq1
        Eq1 = Eq2
        Eq2 = k

        Pair = Eq1 & "," & Eq2

        SBuild4 = Pair

    End Function

    ''' <summary>
    ''' Like SBuild1, but the first equation is a·x = EL2·y + Er with a from 2 to 5, and the second
    ''' has a matching ±a x coefficient.
    ''' </summary>
    Private Function SBuild5() As String
        Dim Elements As New List(Of String)
        Dim SEElementsCollection As New List(Of String)
        Dim EL1, EL2, Er1, Er2 As Integer

        For EL1 = 2 To 5 Step 1
            ' The second equation uses the same x coefficient as the first, and also its
            ' negative. This lets the first equation's ax term be substituted directly.
            Er1 = EL1
            For EL2 = -5 To 5
                If EL2 = Nothing Then Continue For
                For Er2 = -5 To 5
                    If Er2 = Nothing Then Continue For
                    Dim A = MathMethodsBasic.GCD(Math.Abs(EL1), Math.Abs(EL2)) = 1
                    Dim B = MathMethodsBasic.GCD(Math.Abs(Er1), Math.Abs(Er2)) = 1
                    Dim C = Math.Abs(EL2) <> Math.Abs(Er2)
                    If A And B = True And C = True Then
                        SEElementsCollection.Add(EL1 & "," & EL2 & "," & Er1 & "," & Er2)
                        ' Both signs are kept, so half the sets have an x coefficient opposite to
                        ' the first equation's.
                        SEElementsCollection.Add(EL1 & "," & EL2 & "," & -Er1 & "," & Er2)
                    End If
                Next
            Next
        Next

        Dim r As New Random(DateTime.Now.Millisecond)
        Dim n As List(Of Integer) = New List(Of Integer) From {-3, -2, -1, 1, 2, 3}
        Dim ResultsElements() As String

        For Each x In SEElementsCollection
            ResultsElements = x.Split(",")
            EL1 = ResultsElements(0)
            EL2 = ResultsElements(1)
            Er1 = ResultsElements(2)
            Er2 = ResultsElements(3)

            Dim T1 = n(r.Next(0, n.Count))
            Dim T2 = n(r.Next(0, n.Count))

            ' Same rearrangement as SBuild1: the constant is what remains after EL2·y moves to the
            ' right, and zero skips the set.
            Dim Er = EL1 * T1 - EL2 * T2
            If Er = Nothing Then Continue For

            Dim Er0 = Er1 * T1 + Er2 * T2
            If Math.Abs(Er) < 10 And Math.Abs(Er0) < 10 Then
                Dim ExpEL As String
                If Er > 0 Then
                    ExpEL = EL1 & "x=" & EL2 & "y+" & Er
                Else
                    ExpEL = EL1 & "x=" & EL2 & "y" & Er
                End If
                Dim ExpEl0 As String
                If Er2 > 0 Then
                    ExpEl0 = Er1 & "x+" & Er2 & "y=" & Er0
                Else
                    ExpEl0 = Er1 & "x" & Er2 & "y=" & Er0
                End If
                MathMethodsBasic.Restore(ExpEL)
                MathMethodsBasic.Restore(ExpEl0)
                ExpEL = MathMethodsBasic.Make(ExpEL)
                ExpEl0 = MathMethodsBasic.Make(ExpEl0)
                Elements.Add(ExpEL & "," & ExpEl0)
            End If
        Next

        SBuild5 = Elements(r.Next(0, Elements.Count))

    End Function

    ''' <summary>
    ''' Exchanges x and y in both equations. The temporary replacement order differs from SBuild2's
    ''' but gives the same swap.
    ''' </summary>
    Private Function SBuild6() As String

        Dim Pair As String = SBuild5()
        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(0)
        Dim Eq2 As String = Eqs(1)

        Eq1 = Eq1.Replace("x", "z")
        Eq1 = Eq1.Replace("y", "x")
        Eq1 = Eq1.Replace("z", "y")

        Eq2 = Exchange(Eq2)

        Pair = Eq1 & "," & Eq2
        SBuild6 = Pair

    End Function

    ''' <summary>
    ''' SBuild5 with the two equations in reverse order.
    ''' </summary>
    Private Function SBuild7() As String

        Dim Pair As String = SBuild5()
        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(0)
        Dim Eq2 As String = Eqs(1)

        Dim k = Eq1
        Eq1 = Eq2
        Eq2 = k

        Pair = Eq1 & "," & Eq2

        SBuild7 = Pair

    End Function

    ''' <summary>
    ''' Takes the reversed SBuild5 pair, whose first equation is now the standard-form one, and
    ''' exchanges x and y in each equation by the method suited to its form.
    ''' </summary>
    Private Function SBuild8() As String

        Dim Pair As String = SBuild7()
        Dim Eqs() As String = Pair.Split(",")

        Dim Eq1 As String = Eqs(0)
        Dim Eq2 As String = Eqs(1)

        Eq1 = Exchange(Eq1)

        Eq2 = Eq2.Replace("x", "z")
        Eq2 = Eq2.Replace("y", "x")
        Eq2 = Eq2.Replace("z", "y")

        Pair = Eq1 & "," & Eq2

        SBuild8 = Pair

    End Function

    ''' <summary>
    ''' Renames x to y and y to x on the left side while keeping the term order, which swaps the two
    ''' coefficients. The right side is reattached unchanged. Example: "+2x+3y" with "=-1" becomes
    ''' "+3x+2y=-1".
    ''' </summary>
    Private Function Exchange(Equation As String) As String

        Dim I As Integer = Equation.IndexOf("=")
        Dim RightSide As String = Equation.Substring(I)
        Equation = Equation.Substring(0, I)

        MathMethodsBasic.Restore(Equation)

        Equation = Equation.Replace("-", ",-")
        Equation = Equation.Replace("+", ",+")
        ' Substring(1) drops the first character. The left side must therefore start with a sign,
        ' whose inserted comma is what gets dropped: ",+2x,+3y" becomes "+2x,+3y". Exactly two
        ' terms are expected, x first and then y.
        Equation = Equation.Substring(1)

        Dim Terms() As String = Equation.Split(",")

        Terms(0) = Terms(0).Replace("x", "y")
        Terms(1) = Terms(1).Replace("y", "x")

        Equation = Terms(1) & Terms(0) & RightSide

        Equation = MathMethodsBasic.Make(Equation)
        Exchange = Equation

    End Function

    Private Sub BuyTime()
        ' Pause that lets DateTime.Now.Millisecond advance before the next generator seeds its
        ' Random.
        System.Threading.Thread.Sleep(50)
    End Sub

End Class
