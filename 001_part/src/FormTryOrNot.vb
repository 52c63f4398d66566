''' <summary>
''' A small fixed-size confirmation dialog with Yes and No buttons. Each button closes it, and the
''' caller reads which one was pressed from the dialog result.
''' </summary>
Public Class FormTryOrNot
    Private Sub FormTryOrNot_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        Me.ControlBox = False
        Me.Text = "確認"
        Me.Size = New Size(195, 120)

        ' With these set, ShowDialog returns Yes or No depending on the button clicked.
        BtnYes.DialogResult = Windows.Forms.DialogResult.Yes
        BtnNo.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub BtnYes_Click(sender As Object, e As EventArgs) Handles BtnYes.Click
        Me.Close()
    End Sub

    Private Sub BtnNo_Click(sender As Object, e As EventArgs) Handles BtnNo.Click
        Me.Close()
    End Sub
End Class
