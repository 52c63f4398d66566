<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.バージョン情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.操作説明MToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.閉じるCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.もう一度AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblProcess = New System.Windows.Forms.Label()
        Me.LblEq1 = New System.Windows.Forms.Label()
        Me.LblEq2 = New System.Windows.Forms.Label()
        Me.TxtEq2 = New System.Windows.Forms.TextBox()
        Me.TxtEq1 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ソフトウェアキーボードKToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.問題シートPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblRemain = New System.Windows.Forms.Label()
        Me.BtnThrough = New System.Windows.Forms.Button()
        Me.LblAdvice = New System.Windows.Forms.Label()
        Me.LblDummy = New System.Windows.Forms.Label()
        Me.BtnJudge = New System.Windows.Forms.Button()
        Me.LblAns = New System.Windows.Forms.Label()
        Me.TxtMyAns = New System.Windows.Forms.TextBox()
        Me.BtnNext = New System.Windows.Forms.Button()
        Me.BtnStart = New System.Windows.Forms.Button()
        Me.PicProcess = New System.Windows.Forms.PictureBox()
        Me.VSBProcess = New System.Windows.Forms.VScrollBar()
        Me.PicAdvice = New System.Windows.Forms.PictureBox()
        Me.VSBAdvice = New System.Windows.Forms.VScrollBar()
        Me.HSBProcess = New System.Windows.Forms.HScrollBar()
        Me.LblCorner = New System.Windows.Forms.Label()
        Me.LblQNumber = New System.Windows.Forms.Label()
        Me.BtnNextEquation = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PicProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicAdvice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'バージョン情報ToolStripMenuItem
        '
        Me.バージョン情報ToolStripMenuItem.Name = "バージョン情報ToolStripMenuItem"
        Me.バージョン情報ToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.バージョン情報ToolStripMenuItem.Text = "バージョン情報 (&A)"
        '
        '操作説明MToolStripMenuItem
        '
        Me.操作説明MToolStripMenuItem.Name = "操作説明MToolStripMenuItem"
        Me.操作説明MToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.操作説明MToolStripMenuItem.Text = "操作説明(&M)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.操作説明MToolStripMenuItem, Me.バージョン情報ToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(65, 19)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        '閉じるCToolStripMenuItem
        '
        Me.閉じるCToolStripMenuItem.Name = "閉じるCToolStripMenuItem"
        Me.閉じるCToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.閉じるCToolStripMenuItem.Text = "閉じる(&C)"
        '
        'もう一度AToolStripMenuItem
        '
        Me.もう一度AToolStripMenuItem.Name = "もう一度AToolStripMenuItem"
        Me.もう一度AToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.もう一度AToolStripMenuItem.Text = "もう一度(&A)"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.もう一度AToolStripMenuItem, Me.閉じるCToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(67, 19)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'LblProcess
        '
        Me.LblProcess.AutoSize = True
        Me.LblProcess.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblProcess.Location = New System.Drawing.Point(12, 143)
        Me.LblProcess.Name = "LblProcess"
        Me.LblProcess.Size = New System.Drawing.Size(44, 18)
        Me.LblProcess.TabIndex = 273
        Me.LblProcess.Text = "解き方"
        '
        'LblEq1
        '
        Me.LblEq1.AutoSize = True
        Me.LblEq1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblEq1.Location = New System.Drawing.Point(12, 32)
        Me.LblEq1.Name = "LblEq1"
        Me.LblEq1.Size = New System.Drawing.Size(44, 18)
        Me.LblEq1.TabIndex = 271
        Me.LblEq1.Text = "第１式"
        '
        'LblEq2
        '
        Me.LblEq2.AutoSize = True
        Me.LblEq2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblEq2.Location = New System.Drawing.Point(12, 83)
        Me.LblEq2.Name = "LblEq2"
        Me.LblEq2.Size = New System.Drawing.Size(44, 18)
        Me.LblEq2.TabIndex = 272
        Me.LblEq2.Text = "第２式"
        '
        'TxtEq2
        '
        Me.TxtEq2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtEq2.Location = New System.Drawing.Point(12, 105)
        Me.TxtEq2.Name = "TxtEq2"
        Me.TxtEq2.Size = New System.Drawing.Size(222, 25)
        Me.TxtEq2.TabIndex = 266
        '
        'TxtEq1
        '
        Me.TxtEq1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtEq1.Location = New System.Drawing.Point(12, 52)
        Me.TxtEq1.Name = "TxtEq1"
        Me.TxtEq1.Size = New System.Drawing.Size(222, 25)
        Me.TxtEq1.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.ToolStripMenuItem1, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(7, 3, 0, 3)
        Me.MenuStrip1.Size = New System.Drawing.Size(614, 25)
        Me.MenuStrip1.TabIndex = 270
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ソフトウェアキーボードKToolStripMenuItem, Me.問題シートPToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(60, 19)
        Me.ToolStripMenuItem1.Text = "ツール(&T)"
        '
        'ソフトウェアキーボードKToolStripMenuItem
        '
        Me.ソフトウェアキーボードKToolStripMenuItem.Name = "ソフトウェアキーボードKToolStripMenuItem"
        Me.ソフトウェアキーボードKToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ソフトウェアキーボードKToolStripMenuItem.Text = "ソフトウェアキーボード(&K)"
        '
        '問題シートPToolStripMenuItem
        '
        Me.問題シートPToolStripMenuItem.Name = "問題シートPToolStripMenuItem"
        Me.問題シートPToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.問題シートPToolStripMenuItem.Text = "問題シート(&P)"
        '
        'LblRemain
        '
        Me.LblRemain.AutoSize = True
        Me.LblRemain.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblRemain.Location = New System.Drawing.Point(390, 389)
        Me.LblRemain.Name = "LblRemain"
        Me.LblRemain.Size = New System.Drawing.Size(66, 18)
        Me.LblRemain.TabIndex = 289
        Me.LblRemain.Text = "LbRemain"
        '
        'BtnThrough
        '
        Me.BtnThrough.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnThrough.Location = New System.Drawing.Point(416, 445)
        Me.BtnThrough.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnThrough.Name = "BtnThrough"
        Me.BtnThrough.Size = New System.Drawing.Size(70, 25)
        Me.BtnThrough.TabIndex = 288
        Me.BtnThrough.Text = "スルー(11)"
        Me.BtnThrough.UseVisualStyleBackColor = True
        '
        'LblAdvice
        '
        Me.LblAdvice.AutoSize = True
        Me.LblAdvice.Location = New System.Drawing.Point(317, 32)
        Me.LblAdvice.Name = "LblAdvice"
        Me.LblAdvice.Size = New System.Drawing.Size(68, 18)
        Me.LblAdvice.TabIndex = 281
        Me.LblAdvice.Text = "アドバイス"
        '
        'LblDummy
        '
        Me.LblDummy.AutoSize = True
        Me.LblDummy.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblDummy.Location = New System.Drawing.Point(416, 333)
        Me.LblDummy.Name = "LblDummy"
        Me.LblDummy.Size = New System.Drawing.Size(58, 12)
        Me.LblDummy.TabIndex = 287
        Me.LblDummy.Text = "LblDummy"
        '
        'BtnJudge
        '
        Me.BtnJudge.Location = New System.Drawing.Point(340, 444)
        Me.BtnJudge.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnJudge.Name = "BtnJudge"
        Me.BtnJudge.Size = New System.Drawing.Size(70, 25)
        Me.BtnJudge.TabIndex = 286
        Me.BtnJudge.Text = "解　答"
        Me.BtnJudge.UseVisualStyleBackColor = True
        '
        'LblAns
        '
        Me.LblAns.AutoSize = True
        Me.LblAns.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblAns.Location = New System.Drawing.Point(340, 389)
        Me.LblAns.Name = "LblAns"
        Me.LblAns.Size = New System.Drawing.Size(44, 18)
        Me.LblAns.TabIndex = 285
        Me.LblAns.Text = "解答欄"
        '
        'TxtMyAns
        '
        Me.TxtMyAns.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtMyAns.Location = New System.Drawing.Point(340, 411)
        Me.TxtMyAns.Name = "TxtMyAns"
        Me.TxtMyAns.Size = New System.Drawing.Size(222, 25)
        Me.TxtMyAns.TabIndex = 284
        '
        'BtnNext
        '
        Me.BtnNext.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNext.Location = New System.Drawing.Point(340, 360)
        Me.BtnNext.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(70, 25)
        Me.BtnNext.TabIndex = 282
        Me.BtnNext.Text = "次　へ"
        Me.BtnNext.UseVisualStyleBackColor = True
        '
        'BtnStart
        '
        Me.BtnStart.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnStart.Location = New System.Drawing.Point(340, 327)
        Me.BtnStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BtnStart.Name = "BtnStart"
        Me.BtnStart.Size = New System.Drawing.Size(70, 25)
        Me.BtnStart.TabIndex = 283
        Me.BtnStart.Text = "開　始"
        Me.BtnStart.UseVisualStyleBackColor = True
        '
        'PicProcess
        '
        Me.PicProcess.BackColor = System.Drawing.SystemColors.Window
        Me.PicProcess.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicProcess.Location = New System.Drawing.Point(12, 164)
        Me.PicProcess.Name = "PicProcess"
        Me.PicProcess.Size = New System.Drawing.Size(302, 329)
        Me.PicProcess.TabIndex = 291
        Me.PicProcess.TabStop = False
        '
        'VSBProcess
        '
        Me.VSBProcess.Location = New System.Drawing.Point(297, 164)
        Me.VSBProcess.Name = "VSBProcess"
        Me.VSBProcess.Size = New System.Drawing.Size(17, 80)
        Me.VSBProcess.TabIndex = 292
        '
        'PicAdvice
        '
        Me.PicAdvice.BackColor = System.Drawing.SystemColors.Window
        Me.PicAdvice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicAdvice.Location = New System.Drawing.Point(340, 53)
        Me.PicAdvice.Name = "PicAdvice"
        Me.PicAdvice.Size = New System.Drawing.Size(262, 255)
        Me.PicAdvice.TabIndex = 293
        Me.PicAdvice.TabStop = False
        '
        'VSBAdvice
        '
        Me.VSBAdvice.Location = New System.Drawing.Point(585, 53)
        Me.VSBAdvice.Name = "VSBAdvice"
        Me.VSBAdvice.Size = New System.Drawing.Size(17, 80)
        Me.VSBAdvice.TabIndex = 294
        '
        'HSBProcess
        '
        Me.HSBProcess.Location = New System.Drawing.Point(12, 476)
        Me.HSBProcess.Name = "HSBProcess"
        Me.HSBProcess.Size = New System.Drawing.Size(80, 17)
        Me.HSBProcess.TabIndex = 295
        '
        'LblCorner
        '
        Me.LblCorner.AutoSize = True
        Me.LblCorner.Location = New System.Drawing.Point(188, 360)
        Me.LblCorner.Name = "LblCorner"
        Me.LblCorner.Size = New System.Drawing.Size(64, 18)
        Me.LblCorner.TabIndex = 296
        Me.LblCorner.Text = "LblCorner"
        '
        'LblQNumber
        '
        Me.LblQNumber.AutoSize = True
        Me.LblQNumber.Location = New System.Drawing.Point(246, 143)
        Me.LblQNumber.Name = "LblQNumber"
        Me.LblQNumber.Size = New System.Drawing.Size(68, 18)
        Me.LblQNumber.TabIndex = 297
        Me.LblQNumber.Text = "…問中…問"
        '
        'BtnNextEquation
        '
        Me.BtnNextEquation.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNextEquation.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNextEquation.ForeColor = System.Drawing.Color.Blue
        Me.BtnNextEquation.Location = New System.Drawing.Point(524, 445)
        Me.BtnNextEquation.Name = "BtnNextEquation"
        Me.BtnNextEquation.Size = New System.Drawing.Size(78, 27)
        Me.BtnNextEquation.TabIndex = 298
        Me.BtnNextEquation.Text = "次の問題"
        Me.BtnNextEquation.UseVisualStyleBackColor = False
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 505)
        Me.Controls.Add(Me.BtnNextEquation)
        Me.Controls.Add(Me.LblQNumber)
        Me.Controls.Add(Me.LblCorner)
        Me.Controls.Add(Me.HSBProcess)
        Me.Controls.Add(Me.VSBAdvice)
        Me.Controls.Add(Me.PicAdvice)
        Me.Controls.Add(Me.VSBProcess)
        Me.Controls.Add(Me.PicProcess)
        Me.Controls.Add(Me.LblRemain)
        Me.Controls.Add(Me.BtnThrough)
        Me.Controls.Add(Me.LblAdvice)
        Me.Controls.Add(Me.LblDummy)
        Me.Controls.Add(Me.BtnJudge)
        Me.Controls.Add(Me.LblAns)
        Me.Controls.Add(Me.TxtMyAns)
        Me.Controls.Add(Me.BtnNext)
        Me.Controls.Add(Me.BtnStart)
        Me.Controls.Add(Me.LblProcess)
        Me.Controls.Add(Me.LblEq1)
        Me.Controls.Add(Me.LblEq2)
        Me.Controls.Add(Me.TxtEq2)
        Me.Controls.Add(Me.TxtEq1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormMain"
        Me.Text = "連立方程式指南"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PicProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAdvice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents バージョン情報ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 操作説明MToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 閉じるCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents もう一度AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblProcess As System.Windows.Forms.Label
    Friend WithEvents LblEq1 As System.Windows.Forms.Label
    Friend WithEvents LblEq2 As System.Windows.Forms.Label
    Friend WithEvents TxtEq2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtEq1 As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ソフトウェアキーボードKToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 問題シートPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblRemain As System.Windows.Forms.Label
    Friend WithEvents BtnThrough As System.Windows.Forms.Button
    Friend WithEvents LblAdvice As System.Windows.Forms.Label
    Friend WithEvents LblDummy As System.Windows.Forms.Label
    Friend WithEvents BtnJudge As System.Windows.Forms.Button
    Friend WithEvents LblAns As System.Windows.Forms.Label
    Friend WithEvents TxtMyAns As System.Windows.Forms.TextBox
    Friend WithEvents BtnNext As System.Windows.Forms.Button
    Friend WithEvents BtnStart As System.Windows.Forms.Button
    Friend WithEvents PicProcess As System.Windows.Forms.PictureBox
    Friend WithEvents VSBProcess As System.Windows.Forms.VScrollBar
    Friend WithEvents PicAdvice As System.Windows.Forms.PictureBox
    Friend WithEvents VSBAdvice As System.Windows.Forms.VScrollBar
    Friend WithEvents HSBProcess As System.Windows.Forms.HScrollBar
    Friend WithEvents LblCorner As System.Windows.Forms.Label
    Friend WithEvents LblQNumber As System.Windows.Forms.Label
    Friend WithEvents BtnNextEquation As System.Windows.Forms.Button

End Class
