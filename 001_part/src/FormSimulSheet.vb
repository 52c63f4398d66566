''' <summary>
''' Lists each string in Fm as a clickable label beside FormMain, and clicking a label fills
''' FormMain's two equation boxes with the text on either side of its comma. Fm must be set before
''' the form is shown, because the Shown handler builds one label per entry.
''' </summary>
Public Class FormSimulSheet
    Public Fm As List(Of String)
    Private Sub FormSimulSheet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Left = FormMain.Left + FormMain.Width
        Me.Top = FormMain.Top
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Text = "問題シート"
    End Sub
    Private Sub lbl_Click(sender As Object, e As EventArgs)
        With FormMain
            .Select()
            If .TxtEq1.Enabled AndAlso .TxtEq2.Enabled Then
                Dim s As String = CType(sender, Label).Text
                ' Label text must contain a comma, or a(1) does not exist.
                Dim a As String() = s.Split(","c)
                ' Full-width minus signs are turned back into ASCII hyphens, reversing the swap
                ' made when the labels were filled.
                .TxtEq1.Text = Trim(a(0).Replace("－", "-"))
                .TxtEq2.Text = Trim(a(1).Replace("－", "-"))
                .TxtEq2.Select()
                .TxtEq2.SelectionStart = .TxtEq2.Text.Length
            End If
        End With
    End Sub

    Private Sub FormSimulSheet_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim lbl(Fm.Count - 1) As Label
        For i As Integer = 0 To lbl.Length - 1
            lbl(i) = New Label()
            Me.Controls.Add(lbl(i))
            lbl(i).Font = New Font("メイリオ", Me.Font.Size)
            lbl(i).AutoSize = True
        Next
        Dim xOffset As Integer = 15
        Dim yOffset As Integer = 15
        Dim w As Integer = 0
        Dim h As Integer = 0
        Dim x As Integer = xOffset
        Dim y As Integer = yOffset
        Dim l As Integer = 0
        For idx As Integer = 0 To Fm.Count - 1
            Dim eq As String = Fm(idx)
            lbl(idx).Text = eq.Replace("-", "－")
            lbl(idx).Location = New Point(x, y)
            If lbl(idx).Width > l Then l = lbl(idx).Width
            If lbl(idx).Location.X + lbl(idx).Width > w Then w = lbl(idx).Location.X + lbl(idx).Width
            If lbl(idx).Location.Y + lbl(idx).Height > h Then h = lbl(idx).Location.Y + lbl(idx).Height
            ' After the tenth label (idx 9), layout restarts at the top 70 px right of the widest
            ' label so far, e.g. widest 120 gives x = 190.
            If idx = 9 Then
                y = yOffset
                x = l + 70
            Else
                y += 30
            End If
        Next
        ' The client area pads the furthest label edges by the margin on each side.
        Me.ClientSize = New Size(xOffset * 2 + w, yOffset * 2 + h)

        For Each lblo In lbl
            AddHandler lblo.Click, AddressOf Me.lbl_Click
        Next

    End Sub
End Class
