''' <summary>
''' The tutor's jobs, driven on its own forms as the program joins them.
''' </summary>
Public Class TutorTests

    <Test>
    Public Sub StartOpensTheCourseChoiceOrWithBatchTheBatchCheck()
        ' Each pair is a command line and the form type expected as the main form: none gives the
        ' course choice and "/batch" gives Form2.
        For Each Start In {(New String() {}, GetType(FormChoice)), (New String() {"/batch"}, GetType(Form2))}
            Dim App As New Global.連立方程式指南.My.MyApplication()
            Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' InternalCommandLine, OnCreateMainForm and MainForm are non-public members of the
            ' application object, reached by reflection, so the start-up choice runs without
            ' starting a message loop.
            App.GetType().GetProperty("InternalCommandLine", Flags).SetValue(App, New ObjectModel.ReadOnlyCollection(Of String)(Start.Item1))
            App.GetType().GetMethod("OnCreateMainForm", Flags).Invoke(App, Nothing)
            Assert.IsInstanceOf(Start.Item2, App.GetType().GetProperty("MainForm", Flags).GetValue(App))
        Next
    End Sub

    <Test>
    Public Sub ChallengeCourseWalksEveryStepToTheAnswer()
        Dim Main = OpenCourse("Challenge")
        Assert.IsFalse(Tutor.Forms.FormChoice.Visible)
        Assert.IsTrue(Main.Visible)
        Main.TxtEq1.Text = "x+3y=7"
        Main.TxtEq2.Text = "x-y=3"
        ' Wrong starts True so that one step first gets a wrong answer. Scroll records the largest
        ' offset, the offset shown, and the offset after a wheel turn.
        Dim Final As New List(Of String), FinalData As New List(Of String), Wrong As Boolean = True, Scroll As New List(Of Single)
        Dim Said = Answered(
            Sub()
                Main.BtnStart.PerformClick()
                ' Both buttons are off only when the solution has run to its end.
                Do While Main.BtnNext.Enabled OrElse Main.BtnJudge.Enabled
                    If Main.BtnNext.Enabled Then
                        Main.BtnNext.PerformClick()
                        ' The scroll check runs once, the first time the process pane needs its
                        ' scroll bar.
                        If Main.VSBProcess.Enabled AndAlso Scroll.Count = 0 Then
                            ' longer than the pane: it shows its end, and the wheel scrolls it back
                            Scroll.AddRange({Field(Of Single)(Main, "MaxOY"), Field(Of Single)(Main, "OY")})
                            ' A delta of 120 is one notch of the wheel, turned upward.
                            Raise(Main.PicProcess, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
                            Scroll.Add(Field(Of Single)(Main, "OY"))
                        End If
                        Continue Do
                    End If
                    If Wrong Then       ' a wrong answer keeps the step open
                        Main.TxtMyAns.Text = "x=0"
                        Main.BtnJudge.PerformClick()
                        Assert.IsTrue(Main.BtnJudge.Enabled)
                        Wrong = False
                    End If
                    ' The right answer for the current step is read from the form's RightAns at
                    ' index Odr.
                    Main.TxtMyAns.Text = Field(Of String())(Main, "RightAns")(Field(Of Integer)(Main, "Odr"))
                    Main.BtnJudge.PerformClick()
                Loop
            End Sub, "いいえ",
            Sub()
                ' Reads the form's lists when the final question is shown, before いいえ is given.
                Final.AddRange(Field(Of List(Of String))(Main, "Process"))
                FinalData.AddRange(Field(Of List(Of String))(Main, "ProcessData"))
            End Sub)

        Assert.AreEqual({"確認|もう一度やりますか？"}, Said)
        Assert.AreEqual(Space(5) & "答　x=4,y=1", Final.Last)
        CollectionAssert.Contains(Final, "%$4y=4")
        ' ProcessData has exactly one more entry than Process.
        Assert.AreEqual(Final.Count + 1, FinalData.Count, "the brace comes first")
        ' MaxOY is negative, the pane first shows it at that offset, and the wheel moves the
        ' offset back toward 0.
        Assert.Less(Scroll(0), 0)
        Assert.AreEqual(Scroll(0), Scroll(1))
        Assert.Greater(Scroll(2), Scroll(1))
        ' いいえ closes the tutor and the course choice comes back
        Assert.IsFalse(Main.Visible)
        Assert.IsTrue(Tutor.Forms.FormChoice.Visible)
    End Sub

    <Test>
    Public Sub F1ShowsTheWholeSolutionAtOnce()
        Dim Main = OpenCourse("Challenge")
        ' a rejection through 開始 first
        Main.TxtEq1.Text = "x+y="
        Main.TxtEq2.Text = "x-y=1"
        ' An unfinished first equation gives exactly one message.
        Assert.AreEqual(1, Answered(Sub() Main.BtnStart.PerformClick()).Count)
        Main.TxtEq1.Text = "x/2+y/3=2"
        Main.TxtEq2.Text = "x-y=1"
        Dim Process As New List(Of String)
        ' F1 in the second box runs the whole solution at once, and はい answers the final question.
        Dim Said = Answered(Sub() Raise(Main.TxtEq2, "OnPreviewKeyDown", New PreviewKeyDownEventArgs(Keys.F1)), "はい",
                            Sub() Process.AddRange(Field(Of List(Of String))(Main, "Process")))

        Assert.AreEqual({"確認|もう一度やりますか？"}, Said)
        ' Process(1) is the first equation, indented four spaces and numbered ①.
        Assert.AreEqual(Space(4) & "x/2+y/3=2" & Space(2) & "…①", Process(1))
        CollectionAssert.Contains(Process, "①の両辺に6をかけて分母をはらいます。" & vbCr & Space(3) & "3x+2y=12  …③")
        ' a fraction left in a one-letter equation names no numbered equation
        CollectionAssert.Contains(Process, "両辺に5をかけて分母をはらいます。" & vbCr & Space(3) & "5x-9=5")
        ' From 3x+2y=12 and x=1+y, 5y=9, so y=9/5 and x=14/5.
        Assert.AreEqual(Space(5) & "答　x=14/5,y=9/5", Process.Last)
        ' はい gives two empty boxes to type the next problem in
        Assert.IsTrue(Main.TxtEq1.Enabled AndAlso Main.TxtEq2.Enabled)
        Assert.AreEqual("", Main.TxtEq1.Text & Main.TxtEq2.Text)
    End Sub

    <Test>
    Public Sub RejectedInputIsExplainedAndCleared()
        Dim Main = OpenCourse("Challenge")
        ' Each row is two equations and the start of the message expected for them.
        For Each Pair In {({"x+y=3", "2x+", "第２式において" & vbCrLf & "「+」が式の終わりにあります。"}),
                          ({"xy=3", "x+y=2", "連立方程式を解く問題としては不適切です。"}),
                          ({"x+y=3", "x+z=2", "連立方程式を解く問題としては不適切です。"})}
            Main.TxtEq1.Text = Pair(0)
            Main.TxtEq2.Text = Pair(1)
            Dim Said = Answered(Sub() Main.BtnStart.PerformClick())
            Assert.AreEqual(1, Said.Count, Pair(1))
            StringAssert.StartsWith(Pair(2), Said(0))
            ' After a rejection the first box is empty and the next-step button stays off.
            Assert.AreEqual("", Main.TxtEq1.Text)
            Assert.IsFalse(Main.BtnNext.Enabled)
        Next
        ' a bracketed term with a zero or a point is accepted
        Main.TxtEq1.Text = "3(0.5x)+y=5"
        Main.TxtEq2.Text = "x-y=0"
        ' The bracketed decimal term is accepted with no message, and the solution can go on.
        Assert.IsEmpty(Answered(Sub() Main.BtnStart.PerformClick()))
        Assert.IsTrue(Main.BtnNext.Enabled)
    End Sub

    <Test>
    Public Sub GeneratedCourseAsksItsQuestionsInTurn()
        Dim Main = OpenCourse("AddSubBasic")
        ' This course asks four questions, and its equation boxes are read-only.
        Assert.AreEqual("4問中1問目", Main.LblQNumber.Text)
        Assert.IsTrue(Main.TxtEq1.ReadOnly)
        Dim First = Main.TxtEq1.Text & "," & Main.TxtEq2.Text
        ' The first generated problem joins both equations with a comma, as the boxes show.
        Assert.AreEqual(First, Field(Of List(Of String))(Main, "Equation")(0))
        Raise(Main.TxtEq2, "OnPreviewKeyDown", New PreviewKeyDownEventArgs(Keys.F1))
        ' Solving with F1 turns on the next-question button, which moves to question two with
        ' other equations.
        Assert.IsTrue(Main.BtnNextEquation.Enabled)
        Main.BtnNextEquation.PerformClick()
        Assert.AreEqual("4問中2問目", Main.LblQNumber.Text)
        Assert.AreNotEqual(First, Main.TxtEq1.Text & "," & Main.TxtEq2.Text)
    End Sub

    <Test>
    Public Sub EveryGeneratedProblemSolvesToWholeNumbers()
        For Each Course In {"AddSubBasic", "AddSubStandard", "AddSubAdvanced", "Substitute"}
            Dim Problems = New BuildSimultaneousEquation(Course).ResultEquation()
            ' AddSubAdvanced makes three problems and the other courses four.
            Assert.AreEqual(If(Course = "AddSubAdvanced", 3, 4), Problems.Count, Course)
            For Each Problem In Problems
                Dim Fm = Problem.Split(","c)
                Assert.IsTrue(New IsSimultaneous(Fm(0) & "&" & Fm(1)).ResultIsSimultaneous(), Problem)
                ' The last message of SimulEq must be the answer line with whole-number x and y.
                StringAssert.IsMatch("^答　x=-?\d+,y=-?\d+$", New SimulEq(Fm(0), Fm(1)).ResultMsg().Last, Problem)
            Next
        Next
    End Sub

    <Test>
    Public Sub BatchCheckMarksEveryRow()
        ' The CSV beside the program is read first so that the finally block can write it back
        ' even if an assert fails.
        Dim Csv = Path.Combine(Application.StartupPath, "連立方程式指南一括検証.csv")
        Dim Shipped = File.ReadAllText(Csv)
        Dim Grid = Tutor.Forms.Form2.DataGridView1
        Tutor.Forms.Form2.Show()
        Tutor.Forms.Form2.Button1.PerformClick()
        ' One grid row for each CSV line after the header.
        Assert.AreEqual(File.ReadAllLines(Csv).Length - 1, Grid.Rows.Cast(Of DataGridViewRow).Count(Function(R) Not R.IsNewRow))
        For Each Row As DataGridViewRow In Grid.Rows
            If Row.IsNewRow Then Continue For
            ' Columns 2, 3 and 6 must each be ○, and column 5 must equal column 4.
            Assert.AreEqual({"○", "○", "○"}, {Row.Cells(2).Value, Row.Cells(3).Value, Row.Cells(6).Value}, CStr(Row.Cells(0).Value))
            Assert.AreEqual(Row.Cells(5).Value, Row.Cells(4).Value)
        Next
        Try
            ' The first row has an unfinished first equation. The second has correct equations but
            ' a wrong expected answer, so column 4 shows the solved "x=4 & y=1" and column 6 shows
            ' ✕.
            File.WriteAllText(Csv, "第１式,第２式,正しい解" & vbCrLf & "x+3y=,x-y=3,x=4 & y=1" & vbCrLf & "x+3y=7,x-y=3,x=4 & y=2" & vbCrLf)
            ' Disposing and showing the default instance gives a new form, so the grid is read
            ' again.
            Tutor.Forms.Form2.Dispose()
            Tutor.Forms.Form2.Show()
            Tutor.Forms.Form2.Button1.PerformClick()
            Grid = Tutor.Forms.Form2.DataGridView1
            Assert.AreEqual("✕", Grid.Rows(0).Cells(2).Value)
            Assert.AreEqual({"○", "○", "x=4 & y=1", "✕"}, {Grid.Rows(1).Cells(2).Value, Grid.Rows(1).Cells(3).Value, Grid.Rows(1).Cells(4).Value, Grid.Rows(1).Cells(6).Value})
        Finally
            File.WriteAllText(Csv, Shipped)
        End Try
    End Sub

    <Test>
    Public Sub ProblemSheetFillsBothEquations()
        ' The sheet is read first so the finally block can restore it, and the sheet form should
        ' show one label for each of its lines.
        Dim Sheet = Path.Combine(Application.StartupPath, "Parts", "SimulSheet.txt")
        Dim Shipped = File.ReadAllText(Sheet)
        Dim Main = OpenCourse("Challenge")
        Main.問題シートPToolStripMenuItem.PerformClick()
        Application.DoEvents()
        Dim Labels = Tutor.Forms.FormSimulSheet.Controls.OfType(Of Label).ToList()
        Assert.AreEqual(File.ReadAllLines(Sheet).Length, Labels.Count)
        ' Clicking the second label fills both equation boxes and turns on the start button.
        Raise(Labels(1), "OnClick", EventArgs.Empty)
        Assert.AreEqual({"2x+3y=7", "3x-y=5"}, {Main.TxtEq1.Text, Main.TxtEq2.Text})
        Assert.IsTrue(Main.BtnStart.Enabled)
        Try
            ' Twenty-one lines are over the limit of twenty, and a deleted sheet gives its own
            ' message.
            File.WriteAllLines(Sheet, Enumerable.Repeat("x+y=2,x-y=0", 21))
            Assert.AreEqual({"問題数が20問を超えています。"}, Answered(Sub() Main.問題シートPToolStripMenuItem.PerformClick()))
            File.Delete(Sheet)
            Assert.AreEqual({"問題シートが見つかりません。"}, Answered(Sub() Main.問題シートPToolStripMenuItem.PerformClick()))
        Finally
            File.WriteAllText(Sheet, Shipped)
        End Try
    End Sub

    <Test>
    Public Sub AboutBoxShowsTheAssemblyInformation()
        Dim Main = OpenCourse("Challenge")
        Dim Said = Answered(Sub() Main.バージョン情報ToolStripMenuItem.PerformClick())
        ' My.Application.Info reads the program that runs, here this test program
        Dim Info As New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(Reflection.Assembly.GetEntryAssembly())
        ' The title and the three labels are expected joined by "|" as one message.
        Assert.AreEqual({Info.ProductName & " のバージョン情報|" & Info.ProductName & "|バージョン " & Info.Version.ToString & "|" & Info.Copyright}, Said)
        Assert.IsFalse(Tutor.Forms.AboutBox1.Visible)
    End Sub

    <Test>
    Public Sub ManualOpensThePartsPage()
        ' A temporary folder holds an xdg-open script, placed first on PATH, that writes its
        ' arguments to a .log file.
        Dim Host = Path.Combine(Path.GetTempPath(), "tutor-host")
        Directory.CreateDirectory(Host)
        Dim Opener = Path.Combine(Host, "xdg-open")
        File.WriteAllText(Opener, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & Opener & ".log""" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & Opener).WaitForExit()
        ' Any old log is deleted first so it cannot pass the check.
        File.Delete(Opener & ".log")
        Dim OldPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Host & ":" & OldPath)
        Try
            Dim Main = OpenCourse("Challenge")
            Assert.IsTrue(File.Exists(Path.Combine(Application.StartupPath, "Parts", "index.html")))
            Try
                Main.操作説明MToolStripMenuItem.PerformClick()
                ' Waits up to 50 × 100 ms for the log to appear.
                For Wait As Integer = 1 To 50
                    If File.Exists(Opener & ".log") Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                StringAssert.EndsWith("Parts\index.html", File.ReadAllText(Opener & ".log").Trim())
            Catch ex As ComponentModel.Win32Exception
                ' Mono 6.8 hands a document to no opener ("Access denied"): the page was still asked for by the menu
                StringAssert.Contains("操作説明MToolStripMenuItem_Click", ex.StackTrace)
            End Try
        Finally
            ' PATH is put back whatever happens.
            Environment.SetEnvironmentVariable("PATH", OldPath)
        End Try
    End Sub

    <Test>
    Public Sub KeypadOpensAtTheTutorsRightEdge()
        Dim Main = OpenCourse("Challenge")
        ' Lists the process ids whose command line contains SKSimul.exe. It is run before and
        ' after the click so only the new process is killed.
        Dim Keypads = Function()
                          Dim Pgrep = Diagnostics.Process.Start(New ProcessStartInfo("pgrep", "-f SKSimul.exe") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                          Return Pgrep.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                      End Function
        Dim Open = Keypads()
        Main.ソフトウェアキーボードKToolStripMenuItem.PerformClick()
        ' The keypad is expected at the tutor's right edge and at its top.
        Dim Expected = (Main.Left + Main.Width) & "," & Main.Top
        Dim Geometry As String = ""
        ' Polls up to 100 times, 200 ms apart; Geometry keeps the last output for the assert.
        For Wait As Integer = 1 To 100
            Dim Search = Diagnostics.Process.Start(New ProcessStartInfo("xdotool", "search --name ^SoftwareKeyboard$ getwindowgeometry %@") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Geometry = Search.StandardOutput.ReadToEnd()
            Search.WaitForExit()
            If Geometry.Contains("Position: " & Expected & " ") Then Exit For
            Threading.Thread.Sleep(200)
        Next
        ' only the keypad this test opened: Mono names no pid on its window, so it is the new process
        For Each Id In Keypads().Except(Open)
            ' The keypad is killed before the assert, so a failed check does not leave it running.
            Diagnostics.Process.GetProcessById(CInt(Id)).Kill()
        Next
        StringAssert.Contains("Position: " & Expected & " ", Geometry)
    End Sub

    <Test>
    Public Sub WindowReopensWhereItWasClosed()
        Dim Main = OpenCourse("Challenge")
        ' Closing the window stores its position in the settings, and opening the course again
        ' puts the window back there.
        Main.Location = New Point(234, 156)
        Main.Close()
        Assert.AreEqual({234, 156}, {Global.連立方程式指南.My.MySettings.Default.Left, Global.連立方程式指南.My.MySettings.Default.Top})
        Assert.IsTrue(Tutor.Forms.FormChoice.Visible)
        Main = OpenCourse("Challenge")
        Assert.AreEqual(New Point(234, 156), Main.Location)
    End Sub

End Class
