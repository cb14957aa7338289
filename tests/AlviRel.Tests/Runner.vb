Imports System.Reflection

''' <summary>
''' Runs every Public Sub named Test* of the classes in this assembly against the test database
''' (AlviRel.Tests.ini), with the program's globals set as its Startup sets them, and prints
''' "N passed, N failed".
''' </summary>
Public Class Runner
    Public Shared Failures As New List(Of String)

    <STAThread()>
    Public Shared Function Main(args As String()) As Integer
        Application.EnableVisualStyles()
        bmBase.gINIFile = App.Path & "\AlviRel.Tests.ini"
        bmBase.gLOGFile = IO.Path.GetTempPath & "AlviRel.Tests.LOG"
        bmBase.gERRFile = IO.Path.GetTempPath & "AlviRel.Tests.ERR"
        bmBase.gCorpName = "葆光系統"
        bmBase.gCalendar = "yyyy-MM-dd"
        bmBase.gAmtFmt = "#,##0.##"
        bmBase.gDateSep = "-"
        If Not Global.AlviRel.My.MyProject.Application.ConnetHost() Then
            Console.WriteLine("no test database")
            Console.WriteLine("0 passed, 1 failed")
            Return 1
        End If
        Dlg.Start()
        ' A child process of UpdateTests only exits through the program, which ends the process.
        If Environ("ALVIREL_CHILD_VER") <> "" Then
            UpdateTests.ExitChild()
            Console.WriteLine("0 passed, 1 failed")
            Return 1
        End If
        Dim nPass As Integer, nFail As Integer
        For Each t In GetType(Runner).Assembly.GetTypes()
            For Each m In t.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
                If Not m.Name.StartsWith("Test") OrElse m.GetParameters().Length > 0 Then Continue For
                If args.Length > 0 AndAlso Not (t.Name & "." & m.Name).Contains(args(0)) Then Continue For
                Try
                    Db.Reset()
                    Dlg.Reset()
                    IO.File.Delete(bmBase.gERRFile)
                    m.Invoke(If(m.IsStatic, Nothing, Activator.CreateInstance(t)), Nothing)
                    If Dlg.Unexpected <> "" Then Throw New Exception("unexpected dialog: " & Dlg.Unexpected)
                    ' A handler's run-time error is logged (and ErrorProc's box answered OK): it fails the test.
                    If IO.File.Exists(bmBase.gERRFile) Then Throw New Exception("error logged: " & IO.File.ReadAllText(bmBase.gERRFile))
                    nPass += 1
                    Console.WriteLine("PASS " & t.Name & "." & m.Name)
                Catch ex As Exception
                    Dim inner As Exception = If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)
                    nFail += 1
                    Console.WriteLine("FAIL " & t.Name & "." & m.Name & ": " & inner.Message)
                    Console.WriteLine(inner.StackTrace)
                Finally
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                        f.Dispose()
                    Next
                End Try
            Next
        Next
        Console.WriteLine(nPass & " passed, " & nFail & " failed")
        Return If(nFail = 0, 0, 1)
    End Function
End Class
