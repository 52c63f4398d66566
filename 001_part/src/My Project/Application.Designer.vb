Namespace My

    ' 起動時の設定: FormChoice がメインフォーム。引数 /batch のときは一括検証の Form2。
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            If Me.CommandLineArgs.Contains("/batch") Then
                Me.MainForm = Global.連立方程式指南.Form2
            Else
                Me.MainForm = Global.連立方程式指南.FormChoice
            End If
        End Sub
    End Class
End Namespace
