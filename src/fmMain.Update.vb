Partial Public Class fmMain

    ''' <summary>
    ''' Address of the program update FTP server (host or host:port): [FTP] Host of the program's
    ''' ini file, the coded address when the ini has none.
    ''' </summary>
    Private Function FTPHost() As String
        FTPHost = getIni(gINIFile, "FTP", "Host")
        If FTPHost = "" Then FTPHost = "203.0.113.10"
    End Function

    ''' <summary>
    ''' Fetches psProgName from the update FTP server into App.Path. The current file is kept as
    ''' name_VerNo first and put back when the download fails; pbShowMsg tells the user the outcome.
    ''' </summary>
    Private Function FTPUpdateProg(ByVal psProgName As String, ByVal pbShowMsg As Boolean) As Boolean
        Dim lsName As String = psProgName
        Dim lsMsg As String
        ' File names ignore case on Windows: the file present in App.Path gives the name used.
        For Each lsFile As String In IO.Directory.GetFiles(App.Path)
            If String.Compare(IO.Path.GetFileName(lsFile), psProgName, True) = 0 Then lsName = IO.Path.GetFileName(lsFile)
        Next
        Dim lsNew As String = App.Path & "\" & lsName
        Dim lsOld As String = App.Path & "\" & IO.Path.GetFileNameWithoutExtension(lsName) & "_" & My.Application.VerNo & IO.Path.GetExtension(lsName)
        Try
            If FileExists(lsOld) Then IO.File.Delete(lsOld)
            If FileExists(lsNew) Then IO.File.Move(lsNew, lsOld)
            Dim request As System.Net.FtpWebRequest = Net.WebRequest.Create("ftp://" & FTPHost() & "/" & lsName)
            request.Credentials = New System.Net.NetworkCredential("FTP_USER", "FTP_PASSWORD")
            request.Method = System.Net.WebRequestMethods.Ftp.DownloadFile
            request.UseBinary = True
            Using response As System.Net.FtpWebResponse = request.GetResponse(), responseStream As IO.Stream = response.GetResponseStream(), writeStream As IO.FileStream = IO.File.Create(lsNew)
                responseStream.CopyTo(writeStream)
            End Using
            lsMsg = "程式更新完成:" & lsName
            FTPUpdateProg = True
        Catch ex As Exception
            WriteErr(ex)
            If FileExists(lsNew) Then IO.File.Delete(lsNew)
            If FileExists(lsOld) Then IO.File.Move(lsOld, lsNew)
            lsMsg = "程式更新失敗:" & lsName & vbCrLf & ex.Message
        End Try
        If pbShowMsg Then frmMsg.ShowMsg(lsMsg)
    End Function

End Class
