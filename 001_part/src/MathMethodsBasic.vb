''' <summary>
''' 式の文字列を扱う基本の計算。明示形では、どの項も符号と係数を持つ（x-y=3 → +1x-1y=+3）。
''' 係数は整数、小数、分数（+1/2x）のどれでもよく、計算は分数で正確に行う。
''' </summary>
Public Module MathMethodsBasic

    ''' <summary>
    ''' TakeApart が分けた要素。符号つきの項、"="、"("、")" が式の順に並ぶ。
    ''' </summary>
    Public Element() As String

    ''' <summary>
    ''' "/" counts as a numeral, so ReadNumber reads "1/2" as one coefficient and CoefficientEnd
    ''' includes it; "." brings in decimals.
    ''' </summary>
    Private Const Numeral As String = "0123456789./"

    ''' <summary>
    ''' 明示形にする。x/2 → +1/2x、3x/4 → +3/4x、2(x+y) → +2(+1x+1y)、(x+y)/3=2 → +1(+1x+1y)/3=+2。
    ''' 括弧の後の分母と、PutN の * の後の数には符号をつけない。
    ''' </summary>
    Public Sub Restore(ByRef Fm As String)
        Dim R As String = ""
        Dim I As Integer = 0
        ' Restore reads the text once, left to right, and writes every term with an explicit sign
        ' and coefficient. A sign and number already present are copied as read, so explicit text
        ' comes back unchanged.
        Do While I < Fm.Length
            Dim C As Char = Fm(I)
            If C = "="c OrElse C = ")"c Then
                R &= C
                I += 1
            ElseIf C = "/"c OrElse C = "*"c Then
                Dim Num As String = ReadNumber(Fm, I + 1)
                R &= C & Num
                I += 1 + Num.Length
                ' After "*(" the "(" is copied here, so the bracket's own first term is read
                ' fresh: "3*(-1)" becomes "+3*(-1)".
                If C = "*"c AndAlso I < Fm.Length AndAlso Fm(I) = "("c Then
                    R &= "("
                    I += 1
                End If
            Else
                Dim Sign As String = "+"
                If C = "+"c OrElse C = "-"c Then
                    Sign = C
                    I += 1
                End If
                Dim Num As String = ReadNumber(Fm, I)
                I += Num.Length
                Dim J As Integer = I
                Do While I < Fm.Length AndAlso Fm(I) >= "a"c AndAlso Fm(I) <= "z"c
                    I += 1
                Loop
                Dim Var As String = Fm.Substring(J, I - J)
                ' A letter term followed by "/" takes the denominator into its coefficient. In
                ' "3x/4", Num "3" becomes "3/4", giving "+3/4x"; a bare "x/2" gets Num "1" first
                ' and becomes "+1/2x".
                If Var <> "" AndAlso I < Fm.Length AndAlso Fm(I) = "/"c Then   ' x/2 → 1/2x
                    If Num = "" Then Num = "1"
                    Dim Denominator As String = ReadNumber(Fm, I + 1)
                    Num &= "/" & Denominator
                    I += 1 + Denominator.Length
                End If
                ' A sign or number directly before "(" becomes that bracket's factor, so "-(x-2)"
                ' becomes "-1(+1x-2)".
                If Var = "" AndAlso I < Fm.Length AndAlso Fm(I) = "("c Then
                    Var = "("
                    I += 1
                End If
                ' Only a character that gives no sign, number, letter or bracket gets here. A lone
                ' "+" still falls to the else branch and is written as "+1".
                If Num = "" AndAlso Var = "" AndAlso Sign = "+" AndAlso C <> "+"c Then
                    R &= C      ' 式に使わない文字はそのまま
                    I += 1
                Else
                    If Num = "" Then Num = "1"
                    R &= Sign & Num & Var
                End If
            End If
        Loop
        Fm = R
    End Sub

    ''' <summary>
    ''' 表示形にする。+1x-1y=+3 → x-y=3、1x+2y=3 → x+2y=3、-1x+3y=5 → -x+3y=5。
    ''' </summary>
    Public Function Make(ByVal Fm As String) As String
        Restore(Fm)
        ' A 1 is dropped only when a letter or "(" follows it directly. In "+11x-1(+1y)=+1/2" the
        ' 11 stays, and after the later replacements the result is "11x-(y)=1/2".
        Fm = Text.RegularExpressions.Regex.Replace(Fm, "([-+])1(?=[a-z(])", "$1")
        If Fm.StartsWith("+") Then Fm = Fm.Substring(1)
        Fm = Fm.Replace("=+", "=")
        Fm = Fm.Replace("(+", "(")
        Return Fm
    End Function

    ''' <summary>
    ''' 式を要素に分けて Element に入れる。+2(+1x+1y)-1y=+5 → +2 ( +1x +1y ) -1y = +5
    ''' </summary>
    Public Sub TakeApart(ByVal Fm As String)
        Restore(Fm)
        Dim Elements As New List(Of String)
        Dim I As Integer = 0
        Do While I < Fm.Length
            Dim J As Integer = I
            I += 1
            ' "=", "(" and ")" are always one-character elements. Any other element runs up to the
            ' next sign, "=" or bracket, so a "/3" after ")" becomes its own element.
            If "=()".IndexOf(Fm(J)) < 0 Then
                Do While I < Fm.Length AndAlso "+-=()".IndexOf(Fm(I)) < 0
                    I += 1
                Loop
            End If
            Elements.Add(Fm.Substring(J, I - J))
        Loop
        ' Element is shared module state that every TakeApart replaces, so callers read it before
        ' the next call. Restore runs first, so every term element starts with a sign.
        Element = Elements.ToArray()
    End Sub

    ''' <summary>
    ''' 符号つきの係数。+2x → +2、-1/2y → -1/2、+5 → +5、3y → 3、x → 1。
    ''' </summary>
    Public Function CoTrim(ByVal Term As String) As String
        Dim I As Integer = CoefficientEnd(Term)
        CoTrim = Term.Substring(0, I)
        ' When only a sign, or nothing, comes before a letter, a 1 is added: "x" gives "1" and
        ' "-y" gives "-1". For "(" the result is "", because no letter follows.
        If CoTrim.TrimStart("+"c, "-"c) = "" AndAlso I < Term.Length AndAlso Term(I) >= "a"c AndAlso Term(I) <= "z"c Then
            CoTrim &= "1"
        End If
    End Function

    ''' <summary>
    ''' 文字の部分。+2x → x、+5 → ""。
    ''' </summary>
    Public Function VarTrim(ByVal Term As String) As String
        Return Term.Substring(CoefficientEnd(Term))
    End Function

    ''' <summary>
    ''' 同類項の和。文字の項の和が0なら ""、定数の和が0なら "+0"。
    ''' </summary>
    Public Function Add(ByVal A As String, ByVal B As String) As String
        Dim N1, D1, N2, D2 As Long
        ToFraction(CoTrim(A), N1, D1)
        ToFraction(CoTrim(B), N2, D2)
        Dim Var As String = VarTrim(A)
        ' Only A's letter part is kept, so callers pass like terms. The numerator is N1*D2+N2*D1
        ' over D1*D2: "+1/2x" and "+1/3x" give 5/6, which is "+5/6x".
        If N1 * D2 + N2 * D1 = 0 AndAlso Var <> "" Then Return ""
        ' A zero constant comes out of Format as "+0", because GCD(0, D) is D and the result
        ' reduces to 0/1.
        Return Format(N1 * D2 + N2 * D1, D1 * D2) & Var
    End Function

    ''' <summary>
    ''' 数と数、または数と項の積。"-1" と +3x → -3x、+6 と 1/3 → +2。
    ''' </summary>
    Public Function Mlt(ByVal A As String, ByVal B As String) As String
        Dim N1, D1, N2, D2 As Long
        ToFraction(CoTrim(A), N1, D1)
        ToFraction(CoTrim(B), N2, D2)
        ' Both letter parts are appended after the product: "-1" times "+3x" is -3/1, giving
        ' "-3x", and "+6" times "1/3" is 6/3, giving "+2".
        Return Format(N1 * N2, D1 * D2) & VarTrim(A) & VarTrim(B)
    End Function

    ''' <summary>
    ''' 両辺の各項を K 倍した明示形。括弧はその前の係数だけをかける。
    ''' </summary>
    Public Function MltFm(ByVal Fm As String, ByVal K As String) As String
        TakeApart(Fm)
        Dim Depth As Integer = 0
        MltFm = ""
        For Each E As String In Element
            If E = "(" Then Depth += 1
            If E = ")" Then Depth -= 1
            ' Depth rises at "(" before this test and falls at ")" first, so the brackets, their
            ' contents, "=" and "/n" denominators are copied unchanged. Only top-level terms,
            ' including a bracket's factor, are multiplied.
            If Depth = 0 AndAlso "=()/".IndexOf(E(0)) < 0 Then
                MltFm &= Mlt(K, E)
            Else
                MltFm &= E
            End If
        Next
    End Function

    ''' <summary>
    ''' 括弧をその前の符号と係数とともにはずす。+2(+1x-3y) → +2x-6y、(x+y)/3 → +1/3x+1/3y。
    ''' </summary>
    Public Sub Bracket(ByRef Fm As String)
        Restore(Fm)
        ' Each pass takes the first ")" and the last "(" before it, so the innermost bracket goes
        ' first. "+2(+1x+3(+1y+1))" becomes "+2(+1x+3y+3)" and then "+2x+6y+6".
        Do While Fm.Contains("(")
            Dim Close As Integer = Fm.IndexOf(")")
            Dim Open As Integer = Fm.LastIndexOf("(", Close)
            Dim Start As Integer = Open
            ' The factor is the run of numerals before "(", plus one sign. Because Restore gives
            ' every bracket a signed factor, this is usually something like "+2" or "-1".
            Do While Start > 0 AndAlso Numeral.IndexOf(Fm(Start - 1)) >= 0
                Start -= 1
            Loop
            If Start > 0 AndAlso "+-".IndexOf(Fm(Start - 1)) >= 0 Then Start -= 1
            Dim Factor As String = Fm.Substring(Start, Open - Start)
            Dim Finish As Integer = Close + 1
            ' A denominator after ")" folds into the factor, so "(x+y)/3" uses the factor "+1"
            ' times "1/3", which is "+1/3".
            If Finish < Fm.Length AndAlso Fm(Finish) = "/"c Then
                Dim Denominator As String = ReadNumber(Fm, Finish + 1)
                Factor = Mlt(Factor, "1/" & Denominator)
                Finish += 1 + Denominator.Length
            End If
            TakeApart(Fm.Substring(Open + 1, Close - Open - 1))
            Dim Inner As String = ""
            For Each E As String In Element
                Inner &= Mlt(Factor, E)
            Next
            ' The bracket, its factor and any "/n" are replaced by the multiplied terms, then the
            ' loop looks for the next bracket.
            Fm = Fm.Substring(0, Start) & Inner & Fm.Substring(Finish)
        Loop
    End Sub

    ''' <summary>
    ''' 移項する。Mode 1: 文字の項を左辺へ、定数項を右辺へ。Mode 0: すべてを左辺へ移し、右辺は +0。
    ''' </summary>
    Public Sub Transpose(ByRef Fm As String, ByVal Mode As Integer)
        Restore(Fm)
        ' The split is at the first "=". In Mode 1 the left side's constants are negated and added
        ' after the right side's own constants: "+2x+6+3y=+19" becomes "+2x+3y=+19-6".
        Dim I As Integer = Fm.IndexOf("=")
        Dim L As String = "", R As String = "", Moved As String = ""
        TakeApart(Fm.Substring(0, I))
        For Each T As String In Element
            If Mode = 1 AndAlso VarTrim(T) = "" Then
                Moved &= Mlt("-1", T)
            Else
                L &= T
            End If
        Next
        TakeApart(Fm.Substring(I + 1))
        For Each T As String In Element
            ' In Mode 0 every right-side term moves left negated: "x+y=3" becomes "+1x+1y-3=+0".
            If Mode = 0 OrElse VarTrim(T) <> "" Then
                L &= Mlt("-1", T)
            Else
                R &= T
            End If
        Next
        R &= Moved
        ' A side left empty becomes "+0", as when "3=x" becomes "-1x=-3".
        If L = "" Then L = "+0"
        If R = "" Then R = "+0"
        Fm = L & "=" & R
    End Sub

    ''' <summary>
    ''' 辺ごとに同類項をまとめる。Mode 0 では和が0の項を残さず、Mode 1 では定数の和の +0 を残す。
    ''' </summary>
    Public Sub CombineLikeTerms(ByRef Fm As String, ByVal Mode As Integer)
        Restore(Fm)
        Dim Sides() As String = Fm.Split("="c)
        For S As Integer = 0 To Sides.Length - 1
            TakeApart(Sides(S))
            Dim Terms() As String = Element
            Sides(S) = ""
            ' Each term that is not yet used collects the later terms with the same letter part,
            ' and those are blanked so each letter part is written once, where it first appears.
            ' Terms is the Element array changed in place, which is safe because the next
            ' TakeApart makes a new array.
            For I As Integer = 0 To Terms.Length - 1
                If Terms(I) = "" Then Continue For
                Dim Sum As String = Terms(I)
                For J As Integer = I + 1 To Terms.Length - 1
                    If Terms(J) <> "" AndAlso VarTrim(Terms(J)) = VarTrim(Terms(I)) Then
                        ' Add returns "" when letter terms cancel, and the next like term then
                        ' starts the sum again.
                        Sum = If(Sum = "", Terms(J), Add(Sum, Terms(J)))
                        Terms(J) = ""
                    End If
                Next
                ' Mode 0 drops a constant sum of "+0", while Mode 1 keeps it. "+1x-1x+2=+1-1" in
                ' Mode 1 gives "+2=+0".
                If Sum <> "" AndAlso Not (Mode = 0 AndAlso Sum = "+0") Then Sides(S) &= Sum
            Next
            If Sides(S) = "" Then Sides(S) = "+0"
        Next
        Fm = String.Join("=", Sides)
    End Sub

    ''' <summary>
    ''' 辺ごとに x の項、y の項、その他の項の順に並べる。
    ''' </summary>
    Public Sub AlignTerms(ByRef Fm As String)
        Restore(Fm)
        Dim Sides() As String = Fm.Split("="c)
        For S As Integer = 0 To Sides.Length - 1
            TakeApart(Sides(S))
            ' Within each group terms keep their order. A term holding both x and y goes with the
            ' x terms.
            Sides(S) = String.Concat(Element.Where(Function(T) VarTrim(T).Contains("x"))) _
                     & String.Concat(Element.Where(Function(T) Not VarTrim(T).Contains("x") AndAlso VarTrim(T).Contains("y"))) _
                     & String.Concat(Element.Where(Function(T) Not VarTrim(T).Contains("x") AndAlso Not VarTrim(T).Contains("y")))
        Next
        Fm = String.Join("=", Sides)
    End Sub

    ''' <summary>
    ''' 分母と小数をはらい、係数と定数をその最大公約数で割り、先頭を + にする。
    ''' +1/3x+1/3y-2=+0 → +1x+1y-6=+0、-2x+4y=+0 → +1x-2y=+0。
    ''' </summary>
    Public Sub ClearEquation(ByRef Fm As String)
        TakeApart(Fm)
        Dim N, D As Long
        Dim Least As Long = 1
        ' The multiplier is the LCM of every denominator, and decimals count as powers of ten
        ' through ToFraction. For "+0.5x-1.5y=+1", 5/10, 15/10 and 1/1 give 10, so the equation
        ' becomes "+5x-15y=+10".
        For Each E As String In Element
            If E <> "=" Then
                ToFraction(CoTrim(E), N, D)
                Least = LCM(Least, D)
            End If
        Next
        Fm = MltFm(Fm, Least.ToString)
        TakeApart(Fm)
        ' Divisor starts at 0 because GCD(0, n) is |n|. In the example the divisor is 5, giving
        ' "+1x-3y=+2".
        Dim Divisor As Long = 0
        For Each E As String In Element
            If E <> "=" Then
                ToFraction(CoTrim(E), N, D)
                Divisor = GCD(Divisor, N)
            End If
        Next
        If Divisor > 1 Then Fm = MltFm(Fm, "1/" & Divisor)
        ' A leading minus is cleared by multiplying by -1: "-2x+4y=+0" becomes "-1x+2y=+0" after
        ' dividing by 2, and then "+1x-2y=+0".
        If Fm.StartsWith("-") Then Fm = MltFm(Fm, "-1")
    End Sub

    ''' <summary>
    ''' 符号つきの既約分数。必ず "/" を含む。0.5 → +1/2、+3 → +3/1、-4/6 → -2/3。
    ''' </summary>
    Public Function CFract(ByVal N As String) As String
        Dim Nu, De As Long
        ToFraction(N, Nu, De)
        CFract = Format(Nu, De)
        ' Format leaves out "/1" for whole numbers, so it is added here to keep the "/".
        If Not CFract.Contains("/") Then CFract &= "/1"
    End Function

    ''' <summary>
    ''' 正の数に + をつける。0.25 → +0.25。
    ''' </summary>
    Public Function SignAdd(ByVal N As String) As String
        If N.StartsWith("-") OrElse N.StartsWith("+") Then Return N
        Return "+" & N
    End Function

    ''' <summary>
    ''' 小数点以下の桁数。+0.25 → 2、小数でなければ 0。
    ''' </summary>
    Public Function DecimalDepth(ByVal N As String) As Integer
        Dim I As Integer = N.IndexOf(".")
        If I < 0 Then Return 0
        ' The count is the run of numerals after the first ".".
        Return ReadNumber(N, I + 1).Length
    End Function

    ''' <summary>
    ''' 最大公約数。常に正で、GCD(0, n) = |n|。
    ''' </summary>
    Public Function GCD(ByVal A As Long, ByVal B As Long) As Long
        A = Math.Abs(A)
        B = Math.Abs(B)
        ' Euclid's algorithm on the absolute values, so the result is never negative and GCD(-4,
        ' 6) is 2.
        Do While B <> 0
            Dim R As Long = A Mod B
            A = B
            B = R
        Loop
        Return A
    End Function

    ''' <summary>
    ''' 最小公倍数。常に正。
    ''' </summary>
    Public Function LCM(ByVal A As Long, ByVal B As Long) As Long
        ' Dividing before multiplying keeps the product smaller: LCM(-4, 6) is |(-4 \ 2) * 6| =
        ' 12.
        Return Math.Abs((A \ GCD(A, B)) * B)
    End Function

    '------------------------------------------------------------------------------------
    ' 数の読み書き

    Private Function ReadNumber(ByVal Fm As String, ByVal Start As Integer) As String
        Dim I As Integer = Start
        Do While I < Fm.Length AndAlso Numeral.IndexOf(Fm(I)) >= 0
            I += 1
        Loop
        ' Gives "" when no numeral is at Start, including when Start is at the end of the text.
        Return Fm.Substring(Start, I - Start)
    End Function

    Private Function CoefficientEnd(ByVal Term As String) As Integer
        Dim I As Integer = 0
        If Term.StartsWith("+") OrElse Term.StartsWith("-") Then I = 1
        ' The index just after the optional sign and number: 2 for "+2x" and 0 for "x".
        Return I + ReadNumber(Term, I).Length
    End Function

    ''' <summary>
    ''' "-3"、"+0.25"、"1/2" を分子と分母にする。符号だけのときは 1。
    ''' </summary>
    Private Sub ToFraction(ByVal N As String, ByRef Nu As Long, ByRef De As Long)
        Dim Negative As Boolean = N.StartsWith("-")
        N = N.TrimStart("+"c, "-"c)
        ' A coefficient that is only a sign, or empty, counts as 1.
        If N = "" Then N = "1"
        Dim Parts() As String = N.Split("/"c)
        Nu = 1 : De = 1
        For P As Integer = 0 To Parts.Length - 1
            ' Each part is its digits without the point over 10 to the number of decimal places,
            ' and a second part divides. "0.25" is 25/100 and "1.5/3" is 15/30; neither is reduced
            ' here.
            Dim Digits As Long = CLng(Parts(P).Replace(".", ""))
            Dim Scale As Long = CLng(10 ^ DecimalDepth(Parts(P)))
            If P = 0 Then
                Nu = Digits : De = Scale
            Else
                Nu *= Scale : De *= Digits
            End If
        Next
        If Negative Then Nu = -Nu
    End Sub

    Private Function Format(ByVal Nu As Long, ByVal De As Long) As String
        ' Reduces by the GCD and moves any minus to the numerator: 4 over -6 becomes 2 over -3,
        ' then "-2/3". A zero numerator gives "+0".
        Dim G As Long = GCD(Nu, De)
        If G > 1 Then
            Nu \= G : De \= G
        End If
        If De < 0 Then
            Nu = -Nu : De = -De
        End If
        Format = If(Nu < 0, "-", "+") & Math.Abs(Nu).ToString
        If De <> 1 Then Format &= "/" & De.ToString
    End Function

End Module
