''' <summary>Store orders to head office, through fmMain.</summary>
Public Class OrderTests
    ' fgSPO columns: STKNo|STKName|Unit|Spec|Price|Qty|Remark|SPONo|RNO; rows 1-4: A1001 A1002 B2001 B2002.
    Const cPrice = 4, cQty = 5

    ''' <summary>Types text into a cell; True when the cell took it.</summary>
    Private Function Edit(g As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, r As Integer, c As Integer, s As String) As Boolean
        ' Editing goes through StartEditing, EditText and FinishEditing so that the grid's
        ' validation runs. A refused value leaves the cell unchanged, so the function returns
        ' False.
        g.StartEditing(r, c)
        g.EditText = s
        g.FinishEditing()
        Return g.TextMatrix(r, c) = s
    End Function

    ''' <summary>A new order with the quantities given for rows 1.., saved; gives the number shown.</summary>
    Private Function NewOrder(fm As fmMain, ParamArray qty() As String) As String
        UI.Click(fm.cmdAddSPO)
        For i = 0 To qty.Length - 1
            ' An empty string skips its row, leaving that quantity as it was. For example, ("2",
            ' "", "1") orders rows 1 and 3 only.
            If qty(i) <> "" Then Edit(fm.fgSPO, i + 1, cQty, qty(i))
        Next
        ' Choosing this option fills the remark, which saving requires (see TestSaveOrder).
        fm.optDeptStock.Checked = True
        ' Dlg.Shown is cleared so that Last() is the save message. The order number is the text
        ' after its full-width colon, and Split(...)(1) throws if there is no colon.
        Dlg.Shown.Clear()
        UI.Click(fm.cmdSaveSPO)
        Return Dlg.Shown.Last().Split("：")(1).Trim()
    End Function

    Public Sub TestNewOrder()
        Dim fm = UI.NewMain("001")
        UI.Click(fm.cmdAddSPO)
        ' Five rows means the header plus the four listed items.
        Check(fm.tabPage.SelectedTab Is fm.tabOrderSPO AndAlso fm.fgSPO.Rows = 5, "order grid of 4 best-buy items")
        Check(fm.fgSPO.TextMatrix(1, 0) = "A1001" AndAlso fm.fgSPO.TextMatrix(3, 0) = "B2001" AndAlso fm.fgSPO.TextMatrix(1, 1) = "全麥吐司", "items with stock names")
        ' Row 4's price can be typed, unlike row 1's. Each accepted edit updates the total checked
        ' next.
        Check(Edit(fm.fgSPO, 1, cQty, "3") AndAlso Edit(fm.fgSPO, 4, cPrice, "2") AndAlso Edit(fm.fgSPO, 4, cQty, "10"), "quantities and a free price typed")
        Check(fm.lblSPO_TotalAmt.Text = "125", "total 3*35 + 10*2, got " & fm.lblSPO_TotalAmt.Text)
        fm.optCustOrder.Checked = True
        Check(fm.txtSPORemark.Text = fm.optCustOrder.Text, "remark from the option")
        fm.optDeptStock.Checked = True
        Check(fm.txtSPORemark.Text = "台北門市庫存", "remark 台北門市庫存")
        fm.chkHideQtyIsZero.Checked = True
        ' Rows 2 and 3 still have no quantity, while rows 1 and 4 were given one.
        Check(fm.fgSPO.RowHidden(2) AndAlso fm.fgSPO.RowHidden(3) AndAlso Not fm.fgSPO.RowHidden(1), "zero rows hidden")
        fm.chkHideQtyIsZero.Checked = False
        Check(Not fm.fgSPO.RowHidden(2), "shown again")
        ' The frmDate handler is set up before cmdSPODate is clicked, so the dialog is answered
        ' with 2024-03-09.
        Answer(Sub(f)
                   CType(f, frmDate).calDate.SetDate(New Date(2024, 3, 9))
                   CType(f, frmDate).cmdOK.PerformClick()
               End Sub)
        UI.Click(fm.cmdSPODate)
        Check(fm.txtSPODate.Text = "2024-03-09", "picked date")
        ' Leave reports whether the box accepted the text. "20240105" is accepted and reformatted
        ' with dashes.
        Check(UI.Leave(fm.txtSPODate, "20240105") AndAlso fm.txtSPODate.Text = "2024-01-05", "typed date")
        Check(Not UI.Leave(fm.txtSPODate, "2024x"), "bad date refused")
        Answer(Sub(f)
                   CType(f, frmDate).calDate.SetDate(New Date(2024, 2, 1))
                   CType(f, frmDate).cmdOK.PerformClick()
               End Sub)
        ' Double-clicking txtSPODateB opens the same date dialog, answered here with 2024-02-01.
        UI.Raise(fm.txtSPODateB, "OnDoubleClick", EventArgs.Empty)
        Check(fm.txtSPODateB.Text = "2024-02-01", "date box double-click")
    End Sub

    Public Sub TestPriceAndQuantityRules()
        Dim fm = UI.NewMain("001")
        UI.Click(fm.cmdAddSPO)
        ' A refused edit leaves its reason in lblMsg.
        Check(Not Edit(fm.fgSPO, 1, cPrice, "30") AndAlso fm.lblMsg.Text = "此物料不可變更單價", "first row's fixed price refused")
        Check(Not Edit(fm.fgSPO, 3, cPrice, "30"), "fixed price refused")
        Check(Edit(fm.fgSPO, 4, cPrice, "3"), "free price taken")
        Check(Not Edit(fm.fgSPO, 4, cPrice, "-1") AndAlso Not Edit(fm.fgSPO, 4, cPrice, "x"), "bad price refused")
        Check(Not Edit(fm.fgSPO, 1, cQty, "-2") AndAlso fm.lblMsg.Text = "數量不可小於零", "negative quantity refused")
        ' Zero is accepted because only values below zero are refused.
        Check(Not Edit(fm.fgSPO, 1, cQty, "a") AndAlso Edit(fm.fgSPO, 1, cQty, "0"), "quantity a number, zero taken")
    End Sub

    Public Sub TestSaveOrder()
        Dim fm = UI.NewMain("001")
        UI.Click(fm.cmdAddSPO)
        ' The refusals come in order: first no quantity, then no date, then no remark. Each step
        ' fixes the previous refusal to reach the next one.
        UI.Click(fm.cmdSaveSPO)
        Check(fm.lblMsg.Text = "沒有訂貨", "no amount refused")
        Edit(fm.fgSPO, 1, cQty, "2")
        fm.txtSPODate.Text = ""
        UI.Click(fm.cmdSaveSPO)
        Check(fm.lblMsg.Text = "請輸入訂貨日期", "no date refused")
        fm.txtSPODate.Text = Format(Now, "yyyy-MM-dd")
        UI.Click(fm.cmdSaveSPO)
        ' This refusal appears as a dialog, so Saw is used rather than lblMsg.
        Check(Saw("請輸入訂貨備註"), "no remark refused")
        Check(UI.Scalar("select count(*) from sin_po") = "0", "nothing saved")
        Dim yymm = Format(Now, "yyMM")
        ' The number is department-yyMM-sequence, starting at 0001 within the month.
        Check(NewOrder(fm, "2", "", "1") = "001-" & yymm & "-0001", "number shown")
        ' Only rows with a quantity are saved, so ("2", "", "1") gives two lines.
        Check(UI.Scalar("select count(*) from sin_po where spono = ? and deptno = '001'", "001-" & yymm & "-0001") = "2", "one line for each quantity")
        ' 2 × 35 = 70, so row 3's line supplies the remaining 55 of 125.
        Check(UI.Scalar("select sum(qty * price) from sin_po") = "125", "lines with prices")
        ' The order's note is stored in xxaplog: its remark is the order number and its logmsg is
        ' the order remark.
        Check(UI.Scalar("select logmsg from xxaplog where remark = ?", "001-" & yymm & "-0001") = "台北門市庫存", "note with the remark")
        Check(NewOrder(fm, "1") = "001-" & yymm & "-0002", "second order the next number")
    End Sub

    Public Sub TestQueryOrders()
        Dim fm = UI.NewMain("001")
        ' n1 has one line (row 1). n2 has rows 2 and 3.
        Dim n1 = NewOrder(fm, "2"), n2 = NewOrder(fm, "", "1", "3")
        fm.txtSPODateB.Text = ""
        UI.Click(fm.cmdQuerySPO)
        Check(fm.lblMsg.Text = "請指定叫貨單查詢日期", "both dates required")
        ' A range starting yesterday takes in both orders saved today.
        fm.txtSPODateB.Text = Format(Now.AddDays(-1), "yyyy-MM-dd")
        UI.Click(fm.cmdQuerySPO)
        ' Three rows means the header plus the two orders.
        Check(fm.tabPage.SelectedTab Is fm.tabQuerySPO AndAlso fm.fgSPOList.Rows = 3 AndAlso fm.fgSPOList.TextMatrix(1, 0) = n1, "two orders listed")
        Check(fm.fgSPOList.TextMatrix(2, 0) = n2 AndAlso fm.fgSPOList.TextMatrix(2, 2) = "台北門市庫存", "order with its note")
        Check(fm.fgSPOItem.Rows = 2 AndAlso fm.fgSPOItem.TextMatrix(1, 2) = "全麥吐司", "first order's line with its name")
        Check(fm.lblSPONo.Text = n1 AndAlso fm.txtSPODate.Text = Format(Now, "yyyy-MM-dd") AndAlso fm.txtSPORemark.Text = "台北門市庫存", "first order current: number, date, remark")
        fm.fgSPOList.Row = 2
        Check(fm.lblSPONo.Text = n2 AndAlso fm.fgSPOItem.Rows = 3 AndAlso fm.fgSPOItem.TextMatrix(2, 2) = "鮮奶", "chosen order's lines")
        Check(fm.cmdUpdSPO.Visible AndAlso fm.cmdDeleteSPO.Visible, "open order can be changed")
        ' Giving the B2001 line of n2 a sinno makes n2 count as received.
        goFC.ExecuteParam("update sin_po set sinno = '001P-1' where spono = ? and stkno = 'B2001'", n2)
        ' Moving away and back to row 2 reloads the order, so its new locked state is read.
        fm.fgSPOList.Row = 1 : fm.fgSPOList.Row = 2
        Check(Not fm.cmdUpdSPO.Visible AndAlso Not fm.cmdDeleteSPO.Visible AndAlso fm.fgSPOItem.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone, "received order locked")
        Check(fm.fgSPOItem.TextMatrix(2, 7) = "001P-1", "receipt number shown")
        ' With n1's note removed, the list falls back to the remark stored on sin_po.
        goFC.ExecuteParam("delete from xxaplog where remark = ?", n1)
        goFC.ExecuteParam("update sin_po set remark = '急件' where spono = ?", n1)
        UI.Click(fm.cmdQuerySPO)
        Check(fm.fgSPOList.TextMatrix(1, 2) = "急件", "an order without a note shows its own remark")
    End Sub

    Public Sub TestUpdateCopyDeleteOrder()
        Dim fm = UI.NewMain("001")
        Dim n1 = NewOrder(fm, "2", "", "1")
        UI.Click(fm.cmdQuerySPO)
        UI.Click(fm.cmdUpdSPO)
        Check(fm.tabOrderSPO.Text = "修改叫貨單" AndAlso fm.fgSPO.TextMatrix(1, cQty) = "2", "order shown for update")
        ' Setting row 1 to zero deletes its line, and row 2 with 4 adds one, so the order still
        ' has two lines.
        Edit(fm.fgSPO, 1, cQty, "0") : Edit(fm.fgSPO, 2, cQty, "4")
        ' The rno is taken before saving to show that the B2001 line is updated in place rather
        ' than re-inserted.
        Dim rno = UI.Scalar("select rno from sin_po where stkno = 'B2001'")
        UI.Click(fm.cmdSaveSPO)
        Check(Saw("修改訂貨單完成") AndAlso UI.Scalar("select count(*) from sin_po where spono = ?", n1) = "2", "same order updated")
        Check(UI.Scalar("select count(*) from sin_po where stkno = 'A1001'") = "0", "line set to zero deleted")
        Check(UI.Scalar("select rno from sin_po where stkno = 'B2001'") = rno AndAlso UI.Scalar("select count(*) from xxaplog") = "1", "line kept by rno, one note")
        fm.fgSPOList.Row = 1
        ' The copy of n1 is saved with the customer-order option as a new number. Its quantities
        ' are 4 + 1 = 5.
        UI.Click(fm.cmdCopySPO)
        fm.optCustOrder.Checked = True
        UI.Click(fm.cmdSaveSPO)
        ' The digits in the format string are not date specifiers, so they pass through as text
        ' around yyMM.
        Dim n2 = Format(Now, "001-yyMM-0002")
        Check(Saw(n2) AndAlso UI.Scalar("select sum(qty) from sin_po where spono = ?", n2) = "5", "copy saved as a new order")
        UI.Click(fm.cmdQuerySPO)
        UI.Click(fm.cmdUpdSPO)
        ' The copy just saved used a different option. Updating n1 must still show n1's own
        ' remark.
        Check(fm.lblSPONo.Text = n1 AndAlso fm.txtSPORemark.Text = "台北門市庫存", "update keeps the order's remark, not the last button's")
        UI.Click(fm.cmdSaveSPO)
        Check(UI.Scalar("select logmsg from xxaplog where remark = ?", n1) = "台北門市庫存", "note kept")
        UI.Click(fm.cmdQuerySPO)
        ' Yes is queued for the confirmation asked by cmdDeleteSPO.
        Dlg.Press("cmdYes")
        UI.Click(fm.cmdDeleteSPO)
        Check(Saw("是否要刪除此叫貨單:" & n1) AndAlso UI.Scalar("select count(*) from sin_po where spono = ?", n1) = "0", "order deleted")
        Check(fm.fgSPOList.Rows = 2 AndAlso fm.fgSPOList.TextMatrix(1, 0) = n2, "the other order stays")
    End Sub

    Public Sub TestUpdateCopyUnlistedStock()
        Dim n1 = NewOrder(UI.NewMain("001"), "2", "", "1")
        ' Once B2001 is no longer a best-buy item it is not one of the three listed rows, so its
        ' line is appended as row 4.
        goFC.Execute("update supp_po set bestbuy = 'N' where stkno = 'B2001'", 0)
        Dim fm = UI.NewMain("001")
        UI.Click(fm.cmdQuerySPO)
        UI.Click(fm.cmdUpdSPO)
        Check(fm.fgSPO.Rows = 5 AndAlso fm.fgSPO.TextMatrix(4, 0) = "B2001", "line of a stock no longer listed appended")
        Check(Edit(fm.fgSPO, 4, cPrice, "50") AndAlso Edit(fm.fgSPO, 4, cQty, "3"), "its price and quantity typed")
        UI.Click(fm.cmdSaveSPO)
        ' Each line is shown as stock, supplier, quantity@price, sorted by stock.
        Dim lsLines = "select string_agg(stkno || suppno || qty::int || '@' || price::int, ',' order by stkno) from sin_po where spono = ?"
        ' A1001 keeps supplier S01 at 2@35. B2001 keeps S02 with the new 3@50.
        Check(UI.Scalar(lsLines, n1) = "A1001S012@35,B2001S023@50", "saved with each line's own stock and supplier")
        UI.Click(fm.cmdCopySPO)
        fm.optCustOrder.Checked = True
        UI.Click(fm.cmdSaveSPO)
        Check(UI.Scalar(lsLines, Format(Now, "001-yyMM-0002")) = "A1001S012@35,B2001S023@50", "copy saved the same lines")
    End Sub

    Public Sub TestExportSale()
        Dim fm = UI.NewMain("001")
        ' Rows 1 and 3 give A1001 × 2 and B2001 × 1.
        NewOrder(fm, "2", "", "1")
        UI.Click(fm.cmdQuerySPO)
        UI.Click(fm.cmdExportSale)
        Check(fm.tabPage.SelectedTab Is fm.tabSale AndAlso fm.fgSale.Rows = 3, "a new sale of the two lines")
        ' fgSale: RNO|STKNo|STKName|Unit|STKDscp|InPrice|InQty|InAmt|Cost|Remark
        Check(fm.fgSale.TextMatrix(1, 1) = "A1001" AndAlso fm.fgSale.TextMatrix(1, 5) = "60" AndAlso fm.fgSale.TextMatrix(1, 6) = "2", "sale price from stk")
        ' B2001's sale amount of 90 for quantity 1 comes from its stock sale price. The cost of 55
        ' is its order price.
        Check(fm.fgSale.TextMatrix(2, 1) = "B2001" AndAlso fm.fgSale.TextMatrix(2, 7) = "90" AndAlso fm.fgSale.TextMatrix(2, 8) = "55", "amount and cost")
        Check(fm.txtSlipTypeDscp.Text = "內銷", "slip type 9")
    End Sub

    Public Sub TestExportSIN()
        Check(Not UI.NewMain("002").cmdExportSIN.Visible, "not offered to 002")
        Dim fm = UI.NewMain("001")
        Check(fm.cmdExportSIN.Visible, "offered to 001")
        UI.Click(fm.cmdAddSPO)
        ' The first order has A1001 × 2, B2001 × 1 and B2002 × 3 at 2.5. The second adds A1001 ×
        ' 3, making four order lines.
        Edit(fm.fgSPO, 1, cQty, "2") : Edit(fm.fgSPO, 3, cQty, "1")
        Edit(fm.fgSPO, 4, cPrice, "2.5") : Edit(fm.fgSPO, 4, cQty, "3")
        fm.optCustOrder.Checked = True
        UI.Click(fm.cmdSaveSPO)
        NewOrder(fm, "3")
        ' Two Yes answers are queued for the two confirmations of cmdExportSIN.
        Dlg.Press("cmdYes") : Dlg.Press("cmdYes")
        UI.Click(fm.cmdExportSIN)
        Check(Saw("共有4叫貨記錄") AndAlso Saw("進貨單轉入完成"), "asked twice, done")
        ' "001P" plus yyMMdd plus "-00" is 13 characters, matching left(sinno, 13) below.
        Dim sinNo = "001P" & Format(Now, "yyMMdd") & "-00"
        Check(UI.Scalar("select string_agg(suppno || left(sinno, 13), ',' order by suppno) from sin_h") = "S01" & sinNo & ",S02" & sinNo, "two receipts, one for each supplier")
        Check(UI.Scalar("select remark from sin_h where suppno = 'S02'") = "客戶叫貨", "remark from the order's note")
        ' A1001 is 2 + 3 = 5 at 35 = 175. B2001 is 1 at 55. B2002 is 3 × 2.5 = 7.5, rounded half
        ' up to 8. Item numbers restart at 1 for each supplier.
        Check(UI.Scalar("select string_agg(itemno || stkno || inqty::int || inamt::int || unit, ',' order by suppno, itemno) from sin") = "1A10015175條,1B2001155瓶,2B200238瓶", "lines summed, amounts rounded half up")
        ' Every one of the four order lines must now carry the sinno of its supplier's receipt.
        Check(UI.Scalar("select count(*) from sin_po s join sin_h h on s.sinno = h.sinno and s.suppno = h.suppno where s.sindate = current_date") = "4", "receipt numbers written back")
    End Sub
End Class
