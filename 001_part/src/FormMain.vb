' Runs a drill for solving pairs of two-variable linear equations, one step at a time. Equations
' come either from a generated question list or, in the Challenge course, from what the learner
' types. Main checks both equations with IsOKAsFormula and IsSimultaneous, then asks SimulEq for
' parallel arrays (Msg, RightAns, Append, Advice) that are indexed by the step counter Odr. Each
' step appends plain lines to Process; BuildPaintData turns them into "#"-separated strokes of
' "@"-separated fields, which the two Paint handlers draw, shifted by the scroll offsets. Load
' runs Skin before Initialize, and Main must succeed before the step buttons read the arrays.
Imports System.IO
Imports System.Drawing.Text
Imports System.Text.RegularExpressions

Public Class FormMain
    '------------------------------------------------------------------------------------
    '　計算用初期設定

    Private Msg(), RightAns(), Advice() As String, Odr, Help, HelpTimes As Integer, AddOrSub As String, Append() As String '計算用
    ''' <summary>
    ''' myfnt is built from the private font file in Skin and given to the three text boxes and to
    ''' the hidden measuring label LblDummy.
    ''' </summary>
    Dim myfnt As Font, FontSize As Integer = 13
    Dim Meiryo As New Font("Meiryo UI", FontSize)
    ''' <summary>
    ''' Process holds the solution as plain text lines. ProcessData is rebuilt from it after every
    ''' change, with CurlData inserted at index 0, so the two lists are offset by one.
    ''' </summary>
    Private Process As New List(Of String)  '解き方出力用
    Private ProcessData As New List(Of String)
    ''' <summary>
    ''' AdviceList is cleared before each add, so it never holds more than one advice string. An
    ''' empty AdviceData makes PicAdvice paint a blank window.
    ''' </summary>
    Private AdviceList As New List(Of String) 'アドバイスの出力用
    Private AdviceData As New List(Of String)
    ''' <summary>
    ''' Also read by the F1 handler in TxtEq2_PreviewKeyDown right after it calls Main.
    ''' </summary>
    Private Err As Boolean = False

    '------------------------------------------------------------------------------------
    '　解き方出力のための変数とカスタムメソッド
    Dim DefaultColor As Color    '解答が合ったときの文字色を戻すため
    ''' <summary>
    ''' FmWithNmbr comes from SimulEq and is searched in BtnNext_Click. Yardstick keeps the last
    ''' entry that matched there.
    ''' </summary>
    Dim FmWithNmbr() As String, Yardstick As String  '丸数字と②を区別するために必要
    ''' <summary>
    ''' DotLine is used by Asterisk for long answers; RightParenthesis follows AddOrSub on the
    ''' second row of a stacked add/subtract step.
    ''' </summary>
    Private Const DotLine As String = "…", RightParenthesis As String = ")"
    ''' <summary>
    ''' Number of spaces that indent answer rows in Process. SetHSBProcess declares a local LMgn
    ''' that hides this field.
    ''' </summary>
    Dim LMgn As Integer = 3  '解答欄
    ''' <summary>
    ''' The paint handlers compare a stroke's font field with MyF only; any other value, MeF
    ''' included, is drawn in Meiryo.
    ''' </summary>
    Private Const MyF As String = "MyF", MeF As String = "MeF"
    Private MyFont As Font

    Private Declare Function HideCaret Lib "user32.dll" (ByVal hwnd As IntPtr) As Boolean

    ''' <summary>
    ''' Course is read before Skin because Skin's layout branches on it. The Challenge course
    ''' generates nothing and waits for the learner to type both equations.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Course = FormChoice.Course
        Skin()
        Initialize()
        If Course <> "Challenge" Then
            ' Equation becomes a list of "first,second" strings, and QNmbr indexes it.
            Dim bse As New BuildSimultaneousEquation(Course)
            Equation = bse.ResultEquation()
            SetQuestion()
        End If
    End Sub

    ''' <summary>
    ''' Splits the current entry at the comma into the two boxes and locks them, so generated
    ''' questions can't be edited. BtnNextEquation stays disabled until EndHandling turns it on.
    ''' </summary>
    Private Sub SetQuestion()
        Dim data As String = Equation(QNmbr)
        Dim Fm() As String = data.Split(",")
        TxtEq1.Text = Fm(0)
        TxtEq1.ReadOnly = True
        TxtEq2.Text = Fm(1)
        TxtEq2.ReadOnly = True
        BtnStart.Select()
        BtnNextEquation.Location = New Point(PicAdvice.Location.X + PicAdvice.Width - BtnNextEquation.Width,
                                             BtnJudge.Location.Y)
        BtnNextEquation.FlatStyle = FlatStyle.Standard
        BtnNextEquation.Enabled = False
        Dim Number As Integer = Equation.Count
        ' With 3 questions and QNmbr 0 this reads "3問中1問目". The label is placed afterwards because
        ' setting the text can change its auto-sized width.
        LblQNumber.Text = Number & "問中" & QNmbr + 1 & "問目"
        LblQNumber.Location = New Point(PicProcess.Location.X + PicProcess.Width - LblQNumber.Width,
                                        PicProcess.Location.Y - LblQNumber.Height)
        もう一度AToolStripMenuItem.Enabled = False
        問題シートPToolStripMenuItem.Enabled = False

    End Sub
    ''' <summary>
    ''' Places controls top to bottom, each from the Location and size of the one placed before it,
    ''' so reordering these blocks changes the layout.
    ''' </summary>
    Private Sub Skin()
        Dim LMMgn As Integer = 12
        Dim PctHi As Integer = 172
        Dim PctWd As Integer = 320
        Dim BtnLct As Integer = 360

        With LblEq1
            .Location = New Point(LMMgn, MenuStrip1.Location.Y + MenuStrip1.Height + LMMgn)
        End With
        With TxtEq1
            .Location = New Point(LMMgn, LblEq1.Location.Y + LblEq1.Height)
        End With
        With LblEq2
            .Location = New Point(LMMgn, TxtEq1.Location.Y + TxtEq1.Height + LMMgn)
        End With
        With TxtEq2
            .Location = New Point(LMMgn, LblEq2.Location.Y + LblEq2.Height)
        End With
        With LblProcess
            .Location = New Point(LMMgn, TxtEq2.Location.Y + TxtEq2.Height + LMMgn)
        End With
        With PicProcess
            .Location = New Point(LblProcess.Location.X, LblProcess.Location.Y + LblProcess.Height)
            .Width = PctWd
        End With
        If Course <> "Challenge" Then
            LblQNumber.Location = New Point(PicProcess.Location.X + PicProcess.Width - LblQNumber.Width,
                                   LblProcess.Location.Y)
        Else
            LblQNumber.Visible = False
        End If
        With LblAdvice
            .Location = New Point(PicProcess.Location.X + PicProcess.Width + LMMgn, LblProcess.Location.Y)
        End With
        With PicAdvice
            .Location = New Point(LblAdvice.Location.X, LblProcess.Location.Y + LblProcess.Height)
            .Height = PctHi
            .Width = PctWd
        End With
        With VSBAdvice
            ' Making the scroll bar a child of the picture box is what lets PictureBox_MouseWheel
            ' find it among PB.Controls.
            .Parent = PicAdvice
            .Location = New Point(PicAdvice.Width - .Width, 0)
            .Height = PicAdvice.Height
        End With
        With BtnStart
            .Location = New Point(PicAdvice.Location.X, BtnLct)
        End With
        With BtnNext
            .Location = New Point(BtnStart.Location.X, BtnStart.Location.Y + BtnStart.Height + LMMgn)
        End With
        With LblAns
            .Location = New Point(BtnNext.Location.X, BtnNext.Location.Y + BtnNext.Height + LMMgn)
        End With
        With TxtMyAns
            .Location = New Point(LblAns.Location.X, LblAns.Location.Y + LblAns.Height)
        End With
        With LblRemain
            .Location = New Point(LblAns.Location.X + LblAns.Width, LblAns.Location.Y)
        End With
        With BtnJudge
            .Location = New Point(TxtMyAns.Location.X, TxtMyAns.Location.Y + TxtMyAns.Height + LMMgn)
        End With
        With BtnThrough
            .Location = New Point(BtnJudge.Location.X + BtnJudge.Width + LMMgn, BtnJudge.Location.Y)
        End With
        ' Stretches the process pane so its bottom is level with BtnThrough's bottom edge, which
        ' is known only once the button column is placed.
        PicProcess.Height = BtnThrough.Location.Y + BtnThrough.Height - PicProcess.Location.Y
        With VSBProcess
            .Parent = PicProcess
            .Location = New Point(PicProcess.Width - VSBProcess.Width, 0)
            ' The vertical bar stops short of the bottom by LblCorner's current height, leaving
            ' the corner square to LblCorner.
            .Size = New Size(VSBProcess.Width, PicProcess.Height - LblCorner.Height)
            ' With LargeChange 1 the thumb can reach Maximum, so the scroll handler can map Value
            ' all the way to MaxOY.
            .LargeChange = 1
            .Enabled = False
        End With
        With HSBProcess
            .Parent = PicProcess
            .Location = New Point(0, PicProcess.Height - .Height)
            .Size = New Size(PicProcess.Width - VSBProcess.Width, .Height)
            .LargeChange = 1
        End With
        ' LblCorner covers the square where the two process scroll bars meet.
        With LblCorner
            .AutoSize = False
            .Size = New Size(VSBProcess.Width, HSBProcess.Height)
            .Text = ""
            .Parent = PicProcess
            .BringToFront()
            .Location = New Point(PicProcess.Width - LblCorner.Width,
                                  PicProcess.Height - LblCorner.Height)
            .BackColor = SystemColors.Control
        End With
        If Course <> "Challenge" Then
            With BtnNextEquation
                .Location = New Point(PicAdvice.Location.X + PicAdvice.Width - .Width,
                                      BtnThrough.Location.Y)
                .Size = BtnThrough.Size
                .ForeColor = Color.Blue
                .Enabled = False
            End With
        Else
            BtnNextEquation.Visible = False  'Challenge のとき（表示位置がおかしい）
        End If
        ' Restores the position that FormMain_Closed saves.
        Left = My.Settings.Left
        Top = My.Settings.Top

        ' The window is sized to the right edge of the advice pane and the bottom of the process
        ' pane, plus the margin.
        ClientSize = New Size(PicAdvice.Location.X + PicAdvice.Width + LMMgn,
                          PicProcess.Location.Y + PicProcess.Height + LMMgn)
        MaximizeBox = False

        'Meiryo(key)を使わずにプライベートフォントを使いたいとき
        Dim pfc As New PrivateFontCollection
        ' If the font file is missing, AddFontFile throws and the form fails to load.
        pfc.AddFontFile(Application.StartupPath & "\Parts\" & BaseFontName)   '参照していればOK（読み取り専用）
        Me.myfnt = New Font(pfc.Families(0), FontSize)
        TxtEq1.Font = myfnt   ' テキストボックスフォントの設定
        TxtEq2.Font = myfnt
        TxtMyAns.Font = myfnt
        pfc.Dispose()
        ' LblDummy stays hidden; TxtEq_MouseEnter only measures text with it, so its font must
        ' match the text boxes.
        LblDummy.Visible = False
        LblDummy.Font = myfnt

    End Sub

    ''' <summary>
    ''' Returns the form to the input state: empty boxes, empty Process and advice lists, zeroed
    ''' vertical offsets and disabled step controls. Odr, Help, QNmbr and Permit are left as they
    ''' are; with ProcessData empty, PicProcess draws no strokes.
    ''' </summary>
    Private Sub Initialize()
        ' BtnStart comes back on through TxtEq2_TextChanged once the second box holds more than
        ' one character.
        BtnStart.Enabled = False
        BtnNext.Enabled = False
        BtnJudge.Enabled = False
        LblAns.Enabled = False
        LblRemain.Enabled = False
        BtnThrough.Text = "スルー"
        BtnThrough.Enabled = False
        With TxtEq1
            .Text = ""
            .Enabled = True
            .Focus()
        End With
        With TxtEq2
            .Text = ""
            .Enabled = True
        End With
        With TxtMyAns
            .Text = ""
            .Enabled = False
        End With

        LblRemain.Text = ""
        Process.Clear()
        ProcessData.Clear()
        PicProcess.Invalidate()
        AdviceList.Clear()
        AdviceData.Clear()
        PicAdvice.Invalidate()
        OY = 0 : OYAdvice = 0 : MaxOX = 0 : MaxOY = 0 : MaxOYAdvice = 0
        VSBProcess.Enabled = False
        VSBAdvice.Enabled = False
        HSBProcess.Enabled = False

    End Sub

    '------------------------------------------------------------------------------------
    '　式の成否を判断し、合格ならば解答計算に入る

    Private Sub Main()
        ' Err tells of this check only: it is cleared here and set on any rejection. Any runtime
        ' error in validation or in SimulEq jumps to ErrHandle, which resets the form and sets Err.
        Err = False
        ' Inputs are trimmed first so leading or trailing spaces don't affect the formula checks.
        On Error GoTo ErrHandle
        '----- 前処理
        Dim TrimmedFm1, TrimmedFm2 As String, bl, bl2 As Boolean, L1 As List(Of String)
        TrimmedFm1 = TxtEq1.Text : TrimmedFm1 = TrimmedFm1.Trim()
        TrimmedFm2 = TxtEq2.Text : TrimmedFm2 = TrimmedFm2.Trim()

        '第一式、第二式をそれぞれ二項式にできるかを確認
        Dim f As New IsOKAsFormula(TrimmedFm1)  '第一式に対して
        ' Each failed check lists IsOKAsFormula's error lines under a heading naming the equation,
        ' then resets the form.
        bl = f.ResultIsCorrect()
        If Not bl Then
            BtnNext.Enabled = False
            L1 = f.ResultErrorMessage()
            Dim Mg As String = "第１式において" & vbCrLf
            For Each L In L1
                Mg &= L & vbCrLf
            Next
            Mg &= "もう一度式を入れ直してください。"
            Dim ret As DialogResult = MessageBox.Show(Me, Mg, "確認",
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            If ret = DialogResult.OK Then
                Initialize()
                Err = True
                Exit Sub
            End If
        End If

        f = New IsOKAsFormula(TrimmedFm2)  ' 第二式に対して
        bl = f.ResultIsCorrect()
        If Not bl Then
            BtnNext.Enabled = False
            L1 = f.ResultErrorMessage()
            Dim Mg As String = "第２式において" & vbCrLf

            For Each L In L1
                Mg &= L & vbCrLf
            Next
            Mg &= "もう一度式を入れ直してください。"
            Dim ret As DialogResult = MessageBox.Show(Me, Mg, "確認",
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            If ret = DialogResult.OK Then
                Initialize()
                Err = True
                Exit Sub
            End If
        End If

        '連立方程式の検証は２つの式がOKの場合に行われる。
        Dim Fm As String = TrimmedFm1 & "&" & TrimmedFm2
        ' The two equations are joined with "&" into the single string IsSimultaneous expects.
        Dim S As New IsSimultaneous(Fm)

        bl2 = S.ResultIsSimultaneous()
        If Not bl2 Then
            BtnNext.Enabled = False
            Dim Msg As String = "連立方程式を解く問題としては不適切です。" _
                                  & "もう一度式を入れ直してください。"
            Dim ret As DialogResult = MessageBox.Show(Me, Msg, "確認",
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            If ret = DialogResult.OK Then
                Initialize()
                Err = True
                Exit Sub
            End If

        Else '答え合わせへ

            ' CurlData is built from the trimmed equations because GetCurlData sizes the brace by
            ' whether each one contains "/".
            Dim FmSE As New SimulEq(TrimmedFm1, TrimmedFm2)
            CurlData = GetCurlData(TrimmedFm1, TrimmedFm2)

            ' The first three Process lines are the heading and the two numbered equations; every
            ' later step is appended after them.
            Process.Add("２元１次連立方程式を解きます。")
            Process.Add(Space(4) & TrimmedFm1 & Space(2) & "…①")
            Process.Add(Space(4) & TrimmedFm2 & Space(2) & "…②")
            Dim P = New BuildPaintData(Process, PicProcess)
            ProcessData = P.Result()
            ' The brace strokes go in after BuildPaintData and always at index 0, so the brace is
            ' drawn as the first line on every rebuild.
            ProcessData.Insert(0, CurlData)

            Permit = True
            PicProcess.Invalidate()
            SetVSBProcess()
            SetHSBProcess()
            Msg = FmSE.ResultMsg : RightAns = FmSE.ResultRightAns : Append = FmSE.ResultAppend()
            Advice = FmSE.ResultAdvice() : FmWithNmbr = FmSE.ResultFmWithNmbr()
            HelpTimes = FmSE.ResultHelpTimes()
            BtnThrough.Text = "スルー(" & HelpTimes & ")"
            AddOrSub = FmSE.ResultAddOrSub()
            ' Stepping starts at index 2 here and in the F1 handler, so array entries below 2 are
            ' never shown as steps.
            Odr = 2
            Help = 0
        End If
        Exit Sub

ErrHandle:

        BtnNext.Enabled = False
        Dim Msg1 As String = "申し訳ありません。エラーです。" & vbCrLf & "問題を替えてください。"
        Dim ret1 As DialogResult = MessageBox.Show(Me, Msg1, "確認",
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        If ret1 = DialogResult.OK Then
            Initialize()
            Err = True
            Exit Sub
        End If
    End Sub
    '------------------------------------------------------------------------------------
    ' 連立方程式の括弧データを作る

    Private Function GetCurlData(ByVal Fm1 As String, ByVal Fm2 As String) As String

        ' n adds 1 for an equation without "/" and 3 for one with it, so it can only be 2, 4 or 6.
        ' That value is the number of brace glyphs minus one.
        Dim n As Integer = 0
        If Fm1.Contains("/") Then
            n += 3
        Else
            n += 1
        End If
        If Fm2.Contains("/") Then
            n += 3
        Else
            n += 1
        End If
        Dim AlignData As New List(Of String)
        Dim Curl As String

        Select Case n
            Case 2
                For i As Integer = 0 To 2
                    ' Each glyph sits at x 25 and y 13*i+21. For n=4 the five glyphs (top, join,
                    ' middle, join, bottom) land at y 21, 34, 47, 60 and 73.
                    Dim LR As Single = 13.0F * i + 22 - 1
                    Select Case i
                        Case 0 : Curl = CurlU
                        Case 1 : Curl = CurlM
                        Case Else : Curl = CurlL
                    End Select
                    ' Field order is glyph, font, color, x, y: the same layout the paint handlers
                    ' split on "@".
                    AlignData.Add(Curl & "@" & MeF & "@" & Blk & "@" & "25" & "@" & LR.ToString)
                Next
            Case 4
                For i As Integer = 0 To 4
                    Dim LR As Single = 13.0F * i + 22 - 1
                    Select Case i
                        Case 0 : Curl = CurlU
                        Case 1, 3 : Curl = CurlJ
                        Case 2 : Curl = CurlM
                        Case Else : Curl = CurlL
                    End Select
                    AlignData.Add(Curl & "@" & MeF & "@" & Blk & "@" & "25" & "@" & LR.ToString)

                Next
            Case 6
                For i As Integer = 0 To 6
                    ' Seven glyphs use a tighter 12-pixel pitch, at y 21, 33, … 93.
                    Dim LR As Single = 12.0F * i + 22 - 1
                    Select Case i
                        Case 0 : Curl = CurlU
                        Case 1, 2, 4, 5 : Curl = CurlJ
                        Case 3 : Curl = CurlM
                        Case Else : Curl = CurlL
                    End Select
                    AlignData.Add(Curl & "@" & MeF & "@" & Blk & "@" & "25" & "@" & LR.ToString)
                Next
        End Select
        Dim Result As String = ""
        For Each AlgnDt As String In AlignData
            Result &= AlgnDt & "#"
        Next
        ' データの最後にある#を落とす
        Result = Result.Substring(0, Result.Length - 1)
        ' n is always 2, 4 or 6, so AlignData is never empty and trimming the final "#" can't
        ' fail.
        Return Result

    End Function

    ''' <summary>
    ''' Draws every stroke of ProcessData at (10 + x, 10 + y), since StrkMgn is 1, after shifting by
    ''' the scroll offsets. Both fonts are rebuilt on each paint and disposed at the end.
    ''' </summary>
    Private Sub PicProcess_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicProcess.Paint

        ' Permit is false until the first successful Main, so the pane starts blank.
        If Not Permit Then
            e.Graphics.Clear(SystemColors.Window) : Exit Sub
        End If
        ' OY and OX are zero or negative; a negative value moves the drawing up or left by that
        ' many pixels.
        If OY < 0 Then e.Graphics.TranslateTransform(0, OY)  '描画の座標をOY分シフトする。
        If OX < 0 Then e.Graphics.TranslateTransform(OX, 0)
        Dim TLMgn As Single = 10 : Dim InitialY As Single = 10
        Dim LinePitch As Single = 10
        Dim StrkMgn As Single = LinePitch / 10
        Dim myPrvtFonts As New PrivateFontCollection
        myPrvtFonts.AddFontFile(Application.StartupPath & "\Parts\" & BaseFontName)
        MyFont = New Font(myPrvtFonts.Families(0), 12.5)   ' MyFontが大きいため離している
        Dim meiryoFnt As New Font("メイリオ", LinePitch)


        For Each ProcessLine As String In ProcessData
            Dim Strks() As String = ProcessLine.Split("#")
            For Each Strk As String In Strks      '# で区切られた文字の格納された配列
                Dim Data() As String = Strk.Split("@")
                Dim Ltr As String = Data(0), Fnt As String = Data(1)
                Dim St As Font : If Fnt = MyF Then St = MyFont Else St = meiryoFnt

                Dim clr As String = Data(2)
                ' A color field matching none of the markers keeps the black default.
                Dim myBrush As Brush = Brushes.Black
                Select Case clr
                    Case Blk : myBrush = Brushes.Black
                    Case Gry : myBrush = Brushes.Gray
                    Case Blu : myBrush = Brushes.Blue
                    Case Red : myBrush = Brushes.Crimson
                    Case Grn : myBrush = Brushes.LimeGreen
                    Case Yel : myBrush = Brushes.Yellow
                End Select
                Dim SingleX As Single = TLMgn + CType(Data(3), Single) * StrkMgn
                Dim SingleY As Single = InitialY + CType(Data(4), Single) * StrkMgn
                e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
                e.Graphics.DrawString(Ltr, St, myBrush, SingleX, SingleY)
            Next

            '答えの行に下線を加える
            If ProcessLine.Contains("答") Then
                ' Lines containing "答" get a short underline at offsets set by EndHandling. With
                ' KotaeLineMeasure 134.3 and KotaeLineYL 222 it runs at y about 232, from x about
                ' 189 to about 199.
                Dim d As Integer = 5
                Dim L1 As Point = New Point(-d + TLMgn + KotaeLineMeasure + 50, KotaeLineYL + InitialY)
                Dim L2 As Point = New Point(TLMgn + KotaeLineMeasure + 50 + d, KotaeLineYL + InitialY)
                e.Graphics.DrawLine(Pens.Black, L1, L2)
            End If
        Next

        myPrvtFonts.Dispose()
        MyFont.Dispose()
        meiryoFnt.Dispose()

    End Sub

    '----------------------------------------------------------
    'アドバイス表示
    '----------------------------------------------------------

    Private Sub PicAdvice_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PicAdvice.Paint

        ' Unlike the process pane, an empty list is the only thing that blanks the advice pane;
        ' there is no Permit flag here.
        If AdviceData.Count = 0 Then '空の場合、白紙で始まる
            e.Graphics.Clear(SystemColors.Window) : Exit Sub
        End If
        If OYAdvice < 0 Then e.Graphics.TranslateTransform(0, OYAdvice)
        Dim TLMgn As Single = 10 : Dim InitialY As Single = 10
        ' When the first advice line contains "¥", everything is moved 10 pixels further down.
        If AdviceData(0).Contains("¥") Then InitialY = 20
        Dim LinePitch As Single = 10
        Dim StrkMgn As Single = LinePitch / 10
        Dim myPrvtFonts As New PrivateFontCollection
        myPrvtFonts.AddFontFile(Application.StartupPath & "\Parts\" & BaseFontName)
        MyFont = New Font(myPrvtFonts.Families(0), 12.5)
        Dim meiryoFnt As New Font("メイリオ", LinePitch)


        For Each AdviceLine As String In AdviceData
            Dim Strks() As String = AdviceLine.Split("#")
            For Each Strk As String In Strks      '# で区切られた文字の格納された配列
                Dim Data() As String = Strk.Split("@")
                Dim Ltr As String = Data(0), Fnt As String = Data(1)
                Dim St As Font
                If Fnt = MyF Then : St = MyFont : Else : St = meiryoFnt : End If
                Dim clr As String = Data(2)
                ' Here an unmatched color field falls to yellow through Case Else, unlike
                ' PicProcess_Paint, which stays black.
                Dim myBrush As Brush = Brushes.Black
                Select Case clr
                    Case Blk : myBrush = Brushes.Black
                    Case Gry : myBrush = Brushes.Gray
                    Case Blu : myBrush = Brushes.Blue
                    Case Red : myBrush = Brushes.Crimson
                    Case Grn : myBrush = Brushes.LimeGreen
                    Case Else : myBrush = Brushes.Yellow
                End Select
                Dim SingleX As Single = TLMgn + CType(Data(3), Single) * StrkMgn
                Dim SingleY As Single = InitialY + CType(Data(4), Single) * StrkMgn
                e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
                e.Graphics.DrawString(Ltr, St, myBrush, SingleX, SingleY)
            Next

        Next
        myPrvtFonts.Dispose()
        MyFont.Dispose()
        meiryoFnt.Dispose()

    End Sub

    '------------------------------------------------------
    ' 縦スクロール表示
    '------------------------------------------------------
    Dim MaxOY As Single : Dim OY As Single
    ''' <summary>
    ''' MaxOY, MaxOX and MaxOYAdvice are how far the content overflows its pane, as a negative
    ''' number or zero. OY, OX and OYAdvice are the current offsets, within [Max, 0]. LFU and LFH
    ''' are line heights used for measuring.
    ''' </summary>
    Dim MaxOX As Single : Dim OX As Single
    Dim YL As Single
    Const LFU As Integer = 22
    Const LFH As Integer = 11

    Dim OYAdvice As Single : Dim MaxOYAdvice As Single
    Dim Permit As Boolean

    ''' <summary>
    ''' Takes the y of the last stroke of the last line as the lowest point and adds 11 + 22 + 22 of
    ''' room. A last stroke at y 300 gives 355.
    ''' </summary>
    Private Function GetWorldHeight(ByVal Data As List(Of String)) As Single

        Dim PLines() As String = Data.Last.Split("#")  'Strk
        Dim Strks() As String = PLines.Last.Split("@")  '文字データ
        GetWorldHeight = CType(Strks(4), Single) + LFH + LFU + LFU

    End Function

    ''' <summary>
    ''' Scans every stroke for the largest x, then adds 38.6 for the width of the glyph drawn there;
    ''' a maximum x of 250 gives 288.6.
    ''' </summary>
    Private Function GetWorldWidth(ByVal data As List(Of String)) As Single

        Dim MaxX As Single = 0
        For Each ProcessLine As String In data
            Dim strks() As String = ProcessLine.Split("#")
            For Each strk As String In strks
                Dim datas() As String = strk.Split("@")
                Dim SX As Single = CType(datas(3), Single)
                If SX > MaxX Then MaxX = SX
            Next
        Next

        MaxX += 38.6F
        Return MaxX


    End Function

    ''' <summary>
    ''' A pane 300 high, with a 17-pixel horizontal bar and content 355 high, gives MaxOY = -72. The
    ''' view then jumps to the bottom, with the thumb at Maximum to match.
    ''' </summary>
    Private Sub SetVSBProcess()

        MaxOY = PicProcess.Height - HSBProcess.Height - GetWorldHeight(ProcessData)
        If MaxOY < 0 Then
            OY = MaxOY     ' 最も下のアイテムを表示画面の下辺と一致させる
            VSBProcess.Enabled = True
            VSBProcess.Value = VSBProcess.Maximum
        Else
            VSBProcess.Enabled = False
        End If
    End Sub

    Private Sub SetHSBProcess()

        Dim LMgn As Single = 10
        ' The right-hand reserve is a 10-pixel margin, the vertical bar and 14.3 more. This
        ' routine only ever enables the bar; Initialize disables it.
        MaxOX = PicProcess.Width - (LMgn + VSBProcess.Width + 14.3) - GetWorldWidth(ProcessData)
        If MaxOX < 0 Then
            HSBProcess.Enabled = True
            HSBProcess.Value = HSBProcess.Minimum
        End If


    End Sub

    Private Sub SetVSBAdvice()
        ' New advice always starts at the top. There is no horizontal bar in this pane, so only
        ' its height is subtracted.
        OYAdvice = 0 : VSBAdvice.Value = VSBAdvice.Minimum     ' 新しいアドバイスは先頭から表示する
        MaxOYAdvice = PicAdvice.Height - GetWorldHeight(AdviceData)
        If MaxOYAdvice < 0 Then
            VSBAdvice.Enabled = True
        Else
            VSBAdvice.Enabled = False
        End If

    End Sub

    Private Sub VSBProcess_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSBProcess.Scroll
        ' The thumb position maps linearly to the offset: with Maximum 100, Value 50 and MaxOY
        ' -72, OY becomes -36.
        OY = VSBProcess.Value * MaxOY / VSBProcess.Maximum
        PicProcess.Invalidate()
    End Sub

    Private Sub VSBAdvice_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSBAdvice.Scroll
        OYAdvice = VSBAdvice.Value * MaxOYAdvice / VSBAdvice.Maximum
        PicAdvice.Invalidate()
    End Sub

    Private Sub HSBProcess_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HSBProcess.Scroll
        OX = HSBProcess.Value * MaxOX / HSBProcess.Maximum
        PicProcess.Invalidate()
    End Sub

    Dim MouseValue As Integer

    ''' <summary>
    ''' Shared by both panes. It finds the pane's own vertical bar, moves it 5 units per wheel event
    ''' (up when Delta is positive), clamps it to the bar's range, then maps it to the offset the
    ''' same way the scroll handlers do.
    ''' </summary>
    Private Sub PictureBox_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PicProcess.MouseWheel, PicAdvice.MouseWheel
        Dim PB As PictureBox = CType(sender, PictureBox)
        Dim VSB As New VScrollBar

        For Each ctl As Control In PB.Controls
            If TypeOf (ctl) Is VScrollBar Then
                VSB = CType(ctl, VScrollBar)
            End If
        Next
        If VSB.Enabled = False Then Exit Sub
        MouseValue = VSB.Value
        If e.Delta > 0 Then
            MouseValue -= 5
        Else
            MouseValue += 5
        End If
        If MouseValue >= VSB.Maximum Then MouseValue = VSB.Maximum
        If MouseValue <= VSB.Minimum Then MouseValue = VSB.Minimum
        VSB.Value = MouseValue
        With VSB
            If .Equals(VSBProcess) Then
                OY = VSBProcess.Value * MaxOY / VSBProcess.Maximum
            Else : OYAdvice = VSBAdvice.Value * MaxOYAdvice / VSBAdvice.Maximum
            End If
        End With
        PB.Invalidate()
    End Sub

    '------------------------------------------------------
    ' 色と記号
    '------------------------------------------------------
    Private Const Blk As String = "ð"
    ''' <summary>
    ''' Single-character color markers that the paint handlers match in a stroke's third field;
    ''' inserting Red before text in Process colors it.
    ''' </summary>
    Private Const Gry As String = "ñ"
    Private Const Blu As String = "ò"
    Private Const Red As String = "ó"
    Private Const Grn As String = "ô"
    Private Const Yel As String = "õ"
    Private Const BaseFontName As String = "MathAppli.ttf"
    ''' <summary>
    ''' KotaeLineMeasure and KotaeLineYL are set by EndHandling and read when PicProcess_Paint
    ''' underlines the answer line.
    ''' </summary>
    Private KotaeLineMeasure As Single
    Private KotaeLineYL As Single
    Private Const EqAlign As String = "$"
    Private Const CurlU As String = "⎧"
    Private Const CurlM As String = "⎨"
    Private Const CurlL As String = "⎩"
    Private Const CurlJ As String = "⎪"
    Private CurlData As String
    Private Const CalcBar As String = "§"
    Private Course As String
    Dim Equation As New List(Of String)
    Private QNmbr As Integer

    '========================================================
    ' 内部プロシジャーコール
    '========================================================
    Private Sub BtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStart.Click
        ' Both boxes must hold text. The equations are then locked and Main runs; BtnNext is
        ' enabled first, and Main turns it off again if the check fails.
        If TxtEq1.Text = "" Or TxtEq2.Text = "" Then
            TxtEq1.Enabled = True : TxtEq2.Enabled = True : TxtEq1.Focus()
            Exit Sub
        End If
        TxtEq2.SelectionStart = 0
        BtnStart.Enabled = False
        BtnNext.Enabled = True
        BtnNext.Focus()
        TxtEq1.Enabled = False : TxtEq2.Enabled = False
        Main()

    End Sub

    ''' <summary>
    ''' Shows step Odr. An "01" or "02" message has its two-character prefix removed and placeholder
    ''' boxes added. "03" replaces the last two rows with a stacked, column-aligned sum and
    ''' difference, and any other message is shown as is. A step that expects an answer then
    ''' highlights the referenced equations and waits in TxtMyAns.
    ''' </summary>
    Private Sub BtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNext.Click

        AcceptButton = BtnJudge   '「解答」ボタンをリターンキーとして機能させる
        ' A message containing "不定" or "不能" ends the solution at once, with that message as the
        ' final line.
        If Msg(Odr).Contains("不定") Or Msg(Odr).Contains("不能") Then
            EndHandling(Odr)
            BtnNext.Enabled = False
            TxtMyAns.Enabled = False
        Else
            If Msg(Odr).StartsWith("01") Then
                Dim RA As String = RightAns(Odr)
                Process.Add(Msg(Odr).Substring(2) & Space(LMgn) & Asterisk(RA))
            ElseIf Msg(Odr).StartsWith("02") Then
                Dim RA As String = RightAns(Odr)
                Process.Add(Msg(Odr).Substring(2) & Space(LMgn) & Asterisk(RA))
            ElseIf Msg(Odr) = "03" Then
                ' Removes the two rows just added for the "01" and "02" steps so they can be
                ' redrawn one above the other. Contains is used, so if several messages contain
                ' "01" or "02", the last one found is used.
                Process.Remove(Process.Last) : Process.Remove(Process.Last)
                Dim O1 As String = "" : Dim O2 As String = ""
                For Each M As String In Msg
                    If M.Contains("01") Then
                        O1 = RightAns(Array.IndexOf(Msg, M))
                    ElseIf M.Contains("02") Then
                        O2 = RightAns(Array.IndexOf(Msg, M))
                    End If
                Next
                Arrange(O1, O2)
                Process.Add(Space(LMgn + 2) & O1)
                Process.Add(EqAlign & AddOrSub & RightParenthesis & O2)
                Dim CL As String = CalcLine(O1, O2)
                Process.Add("%" & Space(LMgn) & CL)
                Process.Add("%" & Space(LMgn + 2) & Asterisk(RightAns(Odr)))
            Else
                Process.Add(Msg(Odr))
                If RightAns(Odr) <> "" Then Process.Add(Space(LMgn) & Asterisk(RightAns(Odr)))
            End If
            Dim P = New BuildPaintData(Process, PicProcess)
            ProcessData = P.Result()
            ProcessData.Insert(0, CurlData)             '罫線作成

            Permit = True
            PicProcess.Invalidate()
            SetVSBProcess()
            SetHSBProcess()
            ' 以下は、答えの出ないパターンが出現した場合表示されないことも
            If RightAns(Odr) = "" Then
                ' An empty RightAns marks a display-only step: Odr moves on and Next stays
                ' available.
                TxtMyAns.Enabled = False
                BtnNext.Enabled = True
                Odr += 1
            Else
                ' Collects each character of the message whose code point lies in 9312–9331. It
                ' then prefixes every Process occurrence of a matching FmWithNmbr entry with the
                ' Red marker.
                Dim FormatNumber As New List(Of String)
                For j As Integer = 0 To Msg(Odr).Length - 1
                    Dim F As String = Msg(Odr).Substring(j, 1)
                    If AscW(F) >= 9312 And AscW(F) <= 9331 Then
                        FormatNumber.Add(F)
                    End If
                Next

                For Each FN As String In FormatNumber
                    If FN <> "" Then
                        For i As Integer = 0 To FmWithNmbr.Length - 1
                            If Regex.IsMatch(FmWithNmbr(i), FN) Then
                                Yardstick = FmWithNmbr(i)
                                For K As Integer = 0 To Process.Count - 1
                                    Dim FP As String = Process(K)
                                    If FP.Contains(Yardstick) Then
                                        FP = FP.Replace(Yardstick, Red & Yardstick)
                                    End If
                                    Process(K) = FP
                                Next
                            End If
                        Next
                    End If

                Next

                ' The red marker exists only in this paint data. Stripping it from Process right
                ' after means the next rebuild draws those equations in their normal color again.
                Dim P2 = New BuildPaintData(Process, PicProcess)
                ProcessData = P2.Result()
                ProcessData.Insert(0, CurlData)             '罫線作成
                Permit = True
                PicProcess.Invalidate()
                SetVSBProcess()
                SetHSBProcess()
                For i As Integer = 0 To Process.Count - 1
                    Dim FP As String = Process(i)
                    If FP.Contains(Red) Then
                        FP = FP.Replace(Red, "")
                    End If
                    Process(i) = FP
                Next
                TxtMyAns.Enabled = True
                TxtMyAns.Focus()
                BtnNext.Enabled = False
                BtnJudge.Enabled = True
                LblAns.Enabled = True
                LblRemain.Enabled = True
                ' Skipping is allowed while fewer than HelpTimes skips have been used.
                If Help < HelpTimes Then
                    BtnThrough.Enabled = True
                Else
                    BtnThrough.Enabled = False
                End If
                '-----アドバイスの表示
                If Advice(Odr) <> "" Then '  Advice(Odr) = " " の場合、PicAdvice.AddStringが行われるが、表示はされない
                    ' The new advice replaces the old, and SetVSBAdvice scrolls it back to the
                    ' top.
                    AdviceList.Clear()
                    AdviceList.Add(Advice(Odr))
                    Dim B = New BuildPaintData(AdviceList, PicAdvice)
                    AdviceData = B.Result()
                    PicAdvice.Invalidate()
                    SetVSBAdvice()
                End If

            End If
        End If
    End Sub

    Private Sub BtnJudge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnJudge.Click
        Dim Mine As String = Trim(TxtMyAns.Text)
        ' Compared as exact strings after trimming, so "x=3" and "x =3" count as different
        ' answers.
        If RightAns(Odr) = Mine Then
            CorrectAnswerHandling()
        Else
            TxtMyAns.SelectAll() : TxtMyAns.Focus()
            WrongAnswerShow(Mine)

        End If
    End Sub

    Private Sub BtnThrough_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnThrough.Click

        ' Help is counted before the check, so the label shows what remains. A skip is then
        ' handled exactly like a correct answer.
        Help += 1
        If Help <= HelpTimes Then
            BtnThrough.Enabled = False
            BtnThrough.Text = "スルー(" & (HelpTimes - Help).ToString & ")"
            CorrectAnswerHandling()
        End If
        ToolTip1.Hide(TxtMyAns)

    End Sub

    ''' <summary>
    ''' Replaces the last Process line, which is the placeholder row, with the filled-in answer plus
    ''' Append(Odr). It then resets the answer controls, blanks the advice and advances Odr.
    ''' </summary>
    Private Sub CorrectAnswerHandling()
        Dim AnsLine As String = Space(LMgn) & Asterisk(RightAns(Odr))    ' 解答欄の表示

        If Msg(Odr).StartsWith("01") Then
            Dim Msgs As String = Msg(Odr).Substring(2)
            Process.Remove(Process.Last)
            Process.Add(Msgs & Space(LMgn) & RightAns(Odr) & Append(Odr))

        ElseIf Msg(Odr).StartsWith("02") Then
            Dim MSGS As String = Msg(Odr).Substring(2)
            Process.Remove(Process.Last)
            Process.Add(MSGS & Space(LMgn) & RightAns(Odr) & Append(Odr))

        ElseIf Msg(Odr) = "03" Then
            ' For a stacked step the result row keeps the "%" and EqAlign prefixes that
            ' BtnNext_Click used for its placeholder.
            Process.Remove(Process.Last)
            Process.Add("%" & EqAlign & RightAns(Odr))

        Else
            Process.Remove(Process.Last)
            Process.Add(Space(LMgn) & RightAns(Odr) & Append(Odr))
        End If

        Dim P = New BuildPaintData(Process, PicProcess)
        ProcessData = P.Result()
        ProcessData.Insert(0, CurlData)
        Permit = True
        PicProcess.Invalidate()
        SetVSBProcess()
        SetHSBProcess()


        BtnNext.Enabled = True : BtnNext.Focus()
        BtnJudge.Enabled = False
        LblAns.Enabled = False
        LblRemain.Enabled = False
        BtnThrough.Enabled = False
        TxtMyAns.Text = "" : TxtMyAns.Enabled = False

        ' A single space keeps AdviceData non-empty while drawing nothing visible, so the old
        ' advice disappears.
        AdviceList.Clear() : AdviceList.Add(" ")   ' 現在のアドバイスを削除
        Dim B = New BuildPaintData(AdviceList, PicAdvice)
        AdviceData = B.Result()
        PicAdvice.Invalidate()
        SetVSBAdvice()
        Odr += 1
        ' The arrays end with an entry whose RightAns is "end"; its Msg becomes the final line.
        If RightAns(Odr) = "end" Then
            EndHandling(Odr)
            BtnNext.Enabled = False
            BtnThrough.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Adds a blank line and the final message, then builds paint data once just to measure that
    ''' line. The largest x plus 14.3 and the largest y plus 22 place the underline. The line is
    ''' then indented by five spaces and rebuilt before painting.
    ''' </summary>
    Private Sub EndHandling(ByVal LastMessageIndex As Integer)
        BtnNext.Enabled = False
        Process.Add(" ")
        Process.Add(Msg(LastMessageIndex))
        Dim P = New BuildPaintData(Process, PicProcess)
        ProcessData = P.Result()
        Dim Strks() As String = ProcessData.Last.Split("#")
        Dim xx As Single = 0 : Dim YY As Single = 0
        For Each standard As String In Strks
            Dim Data() As String = standard.Split("@")
            Dim X As Single = CType(Data(3), Single)
            If X > xx Then xx = X
            Dim Y As Single = CType(Data(4), Single)
            If Y > YY Then YY = Y
        Next
        KotaeLineMeasure = xx + 14.3F
        KotaeLineYL = YY + LFU

        Process.RemoveAt(Process.Count() - 1)
        Process.Add(Space(5) & Msg(LastMessageIndex))

        P = New BuildPaintData(Process, PicProcess)
        ProcessData = P.Result()

        ProcessData.Insert(0, CurlData)

        Permit = True
        PicProcess.Invalidate()
        SetVSBProcess()
        SetHSBProcess()
        ' In Challenge the dialog's Yes resets the form for new equations; any other answer closes
        ' it.
        If Course = "Challenge" Then
            Dim FTOR As FormTryOrNot = FormTryOrNot
            FTOR.StartPosition = FormStartPosition.CenterParent
            FTOR.ShowDialog(Me)
            If FTOR.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                FTOR.Close() : Initialize()
            Else
                Me.Close()
            End If
        Else
            ' After the last generated question the form closes; Yes brings FormChoice back and
            ' any other answer closes FormChoice too. Before the last question, BtnNextEquation is
            ' enabled instead.
            If QNmbr = Equation.Count - 1 Then
                Dim FTOR As FormTryOrNot = FormTryOrNot
                FTOR.StartPosition = FormStartPosition.CenterParent
                FTOR.ShowDialog(Me)
                If FTOR.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    Me.Close()
                    FormChoice.Show()
                Else
                    FormChoice.Close()
                End If
                Me.Close()
            Else : BtnNextEquation.FlatStyle = FlatStyle.Flat
                BtnNextEquation.Enabled = True
                BtnNextEquation.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Initialize has to run before SetQuestion, because it empties the boxes that SetQuestion
    ''' fills.
    ''' </summary>
    Private Sub BtnNextEquation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNextEquation.Click

        Initialize()
        QNmbr += 1
        SetQuestion()
    End Sub

    ''' <summary>
    ''' Splits both equations at the first letter of Fm1 and at "=" into a part up to the letter, a
    ''' middle up to and including "=", and the right side. Shorter pieces are left-padded so the
    ''' columns line up. "2x+y=5" and "x-3y=1" become "2x +y=5" and " x-3y=1".
    ''' </summary>
    Private Sub Arrange(ByRef Fm1 As String, ByRef Fm2 As String)
        Dim LtrX As String = ""
        For Each X As Char In Fm1
            If System.Text.RegularExpressions.Regex.IsMatch(X, "[A-Za-z]") Then
                LtrX = X : Exit For
            End If
        Next
        Dim XPosition As Integer = Fm1.IndexOf(LtrX)
        Dim Left1 As String = Fm1.Substring(0, XPosition + 1)
        Dim EqPosition As Integer = Fm1.IndexOf("=")
        Dim Middle1 As String = Fm1.Substring(XPosition + 1, EqPosition - XPosition)
        Dim Right1 As String = Fm1.Substring(EqPosition + 1)
        XPosition = Fm2.IndexOf(LtrX)
        Dim Left2 As String = Fm2.Substring(0, XPosition + 1)
        EqPosition = Fm2.IndexOf("=")
        Dim Middle2 As String = Fm2.Substring(XPosition + 1, EqPosition - XPosition)
        Dim Right2 As String = Fm2.Substring(EqPosition + 1)
        If Left1.Length > Left2.Length Then
            Left2 = Left2.PadLeft(Left1.Length, " ")
        Else : Left1 = Left1.PadLeft(Left2.Length, " ")
        End If
        If Middle1.Length > Middle2.Length Then
            Middle2 = Middle2.PadLeft(Middle1.Length, " ")
        Else : Middle1 = Middle1.PadLeft(Middle2.Length, " ")
        End If
        If Right1.Length > Right2.Length Then
            Right2 = Right2.PadLeft(Right1.Length, " ")
        Else : Right1 = Right1.PadLeft(Right2.Length, " ")
        End If
        Fm1 = Left1 & Middle1 & Right1
        Fm2 = Left2 & Middle2 & Right2

    End Sub

    ''' <summary>
    ''' One box per character, so "x=3" gives three boxes. Answers over 10 characters get a single
    ''' box, the dots and the length, such as "□…12文字".
    ''' </summary>
    Private Function Asterisk(ByVal Ltrs As String) As String
        Dim L As Integer = Ltrs.Length
        Dim Ast As String = ""
        If L > 10 Then
            Ast = "□" & DotLine & L.ToString & "文字"
        Else
            For i As Integer = 1 To L
                Ast &= "□"
            Next
        End If
        Return Ast
    End Function

    ''' <summary>
    ''' Answer length minus typed length. For answer "x=3" with "x" typed it shows "(残り2文字)", and it
    ''' can go negative.
    ''' </summary>
    Private Sub RemainNmbr()
        Dim N As Integer = RightAns(Odr).Length - TxtMyAns.Text.Length
        Dim S As String = "(残り" & N & "文字)"
        LblRemain.ForeColor = Color.Gray
        LblRemain.Text = S
    End Sub

    Private Sub TxtEq2_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtEq2.PreviewKeyDown
        If TxtEq1.Text <> "" And TxtEq2.Text <> "" Then
            If e.KeyCode = Keys.F1 Then
                TxtEq1.SelectionStart = 0 : TxtEq2.SelectionStart = 0
                Main()
                ' Main clears Err when it starts and sets it on any rejection, which has already
                ' reset the form.
                If Err Then : Err = False : Initialize() : Exit Sub

                End If
                Dim n As Integer = 2
                ' Lays out the whole solution at once. A plain step uses one entry; its answer
                ' goes on the following line, with Append. An "01" entry takes three: n and n+1
                ' are aligned and stacked, and n+2 is the result under the bar. The loop stops at
                ' the "end" entry, which EndHandling shows.
                Do While RightAns(n) <> "end"
                    If Msg(n).Substring(0, 2) <> "01" And Msg(n).Substring(0, 2) <> "02" And Msg(n) <> "03" Then
                        '右辺が不定・不能の場合
                        If RightAns(n) = "" Then : Process.Add(Msg(n)) : Else
                            Process.Add(Msg(n) & vbCr & Space(LMgn) & RightAns(n) & Append(n))
                            End If
                        n += 1
                    Else
                        If Msg(n).Substring(0, 2) = "01" Then
                            Dim R1 As String = RightAns(n)
                            Dim R2 As String = RightAns(n + 1)
                            Arrange(R1, R2)
                            Process.Add(Space(LMgn + 2) & R1)
                            Process.Add(EqAlign & AddOrSub & RightParenthesis & R2)
                            Dim CalcL As String = CalcLine(R1, R2)
                            Process.Add("%" & Space(LMgn) & CalcL)
                            Process.Add("%" & EqAlign & RightAns(n + 2) & Append(n + 2))
                            n += 3
                        End If

                    End If

                Loop
                TxtEq1.Enabled = False : TxtEq2.Enabled = False
                BtnStart.Enabled = False
                EndHandling(n)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Moves TxtEq1's caret to the start, so a long first equation shows its beginning.
    ''' </summary>
    Private Sub TxtEq2_GotFocus(sender As Object, e As EventArgs) Handles TxtEq2.GotFocus
        TxtEq1.SelectionStart = 0
    End Sub

    ''' <summary>
    ''' Only the listed characters and Backspace get through; uppercase letters, spaces and other
    ''' keys are swallowed.
    ''' </summary>
    Private Sub TxtEq_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtEq1.KeyPress, TxtEq2.KeyPress

        Dim txt As TextBox = DirectCast(sender, TextBox)
        ToolTip1.Hide(TxtEq1)
        Dim strt As String = e.KeyChar
        Select Case strt
            Case "x", "y", "0" To "9", "-", "+", "=", ")", ".", "/", ChrW(Keys.Back)
            ' Typing "(" first inserts ")" and steps the caret back onto it. The "(" is then
            ' inserted normally, leaving "()" with the caret between them.
            Case "("
                txt.SelectedText = ")"
                txt.SelectionStart -= 1
            Case Else
                e.Handled = True
        End Select
    End Sub

    '-------------------------------------------------------------------
    ' カーソルがTextBoxのframeにはいったとき、オーバーフロー表示する
    '-------------------------------------------------------------------
    Private Sub TxtEq_MouseEnter(sender As Object, e As EventArgs) Handles TxtEq1.MouseEnter, TxtEq2.MouseEnter

        ' Divides the hidden label's width by the text length to get pixels per character, then
        ' counts how many fit in the box. A 130-pixel label for 10 characters and a 200-pixel box
        ' give 15, so a 20-character equation gets a tooltip.
        Dim txt As TextBox = DirectCast(sender, TextBox)
        If txt.Text <> "" Then
            LblDummy.Text = txt.Text

            Dim PxM As Integer = CType(LblDummy.Width / LblDummy.Text.Length, Integer)
            Dim TM As Integer = CInt(txt.Width / PxM)
            If txt.Text.Length > TM Then
                With ToolTip1
                    .InitialDelay = 500
                    .ReshowDelay = 100
                    .AutoPopDelay = 3000
                    .ShowAlways = True
                    .SetToolTip(txt, txt.Text)

                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter in the first box moves focus to the second.
    ''' </summary>
    Private Sub TxtEq1_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtEq1.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then TxtEq2.Select()
    End Sub

    Private Sub TxtEq2_TextChanged(sender As Object, e As EventArgs) Handles TxtEq2.TextChanged
        Dim t As TextBox = DirectCast(sender, TextBox)

        ' Only the second box is checked here; BtnStart_Click makes sure both are filled.
        ' AcceptButton lets Enter press Start.
        If t.Text.Length > 1 Then
            ToolTip1.Hide(LblEq1)
            BtnStart.Enabled = True
            AcceptButton = BtnStart
        End If
    End Sub

    Private Sub TxtMyAns_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtMyAns.KeyPress

        Dim strt As String = eventArgs.KeyChar
        Select Case strt
            ' Same filter as the equation boxes, plus "*".
            Case "x", "y", "0" To "9", "-", "+", "=", ")", ".", "/", "*", ChrW(Keys.Back)
            Case "("
                TxtMyAns.SelectedText = ")"
                TxtMyAns.SelectionStart -= 1
            Case Else
                eventArgs.Handled = True
        End Select

    End Sub

    Private Sub TxtMyAns_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles TxtMyAns.PreviewKeyDown
        ' Ctrl+T skips the current step through BtnThrough.
        If (e.Modifiers And Keys.Control) = Keys.Control And e.KeyCode = Keys.T Then
            BtnThrough.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The remaining-count label shows only while the answer box has focus, and is refreshed on
    ''' focus and after every key release.
    ''' </summary>
    Private Sub TxtMyAns_LostFocus(sender As Object, e As EventArgs) Handles TxtMyAns.LostFocus
        LblRemain.Text = ""

    End Sub

    Private Sub TxtMyAns_GotFocus(sender As Object, e As EventArgs) Handles TxtMyAns.GotFocus
        RemainNmbr()
    End Sub

    Private Sub TxtMyAns_KeyUp(sender As Object, e As KeyEventArgs) Handles TxtMyAns.KeyUp
        RemainNmbr()
    End Sub

    '-----------------------------------------------
    ' メニュー項目

    Private Sub もう一度AToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles もう一度AToolStripMenuItem.Click
        ' Resets the input state only; the current question and step counters are kept.
        Initialize()
    End Sub

    Private Sub 閉じるCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 閉じるCToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The help page is opened through the shell, so the system's handler for .html files is used.
    ''' </summary>
    Private Sub 操作説明MToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 操作説明MToolStripMenuItem.Click
        Dim Path As String = Application.StartupPath & "\Parts\index.html"
        System.Diagnostics.Process.Start(Path)
    End Sub

    Private Sub バージョン情報ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles バージョン情報ToolStripMenuItem.Click
        Dim ab As AboutBox1 = AboutBox1
        ab.ShowDialog(Me)
        ab.Dispose()
    End Sub

    ''' <summary>
    ''' The bar is three characters longer than the longer row: two 7-character rows give 10 CalcBar
    ''' characters.
    ''' </summary>
    Private Function CalcLine(ByVal N1 As String, ByVal N2 As String) As String
        Dim n As Integer = Math.Max(N1.Length, N2.Length)

        Dim S As String = ""
        For i As Integer = 1 To n + 3
            S &= CalcBar
        Next
        Return S
    End Function

    ''' <summary>
    ''' Saves the window position for Skin to restore. It then closes the window titled
    ''' "SoftwareKeyboard", killing that process if the close request can't be sent. Finally it
    ''' shows FormChoice and closes an open question sheet.
    ''' </summary>
    Private Sub FormMain_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        My.Settings.Left = Me.Left
        My.Settings.Top = Me.Top
        Dim myPro As System.Diagnostics.Process = Nothing
        For Each myPros As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses()
            If myPros.MainWindowTitle = "SoftwareKeyboard" Then
                myPro = myPros
                Exit For
            End If
        Next
        If myPro IsNot Nothing Then
            If myPro.CloseMainWindow = False Then
                myPro.Kill()
            End If
        End If

        Dim Fc As FormChoice = FormChoice
        If Not Fc.Visible Then Fc.Show()     ' 表示されていればOK
        Dim Sh As FormSimulSheet = FormSimulSheet
        If Sh.Visible Then Sh.Close()

    End Sub

    Private Sub FormMain_Move(sender As Object, e As EventArgs) Handles Me.Move
        ToolTip1.Hide(LblEq1)
    End Sub

    Private Sub TxtEq1_GotFocus(sender As Object, e As EventArgs) Handles TxtEq1.GotFocus
        If Course = "Challenge" Then
            ToolTip1.Show("ここに解きたい連立方程式を入力します。", LblEq1, 0, 0)
        End If
    End Sub


    ''' <summary>
    ''' Places the tip just below the answer box. An empty answer asks for input; otherwise it
    ''' repeats the wrong answer.
    ''' </summary>
    Private Sub WrongAnswerShow(ByVal Message As String)

        Dim pnt As New Point(0, 0 + TxtMyAns.Height)
        Dim Cmt As String
        If Message = "" Then
            Cmt = "式を入れてください。"
        Else : Cmt = Message & "　は、まちがいです。"
        End If

        ' OwnerDraw is never turned off again, so from here on every ToolTip1 tip, the
        ' equation-box ones included, is drawn by ToolTip1_Draw.
        ToolTip1.OwnerDraw = True : ToolTip1.Show(Cmt, TxtMyAns, pnt)

    End Sub

    Private Sub ToolTip1_Draw(sender As Object, e As System.Windows.Forms.DrawToolTipEventArgs) Handles ToolTip1.Draw

        e.DrawBackground()
        ToolTip1.BackColor = Color.AliceBlue
        ToolTip1.ForeColor = Color.Red
        e.DrawText()

    End Sub

    ''' <summary>
    ''' Passes the form's right edge and top as an "X,Y" argument; Left 100, Width 700 and Top 50
    ''' give "800,50".
    ''' </summary>
    Private Sub ソフトウェアキーボードKToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ソフトウェアキーボードKToolStripMenuItem.Click
        Dim X As Integer = Left + Width
        Dim Y As Integer = Top
        Dim Parameters As String = X & "," & Y

        Dim Path As String = Application.StartupPath & "\Parts\SKSimul.exe"
        System.Diagnostics.Process.Start(Path, Parameters)
    End Sub

    ''' <summary>
    ''' Reads the sheet file line by line and drops empty lines. More than 20 questions is refused;
    ''' otherwise the list is handed to FormSimulSheet through Fm. SetQuestion disables this menu
    ''' item.
    ''' </summary>
    Private Sub 問題シートPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 問題シートPToolStripMenuItem.Click
        Dim ReadData As New List(Of String)
        Dim SimulPath As String = Application.StartupPath & "\Parts\SimulSheet.txt"
        If File.Exists(SimulPath) = True Then
            Dim SR As New StreamReader(Application.StartupPath & "\Parts\SimulSheet.txt")
            Do Until SR.EndOfStream
                ReadData.Add(SR.ReadLine())
            Loop
            SR.Close()
            'Null値を削除
            ReadData.RemoveAll(Function(s) (s = ""))
            If ReadData.Count > 20 Then
                Dim Msg1 As String = "問題数が20問を超えています。"
                MessageBox.Show(Me, Msg1, "確認",
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim Sh As FormSimulSheet = FormSimulSheet
                Sh.Fm = ReadData
                Sh.Show()
            End If
        Else
            Dim Msg2 As String = "問題シートが見つかりません。"
            MessageBox.Show(Me, Msg2, "確認",
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Editing the answer hides the wrong-answer tip at once.
    ''' </summary>
    Private Sub TxtMyAns_TextChanged(sender As Object, e As EventArgs) Handles TxtMyAns.TextChanged
        ToolTip1.Hide(TxtMyAns)
    End Sub

End Class
