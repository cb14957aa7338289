Imports System.IO
Imports System.Globalization

''' <summary>共用函數與全域變數</summary>
Public Module bmBase
    Public gCustName As String = ""
    Public gCorpName As String = ""
    Public gCalendar As String = "yyyy-MM-dd"
    Public gAmtFmt As String = "#,##0.##"
    Public gDateSep As String = "-"
    Public gINIFile As String = ""
    Public gLOGFile As String = ""
    Public gERRFile As String = ""
    Public vMsg As String = ""
    Public vSQL As String = ""
    Public vRecAffected As Integer
    Public gvInvE As String = ""
    Public goApp As New clsApp

    Public Class clsApp
        Public ReadOnly Property DeptNo As String
            Get
                Return My.Application.DeptNo
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Builds a quoted SQL string literal by doubling each single quote, so O'Neil becomes
    ''' 'O''Neil'. Concatenating with "" turns Nothing into an empty literal ''. Text is trimmed by
    ''' default, and callers pass False to keep the spaces.
    ''' </summary>
    Public Function QuotStr(ByVal pText As Object, Optional ByVal pbTrim As Boolean = True) As String
        Dim ls As String = pText & ""
        If pbTrim Then ls = ls.Trim
        Return "'" & ls.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Text is parsed with the invariant culture, which allows thousands separators, a sign and an
    ''' exponent, so "1,234.5" gives 1234.5. Any other object must be non-null, not DBNull and
    ''' numeric before CDec runs.
    ''' </summary>
    Private Function TryNum(ByVal pValue As Object, ByRef pd As Decimal) As Boolean
        If TypeOf pValue Is String Then Return Decimal.TryParse(CStr(pValue).Trim, NumberStyles.Number Or NumberStyles.AllowExponent, CultureInfo.InvariantCulture, pd)
        If pValue Is Nothing OrElse IsDBNull(pValue) OrElse Not IsNumeric(pValue) Then Return False
        pd = CDec(pValue)
        Return True
    End Function

    ''' <summary>Format; 文字日期/數字視為日期/數字, 空白或無法辨識傳回 ""</summary>
    Public Function FormatFS(ByVal pValue As Object, ByVal psFormat As String) As String
        Dim ld As Decimal
        ' Dates are tested first so that a Date value is formatted as a date and never goes
        ' through the numeric path.
        If TypeOf pValue Is Date Then Return Format(pValue, psFormat)
        ' Numeric text is formatted as a number before any date test, so "20240105" formats as a
        ' number rather than as a date.
        If TryNum(pValue, ld) Then Return Format(ld, psFormat)
        Dim ls As String = (pValue & "").Trim
        ' Only text that is not numeric reaches this date test. Empty or unrecognised input falls
        ' through and returns "".
        If ls <> "" AndAlso IsDate(ls) Then Return Format(CDate(ls), psFormat)
        Return ""
    End Function

    ''' <summary>數字文字(可含千分位)轉成 Decimal, 非數字為 0</summary>
    Public Function ValFS(ByVal pValue As Object) As Decimal
        Dim ld As Decimal
        ' Anything TryNum rejects gives 0, so "abc", Nothing and DBNull all become 0.
        If TryNum(pValue, ld) Then Return ld
        Return 0
    End Function

    Public Function LeftFS(ByVal pText As Object, ByVal n As Integer) As String
        ' Left raises an error for a negative length, so any n below 1 returns an empty string
        ' first.
        If n < 1 Then Return ""
        Return Left(pText & "", n)
    End Function

    Public Function RightFS(ByVal pText As Object, ByVal n As Integer) As String
        If n < 1 Then Return ""
        Return Right(pText & "", n)
    End Function

    Public Function CVDate(ByVal pValue As Object) As Date
        Return CDate(pValue)
    End Function

    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Public Sub DisplblMsg(ByVal plbl As Label, ByVal psMsg As String, Optional ByVal n As Integer = 0)
        plbl.Text = psMsg
        plbl.Refresh()
    End Sub

    ''' <summary>清除表單上所有文字框</summary>
    Public Sub ClearForm(ByVal pCtl As Control)
        ' Recurses into every child, so text boxes inside nested panels and tabs are cleared as
        ' well. Controls of other types keep their text.
        For Each c As Control In pCtl.Controls
            If TypeOf c Is TextBox Then c.Text = ""
            ClearForm(c)
        Next
    End Sub

    ''' <summary>檔案超過 piKB 時清空</summary>
    Public Sub ClearFile(ByVal psFile As String, ByVal piKB As Integer)
        Try
            ' The 1024L literal makes the product a Long, so a large piKB cannot overflow Integer.
            ' Any file error is ignored.
            If File.Exists(psFile) AndAlso New FileInfo(psFile).Length > piKB * 1024L Then File.WriteAllText(psFile, "")
        Catch
        End Try
    End Sub

    Private Sub AppendLine(ByVal psFile As String, ByVal psText As String)
        Try
            ' Every entry is stamped with the current time. Write errors are swallowed, so logging
            ' never raises an exception into the caller.
            File.AppendAllText(psFile, Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & psText & vbCrLf)
        Catch
        End Try
    End Sub

    Public Sub WriteErr(ByVal ex As Exception, Optional ByVal psFileOrTitle As String = "")
        Dim ls As String = ex.Message & vbCrLf & ex.StackTrace
        ' The title is prefixed only when it is neither empty nor the error file path itself, so
        ' callers may pass either one.
        If psFileOrTitle <> "" AndAlso psFileOrTitle <> gERRFile Then ls = psFileOrTitle & ": " & ls
        AppendLine(gERRFile, ls)
    End Sub

    Public Sub WriteLog(ByVal psMsg As String)
        AppendLine(gLOGFile, psMsg)
    End Sub

    ''' <summary>記錄並顯示目前的 Err</summary>
    Public Sub ErrorProc(ByVal psProc As String)
        ' Reads the VB Err object, so the result is meaningful only inside an On Error handler
        ' that has just caught an error.
        Dim ls As String = psProc & " Error " & Err.Number & ": " & Err.Description
        AppendLine(gERRFile, ls)
        frmMsg.ShowMsg(ls, App.Title, False)
    End Sub

    Public Function getIni(ByVal psFile As String, ByVal psSection As String, ByVal psKey As String) As String
        If Not File.Exists(psFile) Then Return ""
        Dim lsSec As String = ""
        ' Tracks the current section header while scanning. A key matches only inside the
        ' requested section, compared without case, and the first match wins.
        For Each ls As String In File.ReadAllLines(psFile, System.Text.Encoding.UTF8)
            ls = ls.Trim
            If ls.StartsWith("[") Then
                lsSec = ls.Trim("["c, "]"c).Trim
            ElseIf String.Compare(lsSec, psSection, True) = 0 AndAlso InStr(ls, "=") > 1 AndAlso _
                String.Compare(Left(ls, InStr(ls, "=") - 1).Trim, psKey, True) = 0 Then
                ' The value is everything after the first "=", trimmed, so "Port = 8080" under
                ' [Net] gives "8080". InStr > 1 means a line starting with "=" never matches.
                Return Mid(ls, InStr(ls, "=") + 1).Trim
            End If
        Next
        Return ""
    End Function

    Public Sub putIni(ByVal psFile As String, ByVal psSection As String, ByVal psKey As String, ByVal psValue As String)
        Dim lines As New List(Of String)
        If File.Exists(psFile) Then lines.AddRange(File.ReadAllLines(psFile, System.Text.Encoding.UTF8))
        Dim lsSec As String = ""
        ' liEnd has three states. -1 means the section was not found, -2 means the key was
        ' replaced in place, and 0 or more is the index of the section's last non-blank line, or
        ' of its header.
        Dim liEnd As Integer = -1    '本節最後一個非空白行
        For i As Integer = 0 To lines.Count - 1
            Dim ls As String = lines(i).Trim
            If ls.StartsWith("[") Then
                lsSec = ls.Trim("["c, "]"c).Trim
                If String.Compare(lsSec, psSection, True) = 0 Then liEnd = i
            ElseIf String.Compare(lsSec, psSection, True) = 0 AndAlso ls <> "" Then
                liEnd = i
                If InStr(ls, "=") > 1 AndAlso String.Compare(Left(ls, InStr(ls, "=") - 1).Trim, psKey, True) = 0 Then
                    lines(i) = psKey & "=" & psValue
                    liEnd = -2
                    Exit For
                End If
            End If
        Next
        If liEnd = -1 Then
            lines.Add("[" & psSection & "]")
            lines.Add(psKey & "=" & psValue)
        ElseIf liEnd >= 0 Then
            ' The new key goes right after the last non-blank line of the section, so any blank
            ' lines that separate sections stay after it.
            lines.Insert(liEnd + 1, psKey & "=" & psValue)
        End If
        ' The file is written as UTF-8 without a byte order mark. getIni reads it back as UTF-8.
        File.WriteAllLines(psFile, lines.ToArray, New System.Text.UTF8Encoding(False))
    End Sub

    Public Function FileExists(ByVal psFile As String) As Boolean
        Return File.Exists(psFile)
    End Function

    Public Function DirExists(ByVal psPath As String) As Boolean
        Return Directory.Exists(psPath)
    End Function

    Public Function MakeDirPath(ByVal psPath As String) As Boolean
        Try
            ' CreateDirectory also creates missing parent folders and does not fail when the
            ' folder already exists. Only a real failure returns False.
            Directory.CreateDirectory(psPath)
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function AddBackslash(ByVal psPath As String, ByVal psSep As String) As String
        ' An empty path returns just the separator, because Right("", 1) is "".
        If Right(psPath, 1) = psSep Then Return psPath
        Return psPath & psSep
    End Function

    Public Sub WriteText(ByVal psText As String, ByVal psFile As String, ByVal pEncoding As System.Text.Encoding)
        If pEncoding Is Nothing Then
            File.WriteAllText(psFile, psText)
        Else
            File.WriteAllText(psFile, psText, pEncoding)
        End If
    End Sub

    ''' <summary>20240105 → 2024-01-05 (gDateSep)</summary>
    Public Function DateAddSep(ByVal psText As String) As String
        ' Only an 8-character numeric text is split. Any other text, such as a date that already
        ' has separators, is returned unchanged.
        If Len(psText) = 8 AndAlso IsNumeric(psText) Then
            Return Left(psText, 4) & gDateSep & Mid(psText, 5, 2) & gDateSep & Right(psText, 2)
        End If
        Return psText
    End Function

    ''' <summary>Enter/Down 移到下一個控制項, Up 移到上一個</summary>
    Public Sub KeyMove(ByVal pKeyCode As Keys)
        If pKeyCode <> Keys.Enter AndAlso pKeyCode <> Keys.Down AndAlso pKeyCode <> Keys.Up Then Exit Sub
        Dim f As Form = Nothing
        ' Finds the open form that holds the focus. If no form has it, nothing moves.
        For Each x As Form In Application.OpenForms
            If x.ContainsFocus Then f = x
        Next
        If f Is Nothing Then Exit Sub
        Dim c As Control = f.ActiveControl
        ' Steps down through nested container controls to the innermost active control, so
        ' SelectNextControl starts from the control that really has the focus.
        Do While TypeOf c Is ContainerControl AndAlso CType(c, ContainerControl).ActiveControl IsNot Nothing
            c = CType(c, ContainerControl).ActiveControl
        Loop
        ' Moves forward unless the key is Up. It goes by tab stops only, includes nested controls
        ' and wraps around at either end.
        f.SelectNextControl(c, pKeyCode <> Keys.Up, True, True, True)
    End Sub

    Public Function _T(ByVal psText As String, Optional ByVal psLang As String = "") As String
        Return psText
    End Function

    Public Sub initCaption(ByVal pCtl As Control)
        Dim ls As String = _T(pCtl.Text)
        ' Text is assigned only when _T changes it, which avoids needless updates to unchanged
        ' captions.
        If ls <> pCtl.Text Then pCtl.Text = ls
        For Each c As Control In pCtl.Controls
            initCaption(c)
        Next
    End Sub

    Public Sub RBottomForm(ByVal pForm As Form)
        ' Uses the working area, which leaves out the taskbar, and sets Manual start so the
        ' Location set here takes effect.
        Dim r As Rectangle = Screen.FromControl(pForm).WorkingArea
        pForm.StartPosition = FormStartPosition.Manual
        pForm.Location = New Point(r.Right - pForm.Width, r.Bottom - pForm.Height)
    End Sub

    Public Function CheckIDE() As Boolean
        Return Debugger.IsAttached
    End Function

    ''' <summary>App.Path 下的程式; Mono 上的 .NET 程式由 mono 執行</summary>
    Private Function ProgInfo(ByVal psExe As String, ByVal psArgs As String) As ProcessStartInfo
        Dim lsPath As String = Path.Combine(App.Path, psExe)
        ' Adds .exe only when the name has no extension and that file exists, so "tool" runs
        ' "tool.exe".
        If Path.GetExtension(lsPath) = "" AndAlso File.Exists(lsPath & ".exe") Then lsPath &= ".exe"
        Dim psi As New ProcessStartInfo(lsPath, psArgs)
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            Try
                ' GetAssemblyName throws for files that are not .NET assemblies. On Mono, only
                ' managed programs are rerouted through mono, and native ones start directly.
                Reflection.AssemblyName.GetAssemblyName(lsPath)
                psi = New ProcessStartInfo("mono", """" & lsPath & """ " & psArgs)
            Catch
            End Try
        End If
        psi.WorkingDirectory = App.Path
        ' With shell execute off, the working directory and CreateNoWindow settings take effect.
        psi.UseShellExecute = False
        Return psi
    End Function

    Public Sub StartProg(ByVal psExe As String, ByVal psArgs As String, ByVal piStyle As Integer)
        Dim psi As ProcessStartInfo = ProgInfo(psExe, psArgs)
        ' Style 0 hides the console window. The call does not wait for the program to exit.
        psi.CreateNoWindow = (piStyle = 0)
        Process.Start(psi)
    End Sub

    Public Sub ShellAndWait(ByVal psCmdLine As String)
        Dim ls As String = psCmdLine.Trim
        Dim i As Integer = InStr(ls, " ")
        ' Splits at the first space into program and arguments, so "tool.exe /a /b" runs tool.exe
        ' with "/a /b". A program path containing spaces would be split wrongly.
        Dim psi As ProcessStartInfo = If(i > 0, ProgInfo(Left(ls, i - 1), Mid(ls, i + 1)), ProgInfo(ls, ""))
        psi.CreateNoWindow = True
        Process.Start(psi).WaitForExit()
    End Sub
End Module
