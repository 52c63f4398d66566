' Builds a step-by-step worked solution for a pair of two-variable linear equations given as
' strings. The constructor runs Main, which first finds whether the system has no single solution,
' then tidies each equation with a fixed sequence of steps (polynomial numerators, decimals,
' fractions, brackets, extra terms, x/y order), and then solves by elimination or by substitution.
' Every step writes one row at index Nm into parallel arrays: an explanation in Msg, the expected
' equation in RightAns, a label suffix in Append and a hint in Advice. It then advances Nm, while
' FN1 and FN2 track the label number now naming each equation. Term parsing and arithmetic go
' through MathMethodsBasic; after each TakeApart call the code reads the pieces back from its
' Element field, so Element has to be read right after the TakeApart it belongs to. After
' construction, the Result functions hand out the trimmed arrays, the help count and the sign last
' used for elimination.
Imports System.Text.RegularExpressions

Public Class SimulEq
    ''' <summary>
    ''' Arrays declared with this bound have AryLength+1 slots (indices 0 to 25), so a whole
    ''' solution has to fit in 26 rows: the two opening rows, every step row and the final answer
    ''' row.
    ''' </summary>
    Private AryLength As Integer = 25
    ''' <summary>
    ''' One explanation per solution row. Msg, RightAns, Append, Advice and FmWithNmbr are indexed
    ''' together by Nm, so any step that writes a row must fill them at the same index before
    ''' advancing Nm.
    ''' </summary>
    Private Msg(AryLength) As String
    ''' <summary>
    ''' Expected equation for each row, usually passed through Make first. The final row holds
    ''' "end", which the help count in Main leaves out.
    ''' </summary>
    Private RightAns(AryLength) As String
    ''' <summary>
    ''' Label suffix for rows that rename an equation: two spaces, DotLine and the new label from
    ''' FN.
    ''' </summary>
    Private Append(AryLength) As String
    Private Advice(AryLength) As String
    Private FmWithNmbr(AryLength) As String
    ''' <summary>
    ''' Set only by AdditionMethod. It is "-" when the two coefficients being cancelled have the
    ''' same sign, and "+" when their signs differ.
    ''' </summary>
    Private AddOrSub As String
    ''' <summary>
    ''' Nm is the next free row. FN1 and FN2 are the label numbers now naming equation 1 and
    ''' equation 2; they start at 1 and 2, and each rewrite gives the rewritten equation one more
    ''' than the larger of the two.
    ''' </summary>
    Private Nm, FN1, FN2 As Integer
    ''' <summary>
    ''' Seven-character shape codes from FmInfo. Main takes them once before the tidying steps and
    ''' again after them.
    ''' </summary>
    Private Fm1Info, Fm2Info As String
    ''' <summary>
    ''' WhichFm ("1" or "2") tells the shared step routines which equation and which label counter
    ''' they are working on. Target and ReplaceFm hold the lone-variable left side and its right
    ''' side chosen by TargetAndReplaceFm.
    ''' </summary>
    Private WhichFm, Target, ReplaceFm As String
    Private HelpTimes As Integer
    ''' <summary>
    ''' DyingFmN ("1" or "2") names the equation whose left side gets substituted into the other.
    ''' FirstDyingFm keeps that equation's text so the remaining variable can be found once the
    ''' first one is solved.
    ''' </summary>
    Private FirstDyingFm, DyingFmN As String
    ''' <summary>
    ''' Final answer or verdict. Main writes it into the last row, next to the "end" marker.
    ''' </summary>
    Private LastMsg As String
    Private Const DotLine As String = "…"
    Private Const MultSign As String = "*"
    ''' <summary>
    ''' LinearEq sets HadSolved on every call; it is true when the final form already had
    ''' coefficient +1, and callers then skip their extra result row. CallFromLinearEq makes the
    ''' next FractionOnly write an unlabeled row. IsNumerator changes the wording of
    ''' BracketAndFraction, which also clears it.
    ''' </summary>
    Private HadSolved, CallFromLinearEq, IsNumerator As Boolean

    ''' <summary>
    ''' The whole solution is computed here, so the Result functions below only read finished state.
    ''' </summary>
    Sub New(ByVal Fm1 As String, ByVal Fm2 As String)
        Main(Fm1, Fm2)
    End Sub

    ''' <summary>
    ''' These return the arrays themselves, not copies, after Main has trimmed them to Nm+1 entries.
    ''' </summary>
    Function ResultMsg() As String()
        Return Msg
    End Function

    Function ResultRightAns() As String()
        Return RightAns
    End Function

    Function ResultAppend() As String()
        Return Append
    End Function

    Function ResultFmWithNmbr() As String()
        Return FmWithNmbr
    End Function

    Function ResultAdvice() As String()
        Return Advice
    End Function

    ''' <summary>
    ''' Estimated number of hint steps, computed at the end of Main.
    ''' </summary>
    Function ResultHelpTimes() As Integer
        Return HelpTimes
    End Function

    Function ResultAddOrSub() As String
        Return AddOrSub
    End Function

    Private Sub Main(ByRef Fm1 As String, ByRef Fm2 As String)
        Dim NoSolve, MthdOfSlv As String
        Dim I, EachI As Integer

        ' Counters and labels are reset so each run starts at row 0 with labels 1 and 2.
        Nm = 0  'Common variables
        FN1 = 1
        FN2 = 2
        Fm1Info = ""
        Fm2Info = ""

        ' Every slot is cleared to "" so unused rows, and the later joining of RightAns and
        ' Append, never see Nothing.
        For I = 0 To Msg.Length - 1
            Msg(I) = ""
            RightAns(I) = ""
            Append(I) = ""
            Advice(I) = ""
            FmWithNmbr(I) = ""
        Next

        ' Rows 0 and 1 show the two given equations with their starting labels. The help count at
        ' the end subtracts exactly these two rows.
        RightAns(Nm) = Fm1 & Space(2) & DotLine & FN(FN1)
        Nm += 1
        RightAns(Nm) = Fm2 & Space(2) & DotLine & FN(FN2)
        Nm += 1

        ' Both equations go through MathMethodsBasic.Restore before their shape codes are taken,
        ' the same call FmInfo applies to each side.
        MathMethodsBasic.Restore(Fm1)
        MathMethodsBasic.Restore(Fm2)
        Fm1Info = FmInfo(Fm1)
        Fm2Info = FmInfo(Fm2)

        ' NoSolution takes its arguments ByVal, so the standard forms it builds do not replace Fm1
        ' and Fm2. Only "解あり" (has a solution) goes on to the step sequence.
        NoSolve = NoSolution(Fm1, Fm2)  '解があるかどうか（不定,不能）
        If NoSolve = "解あり" Then      '解がある場合に実行   

            ' After the rewrite the equation still holds "(" and "/", so the bracket-and-fraction
            ' checks below pick it up in the same pass.
            If Fm1.Contains(")/") Then              '分子が多項式の場合
                IsNumerator = True
                NumeratorPolynomial(Fm1)
            End If

            ' Each check tests the text as left by earlier steps, so order decides which steps
            ' run. For example, once FractionAndDecimal has turned every decimal into a fraction,
            ' the decimal checks find no "." and only the fraction checks apply.
            If Fm1.Contains(".") And Fm1.Contains("/") Then     '小数と分数を含む場合
                WhichFm = "1"
                FractionAndDecimal(Fm1)
            End If

            ' IsThereOutOfBracket gives False as soon as any "." lies between a "(" and the next
            ' ")". This check and the next one therefore split on whether some decimal sits inside
            ' brackets.
            If Fm1.Contains("(") And IsThereOutOfBracket(Fm1, ".") Then '括弧と小数を含む場合
                WhichFm = "1"
                BracketAndDecimal(Fm1)
            End If

            'すぐ上のステップの後すぐ実行しないと変なプロセスが増えることあり
            If Fm1.Contains("(") And Fm1.Contains(".") And Not IsThereOutOfBracket(Fm1, ".") Then '括弧内に小数がある場合
                WhichFm = "1"
                BracketAndDecimalIntoBracket(Fm1)
            End If

            If Fm1.Contains("(") And IsThereOutOfBracket(Fm1, "/") Then '括弧と分数を含む場合
                WhichFm = "1"
                BracketAndFraction(Fm1)
            End If

            'すぐ上のステップの後すぐ実行しないと変なプロセスが増えることあり
            If Fm1.Contains("(") And Fm1.Contains("/") And Not IsThereOutOfBracket(Fm1, "/") Then  '括弧内に分数がある場合
                WhichFm = "1"
                BracketAndFractionIntoBracket(Fm1)
            End If

            ' This runs only if brackets are still present. BracketAndFraction, for example,
            ' clears denominators but does not itself call Bracket.
            If Fm1.Contains("(") Then     '括弧がある場合
                WhichFm = "1"
                BracketOnly(Fm1)
            End If

            If Fm1.Contains("/") Then     '分数がある場合
                WhichFm = "1"
                FractionOnly(Fm1)
            End If

            If Fm1.Contains(".") Then     '小数がある場合
                WhichFm = "1"
                DecimalOnly(Fm1)
            End If

            ' Fm1Info is still the code taken before the steps above. Characters 3 and 6 are the
            ' element counts of the two sides; a sum of 4 or more means extra terms. For example,
            ' "2x+3y=7-y" gives 2+2=4 and is tidied, while "2x+3y=7" gives 2+1=3 and is not. Each
            ' of the four patterns is a three-element equation with the same variable on both
            ' sides.
            If (CInt(Fm1Info.Substring(2, 1)) + CInt(Fm1Info.Substring(5, 1))) >= 4 _
            Or Regex.IsMatch(Fm1Info, "101112.") Or Regex.IsMatch(Fm1Info, "011112.") _
            Or Regex.IsMatch(Fm1Info, "112101.") Or Regex.IsMatch(Fm1Info, "112011.") Then
                WhichFm = "1"
                ManyTerm(Fm1)
            End If

            ' A final "1" marks an ax+by=c-shaped equation whose first term is the y term, so the
            ' two terms are swapped.
            If Regex.IsMatch(Fm1Info, "1120011") Then     '必要であればxとyを入れ替える場合
                WhichFm = "1"
                NormalizeVariable(Fm1)
            End If

            ' Equation 2 goes through the same sequence, with WhichFm "2" so its rows and label
            ' use FN2.
            If Fm2.Contains(")/") Then              '分子が多項式の場合
                IsNumerator = True
                NumeratorPolynomial(Fm2)
            End If

            If Fm2.Contains(".") And Fm2.Contains("/") Then     '小数と分数を含む場合
                WhichFm = "2"
                FractionAndDecimal(Fm2)
            End If

            If Fm2.Contains("(") And IsThereOutOfBracket(Fm2, ".") Then '括弧と小数を含む場合
                WhichFm = "2"
                BracketAndDecimal(Fm2)
            End If

            'すぐ上のステップの後すぐ実行しないと変なプロセスが増えることあり
            If Fm2.Contains("(") And Fm2.Contains(".") And Not IsThereOutOfBracket(Fm2, ".") Then '括弧内に小数がある場合
                WhichFm = "2"
                BracketAndDecimalIntoBracket(Fm2)
            End If

            If Fm2.Contains("(") And IsThereOutOfBracket(Fm2, "/") Then '括弧と分数を含む場合
                WhichFm = "2"
                BracketAndFraction(Fm2)
            End If

            'すぐ上のステップの後すぐ実行しないと変なプロセスが増えることあり
            If Fm2.Contains("(") And Fm2.Contains("/") And Not IsThereOutOfBracket(Fm2, "/") Then    '括弧内に分数がある場合
                WhichFm = "2"
                BracketAndFractionIntoBracket(Fm2)
            End If

            If Fm2.Contains("(") Then     '括弧がある場合
                WhichFm = "2"
                BracketOnly(Fm2)
            End If

            If Fm2.Contains("/") Then     '分数がある場合
                WhichFm = "2"
                FractionOnly(Fm2)
            End If

            If Fm2.Contains(".") Then     '小数がある場合
                WhichFm = "2"
                DecimalOnly(Fm2)
            End If

            If (CInt(Fm2Info.Substring(2, 1)) + CInt(Fm2Info.Substring(5, 1))) >= 4 _
                Or Regex.IsMatch(Fm2Info, "101112.") Or Regex.IsMatch(Fm2Info, "011112.") _
                Or Regex.IsMatch(Fm2Info, "112101.") Or Regex.IsMatch(Fm2Info, "112011.") Then
                WhichFm = "2"
                ManyTerm(Fm2)
            End If

            If Regex.IsMatch(Fm2Info, "1120011") Then     '必要であればxとyを入れ替える場合
                WhichFm = "2"
                NormalizeVariable(Fm2)
            End If

            ' The codes are recomputed so that MethodOfSolving sees the shapes after tidying, not
            ' the given ones.
            Fm1Info = FmInfo(Fm1)   '文字式の情報
            Fm2Info = FmInfo(Fm2)

            MthdOfSlv = MethodOfSolving(Fm1Info, Fm2Info) '解き方の情報

            ' Elimination is chosen when both codes begin "112001", that is, one x and one y term
            ' on the left and a single constant on the right.
            If MthdOfSlv = "加減法" Then        '加減法の場合
                Msg(Nm) = "加減法で解きます。"
                Nm += 1
                AdditionMethod(Fm1, Fm2)
            End If

            If MthdOfSlv = "代入法" Then        '代入法の場合
                Msg(Nm) = "代入法で解きます。"
                Nm += 1
                SubstitutionMethod(Fm1, Fm2)
            End If

            ' When neither method fits, no step rows are added and LastMsg is not set here.
            If MthdOfSlv = "その他" Then        '加減法か代入法のどちらかの場合

            End If

        Else
            ' "不定" (indeterminate) means the two standard forms were identical; "不能" (impossible)
            ' means proportional variable coefficients with different equations.
            Select Case NoSolve
                Case "不定"
                    LastMsg = "答　" & NoSolve & "(解は定まりません)　"
                Case "不能"
                    LastMsg = "答　" & NoSolve & "(解は求まりません)　"
            End Select
        End If

        ' The answer row goes at the current Nm. The trim below keeps exactly rows 0 to Nm.
        Msg(Nm) = LastMsg
        RightAns(Nm) = "end"

        HelpTimes = 0   'ヘルプを使った場合のカウント
        ' Each non-empty step row counts, and the two given equations are then removed and the
        ' rest halved, rounding down. For example, 9 counted rows give Int((9-2)/2) = 3.
        For Each Str1 In RightAns
            If Str1 <> "" And Str1 <> "end" Then
                HelpTimes += 1
            End If
        Next
        HelpTimes -= 2
        HelpTimes = Int(HelpTimes / 2)

        ' ASCII hyphens in the hints become full-width minus signs.
        For EachI = 0 To Msg.Length - 1
            Advice(EachI) = Advice(EachI).Replace("-", "－")
        Next

        ' ReDim Preserve keeps rows 0 to Nm, so every Result array has Nm+1 entries.
        ReDim Preserve Msg(Nm)      '使わない配列を除外
        ReDim Preserve RightAns(Nm)
        ReDim Preserve Append(Nm)
        ReDim Preserve Advice(Nm)
        ReDim Preserve FmWithNmbr(Nm)

        ' Each displayed row joins the expected equation with its label suffix; rows without a
        ' suffix show the equation alone.
        For I = 0 To Nm
            FmWithNmbr(I) = RightAns(I) & Append(I)
        Next
    End Sub

    ''' <summary>
    ''' Used only by NoSolution. It rewrites an equation into x term, y term, "=", constant, divided
    ''' by the GCD of all numbers and with a positive leading term, so two equations can be compared
    ''' as text. It writes no rows. Each stage needs the one before: decimals become fractions
    ''' before denominators are cleared, and Transpose runs before CombineLikeTerms and AlignTerms,
    ''' which do not change signs.
    ''' </summary>
    Private Sub GetStandardEquation(ByRef Fm As String)    '標準の式にする
        Dim Least As Integer
        Dim ElementsOfOldFm() As String

        If Fm.Contains(")/") Then              '分子が多項式の場合
            NumeratorPolynomial(Fm)
        End If

        ConvertToFractionFromDecimalInFm(Fm)

        If Fm.Contains("(") Then
            MathMethodsBasic.Bracket(Fm)
        End If

        If Fm.Contains("/") Then

            MathMethodsBasic.Restore(Fm)  '整数にしてから
            MathMethodsBasic.TakeApart(Fm)
            ElementsOfOldFm = MathMethodsBasic.Element

            ' Least becomes the LCM of every denominator. For example, terms over 2 and 3 give
            ' LCM(LCM(1,2),3) = 6, and multiplying by 6 leaves whole coefficients.
            Least = 1

            For Each ELM In ElementsOfOldFm
                If ELM.Contains("/") Then
                    Dim BufFm As String = MathMethodsBasic.CoTrim(ELM)    'LeastをLeastとBufFmの最小公倍数で更新
                    Dim IndexOfSlash = ELM.IndexOf("/")
                    Dim Denominator As Integer = BufFm.Substring(IndexOfSlash + 1)
                    Least = MathMethodsBasic.LCM(Least, Denominator)
                End If
            Next  'Fmの各要素の中にある分数の分母の最小公倍数を算出。
            Fm = MathMethodsBasic.MltFm(Fm, Least)   'Fmにそれをかけて分数を無くす
        End If

        MathMethodsBasic.Transpose(Fm, 1)  '先にaとcを入れ替える

        CombineLikeTerms(Fm)

        AlignTerms(Fm)

        ClearEquation(Fm)
    End Sub

    ''' <summary>
    ''' Each pass rewrites the number around the first "." and loops until no "." remains, so the
    ''' loop only ends if CFract's output holds no ".". The number runs from just after the nearest
    ''' "-", "+", "=" or "(" before the point to the next operator, variable or bracket. For
    ''' example, in "x+0.5y=2" the pieces are "x+", "0.5" and "y=2". The sign stays in FrontPart,
    ''' and the first character of CFract's result is dropped.
    ''' </summary>
    Private Sub ConvertToFractionFromDecimalInFm(ByRef Fm As String)
        While Fm.Contains(".")          '小数を分数に変換
            Dim CntrIndexOfFm As Integer = Fm.IndexOf(".")

            Dim LastIndexOf As Integer = Fm.LastIndexOfAny("-+=(".ToCharArray, CntrIndexOfFm)
            If LastIndexOf = -1 Then LastIndexOf = 0
            Dim IndexOfAny As Integer = Fm.IndexOfAny("-+xy()=".ToCharArray, CntrIndexOfFm)
            If IndexOfAny = -1 Then IndexOfAny = Fm.Length

            Dim FrontPart As String = Fm.Substring(0, LastIndexOf + 1)
            Dim CenterPart As String = Fm.Substring(LastIndexOf + 1, IndexOfAny - LastIndexOf - 1)
            Dim BackPart As String = Fm.Substring(IndexOfAny)

            CenterPart = MathMethodsBasic.CFract(CenterPart).Substring(1)
            Fm = FrontPart & CenterPart & BackPart
        End While
    End Sub

    ''' <summary>
    ''' The order becomes: terms with x, then terms with y, then "=", then everything else, keeping
    ''' the relative order inside each group. No sign is changed and terms can cross "=", so the
    ''' result only means the same equation once all variable terms are already on the left.
    ''' </summary>
    Private Sub AlignTerms(ByRef Fm As String)
        MathMethodsBasic.TakeApart(Fm)
        Dim ElementsOfOldFm() As String = MathMethodsBasic.Element
        Dim I, J As Integer

        Fm = ""
        For I = 0 To ElementsOfOldFm.Length - 1
            If ElementsOfOldFm(I).Contains("x") Then
                Fm &= ElementsOfOldFm(I)
                ElementsOfOldFm(I) = ""
            End If
        Next

        For J = 0 To ElementsOfOldFm.Length - 1
            If ElementsOfOldFm(J).Contains("y") Then
                Fm &= ElementsOfOldFm(J)
                ElementsOfOldFm(J) = ""
            End If
        Next

        For K = 0 To ElementsOfOldFm.Length - 1
            If ElementsOfOldFm(K).Contains("=") Then
                Fm &= ElementsOfOldFm(K)
                ElementsOfOldFm(K) = ""
            End If
        Next

        For L = 0 To ElementsOfOldFm.Length - 1
            If ElementsOfOldFm(L) <> "" Then
                Fm &= ElementsOfOldFm(L)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The GCD is seeded with the first coefficient and taken over every element except "="; the
    ''' constant is included. For example, 4x+6y=10 has GCD 2 and becomes +2x+3y=+5. AddSign keeps
    ''' every rebuilt term signed, and a leading "-" then flips the whole equation.
    ''' </summary>
    Private Sub ClearEquation(ByRef Fm As String)
        Dim EachELM() As String
        Dim GCMOfCoefficient As Integer

        MathMethodsBasic.TakeApart(Fm)
        EachELM = MathMethodsBasic.Element
        GCMOfCoefficient = CInt(MathMethodsBasic.CoTrim(EachELM(0)))

        For Each ELM In EachELM
            If ELM <> "=" Then
                GCMOfCoefficient = MathMethodsBasic.GCD(GCMOfCoefficient, CInt(MathMethodsBasic.CoTrim(ELM)))
            End If
        Next

        If GCMOfCoefficient <> 1 Then
            Fm = ""
            For Each ELM In EachELM
                If ELM <> "=" Then
                    Fm &= AddSign((CInt(MathMethodsBasic.CoTrim(ELM)) \ GCMOfCoefficient)) & MathMethodsBasic.VarTrim(ELM)
                Else
                    Fm &= ELM
                End If
            Next

        End If

        If Fm.Substring(0, 1) = "-" Then
            Fm = MathMethodsBasic.MltFm(Fm, "-1")
        End If

    End Sub

    ''' <summary>
    ''' The code is seven characters: x count, y count and element count of the left side, the same
    ''' three for the right side, then a flag. For example, "2x+3y=7" gives "112" and "001", so
    ''' "1120010". Counts are of the letters x and y, taken before brackets are expanded. Callers
    ''' read fixed positions, so they assume every count is a single digit. The equation needs an
    ''' "=".
    ''' </summary>
    Private Function FmInfo(ByVal Fm As String) As String
        Dim X, Y As String
        Dim VarCnt As Integer
        Dim EachELM() As String
        Dim LeftSide, RightSide As String
        Dim I As Integer

        X = "x"
        Y = "y"
        FmInfo = ""

        I = Fm.IndexOf("=")
        LeftSide = Fm.Substring(0, I)
        RightSide = Fm.Substring(I + 1)

        '左辺内のxとyの数を数える
        VarCnt = 0
        For Each Atom In LeftSide
            If Atom = X Then VarCnt += 1
        Next
        FmInfo += VarCnt.ToString

        VarCnt = 0
        For Each Atom In LeftSide
            If Atom = Y Then VarCnt += 1
        Next
        FmInfo += VarCnt.ToString

        '左辺内の要素数を数える
        If LeftSide.Contains("(") Then MathMethodsBasic.Bracket(LeftSide)     '括弧をはずして
        MathMethodsBasic.Restore(LeftSide)      '分数を元に戻して
        MathMethodsBasic.TakeApart(LeftSide)    '要素に分解
        EachELM = MathMethodsBasic.Element
        FmInfo += EachELM.Length.ToString

        '右辺内のxとyの数を数える
        VarCnt = 0
        For Each Atom In RightSide
            If Atom = X Then VarCnt += 1
        Next
        FmInfo += VarCnt.ToString

        VarCnt = 0
        For Each Atom In RightSide
            If Atom = Y Then VarCnt += 1
        Next
        FmInfo += VarCnt.ToString

        '右辺内の要素数を数える
        If RightSide.Contains("(") Then MathMethodsBasic.Bracket(RightSide)     '括弧をはずして
        MathMethodsBasic.Restore(RightSide)      '分数を元に戻して
        MathMethodsBasic.TakeApart(RightSide)    '要素に分解
        EachELM = MathMethodsBasic.Element
        FmInfo += EachELM.Length.ToString

        '先頭の要素が「y」かを調べ結果を末尾に加える
        MathMethodsBasic.Restore(Fm)
        MathMethodsBasic.TakeApart(Fm)
        EachELM = MathMethodsBasic.Element
        ' The flag is "1" only for an ax+by=c shape whose first element's variable part is y,
        ' which Main uses to call NormalizeVariable.
        If MathMethodsBasic.VarTrim(EachELM(0)) = Y _
        And FmInfo.Substring(0, 6) = "112001" Then
            FmInfo += "1"
        Else
            FmInfo += "0"
        End If

        Return FmInfo

    End Function

    ''' <summary>
    ''' Only the first six characters are compared. "1010.." and "011.0." match a left side that is
    ''' one x or one y term with that variable absent on the right. "0..101" and ".0.011" match the
    ''' same with the sides reversed. One such equation in either position leads to substitution.
    ''' </summary>
    Private Function MethodOfSolving(ByVal Fm1Info As String, ByVal Fm2Info As String) As String   '加減法で解くか代入法で解くか
        If Fm1Info.Substring(0, 6) = "112001" And Fm2Info.Substring(0, 6) = "112001" Then
            Return "加減法"
        ElseIf Regex.IsMatch(Fm1Info.Substring(0, 6), "1010..") Or Regex.IsMatch(Fm1Info.Substring(0, 6), "011.0.") _
        Or Regex.IsMatch(Fm1Info.Substring(0, 6), "0..101") Or Regex.IsMatch(Fm1Info.Substring(0, 6), ".0.011") _
        Or Regex.IsMatch(Fm2Info.Substring(0, 6), "1010..") Or Regex.IsMatch(Fm2Info.Substring(0, 6), "011.0.") _
        Or Regex.IsMatch(Fm2Info.Substring(0, 6), "0..101") Or Regex.IsMatch(Fm2Info.Substring(0, 6), ".0.011") Then
            Return "代入法"
        Else
            Return "その他"
        End If
    End Function

    ''' <summary>
    ''' Works on standard forms, so "2x+4y=6" and "3x+6y=9" both become "x+2y=3" and compare equal.
    ''' Elements 0 and 1 are read as the x and y coefficients, which AlignTerms puts first. For
    ''' example, 2x+4y=7 against x+2y=3 gives 1*4 = 2*2, so "不能".
    ''' </summary>
    Private Function NoSolution(ByVal Fm1 As String, ByVal Fm2 As String) As String   '解があるかどうか(不定,不能)
        GetStandardEquation(Fm1)
        GetStandardEquation(Fm2)

        If Fm1 = Fm2 Then       '不定の場合
            Return "不定"
        End If

        Dim EachTermOfFm1() As String
        Dim EachTermOfFm2() As String
        Dim A1, A2, B1, B2 As Integer

        MathMethodsBasic.TakeApart(Fm1)
        EachTermOfFm1 = MathMethodsBasic.Element
        MathMethodsBasic.TakeApart(Fm2)
        EachTermOfFm2 = MathMethodsBasic.Element

        A1 = CInt(MathMethodsBasic.CoTrim(EachTermOfFm1(0)))
        B1 = CInt(MathMethodsBasic.CoTrim(EachTermOfFm1(1)))
        A2 = CInt(MathMethodsBasic.CoTrim(EachTermOfFm2(0)))
        B2 = CInt(MathMethodsBasic.CoTrim(EachTermOfFm2(1)))

        If A2 * B1 = A1 * B2 Then       '不能の場合
            Return "不能"
        Else
            Return "解あり"
        End If
    End Function

    ''' <summary>
    ''' Moves terms with Transpose, combines like terms and divides through by the GCD of all
    ''' coefficients and the constant. The GCD is seeded with 0 so the first coefficient sets it. A
    ''' GCD of 1 leaves the equation as it is; otherwise it is multiplied by "+1/g". The new label
    ''' is one more than the larger of FN1 and FN2.
    ''' </summary>
    Private Sub ManyTerm(ByRef Fm As String)
        Dim N As Integer
        Dim EachELM() As String
        Dim GCMofCoefficient As Integer
        Dim S As String

        If WhichFm = "1" Then
            N = FN1
        Else
            N = FN2
        End If

        Msg(Nm) = FN(N) & "を整理します。"
        Advice(Nm) = "ax+by=cの形にします。移項し、同類項をまとめ終わったら、係数や定数の最大公約数で両辺を割ります。"

        MathMethodsBasic.Transpose(Fm, 1)  '先にaとcを入れ替える

        CombineLikeTerms(Fm)

        '係数、定数の最大公約数を算定
        MathMethodsBasic.TakeApart(Fm)
        EachELM = MathMethodsBasic.Element
        GCMofCoefficient = 0

        For Each ELM In EachELM
            If ELM <> "=" Then
                S = MathMethodsBasic.CoTrim(ELM)
                GCMofCoefficient = MathMethodsBasic.GCD(GCMofCoefficient, S)
            End If
        Next

        '最大公約数が１より大きい場合は割り算し、無い場合はそのままにする
        If GCMofCoefficient > 1 Then    'GCMofCoefficientで割り算する
            Fm = MathMethodsBasic.MltFm(Fm, "+1/" & GCMofCoefficient.ToString)
        End If

        If WhichFm = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        RightAns(Nm) = Make(Fm)
        Append(Nm) = Space(2) & DotLine & FN(N)
        Nm += 1

        If WhichFm = "1" Then
            FN1 = N
        Else
            FN2 = N
        End If
    End Sub

    ''' <summary>
    ''' Moves each "(numerator)/d" so the denominator comes before the bracket. For example,
    ''' "(x+1)/2+y=3" becomes "/2(x+1)+y=3": the bracket starts at the last "(" before ")/", and the
    ''' denominator ends at the next "-", "+" or "=" after ")/", or at the end of the text. This
    ''' writes no row; the later bracket-and-fraction steps produce them.
    ''' </summary>
    Private Sub NumeratorPolynomial(ByRef Fm As String) '分子が多項式の場合
        While Fm.Contains(")/")
            Dim CenterIndexOfFm As Integer = Fm.IndexOf(")/")
            Dim LastIndexOf As Integer = Fm.LastIndexOf("(", CenterIndexOfFm)
            Dim IndexOfAny As Integer = Fm.IndexOfAny("-+=".ToCharArray, CenterIndexOfFm)
            If IndexOfAny = -1 Then IndexOfAny = Fm.Length

            Dim Numerator As String = Fm.Substring(LastIndexOf, CenterIndexOfFm - LastIndexOf + 1)
            Dim Denominator As String = Fm.Substring(CenterIndexOfFm + 1, IndexOfAny - CenterIndexOfFm - 1)
            Dim FrontPart As String = Fm.Substring(0, LastIndexOf)
            Dim BackPart As String = Fm.Substring(IndexOfAny)
            Dim NewDenominator As String = Denominator & Numerator

            Fm = FrontPart & NewDenominator & BackPart
        End While
    End Sub

    ''' <summary>
    ''' Only elements outside brackets set the multiplier: an odd count of "(" and ")" seen so far
    ''' means the scan is inside a bracket pair. The deepest decimal outside brackets sets the power
    ''' of ten, so depths 1 and 2 give 10^2 = 100. A depth of 0 gives 1.
    ''' </summary>
    Private Sub BracketAndDecimal(ByRef Fm As String)   '括弧と小数を含む場合
        Dim N As Integer
        Dim EachELM() As String
        Dim CountOfBracket, DepthOfDecimalPoint As Integer

        If WhichFm = "1" Then
            N = FN1
        Else
            N = FN2
        End If

        MathMethodsBasic.TakeApart(Fm)
        EachELM = MathMethodsBasic.Element
        CountOfBracket = 0
        DepthOfDecimalPoint = 0

        For Each ELM In EachELM
            If ELM = "(" Or ELM = ")" Then
                CountOfBracket += 1
            End If
            If ELM <> "=" Then
                If CountOfBracket Mod 2 = 0 And MathMethodsBasic.DecimalDepth(MathMethodsBasic.CoTrim(ELM)) > DepthOfDecimalPoint Then
                    DepthOfDecimalPoint = MathMethodsBasic.DecimalDepth(MathMethodsBasic.CoTrim(ELM))
                End If
            End If
        Next
        Msg(Nm) = FN(N) & "は括弧と小数を含んでいますが、先に両辺を" & 10 ^ DepthOfDecimalPoint & "倍します。"
        Advice(Nm) = "小数のままかけてもかまわないのですが、位取りをまちがうのを防いだ方が良いでしょう。"
        Fm = MathMethodsBasic.MltFm(Fm, (10 ^ DepthOfDecimalPoint))  '小数は含まれないのでMltFm

        If WhichFm = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        RightAns(Nm) = Make(Fm)
        Append(Nm) = Space(2) & DotLine & FN(N)

        Nm += 1

        If WhichFm = "1" Then
            FN1 = N
        Else
            FN2 = N
        End If

    End Sub

    ''' <summary>
    ''' Each loop takes the text from the sign before the first "(" through the next ")". It expands
    ''' that bracket with Bracket and turns any fractions it produced into decimals, so the equation
    ''' stays decimal rather than being scaled. A "+" or "-" must come before each "(". The loop
    ''' ends only once Bracket removes the parentheses.
    ''' </summary>
    Private Sub BracketAndDecimalIntoBracket(ByRef Fm As String)  '括弧内に小数がある場合
        Dim N As Integer
        Dim IndexOf, LastIndexOfAny, IndexOf2 As Integer
        Dim FrontPart, CenterPart, BackPart As String
        If WhichFm = "1" Then
            N = FN1
        Else
            N = FN2
        End If

        Msg(Nm) = FN(N) & "は括弧を含んでいるので括弧をはずします。"
        Advice(Nm) = "小数があるからといって、10倍、100倍してはいけません。（　）の中に小数があるのです。"

        While Fm.Contains("(")
            IndexOf = Fm.IndexOf("(")
            LastIndexOfAny = Fm.LastIndexOfAny("-+".ToCharArray, IndexOf)
            IndexOf2 = Fm.IndexOf(")", IndexOf)
            FrontPart = Fm.Substring(0, LastIndexOfAny)
            CenterPart = Fm.Substring(LastIndexOfAny, IndexOf2 - LastIndexOfAny + 1)
            BackPart = Fm.Substring(IndexOf2 + 1)

            MathMethodsBasic.Bracket(CenterPart)
            ToDecimalFromFraction(CenterPart)
            Fm = FrontPart & CenterPart & BackPart

        End While

        If WhichFm = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        RightAns(Nm) = Make(Fm)
        Append(Nm) = Space(2) & DotLine & FN(N)
        Nm += 1

        If WhichFm = "1" Then
            FN1 = N
        Else
            FN2 = N
        End If
    End Sub

    ''' <summary>
    ''' As in BracketAndDecimal, the bracket parity limits the LCM to denominators outside brackets.
    ''' For example, outside fractions over 3 and 4 give a multiplier of 12, while a fraction inside
    ''' the brackets is ignored.
    ''' </summary>
    Private Sub BracketAndFraction(ByRef Fm As String)  '括弧と分数を含む場合
        Dim N As Integer
        Dim EachELM() As String
        Dim CountOfBracket, Least As Integer

        If WhichFm = "1" Then
            N = FN1
        Else
            N = FN2
        End If

        MathMethodsBasic.TakeApart(Fm)
        EachELM = MathMethodsBasic.Element
        CountOfBracket = 0
        Least = 1

        For Each ELM In EachELM
            If ELM = "(" Or ELM = ")" Then
                CountOfBracket += 1
            End If

            If CountOfBracket Mod 2 = 0 Then    '括弧が閉じている部分の分数にのみ実行
                If ELM.Contains("/") Then
                    Dim BufFm As String = MathMethodsBasic.CoTrim(ELM)    'LeastをLeastとBufFmの最小公倍数で更新
                    Dim IndexOfSlash = BufFm.IndexOf("/")
                    Dim Denominator As Integer = BufFm.Substring(IndexOfSlash + 1)
                    Least = MathMethodsBasic.LCM(Least, Denominator)
                End If
            End If
        Next  'Fmの各要素の中にある分数の分母の最小公倍数を算出。

        ' IsNumerator means the fractions came from NumeratorPolynomial, so the message speaks
        ' only of fractions; it is cleared so later calls use the bracket wording.
        If IsNumerator = True Then
            Msg(Nm) = FN(N) & "は分数を含んでいるので、両辺を" & Least & "倍して分母をはらいます。"
            IsNumerator = False
        Else
            Msg(Nm) = FN(N) & "は括弧と分数を含んでいますが、両辺を" & Least & "倍して分母をはらいます。"
        End If

        Advice(Nm) = "分母の最小公倍数をみつけます。分母が１つしかない場合はその数です。"
        Fm = MathMethodsBasic.MltFm(Fm, Least)   'Fmにそれをかけて分数を無くす

        Fm = Make(Fm)

        If WhichFm = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        RightAns(Nm) = Make(Fm)
        Append(Nm) = Space(2) & DotLine & FN(N)
        Nm += 1

        If WhichFm = "1" Then
            FN1 = N
        Else
            FN2 = N
        End If
    End Sub

    ''' <summary>
    ''' Expands the brackets and leaves the fractions inside them as they are. The advice warns
    ''' against clearing denominators at this point.
    ''' </summary>
    Private Sub BracketAndFractionIntoBracket(ByRef Fm As String)   '括弧内に分数がある場合に括弧をはずす
        Dim N As Integer
        If WhichFm = "1" Then
            N = FN1
        Else
            N = FN2
        End If

        Msg(Nm) = FN(N) & "は括弧を含んでいるので括弧をはずします。"
        Advice(Nm) = "分数があるからといって、分母をはらってはいけません。（　）の中に分数があるのです。"

        MathMethodsBasic.Bracket(Fm)

        If WhichFm = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        RightAns(Nm) = Make(Fm)
        Append(Nm) = Space(2) & DotLine & FN(N)
        Nm += 1

        If WhichFm = "1" Then
            FN1 = N
        Else
            FN2 = N
        End If
    End Sub

    ''' <summary>
    ''' The rewrite gets a new label one past the larger current one. For example, with FN1 = 1 and
    ''' FN2 = 2, rewriting equation 1 sets FN1 to 3, and a later rewrite of equation 2 sets FN2 to
    ''' 4.
    ''' </summary>
    Private Sub BracketOnly(ByRef Fm As String) '括弧がある場合
        Dim N As Integer

        If WhichFm = "1" Then
            N = FN1
        Else
            N = FN2
        End If

        Msg(Nm) = FN(N) & "には括弧があるので括弧をはずします。"
        Advice(Nm) = "括弧をはずす根拠は分配法則ですね。" & vbCr & "例　2(x-3y) = 2x-6y" & vbCr _
                     & "　　-3(2x+4y)=-6x-12y"

        MathMethodsBasic.Bracket(Fm)

        If WhichFm = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        RightAns(Nm) = Make(Fm)
        Append(Nm) = Space(2) & DotLine & FN(N)
        Nm += 1

        If WhichFm = "1" Then
            FN1 = N
        Else
            FN2 = N
        End If
    End Sub

    ''' <summary>
    ''' Swaps elements 0 and 1 and joins the elements back together; Make then drops a leading "+".
    ''' Main calls it only when the shape code says the equation is ax+by=c with the y term first.
    ''' </summary>
    Private Sub NormalizeVariable(ByRef Fm As String)   '必要であればxとyを入れ替える場合
        Dim N As Integer
        Dim EachELM() As String

        If WhichFm = "1" Then
            N = FN1
        Else
            N = FN2
        End If

        MathMethodsBasic.TakeApart(Fm)
        EachELM = MathMethodsBasic.Element

        Dim X As String = "x"
        Dim Y As String = "y"

        Msg(Nm) = FN(N) & "の" & X & "の項と" & Y & "の項を交換します。"
        Advice(Nm) = "例　2y-3x=-3x+2y" & vbCr & "　　-5y+x=x-5y"

        Dim TempToSwap As String = EachELM(0)
        EachELM(0) = EachELM(1)
        EachELM(1) = TempToSwap

        Fm = ""
        For Each E In EachELM
            Fm &= E
        Next

        If WhichFm = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        RightAns(Nm) = Make(Fm)
        Append(Nm) = "  " & DotLine & FN(N)
        Nm += 1

        If WhichFm = "1" Then
            FN1 = N
        Else
            FN2 = N
        End If

    End Sub

    ''' <summary>
    ''' Turns every decimal into a fraction with the same routine GetStandardEquation uses. Main
    ''' calls it only when both "." and "/" are present, so the fraction steps that follow see only
    ''' fractions.
    ''' </summary>
    Private Sub FractionAndDecimal(ByRef Fm As String)    '小数と分数を含む場合
        Dim N As Integer
        If WhichFm = "1" Then
            N = FN1
        Else
            N = FN2
        End If

        Msg(Nm) = FN(N) & "は小数と分数を含んでいるので、小数を分数にします。"
        Advice(Nm) = "例　0.5　の場合、5/10=1/2" & vbCr & "　　0.25　の場合、25/100=1/4" & vbCr & "最後に約分することを忘れないようにしましょう。"

        ConvertToFractionFromDecimalInFm(Fm) '小数を分数に

        RightAns(Nm) = Make(Fm)

        If WhichFm = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        Append(Nm) = Space(2) & DotLine & FN(N)
        Nm += 1

        If WhichFm = "1" Then
            FN1 = N
        Else
            FN2 = N
        End If
    End Sub

    ''' <summary>
    ''' Least is the LCM of all denominators. For example, fractions over 2 and 3 make both sides 6
    ''' times larger. When LinearEq is the caller, the message leaves out the equation name.
    ''' </summary>
    Private Sub FractionOnly(ByRef Fm As String)     '式に分数のみある場合
        Dim N As Integer
        Dim EachELM() As String
        Dim Least As Integer
        If WhichFm = "1" Then
            N = FN1
        Else
            N = FN2
        End If

        MathMethodsBasic.TakeApart(Fm)

        EachELM = MathMethodsBasic.Element
        Least = 1

        For Each ELM In EachELM
            If ELM.Contains("/") Then
                Dim BufFm As String = MathMethodsBasic.CoTrim(ELM)    'LeastをLeastとBufFmの最小公倍数で更新
                Dim IndexOfSlash = ELM.IndexOf("/")
                Dim Denominator As Integer = BufFm.Substring(IndexOfSlash + 1)
                Least = MathMethodsBasic.LCM(Least, Denominator)
            End If
        Next  'Fmの各要素の中にある分数の分母の最小公倍数を算出。

        Msg(Nm) = If(CallFromLinearEq, "", FN(N) & "の") & "両辺に" & Least.ToString & "をかけて分母をはらいます。"
        Advice(Nm) = "分母の最小公倍数をかけます。分母が１つしかない場合はその数です。"
        Fm = MathMethodsBasic.MltFm(Fm, Least.ToString)   'Fmにそれをかけて分数を無くす

        If WhichFm = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        RightAns(Nm) = Make(Fm)

        ' When called from LinearEq the row names no equation, gets no label suffix and leaves the
        ' label counters as they are. The flag is cleared here so later calls from Main label
        ' their rows.
        If CallFromLinearEq = False Then
            Append(Nm) = Space(2) & DotLine & FN(N)
            Nm += 1
        Else
            CallFromLinearEq = False
            Append(Nm) = ""
            Nm += 1
            Return
        End If

        If WhichFm = "1" Then
            FN1 = N
        Else
            FN2 = N
        End If
    End Sub

    ''' <summary>
    ''' Depth starts at 1, so the multiplier is at least 10 even if every element reports depth 0.
    ''' For example, 0.25 and 1.2 give depth 2, so the equation is multiplied by 100.
    ''' </summary>
    Private Sub DecimalOnly(ByRef Fm As String)  '小数が含まれている場合
        Dim N As Integer
        Dim EachELM() As String
        Dim Depth As Integer

        If WhichFm = "1" Then
            N = FN1
        Else
            N = FN2
        End If

        MathMethodsBasic.TakeApart(Fm)
        EachELM = MathMethodsBasic.Element

        Depth = 1

        For Each ELM In EachELM
            If ELM <> "=" Then
                Dim BufFm As String = MathMethodsBasic.CoTrim(ELM)    'Depthが小さい場合はBufFmの小数点以下の桁数で更新
                If Depth < MathMethodsBasic.DecimalDepth(BufFm) Then
                    Depth = MathMethodsBasic.DecimalDepth(BufFm)
                End If

            End If
        Next  'Fmの各要素の中にある最大小数点以下の桁数を算出。

        Msg(Nm) = FN(N) & "に小数が含まれているので" & (10 ^ Depth).ToString & "倍します。"
        Advice(Nm) = "例　0.2は10倍、0.02は100倍" & vbCr & "　　小数点以下1桁のとき10(0を1個分)" & vbCr & "　　小数点以下2桁のとき100(0を2個分)"
        Fm = MathMethodsBasic.MltFm(Fm, (10 ^ Depth).ToString)

        If WhichFm = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        RightAns(Nm) = Make(Fm)

        Append(Nm) = Space(2) & DotLine & FN(N)
        Nm += 1

        If WhichFm = "1" Then
            FN1 = N
        Else
            FN2 = N
        End If
    End Sub

    '加減法の場合
    Private Sub AdditionMethod(ByVal Fm1 As String, ByVal Fm2 As String)
        ' Needs both equations in the form ax+by=c. Elements 0, 1 and 3 are read as the x
        ' coefficient, the y coefficient and the constant, and element 2 is "=". The chosen path
        ' writes a reason row, then the rows "01" and "02" (each equation as used) and "03" (their
        ' sum or difference). Flow then goes to B01 if x was removed or to B02 if y was removed.
        Dim NewStr1, NewStr2, Rslt2, X, Y As String
        Dim EachTermOfFm1() As String
        Dim EachTermOfFm2() As String
        Dim CoefficientX1, CoefficientY1, Constant1 As Integer
        Dim CoefficientX2, CoefficientY2, Constant2 As Integer
        Dim TempNewFm1, FmName As String
        Dim VarX, VarY, SolvedY, SolvedX As String
        Dim IndexOfE As Integer
        Dim TempMultiplier, Multiplier1, Multiplier2 As Integer
        NewStr1 = Fm1
        NewStr2 = Fm2

        X = "x"
        Y = "y"

        MathMethodsBasic.TakeApart(NewStr1)
        EachTermOfFm1 = MathMethodsBasic.Element

        MathMethodsBasic.TakeApart(NewStr2)
        EachTermOfFm2 = MathMethodsBasic.Element

        'Fm1とFm2の係数と定数
        CoefficientX1 = CInt(MathMethodsBasic.CoTrim(EachTermOfFm1(0)))
        CoefficientY1 = CInt(MathMethodsBasic.CoTrim(EachTermOfFm1(1)))
        Constant1 = CInt(MathMethodsBasic.CoTrim(EachTermOfFm1(3)))
        CoefficientX2 = CInt(MathMethodsBasic.CoTrim(EachTermOfFm2(0)))
        CoefficientY2 = CInt(MathMethodsBasic.CoTrim(EachTermOfFm2(1)))
        Constant2 = CInt(MathMethodsBasic.CoTrim(EachTermOfFm2(3)))

        ' Cases are tried in order. Equal absolute values for both variables remove the one with
        ' the smaller coefficient; for example, 2x+5y and -2x+5y remove x. Next comes either
        ' variable with equal absolute values, then one coefficient dividing the other, and last
        ' scaling both equations, where the smaller LCM wins and x wins a tie.
        If Math.Abs(CoefficientX1) = Math.Abs(CoefficientX2) And Math.Abs(CoefficientY1) = Math.Abs(CoefficientY2) Then
            If Math.Abs(CoefficientX1) < Math.Abs(CoefficientY1) Then     'xのほうが簡単な場合
                GoTo A01
            Else                                                    'yのほうが簡単な場合
                GoTo A02
            End If
        ElseIf Math.Abs(CoefficientX1) = Math.Abs(CoefficientX2) Then   'xの係数の絶対値が等しい場合
            GoTo A01
        ElseIf Math.Abs(CoefficientY1) = Math.Abs(CoefficientY2) Then   'yの係数の絶対値が等しい場合
            GoTo A02
        ElseIf MathMethodsBasic.LCM(Math.Abs(CoefficientX1), Math.Abs(CoefficientX2)) = Math.Abs(CoefficientX1) And CoefficientX1 <> CoefficientX2 Then
            GoTo A03
        ElseIf MathMethodsBasic.LCM(Math.Abs(CoefficientY1), Math.Abs(CoefficientY2)) = Math.Abs(CoefficientY1) And CoefficientY1 <> CoefficientY2 Then
            GoTo A04
        ElseIf MathMethodsBasic.LCM(Math.Abs(CoefficientX1), Math.Abs(CoefficientX2)) = Math.Abs(CoefficientX2) And CoefficientX1 <> CoefficientX2 Then
            GoTo A05
        ElseIf MathMethodsBasic.LCM(Math.Abs(CoefficientY1), Math.Abs(CoefficientY2)) = Math.Abs(CoefficientY2) And CoefficientY1 <> CoefficientY2 Then
            GoTo A06
        ElseIf MathMethodsBasic.LCM(Math.Abs(CoefficientX1), Math.Abs(CoefficientX2)) <= MathMethodsBasic.LCM(Math.Abs(CoefficientY1), Math.Abs(CoefficientY2)) Then
            GoTo A07
        ElseIf MathMethodsBasic.LCM(Math.Abs(CoefficientY1), Math.Abs(CoefficientY2)) < MathMethodsBasic.LCM(Math.Abs(CoefficientX1), Math.Abs(CoefficientX2)) Then
            GoTo A08
        End If

' An x coefficient product above 0 means the coefficients share a sign and are subtracted; for
' example, 2x and -2x have opposite signs and are added.
A01:
        'xを消去する場合
        If CoefficientX1 * CoefficientX2 > 0 Then   '同符号の場合　減法
            AddOrSub = "-"
            Msg(Nm) = X & "の係数が等しいので" & vbCr & FN(FN1) & AddOrSub & FN(FN2)
            Nm += 1
        Else                    '異符号の場合　加法
            AddOrSub = "+"
            Msg(Nm) = X & "の係数の符号が反対で絶対値が等しいので" & vbCr & FN(FN1) & AddOrSub & FN(FN2)
            Nm += 1
        End If
        Msg(Nm) = "01" & FN(FN1)
        RightAns(Nm) = Make(NewStr1)
        Nm += 1
        Msg(Nm) = "02" & FN(FN2)
        RightAns(Nm) = Make(NewStr2)
        Nm += 1
        Msg(Nm) = "03"
        Rslt2 = AddAndSubFm(NewStr1, AddOrSub, NewStr2)
        RightAns(Nm) = Make(Rslt2)
        Nm += 1
        GoTo B01

A02:
        'yを消去する場合
        If CoefficientY1 * CoefficientY2 > 0 Then   '同符号の場合　減法
            AddOrSub = "-"
            Msg(Nm) = Y & "の係数が等しいので" & vbCr & FN(FN1) & AddOrSub & FN(FN2)
            Nm += 1
        Else                    '異符号の場合　加法
            AddOrSub = "+"
            Msg(Nm) = Y & "の係数の符号が反対で絶対値が等しいので" & vbCr & FN(FN1) & AddOrSub & FN(FN2)
            Nm += 1
        End If
        Msg(Nm) = "01" & FN(FN1)
        RightAns(Nm) = Make(NewStr1)
        Nm += 1
        Msg(Nm) = "02" & FN(FN2)
        RightAns(Nm) = Make(NewStr2)
        Nm += 1
        Msg(Nm) = "03"
        Rslt2 = AddAndSubFm(NewStr1, AddOrSub, NewStr2)
        RightAns(Nm) = Make(Rslt2)
        Nm += 1
        GoTo B02

' Reached when |x2| divides |x1|. For example, x coefficients 6 and 2 give LCM 6 = |x1|, so
' equation 2 is tripled to reach 6x before combining.
A03:
        'Fm2を何倍かするとxの係数の絶対値が等しくなる場合
        TempMultiplier = Math.Abs(CoefficientX1) \ Math.Abs(CoefficientX2)
        If CoefficientX1 * CoefficientX2 > 0 Then   '同符号の場合　減法
            AddOrSub = "-"
        Else                    '異符号の場合　加法
            AddOrSub = "+"
        End If
        Msg(Nm) = FN(FN2) & "の両辺を" & TempMultiplier & "倍すると" & X & "の係数の絶対値が等しくなるので" & vbCr & _
            FN(FN1) & AddOrSub & FN(FN2) & "*" & TempMultiplier
        Nm += 1
        NewStr2 = MathMethodsBasic.MltFm(NewStr2, TempMultiplier.ToString)
        Msg(Nm) = "01" & FN(FN1)
        RightAns(Nm) = Make(NewStr1)
        Nm += 1
        Msg(Nm) = "02" & FN(FN2) & "*" & TempMultiplier
        RightAns(Nm) = Make(NewStr2)
        Nm += 1
        Msg(Nm) = "03"
        Rslt2 = AddAndSubFm(NewStr1, AddOrSub, NewStr2)
        RightAns(Nm) = Make(Rslt2)
        Nm += 1
        GoTo B01

A04:
        'Fm2を何倍かするとyの係数の絶対値が等しくなる場合
        TempMultiplier = Math.Abs(CoefficientY1) \ Math.Abs(CoefficientY2)
        If CoefficientY1 * CoefficientY2 > 0 Then   '同符号の場合　減法
            AddOrSub = "-"
        Else                    '異符号の場合　加法
            AddOrSub = "+"
        End If
        Msg(Nm) = FN(FN2) & "の両辺を" & TempMultiplier & "倍すると" & Y & "の係数の絶対値が等しくなるので" & vbCr & _
            FN(FN1) & AddOrSub & FN(FN2) & "*" & TempMultiplier
        Nm += 1
        NewStr2 = MathMethodsBasic.MltFm(NewStr2, TempMultiplier.ToString)
        Msg(Nm) = "01" & FN(FN1)
        RightAns(Nm) = Make(NewStr1)
        Nm += 1
        Msg(Nm) = "02" & FN(FN2) & "*" & TempMultiplier
        RightAns(Nm) = Make(NewStr2)
        Nm += 1
        Msg(Nm) = "03"
        Rslt2 = AddAndSubFm(NewStr1, AddOrSub, NewStr2)
        RightAns(Nm) = Make(Rslt2)
        Nm += 1
        GoTo B02

A05:
        'Fm1を何倍かするとxの係数の絶対値が等しくなる場合
        TempMultiplier = Math.Abs(CoefficientX2) \ Math.Abs(CoefficientX1)
        If CoefficientX1 * CoefficientX2 > 0 Then   '同符号の場合　減法
            AddOrSub = "-"
        Else                    '異符号の場合　加法
            AddOrSub = "+"
        End If
        Msg(Nm) = FN(FN1) & "の両辺を" & TempMultiplier & "倍すると" & X & "の係数の絶対値が等しくなるので" & vbCr & _
            FN(FN1) & "*" & TempMultiplier & AddOrSub & FN(FN2)
        Nm += 1
        NewStr1 = MathMethodsBasic.MltFm(NewStr1, TempMultiplier.ToString)
        Msg(Nm) = "01" & FN(FN1) & "*" & TempMultiplier
        RightAns(Nm) = Make(NewStr1)
        Nm += 1
        Msg(Nm) = "02" & FN(FN2)
        RightAns(Nm) = Make(NewStr2)
        Nm += 1
        Msg(Nm) = "03"
        Rslt2 = AddAndSubFm(NewStr1, AddOrSub, NewStr2)
        RightAns(Nm) = Make(Rslt2)
        Nm += 1
        GoTo B01

A06:
        'Fm1を何倍かするとyの係数の絶対値が等しくなる場合
        TempMultiplier = Math.Abs(CoefficientY2) \ Math.Abs(CoefficientY1)
        If CoefficientY1 * CoefficientY2 > 0 Then   '同符号の場合　減法
            AddOrSub = "-"
        Else                    '異符号の場合　加法
            AddOrSub = "+"
        End If
        Msg(Nm) = FN(FN1) & "の両辺を" & TempMultiplier & "倍すると" & Y & "の係数の絶対値が等しくなるので" & vbCr & _
            FN(FN1) & "*" & TempMultiplier & AddOrSub & FN(FN2)
        Nm += 1
        NewStr1 = MathMethodsBasic.MltFm(NewStr1, TempMultiplier.ToString)
        Msg(Nm) = "01" & FN(FN1) & "*" & TempMultiplier
        RightAns(Nm) = Make(NewStr1)
        Nm += 1
        Msg(Nm) = "02" & FN(FN2)
        RightAns(Nm) = Make(NewStr2)
        Nm += 1
        Msg(Nm) = "03"
        Rslt2 = AddAndSubFm(NewStr1, AddOrSub, NewStr2)
        RightAns(Nm) = Make(Rslt2)
        Nm += 1
        GoTo B02

' For example, x coefficients 2 and 3 with y coefficients 5 and 4 fit no earlier case. LCM(2,3) =
' 6 is at most LCM(5,4) = 20, so equation 1 is tripled and equation 2 doubled.
A07:
        '両方の式を何倍かしてxの係数の絶対値をそろえる場合
        Multiplier1 = MathMethodsBasic.LCM(Math.Abs(CoefficientX1), Math.Abs(CoefficientX2)) \ Math.Abs(CoefficientX1)
        Multiplier2 = MathMethodsBasic.LCM(Math.Abs(CoefficientX1), Math.Abs(CoefficientX2)) \ Math.Abs(CoefficientX2)
        If CoefficientX1 * CoefficientX2 > 0 Then   '同符号の場合　減法
            AddOrSub = "-"
        Else                    '異符号の場合　加法
            AddOrSub = "+"
        End If
        Msg(Nm) = X & "の係数の絶対値を等しくするために、" & vbCr & FN(FN1) _
            & "の両辺を" & Multiplier1 & "倍、" & FN(FN2) & "の両辺を" & Multiplier2 _
            & "倍します。" & vbCr & FN(FN1) & "*" & Multiplier1 & AddOrSub _
            & FN(FN2) & "*" & Multiplier2
        Nm += 1
        NewStr1 = MathMethodsBasic.MltFm(NewStr1, Multiplier1.ToString)
        NewStr2 = MathMethodsBasic.MltFm(NewStr2, Multiplier2.ToString)
        Msg(Nm) = "01" & FN(FN1) & "*" & Multiplier1
        RightAns(Nm) = Make(NewStr1)
        Nm += 1
        Msg(Nm) = "02" & FN(FN2) & "*" & Multiplier2
        RightAns(Nm) = Make(NewStr2)
        Nm += 1
        Msg(Nm) = "03"
        Rslt2 = AddAndSubFm(NewStr1, AddOrSub, NewStr2)
        RightAns(Nm) = Make(Rslt2)
        Nm += 1
        GoTo B01

A08:
        '両方の式を何倍かしてyの係数の絶対値をそろえる場合
        Multiplier1 = MathMethodsBasic.LCM(Math.Abs(CoefficientY1), Math.Abs(CoefficientY2)) \ Math.Abs(CoefficientY1)
        Multiplier2 = MathMethodsBasic.LCM(Math.Abs(CoefficientY1), Math.Abs(CoefficientY2)) \ Math.Abs(CoefficientY2)
        If CoefficientY1 * CoefficientY2 > 0 Then   '同符号の場合　減法
            AddOrSub = "-"
        Else                    '異符号の場合　加法
            AddOrSub = "+"
        End If
        Msg(Nm) = Y & "の係数の絶対値を等しくするために、" & vbCr & FN(FN1) _
            & "の両辺を" & Multiplier1 & "倍、" & FN(FN2) & "の両辺を" & Multiplier2 _
            & "倍します。" & vbCr & FN(FN1) & "*" & Multiplier1 & AddOrSub _
            & FN(FN2) & "*" & Multiplier2
        Nm += 1
        NewStr1 = MathMethodsBasic.MltFm(NewStr1, Multiplier1.ToString)
        NewStr2 = MathMethodsBasic.MltFm(NewStr2, Multiplier2.ToString)
        Msg(Nm) = "01" & FN(FN1) & "*" & Multiplier1
        RightAns(Nm) = Make(NewStr1)
        Nm += 1
        Msg(Nm) = "02" & FN(FN2) & "*" & Multiplier2
        RightAns(Nm) = Make(NewStr2)
        Nm += 1
        Msg(Nm) = "03"
        Rslt2 = AddAndSubFm(NewStr1, AddOrSub, NewStr2)
        RightAns(Nm) = Make(Rslt2)
        Nm += 1
        GoTo B02

' If the combined equation already begins "+1y", its right side is taken as y with no extra row;
' otherwise LinearEq solves it and its rows come first.
B01:
        'xを消去した式からyを求める
        If Rslt2.Substring(0, 3) = "+1" & Y Then     'Rslt2がすでにy=の形の場合
            IndexOfE = Rslt2.IndexOf("=")
            SolvedY = Rslt2.Substring(IndexOfE + 1)
        Else                                '式を解く
            Msg(Nm) = Y & "を求めると"
            SolvedY = LinearEq(Rslt2)
            VarY = Y & "=" & SolvedY
            RightAns(Nm) = Make(VarY)
            Nm += 1
        End If

        ' y is put back into the equation with the smaller absolute y coefficient, or into
        ' equation 2 on a tie, using the original text, not the scaled one.
        If Math.Abs(CoefficientY1) < Math.Abs(CoefficientY2) Then
            TempNewFm1 = Make(Fm1)
            FmName = FN(FN1)
        Else
            TempNewFm1 = Make(Fm2)
            FmName = FN(FN2)
        End If

        Msg(Nm) = "これを" & FmName & "に代入します。"
        TempNewFm1 = PutN(TempNewFm1, Y, SolvedY)
        RightAns(Nm) = Make(TempNewFm1)
        Nm += 1

        SolvedX = LinearEq(TempNewFm1) '文字だけの式を解く
        VarX = X & "=" & SolvedX
        ' When LinearEq already ended with coefficient +1, its last row showed the value, so no
        ' separate x row is written.
        If HadSolved = False Then
            Msg(Nm) = X & "を求めると"
            RightAns(Nm) = Make(VarX)
            Nm += 1
        End If

        GoTo B03

' Mirrors B01 with the roles of x and y exchanged.
B02:
        'yを消去した式からxを求める
        If Rslt2.Substring(0, 3) = "+1" & X Then     'Rslt2がすでにx=の形の場合
            IndexOfE = Rslt2.IndexOf("=")
            SolvedX = Rslt2.Substring(IndexOfE + 1)
        Else                                '式を解く
            Msg(Nm) = X & "を求めると"
            SolvedX = LinearEq(Rslt2)
            VarX = X & "=" & SolvedX
            RightAns(Nm) = Make(VarX)
            Nm += 1
        End If

        If Math.Abs(CoefficientX1) < Math.Abs(CoefficientX2) Then
            TempNewFm1 = Make(Fm1)
            FmName = FN(FN1)
        Else
            TempNewFm1 = Make(Fm2)
            FmName = FN(FN2)
        End If

        Msg(Nm) = "これを" & FmName & "に代入します。"
        TempNewFm1 = PutN(TempNewFm1, X, SolvedX)
        RightAns(Nm) = Make(TempNewFm1)
        Nm += 1

        Msg(Nm) = Y & "を求めると"
        SolvedY = LinearEq(TempNewFm1)
        VarY = Y & "=" & SolvedY
        If HadSolved = False Then
            Msg(Nm) = Y & "を求めると"
            RightAns(Nm) = Make(VarY)
            Nm += 1
        End If
B03:
        ' Both paths end here, and the answer always lists x before y.
        LastMsg = Make("答　" & X & "=" & SolvedX & "," & Y & "=" & SolvedY)

    End Sub

    '代入法の場合
    Private Sub SubstitutionMethod(ByVal Fm1 As String, ByVal Fm2 As String)
        ' TargetAndReplaceFm chooses an equation whose left side has exactly one variable letter.
        ' Its left side (Target) is replaced in the other equation by its right side in brackets,
        ' LinearEq solves for the other variable, and that value goes back into FirstDyingFm to
        ' find the target variable. Before that, the other branch may swap sides, flip signs or
        ' scale both equations so that Target appears word for word in the other equation.
        Dim N As Integer
        Dim NewFm2, Var2, VarX, VarY, SolvedX, SolvedY, X, Y As String

        TargetAndReplaceFm(Fm1, Fm2)

        ' Direct case: one equation is already "x=..." or "y=..." with the same variable absent on
        ' the right, one or two right-hand elements, and the other equation contains Target's
        ' text. For example, x=2y+1 together with 3x+y=10.
        If (Fm1Info Like "101012?" And InStr(Fm2, Target) > 0) _
           Or (Fm1Info Like "101011?" And InStr(Fm2, Target) > 0) _
           Or (Fm1Info Like "011102?" And InStr(Fm2, Target) > 0) _
           Or (Fm1Info Like "011101?" And InStr(Fm2, Target) > 0) _
           Or (Fm2Info Like "101012?" And InStr(Fm1, Target) > 0) _
           Or (Fm2Info Like "101011?" And InStr(Fm1, Target) > 0) _
           Or (Fm2Info Like "011102?" And InStr(Fm1, Target) > 0) _
           Or (Fm2Info Like "011101?" And InStr(Fm1, Target) > 0) Then

            If DyingFmN = "1" Then  'FmN->Fm1

                FirstDyingFm = Fm1
                N = FN1
            Else
                FirstDyingFm = Fm2
                N = FN2
            End If
        Else

            ' "012101" and "102011" are a single variable term on the right with the other
            ' variable's terms on the left. For example, 2y+1=x becomes x=2y+1.
            If Fm1Info Like "012101?" Or Fm1Info Like "102011?" Then
                DyingFmN = "1"
                SubstitutionSub1(Fm1)
                FirstDyingFm = Fm1
                N = FN1
            End If

            If Fm2Info Like "012101?" Or Fm2Info Like "102011?" Then
                DyingFmN = "2"
                SubstitutionSub1(Fm2)
                FirstDyingFm = Fm2
                N = FN2
            End If

            TargetAndReplaceFm(Fm1, Fm2)

            ' A Target such as "-x" is turned positive by multiplying its equation by -1, then
            ' Target is chosen again.
            If Target.Substring(0, 1) = "-" Then
                If DyingFmN = "1" Then  'FmN->Fm1
                    SubstitutionSub2(Fm1)
                    FirstDyingFm = Fm1
                    N = FN1
                Else
                    SubstitutionSub2(Fm2)
                    FirstDyingFm = Fm2
                    N = FN2
                End If
            End If

            TargetAndReplaceFm(Fm1, Fm2)

            ' A Target with a coefficient, such as "2x", that the other equation lacks word for
            ' word leads SubstitutionSub3 to scale both equations to matching coefficients.
            If Target.Length >= 2 Then
                Dim IndexOfp As Integer

                If DyingFmN = "1" Then
                    IndexOfp = Fm2.IndexOf(Target)
                Else
                    IndexOfp = Fm1.IndexOf(Target)
                End If

                If IndexOfp = -1 Then
                    If DyingFmN = "1" Then
                        FirstDyingFm = Fm1
                        N = FN1
                    Else
                        FirstDyingFm = Fm2
                        N = FN2
                    End If
                    SubstitutionSub3(Fm1, Fm2)
                    TargetAndReplaceFm(Fm1, Fm2)
                End If
            End If
        End If

        Fm1 = Make(Fm1)
        Fm2 = Make(Fm2)

        TargetAndReplaceFm(Fm1, Fm2)

        If DyingFmN = "1" Then
            Msg(Nm) = FN(FN1) & "を" & FN(FN2) & "に代入します。"
        Else
            Msg(Nm) = FN(FN2) & "を" & FN(FN1) & "に代入します。"
        End If

        Advice(Nm) = "式を代入するときには（　）をつけます。"

        ' String.Replace changes every occurrence of Target in the other equation.
        If DyingFmN = "1" Then
            NewFm2 = Fm2.Replace(Target, "(" & ReplaceFm & ")")
        Else
            NewFm2 = Fm1.Replace(Target, "(" & ReplaceFm & ")")
        End If

        RightAns(Nm) = Make(NewFm2)
        Nm += 1

        X = "x"
        Y = "y"

        ' SolvedY holds the value of whichever variable is not Target's, despite its name; when
        ' Target is y it is shown as x.
        SolvedY = LinearEq(NewFm2)   ' 式を解く

        If HadSolved = False Then
            Msg(Nm) = "したがって"
            If MathMethodsBasic.VarTrim(Target) = Y Then
                VarY = X & "=" & SolvedY
                RightAns(Nm) = Make(VarY)
                Nm += 1
            Else
                Var2 = Y & "=" & SolvedY
                RightAns(Nm) = Make(Var2)
                Nm += 1
            End If
        End If

        Msg(Nm) = "これを" & FN(N) & "に代入して"

        ' The solved value goes into the letter that is not Target's, inside the saved equation.
        If MathMethodsBasic.VarTrim(Target) = Y Then
            NewFm2 = PutN(Make(FirstDyingFm), X, SolvedY)
            RightAns(Nm) = Make(NewFm2)
            Nm += 1
        Else
            NewFm2 = PutN(Make(FirstDyingFm), Y, SolvedY)
            RightAns(Nm) = Make(NewFm2)
            Nm += 1
        End If
        SolvedX = LinearEq(NewFm2)   ' 式を解く

        If HadSolved = False Then
            Msg(Nm) = MathMethodsBasic.VarTrim(Target) & "の値を求めると"
            If MathMethodsBasic.VarTrim(Target) = Y Then
                VarX = Y & "=" & SolvedX
                RightAns(Nm) = Make(VarX)
                Nm += 1
            Else
                VarY = X & "=" & SolvedX
                RightAns(Nm) = Make(VarY)
                Nm += 1
            End If
        End If

        ' The answer is shown with x first whichever variable was Target.
        If MathMethodsBasic.VarTrim(Target) = X Then
            LastMsg = Make("答　" & X & "=" & SolvedX & "," & Y & "=" & SolvedY)
        Else
            LastMsg = Make("答　" & X & "=" & SolvedY & "," & Y & "=" & SolvedX)
        End If
    End Sub

    Private Sub SubstitutionSub1(ByRef Fm As String)  '左辺と右辺を入れ替える場合
        ' Swaps the two sides around the first "=" and labels the result as a new equation with
        ' the usual counter rule.
        Dim I, N As Integer
        Dim LeftOfFm, RightOfFm As String
        If DyingFmN = "1" Then  'DyingFmN->Fm1
            N = FN1
        Else
            N = FN2
        End If

        I = Fm.IndexOf("=")
        LeftOfFm = Fm.Substring(0, I)
        RightOfFm = Fm.Substring(I + 1)

        Msg(Nm) = FN(N) & "の左辺と右辺を入れ替えます。"

        Dim S As String = LeftOfFm
        LeftOfFm = RightOfFm
        RightOfFm = S
        Fm = LeftOfFm & "=" & RightOfFm

        If DyingFmN = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        RightAns(Nm) = Make(Fm)

        Append(Nm) = Space(2) & DotLine & FN(N)
        Nm += 1

        If DyingFmN = "1" Then
            FN1 = N
        Else
            FN2 = N
        End If

    End Sub

    Private Sub SubstitutionSub2(ByRef Fm As String)  '置き換えられる項が負の場合
        ' Multiplies both sides by -1 and gives the equation a new label, so a negative Target
        ' such as "-y" becomes "y".
        Dim N As Integer
        If DyingFmN = "1" Then  'DyingFmN->Fm1
            N = FN1
        Else
            N = FN2
        End If

        Msg(Nm) = FN(N) & "の両辺に-1をかけると"
        Fm = MathMethodsBasic.MltFm(Fm, "-1")
        If DyingFmN = "1" Then
            N = WhichLarge(N, FN2) + 1
        Else
            N = WhichLarge(FN1, N) + 1
        End If

        RightAns(Nm) = Make(Fm)
        Append(Nm) = Space(2) & DotLine & FN(N)
        Nm += 1

        If DyingFmN = "1" Then  'DyingFmN->Fm1
            FN1 = N
        Else
            FN2 = N
        End If

    End Sub

    Private Sub SubstitutionSub3(ByRef Fm1 As String, ByRef Fm2 As String)  '代入する項がもう一方の式にそのまま無い場合
        ' FmN2 follows equation 1's label and FmN1 follows equation 2's, and both are written back
        ' at the end. I = 1 is read as coefficient 1, which holds when the text starts with a
        ' sign, as in "+x+...". Otherwise the scan walks back to the sign before the variable. For
        ' example, Target "2x" with "+3x+y=7" gives LCM(3,2) = 6, so the other equation is doubled
        ' and Target's equation tripled.
        Dim FmN2, FmN1, LCMOf2Number As Integer
        Dim FullOfDying, FullOfLiving, IntOfTrg, IntOfBge As String
        Dim I, J As Integer
        If DyingFmN = "1" Then
            FullOfDying = Fm1
            FullOfLiving = Fm2
        Else
            FullOfDying = Fm2
            FullOfLiving = Fm1
        End If
        FmN2 = FN1
        FmN1 = FN2
        MathMethodsBasic.Restore(FullOfLiving)


        IntOfTrg = MathMethodsBasic.CoTrim(Target)
        ' Only the first occurrence of Target's letter in the other equation is measured.
        I = FullOfLiving.IndexOf(MathMethodsBasic.VarTrim(Target))
        If I = 1 Then   '係数が1の場合
            IntOfBge = "1"
        Else
            J = I - 1
            While Regex.IsMatch(FullOfLiving.Substring(J, 1), "[-+]") = False
                J -= 1
            End While
            IntOfBge = FullOfLiving.Substring(J + 1, I - J - 1)
        End If

        LCMOf2Number = MathMethodsBasic.LCM(IntOfBge, IntOfTrg)

        FullOfLiving = Make(MathMethodsBasic.MltFm(FullOfLiving, LCMOf2Number \ CInt(IntOfBge)))
        FullOfDying = Make(MathMethodsBasic.MltFm(FullOfDying, LCMOf2Number \ CInt(IntOfTrg)))

        ' The four cases below write rows only for equations whose multiplier is not 1, and each
        ' scaled equation gets a new label from the larger counter.
        If DyingFmN = "1" And (LCMOf2Number \ CInt(IntOfBge)) <> 1 And (LCMOf2Number \ CInt(IntOfTrg)) <> 1 Then
            Msg(Nm) = MathMethodsBasic.VarTrim(Target) & "の係数をそろえるために、" _
                & FN(FmN2) & "を" & (LCMOf2Number / CInt(IntOfTrg)) & "倍、" & FN(FmN1) _
                & "を" & LCMOf2Number \ CInt(IntOfBge) & "倍します。"
            Nm += 1
            Msg(Nm) = FN(FmN2) & "*" & LCMOf2Number \ CInt(IntOfTrg)
            RightAns(Nm) = FullOfDying
            FmN2 = WhichLarge(FmN2, FmN1) + 1
            Append(Nm) = Space(2) & DotLine & FN(FmN2)
            Nm += 1
            Msg(Nm) = FN(FmN1) & "*" & LCMOf2Number \ CInt(IntOfBge)
            RightAns(Nm) = FullOfLiving
            FmN1 = WhichLarge(FmN2, FmN1) + 1
            Append(Nm) = Space(2) & DotLine & FN(FmN1)
            Nm += 1
        End If

        If DyingFmN = "2" And (LCMOf2Number \ CInt(IntOfBge)) <> 1 And (LCMOf2Number \ CInt(IntOfTrg)) <> 1 Then
            Msg(Nm) = MathMethodsBasic.VarTrim(Target) & "の係数をそろえるために、" _
                & FN(FmN2) & "を" & LCMOf2Number \ CInt(IntOfBge) & "倍、" & FN(FmN1) _
                & "を" & LCMOf2Number \ CInt(IntOfTrg) & "倍します。"
            Nm += 1
            Msg(Nm) = FN(FmN2) & "*" & LCMOf2Number \ CInt(IntOfBge)
            RightAns(Nm) = FullOfLiving
            FmN2 = WhichLarge(FmN2, FmN1) + 1
            Append(Nm) = Space(2) & DotLine & FN(FmN2)
            Nm += 1
            Msg(Nm) = FN(FmN1) & "*" & LCMOf2Number \ CInt(IntOfTrg)
            RightAns(Nm) = FullOfDying
            FmN1 = WhichLarge(FmN2, FmN1) + 1
            Append(Nm) = Space(2) & DotLine & FN(FmN1)
            Nm += 1
        End If

        If DyingFmN = "1" And LCMOf2Number \ CInt(IntOfBge) = 1 And (LCMOf2Number \ CInt(IntOfTrg) <> 1) Then
            Msg(Nm) = MathMethodsBasic.VarTrim(Target) & "の係数をそろえるために、" _
                & FN(FmN2) & "を" & LCMOf2Number \ CInt(IntOfTrg) & "倍します。"
            Nm += 1
            Msg(Nm) = FN(FmN2) & "*" & LCMOf2Number \ CInt(IntOfTrg)
            RightAns(Nm) = FullOfDying
            FmN2 = WhichLarge(FmN2, FmN1) + 1
            Append(Nm) = Space(2) & DotLine & FN(FmN2)
            Nm += 1
        End If

        If DyingFmN = "2" And LCMOf2Number \ CInt(IntOfBge) = 1 And (LCMOf2Number \ CInt(IntOfTrg) <> 1) Then
            Msg(Nm) = MathMethodsBasic.VarTrim(Target) & "の係数をそろえるために、" _
                & FN(FmN1) & "を" & LCMOf2Number \ CInt(IntOfTrg) & "倍します。"
            Nm += 1
            Msg(Nm) = FN(FmN1) & "*" & LCMOf2Number \ CInt(IntOfTrg)
            RightAns(Nm) = FullOfDying
            FmN1 = WhichLarge(FmN2, FmN1) + 1
            Append(Nm) = Space(2) & DotLine & FN(FmN1)
            Nm += 1
        End If

        If DyingFmN = "1" And (LCMOf2Number \ CInt(IntOfBge)) <> 1 And LCMOf2Number \ CInt(IntOfTrg) = 1 Then
            Msg(Nm) = MathMethodsBasic.VarTrim(Target) & "の係数をそろえるために、" _
                & FN(FmN1) & "を" & LCMOf2Number \ CInt(IntOfBge) & "倍します。"
            Nm += 1
            Msg(Nm) = FN(FmN1) & "*" & LCMOf2Number \ CInt(IntOfBge)
            RightAns(Nm) = FullOfLiving
            FmN1 = WhichLarge(FmN2, FmN1) + 1
            Append(Nm) = Space(2) & DotLine & FN(FmN1)
            Nm += 1
        End If

        If DyingFmN = "2" And (LCMOf2Number \ CInt(IntOfBge)) <> 1 And LCMOf2Number \ CInt(IntOfTrg) = 1 Then
            Msg(Nm) = MathMethodsBasic.VarTrim(Target) & "の係数をそろえるために、" _
                & FN(FmN2) & "を" & LCMOf2Number \ CInt(IntOfBge) & "倍します。"
            Nm += 1
            Msg(Nm) = FN(FmN2) & "*" & LCMOf2Number \ CInt(IntOfBge)
            RightAns(Nm) = FullOfLiving
            FmN2 = WhichLarge(FmN2, FmN1) + 1
            Append(Nm) = Space(2) & DotLine & FN(FmN2)
            Nm += 1
        End If

        If DyingFmN = "1" Then
            Fm1 = FullOfDying
            Fm2 = FullOfLiving
        Else
            Fm2 = FullOfDying
            Fm1 = FullOfLiving
        End If

        FN1 = FmN2
        FN2 = FmN1

    End Sub

    Private Sub TargetAndReplaceFm(ByVal Fm1 As String, ByVal Fm2 As String) 'どちらの式の左辺を代入される項(Target)とし、右辺を代入する式(ReplaceFm)とするか
        ' Equation 1 is chosen when its left side holds exactly one x or y letter; otherwise
        ' equation 2 is used without checking it. Both equations need an "=".
        Dim Fm1IndexOfE As Integer
        Dim Fm1LeftSide, Fm1RightSide As String
        Dim Fm2IndexOfE As Integer
        Dim Fm2LeftSide, Fm2RightSide As String

        Fm1IndexOfE = Fm1.IndexOf("=")
        Fm1LeftSide = Fm1.Substring(0, Fm1IndexOfE)
        Fm1RightSide = Fm1.Substring(Fm1IndexOfE + 1)

        Fm2IndexOfE = Fm2.IndexOf("=")
        Fm2LeftSide = Fm2.Substring(0, Fm2IndexOfE)
        Fm2RightSide = Fm2.Substring(Fm2IndexOfE + 1)

        If VarCount(Fm1LeftSide) = 1 Then 'Fm1の左辺はxもしくはyひとつ
            Target = Fm1LeftSide
            ReplaceFm = Fm1RightSide
            DyingFmN = "1"
        Else                   'Fm2の左辺はxもしくはyひとつ
            Target = Fm2LeftSide
            ReplaceFm = Fm2RightSide
            DyingFmN = "2"
        End If
    End Sub

    ''' <summary>
    ''' Compares every pair of elements once. When the variable parts match, the sum goes in the
    ''' earlier slot and "@" marks the later one, or both when Add returns "" for a full cancel.
    ''' Elements are matched across the whole string with "=" only skipped, so constants on both
    ''' sides would merge; callers run Transpose first where needed.
    ''' </summary>
    Private Sub CombineLikeTerms(ByRef Fm As String)    '同類項をまとめる
        Dim EachELM() As String

        MathMethodsBasic.TakeApart(Fm)
        EachELM = MathMethodsBasic.Element
        Dim I, J, K, L As Integer
        Dim A, B As String
        For I = 0 To EachELM.Length - 1
            J = I + 1
            K = EachELM.Length - 1
            For L = J To K
                A = EachELM(I)
                B = EachELM(L)
                'どちらかが"@"の場合と"="の場合は処理をしない
                If A <> "@" And B <> "@" And A <> "=" And B <> "=" _
                And MathMethodsBasic.VarTrim(A) = MathMethodsBasic.VarTrim(B) Then   '変数部分が等しい場合
                    If MathMethodsBasic.Add(A, B) = "" Then  '両者を加えたものが""の場合
                        EachELM(I) = "@"
                    Else
                        EachELM(I) = MathMethodsBasic.Add(A, B)
                    End If
                    EachELM(L) = "@"
                End If
            Next
        Next

        Fm = ""
        For Each E In EachELM
            If E <> "@" Then
                Fm &= E
            End If
        Next

        AlignTerms(Fm)
    End Sub

    ''' <summary>
    ''' Rewrites the text step by step, writing a row for each visible change: multiplication,
    ''' brackets, fractions, transposing. It then expects the elements to be variable term, "=",
    ''' constant. For example, "2x+3*2=12" becomes "2x+3(+2)=12", is expanded, then transposed and
    ''' combined. The result is the constant times the coefficient's inverse.
    ''' </summary>
    Private Function LinearEq(ByVal Fm As String) As String '1次方程式を解き、解を返す
        Dim EachELM() As String
        Dim TempE0, TempE2 As String

        MathMethodsBasic.Restore(Fm)
        If Fm.Contains("*") Then
            Dim IndexOfAsterisk As Integer = Fm.IndexOf("*")

            ' Only the first "*" is converted. A bare number after it is wrapped as "(+n)", ending
            ' at the next "-", "+" or "=" or the end of the text; "*(" just loses the "*".
            If Fm.Substring(IndexOfAsterisk + 1, 1) <> "(" Then
                Dim I As Integer = IndexOfAsterisk + 1
                '次の記号、もしくは末尾の位置に移動
                While I <> Fm.Length AndAlso Regex.IsMatch(Fm.Substring(I, 1), "[-+=]") = False
                    I += 1
                End While
                Dim Param As String = Fm.Substring(IndexOfAsterisk + 1, I - (IndexOfAsterisk + 1))

                Param = "+" & Param
                Dim First As String = Fm.Substring(0, IndexOfAsterisk)
                Dim Last As String = Fm.Substring(I)
                Dim Middle As String = "(" & Param & ")"
                Fm = First & Middle & Last

            Else
                Fm = Fm.Replace("*", "")
            End If

            ' The message names the step: "右辺を計算して" (compute the right side) for a single variable
            ' term on the left with no variables on the right, otherwise multiplication.
            If IsNoVarInRightSide(Fm) = True And IsThereOnlyVarTermInLeftSide(Fm) = True Then
                MathMethodsBasic.Bracket(Fm)
                CombineLikeTerms(Fm)
                Msg(Nm) = "右辺を計算して"
                RightAns(Nm) = Make(Fm)
                Nm += 1
            Else
                MathMethodsBasic.Bracket(Fm)
                Msg(Nm) = "かけ算の部分を計算して"
                RightAns(Nm) = Make(Fm)
                Nm += 1
            End If

        End If

        If Fm.Contains("(") Then
            MathMethodsBasic.Bracket(Fm)
            Msg(Nm) = "括弧をはずして"
            RightAns(Nm) = Make(Fm)
            Nm += 1
        End If

        ' The flag makes FractionOnly write an unlabeled row and leave FN1 and FN2 as they are.
        If Fm.Contains("/") Then '分数がある場合
            CallFromLinearEq = True
            FractionOnly(Fm)
        End If

        If MustTranspose(Fm) = True And MustCombine(Fm) = True Then
            Msg(Nm) = "移項して同類項をまとめると"
            Advice(Nm) = "○x=□ , ○y=□ のような形にしてください。"

            MathMethodsBasic.Transpose(Fm, 1)  '先にaとcを入れ替える

            CombineLikeTerms(Fm)   '同類項をまとめる

            RightAns(Nm) = Make(Fm)
            Nm += 1

        ElseIf MustTranspose(Fm) = False And MustCombine(Fm) = True Then

            Msg(Nm) = "同類項をまとめると"

            CombineLikeTerms(Fm)
            RightAns(Nm) = Make(Fm)
            Nm += 1

        End If

        '形を調べる
        MathMethodsBasic.Restore(Fm)
        MathMethodsBasic.TakeApart(Fm)

        EachELM = MathMethodsBasic.Element

        TempE0 = EachELM(0)
        TempE2 = EachELM(2)

        ' HadSolved is reset on every call, so callers must read it right after the LinearEq call
        ' they care about.
        HadSolved = False
        If Regex.IsMatch(TempE0, "\+1[xy]") Then   'x=b, y=bの形であれば
            HadSolved = True
        Else
            ' For example, a coefficient of -2/3 after CFract inverts to -3/2, and 1/4 inverts to
            ' 4, so the constant is divided by the coefficient.
            TempE2 = MathMethodsBasic.Mlt(TempE2, Inverse(MathMethodsBasic.CoTrim(TempE0)))  '係数の逆数をかける
        End If

        Return TempE2

    End Function

    ''' <summary>
    ''' Replaces each signed fraction, e.g. +1/4, with its decimal value. A '+' or '-' must precede
    ''' each '/'.
    ''' </summary>
    Private Sub ToDecimalFromFraction(ByRef Fm As String) '分数を小数にする
        ' The fraction runs from the sign before the first "/" to the next sign or variable. For
        ' example, "+1/4y" becomes "+0.25y". The loop ends once every "/" has been replaced.
        While Fm.Contains("/")
            Dim IndexOfSlash As Integer = Fm.IndexOf("/")
            Dim LastIndexOfAny As Integer = Fm.LastIndexOfAny("-+".ToCharArray, IndexOfSlash)
            Dim IndexOfAny As Integer = Fm.IndexOfAny("-+xy".ToCharArray, IndexOfSlash)
            If IndexOfAny = -1 Then IndexOfAny = Fm.Length
            Dim LeftSide As String = Fm.Substring(0, LastIndexOfAny)
            Dim Fraction As String = Fm.Substring(LastIndexOfAny, IndexOfAny - LastIndexOfAny)
            Dim RightSide As String = Fm.Substring(IndexOfAny)

            Fraction = CDeci(Fraction)
            Fm = LeftSide & Fraction & RightSide
        End While
    End Sub

    ''' <summary>
    ''' Division is in Single, so values such as 1/3 come out rounded to Single precision before
    ''' SignAdd formats them.
    ''' </summary>
    Private Function CDeci(ByVal N As String) As String '分数を小数に
        Dim Numerator, Denominator As String
        Dim I As Integer
        Dim Result As Single
        I = N.IndexOf("/")
        Numerator = N.Substring(0, I)
        Denominator = N.Substring(I + 1)

        Result = CSng(Numerator) / CSng(Denominator)

        Return MathMethodsBasic.SignAdd(Result)
    End Function

    '2つの式を加減する
    Private Function AddAndSubFm(ByVal Fm1 As String, ByVal Sign As String, ByVal Fm2 As String) As String
        ' Works term by term on elements 0, 1 and 3 of each equation, so both must be in the form
        ' ax+by=c. Subtraction multiplies the second equation's terms by -1 and adds. Any "+0"
        ' text is then removed from the left side only, and the right side keeps its "=".
        Dim Rslt As String
        Dim LeftOfRslt, RightOfRslt As String

        MathMethodsBasic.TakeApart(Fm1)
        Dim EachELMOfOldFm1() As String = MathMethodsBasic.Element

        MathMethodsBasic.TakeApart(Fm2)
        Dim EachELMOfOldFm2() As String = MathMethodsBasic.Element

        If Sign = "+" Then
            Rslt = MathMethodsBasic.Add(EachELMOfOldFm1(0), EachELMOfOldFm2(0)) _
          & MathMethodsBasic.Add(EachELMOfOldFm1(1), EachELMOfOldFm2(1)) & "=" _
          & MathMethodsBasic.Add(EachELMOfOldFm1(3), EachELMOfOldFm2(3))
        Else
            Rslt = MathMethodsBasic.Add(EachELMOfOldFm1(0), MathMethodsBasic.Mlt("-1", EachELMOfOldFm2(0))) _
           & MathMethodsBasic.Add(EachELMOfOldFm1(1), MathMethodsBasic.Mlt("-1", EachELMOfOldFm2(1))) _
           & "=" & MathMethodsBasic.Add(EachELMOfOldFm1(3), MathMethodsBasic.Mlt("-1", EachELMOfOldFm2(3)))
        End If
        Dim I As Integer = Rslt.IndexOf("=")

        LeftOfRslt = Rslt.Substring(0, I)
        RightOfRslt = Rslt.Substring(I)

        LeftOfRslt = LeftOfRslt.Replace("+0", "")
        Rslt = LeftOfRslt & RightOfRslt

        Return Rslt
    End Function

    ''' <summary>
    ''' Counts x and y letters, not terms, so "2x+x" counts 2.
    ''' </summary>
    Private Function VarCount(ByVal Fm As String) As Integer
        Dim CntOfVar As Integer = 0
        For Each A In Fm
            If Regex.IsMatch(A, "[xy]") Then
                CntOfVar += 1
            End If
        Next
        Return CntOfVar
    End Function

    ''' <summary>
    ''' Hides unit coefficients and redundant plus signs. For example, "+1x-1y=+5" becomes "x-y=5".
    ''' Only a 1 directly after a sign and before x, y or "(" is removed, so "+12x" is unchanged.
    ''' </summary>
    Private Function Make(ByVal Fm As String) As String
        Fm = Fm.Replace("+1x", "+x")
        Fm = Fm.Replace("-1x", "-x")
        Fm = Fm.Replace("+1y", "+y")
        Fm = Fm.Replace("-1y", "-y")
        Fm = Fm.Replace("-1(", "-(")
        Fm = Replace(Fm, "+1(", "+(")
        If Fm.StartsWith("+") Then Fm = Fm.Substring(1)
        Fm = Fm.Replace("=+", "=")
        Fm = Fm.Replace("(+", "(")

        Return Fm
    End Function

    ''' <summary>
    ''' Rebuilds a 20-entry table on every call and returns the character at code 9311+n. n must be
    ''' 1 to 20: n = 0 returns Nothing, and n above 20 throws.
    ''' </summary>
    Private Function FN(ByVal n As Integer) As String
        Dim S As String
        Dim WidecchrKIGOU(20) As String
        For I = 1 To 20
            WidecchrKIGOU(I) = ChrW(9311 + I)
        Next
        S = WidecchrKIGOU(n)
        Return S
    End Function

    ''' <summary>
    ''' The character before the first occurrence of Var decides the form for every occurrence,
    ''' because Replace changes them all. At the start, or after a sign or "=", the value goes in
    ''' directly; after a digit, "*" is added, as in "3y" with 2 giving "3*2". Negative values get
    ''' brackets. Any other preceding character leaves the result "". Hints go to the current row.
    ''' </summary>
    Private Function PutN(ByVal Fm As String, ByVal Var As String, ByVal N As String) As String
        'NをFmのVarに代入するときに何を加えればよいかを調べる
        If N.StartsWith("+") Then N = N.Substring(1)

        Dim VarI As Integer
        Dim MarkStr As String
        VarI = Fm.IndexOf(Var)

        PutN = ""

        If VarI = 0 Then    'Varが先頭にあれば
            If Not N.StartsWith("-") Then
                PutN = Fm.Replace(Var, N)
            Else
                PutN = Fm.Replace(Var, "(" & N & ")")
                Advice(Nm) = "代入する値が負の数なので（　）をつけます。"
            End If
        Else    'そうでなければ

            MarkStr = Fm.Substring(VarI - 1, 1)

            If Regex.IsMatch(MarkStr, "[-+=]") Then 'もしMarkStrが+,-,=なら
                If Not N.StartsWith("-") Then
                    PutN = Fm.Replace(Var, N)
                Else
                    PutN = Fm.Replace(Var, "(" & N & ")")
                    Advice(Nm) = "代入する値が負の数なので（　）をつけます。"
                End If
            End If


            If Regex.IsMatch(MarkStr, "[0-9]") Then
                If Not N.StartsWith("-") Then
                    PutN = Fm.Replace(Var, MultSign & N)
                    Advice(Nm) = "記号「×」を忘れないでください。"
                Else
                    PutN = Fm.Replace(Var, MultSign & "(" & N & ")")
                    Advice(Nm) = "代入する値が負の数なので（　）をつけます。" & vbCr & "記号「×」も忘れないでください。"
                End If
            End If

        End If
    End Function

    ''' <summary>
    ''' Used for labels: a rewritten equation gets one more than the larger current label.
    ''' </summary>
    Private Function WhichLarge(ByVal N1 As Integer, ByVal N2 As Integer) As Integer
        Return Math.Max(N1, N2)
    End Function

    Private Function IsThereOutOfBracket(ByVal Fm As String, ByVal Tgt As String) As Boolean   '括弧の外にTgtがあるかないか
        ' True when Tgt occurs and no occurrence lies between a "(" and the next ")"; any Tgt
        ' inside brackets makes it False, even if another lies outside. The search starts at index
        ' 1, so a "(" at index 0 is not checked. Every "(" found needs a ")" after it.
        IsThereOutOfBracket = True
        Dim EachI As Integer
        If Fm.IndexOf(Tgt) = -1 Then
            IsThereOutOfBracket = False
        Else
            EachI = 1
            While Fm.IndexOf("(", EachI) <> -1
                EachI = Fm.IndexOf("(", EachI)
                Dim EachJ As Integer = EachI + 1
                While Fm.Substring(EachJ, 1) <> ")"
                    If Fm.Substring(EachJ, 1) = Tgt Then
                        IsThereOutOfBracket = False
                    End If
                    EachJ += 1
                End While
                EachI += 1
            End While

        End If
    End Function

    ''' <summary>
    ''' A leading digit or other non-sign gets "+"; for example, "3" becomes "+3".
    ''' </summary>
    Private Function AddSign(ByVal N As String) As String
        If Regex.IsMatch(N.Substring(0, 1), "[^-+]") Then
            N = "+" & N
        End If
        Return N
    End Function

    ''' <summary>
    ''' After CFract the sign is split off, the numerator and denominator swap, and a numerator of 1
    ''' leaves just the signed denominator.
    ''' </summary>
    Private Function Inverse(ByVal N As String) As String
        N = MathMethodsBasic.CFract(N)
        Dim I As Integer = N.IndexOf("/")
        Dim Num, Den, NegMrk As String

        Num = N.Substring(0, I)
        Den = N.Substring(I + 1)

        NegMrk = ""

        If Regex.IsMatch(Num.Substring(0, 1), "[-+]") Then
            NegMrk = Num.Substring(0, 1)
            Num = Num.Substring(1)
        End If

        If Num = "1" Then
            Inverse = NegMrk & Den
        Else
            Inverse = NegMrk & Den & "/" & Num
        End If
    End Function

    '移項が必要かどうかを調べる
    Private Function MustTranspose(ByVal Fm As String) As Boolean
        ' True when the left side has a constant term or the right side has a variable term. The
        ' GoTo skips the right side once the left already decides.
        MustTranspose = False
        Dim I As Integer = Fm.IndexOf("=")
        Dim StrLeft, StrRight As String
        StrLeft = Fm.Substring(0, I)
        StrRight = Fm.Substring(I + 1)
        Dim EachELM() As String
        Dim LS, RS As String
        MathMethodsBasic.TakeApart(StrLeft)
        EachELM = MathMethodsBasic.Element
        For Each LS In EachELM
            If MathMethodsBasic.VarTrim(LS) = "" Then     '左辺に定数項がある場合
                MustTranspose = True
                GoTo EndOfCheck
            End If
        Next
        MathMethodsBasic.TakeApart(StrRight)
        EachELM = MathMethodsBasic.Element
        For Each RS In EachELM
            If MathMethodsBasic.VarTrim(RS) <> "" Then     '右辺に変数の項がある場合
                MustTranspose = True
                Exit For
            End If
        Next
EndOfCheck:
    End Function

    '同類項をまとめる必要があるかどうかを調べる
    Private Function MustCombine(ByVal Fm As String) As Boolean
        ' False only for exactly three elements: a term with x or y, "=", and a term without
        ' variables, as in "+3x=+6".
        MustCombine = True

        Dim EachELM() As String
        MathMethodsBasic.TakeApart(Fm)
        EachELM = MathMethodsBasic.Element
        If EachELM.Length = 3 And Regex.IsMatch(MathMethodsBasic.VarTrim(EachELM(0)), "[xy]") _
            And EachELM(1) = "=" And MathMethodsBasic.VarTrim(EachELM(2)) = "" Then
            MustCombine = False
        End If

    End Function

    '右辺にはxもyもない場合
    Private Function IsNoVarInRightSide(ByVal Fm As String) As Boolean
        ' Looks only at text after the first "=".
        IsNoVarInRightSide = True
        Dim I As Integer
        I = Fm.IndexOf("=")
        Dim Str As String
        Str = Fm.Substring(I + 1)

        For Each S In Str
            If Regex.IsMatch(S, "[xy]") Then
                IsNoVarInRightSide = False
            End If
        Next
    End Function

    '左辺が変数の項ひとつだけの場合
    Private Function IsThereOnlyVarTermInLeftSide(ByVal Fm As String) As Boolean
        ' True only when the left of the first "=" is one element containing x or y.
        Dim I As Integer
        I = Fm.IndexOf("=")
        Dim Str As String
        Str = Fm.Substring(0, I)
        Dim EachELM() As String
        MathMethodsBasic.TakeApart(Str)
        EachELM = MathMethodsBasic.Element
        If EachELM.Length = 1 And Regex.IsMatch(MathMethodsBasic.VarTrim(EachELM(0)), "[xy]") Then
            IsThereOnlyVarTermInLeftSide = True
        Else
            IsThereOnlyVarTermInLeftSide = False
        End If
    End Function
End Class
