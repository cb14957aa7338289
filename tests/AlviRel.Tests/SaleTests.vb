''' <summary>Sales slips, their lines, save, query, update, copy, delete, invoice number, receivable.</summary>
Public Class SaleTests
    ''' <summary>Answers the next fmCombo by its button showing the text.</summary>
    Private Shared Sub Pick(text As String)
        ' The handler clicks the first visible button in fmCombo's pnButton whose text matches;
        ' First throws when none matches, so a missing choice fails the test inside the dialog.
        Answer(Sub(f) CType(f, fmCombo).pnButton.Controls.OfType(Of Button).First(Function(b) b.Visible AndAlso b.Text = text).PerformClick())
    End Sub

    ''' <summary>
    ''' Queues an answer for fmQueryCust that selects the row whose first column equals custNo,
    ''' optionally after narrowing the list by typing find and pressing Enter.
    ''' </summary>
    Private Shared Sub PickCust(custNo As String, Optional find As String = "")
        Answer(Sub(f)
                   Dim q = CType(f, fmQueryCust)
                   If find <> "" Then q.txtFindText.Text = find : Key(q.txtFindText, Keys.Enter)
                   ' The loop does not stop at a match, so with duplicates the last matching row
                   ' wins; with no match the list keeps its current row and that row is selected.
                   For r = 1 To q.fgList.Rows - 1
                       If q.fgList.TextMatrix(r, 0) = custNo Then q.fgList.Row = r
                   Next
                   q.cmdSelectCust.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' The answer is queued before cmdAddSTK is clicked because the picker opens during that click;
    ''' the find text alone is expected to bring the wanted item to the selected row.
    ''' </summary>
    Private Shared Sub AddSTK(fm As fmMain, find As String)
        Answer(Sub(f)
                   Dim p = CType(f, fmPickSTK)
                   p.txtFindText.Text = find
                   p.cmdSelectSTK.PerformClick()
               End Sub)
        UI.Click(fm.cmdAddSTK)
    End Sub

    ''' <summary>Types into a cell of fgSale (5 price, 6 quantity, 7 amount, 8 cost); False when refused.</summary>
    Private Shared Function Edit(fm As fmMain, r As Integer, c As Integer, v As String) As Boolean
        Dim old = fm.fgSale.TextMatrix(r, c)
        fm.fgSale.StartEditing(r, c)
        fm.fgSale.EditText = v
        fm.fgSale.FinishEditing()
        ' The cell counts as accepted when its text changed, or when it already held v. Typing "x"
        ' into a quantity of "1" leaves "1", so the result is False; typing "1" over "1" gives
        ' True even if the value was refused.
        Return fm.fgSale.TextMatrix(r, c) <> old OrElse old = v
    End Function

    ''' <summary>A new slip of 好日子 with the items and the tax line, saved.</summary>
    Private Shared Function SavedSale(fm As fmMain, ParamArray finds() As String) As String
        UI.Click(fm.cmdAddSale)
        ' Customer 06010001 is answered in fmQueryCust, which cmdCust opens on the next line.
        PickCust("06010001")
        UI.Click(fm.cmdCust)
        For Each s In finds : AddSTK(fm, s) : Next
        ' The tax line is added because a save without it is refused (see TestSaveRefused).
        UI.Click(fm.cmdAddTax)
        UI.Click(fm.cmdSaveSale)
        ' The slip number appears in lblSInNo only after a successful save, so an empty result
        ' means the save was refused.
        Return fm.lblSInNo.Text
    End Function

    Private Shared Sub Query(fm As fmMain)
        ' The range is wide enough to list every slip the tests insert, including the 2020 rows.
        fm.txtSinDateB.Text = "2000-01-01" : fm.txtSinDateE.Text = "2099-12-31"
        UI.Click(fm.cmdQuerySale)
    End Sub

    Public Sub TestNewSaleHeader()
        ' These two slips give customers 11010001 and 04020001 sales history, which the F5 lookup
        ' below needs to offer 04020001.
        goFC.Execute("insert into sale_h (sinno, deptno, suppno) values ('x1', '001', '11010001'), ('x2', '001', '04020001')", 0)
        Dim fm = NewMain()
        UI.Click(fm.cmdAddSale)
        Check(fm.txtSlipTypeDscp.Text = "銷貨" AndAlso fm.txtSINDate.Text = Format(Now, "yyyy-MM-dd"), "a new slip A of today")
        PickCust("11010001", "晨")
        UI.Click(fm.cmdCust)
        Check(fm.txtSuppName.Text = "晨光" AndAlso fm.txtSuppName.Tag = "11010001" AndAlso fm.txtPayType.Text = "現金", "customer from fmQueryCust with its pay type")
        ' Leave returns False when the typed name is refused.
        Check(Not Leave(fm.txtSuppName, "無此客戶") AndAlso fm.lblMsg.Text.Contains("沒有對應的客戶資料"), "unknown customer refused")
        ' The choice is queued first: typing "1" matches several customers, so fmCombo opens and
        ' 福利社 (14000001) is picked.
        Pick("福利社")
        Check(Leave(fm.txtSuppName, "1") AndAlso fm.txtSuppName.Tag = "14000001", "typed part, several found, one picked")
        ' F3 sets customer 06010001 directly, with no dialog queued.
        Key(fm.txtSuppName, Keys.F3)
        Check(fm.txtSuppName.Tag = "06010001", "F3 common customer")
        Pick("中港")
        Key(fm.txtSuppName, Keys.F5)
        Check(fm.txtSuppName.Tag = "04020001", "F5 customer with slips")
        Pick("內銷")
        UI.Click(fm.cmdSlipType)
        Check(fm.txtSlipTypeDscp.Tag = "9", "slip type picked")
        Pick("銷貨")
        Check(Leave(fm.txtSlipTypeDscp, "銷") AndAlso fm.txtSlipTypeDscp.Tag = "A", "slip type typed")
        Pick("支票")
        UI.Click(fm.cmdPayType)
        Check(fm.txtPayType.Text = "支票", "pay type picked")
        ' "月" matches a single pay type, so no dialog is queued and it resolves to 月結.
        Check(Leave(fm.txtPayType, "月") AndAlso fm.txtPayType.Text = "月結", "pay type typed")
        Answer(Sub(f)
                   ' The picked date comes back as 2030-01-02, in the yyyy-MM-dd calendar format
                   ' set by the Runner.
                   CType(f, frmDate).calDate.SetDate(#1/2/2030#)
                   CType(f, frmDate).cmdOK.PerformClick()
               End Sub)
        UI.Click(fm.cmdSaleDate)
        Check(fm.txtSINDate.Text = "2030-01-02", "date picked")
    End Sub

    Public Sub TestSaleLines()
        Dim fm = NewMain()
        UI.Click(fm.cmdAddSale)
        Answer(Sub(f)
                   Dim p = CType(f, fmPickSTK)
                   ' Limiting the list to 飲料 and pressing F3 after "0" moves to the next match,
                   ' which is expected to be B2002 at price 30.
                   p.cboLType.SelectedItem = "飲料"
                   p.txtFindText.Text = "0"
                   Key(p.txtFindText, Keys.F3)
                   p.cmdSelectSTK.PerformClick()
               End Sub)
        UI.Click(fm.cmdAddSTK)
        Check(fm.fgSale.TextMatrix(1, 1) = "B2002" AndAlso fm.fgSale.TextMatrix(1, 5) = "30" AndAlso fm.fgSale.TextMatrix(1, 6) = "1", "item of the category, F3 finds the next")
        Dim lsMsg = ""
        Answer(Sub(f)
                   Dim p = CType(f, fmPickSTK)
                   ' Row 1 is selected, then the category changes, which hides that row, so the
                   ' picker refuses with a message; the message is read before cmdExit closes the
                   ' picker.
                   p.fgList.Row = 1
                   p.cboLType.SelectedItem = "飲料"
                   p.cmdSelectSTK.PerformClick()
                   lsMsg = p.lblMsg.Text
                   p.cmdExit.PerformClick()
               End Sub)
        UI.Click(fm.cmdAddSTK)
        Check(lsMsg = "請先選擇一筆物料!" AndAlso fm.fgSale.Rows = 2, "a row the category hides is not picked")
        AddSTK(fm, "A1001")
        ' B2002 at 30 plus A1001 at 60 makes 90.
        Check(fm.lblTotalAmt.Text = "90", "total of the lines")
        ' A past sale_s row of A1002 for 06010001 is what cmdAddBySale_S offers in fmCombo.
        goFC.Execute("insert into sale_s (suppno, stkno) values ('06010001', 'A1002')", 0)
        PickCust("06010001")
        UI.Click(fm.cmdCust)
        Pick("奶油餐包")
        UI.Click(fm.cmdAddBySale_S)
        ' A1002 at 75 raises the total to 90 + 75 = 165.
        Check(fm.fgSale.TextMatrix(3, 1) = "A1002" AndAlso fm.lblTotalAmt.Text = "165", "past item of the customer")
        fm.fgSale.Row = 2
        UI.Click(fm.cmdDeleteSTK)
        ' Removing A1001 (60) from row 2 leaves B2002 30 + A1002 75 = 105, and A1002 moves up to
        ' row 2.
        Check(fm.fgSale.Rows = 3 AndAlso fm.fgSale.TextMatrix(2, 1) = "A1002" AndAlso fm.lblTotalAmt.Text = "105", "new line removed")
        UI.Click(fm.cmdAddTax)
        ' 5% of 105 is 5.25; the tax cell shows 5 and the total becomes 110.
        Check(fm.fgSale.TextMatrix(3, 1) = "TAX" AndAlso fm.fgSale.TextMatrix(3, 7) = "5" AndAlso fm.lblTotalAmt.Text = "110", "5% tax line")
    End Sub

    Public Sub TestAmountRoundsAndCostOnlyForA2()
        ' A2001 costs 100 and sells at 200, so its line adds 200 to the total.
        goFC.Execute("insert into stk (stkno, ltype, stkname, buyprice, saleprice) values ('A2001', '麵包', '蛋糕', 100, 200)", 0)
        Dim fm = NewMain()
        UI.Click(fm.cmdAddSale)
        AddSTK(fm, "B2001")
        AddSTK(fm, "A2001")
        Check(Edit(fm, 1, 5, "12.5") AndAlso fm.fgSale.TextMatrix(1, 7) = "13", "12.5 x 1 rounds up to 13")
        ' 12.5 × 3 = 37.5 rounds to 38, and 38 + 200 for A2001 gives 238.
        Check(Edit(fm, 1, 6, "3") AndAlso fm.fgSale.TextMatrix(1, 7) = "38" AndAlso fm.lblTotalAmt.Text = "238", "12.5 x 3 = 37.5 rounds up to 38, total follows")
        ' A refused quantity leaves the cell unchanged, so Edit returns False.
        Check(Not Edit(fm, 1, 6, "x") AndAlso fm.lblMsg.Text.Contains("數量必須為數字"), "quantity must be a number")
        Check(Not Edit(fm, 1, 7, "1"), "amount not editable")
        ' This test shows cost editable on the A2001 line and not on the B2001 line.
        Check(Not Edit(fm, 1, 8, "1"), "cost not editable for B2001")
        Check(Edit(fm, 2, 8, "150"), "cost editable for A2001")
    End Sub

    ''' <summary>A price with decimals is shown as it is, so a quantity change on a picked or loaded line computes from it.</summary>
    Public Sub TestPriceWithDecimals()
        ' A price with a fraction checks that the shown price, not a rounded one, feeds the
        ' amount.
        goFC.Execute("update stk set saleprice = 72.5 where stkno = 'A1002'", 0)
        Dim fm = NewMain()
        UI.Click(fm.cmdAddSale)
        PickCust("06010001")
        UI.Click(fm.cmdCust)
        AddSTK(fm, "A1002")
        Check(fm.fgSale.TextMatrix(1, 5) = "72.5" AndAlso Edit(fm, 1, 6, "3") AndAlso fm.fgSale.TextMatrix(1, 7) = "218", "picked: 72.5 x 3 = 217.5 rounds to 218")
        UI.Click(fm.cmdAddTax)
        UI.Click(fm.cmdSaveSale)
        Dim no = fm.lblSInNo.Text
        Query(fm)
        UI.Click(fm.cmdUpdateSale)
        ' On the loaded slip 72.5 × 2 = 145 exactly, with no rounding.
        Check(fm.fgSale.TextMatrix(1, 5) = "72.5" AndAlso Edit(fm, 1, 6, "2") AndAlso fm.fgSale.TextMatrix(1, 7) = "145", "loaded: 72.5 x 2 = " & fm.fgSale.TextMatrix(1, 7))
        UI.Click(fm.cmdSaveSale)
        Check(Scalar("select inamt from sale where sinno = ? and stkno = 'A1002'", no) = "145", "saved")
        ' The receivable must follow the edited lines: its amount equals the sum of all saved line
        ' amounts, tax included.
        Check(Scalar("select iouamt from recv_i where iouno = ?", no) = Scalar("select sum(inamt) from sale where sinno = ?", no), "in the sale's total")
    End Sub

    Public Sub TestTaxOnlyOnce()
        Dim fm = NewMain()
        UI.Click(fm.cmdAddSale)
        AddSTK(fm, "A1001")
        UI.Click(fm.cmdAddTax)
        UI.Click(fm.cmdAddTax)
        ' A1001 60 plus tax 3 is 63; the second cmdAddTax adds neither a row nor tax.
        Check(fm.fgSale.Rows = 3 AndAlso fm.lblTotalAmt.Text = "63", "one tax line")
        ' No answer is queued, so the click is expected to refuse before any picker opens.
        UI.Click(fm.cmdAddSTK)
        Check(fm.fgSale.Rows = 3 AndAlso fm.lblMsg.Text.Contains("已有稅金項目"), "no item after the tax line")
    End Sub

    Public Sub TestSaveSale()
        Dim fm = NewMain()
        UI.Click(fm.cmdAddSale)
        PickCust("06010001")
        UI.Click(fm.cmdCust)
        AddSTK(fm, "A1001") : AddSTK(fm, "B2001")
        ' 20 × 60 = 1200 for A1001, and its cost becomes 20 × 35 = 700.
        Edit(fm, 1, 6, "20")
        UI.Click(fm.cmdAddTax)
        UI.Click(fm.cmdSaveSale)
        Dim no = fm.lblSInNo.Text
        ' The number is department, sale date as yyMMdd and a three-digit sequence, which starts
        ' at 001 on the database that Db.Reset empties before each test.
        Check(Saw("銷貨單存檔成功") AndAlso no = "001-" & Format(Now, "yyMMdd") & "-001", "saved with a number: " & no)
        Check(Scalar("select count(*) from sale_h where sinno = ? and suppno = '06010001' and sliptype = 'A' and paytype = '月結' and paid = 'N'", no) = "1", "sale_h")
        Check(Scalar("select iouamt from recv_i where iouno = ? and custno = '06010001'", no) = "1355", "recv_i of the total shown as 1,355")
        ' Lines are numbered from 1 in order; the tax line keeps cost 0.
        Check(Scalar("select string_agg(itemno || stkno || ':' || cost || '/' || costamt, ',' order by itemno) from sale where sinno = ?", no) = "1A1001:35/700,2B2001:55/55,3TAX:0/0", "lines with cost")
        ' Every line of the slip, the tax line included, is recorded in sale_s for the customer.
        Check(Scalar("select count(*) from sale_s where suppno = '06010001' and sinno = ?", no) = "3", "sale_s")
    End Sub

    Public Sub TestSaveRefused()
        ' Department 002, so the closing date set below refuses this slip, while department 001
        ' still saves at the end.
        Dim fm = NewMain("002")
        UI.Click(fm.cmdAddSale)
        UI.Click(fm.cmdSaveSale)
        Check(fm.lblMsg.Text.Contains("客戶別一定要輸入"), "no customer")
        PickCust("04020001")
        UI.Click(fm.cmdCust)
        UI.Click(fm.cmdSaveSale)
        Check(fm.lblMsg.Text.Contains("要有銷貨明細"), "no lines")
        AddSTK(fm, "A1001")
        UI.Click(fm.cmdSaveSale)
        Check(fm.lblMsg.Text.Contains("未設定營業稅"), "no tax line")
        UI.Click(fm.cmdAddTax)
        ' The closing date is today, the same as the slip date, so this save is refused and sale_h
        ' stays empty.
        goFC.SetParamValue("ClosePODate", Format(Now, "yyyy-MM-dd"))
        UI.Click(fm.cmdSaveSale)
        Check(Saw("關帳日") AndAlso Scalar("select count(*) from sale_h") = "0", "on the closing date")
        ' The date check is reached only after the other checks above pass.
        fm.txtSINDate.Text = ""
        UI.Click(fm.cmdSaveSale)
        Check(fm.lblMsg.Text.Contains("銷貨日期一定要輸入"), "no date")
        Dim f1 = NewMain("001")
        Check(SavedSale(f1, "A1001") <> "" AndAlso Scalar("select count(*) from sale_h") = "1", "001 saves before the closing date")
    End Sub

    Public Sub TestSaleSTwiceUpdated()
        Dim fm = NewMain()
        Dim no1 = SavedSale(fm, "A1001")
        Dim no2 = SavedSale(fm, "A1001")
        ' Saving the same item for the same customer again leaves a single sale_s row, which
        ' points to the newer slip; the query expects a single group.
        Check(no1 <> no2 AndAlso Scalar("select count(*) || sinno from sale_s where stkno = 'A1001' group by sinno") = "1" & no2, "one sale_s row with the last slip")
    End Sub

    Public Sub TestQuerySale()
        Dim fm = NewMain()
        Dim no = SavedSale(fm, "A1001")
        ' x1 is a paid slip of department 001; x2 belongs to 002 and must not be listed.
        goFC.Execute("insert into sale_h (sinno, deptno, suppno, sindate, paid) values ('x1', '001', '11010001', '2020-01-01', 'Y'), ('x2', '002', '11010001', '2020-01-01', 'N')", 0)
        Query(fm)
        ' Three rows are a header plus x1 and the new slip; x1 comes first and shows as paid.
        Check(fm.fgSaleList.Rows = 3 AndAlso fm.lblSinNoQ.Text = "x1" AndAlso fm.chkPaid.Checked, "this department's slips, first shown")
        fm.fgSaleList.Row = 2
        Check(fm.lblSinNoQ.Text = no AndAlso fm.lblSuppNameQ.Text = "好日子" AndAlso fm.fgSaleItem.TextMatrix(1, 2) = "全麥吐司" AndAlso fm.lblTotalAmtQ.Text = "63" AndAlso fm.cmdUpdateSale.Visible, "another row shows its slip")
        ' With this box checked and 11010001 chosen, the query finds no slip.
        fm.chkDispPaidSale.Checked = True
        PickCust("11010001") : UI.Click(fm.cmdSelectCust)
        Query(fm)
        Check(fm.lblMsg.Text.Contains("沒有銷貨單"), "unpaid of one customer")
        ' A payment of 10 against the slip is what hides the update and delete buttons.
        goFC.ExecuteParam("insert into recv_o (iouno, recvamt) values (?, 10)", no)
        ' Clearing the customer Tag widens the query to every customer again.
        fm.txtSelectedCust.Tag = "" : Query(fm)
        Check(fm.lblSinNoQ.Text = no AndAlso Not fm.cmdUpdateSale.Visible AndAlso Not fm.cmdDeleteSale.Visible, "no update after a payment")
    End Sub

    Public Sub TestUpdateCopyDeleteSale()
        Dim fm = NewMain()
        Dim no = SavedSale(fm, "A1001", "B2001")
        Query(fm)
        UI.Click(fm.cmdUpdateSale)
        fm.fgSale.Row = 1
        UI.Click(fm.cmdDeleteSTK)
        UI.Click(fm.cmdSaveSale)
        ' Deleting A1001 from a loaded slip removes its saved line on save, and the slip number
        ' stays the same.
        Check(fm.lblSInNo.Text = no AndAlso Scalar("select string_agg(stkno, ',' order by itemno) from sale where sinno = ?", no) = "B2001,TAX", "saved line deleted on save, number kept")
        Check(Scalar("select count(*) from sale_h") = "1", "same slip")
        Query(fm)
        UI.Click(fm.cmdCopySale)
        UI.Click(fm.cmdSaveSale)
        ' The copy gets a new number and the two remaining lines, B2001 and TAX.
        Check(fm.lblSInNo.Text <> no AndAlso Scalar("select count(*) from sale where sinno = ?", fm.lblSInNo.Text) = "2", "copied")
        Query(fm)
        ' Renaming sale makes the delete fail partway through; the table is renamed back and the
        ' error log is deleted in Finally, so the Runner does not fail the test for the logged
        ' error.
        goFC.Execute("alter table sale rename to sale_off", 0)
        Try
            Dlg.Press("cmdYes")
            UI.Click(fm.cmdDeleteSale)
        Finally
            goFC.Execute("alter table sale_off rename to sale", 0)
            IO.File.Delete(gERRFile)
        End Try
        ' The error message names the handler, and the receivable row still exists, so nothing was
        ' deleted.
        Check(Saw("cmdDeleteSale_Click") AndAlso Scalar("select count(*) from recv_i where iouno = ?", no) = "1", "a delete that fails deletes nothing, and says so")
        ' The second delete is confirmed through a queued answer instead of Press.
        Answer(Sub(f) Btn(f, "cmdYes").PerformClick())
        UI.Click(fm.cmdDeleteSale)
        Check(Scalar("select count(*) from sale_h where sinno = ?", no) & Scalar("select count(*) from sale where sinno = ?", no) & Scalar("select count(*) from recv_i where iouno = ?", no) = "000", "deleted")
    End Sub

    Public Sub TestUpdateInvNo()
        Dim fm = NewMain()
        Dim no = SavedSale(fm, "A1001")
        Query(fm)
        ' The first TextBox of the input dialog gets the new number, and its AcceptButton confirms
        ' it; Press then answers the following Yes confirmation.
        Answer(Sub(f)
                   f.Controls.OfType(Of TextBox).First().Text = "AB12345678"
                   f.AcceptButton.PerformClick()
               End Sub)
        Dlg.Press("cmdYes")
        UI.Click(fm.cmdUpdateInvNo)
        Check(fm.lblInvNoQ.Text = "AB12345678" AndAlso fm.fgSaleList.TextMatrix(1, 2) = "AB12345678", "shown")
        ' The slip has two sale lines, A1001 and TAX, so the join over the three tables gives 2
        ' rows.
        Check(Scalar("select count(*) from sale_h h join sale s using (sinno) join recv_i r on r.iouno = h.sinno where h.invno = 'AB12345678' and s.invno = h.invno and r.invno = h.invno") = "2", "written in three tables")
    End Sub

    Public Sub TestReceipt()
        Dim fm = NewMain()
        Dim no = SavedSale(fm, "A1001")
        Query(fm)
        UI.Click(fm.cmdReceipt)
        ' 63 is A1001 at 60 plus tax 3.
        Check(fm.tabPage.SelectedTab Is fm.tabRECV AndAlso fm.fgRecvI.TextMatrix(1, 3) = no AndAlso fm.fgRecvI.TextMatrix(1, 1) = "63", "receivable of the slip")
    End Sub
End Class
