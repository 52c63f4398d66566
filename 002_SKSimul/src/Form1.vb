''' <summary>
''' Serves as an on-screen keyboard: the form shows without taking activation, places itself at
''' coordinates given on the command line and stays on top. Each button click brings the window
''' titled in windowName to the front and sends it the keystrokes for that button's text. Load must
''' run before any click, because it attaches the shared Btn_Click handler to the buttons.
''' </summary>
Public Class Form1

    Const WS_EX_NOACTIVATE As Integer = &H8000000

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim Params = MyBase.CreateParams
            If Not DesignMode Then
                ' デザイン時でないなら	
                Params.ExStyle = Params.ExStyle Or WS_EX_NOACTIVATE
            End If
            Return Params
        End Get
    End Property

    Private Sub SoftwareKey_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'フォームの本来の位置へ戻す
        Dim args() As String = System.Environment.GetCommandLineArgs()
        ' args(1) must be "left,top", so "100,200" gives Left 100 and Top 200; a missing or
        ' non-numeric value throws.
        Dim position() As String = args(1).Split(","c)
        Me.Left = CInt(position(0))
        Me.Top = CInt(position(1))
        '各Buttonのクリックハンドラの設定
        For Each c As Button In Me.Controls
            AddHandler c.Click, AddressOf Btn_Click
        Next
        'フォームを最前面に移動
        Me.TopMost = True
    End Sub

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Dim windowName As String
        windowName = "連立方程式指南"
        AppActivate(windowName)
        Me.Select()
    End Sub

    Private Sub Btn_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' 「連立方程式」ウィンドウをアクティブにする
        Dim windowName As String
        windowName = "連立方程式指南"
        AppActivate(windowName)

        Dim btn As Button = DirectCast(sender, Button)
        Dim btntext As String = btn.Text


        ' クリックされたボタンから送信文字列を判断
        Select Case btntext
            ' These characters go through unchanged.
            Case "0" To "9", "x", "y", "=", "/", "."
            Case "(", ")"
                ' SendKeys treats parentheses and plus as special, so braces make it send them
                ' literally.
                btntext = "{" & btntext & "}"
            Case "－"
                btntext = "-"
            Case "＋"
                btntext = "{+}"
            Case "×"
                btntext = "*"
            Case "Del"
                btntext = "{DEL}"
            Case "BS"
                btntext = "{BACKSPACE}"
            Case "→"
                btntext = "{RIGHT}"
            Case "←"
                btntext = "{LEFT}"
            Case "End"
                btntext = "{END}"
            Case "⏎"
                btntext = "{ENTER}"
            Case "スルー"
                ' The caret stands for Ctrl, so this sends Ctrl+T.
                btntext = "^(T)"
        End Select

        SendKeys.Send(btntext)
    End Sub

End Class
