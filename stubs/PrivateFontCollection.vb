' スタンドイン: System.Drawing.Text.PrivateFontCollection の代わり（Mono と Debian の libgdiplus 用）。
' Pango を使う libgdiplus では、ファイルから読み込んだフォントファミリーに行間や高さが得られず、
' TextBox に設定すると Font.Height で FontFamilyNotFound になる。ここではファイルを読み込んで
' ファミリー名を調べ、その名前でインストールされているファミリーを返す（Parts\MathAppli.ttf の
' 代わりの IPAゴシックは fonts-ipafont-gothic でインストールされている）。
Public Class PrivateFontCollection
    Implements IDisposable

    Private Loaded As New Drawing.Text.PrivateFontCollection

    Public Sub AddFontFile(ByVal filename As String)
        Loaded.AddFontFile(filename)
    End Sub

    Public ReadOnly Property Families As FontFamily()
        Get
            Return Loaded.Families.Select(Function(F) New FontFamily(F.Name)).ToArray()
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Loaded.Dispose()
    End Sub

End Class
