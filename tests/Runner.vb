''' <summary>
''' Runs every method marked &lt;Test&gt; on this one STA thread, as NUnitLite would, and ends with
''' the line "N passed, N failed". An argument runs only the tests whose name contains it.
''' </summary>
Module Runner

    <STAThread>
    Function Main(ByVal Args() As String) As Integer
        Dim Passed, Failed As Integer
        For Each T As Type In GetType(Runner).Assembly.GetTypes()
            For Each M In T.GetMethods().Where(Function(X) X.IsDefined(GetType(TestAttribute), False))
                If Args.Length > 0 AndAlso Not M.Name.Contains(Args(0)) Then Continue For
                Try
                    M.Invoke(Activator.CreateInstance(T), Nothing)
                    Passed += 1
                    Console.WriteLine("passed " & T.Name & "." & M.Name)
                Catch ex As Reflection.TargetInvocationException
                    Failed += 1
                    Console.WriteLine("FAILED " & T.Name & "." & M.Name & ": " & ex.InnerException.ToString())
                Finally
                    For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                        F.Dispose()
                    Next
                End Try
            Next
        Next
        Console.WriteLine(Passed & " passed, " & Failed & " failed")
        Return If(Failed = 0 AndAlso Passed > 0, 0, 1)
    End Function

End Module
