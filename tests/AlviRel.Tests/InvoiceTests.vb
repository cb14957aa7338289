''' <summary>Invoice printer settings, test print, number batches, issuing and voiding invoices.</summary>
Public Class InvoiceTests
    ''' <summary>
    ''' InvDir is the invoice folder under App.Path. Ready creates its ADD and VOID subfolders, and
    ''' Sent reads files either from this folder or from its DONE subfolder.
    ''' </summary>
    Private ReadOnly InvDir As String = IO.Path.Combine(App.Path, "InvE")
    ''' <summary>
    ''' The printer port is a plain file, so the tests can read back whatever was printed with
    ''' ReadAllText.
    ''' </summary>
    Private ReadOnly Port As String = IO.Path.Combine(App.Path, "port.txt")

    ''' <summary>
    ''' Answers a frmCombo by selecting the given row and pressing OK. Row numbers are positions in
    ''' that combo's list. For example, Pick(2) before cmdInvPrint selects the type that
    ''' TestPrinterType then reads back as "T70E2".
    ''' </summary>
    Private Sub Pick(row As Integer)
        Answer(Sub(f)
                   CType(f, frmCombo).fgCode.Row = row
                   CType(f, frmCombo).cmdOK.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Answers a frmANumKey by typing the text and pressing OK. Each call answers one prompt, in
    ''' the order the calls are made.
    ''' </summary>
    Private Sub Keyin(text As String)
        Answer(Sub(f)
                   CType(f, frmANumKey).txtInput.Text = text
                   CType(f, frmANumKey).cmdOK.PerformClick()
               End Sub)
    End Sub

    ''' <summary>The state after the printer setup: printer type and port chosen, invoice folders made.</summary>
    Private Function Ready(dept As String) As fmMain
        Dim fm = NewMain(dept)
        fm.txtInvPrintType.Text = "T70E2"
        fm.txtInvPrintPort.Text = Port
        ' Deleting the port file means a later ReadAllText(Port) sees only what this test printed,
        ' and it throws if nothing was printed.
        IO.File.Delete(Port)
        IO.Directory.CreateDirectory(InvDir & "\ADD")
        IO.Directory.CreateDirectory(InvDir & "\VOID")
        Return fm
    End Function

    ''' <summary>
    ''' Adds a number range already in use. The first number b is passed twice because it is both
    ''' the range start and the next number to issue.
    ''' </summary>
    Private Sub Batch(b As String, e As String)
        goFC.ExecuteParam("insert into invnobe (invnob, invnoe, invnonext, inuseflag) values (?, ?, ?, 'Y')", b, e, b)
    End Sub

    ''' <summary>
    ''' The two Keyin calls answer the prompts of cmdTestInv in order: the buyer number 12345675
    ''' first, then the amount.
    ''' </summary>
    Private Sub TestInv(fm As fmMain, amt As String)
        Keyin("12345675")
        Keyin(amt)
        Click(fm.cmdTestInv)
    End Sub

    ''' <summary>A file of the invoice folder, in its place or where InvPost moved it once sent.</summary>
    Private Function Sent(part As String) As String
        Dim ls = InvDir & "\" & part
        ' The file is looked for in its own place first, then under DONE. When it is in neither,
        ' Nothing is returned, which the void refusal test uses to show that no file was written.
        If IO.File.Exists(ls) Then Return IO.File.ReadAllText(ls)
        ls = InvDir & "\DONE\" & part
        Return If(IO.File.Exists(ls), IO.File.ReadAllText(ls), Nothing)
    End Function

    Private Function SaleShown() As fmMain
        ' Seeds sale S1, dated today, in three places: the header, one line of 10 × 100 = 1000,
        ' and a receivable of 1000. The sale total seen later is therefore 1000.
        goFC.Execute("insert into sale_h (sinno, sindate, deptno, suppno, sliptype) values ('S1', current_date, '001', '06010001', 'A');" &
                     "insert into sale (sinno, sindate, deptno, suppno, itemno, stkno, inqty, inprice, inamt) values ('S1', current_date, '001', '06010001', 1, 'A1001', 10, 100, 1000);" &
                     "insert into recv_i (iouno, deptno, custno, iouamt) values ('S1', '001', '06010001', 1000)", 0)
        Dim fm = Ready("001")
        ' The start and end dates are both today, so the query finds only S1.
        fm.txtSinDateB.Text = Format(Today, "yyyy-MM-dd")
        fm.txtSinDateE.Text = fm.txtSinDateB.Text
        Click(fm.cmdQuerySale)
        Check(fm.lblSinNoQ.Text = "S1", "sale shown")
        Return fm
    End Function

    Public Sub TestPrinterType()
        ' The registry value is restored in Finally, so the type chosen here does not carry over
        ' after the test, even if the test fails.
        Dim old = GetSetting("AlviRel", "IP", "InvPrintType")
        Try
            IO.Directory.CreateDirectory(InvDir)
            ' A file placed in the existing folder lets the test check that the folder is
            ' replaced: old.txt must be gone afterwards.
            IO.File.WriteAllText(InvDir & "\old.txt", "")
            Dim fm = NewMain("001")
            Pick(2)
            Click(fm.cmdInvPrint)
            Check(fm.txtInvPrintType.Text = "T70E2" AndAlso GetSetting("AlviRel", "IP", "InvPrintType") = "T70E2", "type shown and kept")
            Check(Saw("電子發票上傳網址") AndAlso Saw("公司統編:12345678"), "endpoint and InvPost.ini shown")
            Check(getIni(App.Path & "\InvPost.ini", "PARAM", "Mode") = "FIBO", "Mode=FIBO")
            Check(Not IO.File.Exists(InvDir & "\old.txt"), "old folder renamed")
            For Each ls In {"ADD", "VOID", "UNVOID", "ERR"}
                Check(IO.Directory.Exists(InvDir & "\" & ls), ls & " made")
            Next
        Finally
            SaveSetting("AlviRel", "IP", "InvPrintType", old)
        End Try
    End Sub

    Public Sub TestPrinterPort()
        Dim old = GetSetting("AlviRel", "IP", "InvPrintPort")
        Try
            Dim fm = NewMain("001")
            ' List row 7 leads to a typed entry, which the following Keyin answers with the port
            ' path.
            Pick(7)
            Keyin(Port)
            Click(fm.cmdInvPrintPort)
            Check(fm.txtInvPrintPort.Text = Port AndAlso GetSetting("AlviRel", "IP", "InvPrintPort") = Port, "typed port shown and kept")
        Finally
            SaveSetting("AlviRel", "IP", "InvPrintPort", old)
        End Try
    End Sub

    Public Sub TestTestPrint()
        Dim fm = Ready("001")
        Click(fm.cmdPrint)
        Dim ls = IO.File.ReadAllText(Port)
        ' The test invoice shows its number with a dash, a line of 3 × 30 = 90 and a total of 140.
        Check(ls.Contains("XX-00009999") AndAlso ls.Contains("品名CCC") AndAlso ls.Contains("3 x 30 = 90") AndAlso ls.Contains("總計:140"), "test invoice printed: " & ls)
    End Sub

    Public Sub TestNextBatch()
        Click(NewMain("001").cmdInvE_SetNextBatch)
        ' Department 001 is refused. The empty invnobe table shows that no batch was fetched.
        Check(Saw("需在總公司執行本程式") AndAlso Scalar("select count(*) from invnobe") = "0", "branch refused")
        Click(NewMain("000").cmdInvE_SetNextBatch)
        ' At department 000, the QRCodeKey from InvPost.ini is copied into xxparam.
        Check(Scalar("select paramvalue from xxparam where paramname = 'InvE_QRCodeKey'") = getIni(App.Path & "\InvPost.ini", "PARAM", "QRCodeKey"), "QR-code key kept")
        Dim b = Scalar("select invnob from invnobe where inuseflag = 'Y'")
        Check(b <> "" AndAlso Scalar("select invnonext from invnobe") = b AndAlso Saw("電子發票取號成功" & vbCrLf & b), "batch in use")
    End Sub

    Public Sub TestBatchOrderUsedUpAndNext()
        ' The batch holds exactly two numbers, so the third of the three test invoices must be
        ' refused.
        Batch("ZZ00000001", "ZZ00000002")
        Dim fm = Ready("000")
        For i = 1 To 3
            TestInv(fm, "10")
        Next
        ' Ordering by rno gives the numbers in the order they were issued.
        Check(Scalar("select string_agg(invno, ',' order by rno) from invoice") = "ZZ00000001,ZZ00000002", "numbers in order")
        Check(Saw("該發票批次已用完ZZ00000001-ZZ00000002"), "used-up batch stops")
        Click(fm.cmdInvE_SetNextBatch)
        Dim b = Scalar("select invnob from invnobe where inuseflag = 'Y'")
        ' The new batch must start with "AB" and be the only one flagged Y. This shows that the
        ' used-up ZZ batch is no longer in use.
        Check(Scalar("select count(*) from invnobe where inuseflag = 'Y'") = "1" AndAlso b.StartsWith("AB"), "new batch in use")
        TestInv(fm, "10")
        Check(Scalar("select invno from invoice order by rno desc limit 1") = b, "next number from the new batch")
    End Sub

    Public Sub TestTestInvoice()
        Batch("ZZ00000001", "ZZ00000050")
        TestInv(Ready("001"), "105")
        ' bno is the first keyed value and invamt is the second. checkno is compared with the
        ' fixed string this department produces.
        Check(Scalar("select bno || ':' || invamt || ':' || checkno from invoice where invno = 'ZZ00000001'") = "12345675:105:001A190326-003", "invoice row")
        Check(Scalar("select dscp || ':' || amt from inve where invno = 'ZZ00000001'") = "電腦週邊:105", "inve row")
        Check(Scalar("select invnonext from invnobe") = "ZZ00000002", "batch moved on")
        Dim ls = Sent("ADD\ZZ00000001.txt")
        ' The upload line is date, time, check number and buyer, then 100, 5 and 105: net plus
        ' tax, which add up to the 105 keyed in. The next line is the detail line with description
        ' and amount.
        Check(ls IsNot Nothing AndAlso Text.RegularExpressions.Regex.IsMatch(ls, "^\d{4}-\d\d-\d\d,\d\d:\d\d:\d\d,001A190326-003,12345675,,,\d{4},100,5,105,5,,電腦週邊,0\r?\n電腦週邊:105:1: :105:"), "upload file: " & ls)
        Check(IO.File.ReadAllText(Port).Contains("ZZ-00000001"), "printed")
    End Sub

    Public Sub TestPrintInvForSale()
        Batch("ZZ00000001", "ZZ00000050")
        Dim fm = SaleShown()
        Dim lsBNo = ""
        ' The amount is answered first. The next handler reads the buyer number already in the box
        ' before pressing OK, which shows that it was prefilled. Pick(2) then answers the list
        ' shown after that.
        Keyin("1000")
        Answer(Sub(f)
                   lsBNo = CType(f, frmANumKey).txtInput.Text
                   CType(f, frmANumKey).cmdOK.PerformClick()
               End Sub)
        Pick(2)
        Click(fm.cmdPrintInv)
        Check(lsBNo = "12345675", "buyer number prefilled")
        Check(Saw("發票號碼:ZZ00000001") AndAlso fm.lblInvNoQ.Text = "ZZ00000001", "number shown")
        Check(Scalar("select remark || bno || invamt from invoice") = "訂金款123456751000", "invoice row")
        ' Joining the three subqueries checks in one value that the number is written to sale_h,
        ' sale and recv_i.
        Check(Scalar("select (select invno from sale_h) || (select invno from sale) || (select invno from recv_i)") = "ZZ00000001ZZ00000001ZZ00000001", "number on the sale")
    End Sub

    Public Sub TestInvoiceRefusals()
        Dim fm = SaleShown()
        ' Zero is refused for a test invoice. The next amount, 1001, is one above the 1000 total
        ' of S1.
        Keyin("12345675")
        Keyin("0")
        Click(fm.cmdTestInv)
        Check(Saw("發票金額不能為0"), "test invoice of 0 refused")
        Keyin("1001")
        Click(fm.cmdPrintInv)
        Check(Saw("發票金額不能大於銷售單金額:1000"), "above the sale total refused")
        ' An amount of 1000 and an empty buyer pass the earlier checks. No batch was inserted in
        ' this test, so issuing stops before any number is shown.
        Keyin("1000")
        Keyin("")
        Pick(1)
        Click(fm.cmdPrintInv)
        Check(Saw("沒有正使用的發票批次") AndAlso Not Saw("發票號碼:") AndAlso fm.lblInvNoQ.Text = "", "no batch: nothing issued")
        ' With the printer type cleared, issuing is refused and the invoice table stays empty.
        fm.txtInvPrintType.Text = ""
        Click(fm.cmdPrintInv)
        Check(Saw("需設定發票印表型別") AndAlso Scalar("select count(*) from invoice") = "0", "printer type required")
    End Sub

    Public Sub TestVoid()
        ' The invoice row is inserted directly. The prompts are answered in order: the number is
        ' keyed in, then Yes confirms the void.
        goFC.Execute("insert into invoice (invno, invdate, invamt) values ('ZZ00000007', current_date, 105)", 0)
        Keyin("ZZ00000007")
        Press("cmdYes")
        Click(Ready("000").cmdInvE_VOID)
        Check(Saw("發票金額:105"), "asked")
        Check(Scalar("select delmark from invoice") = "X", "marked void")
        Check(Scalar("select count(*) from xxaplog where logmsg = '發票號碼:ZZ00000007'") = "1", "logged")
        Dim ls = Sent("VOID\ZZ00000007.DEL")
        ' The third comma-separated field of the .DEL file is a time of day. Joined to today's
        ' date, it must be within 2 minutes of Now.
        Check(ls IsNot Nothing AndAlso Math.Abs((CDate(Format(Now, "yyyy-MM-dd ") & ls.Split(","c)(2)) - Now).TotalMinutes) < 2, "void file written with the time of day: " & ls)
    End Sub

    Public Sub TestVoidRefusals()
        ' ZZ00000008 starts with delmark X, so it is already void.
        goFC.Execute("insert into invoice (invno, invdate, invamt, delmark) values ('ZZ00000008', current_date, 105, 'X')", 0)
        ' Department 001 is refused before any number is asked for.
        Click(Ready("001").cmdInvE_VOID)
        Check(Saw("需在總公司執行本程式"), "branch refused")
        Dim fm = NewMain("000")
        Keyin("ZZ00000009")
        Click(fm.cmdInvE_VOID)
        Check(Saw("沒有找到發票資料:ZZ00000009"), "unknown refused")
        Keyin("ZZ00000008")
        Click(fm.cmdInvE_VOID)
        Check(Saw("本發票已作廢") AndAlso Sent("VOID\ZZ00000008.DEL") Is Nothing, "voided again refused")
    End Sub
End Class
