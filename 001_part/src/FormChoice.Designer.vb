<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormChoice
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormChoice))
        Me.RBChallenge = New System.Windows.Forms.RadioButton()
        Me.LblOmakase = New System.Windows.Forms.Label()
        Me.RBAddSubBasic = New System.Windows.Forms.RadioButton()
        Me.RBAddSubStandard = New System.Windows.Forms.RadioButton()
        Me.RBAddSubAdvanced = New System.Windows.Forms.RadioButton()
        Me.RBSubstitute = New System.Windows.Forms.RadioButton()
        Me.LblChaComment = New System.Windows.Forms.Label()
        Me.LblPrompt = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'RBChallenge
        '
        Me.RBChallenge.AutoSize = True
        Me.RBChallenge.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RBChallenge.Location = New System.Drawing.Point(11, 90)
        Me.RBChallenge.Margin = New System.Windows.Forms.Padding(4)
        Me.RBChallenge.Name = "RBChallenge"
        Me.RBChallenge.Size = New System.Drawing.Size(156, 28)
        Me.RBChallenge.TabIndex = 22
        Me.RBChallenge.Text = "チャレンジコース"
        Me.RBChallenge.UseVisualStyleBackColor = True
        '
        'LblOmakase
        '
        Me.LblOmakase.AutoSize = True
        Me.LblOmakase.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOmakase.Location = New System.Drawing.Point(8, 160)
        Me.LblOmakase.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblOmakase.Name = "LblOmakase"
        Me.LblOmakase.Size = New System.Drawing.Size(122, 24)
        Me.LblOmakase.TabIndex = 24
        Me.LblOmakase.Text = "おまかせコース"
        '
        'RBAddSubBasic
        '
        Me.RBAddSubBasic.AutoSize = True
        Me.RBAddSubBasic.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RBAddSubBasic.Location = New System.Drawing.Point(34, 186)
        Me.RBAddSubBasic.Margin = New System.Windows.Forms.Padding(4)
        Me.RBAddSubBasic.Name = "RBAddSubBasic"
        Me.RBAddSubBasic.Size = New System.Drawing.Size(146, 22)
        Me.RBAddSubBasic.TabIndex = 27
        Me.RBAddSubBasic.Text = "①加減法　基本…４問"
        Me.RBAddSubBasic.UseVisualStyleBackColor = True
        '
        'RBAddSubStandard
        '
        Me.RBAddSubStandard.AutoSize = True
        Me.RBAddSubStandard.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RBAddSubStandard.Location = New System.Drawing.Point(34, 231)
        Me.RBAddSubStandard.Margin = New System.Windows.Forms.Padding(4)
        Me.RBAddSubStandard.Name = "RBAddSubStandard"
        Me.RBAddSubStandard.Size = New System.Drawing.Size(206, 22)
        Me.RBAddSubStandard.TabIndex = 28
        Me.RBAddSubStandard.Text = "②加減法、片方の式を変形…４問"
        Me.RBAddSubStandard.UseVisualStyleBackColor = True
        '
        'RBAddSubAdvanced
        '
        Me.RBAddSubAdvanced.AutoSize = True
        Me.RBAddSubAdvanced.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RBAddSubAdvanced.Location = New System.Drawing.Point(34, 276)
        Me.RBAddSubAdvanced.Margin = New System.Windows.Forms.Padding(4)
        Me.RBAddSubAdvanced.Name = "RBAddSubAdvanced"
        Me.RBAddSubAdvanced.Size = New System.Drawing.Size(206, 22)
        Me.RBAddSubAdvanced.TabIndex = 29
        Me.RBAddSubAdvanced.Text = "③加減法、両方の式を変形…３問"
        Me.RBAddSubAdvanced.UseVisualStyleBackColor = True
        '
        'RBSubstitute
        '
        Me.RBSubstitute.AutoSize = True
        Me.RBSubstitute.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RBSubstitute.Location = New System.Drawing.Point(34, 321)
        Me.RBSubstitute.Margin = New System.Windows.Forms.Padding(4)
        Me.RBSubstitute.Name = "RBSubstitute"
        Me.RBSubstitute.Size = New System.Drawing.Size(105, 22)
        Me.RBSubstitute.TabIndex = 30
        Me.RBSubstitute.Text = "④代入法…4問"
        Me.RBSubstitute.UseVisualStyleBackColor = True
        '
        'LblChaComment
        '
        Me.LblChaComment.AutoSize = True
        Me.LblChaComment.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblChaComment.Location = New System.Drawing.Point(29, 122)
        Me.LblChaComment.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblChaComment.Name = "LblChaComment"
        Me.LblChaComment.Size = New System.Drawing.Size(260, 36)
        Me.LblChaComment.TabIndex = 31
        Me.LblChaComment.Text = "教科書や問題集などに出ている問題を入力して" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "連立方程式を解く。"
        '
        'LblPrompt
        '
        Me.LblPrompt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblPrompt.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblPrompt.ForeColor = System.Drawing.Color.DarkGreen
        Me.LblPrompt.Location = New System.Drawing.Point(10, 13)
        Me.LblPrompt.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblPrompt.Name = "LblPrompt"
        Me.LblPrompt.Size = New System.Drawing.Size(380, 60)
        Me.LblPrompt.TabIndex = 32
        Me.LblPrompt.Text = "マウスを動かしてコースを選択してください。チャレンジコース、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "①加減法、基本　　　②加減法、片方の式を変形" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "③加減法、両方の式を変形　　　④代" &
    "入法　　　から選択します。　　　　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LblPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(59, 211)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 18)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "x+3y=7 , x-y=3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(59, 256)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 18)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "2x+3y=7 , 3x-y=5"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(59, 301)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 18)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "5x+2y=4 , 4x+3y=-1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(59, 346)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 18)
        Me.Label4.TabIndex = 36
        Me.Label4.Text = "2x-y=1 , y=3x-2"
        '
        'BtnOK
        '
        Me.BtnOK.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOK.Location = New System.Drawing.Point(324, 339)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(66, 25)
        Me.BtnOK.TabIndex = 37
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'FormChoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(403, 378)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblPrompt)
        Me.Controls.Add(Me.LblChaComment)
        Me.Controls.Add(Me.RBSubstitute)
        Me.Controls.Add(Me.RBAddSubAdvanced)
        Me.Controls.Add(Me.RBAddSubStandard)
        Me.Controls.Add(Me.RBAddSubBasic)
        Me.Controls.Add(Me.LblOmakase)
        Me.Controls.Add(Me.RBChallenge)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormChoice"
        Me.Text = "FormChoice"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RBChallenge As RadioButton
    Friend WithEvents LblOmakase As Label
    Friend WithEvents RBAddSubBasic As RadioButton
    Friend WithEvents RBAddSubStandard As RadioButton
    Friend WithEvents RBAddSubAdvanced As RadioButton
    Friend WithEvents RBSubstitute As RadioButton
    Friend WithEvents LblChaComment As Label
    Friend WithEvents LblPrompt As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents BtnOK As Button
End Class
