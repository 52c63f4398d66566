''' <summary>
''' Drives the real forms as a user would: modal windows are answered by their button, and the
''' tutor's private state is read by name.
''' </summary>
Module Ui

    ''' <summary>
    ''' Runs Act; each modal window that opens meanwhile is answered by clicking the button whose
    ''' text is Answer (or closed), and what it said is returned: a message box's message, or the
    ''' window's title and the texts of its labels.
    ''' </summary>
    Function Answered(ByVal Act As Action, Optional ByVal Answer As String = "OK", Optional ByVal Look As Action = Nothing) As List(Of String)
        Dim Said As New List(Of String)
        Dim Watch As New Timer With {.Interval = 100}
        AddHandler Watch.Tick,
            Sub()
                For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Modal AndAlso X.Visible).ToList()
                    If Look IsNot Nothing Then Look()
                    Dim Message = F.GetType().GetProperty("UIAMessage", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Said.Add(If(Message IsNot Nothing, CStr(Message.GetValue(F)),
                                F.Text & "|" & String.Join("|", F.Controls.OfType(Of Label).Select(Function(L) L.Text))))
                    Dim B = F.Controls.OfType(Of Button).FirstOrDefault(Function(X) X.Text = Answer)
                    If B IsNot Nothing Then B.PerformClick() Else F.Close()
                Next
            End Sub
        Watch.Start()
        Try
            Act()
            Application.DoEvents()
        Finally
            Watch.Stop()
        End Try
        Return Said
    End Function

    Function Field(Of T)(ByVal Owner As Object, ByVal Name As String) As T
        Return CType(Owner.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Owner), T)
    End Function

    ''' <summary>
    ''' Raises an event of a control the way the control itself does, e.g. OnClick.
    ''' </summary>
    Sub Raise(ByVal Target As Control, ByVal Method As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    ''' <summary>
    ''' Chooses a course on the course choice and clicks OK, which opens the tutor's main window.
    ''' </summary>
    Function OpenCourse(ByVal Course As String) As FormMain
        Dim Choice = Tutor.Forms.FormChoice
        Choice.Show()
        Choice.Controls.OfType(Of RadioButton).Single(Function(R) R.Name = "RB" & Course).Checked = True
        Choice.BtnOK.PerformClick()
        Application.DoEvents()
        Return Tutor.Forms.FormMain
    End Function

End Module
