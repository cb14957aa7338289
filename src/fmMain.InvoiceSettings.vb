' Handles the main form's electronic-invoice setup actions: choosing the receipt printer and its
' port, drawing the next batch of invoice numbers, handing out single numbers from that batch, and
' printing or issuing trial invoices. Batch retrieval runs the external InvPost program with a
' command line, waits for it, and then parses the text file it leaves in the folder held in
' msInvE_Dir. setNextBatch turns that file into the InvNoBE row flagged InUseFlag = 'Y', and
' GetNextInvNo later advances that row's InvNoNext. Settings come from InvPost.ini beside the
' executable, the goFC parameter store and the per-user saved settings. The printer selection step
' is what builds the folder tree under msInvE_Dir.
Imports System.IO
Imports ADODB
Imports C1.Win.C1FlexGrid

Partial Public Class fmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fetches a new invoice number range for the current period and makes it the active batch. The
    ''' steps run in a fixed order: location check, presence of the four InvPost files, display of
    ''' the endpoint and ini values, forcing Mode to FIBO, getting the QR code key once, then
    ''' GetNext and recording the range. Any failed step shows a message and jumps to Exit_Handler.
    ''' </summary>
    Private Sub cmdInvE_SetNextBatch_Click(sender As Object, e As EventArgs) Handles cmdInvE_SetNextBatch.Click
        On Error GoTo Err_Handler
        Dim sCmd As String
        Dim sInvDataFile As String
        Dim sInvNoBEFile As String
        Dim sInvNoB As String
        Dim sInvNoE As String
        Dim sApplyNo As String
        Dim sMsg As String
        Dim sInvYm As String
        Dim sYearTerm As String
        Dim sMode As String
        Dim sEndPoint As String

        ' Only the installation whose gCustName matches this value may draw batches; every other
        ' site is told to run it at head office.
        If gCustName <> "lorsafen" Then
            sMsg = "需在總公司執行本程式"
            frmMsg.ShowMsg(sMsg)
            GoTo Exit_Handler
        End If

        ' InvPost.exe, its config, its ini and QRDLL.dll must all be in the application folder,
        ' because later steps shell out to InvPost and read the ini.
        If Not FileExists(App.Path & "\InvPost.exe") Then
            sMsg = _T("發票上傳服務程式(InvPost.exe)未安裝!")
            frmMsg.ShowMsg(sMsg)
            GoTo Exit_Handler
        End If

        If Not FileExists(App.Path & "\QRDLL.dll") Then
            sMsg = _T("發票上傳服務程式(QRDLL.dll)未安裝!")
            frmMsg.ShowMsg(sMsg)
            GoTo Exit_Handler
        End If

        If Not FileExists(App.Path & "\InvPost.exe.config") Then
            sMsg = _T("發票上傳服務程式(InvPost.exe.config)未安裝!")
            frmMsg.ShowMsg(sMsg)
            GoTo Exit_Handler
        End If

        If Not FileExists(App.Path & "\InvPost.ini") Then
            sMsg = _T("發票上傳服務程式(InvPost.ini)未安裝!")
            frmMsg.ShowMsg(sMsg)
            GoTo Exit_Handler
        End If
        sEndPoint = getIni(App.Path & "\InvPost.ini", "PARAM", "EndPoint")
        ' InStr must return a position greater than 1, so the endpoint is flagged as the test
        ' address only when the host checked here appears after its first character; otherwise it
        ' is shown as the upload address.
        If InStr(sEndPoint, "invoice.cetustek.com.tw", CompareMethod.Text) > 1 Then
            sMsg = "[使用測試網址!]" & vbCrLf & sEndPoint
        Else
            sMsg = "電子發票上傳網址:"
            sMsg = sMsg & vbCrLf & sEndPoint
        End If

        frmMsg.ShowMsg(sMsg)

        sMode = ""
        sMode = getIni(App.Path & "\InvPost.ini", "PARAM", "Mode")
        msInvE_BNo = getIni(App.Path & "\InvPost.ini", "PARAM", "BNo")
        msInvE_POSID = getIni(App.Path & "\InvPost.ini", "PARAM", "POSID")
        msInvE_APIPassword = getIni(App.Path & "\InvPost.ini", "PARAM", "APIPassword")
        sMsg = "檢查InvPost.INI設定:" & vbCrLf & "公司統編:" & msInvE_BNo
        sMsg = sMsg & vbCrLf & "POSID:" & msInvE_POSID
        sMsg = sMsg & vbCrLf & "APIPassword:" & msInvE_APIPassword
        sMsg = sMsg & vbCrLf & "發票備份上傳資料夾:" & msInvE_Dir
        frmMsg.ShowMsg(sMsg)

        ' InvPost is always left in FIBO mode before it runs; the ini is written only when the
        ' value differs.
        If sMode <> "FIBO" Then putIni(App.Path & "\InvPost.ini", "PARAM", "Mode", "FIBO")
        ' The form is disabled with a wait cursor while external commands run, and DoEvents lets
        ' the UI repaint first. Exit_Handler restores both on every path, including exits taken
        ' before this point.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()

        ' The QR code key is cached in the goFC parameter store; InvPost INIT runs only when no
        ' non-empty key is stored yet.
        If Not goFC.GetParamValue("InvE_QRCodeKey", msInvE_QRCodeKey) Then
            msInvE_QRCodeKey = ""
        End If

        If msInvE_QRCodeKey = "" Then
            sInvDataFile = msInvE_Dir & "\InvData.txt"
            ' The output file is deleted before the run so a file left by an earlier run cannot be
            ' taken as this run's result; its presence afterwards is the only success signal
            ' checked.
            If FileExists(sInvDataFile) Then File.Delete(sInvDataFile)
            sCmd = "InvPost INIT " & msInvE_BNo
            ShellAndWait(sCmd)
            If Not FileExists(sInvDataFile) Then
                sMsg = _T("InvPost INIT失敗, 檔案找不到:" & sInvDataFile)
                frmMsg.ShowMsg(sMsg)
                GoTo Exit_Handler
            End If
            If Not getQRCodeKey(sInvDataFile, msInvE_QRCodeKey) Then
                sMsg = "讀檔錯誤:" & sInvDataFile
                frmMsg.ShowMsg(sMsg)
                GoTo Exit_Handler
            End If

            sMsg = "QRCodeKey:" & msInvE_QRCodeKey
            frmMsg.ShowMsg(sMsg)
            ' Saving the key here means later clicks skip the INIT step.
            goFC.SetParamValue("InvE_QRCodeKey", msInvE_QRCodeKey)
        End If

        sYearTerm = ""
        sInvYm = ""
        ' getInvYearTerm derives the period term and the invoice year-month from today's date;
        ' both go to InvPost GetNext as one comma-joined argument.
        If Not getInvYearTerm(FormatFS(Date.Now, "yyyy-MM-dd"), sYearTerm, sInvYm) Then
            GoTo Exit_Handler
        End If

        sInvNoBEFile = msInvE_Dir & "\InvNoBENext.txt"
        If FileExists(sInvNoBEFile) Then File.Delete(sInvNoBEFile)
        sCmd = "InvPost GetNext " & sYearTerm & "," & sInvYm
        ShellAndWait(sCmd)

        If Not FileExists(sInvNoBEFile) Then
            sMsg = _T("取下一批號碼錯誤, 檔案找不到:" & sInvNoBEFile)
            frmMsg.ShowMsg(sMsg)
            GoTo Exit_Handler
        End If

        sInvNoB = ""
        sInvNoE = ""
        sApplyNo = ""
        ' setNextBatch reads the range from the file and writes it to InvNoBE; its own
        ' format-error message may be followed by this one.
        If Not setNextBatch(sInvNoBEFile, sInvNoB, sInvNoE, sApplyNo) Then
            sMsg = "設定下一批號錯誤"
            frmMsg.ShowMsg(sMsg)
            GoTo Exit_Handler
        End If

        sMsg = "電子發票取號成功" & vbCrLf & sInvNoB & "-" & sInvNoE
        sMsg = sMsg & vbCrLf & sApplyNo
        frmMsg.ShowMsg(sMsg)

Exit_Handler:
        ' On Error Resume Next keeps the cleanup from raising a second error while the form is
        ' re-enabled.
        On Error Resume Next
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub
Err_Handler:
        ErrorProc("cmdInvE_init_Click")
        Resume Exit_Handler
    End Sub

    ''' <summary>
    ''' Reads the first line of the file InvPost INIT writes and returns its third comma-separated
    ''' field, e.g. "x,y,KEY" gives KEY. An empty file, or a line with fewer than three fields,
    ''' still returns True with psQRCodeKey unchanged; only an exception returns False.
    ''' </summary>
    Private Function getQRCodeKey(psInvDataFile As String, ByRef psQRCodeKey As String) As Boolean
        On Error GoTo Err_Handler
        Dim sLine As String = ""
        Dim sAry() As String
        Dim sr As StreamReader
        getQRCodeKey = False

        sr = New StreamReader(psInvDataFile, System.Text.Encoding.Default)

        If Not sr.EndOfStream Then sLine = sr.ReadLine()

        sAry = Split(sLine, ",")

        If sAry.Length > 2 Then psQRCodeKey = sAry(2)

        getQRCodeKey = True
Exit_Handler:
        On Error Resume Next
        ' sr is Nothing when the constructor failed, and Resume Next lets Close be skipped in that
        ' case.
        sr.Close()
        Exit Function
Err_Handler:
        ErrorProc("getQRCodeKey")
        Resume Exit_Handler
    End Function

    ''' <summary>
    ''' Prints a trial invoice with fixed values on the selected printer type and port. Header lines
    ''' come from the InvHead0 to InvHead3 parameters and fall back to empty when a parameter is
    ''' absent.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        On Error GoTo Err_Handler

        Dim sInformation As String = ""
        gvInvE = "Y"
        Dim InvP As New InvPrinter()

        With InvP
            .InvPrintType = txtInvPrintType.Text
            .InvPrintPort = txtInvPrintPort.Text
            .StoreID = "AlviRel"
            .POSID = "001"
            If Not goFC.GetParamValue("InvHead0", sInformation) Then
                .Head0 = ""
            Else
                .Head0 = sInformation
            End If
            If Not goFC.GetParamValue("InvHead1", sInformation) Then
                .Head1 = ""
            Else
                .Head1 = sInformation
            End If
            If Not goFC.GetParamValue("InvHead2", sInformation) Then
                .Head2 = ""
            Else
                .Head2 = sInformation
            End If
            If Not goFC.GetParamValue("InvHead3", sInformation) Then
                .Head3 = ""
            Else
                .Head3 = sInformation
            End If
            .InvType = "2"

            .InvNO = "XX00009999"
            .InvDate = "2019/03/22"
            .StoreID = "AlviRel"
            .UserID = "TEST"
            .POSID = "001"
            .BNo = ""
            .CheckNo = "SNO0001"
            .SCharge = 0
            .InvAmt = 140
            .BottomLine1 = "AAA"
            .BottomLine2 = "BBB"
            .RandomCode = "1515"
            .PayType = ""
            .InvPreTaxAmt = 140
            .NTAmt = 0


            ' Each item line has the form name:price:quantity: :amount:, with amount = price *
            ' quantity. For example, the second line ends ":2:20: :40:". The three amounts 10, 40
            ' and 90 add up to the 140 set as InvAmt and InvPreTaxAmt.
            Dim slsList As New List(Of String)
            Dim tmpInvLine As String
            Dim price As Decimal
            Dim Qty As Decimal

            tmpInvLine = ""
            price = 1
            Qty = 10
            tmpInvLine = tmpInvLine & "品名AAA:"
            tmpInvLine = tmpInvLine & price & ":"
            tmpInvLine = tmpInvLine & Qty & ":"
            tmpInvLine = tmpInvLine & " :"
            tmpInvLine = tmpInvLine & price * Qty & ":"
            slsList.Add(tmpInvLine)

            tmpInvLine = ""
            price = 2
            Qty = 20
            tmpInvLine = tmpInvLine & "品名BBB:"
            tmpInvLine = tmpInvLine & price & ":"
            tmpInvLine = tmpInvLine & Qty & ":"
            tmpInvLine = tmpInvLine & " :"
            tmpInvLine = tmpInvLine & price * Qty & ":"
            slsList.Add(tmpInvLine)

            tmpInvLine = ""
            price = 3
            Qty = 30
            tmpInvLine = tmpInvLine & "品名CCC:"
            tmpInvLine = tmpInvLine & price & ":"
            tmpInvLine = tmpInvLine & Qty & ":"
            tmpInvLine = tmpInvLine & " :"
            tmpInvLine = tmpInvLine & price * Qty & ":"
            slsList.Add(tmpInvLine)

            .PrintInv_T70E2(slsList, False)

        End With
Exit_Handler:
        On Error Resume Next
        Exit Sub
Err_Handler:
        ErrorProc("cmdPrint_Click")
        Resume Exit_Handler
    End Sub

    ''' <summary>
    ''' Parses InvPost's GetNext output and makes it the active batch in InvNoBE. The first line
    ''' needs at least five comma-separated fields: start number, end number, application number,
    ''' year-month and a status value. With fewer fields it shows a read error and returns False
    ''' without touching the table. The ByRef outputs are set only after both SQL statements
    ''' succeed.
    ''' </summary>
    Private Function setNextBatch(psInvNoBEFile As String, ByRef psInvNoB As String, ByRef psInvNoE As String, ByRef psApplyNo As String) As Boolean
        On Error GoTo Err_Handler
        Dim sAry() As String
        Dim sLine As String = ""
        Dim sInvNoB As String = ""
        Dim sInvNoE As String = ""
        Dim sInvYm As String = ""
        Dim sApplyNo As String = ""
        Dim sMsg As String = ""
        Dim sr As StreamReader
        Dim sInvStat As String = ""
        setNextBatch = False

        sr = New StreamReader(psInvNoBEFile, System.Text.Encoding.Default)

        If Not sr.EndOfStream Then sLine = sr.ReadLine()

        sAry = Split(sLine, ",")
        If sAry.Length < 5 Then
            sMsg = "讀檔錯誤:" & psInvNoBEFile
            frmMsg.ShowMsg(sMsg)
            GoTo Exit_Handler
        End If

        sInvNoB = sAry(0)
        sInvNoE = sAry(1)
        sApplyNo = sAry(2)
        sInvYm = sAry(3)
        sInvStat = sAry(4)

        ' Every row flagged 'Y' is cleared first, so GetNextInvNo, which reads the flagged row,
        ' finds the new batch. The update and the insert run as separate statements, so a failing
        ' insert leaves no row flagged.
        vSQL = "Update InvNoBE Set InUseFlag = '' Where InUseFlag = 'Y' "
        goFC.Execute(vSQL)

        ' InvNoNext starts at the first number of the range. The application number goes into
        ' Batchid, the year-month field into InvYear and the status field into InvMonth, and
        ' FileDate is the date string goFC supplies.
        vSQL = "Insert into InvNoBE ( InvNoB, InvNoE, InvNoNext, Batchid, InvYear, InvMonth, InUseFlag, FileDate )"
        vSQL = vSQL & " Values ( "
        vSQL = vSQL & " " & QuotStr(sInvNoB) & " , "
        vSQL = vSQL & " " & QuotStr(sInvNoE) & " , "
        vSQL = vSQL & " " & QuotStr(sInvNoB) & " , "
        vSQL = vSQL & " " & QuotStr(sApplyNo) & " , "
        vSQL = vSQL & " " & QuotStr(sInvYm) & " , "
        vSQL = vSQL & " " & QuotStr(sInvStat) & " , "
        vSQL = vSQL & " 'Y' , "
        vSQL = vSQL & " " & goFC.GetDateString
        vSQL = vSQL & " )"

        goFC.Execute(vSQL)

        psInvNoB = sInvNoB
        psInvNoE = sInvNoE
        psApplyNo = sApplyNo

        setNextBatch = True

Exit_Handler:
        On Error Resume Next
        sr.Close()
        Exit Function
Err_Handler:
        ErrorProc("setNextBatch")
        Resume Exit_Handler
    End Function

    ''' <summary>
    ''' Hands out the next number from the active batch and advances the batch's pointer. The
    ''' returned number is InvNoNext as it was read, before the increment. Returns False when no
    ''' batch is flagged or the batch is used up.
    ''' </summary>
    Private Function GetNextInvNo(ByRef psInvNo As String) As Boolean
        On Error GoTo Err_Handler
        Dim sMsg As String = ""
        Dim iRtn As Integer
        Dim iRno As Integer
        Dim rs As FitsRS
        Dim sInvNoB As String
        Dim sInvNoE As String
        Dim sInvNoNext As String
        GetNextInvNo = False
        Do
            goFC.SQL = "Select * from invnobe where inuseflag = 'Y' "
            rs = goFC.Execute
            If rs.EOF Then
                sMsg = "沒有正使用的發票批次"
                frmMsg.ShowMsg(sMsg, App.Title)
                GoTo Exit_Handler
            End If

            iRno = CInt(ValFS(rs("RNo") & ""))
            sInvNoB = rs("InvNoB") & ""
            sInvNoE = rs("InvNoE") & ""
            sInvNoNext = rs("InvNoNext") & ""

            ' This is a string comparison. With a two-letter prefix and eight zero-padded digits
            ' on both sides, it orders the same as the numbers. After the last number E is handed
            ' out, InvNoNext becomes E+1, so the next call reports the batch as used up.
            If sInvNoNext > sInvNoE Then
                sMsg = "該發票批次已用完" & sInvNoB & "-" & sInvNoE
                frmMsg.ShowMsg(sMsg, App.Title)
                GoTo Exit_Handler
            End If

            ' The new pointer keeps the first two characters and adds one to the last eight
            ' digits, padded back to eight; e.g. AB00001234 becomes AB00001235.
            Dim sInvNoNew As String = LeftFS(sInvNoNext, 2) & FormatFS(ValFS(RightFS(sInvNoNext, 8)) + 1, New String("0"c, 8))
            ' The update matches the row on both RNo and the InvNoNext value just read, so if
            ' another station advanced the pointer in between, no row changes. iRtn then reports
            ' zero rows, the clash is logged, and the loop reads the row again and retries with
            ' the new value.
            Dim sCMD As String = " update invnobe set InvNoNext = " & QuotStr(sInvNoNew) & " where rno = " & iRno & " and invnonext = " & QuotStr(sInvNoNext)
            iRtn = 0
            goFC.Execute(sCMD, iRtn)
            If iRtn < 1 Then
                sMsg = "該發票號已被取走,重新再取號" & sInvNoNext
                WriteLog(sMsg)
            Else
                Exit Do
            End If
        Loop

        psInvNo = sInvNoNext
        GetNextInvNo = True
Exit_Handler:
        On Error Resume Next
        Exit Function
Err_Handler:
        ErrorProc("GetNextInvNo")
        Resume Exit_Handler

    End Function


    ''' <summary>
    ''' Lets the user pick the receipt printer type and saves it; picking the blank entry clears the
    ''' InvE setting and stops there. Picking a printer sets InvE to Y, repeats the InvPost file and
    ''' ini checks from the batch button, and prepares a fresh working folder under msInvE_Dir with
    ''' ADD, VOID, UNVOID and ERR subfolders.
    ''' </summary>
    Private Sub cmdInvPrint_Click(sender As Object, e As EventArgs) Handles cmdInvPrint.Click
        On Error GoTo Err_Handler
        Dim vPrinter As frmCombo
        Dim sName As String = ""
        Dim sMsg As String
        Dim sMode As String
        Dim sEndPoint As String
        Dim sPath As String

        vPrinter = New frmCombo
        With vPrinter.fgCode
            .Rows = 1
            .ColWidth(0) = vPrinter.fgCode.Width - 3
            .ColHidden(1) = True
        End With
        vPrinter.fgCode.AddItem("")
        vPrinter.fgCode.AddItem("T70E2")
        ' PickList returning False means the list was closed without a choice, and nothing is
        ' saved.
        If Not vPrinter.PickList(sName, "") Then GoTo Exit_Handler

        txtInvPrintType.Text = sName
        SaveSetting("AlviRel", "IP", "InvPrintType", sName)

        If sName = "" Then
            SaveSetting("AlviRel", "IP", "InvE", "")
        Else
            SaveSetting("AlviRel", "IP", "InvE", "Y")

            If Not FileExists(App.Path & "\InvPost.exe") Then
                sMsg = _T("發票上傳服務程式(InvPost.exe)未安裝!")
                frmMsg.ShowMsg(sMsg)
                GoTo Exit_Handler
            End If

            If Not FileExists(App.Path & "\QRDLL.dll") Then
                sMsg = _T("發票上傳服務程式(QRDLL.dll)未安裝!")
                frmMsg.ShowMsg(sMsg)
                GoTo Exit_Handler
            End If

            If Not FileExists(App.Path & "\InvPost.exe.config") Then
                sMsg = _T("發票上傳服務程式(InvPost.exe.config)未安裝!")
                frmMsg.ShowMsg(sMsg)
                GoTo Exit_Handler
            End If

            If Not FileExists(App.Path & "\InvPost.ini") Then
                sMsg = _T("發票上傳服務程式(InvPost.ini)未安裝!")
                frmMsg.ShowMsg(sMsg)
                GoTo Exit_Handler
            End If
            sEndPoint = getIni(App.Path & "\InvPost.ini", "PARAM", "EndPoint")
            If InStr(sEndPoint, "invoice.cetustek.com.tw", CompareMethod.Text) > 1 Then
                sMsg = "[使用測試網址!]" & vbCrLf & sEndPoint
            Else
                sMsg = "電子發票上傳網址:"
                sMsg = sMsg & vbCrLf & sEndPoint
            End If

            frmMsg.ShowMsg(sMsg)

            sMode = ""
            sMode = getIni(App.Path & "\InvPost.ini", "PARAM", "Mode")
            msInvE_BNo = getIni(App.Path & "\InvPost.ini", "PARAM", "BNo")
            msInvE_POSID = getIni(App.Path & "\InvPost.ini", "PARAM", "POSID")
            msInvE_APIPassword = getIni(App.Path & "\InvPost.ini", "PARAM", "APIPassword")
            sMsg = "公司統編:" & msInvE_BNo
            sMsg = sMsg & vbCrLf & "POSID:" & msInvE_POSID
            sMsg = sMsg & vbCrLf & "APIPassword:" & msInvE_APIPassword
            sMsg = sMsg & vbCrLf & "發票備份上傳資料夾:" & msInvE_Dir
            frmMsg.ShowMsg(sMsg)

            If sMode <> "FIBO" Then putIni(App.Path & "\InvPost.ini", "PARAM", "Mode", "FIBO")

            If Not Directory.Exists(msInvE_Dir) Then
                If Not MakeDirPath(msInvE_Dir) Then
                    sMsg = _T("無法建立資料夾:") & msInvE_Dir
                    frmMsg.ShowMsg(sMsg)
                    GoTo Exit_Handler
                End If
            Else
                ' An existing working folder is not deleted. It is renamed in place to InvE_ plus
                ' a 14-digit yyyyMMddHHmmss stamp of the current time, and an empty folder is then
                ' made under the original name, so files from earlier runs stay beside it.
                My.Computer.FileSystem.RenameDirectory(msInvE_Dir, "InvE_" & FormatFS(Date.Now, "yyyyMMddHHmmss"))
                If Not MakeDirPath(msInvE_Dir) Then
                    sMsg = _T("無法建立資料夾:") & msInvE_Dir
                    frmMsg.ShowMsg(sMsg)
                    GoTo Exit_Handler
                End If
            End If
            sPath = msInvE_Dir & "\ADD"
            If Not DirExists(sPath) Then
                If Not MakeDirPath(sPath) Then
                    sMsg = _T("無法建立資料夾:") & sPath
                    frmMsg.ShowMsg(sMsg)
                    GoTo Exit_Handler
                End If
            End If

            sPath = msInvE_Dir & "\VOID"
            If Not DirExists(sPath) Then
                If Not MakeDirPath(sPath) Then
                    sMsg = _T("無法建立資料夾:") & sPath
                    frmMsg.ShowMsg(sMsg)
                    GoTo Exit_Handler
                End If
            End If

            sPath = msInvE_Dir & "\UNVOID"
            If Not DirExists(sPath) Then
                If Not MakeDirPath(sPath) Then
                    sMsg = _T("無法建立資料夾:") & sPath
                    frmMsg.ShowMsg(sMsg)
                    GoTo Exit_Handler
                End If
            End If

            ' A failure on this last subfolder only shows a message, since nothing else runs
            ' before Exit_Handler.
            sPath = msInvE_Dir & "\ERR"
            If Not DirExists(sPath) Then
                If Not MakeDirPath(sPath) Then
                    sMsg = _T("無法建立資料夾:") & sPath
                    frmMsg.ShowMsg(sMsg)
                End If
            End If
        End If

Exit_Handler:
        On Error Resume Next
        vPrinter = Nothing
        Exit Sub
Err_Handler:
        ErrorProc("cmdInvPrint_Click")
        Resume Exit_Handler
    End Sub

    ''' <summary>
    ''' Lets the user choose the printer port from a fixed list or, through the "..." entry, type
    ''' another port name. The chosen port is saved, and the PrintInvoice and PrintDetail settings
    ''' are switched on with it.
    ''' </summary>
    Private Sub cmdInvPrintPort_Click(sender As Object, e As EventArgs) Handles cmdInvPrintPort.Click
        On Error GoTo Err_Handler
        Dim vPrinter As frmCombo
        Dim sName As String = ""

        vPrinter = New frmCombo
        With vPrinter.fgCode
            .Rows = 1
            .ColWidth(0) = vPrinter.fgCode.Width - 3
            .ColHidden(1) = True
        End With
        vPrinter.fgCode.AddItem("")
        vPrinter.fgCode.AddItem("COM1")
        vPrinter.fgCode.AddItem("COM2")
        vPrinter.fgCode.AddItem("COM3")
        vPrinter.fgCode.AddItem("COM4")
        vPrinter.fgCode.AddItem("NIP")
        vPrinter.fgCode.AddItem("...")
        If Not vPrinter.PickList(sName, "") Then GoTo Exit_Handler

        ' Cancelling the typed entry leaves the earlier port setting untouched.
        If sName = "..." Then
            If frmANumKey.ShowInput2(sName, "COM6/COM7/...") = False Then GoTo Exit_Handler
        End If

        txtInvPrintPort.Text = sName
        SaveSetting("AlviRel", "IP", "InvPrintPort", sName)
        SaveSetting("AlviRel", "IP", "PrintInvoice", "Y")
        SaveSetting("AlviRel", "IP", "PrintDetail", "Y")
Exit_Handler:
        On Error Resume Next
        vPrinter = Nothing
        Exit Sub
Err_Handler:
        ErrorProc("cmdInvPrintPort_Click")
        Resume Exit_Handler
    End Sub

    ''' <summary>
    ''' Issues a trial invoice through ProcInvoice with a buyer number and amount typed by the user
    ''' and a fixed item description and reference. Cancelling the buyer number prompt ends
    ''' silently; cancelling the amount prompt shows a message.
    ''' </summary>
    Private Sub cmdTestInv_Click(sender As Object, e As EventArgs) Handles cmdTestInv.Click
        On Error GoTo Err_Handler
        Dim ldAmt As Decimal
        Dim sAmt As String = ""
        Dim sInvNo As String
        Dim sBuyerNo As String

        ldAmt = 0
        sBuyerNo = ""
        If frmANumKey.ShowInput2(sBuyerNo, _T("請輸入客戶統一編號")) = False Then GoTo Exit_Handler

        If frmANumKey.ShowInput2(sAmt, _T("請輸入發票金額")) = False Then
            frmMsg.ShowMsg("請檢查發票金額")
            GoTo Exit_Handler
        End If

        ' An amount that ValFS reads as zero or below is refused before ProcInvoice is called.
        If ValFS(sAmt) <= 0 Then
            frmMsg.ShowMsg("發票金額不能為0!!!")
            GoTo Exit_Handler
        End If
        ldAmt = ValFS(sAmt)
        sInvNo = ""
        ProcInvoice(sBuyerNo, "電腦週邊", ldAmt, "001A190326-003", sInvNo)
Exit_Handler:
        On Error Resume Next
        Exit Sub
Err_Handler:
        ErrorProc("cmdTestInv_Click")
        Resume Exit_Handler
    End Sub

End Class
