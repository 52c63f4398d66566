''' <summary>
''' The layout that the solution pane and the advice pane draw: text@font@colour@x@y strokes.
''' </summary>
Public Class PaintTests

    ''' <summary>
    ''' Splits an entry into strokes and each stroke into its five fields: character, font, colour,
    ''' x and y.
    ''' </summary>
    Private Shared Function Strokes(ByVal Entry As String) As String()()
        Return Entry.Split("#"c).Select(Function(S) S.Split("@"c)).ToArray()
    End Function

    ''' <summary>
    ''' The Nth stroke that draws the given character.
    ''' </summary>
    Private Shared Function Stroke(ByVal Entry As String, ByVal Ltr As String, Optional ByVal Nth As Integer = 0) As String()
        Return Strokes(Entry).Where(Function(S) S(0) = Ltr).ElementAt(Nth)
    End Function

    ''' <summary>
    ''' A 320-wide box with a 17-wide vertical bar. Adding an HScrollBar gives a pane that never
    ''' wraps; Nothing gives one that wraps at 283.
    ''' </summary>
    Private Shared Function Box(ByVal Bar As ScrollBar) As PictureBox
        Dim B As New PictureBox With {.Width = 320}
        B.Controls.Add(New VScrollBar With {.Width = 17})
        If Bar IsNot Nothing Then B.Controls.Add(Bar)
        Return B
    End Function

    <Test>
    Public Sub SolutionLinesGoDownInRowsAndColumns()
        Dim Lines As New List(Of String) From {"２元１次連立方程式を解きます。", Space(4) & "x+3y=7  …①", "xの係数が等しいので" & vbCr & "①-②",
            Space(5) & "2x+3y= 7", "$-)9x-3y=15", "%" & Space(3) & "§§§§", "%$11x=22", " ", "ó3y=3"}
        Dim Data = New BuildPaintData(Lines, Box(New HScrollBar)).Result()
        Assert.AreEqual(Lines.Count, Data.Count)
        Assert.AreEqual({"２", "MeF", "ð", "0", "0"}, Strokes(Data(0))(0))
        ' "x" follows four spaces, so its x is 4 × 7.15 = 28.6, and the second line is at y 22.
        Assert.AreEqual({"x", "MyF", "ð", "28.6", "22"}, Stroke(Data(1), "x"))
        Assert.AreEqual("100.1", Stroke(Data(1), "①")(3), "… is full width")
        ' The third line starts at y 44, and its vbCr moves "①-②" to the next row at y 66.
        Assert.AreEqual({"44", "66"}, {Stroke(Data(2), "x")(4), Stroke(Data(2), "①")(4)}, "vbCr starts a row")
        Assert.AreEqual("88", Stroke(Data(3), "=")(4))
        ' $ puts the = under the = above; % follows the row above by half a line
        Dim EqualX = Stroke(Data(3), "=")(3)
        Assert.AreEqual({EqualX, "110"}, {Stroke(Data(4), "=")(3), Stroke(Data(4), "=")(4)})
        ' The % line sits half a row under 110 at 121. Three spaces put the first bar at 3 × 7.15
        ' = 21.45.
        Assert.AreEqual({"─", "MeF", "ð", "21.45", "121"}, Strokes(Data(5))(0))
        ' The "%$" line is another half row down, at 132, with its "=" under the one above.
        Assert.AreEqual({EqualX, "132"}, {Stroke(Data(6), "=")(3), Stroke(Data(6), "=")(4)})
        Assert.IsFalse(Data.Any(Function(D) D.Contains("$") OrElse D.Contains("%") OrElse D.Contains("§")))
        Assert.AreEqual(1, Strokes(Data(7)).Length, "a blank line keeps one stroke")
        ' The blank line takes a full row at 154, so this line is at 176.
        Assert.AreEqual({"3", "MyF", "ó", "0", "176"}, Strokes(Data(8))(0), "the marker colours what follows and is not drawn")
    End Sub

    <Test>
    Public Sub FractionStandsOverItsBarInADoubleRow()
        Dim Data = New BuildPaintData(New List(Of String) From {"x/2+y/3=2", "x-y=-1"}, Box(New HScrollBar)).Result()
        ' A fraction row puts the numerator at y 0, the bar at 11 and the denominator at 22.
        Assert.AreEqual({"0", "0"}, Stroke(Data(0), "x").Skip(3).ToArray, "numerator")
        Assert.AreEqual({"0", "22"}, Stroke(Data(0), "2").Skip(3).ToArray, "denominator")
        Assert.AreEqual({"0", "11"}, Stroke(Data(0), "─").Skip(3).ToArray, "bar")
        ' The "+" sits level with the bar, right after the one-character fraction that is 7.15
        ' wide.
        Assert.AreEqual({"7.15", "11"}, Stroke(Data(0), "+").Skip(3).ToArray)
        ' The fraction row was 44 tall, so the next line starts at 44.
        Assert.AreEqual("44", Stroke(Data(1), "x")(4))
    End Sub

    <Test>
    Public Sub AdviceWrapsInsideItsBoxLessTheScrollBar()
        Dim Advice = New List(Of String) From {New String("あ"c, 40)}
        Dim Wrapped = Strokes(New BuildPaintData(Advice, Box(Nothing)).Result()(0))
        ' Forty full-width characters at 14.3 each: 19 fit in 283 (271.7), so the rows hold 19, 19
        ' and 2 at y 0, 22 and 44.
        Assert.IsTrue(Wrapped.All(Function(S) CSng(S(3)) + 14.3 <= 320 - 20 - 17))
        Assert.AreEqual({"0", "22", "44"}, Wrapped.Select(Function(S) S(4)).Distinct().ToArray)
        Dim RunOn = Strokes(New BuildPaintData(Advice, Box(New HScrollBar)).Result()(0))
        ' With a horizontal bar there is no limit, so all forty stay on row 0.
        Assert.AreEqual({"0"}, RunOn.Select(Function(S) S(4)).Distinct().ToArray)
    End Sub

End Class
