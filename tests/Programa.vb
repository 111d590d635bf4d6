' Runs every [Test] of this assembly under Mono (NUnitLite is not served here) and ends with
' "N passed, N failed".
Imports System.Reflection

Module Programa
    <STAThread>
    Function Main() As Integer
        Dim pasados, fallados As Integer
        For Each tipo As Type In GetType(Programa).Assembly.GetTypes()
            For Each metodo As MethodInfo In tipo.GetMethods()
                ' Only methods marked [Test] run. Each one gets a fresh instance, so fields set by
                ' one test, such as an open form, do not carry into the next.
                If metodo.GetCustomAttributes(GetType(TestAttribute), False).Length = 0 Then Continue For
                Dim instancia As Object = Activator.CreateInstance(tipo)
                Try
                    For Each preparar As MethodInfo In tipo.GetMethods()
                        If preparar.GetCustomAttributes(GetType(SetUpAttribute), False).Length > 0 Then preparar.Invoke(instancia, Nothing)
                    Next
                    metodo.Invoke(instancia, Nothing)
                    pasados += 1
                    Console.WriteLine("PASS " & tipo.Name & "." & metodo.Name)
                Catch ex As Exception
                    fallados += 1
                    ' Invoke wraps the test's own exception in another exception, so the inner
                    ' message is printed when there is one.
                    Console.WriteLine("FAIL " & tipo.Name & "." & metodo.Name & ": " & If(ex.InnerException, ex).Message)
                End Try
            Next
        Next
        Console.WriteLine(pasados & " passed, " & fallados & " failed")
        ' The exit code is 0 only when no test failed, so a calling script can tell a failure from
        ' the code alone.
        Return If(fallados = 0, 0, 1)
    End Function
End Module
