' Startup derives INI, log and error file paths from the executable's folder and name, trims the
' log and error files, sets shared display formats, then requires a host database connection and a
' successful login, ending the process if either fails. ConnetHost opens the shared connection
' goFC, and ConnetRMT opens a separate one for the caller; each uses a built-in connection string
' unless the INI file's DB section supplies one.
Namespace My
    Partial Friend Class MyApplication
        Public LoginPassword As String
        Public DeptNo As String
        Public VerNo As String = "R200213"
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' These paths must be set before ConnetHost runs, because it reads gINIFile and writes
            ' failures to gERRFile.
            gINIFile = App.Path & "\" & App.EXEName & ".ini"
            gLOGFile = App.Path & "\" & App.EXEName & ".LOG"
            gERRFile = App.Path & "\" & App.EXEName & ".ERR"
            ClearFile(gLOGFile, 2048)
            ClearFile(gERRFile, 512)
            gCorpName = "葆光系統"
            gCalendar = "yyyy-MM-dd"
            gAmtFmt = "#,##0.##"
            gDateSep = "-"
            If Not ConnetHost() Then
                My.Forms.frmMsg.ShowMsg("無法連線到公司主機,程式無法運作!!", "", False)
                End
            End If
            Dim lf As New fmLogin
            ' The login form runs only after goFC is open.
            If lf.ShowLogin() = False Then
                End
            End If

        End Sub
        Public Function ConnetHost() As Boolean
            Try
                Dim sDSN As String
                sDSN = "DRIVER={POSTGRESQL UNICODE};" & _
                        "DATABASE=FIBO;" & _
                        "SERVER=203.0.113.10;" & _
                        "UID=<DB_USER>;" & _
                        "PORT=5432;" & _
                        "PWD=<DB_PASSWORD>;"
                ' A non-empty DB/Host entry replaces the whole built-in string, not just the
                ' server part.
                If getIni(gINIFile, "DB", "Host") <> "" Then sDSN = getIni(gINIFile, "DB", "Host")
                goFC = New FitsConnection(sDSN)
                Return goFC.IsOpen
            Catch exp As Exception
                WriteErr(exp, gERRFile)
                Return False
            End Try
        End Function
        Public Function ConnetRMT() As FitsConnection
            Try
                Dim fc As FitsConnection
                Dim sConn As String
                sConn = "Provider=SQLOLEDB.1;Network=dbmssocn;Data Source=203.0.113.10,3533;" & _
                        "Initial Catalog=CustSupp;User ID=sa;Password=<DB_PASSWORD>;"
                If getIni(gINIFile, "DB", "RMT") <> "" Then sConn = getIni(gINIFile, "DB", "RMT")
                fc = New FitsConnection(sConn)
                ' The connection goes only to the caller and no shared field holds it; exceptions
                ' return Nothing without being logged.
                If fc.IsOpen Then
                    Return fc
                Else
                    Return Nothing
                End If
            Catch exp As Exception
                Return Nothing
            End Try
        End Function
    End Class

End Namespace
