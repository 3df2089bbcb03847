Imports System.Reflection

''' <summary>
''' Runs every public method marked &lt;Fact&gt; in this assembly and ends with the line "N passed, N failed"; the exit
''' code is the number failed. Each test runs in a process of its own (mono TestRunner --one Class.Method), so that no
''' test's forms or shared state reach the next, and a test that hangs is stopped after five minutes and counted
''' failed. In its process the test runs on an STA thread, as the forms need, in a new instance of its class.
''' </summary>
Public Module TestRunner

    Public Function Main(ByVal args As String()) As Integer
        If args.Length = 2 AndAlso args(0) = "--one" Then Return RunOne(args(1))
        Dim NPassed, NFailed As Integer
        Dim strFilter As String = If(args.Length > 0, args(0), "")
        For Each meth In Facts().Where(Function(m) FullName(m).Contains(strFilter))
            Dim psi As New ProcessStartInfo("mono", """" & GetType(TestRunner).Assembly.Location & """ --one " & FullName(meth)) With {.UseShellExecute = False}
            Using p As Process = Process.Start(psi)
                If Not p.WaitForExit(300000) Then
                    p.Kill()
                    Console.WriteLine("FAIL " & FullName(meth) & ": did not end within five minutes")
                ElseIf p.ExitCode <> 0 AndAlso p.ExitCode <> 1 Then
                    Console.WriteLine("FAIL " & FullName(meth) & ": the test's process ended with code " & p.ExitCode)
                End If
                If p.HasExited AndAlso p.ExitCode = 0 Then NPassed += 1 Else NFailed += 1
            End Using
        Next
        Console.WriteLine(NPassed & " passed, " & NFailed & " failed")
        Return NFailed
    End Function

    Private Function Facts() As IEnumerable(Of MethodInfo)
        Return From typ In GetType(TestRunner).Assembly.GetTypes()
               From meth In typ.GetMethods()
               Where meth.GetCustomAttributes(GetType(FactAttribute), True).Length > 0
               Order By typ.FullName, meth.Name
               Select meth
    End Function

    Private Function FullName(ByVal meth As MethodInfo) As String
        Return meth.DeclaringType.Name & "." & meth.Name
    End Function

    Private Function RunOne(ByVal strName As String) As Integer
        Dim IResult As Integer = 1
        Dim meth As MethodInfo = Facts().Single(Function(m) FullName(m) = strName)
        Dim worker As New Threading.Thread(
            Sub()
                Try
                    meth.Invoke(If(meth.IsStatic, Nothing, Activator.CreateInstance(meth.DeclaringType)), Nothing)
                    Console.WriteLine("PASS " & strName)
                    IResult = 0
                Catch ex As TargetInvocationException
                    Console.WriteLine("FAIL " & strName & ": " & ex.InnerException.ToString())
                End Try
            End Sub)
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        worker.Join()
        Return IResult
    End Function

End Module
