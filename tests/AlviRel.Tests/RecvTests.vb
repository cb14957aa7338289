''' <summary>Receivables of saved sales, their payments and the mode-tab totals.</summary>
Public Class RecvTests
    ''' <summary>Saves through the sale screens a slip of the customer with one A1001 line and the tax (63); its number.</summary>
    Private Shared Function Sale(fm As fmMain, Optional custNo As String = "06010001", Optional sinDate As String = "") As String
        ' The customer-search handler is set up before cmdCust. It searches by number and picks
        ' the first row found.
        UI.Click(fm.cmdAddSale)
        ' An empty sinDate keeps the date the new sale starts with.
        If sinDate <> "" Then fm.txtSINDate.Text = sinDate
        Answer(Sub(f)
                   Dim q = CType(f, fmQueryCust)
                   q.txtFindText.Text = custNo : Key(q.txtFindText, Keys.Enter)
                   q.fgList.Row = 1
                   q.cmdSelectCust.PerformClick()
               End Sub)
        UI.Click(fm.cmdCust)
        Answer(Sub(f)
                   CType(f, fmPickSTK).txtFindText.Text = "A1001"
                   CType(f, fmPickSTK).cmdSelectSTK.PerformClick()
               End Sub)
        UI.Click(fm.cmdAddSTK)
        ' The tax line brings the slip total to 63, the amount the payment tests count from.
        UI.Click(fm.cmdAddTax)
        UI.Click(fm.cmdSaveSale)
        Return fm.lblSInNo.Text
    End Function

    ''' <summary>Lists this department's receivables of all dates and shows the first.</summary>
    Private Shared Sub Query(fm As fmMain)
        fm.tabPage.SelectedTab = fm.tabMode
        ' The range covers every date these tests use, including 2030.
        fm.txtSinDateB.Text = "2000-01-01" : fm.txtSinDateE.Text = "2099-12-31"
        UI.Click(fm.cmdQueryRecv)
    End Sub

    ''' <summary>Enters a payment and presses 新增; mode is the index in cboPayMode.</summary>
    Private Shared Sub Pay(fm As fmMain, amt As String, Optional mode As Integer = 0, Optional day As String = "")
        ' The date goes through Leave so it is validated and formatted as typed input. With no day
        ' given, today is used.
        Leave(fm.txtRecvDate, If(day = "", Format(Now, "yyyy-MM-dd"), day))
        ' The index picks the pay mode. Indexes 1, 3 and 4 appear below as the modes listed in
        ' fgRecvO, and index 3 is saved as paymode '4'.
        fm.cboPayMode.SelectedIndex = mode
        Leave(fm.txtRecvAmt, amt)
        UI.Click(fm.cmdAddRecvO)
    End Sub

    Public Sub TestModeTotals()
        ' Department 002's sale must not count in the totals of the default login checked next.
        Sale(NewMain("002"), "04020001")
        Dim fm = NewMain()
        Check(fm.tabPage.SelectedTab Is fm.tabMode AndAlso fm.lblIouTotalAmt.Text = "0" AndAlso fm.lblNRTotalAmt.Text = "0", "none of 001 right after login: " & fm.lblIouTotalAmt.Text & "/" & fm.lblNRTotalAmt.Text)
        Sale(fm)
        Sale(fm, "11010001")
        ' Two sales of 63 make 126 on both labels.
        Check(fm.tabPage.SelectedTab Is fm.tabMode AndAlso fm.lblIouTotalAmt.Text = "126" AndAlso fm.lblNRTotalAmt.Text = "126", "open receivables of 001 after the sales: " & fm.lblIouTotalAmt.Text & "/" & fm.lblNRTotalAmt.Text)
        Query(fm)
        ' Row 1 gets 20 and row 2 is paid in full. The open receivables fall to 126 − 63 = 63, and
        ' the unpaid amount to 63 − 20 = 43.
        Pay(fm, "20")
        fm.fgRecvI.Row = 2
        Pay(fm, "63")
        fm.tabPage.SelectedTab = fm.tabMode
        Check(fm.lblIouTotalAmt.Text = "63" AndAlso fm.lblNRTotalAmt.Text = "43", "after a partial and a full payment: " & fm.lblIouTotalAmt.Text & "/" & fm.lblNRTotalAmt.Text)
        ' A fresh login must compute the same totals from the database.
        Dim f2 = NewMain()
        Check(f2.lblIouTotalAmt.Text = "63" AndAlso f2.lblNRTotalAmt.Text = "43", "the same right after login: " & f2.lblIouTotalAmt.Text & "/" & f2.lblNRTotalAmt.Text)
        Check(fm.tabPage.TabPages.Count = 10 AndAlso Not fm.tabRECV.TabVisible AndAlso fm.tabPage.TabPages(9) Is fm.tabInvSetting AndAlso fm.tabInvSetting.TabVisible, "back on the mode tab the others are hidden by index, the last stays")
    End Sub

    Public Sub TestQueryRecv()
        Dim fm = NewMain()
        Dim no1 = Sale(fm, , "2030-01-05")
        Dim no2 = Sale(fm, "11010001", "2030-01-10")
        Dim no3 = Sale(fm, , "2030-02-01")
        fm.tabPage.SelectedTab = fm.tabMode
        ' An empty end date is refused.
        fm.txtSinDateB.Text = "2030-01-01" : fm.txtSinDateE.Text = ""
        UI.Click(fm.cmdQueryRecv)
        Check(fm.lblMsg.Text.Contains("請指定銷貨起迄日期"), "both dates required")
        fm.txtSinDateE.Text = "2030-01-31"
        UI.Click(fm.cmdQueryRecv)
        ' no3 is dated February, so it falls outside the range.
        Check(fm.tabPage.SelectedTab Is fm.tabRECV AndAlso fm.fgRecvI.Rows = 3 AndAlso fm.fgRecvI.TextMatrix(2, 3) = no2, "the range listed")
        Check(fm.lblIouNo.Text = no1 AndAlso fm.lblIouAmt.Text = "63" AndAlso fm.lblIouDate.Text = "2030-01-05" AndAlso fm.lblCustName.Text = "好日子", "first shown")
        ' Two payments, 10 and 5, are made on no1, leaving 63 − 15 = 48.
        Pay(fm, "10", 1, "2030-01-06")
        Pay(fm, "5", 4, "2030-01-07")
        fm.fgRecvI.Row = 2
        ' no2 has no payments yet: fgRecvO has only its header and nothing of 63 is paid.
        Check(fm.lblIouNo.Text = no2 AndAlso fm.lblCustName.Text = "晨光" AndAlso fm.fgRecvO.Rows = 1 AndAlso fm.lblNotPaid.Text = "63", "another chosen")
        fm.fgRecvI.Row = 1
        Check(fm.fgRecvO.Rows = 3 AndAlso fm.fgRecvO.TextMatrix(1, 1) = "匯款" AndAlso fm.fgRecvO.TextMatrix(2, 1) = "折讓" AndAlso fm.lblNotPaid.Text = "48", "its payments and what is left")
        ' Choosing a receivable fills the fields from its first payment.
        Check(fm.txtRecvAmt.Text = "10" AndAlso fm.cboPayMode.Text = "匯款", "first payment in the fields")
        fm.fgRecvO.Row = 2
        Check(fm.txtRecvAmt.Text = "5" AndAlso fm.txtRecvDate.Text = "2030-01-07" AndAlso fm.cboPayMode.Text = "折讓", "payment chosen")
        fm.fgRecvI.Row = 2
        ' no2 is paid in full before the customer filter is applied. The filter on 06010001 with
        ' an end in December then lists no1 and no3.
        Pay(fm, "63", 0, "2030-01-11")
        Answer(Sub(f)
                   Dim q = CType(f, fmQueryCust)
                   q.txtFindText.Text = "06010001" : Key(q.txtFindText, Keys.Enter)
                   q.fgList.Row = 1
                   q.cmdSelectCust.PerformClick()
               End Sub)
        UI.Click(fm.cmdSelectCust)
        fm.tabPage.SelectedTab = fm.tabMode
        fm.txtSinDateE.Text = "2030-12-31"
        UI.Click(fm.cmdQueryRecv)
        Check(fm.fgRecvI.Rows = 3 AndAlso fm.fgRecvI.TextMatrix(2, 3) = no3, "one customer")
        ' Clearing the Tag drops the customer filter. no2, now fully paid, is still not listed.
        fm.txtSelectedCust.Tag = "" : fm.chkDispPaidSale.Checked = True
        fm.tabPage.SelectedTab = fm.tabMode
        UI.Click(fm.cmdQueryRecv)
        Check(fm.fgRecvI.Rows = 3 AndAlso fm.fgRecvI.TextMatrix(2, 3) = no3, "not cleared only")
    End Sub

    Public Sub TestAddPayment()
        Dim fm = NewMain("002")
        ' The closing date is set to 2030-01-01 so that the payment dated that day is refused
        ' later.
        goFC.SetParamValue("ClosePODate", "2030-01-01")
        Dim no = Sale(fm, "04020001", "2030-01-05")
        Query(fm)
        UI.Click(fm.cmdAddRecvO)
        Check(fm.lblMsg.Text.Contains("付款日期一定要輸入"), "date required")
        Leave(fm.txtRecvDate, "20300106")
        UI.Click(fm.cmdAddRecvO)
        Check(fm.txtRecvDate.Text = "2030-01-06" AndAlso fm.lblMsg.Text.Contains("付款金額一定要輸入"), "amount required")
        Check(Not Leave(fm.txtRecvAmt, "abc") AndAlso fm.lblMsg.Text.Contains("數值格式錯誤"), "amount must be a number")
        ' An accepted amount is shown with thousands separators.
        Check(Leave(fm.txtRecvAmt, "1234") AndAlso fm.txtRecvAmt.Text = "1,234", "amount with separators")
        fm.cboPayMode.SelectedIndex = 1
        fm.txtBankNo.Text = "B1"
        Check(fm.plPayMode2.Visible AndAlso Not fm.plPayMode1.Visible, "bank panel")
        fm.cboPayMode.SelectedIndex = 3
        ' Switching to the note panel empties the bank box filled before.
        Check(fm.plPayMode1.Visible AndAlso Not fm.plPayMode2.Visible AndAlso fm.txtBankNo.Text = "", "note panel, bank boxes emptied")
        fm.txtNoteNo.Text = "N99" : fm.txtNoteDate.Text = "2030-03-01"
        fm.optRecvRemark2.Checked = True
        Check(fm.txtRecvRemark.Text = "尾款", "remark from the button")
        Leave(fm.txtRecvDate, "2030-01-01")
        UI.Click(fm.cmdAddRecvO)
        Check(Saw("關帳日") AndAlso Scalar("select count(*) from recv_o") = "0", "not on the closing date")
        Leave(fm.txtRecvDate, "2030-01-06")
        Leave(fm.txtRecvAmt, "30")
        UI.Click(fm.cmdAddRecvO)
        ' Every field is matched, including paymode '4' stored for index 3 and the remark from the
        ' option button.
        Dim rno = Scalar("select rno from recv_o where iouno = ? and recvamt = 30 and paymode = '4' and noteno = 'N99' and remark = '尾款' and deptno = '002' and recvdate = '2030-01-06'", no)
        ' 63 − 30 = 33 is left, and the listed row carries the saved rno.
        Check(rno <> "" AndAlso fm.fgRecvO.TextMatrix(1, 4) = rno AndAlso fm.fgRecvO.TextMatrix(1, 1) = "支票" AndAlso fm.lblNotPaid.Text = "33", "saved and listed with its rno")
        Check(Scalar("select paytype || noteno || duedate || paid from sale_h where sinno = ?", no) = "支票N992030-03-01N", "sale_h pay type, note, due date")
        fm.optRecvRemark3.Checked = True
        ' This index-4 payment leaves sale_h's pay type and note as the earlier one set them.
        Pay(fm, "3", 4, "2030-01-07")
        Check(Scalar("select paytype || noteno from sale_h where sinno = ?", no) = "支票N99", "折讓 keeps the pay type")
        ' Checking the same button again after a payment must still fill the remark box.
        fm.optRecvRemark3.Checked = True
        Check(Scalar("select remark from recv_o where recvamt = 3") = "收款日期未定" AndAlso fm.txtRecvRemark.Text = "收款日期未定", "the same remark button again after a payment")
        ' The check constraint makes saving a payment of 7 fail. Finally drops it and deletes the
        ' file at gERRFile, even if Pay throws.
        goFC.Execute("alter table recv_o add constraint refused check (recvamt <> 7)", 0)
        Try
            Pay(fm, "7", 0, "2030-01-08")
        Finally
            goFC.Execute("alter table recv_o drop constraint refused", 0)
            IO.File.Delete(gERRFile)
        End Try
        ' The failed 7 is not subtracted: 33 − 3 = 30.
        Check(fm.lblMsg.Text.Contains("新增收款記錄失敗") AndAlso fm.lblNotPaid.Text = "30", "a payment not saved is not counted: " & fm.lblNotPaid.Text)
        Pay(fm, "2", 0, "2030-01-08")
        fm.fgRecvO.Row = 3
        ' 30 − 2 = 28, and row 3 is the third saved payment, 2.
        Check(fm.lblNotPaid.Text = "28" AndAlso fm.txtRecvAmt.Text = "2", "the next payment counted and shown in its row: " & fm.lblNotPaid.Text & "/" & fm.txtRecvAmt.Text)
    End Sub

    Public Sub TestOverPaymentNo()
        Dim fm = NewMain()
        Sale(fm)
        Query(fm)
        ' A second 50 would bring the total to 100, above 63, so the user is asked. No leaves one
        ' payment and 13 unpaid.
        Pay(fm, "50")
        Dlg.Press("cmdNo")
        Pay(fm, "50")
        Check(Saw("收款總金額超過應收帳款") AndAlso Scalar("select count(*) from recv_o") = "1" AndAlso fm.fgRecvO.Rows = 2 AndAlso fm.lblNotPaid.Text = "13", "nothing added")
        Dlg.Press("cmdYes")
        Pay(fm, "50")
        ' With Yes the total is 100, leaving −37, and the bill is cleared.
        Check(Scalar("select sum(recvamt) from recv_o") = "100" AndAlso fm.lblNotPaid.Text = "-37" AndAlso fm.chkClearBill.Checked, "added when Yes")
    End Sub

    Public Sub TestDeletePaymentAndNotPaid()
        Dim fm = NewMain()
        Dim no = Sale(fm)
        Query(fm)
        ' The first payment is 10, made with index 3 and note N1 due 2030-02-01. The second is 20
        ' with index 1.
        Leave(fm.txtRecvDate, "2030-01-06")
        fm.cboPayMode.SelectedIndex = 3
        fm.txtNoteNo.Text = "N1" : fm.txtNoteDate.Text = "2030-02-01"
        Leave(fm.txtRecvAmt, "10")
        UI.Click(fm.cmdAddRecvO)
        Pay(fm, "20", 1, "2030-01-07")
        ' Row 2 is the 20 payment.
        fm.fgRecvO.Row = 2
        Dlg.Press("cmdNo")
        UI.Click(fm.cmdDeleteRecvO)
        Check(Scalar("select count(*) from recv_o where iouno = ?", no) = "2", "No keeps it")
        Dlg.Press("cmdYes")
        UI.Click(fm.cmdDeleteRecvO)
        ' The deleted payment stays in recv_o. Its iouno gets "XX" appended, its date becomes
        ' 2000-01-01 and its original date goes into specrmk.
        Check(Scalar("select iouno || recvdate || specrmk from recv_o where recvamt = 20") = no & "XX2000-01-01原回收日:2030-01-07", "marked moved away")
        ' 63 − 10 = 53 is left, and sale_h takes its pay fields from the remaining payment.
        Check(fm.fgRecvO.Rows = 2 AndAlso fm.lblNotPaid.Text = "53" AndAlso Scalar("select paytype || noteno || duedate from sale_h") = "支票N12030-02-01", "sale_h from the new last payment")
        ' The cleared state is forced directly so that cmdNotPaid can be tested.
        Const cleared = "update recv_i set clearbill = 'Y', cleardate = '2030-01-09'; update sale_h set paid = 'Y'"
        goFC.Execute(cleared, 0)
        Query(fm)
        UI.Click(fm.cmdNotPaid)
        ' While a payment is listed, cmdNotPaid leaves the bill cleared.
        Check(fm.chkClearBill.Checked AndAlso Scalar("select clearbill from recv_i") = "Y", "not undone while payments are listed")
        Dlg.Press("cmdYes")
        UI.Click(fm.cmdDeleteRecvO)
        ' With PostgreSQL's || a null part makes the whole result null, so "-" means empty pay
        ' type and note with a null due date.
        Check(fm.fgRecvO.Rows = 1 AndAlso Scalar("select paytype || noteno || coalesce(duedate::text, '-') from sale_h") = "-", "none left: sale_h pay fields blank")
        ' The extra assignments are appended to the sale_h update at the end of the statement.
        goFC.Execute(cleared & ", paytype = '現金', noteno = 'N1'", 0)
        Query(fm)
        UI.Click(fm.cmdNotPaid)
        Check(Not fm.chkClearBill.Checked AndAlso Scalar("select clearbill || coalesce(cleardate::text, '-') from recv_i") = "N-" AndAlso Scalar("select paid || paytype || noteno from sale_h") = "N", "cmdNotPaid un-clears")
        Pay(fm, "63", 0, "2030-01-10")
        ' A full payment of 63 clears the bill again, with the payment's date as the clear date.
        Check(Scalar("select clearbill || cleardate from recv_i") = "Y2030-01-10" AndAlso Scalar("select paid from sale_h") = "Y", "a full payment after it clears again")
    End Sub

    Public Sub TestFullPaymentClearsDeleteUnclears()
        Dim fm = NewMain()
        Sale(fm)
        Query(fm)
        ' A full payment of 63 clears the bill using the payment's date.
        Pay(fm, "63", 3, "2030-01-08")
        Check(fm.chkClearBill.Checked AndAlso fm.lblClearDate.Text = "2030-01-08" AndAlso Scalar("select paid from sale_h") = "Y" AndAlso Scalar("select clearbill || cleardate from recv_i") = "Y2030-01-08", "cleared with the payment's date")
        fm.fgRecvO.Row = 1
        Dlg.Press("cmdYes")
        UI.Click(fm.cmdDeleteRecvO)
        Check(Not fm.chkClearBill.Checked AndAlso fm.lblNotPaid.Text = "63" AndAlso Scalar("select paid from sale_h") = "N" AndAlso Scalar("select clearbill || coalesce(cleardate::text, '-') from recv_i") = "N-", "un-cleared")
        Query(fm)
        ' The moved payment, whose iouno now ends in XX, is no longer listed under the sale.
        Check(fm.fgRecvO.Rows = 1 AndAlso fm.lblNotPaid.Text = "63", "the XX payment is not listed")
        fm.tabPage.SelectedTab = fm.tabMode
        Check(fm.lblNRTotalAmt.Text = "63", "nor counted in the mode-tab total")
    End Sub
End Class
