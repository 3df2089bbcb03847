Imports System.Reflection

''' <summary>
''' Runs every public method marked &lt;Fact&gt; in this assembly, one class instance per test, on an STA
''' thread as the forms need, and ends with the line "N passed, N failed". The exit code is the number failed.
''' </summary>
Public Module TestRunner

    Public Function Main(ByVal args As String()) As Integer
        Dim NPassed, NFailed As Integer
        Dim worker As New Threading.Thread(
            Sub()
                For Each typ In GetType(TestRunner).Assembly.GetTypes().OrderBy(Function(t) t.FullName)
                    For Each meth In typ.GetMethods().Where(Function(m) m.GetCustomAttributes(GetType(FactAttribute), True).Length > 0).OrderBy(Function(m) m.Name)
                        Dim strName As String = typ.Name & "." & meth.Name
                        If args.Length > 0 AndAlso Not strName.Contains(args(0)) Then Continue For
                        Try
                            meth.Invoke(If(meth.IsStatic, Nothing, Activator.CreateInstance(typ)), Nothing)
                            NPassed += 1
                            Console.WriteLine("PASS " & strName)
                        Catch ex As TargetInvocationException
                            NFailed += 1
                            Console.WriteLine("FAIL " & strName & ": " & ex.InnerException.ToString())
                        End Try
                    Next
                Next
            End Sub)
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        worker.Join()
        Console.WriteLine(NPassed & " passed, " & NFailed & " failed")
        Return NFailed
    End Function

End Module
