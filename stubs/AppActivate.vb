' スタンドイン: Microsoft.VisualBasic.Interaction.AppActivate の代わり（Mono 用）。
' Mono の AppActivate は MainWindowTitle でプロセスを探すが、Mono では MainWindowTitle が空なので
' 常に ArgumentException になり、Form1_Shown でソフトウェアキーボードが終了してしまう。
' ここでは xdotool にそのタイトルの X ウィンドウをアクティブにさせ、見つからなければ何もしない。
Public Module AppActivateStandIn

    Public Sub AppActivate(ByVal Title As String)
        Try
            Process.Start("xdotool", "search --name ""^" & Title & "$"" windowactivate")
        Catch ex As ComponentModel.Win32Exception
            ' xdotool がなければ何もしない
        End Try
    End Sub

End Module
