' Stand-in for InvPost.exe, the e-invoice upload service program that talks to the government
' e-invoice platform. It keeps its state in InvPost.ini (section PARAM) next to it and only
' handles files in the invoice folder InvE_Dir (relative to its own folder):
'   InvPost INIT <BNo>               writes InvData.txt: BNo,POSID,QRCodeKey
'   InvPost GetNext <yearTerm>,<ym>  hands out the BatchSize numbers after LastInvNo and writes
'                                    InvNoBENext.txt: begin,end,apply number,ym,status (0 = given)
'   InvPost                          takes the files in ADD as uploaded (moved to DONE\ADD)
'   InvPost du                       takes the files in VOID as uploaded (moved to DONE\VOID)
Module InvPost
    Dim msIni As String

    ' Reads the key of section PARAM, or writes it when psNew is given.
    Function IniValue(ByVal psKey As String, Optional ByVal psNew As String = Nothing) As String
        Dim lsLines As List(Of String) = IO.File.ReadAllLines(msIni).ToList()
        Dim liSect As Integer = -1, i As Integer
        For i = 0 To lsLines.Count - 1
            Dim ls As String = lsLines(i).Trim()
            If ls.StartsWith("[") Then
                If liSect >= 0 Then Exit For
                If String.Compare(ls, "[PARAM]", True) = 0 Then liSect = i
            ElseIf liSect >= 0 AndAlso ls.StartsWith(psKey & "=", StringComparison.OrdinalIgnoreCase) Then
                If psNew Is Nothing Then Return ls.Substring(psKey.Length + 1).Trim()
                lsLines(i) = psKey & "=" & psNew
                IO.File.WriteAllLines(msIni, lsLines)
                Return psNew
            End If
        Next
        If psNew Is Nothing Then Return ""
        lsLines.Insert(i, psKey & "=" & psNew)
        IO.File.WriteAllLines(msIni, lsLines)
        Return psNew
    End Function

    Function Main(ByVal args() As String) As Integer
        Try
            Dim lsHome As String = AppDomain.CurrentDomain.BaseDirectory
            msIni = IO.Path.Combine(lsHome, "InvPost.ini")
            Dim lsDir As String = IO.Path.Combine(lsHome, IniValue("InvE_Dir"))
            Dim lsCmd As String = If(args.Length > 0, args(0).ToUpper(), "")
            IO.Directory.CreateDirectory(lsDir)
            Select Case lsCmd
                Case "INIT"
                    IO.File.WriteAllText(IO.Path.Combine(lsDir, "InvData.txt"), If(args.Length > 1, args(1), IniValue("BNo")) & "," & IniValue("POSID") & "," & IniValue("QRCodeKey") & vbCrLf)
                Case "GETNEXT"
                    Dim lsArg() As String = Split(If(args.Length > 1, args(1), ""), ",")
                    Dim lsLast As String = IniValue("LastInvNo")
                    Dim llNo As Long = CLng(Val(Mid(lsLast, 3)))
                    Dim liApply As Integer = CInt(Val(IniValue("ApplyNo"))) + 1
                    Dim lsB As String = Left(lsLast, 2) & Format(llNo + 1, "00000000")
                    Dim lsE As String = Left(lsLast, 2) & Format(llNo + CLng(Val(IniValue("BatchSize"))), "00000000")
                    IO.File.WriteAllText(IO.Path.Combine(lsDir, "InvNoBENext.txt"), lsB & "," & lsE & "," & liApply & "," & lsArg(lsArg.Length - 1) & ",0" & vbCrLf)
                    IniValue("LastInvNo", lsE)
                    IniValue("ApplyNo", liApply)
                Case "", "DU"
                    Dim lsSub As String = If(lsCmd = "", "ADD", "VOID")
                    Dim lsFrom As String = IO.Path.Combine(lsDir, lsSub)
                    Dim lsTo As String = IO.Path.Combine(lsDir, "DONE", lsSub)
                    IO.Directory.CreateDirectory(lsTo)
                    If IO.Directory.Exists(lsFrom) Then
                        For Each lsFile As String In IO.Directory.GetFiles(lsFrom)
                            Dim lsDest As String = IO.Path.Combine(lsTo, IO.Path.GetFileName(lsFile))
                            If IO.File.Exists(lsDest) Then IO.File.Delete(lsDest)
                            IO.File.Move(lsFile, lsDest)
                            Console.WriteLine("uploaded " & lsSub & " " & IO.Path.GetFileName(lsFile))
                        Next
                    End If
                Case Else
                    Console.Error.WriteLine("unknown command " & args(0))
                    Return 1
            End Select
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try
    End Function
End Module
