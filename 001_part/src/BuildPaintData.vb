''' <summary>
''' 解き方欄とアドバイス欄の描画データを作る。与えた行ごとに、一文字ずつの描画データ
''' 「文字@フォント@色@x@y」を # でつないだ文字列をひとつ返す。x と y は欄の余白からの画素数。
''' </summary>
Public Class BuildPaintData

    ''' <summary>
    ''' One row in pixels; a row holding a fraction is two of these tall, and LFH is the half-row
    ''' used both for % lines and for the numerator and denominator offsets.
    ''' </summary>
    Private Const LFU As Single = 22                ' 行送り
    Private Const LFH As Single = 11                ' 半行
    Private Const FullWidth As Single = 14.3F       ' 全角の文字幅
    ''' <summary>
    ''' 7.15 pixels. TextWidth counts any character below code 256 at this width and everything else
    ''' at FullWidth, so "…" and "①" are full width.
    ''' </summary>
    Private Const HalfWidth As Single = FullWidth / 2
    Private Const Colours As String = "ðñòóôõ"      ' Blk Gry Blu Red Grn Yel
    Private Const EqAlign As Char = "$"c            ' 行頭: = の位置を上の行の = にそろえる
    Private Const HalfLine As Char = "%"c           ' 行頭: 上の行から半行だけ下げる
    Private Const CalcBar As Char = "§"c            ' 計算の横線
    ''' <summary>
    ''' Group 1 is the numerator (a bracketed group, a number with optional letters, or letters
    ''' alone) and group 2 is the denominator. For example "x/2" gives "x" and "2", and "(x+y)/3"
    ''' gives "(x+y)" and "3".
    ''' </summary>
    Private Const Fraction As String = "(\([^()]*\)|[0-9.]+[a-z]*|[a-z]+)/([0-9.]+)"   ' 分子/分母

    Private PaintData As New List(Of String)
    Private Strokes As List(Of String)
    Private Colour As Char
    ''' <summary>
    ''' The x of the last "=" drawn. It carries over from line to line, and while it is still -1 a
    ''' "$" line is not shifted.
    ''' </summary>
    Private EqualX As Single = -1

    Sub New(ByVal Lines As List(Of String), ByVal Box As PictureBox)
        ' 横スクロールバーのない欄（アドバイス欄）は、縦スクロールバーを除いた幅で折り返す
        Dim Limit As Single = Single.MaxValue
        ' Only a pane without a horizontal bar wraps: 320 wide with a 17-wide vertical bar gives
        ' Limit 320-20-17 = 283, otherwise Limit stays at Single.MaxValue.
        If Not Box.Controls.OfType(Of HScrollBar).Any() Then
            Limit = Box.Width - 20 - Box.Controls.OfType(Of VScrollBar).Sum(Function(V) V.Width)
        End If

        ' RowY starts one row above 0 so the first line lands at y 0. Height keeps the last row's
        ' height, so the line after a fraction row moves down 44 instead of 22.
        Dim RowY As Single = -LFU, Height As Single = LFU
        For Each Line As String In Lines
            Strokes = New List(Of String)
            Colour = Colours(0)
            If Line.StartsWith(HalfLine) Then
                Line = Line.Substring(1)
                ' A % line moves down only half a row, whatever the height of the row above.
                RowY += LFH
            Else
                RowY += Height
            End If

            Dim X As Single = 0
            If Line.StartsWith(EqAlign) Then
                Line = Line.Substring(1)
                Dim Before As String = Line.Split("="c)(0)
                ' Before differs from Line only when the line has an "=". The line is then started
                ' far enough right that its "=" falls at EqualX, but never left of 0.
                If EqualX >= 0 AndAlso Before <> Line Then X = Math.Max(0, EqualX - TextWidth(Before))
            End If

            ' A vbCr splits one line into rows that each start again at x 0, while all their
            ' strokes still go into the one entry for that line.
            Dim Rows() As String = Line.Split(CChar(vbCr))
            For R As Integer = 0 To Rows.Length - 1
                If R > 0 Then
                    RowY += Height
                    X = 0
                End If
                ' 分数のある行は、分子、横線と式、分母の三段で二行分の高さになる
                Dim HasFraction As Boolean = Text.RegularExpressions.Regex.IsMatch(Rows(R), Fraction)
                Height = If(HasFraction, 2 * LFU, LFU)
                ' In a fraction row the main text and the bar sit half a row down, with the
                ' numerator at MainY-11 and the denominator at MainY+11.
                Dim MainY As Single = If(HasFraction, RowY + LFH, RowY)
                For Each M As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(Rows(R), Fraction & "|.")
                    Dim Piece As String = M.Value
                    ' A single colour marker changes the colour of the rest of the line and is not
                    ' drawn. Colour goes back to the first colour at the start of every line.
                    If Colours.Contains(Piece) Then
                        Colour = Piece(0)
                        Continue For
                    End If
                    Dim Numerator As String = M.Groups(1).Value.TrimStart("("c).TrimEnd(")"c)
                    Dim Denominator As String = M.Groups(2).Value
                    ' A fraction is as wide as the wider of its numerator and denominator.
                    ' Anything else is as wide as its own characters.
                    Dim W As Single = If(M.Groups(2).Success, Math.Max(TextWidth(Numerator), TextWidth(Denominator)), TextWidth(Piece))
                    ' The X > 0 test places a piece that is wider than Limit alone at the start of
                    ' a row rather than wrapping without end. RowY and MainY move down together so
                    ' the layout within a fraction row is kept.
                    If X > 0 AndAlso X + W > Limit Then
                        RowY += Height
                        MainY += Height
                        X = 0
                    End If
                    If M.Groups(2).Success Then
                        AddText(Numerator, X + (W - TextWidth(Numerator)) / 2, MainY - LFH)
                        AddText(Denominator, X + (W - TextWidth(Denominator)) / 2, MainY + LFH)
                        ' The bar is W divided by the half width, rounded, in bar characters.
                        ' AddText moves each one on by the half width because "§" is below code
                        ' 256; for example "x/2" is 7.15 wide and gets one bar.
                        AddText(New String(CalcBar, CInt(W / HalfWidth)), X, MainY)
                    Else
                        ' Only a plain "=" sets EqualX, so a "$" line on the next line can line up
                        ' under it.
                        If Piece = "=" Then EqualX = X
                        AddText(Piece, X, MainY)
                    End If
                    X += W
                Next
            Next
            ' A line that draws nothing still gets one full-width space stroke, so every line
            ' keeps an entry. AddText skips only the half-width space.
            If Strokes.Count = 0 Then AddText("　", 0, RowY)
            PaintData.Add(String.Join("#", Strokes))
        Next
    End Sub

    Function Result() As List(Of String)
        Return PaintData
    End Function

    ''' <summary>
    ''' 一文字ずつ描画データにする。空白は描かず、計算の横線は罫線の文字で描く。
    ''' </summary>
    Private Sub AddText(ByVal Ltrs As String, ByVal X As Single, ByVal Y As Single)
        For Each C As Char In Ltrs
            If C <> " "c Then
                Dim Ltr As String = If(C = CalcBar, "─", C.ToString)
                ' Characters below code 128 use the font key MyF and all others use MeF. The
                ' fields follow the order character, font, colour, x, y.
                Strokes.Add(Ltr & "@" & If(AscW(C) < 128, "MyF", "MeF") & "@" & Colour & "@" & X.ToString & "@" & Y.ToString)
            End If
            ' X moves on after a skipped space too, so spaces still leave their width as a gap.
            X += TextWidth(C)
        Next
    End Sub

    Private Function TextWidth(ByVal Ltrs As String) As Single
        TextWidth = 0
        For Each C As Char In Ltrs
            ' Colour markers take no width, so a marker never moves the pieces that follow it.
            If Not Colours.Contains(C) Then TextWidth += If(AscW(C) < 256, HalfWidth, FullWidth)
        Next
    End Function

End Class
