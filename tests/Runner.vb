Imports System.Reflection

''' <summary>
''' Runs every public Sub of the classes whose names end in "Tests", one at a time on this thread,
''' and closes with "N passed, N failed". An argument keeps only the tests whose names hold it.
''' </summary>
Module Runner
    <STAThread()> Function Main(ByVal args As String()) As Integer
        Dim passed, failed As Integer
        For Each t As Type In GetType(Runner).Assembly.GetTypes()
            If Not t.Name.EndsWith("Tests") Then Continue For
            For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                Dim name As String = t.Name & "." & m.Name
                If m.GetParameters().Length > 0 OrElse (args.Length > 0 AndAlso Not name.Contains(args(0))) Then Continue For
                Try
                    m.Invoke(Activator.CreateInstance(t), Nothing)
                    passed += 1
                    Console.WriteLine("PASS " & name)
                Catch ex As TargetInvocationException
                    failed += 1
                    Console.WriteLine("FAIL " & name & ": " & ex.InnerException.ToString())
                End Try
                Ui.CloseAll()
            Next
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function
End Module
