''' <summary>
''' Lays out the choice form with fixed control positions on load, sizes it from the prompt label
''' and OK button, and checks RBChallenge when nothing else is checked. Each of the five radio
''' buttons is highlighted while the mouse is over it. Clicking OK records the checked button's name
''' without "RB" in Course, hides this form and shows FormMain.
''' </summary>
Public Class FormChoice

    ''' <summary>
    ''' Set only in BtnOK_Click, so it stays Nothing until OK is clicked; for example,
    ''' "RBSubstitute" becomes "Substitute".
    ''' </summary>
    Public Course As String

    Private Sub FormChoice_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' フォームの設定
        Me.Text = "連立方程式指南"
        LblPrompt.Location = New Point(10, 13)
        Dim FlgCheck As Boolean
        BtnOK.Location = New Point(324, 339)
        Label4.Location = New Point(59, 346)
        Label3.Location = New Point(59, 301)
        Label2.Location = New Point(59, 256)
        Label1.Location = New Point(59, 211)
        LblPrompt.Location = New Point(10, 13)
        LblChaComment.Location = New Point(29, 122)
        RBSubstitute.Location = New Point(34, 321)
        RBAddSubAdvanced.Location = New Point(34, 276)
        RBAddSubStandard.Location = New Point(34, 231)
        RBAddSubBasic.Location = New Point(34, 186)
        LblOmakase.Location = New Point(8, 160)
        RBChallenge.Location = New Point(11, 90)
        ' The width is the prompt label plus a 10-pixel margin on each side. The height ends 10
        ' pixels below the OK button's bottom edge, which starts at Y 339.
        Me.ClientSize = New System.Drawing.Size(10 + LblPrompt.Size.Width + 10, BtnOK.Location.Y + BtnOK.Height + 10)
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle   ' 境界線の種類
        Me.MinimizeBox = False       ' 最小化ボタンは無効
        Me.MaximizeBox = False       ' 最大化ボタンは無効

        Me.AcceptButton = BtnOK               ' Enterキーでボタンを押したことになる

        AddHandler RBChallenge.MouseEnter, AddressOf RB_MouseEnter
        AddHandler RBChallenge.MouseLeave, AddressOf RB_MouseLeave
        AddHandler RBAddSubBasic.MouseEnter, AddressOf RB_MouseEnter
        AddHandler RBAddSubBasic.MouseLeave, AddressOf RB_MouseLeave
        AddHandler RBAddSubStandard.MouseEnter, AddressOf RB_MouseEnter
        AddHandler RBAddSubStandard.MouseLeave, AddressOf RB_MouseLeave
        AddHandler RBAddSubAdvanced.MouseEnter, AddressOf RB_MouseEnter
        AddHandler RBAddSubAdvanced.MouseLeave, AddressOf RB_MouseLeave
        AddHandler RBSubstitute.MouseEnter, AddressOf RB_MouseEnter
        AddHandler RBSubstitute.MouseLeave, AddressOf RB_MouseLeave

        ' すべてのラジオボタンをチェックする
        For Each RB As Control In Me.Controls
            If TypeOf RB Is RadioButton Then
                Dim RB1 As RadioButton = DirectCast(RB, RadioButton)
                If RB1.Checked Then
                    FlgCheck = True
                End If
            End If
        Next

        ' When no button was checked at design time, RBChallenge becomes the default so OK has a
        ' selection to read.
        If FlgCheck = False Then
            RBChallenge.Checked = True
        End If
    End Sub

    Private Sub RB_MouseEnter(sender As Object, e As System.EventArgs)
        Dim RB = DirectCast(sender, Windows.Forms.RadioButton)
        RB.Cursor = Cursors.Hand                        ' カーソルを手マークに設定
        RB.ForeColor = Color.Blue                       ' テキストの色を設定
        ' The bold font is built from the current font. MouseLeave undoes the color and bold
        ' style, but the hand cursor stays set.
        RB.Font = New Font(RB.Font, FontStyle.Bold)     ' ソース文字を太字に設定
    End Sub

    Private Sub RB_MouseLeave(sender As Object, e As System.EventArgs)
        Dim RB = DirectCast(sender, Windows.Forms.RadioButton)
        RB.ForeColor = SystemColors.ControlText
        RB.Font = New Font(RB.Font, FontStyle.Regular)
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        ' すべてのラジオボタンをチェックする
        For Each RB As Control In Me.Controls
            If TypeOf RB Is RadioButton Then
                Dim RB1 As RadioButton = DirectCast(RB, RadioButton)
                If RB1.Checked Then
                    ' Radio buttons that share the form as their container exclude one another, so
                    ' normally one name matches. If more than one were checked, the last one in
                    ' Controls order would win.
                    Course = RB1.Name.Replace("RB", "")
                End If
            End If
        Next
        ' Hide keeps this form instance, and its Course value, alive instead of disposing it.
        Me.Hide()
        FormMain.Show()
    End Sub

End Class
