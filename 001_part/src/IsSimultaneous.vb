' Decides whether text of the form "equation & equation" is a linear system in x and y. Main
' splits at the first "&" and requires both parts to use the same two letters and to contain "=".
' It then rewrites each part through GetStandardEquation and tests the result against one pattern.
' IsSimul holds the answer for ResultIsSimultaneous.
Imports System.Text.RegularExpressions

Public Class IsSimultaneous

    Dim IsSimul As Boolean

    Public Function ResultIsSimultaneous() As Boolean
        Return IsSimul
    End Function

    Sub New(ByVal Fms As String)
        Main(Fms)
    End Sub

    Private Sub Main(ByRef Fms As String)

        Dim indexAND As Integer
        ' Only the first "&" splits; input without one is not a system.
        indexAND = Fms.IndexOf("&")
        If indexAND = -1 Then
            IsSimul = False
            Return
        End If
        Dim fm1 As String
        Dim fm2 As String
        fm1 = Fms.Substring(0, indexAND)
        fm1 = fm1.Trim()
        fm2 = Fms.Substring(indexAND + 1)
        fm2 = fm2.Trim()

        Dim nm_char1() As Char
        Dim nm_char2() As Char
        nm_char1 = GetUsingVars(fm1)
        nm_char2 = GetUsingVars(fm2)
        ' GetUsingVars returns sorted distinct letters, so this compares the two letter sets. For
        ' example, "y+x=1" and "2x=y" both give x, y.
        If Not (nm_char1.Length = 2 AndAlso nm_char2.Length = 2 AndAlso nm_char1.SequenceEqual(nm_char2)) Then
            IsSimul = False
            Return
        End If
        If Not (fm1.Contains("=") AndAlso fm2.Contains("=")) Then
            IsSimul = False
            Return
        End If
        ' fm1 and fm2 are rewritten in place through ByRef.
        GetStandardEquation(fm1)
        GetStandardEquation(fm2)
        ' Requires signed integer coefficients for x then y, an optional signed constant and
        ' "=+0", as in "+2x-3y+5=+0". A pair in letters other than x and y fails here.
        Dim regex As New Regex("^[-+]\d+x[-+]\d+y([-+]\d+)?=\+0$")
        If regex.IsMatch(fm1) AndAlso regex.IsMatch(fm2) Then
            IsSimul = True
        Else
            IsSimul = False
        End If
    End Sub


    Private Sub GetStandardEquation(ByRef Fm As String)
        If Fm.Contains(".") Then
            ToFractionFromDecimal(Fm)
        End If

        Restore(Fm)
        Bracket(Fm)
        Transpose(Fm, 0)
        CombineLikeTerms(Fm, 0)
        AlignTerms(Fm)
        ClearEquation(Fm)
    End Sub

    Private Sub ToFractionFromDecimal(ByRef Fm As String)
        Restore(Fm)
        ' Each pass replaces the number around the first ".". In "+0.5x=+1", the slice runs from
        ' after "+" to before "x", giving "0.5". When no sign comes before it, index2 is -1 and
        ' the slice starts at 0.
        While (Fm.Contains(".")) '小数があったら
            Dim index1 As Integer
            index1 = Fm.IndexOf(".")  'Fmの.のインデックス
            Dim index2 As Integer
            index2 = Fm.LastIndexOfAny("-+".ToCharArray, index1)
            '直後に ")" があると.より前にある最もインデックスの大きい-+には引っかからない-)


            Dim index3 As Integer
            index3 = Fm.IndexOfAny("-+xy=()".ToCharArray, index1)
            If index3 = -1 Then
                index3 = Fm.Length
            End If
            Dim Fm1 As String
            Dim Fm2 As String
            Dim Fm3 As String
            Fm1 = Fm.Substring(0, index2 + 1) '計算対象の手前まで
            Fm2 = Fm.Substring(index2 + 1, index3 - index2 - 1)  '小数が元の部分
            Fm3 = Fm.Substring(index3) '計算対象の直後以降
            Fm2 = CFract(Fm2)
            Fm2 = Fm2.Substring(1) '分母を除去
            Fm = Fm1 & Fm2 & Fm3

        End While

    End Sub

    Private Function GetUsingVars(ByVal Fm As String) As Char()
        'まず，文字以外を消去する
        Dim reg1 As New Regex("[^a-z]")
        ' Keeps only a–z, then removes duplicates and sorts, so "2y+x=y" gives x, y.
        Fm = reg1.Replace(Fm, "")

        '重複削除
        Dim nm_chars() As Char = Fm.ToCharArray
        nm_chars = nm_chars.Distinct.ToArray
        Array.Sort(nm_chars)
        Return nm_chars

    End Function


    Private Sub RemoveZero(ByRef Fm As String)
        ''見かけ上0の項を削除
        Fm = Fm.Replace("+0", "")
        Fm = Fm.Replace("-0", "")
        Dim ind As Integer
        ind = Fm.IndexOf("=")
        Dim tmp As String
        tmp = Fm.Substring(ind + 1)
        ' After zero terms are removed, an empty right side is refilled with "+0", so "+2x+3y=+0"
        ' ends as it started.
        If tmp = "" Then
            Fm = Fm & "+0"
        End If
    End Sub
End Class
