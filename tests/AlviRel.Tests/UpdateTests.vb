''' <summary>
''' The program update on exit and on demand, against an FTP server (pyftpdlib) the
''' test starts on a free port. cmdExit ends the process, so it runs in a child test process from a
''' copy of this folder; there the program file is AlviRel.Tests.exe (App.EXEName).
''' </summary>
Public Class UpdateTests
    ''' <summary>
    ''' Each test gets its own random folder, since the Runner creates a new instance for every
    ''' test.
    ''' </summary>
    Private ReadOnly FtpDir As String = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)
    ''' <summary>
    ''' The replaced program is kept under a name with this version.
    ''' </summary>
    Private ReadOnly VerNo As String = Global.AlviRel.My.MyProject.Application.VerNo
    Private Ftp As Process

    ''' <summary>Starts the server with a newer AlviRel.exe (the text NEW) in its folder.</summary>
    Private Sub Serve()
        IO.Directory.CreateDirectory(FtpDir)
        IO.File.WriteAllText(FtpDir & "/AlviRel.exe", "NEW")
        ' Port 0 makes the system choose a free port; the listener is stopped so pyftpdlib can
        ' bind it.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Ftp = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & port & " -u FTP_USER -P FTP_PASSWORD -d " & FtpDir) With {.UseShellExecute = False, .RedirectStandardError = True})
        Ftp.BeginErrorReadLine()
        ' The program under test reads the FTP host from the ini.
        putIni(gINIFile, "FTP", "Host", "127.0.0.1:" & port)
        ' The loop waits up to 50 × 100 ms = 5 s for the server to accept a connection; if it
        ' never does, the method returns anyway and the later checks fail.
        For i = 1 To 50
            Try
                Using New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Return
            Catch
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Private Sub Done()
        If Ftp IsNot Nothing AndAlso Not Ftp.HasExited Then Ftp.Kill()
        IO.Directory.Delete(FtpDir, True)
    End Sub

    ''' <summary>Exit (answered Yes) with the parameter AlviRel set to ver, in a child process run from a copy of this folder.</summary>
    Private Function ExitIn(ver As String) As String
        ' The folder is copied so the child replaces the program in the copy, not the file the
        ' running tests use.
        Dim lsCopy = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetRandomFileName)).FullName
        For Each ls In IO.Directory.GetFiles(App.Path)
            IO.File.Copy(ls, IO.Path.Combine(lsCopy, IO.Path.GetFileName(ls)))
        Next
        Dim psi As New ProcessStartInfo("mono", """" & lsCopy & "/AlviRel.Tests.exe""") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        ' ALVIREL_CHILD_VER makes the Runner in the child call ExitChild instead of running tests.
        psi.EnvironmentVariables("ALVIREL_CHILD_VER") = ver
        ' MONO_IOMAP=all lets Mono match paths without regard to case or to backslash separators.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim lsOut As New Text.StringBuilder
        Using p = Process.Start(psi)
            AddHandler p.OutputDataReceived, Sub(s, e) lsOut.AppendLine(e.Data)
            p.BeginOutputReadLine()
            ' After a 60 s timeout the child is killed; the second wait also lets the asynchronous
            ' output finish.
            If Not p.WaitForExit(60000) Then p.Kill()
            p.WaitForExit()
        End Using
        ' The child prints "passed" only if ExitChild returns, so its absence shows that cmdExit
        ' ended the process.
        Check(Not lsOut.ToString.Contains("passed"), "the program ended on exit: " & lsOut.ToString)
        Return lsCopy
    End Function

    Private Function Same(a As String, b As String) As Boolean
        Return IO.File.ReadAllBytes(a).SequenceEqual(IO.File.ReadAllBytes(b))
    End Function

    ''' <summary>Run by the Runner only in the child process of ExitIn.</summary>
    Public Shared Sub ExitChild()
        ' The version in the parameter is compared with VerNo: R999999 makes the program fetch the
        ' newer file, and VerNo itself makes it fetch nothing.
        goFC.SetParamValue("AlviRel", Environ("ALVIREL_CHILD_VER"))
        Dim fm = NewMain("001")
        ' Press is set before the click so the exit confirmation gets Yes.
        Press("cmdYes")
        Click(fm.cmdExit)
    End Sub

    Public Sub TestExitFetchesNewer()
        Serve()
        Try
            Dim lsCopy = ExitIn("R999999")
            Check(IO.File.ReadAllText(lsCopy & "/AlviRel.Tests.exe") = "NEW", "new program fetched")
            Check(Same(lsCopy & "/AlviRel.Tests_" & VerNo & ".exe", App.Path & "/AlviRel.Tests.exe"), "old program kept under its version")
            IO.Directory.Delete(lsCopy, True)
        Finally
            Done()
        End Try
    End Sub

    Public Sub TestUpdateProg()
        ' This test updates AlviRel.exe in the test folder, not the test program itself.
        Dim lsExe = App.Path & "/AlviRel.exe", lsOld = App.Path & "/AlviRel_" & VerNo & ".exe"
        Dim lbOrig = IO.File.ReadAllBytes(lsExe)
        Serve()
        Try
            Click(NewMain("001").cmdUpdateProg)
            Check(Saw("程式更新完成") AndAlso IO.File.ReadAllText(lsExe) = "NEW", "new program fetched")
            Check(IO.File.ReadAllBytes(lsOld).SequenceEqual(lbOrig), "old program kept under its version")
        Finally
            Done()
            ' The running test holds the original file: it is moved back, not written over.
            If IO.File.Exists(lsOld) Then IO.File.Delete(lsExe) : IO.File.Move(lsOld, lsExe)
        End Try
    End Sub

    Public Sub TestSameVersionAndFailedDownload()
        Serve()
        Try
            Dim lsCopy = ExitIn(VerNo)
            Check(Same(lsCopy & "/AlviRel.Tests.exe", App.Path & "/AlviRel.Tests.exe") AndAlso IO.Directory.GetFiles(lsCopy, "*_" & VerNo & "*").Length = 0, "same version: nothing fetched")
            IO.Directory.Delete(lsCopy, True)
            ' Without the file on the server every download fails; the failure is logged with FTP
            ' reply code 550.
            IO.File.Delete(FtpDir & "/AlviRel.exe")
            lsCopy = ExitIn("R999999")
            Check(Same(lsCopy & "/AlviRel.Tests.exe", App.Path & "/AlviRel.Tests.exe") AndAlso IO.Directory.GetFiles(lsCopy, "*_" & VerNo & "*").Length = 0, "exit: failed download puts the old program back")
            IO.Directory.Delete(lsCopy, True)
            Dim lbOrig = IO.File.ReadAllBytes(App.Path & "/AlviRel.exe")
            Click(NewMain("001").cmdUpdateProg)
            Check(Saw("程式更新失敗") AndAlso IO.File.ReadAllBytes(App.Path & "/AlviRel.exe").SequenceEqual(lbOrig) AndAlso Not IO.File.Exists(App.Path & "/AlviRel_" & VerNo & ".exe"), "update: failed download puts the old program back")
            Check(IO.File.ReadAllText(gERRFile).Contains("550"), "the failed download logged")
            putIni(gINIFile, "FTP", "Host", "bad host")
            lsCopy = ExitIn("R999999")
            Check(Same(lsCopy & "/AlviRel.Tests.exe", App.Path & "/AlviRel.Tests.exe"), "exit: a host that is no address puts the old program back")
            IO.Directory.Delete(lsCopy, True)
            ' The log holds the expected failures and is deleted so the Runner does not fail the
            ' test for them.
            IO.File.Delete(gERRFile)
        Finally
            Done()
        End Try
    End Sub
End Class
