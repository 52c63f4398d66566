' Batch-checks the simultaneous-equation solver against a CSV of test cases and shows the results
' in a grid. Button1_Click reads the file that sits beside the executable and validates both
' equations of each case with IsOKAsFormula. Valid pairs are solved with SimulEq, and the last
' line of its messages is compared with the expected answer. Each CSV line becomes one DataTable
' row, and the table is bound to DataGridView1 after the loop.
Imports System.IO
Imports System.Text

Public Class Form2

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Const filepath As String = "連立方程式指南一括検証.csv"
        ' The CSV must be UTF-8 and must be in the application's startup folder.
        Dim reader = New StreamReader(Application.StartupPath & "\" & filepath, Encoding.UTF8)
        Dim allLines As List(Of String) = New List(Of String)
        Dim line As String
        While Not (reader.EndOfStream)
            line = reader.ReadLine
            allLines.Add(line)
        End While
        reader.Close()
        ' The first line is a header row and is dropped.
        allLines.RemoveAt(0)

        Dim fm_left As New List(Of String)
        Dim fm_right As New List(Of String)
        Dim ans As New List(Of String)
        For Each line In allLines
            ' Each line needs at least three comma-separated fields: first equation, second
            ' equation and expected answer. Any later fields are ignored.
            Dim words = line.Split(",")
            fm_left.Add(words(0))
            fm_right.Add(words(1))
            ans.Add(words(2))
        Next

        DataGridView1.ReadOnly = True
        Dim table As New DataTable

        'カラムの追加
        table.Columns.Add("第１式")
        table.Columns.Add("第２式")
        table.Columns.Add("数式判定")
        table.Columns.Add("エラー無し")
        table.Columns.Add("計算した解")
        table.Columns.Add("正しい解")
        table.Columns.Add("正誤")

        Dim line_index As Integer = 0
        Dim max_msg_index As Integer = 0
        ' line_index keeps fm_right and ans aligned with the current fm_left item.
        For Each fm In fm_left


            Dim dr As DataRow = table.NewRow()
            dr(0) = fm
            dr(1) = fm_right(line_index)

            Dim check = New IsOKAsFormula(fm)
            Dim ans1 = check.ResultIsCorrect
            check = New IsOKAsFormula(fm_right(line_index))
            Dim ans2 = check.ResultIsCorrect


            If (ans1 = True AndAlso ans2 = True) Then
                dr(2) = "○"
                Try
                    Dim solution = New SimulEq(fm, fm_right(line_index))
                    dr(3) = "○"
                    Dim msgs = solution.ResultMsg
                    ' Records the longest message array seen, which is shown in Label1 at the end.
                    If msgs.Length > max_msg_index Then
                        max_msg_index = msgs.Length
                    End If
                    Dim s As String = msgs(msgs.Length - 1)
                    s = s.Replace("答　", "")
                    s = s.Replace(",", " & ")
                    If s.Contains("不定") Then
                        s = "不定"
                    ElseIf s.Contains("不能") Then
                        s = "不能"
                    End If
                    dr(4) = s
                    dr(5) = ans.Item(line_index)
                    If CStr(dr(4)) = ans.Item(line_index) Then
                        dr(6) = "○"
                    Else
                        dr(6) = "✕"
                    End If

                Catch ex As Exception
                    ' A SimulEq exception marks only the no-error column, blanks the computed
                    ' answer and leaves the correct-answer and judgement columns empty.
                    dr(3) = "✕"
                    dr(4) = ""
                End Try

            Else
                dr(2) = "✕"
                dr(5) = ans.Item(line_index)
            End If
            table.Rows.Add(dr)
            line_index = line_index + 1
        Next


        DataGridView1.DataSource = table
        'Origin用に行項目に番号を割り当て
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows.Item(i).HeaderCell.Value = (i + 1).ToString()
        Next
        DataGridView1.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)
        Label1.Text = "配列の最大の長さ " & max_msg_index.ToString()

    End Sub
End Class
