' Issues and voids electronic invoices for a sale from the main form, and also holds a
' program-update button and a closing-date check. The print click checks the printer settings, the
' amount and the customer tax number, picks an item description, then calls ProcInvoice.
' ProcInvoice saves the invoice row, has saveInvE_FIBO build the detail lines, writes a text file
' under msInvE_Dir\ADD, prints, and launches InvPost.exe. After a successful ProcInvoice, the
' click writes the new number onto the sale header, sale lines, receipt rows and grid. Voiding
' writes a .DEL file under msInvE_Dir\VOID before it marks the invoice row.
Imports System.Environment

Imports C1.Win.C1FlexGrid
Imports ADODB

Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only at the end of the normal path, and psInvNo then receives the printed
    ''' number; each early Exit Function leaves the False set at the start.
    ''' </summary>
    Private Function ProcInvoice(ByVal pvCustBNo As String, ByVal pvTotalDscp As String, ByVal pdInvAmt As Decimal, ByVal pvSinno As String, ByRef psInvNo As String) As Boolean
        ' With Resume Next in the handler, an error is logged and execution continues at the next
        ' statement. vStep holds the last completed step, so the log shows how far the invoice got.
        On Error GoTo ErrorHandler
        Dim vDate As Date
        Dim vDateStr As String
        Dim voInvPrn As InvPrinter
        Dim vStep As String
        Dim vValue As String = ""

        vStep = ""
        ProcInvoice = False

        Dim uINVOICE As New INVOICE

        Dim vNextNo As String = ""
        vSQL = ""

        Dim vMsg As String
        Dim items As List(Of String)
        Dim vList As String

        ' GetNextInvNo fills vNextNo; without a number, nothing is saved or printed.
        If Not GetNextInvNo(vNextNo) Then Exit Function

        vDate = Now()
        vStep = "dOPDate=" & vDate
        ' This one formatted date is used for InvDate and OPDate and later for the printer's
        ' InvDate, so the saved and printed dates agree; InvMonth takes yyyyMM from the same
        ' moment.
        vDateStr = FormatFS(vDate, gCalendar)
        gvInvE = "Y"

        voInvPrn = New InvPrinter
        voInvPrn.InvPrintType = txtInvPrintType.Text
        voInvPrn.InvPrintPort = txtInvPrintPort.Text
        voInvPrn.StoreID = "AlviRel"
        voInvPrn.POSID = msInvE_POSID

        ' vValue is reused across these parameter lookups, so each Else branch sets an empty
        ' string instead of carrying over the previous header or key.
        If goFC.GetParamValue("InvHead0", vValue) Then
            voInvPrn.Head0 = vValue
        Else
            voInvPrn.Head0 = ""
        End If

        If goFC.GetParamValue("InvHead1", vValue) Then
            voInvPrn.Head1 = vValue
        Else
            voInvPrn.Head1 = ""
        End If

        If goFC.GetParamValue("InvHead2", vValue) Then
            voInvPrn.Head2 = vValue
        Else
            voInvPrn.Head2 = ""
        End If

        If goFC.GetParamValue("InvHead3", vValue) Then
            voInvPrn.Head3 = vValue
        Else
            voInvPrn.Head3 = ""
        End If

        If goFC.GetParamValue("InvE_QRCodeKey", vValue) Then
            voInvPrn.InvE_QRCodeKey = vValue
        Else
            voInvPrn.InvE_QRCodeKey = ""
        End If
        voInvPrn.InvType = "2"

        vStep = "moInvPrn Init OK"

        uINVOICE.InvNo = vNextNo
        uINVOICE.CheckNo = pvSinno
        uINVOICE.InvDate = vDateStr
        uINVOICE.OPDate = vDateStr
        uINVOICE.InvMonth = FormatFS(vDate, "yyyyMM")
        uINVOICE.StoreID = "AlviRel"
        uINVOICE.UserID = gCustName
        uINVOICE.POSID = msInvE_POSID
        uINVOICE.BNo = pvCustBNo
        uINVOICE.SCharge = 0
        uINVOICE.InvAmt = pdInvAmt
        uINVOICE.InvType = voInvPrn.InvType
        uINVOICE.Remark = ""

        ' AddNew must succeed before any e-invoice data exists, so on failure there is nothing to
        ' remove and the function just reports the number and exits.
        If Not uINVOICE.AddNew(goFC) Then
            vMsg = "發票檔無法存入, 發票號碼: " & uINVOICE.InvNo
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Function
        End If

        vStep = "uINVOICE.AddNew OK"

        ' The printer fields are copied from the saved record, so the printout matches what was
        ' stored.
        voInvPrn.InvNO = uINVOICE.InvNo
        vStep = "moInvPrn.InvNo=" & voInvPrn.InvNO

        voInvPrn.InvDate = vDateStr
        voInvPrn.StoreID = uINVOICE.StoreID
        voInvPrn.UserID = uINVOICE.UserID
        voInvPrn.POSID = uINVOICE.POSID
        voInvPrn.BNo = uINVOICE.BNo
        voInvPrn.CheckNo = uINVOICE.CheckNo
        voInvPrn.PayType = "5"
        voInvPrn.SCharge = uINVOICE.SCharge
        voInvPrn.InvAmt = uINVOICE.InvAmt

        Randomize()
        ' Int(Rnd() * 9999) gives 0 to 9998, padded to four digits, so 37 becomes "0037";
        ' Randomize reseeds first so codes vary between runs.
        voInvPrn.RandomCode = Format(Int(Rnd() * 9999), "0000")
        items = New List(Of String)
        Dim item As String
        ' saveInvE_FIBO fills items with the detail lines used for the text file and the printout.
        ' If it fails, the invoice row just added and any inve rows with the same number are
        ' deleted, so the number is not left half-issued.
        If Not saveInvE_FIBO(pvTotalDscp, voInvPrn, items) Then
            vMsg = "電子發票寫入資料庫有問題,本交易無法開立發票"
            frmMsg.ShowMsg(vMsg, "", False)
            WriteLog("ProcInvoice:" & vMsg)
            vSQL = "delete from invoice where invno = " & QuotStr(vNextNo)
            goFC.Execute(vSQL)
            vSQL = "delete from inve where invno = " & QuotStr(vNextNo)
            goFC.Execute(vSQL)
            Exit Function

        End If
        ' Item lines are echoed to the console only when CheckIDE reports true.
        If CheckIDE() Then
            For Each item In items
                Console.WriteLine("Items:" & item)
            Next
        End If

        ' vList is one comma-separated record in a fixed field order: date, time, sale number, tax
        ' number, carrier code, love code, random code, pre-tax amount, tax, total, pay type,
        ' carrier type, description and tax-free amount. WriteInvE receives it together with
        ' items.
        vList = ""
        vList = uINVOICE.InvDate
        vList = vList & "," & FormatFS(Now(), "HH:mm:ss")
        vList = vList & "," & uINVOICE.CheckNo               '單號
        vList = vList & "," & uINVOICE.BNo
        vList = vList & "," & voInvPrn.CarrierCode           '載具
        vList = vList & "," & voInvPrn.LoveCode              '愛心碼
        vList = vList & "," & voInvPrn.RandomCode            '隨機碼,任意
        vList = vList & "," & voInvPrn.InvPreTaxAmt           '銷售額(未稅)
        ' Tax is the total minus the pre-tax amount, minus the tax-free part as well when the
        ' invoice is only partly tax-free. For example, total 1050, pre-tax 1000 and tax-free 0
        ' take the Else branch: 1050 - 1000 - 0 = 50. The subtraction is evaluated before the &
        ' concatenation.
        If voInvPrn.NTAmt = uINVOICE.InvAmt Then
            vList = vList & "," & uINVOICE.InvAmt - (voInvPrn.InvPreTaxAmt) '稅額
        Else
            vList = vList & "," & (uINVOICE.InvAmt - (voInvPrn.InvPreTaxAmt)) - voInvPrn.NTAmt
        End If
        vList = vList & "," & uINVOICE.InvAmt                '總計
        vList = vList & "," & voInvPrn.PayType               '付款方式
        vList = vList & "," & voInvPrn.CarrierType           '載具型別
        vList = vList & "," & pvTotalDscp                    '品名
        vList = vList & "," & voInvPrn.NTAmt                '免稅金額

        ' The file is named after the invoice number in the ADD subfolder. A write failure is only
        ' reported, and the printing and the True result still follow.
        If Not WriteInvE(vList, items, AddBackslash(msInvE_Dir, "\") & "ADD\" & voInvPrn.InvNO & ".txt") Then
            vMsg = "發票文字檔寫入錯誤"
            frmMsg.ShowMsg(vMsg, "", False)
        End If

        vStep = "WriteInvE.OK"

        voInvPrn.PrintInv_T70E2(items, False)

        ' The caller uses this number to mark the sale records.
        psInvNo = voInvPrn.InvNO
        StartProg("InvPost.exe", "", 0)

        ProcInvoice = True

ExitFunction:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ErrorProc("ProcInvoice:" & vStep)
        Resume Next
    End Function
    ''' <summary>
    ''' The customer comes from lblSuppNameQ.Tag and the default tax number from that customer's
    ''' BNo1. If no Cust row matches, the default stays empty for the user to type.
    ''' </summary>
    Private Sub cmdPrintInv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintInv.Click
        On Error GoTo ErrorHandler
        Dim vTotalDscp As String
        Dim vMsg As String
        Dim vInvAmt As Decimal
        Dim vInvNo As String

        Dim vInvBNo As String = ""
        Dim vCustNo As String = ""
        Dim vRS As FitsRS
        Dim vKeyin As String = ""
        Dim vTotalAmt As Decimal
        Dim vSinNo As String

        vCustNo = lblSuppNameQ.Tag

        vSQL = "Select * From Cust Where CustNo = " & QuotStr(vCustNo)
        vRS = goFC.Execute(vSQL)
        If Not vRS.EOF Then
            vInvBNo = vRS("BNo1") & ""
        End If

        ' Both printer settings are checked before any prompt, because ProcInvoice copies them
        ' into the printer object.
        If txtInvPrintType.Text = "" Then
            vMsg = "需設定發票印表型別"
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Sub
        End If
        If txtInvPrintPort.Text = "" Then
            vMsg = "需設定發票印表連接埠"
            frmMsg.ShowMsg(vMsg, "", False)
            Exit Sub
        End If

        vSinNo = lblSinNoQ.Text

        vMsg = "銷貨單:" & vSinNo

        ' The amount typed in must be above 0 and no more than the total from CalcSaleTotalAmt.
        ' With a total of 800, the values 0 and 900 are refused and 800 is accepted.
        vTotalAmt = CalcSaleTotalAmt()

        vInvAmt = 0
        If frmANumKey.ShowInput2(vKeyin, _T("請輸入發票金額", ""), "") = False Then Exit Sub

        If ValFS(vKeyin) <= 0 Then
            frmMsg.ShowMsg("發票金額不能為0!!!", "", False)
            Exit Sub
        End If

        vInvAmt = ValFS(vKeyin)

        If vInvAmt > vTotalAmt Then
            frmMsg.ShowMsg("發票金額不能大於銷售單金額:" & vTotalAmt, "", False)
            Exit Sub
        End If

        ' The prompt starts with the stored BNo1, and cancelling stops before any invoice is made.
        If frmANumKey.ShowInput2(vInvBNo, _T("請輸入客戶統一編號", ""), vInvBNo) = False Then
            Exit Sub
        End If

        ' The description defaults to the first list entry. Choosing "..." asks for free text, and
        ' an empty result keeps the default.
        vTotalDscp = "電腦週邊"
        Dim objForm As New frmCombo
        With objForm
            .fgCode.Rows = 1
            .fgCode.ColWidth(0) = .fgCode.Width - 3
            .fgCode.ColHidden(1) = True
            .fgCode.AddItem("電腦週邊")
            .fgCode.AddItem("訂金款")
            .fgCode.AddItem("維修費")
            .fgCode.AddItem("...")

            If .PickList(vKeyin, "", "", "") = False Then Exit Sub
            If vKeyin = "..." Then
                vKeyin = ""
                If frmANumKey.ShowInput2(vKeyin, "請輸入品項科目名稱...", "") = False Then Exit Sub
            End If

        End With

        If vKeyin <> "" Then
            vTotalDscp = vKeyin
        End If

        vInvNo = ""
        ' If ProcInvoice fails, nothing is updated. On success, the description goes into the
        ' invoice remark, and the number goes to sale_h and sale by sale number, to recv_i where
        ' iouno equals that sale number, and to the grid's current row.
        If Not ProcInvoice(vInvBNo, vTotalDscp, vInvAmt, vSinNo, vInvNo) Then Exit Sub
        vMsg = "發票號碼:" & vInvNo
        frmMsg.ShowMsg(vMsg, "", False)

        goFC.SQL = "update invoice set remark = " & QuotStr(vTotalDscp) & " where invno = " & QuotStr(vInvNo)
        goFC.Execute()

        goFC.SQL = "update sale_h set invno = " & QuotStr(vInvNo) & " where sinno = " & QuotStr(vSinNo)
        goFC.Execute()

        goFC.SQL = "update sale set invno = " & QuotStr(vInvNo) & " where sinno = " & QuotStr(vSinNo)
        goFC.Execute()

        goFC.SQL = "update recv_i set invno = " & QuotStr(vInvNo) & " where iouno = " & QuotStr(vSinNo)
        goFC.Execute()

        lblInvNoQ.Text = vInvNo
        mSaleListGrid.Item(mSaleListGrid.Row, "invno") = vInvNo

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdPrintInv_Click")
        Resume Next

    End Sub
    ''' <summary>
    ''' Voiding runs only when gCustName matches one fixed value; otherwise a message is shown and
    ''' the form stays enabled.
    ''' </summary>
    Private Sub cmdInvE_VOID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInvE_VOID.Click
        On Error GoTo ErrorHandler
        Dim vDate As String
        Dim vRS As FitsRS
        Dim vMsg As String

        Dim vKeyin As String = ""
        If gCustName <> "lorsafen" Then
            vMsg = "需在總公司執行本程式"
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo ErrorExit
        End If
        Dim vInvNo As String = ""
        If frmANumKey.ShowInput2(vKeyin, "請輸入要作廢的發票號碼..", "") = False Then GoTo ErrorExit

        Dim vDelMark As Object
        Dim vBNo As String
        Dim vAmt As String

        vInvNo = vKeyin
        ' The form is disabled with a wait cursor to block further clicks, and every later exit
        ' passes through ErrorExit, which restores both.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        DoEvents()

        vDate = ""
        vDate = FormatFS(Now, "yyyy-MM-dd")

        If vInvNo = "" Then
            GoTo ErrorExit
        End If

        goFC.SQL = " select * from invoice where invno = " & QuotStr(vInvNo)
        vRS = goFC.Execute()
        If vRS.EOF Then
            vMsg = "沒有找到發票資料:" & vInvNo
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo ErrorExit
        End If
        ' vDate is replaced by the invoice's own date, which becomes the first field of the void
        ' file.
        vDate = vRS("InvDate") & ""
        vDelMark = vRS("delmark") & ""
        vBNo = vRS("BNo") & ""
        vAmt = vRS("InvAmt") & ""

        ' A non-empty delmark means the invoice is already voided; the mark is shown and nothing
        ' is written.
        If vDelMark <> "" Then
            bmBase.vMsg = "本發票已作廢, 無法執行" & vDelMark
            frmSure.ShowMsg(bmBase.vMsg, "", "N", "", "")
            GoTo ErrorExit
        End If

        vMsg = _T("發票號碼:", "") & vInvNo & vbCrLf
        vMsg = vMsg & _T("發票金額:", "") & vAmt & vbCrLf
        vMsg = vMsg & _T("請確定是否要作廢此筆交易?", "")

        If frmSure.ShowMsg(vMsg, "", True) = False Then
            GoTo ErrorExit
        End If

        ' Resume Next here lets the code test Err.Number itself, so a failed file write ends the
        ' void before the invoice row is marked.
        On Error Resume Next
        Err.Number = 0
        Dim vcontent As String
        vcontent = ""
        ' The record holds the original invoice date, today's date, the current time and the tax
        ' number, saved as VOID\<number>.DEL.
        vcontent = vDate & ","
        vcontent = vcontent & FormatFS(Now, "yyyy/MM/dd") & ","
        vcontent = vcontent & FormatFS(Now, "HH:mm:ss") & ","
        vcontent = vcontent & vBNo
        WriteText(vcontent, AddBackslash(msInvE_Dir, "\") & "VOID\" & vInvNo & ".DEL", Nothing)

        If Err.Number <> 0 Then
            bmBase.vMsg = "寫入電子發票上傳檔案有問題,無法刪除發票" & vInvNo
            goFC.WriteAPLog(App.EXEName, "發票作廢", bmBase.vMsg)
            frmSure.ShowMsg(bmBase.vMsg, "", "N", "", "")
            GoTo ErrorExit
        End If
        On Error GoTo ErrorHandler
        DoEvents()
        vSQL = "UPDATE INVOICE SET DelMark = 'X' "
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " WHERE InvNo = " & QuotStr(vInvNo)
        ' The void is logged only when exactly one row changed; any other count is reported to the
        ' user, though the .DEL file is already written.
        goFC.Execute(vSQL, vRecAffected)
        If vRecAffected = 1 Then
            goFC.WriteAPLog(App.EXEName, "發票作廢", "發票號碼:" & vInvNo)
        Else
            vMsg = "修改發票檔作廢記號失敗, 請檢查"
            frmMsg.ShowMsg(vMsg, "", False)
        End If

        StartProg("InvPost.exe", "du", 0)

ErrorExit:
        On Error Resume Next
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub
ErrorHandler:
        ErrorProc("cmdInvE_VOID_click")
        Resume Next
    End Sub

    ''' <summary>
    ''' The button is hidden while FTPUpdateProg runs, and ExitSub shows it again whether the update
    ''' returned normally or an error was logged.
    ''' </summary>
    Private Sub cmdUpdateProg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateProg.Click
        On Error GoTo ErrorHandler

        cmdUpdateProg.Visible = False
        DoEvents()
        FTPUpdateProg("AlviRel.EXE", True)

ExitSub:
        On Error Resume Next
        cmdUpdateProg.Visible = True
        Exit Sub
ErrorHandler:
        ErrorProc("cmdUpdateProg_Click")
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns False only when the date is on or before the ClosePODate parameter. Department
    ''' "001", an empty or non-date value, and an empty parameter all return True. A date equal to
    ''' the close date is refused because the test is &lt;=, while the next day passes.
    ''' </summary>
    Private Function CheckCloseDate(ByVal psCheckDate As String) As Boolean
        On Error GoTo ErrorHandler

        If My.Application.DeptNo = "001" Then
            CheckCloseDate = True
            Exit Function
        End If
        If psCheckDate = "" Then
            CheckCloseDate = True
            Exit Function
        End If
        If Not IsDate(psCheckDate) Then
            CheckCloseDate = True
            Exit Function
        End If
        Dim vCloseDate As String
        vCloseDate = goFC.Param("ClosePODate", "")
        If vCloseDate = "" Then
            CheckCloseDate = True
            Exit Function
        End If

        If CVDate(psCheckDate) <= CVDate(vCloseDate) Then
            Dim vMsg As String
            vMsg = "不能新增/修改在關帳日(" & vCloseDate & ")之前的帳務"
            frmSure.ShowMsg(vMsg, App.Title, False)
            CheckCloseDate = False
            Exit Function
        End If

        CheckCloseDate = True
ExitSub:
        On Error Resume Next
        Exit Function
ErrorHandler:
        ErrorProc("CheckCloseDate")
        Resume Next
    End Function
    ''' <summary>
    ''' This handler and the next one keep their events wired but do nothing.
    ''' </summary>
    Private Sub lblDueDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDueDate.Click
    End Sub
    Private Sub txtRecvDate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRecvDate.TextChanged
    End Sub

End Class
