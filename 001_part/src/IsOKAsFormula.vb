' Checks whether one typed equation or expression is well formed and collects a Japanese error
' message for every problem found. The constructor runs Main once, and Main applies a fixed
' sequence of checks: allowed characters, number formats, count of "=", bracket balance and
' nesting, symbols at the ends, forbidden neighbouring characters, and bracket contents. No check
' stops the others, so all failures are reported together through ResultIsCorrect and
' ResultErrorMessage. Side is the only state passed between helpers: IsOKBracketCount writes it
' and Main reads it to word the bracket message.
Imports System.Text.RegularExpressions

Public Class IsOKAsFormula

    '''' <summary>
    '''' メソッド名:Main
    '''' 概要：数式として適切かを判定、エラーがあればメッセージを表示
    '''' 引数1：入力された数式
    '''' </summary>
    Private ErrorMessage As New List(Of String)

    ''' <summary>
    ''' Starts True in Main, and any failing check sets it False.
    ''' </summary>
    Private IsCorrect As Boolean
    Private Side As String '左辺か右辺かを表す


    Sub New(ByVal Fm As String)
        Main(Fm)
    End Sub

    Public Function ResultIsCorrect() As Boolean
        Return IsCorrect
    End Function

    Public Function ResultErrorMessage() As List(Of String)
        Return ErrorMessage
    End Function

    Private Sub Main(ByVal Fm As String)
        IsCorrect = True

        '使えない文字が入っているか
        '使用可能文字列：= + - * ÷ a-z ². / 0-9 ( )
        Dim reg1 As New Regex("[^-+*÷=a-z0-9²³⁴⁵⁶⁷⁸⁹./()]")
        If reg1.IsMatch(Fm) Then
            Dim Match1 As Match
            Match1 = reg1.Match(Fm)
            IsCorrect = False
            ErrorMessage.Add("数式に使われない文字が含まれています。例「" & Match1.ToString & "」")
        End If

        Dim F1 As String
        '数を置換
        F1 = Fm
        Dim reg2 As New Regex("[-+*÷=a-z()²³⁴⁵⁶⁷⁸⁹]")
        ' Every non-number character becomes a comma, runs of commas are collapsed and the ends
        ' are trimmed, leaving only numeric tokens. For example, "2x+0.5=3" becomes "2,0.5,3".
        Fm = reg2.Replace(Fm, ",")


        While (Fm.Contains(",,"))
            Fm = Fm.Replace(",,", ",")
        End While
        If Fm.StartsWith(",") Then
            Fm = Fm.Substring(1)
        End If
        If Fm.EndsWith(",") Then
            Fm = Fm.Substring(0, Fm.Length - 1)
        End If

        '全て数だけであった場合の正誤判定
        Dim fm_num() As String = Fm.Split(",")
        Dim fm_num_all As String = ""
        For Each line In fm_num
            fm_num_all &= line
        Next
        ' With no digits at all, as in "x=y", the single token is empty and the number check is
        ' skipped.
        If fm_num_all <> "" Then
            ' Accepts 0, integers without a leading zero, decimals with no trailing zero, and
            ' fractions a/b. "05", "1.50" and "0.0" are reported, while "0.25" and "3/4" pass.
            reg2 = New Regex("^0$|^[^0]\d*$|^0\.\d*[^0]$|^[^0]\d*\.\d*[^0]$|^[^0]\d*/[^0]\d*$")
            For Each line In fm_num
                If Not reg2.IsMatch(line) Then
                    IsCorrect = False
                    ErrorMessage.Add("「" & line & "」 が数として不適切です。")
                End If
            Next
        End If

        ' Restores the original text, because the number scan overwrote Fm.
        Fm = F1
        '=の数
        Dim int_equal As Integer
        int_equal = CountChar(Fm, "="c)
        If int_equal > 1 Then
            IsCorrect = False
            ErrorMessage.Add("「=」が" & int_equal & "個あります。")

        End If

        ' Cleared so that the bracket message names no side unless IsOKBracketCount sets one.
        Side = ""

        '括弧の数が一致しているか
        If Not IsOKBracketCount(Fm) Then
            IsCorrect = False
            If Side = "" Then
                ErrorMessage.Add("(」と「)」の数が一致していません。")
            Else
                ErrorMessage.Add(Side & "で「(」と「)」の数が一致していません。")
            End If

        End If



        '不適切な使い方をしているか
        '始まり、終わり　　＝＊＋ー÷／（

        reg2 = New Regex("[=)+*÷./²³⁴⁵⁶⁷⁸⁹]")
        Dim F10 As String
        ' A leading "-" is allowed so that negatives such as "-x=3" pass. A superscript, ")" or
        ' any other operator may not start the text.
        F10 = Fm.Substring(0, 1)
        If reg2.IsMatch(F10) Then
            Dim Match2 As Match
            Match2 = reg2.Match(F10)
            IsCorrect = False
            ErrorMessage.Add("「" & Match2.Value & "」が式の始めにあります。")
        End If

        reg2 = New Regex("[-+*÷=(./]")
        Dim F11 As String
        ' The text may end with ")" or a superscript, but not with an operator, "(", "." or "/".
        F11 = Fm.Substring(Fm.Length - 1, 1)
        If reg2.IsMatch(F11) Then
            Dim Match2 As Match
            Match2 = reg2.Match(F11)
            IsCorrect = False
            ErrorMessage.Add("「" & Match2.Value & "」が式の終わりにあります。")
        End If


        '正規表現
        Dim Regexs(6) As Regex
        ' Each pattern is a forbidden pair of neighbours: for example, a digit after a letter
        ' ("x2"), two operators ("+-"), a digit after ")" (")2") or a digit after a superscript.
        ' All matches of one pattern go into a single message.
        Regexs(0) = New Regex("[a-z][0-9.]")
        Regexs(1) = New Regex("[-+*÷][-+*÷)=./²³⁴⁵⁶⁷⁸⁹]")
        Regexs(2) = New Regex("[(][)=./²³⁴⁵⁶⁷⁸⁹]")
        Regexs(3) = New Regex("[)][0-9.]")
        Regexs(4) = New Regex("[=][=)./²³⁴⁵⁶⁷⁸⁹]")
        Regexs(5) = New Regex("[./][-+*÷a-z()=./]")
        Regexs(6) = New Regex("[²³⁴⁵⁶⁷⁸⁹][0-9(.²³⁴⁵⁶⁷⁸⁹]")

        For Each reg1 In Regexs
            If reg1.IsMatch(Fm) Then
                Dim Matches1 As MatchCollection
                Matches1 = reg1.Matches(Fm)
                IsCorrect = False
                Dim ErrMsg1 As String = ""
                For Each match1 As Match In Matches1
                    ErrMsg1 &= "「" & match1.Value & "」"
                Next
                ErrorMessage.Add(ErrMsg1 & "が不適切です。")
            End If
        Next

        If Not IsOKBracketUsage(Fm) Then
            IsCorrect = False
            ErrorMessage.Add("「(」、「)」の使い方が不適切です。")
        End If

        '0の可能性があるカッコ内の式が適切かを正規表現で調べる
        '0-˜(x)のxに0を式として入れる可能性がある
        If (Fm.Contains("(") OrElse Fm.Contains(")")) AndAlso IsOKBracketCount(Fm) AndAlso IsOKBracketUsage(Fm) Then

            Dim i As Integer = 0
            While Fm.IndexOf("(", i) <> -1
                i = Fm.IndexOf("(", i)
                Dim j As Integer
                j = Fm.IndexOf(")", i)
                ' Takes the text from this "(" to the next ")". With nesting, that is the outer
                ' "(" up to the first inner ")".
                F11 = Fm.Substring(i, j - i + 1)

                If IsThereVars(F11) Then
                    ' A bracket containing letters must start with "-", hold a sum or difference,
                    ' be a signed integer, or be one run of letters, digits and superscripts.
                    ' "(x+1)" and "(-x)" pass, while "(2*x)" is reported.
                    reg2 = New Regex("^\(\-.+\)$|^\([^-+].*[-+].+\)$|^\([-+]\d+\)$|^\([0-9.a-z²³⁴⁵⁶⁷⁸⁹]+\)$")
                    If Not reg2.IsMatch(F11) Then
                        IsCorrect = False
                        ErrorMessage.Add("「" & F11 & "」が不適切です。")
                    End If
                Else
                    ' Here a match means failure: a bracket holding only a plain number, such as
                    ' "(3)" or "(1/2)", is reported, while "(-3)" passes.
                    reg2 = New Regex("^\(0\)$|^\([1-9]\d*\)$|^\(0\.\d*[1-9]\)$|^\([1-9]\d*\.\d*[1-9]\)$|^\([1-9]\d*/[1-9]\d*\)$")
                    If reg2.IsMatch(F11) Then
                        IsCorrect = False
                        ErrorMessage.Add("「" & F11 & "」が不適切です。")
                    End If
                End If

                ' Moves past this "(" so the next search finds the following one.
                i = i + 1
            End While

        End If

    End Sub


    ''' <summary>
    ''' Counts by the length lost when c is removed. Removing "(" from "((x)" leaves "x)", so the
    ''' count is 4 − 2 = 2.
    ''' </summary>
    Private Function CountChar(ByVal s As String, ByVal c As Char) As Integer
        '文字列s内の文字cの数を返す
        Return s.Length - s.Replace(c.ToString(), "").Length
    End Function


    ''' <summary>
    ''' Strips everything except brackets and repeatedly deletes "()" pairs. Each side of the first
    ''' "=" must vanish on its own, so "(x=y)" fails. ans stays False unless that happens.
    ''' </summary>
    Private Function IsOKBracketUsage(ByVal Fm As String) As Boolean
        Dim ans As Boolean
        Dim reg1 As New Regex("[^()]")


        If Fm.Contains("=") Then

            Dim index As Integer
            index = Fm.IndexOf("=")
            Dim left As String
            Dim right As String
            left = Fm.Substring(0, index)
            right = Fm.Substring(index + 1)

            left = reg1.Replace(left, "")
            While left.Contains("()")
                left = left.Replace("()", "")
            End While

            right = reg1.Replace(right, "")
            While right.Contains("()")
                right = right.Replace("()", "")
            End While

            If (left = "" AndAlso right = "") Then
                ans = True
            End If

        Else
            Fm = reg1.Replace(Fm, "")
            While (Fm.Contains("()"))
                Fm = Fm.Replace("()", "")
            End While
            If (Fm = "") Then
                ans = True
            End If

        End If
        Return ans
    End Function

    ''' <summary>
    ''' Compares the "(" and ")" counts separately on each side of the first "=" and, on a mismatch,
    ''' sets Side to name the unbalanced side. "(x=y)" counts as unbalanced on both sides. Without
    ''' "=", the whole text is counted.
    ''' </summary>
    Private Function IsOKBracketCount(ByVal Fm As String) As Boolean
        Dim ans As Boolean
        If Fm.Contains("=") Then
            Dim index As Integer
            index = Fm.IndexOf("=")
            Dim left As String
            Dim right As String
            left = Fm.Substring(0, index)
            right = Fm.Substring(index + 1)
            '=があった　左右＊両方の数
            Dim int_left_open As Integer
            Dim int_left_close As Integer
            Dim int_right_open As Integer
            Dim int_right_close As Integer
            int_left_open = CountChar(left, "("c)
            int_left_close = CountChar(left, ")"c)
            int_right_open = CountChar(right, "("c)
            int_right_close = CountChar(right, ")"c)
            If int_left_open = int_left_close AndAlso int_right_open = int_right_close Then
                ans = True
            Else
                If int_left_open <> int_left_close AndAlso int_right_open <> int_right_close Then
                    Side = "左辺、右辺のそれぞれ"
                ElseIf int_left_open = int_left_close AndAlso int_right_open <> int_right_close Then
                    Side = "右辺"
                ElseIf int_left_open <> int_left_close AndAlso int_right_open = int_right_close Then
                    Side = "左辺"
                End If

            End If
        Else
            Dim int_open As Integer
            Dim int_close As Integer
            int_open = CountChar(Fm, "("c)
            int_close = CountChar(Fm, ")"c)

            If int_open = int_close Then ans = True
        End If


        Return ans
    End Function

    ''' <summary>
    ''' Returns True when any letter a–z occurs; digits and superscripts alone count as having no
    ''' variables.
    ''' </summary>
    Private Function IsThereVars(ByVal Fm As String) As Boolean
        '文字が含まれているか（aを含める）
        Dim str1 As String
        str1 = "abcdefghijklmnopqrstuvwxyz"
        Dim list1 As New List(Of Char)
        For Each str2 As Char In str1
            list1.Add(str2)
        Next

        Dim mozi As Integer
        mozi = Fm.IndexOfAny(list1.ToArray)
        If mozi = -1 Then
            Return False
        Else
            Return True
        End If

    End Function
End Class
