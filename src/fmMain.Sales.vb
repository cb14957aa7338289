' Handles the sales slips on the main form: editing line items in a flex grid, looking up
' customers, slip types and payment types, saving a slip together with its receivable and
' price-history rows, and querying and copying saved slips. Grid edits go straight into
' mEditSaleItems, indexed by grid row minus one because row 0 is the header. CalcSaleTotalAmt,
' TAXItemExists and the save loop read that list back. mEditSaleH holds the header; GetSale fills
' both from the database and cmdCopySale_Click resets them for a new slip. Items tagged "D" are
' left out of totals and tax checks and are deleted on save.
Imports C1.Win.C1FlexGrid
Imports ADODB

Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops the editor from opening on locked columns. The amount column is always derived from
    ''' price × quantity. Cost can be typed only when the stock number's first two characters are
    ''' "A2"; for other items the save loop takes cost from the stock table.
    ''' </summary>
    Private Sub fgSale_BeforeEdit(sender As Object, e As RowColEventArgs) Handles fgSale.BeforeEdit
        Dim ColName As String = mSaleGrid.ColumnName(e.Col)
        Dim StkNo As String

        Select Case ColName.ToLower
            Case "inamt"
                lblMsg.DisplblMsg("本欄位不可以編輯")
                e.Cancel = True
            Case "cost"
                StkNo = mSaleGrid.Item(e.Row, "stkno")
                If LeftFS(StkNo, 2) <> "A2" Then
                    lblMsg.DisplblMsg("本欄位不可以編輯")
                    e.Cancel = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Checks the committed text for each column and copies it into mEditSaleItems(e.Row - 1), so
    ''' grid row 1 maps to list index 0. Cancelling keeps the editor open with the rejected text.
    ''' Example: price 12.5 × qty 3 = 37.5, plus 0.5 gives 38, and Int keeps 38.
    ''' </summary>
    Private Sub fgSale_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgSale.ValidateEdit
        Dim newVal As String = mSaleGrid.EditText
        Dim ColName As String = mSaleGrid.ColumnName(e.Col)
        Dim Amt, ItemQty As Decimal

        Select Case ColName.ToLower
            Case "inprice"
                If IsNumeric(newVal) = False Then
                    lblMsg.DisplblMsg("單價必須為數字")
                    e.Cancel = True
                    Exit Sub
                End If
                Dim UnitPrc As Decimal
                Dim Qty As Decimal
                UnitPrc = ValFS(newVal)
                Qty = ValFS(mSaleGrid.Item(e.Row, "inqty"))
                ' Int(x + 0.5) rounds half up only for positive products; Int floors, so -37.5
                ' becomes -37.
                Amt = Int(UnitPrc * Qty + 0.5)
                mSaleGrid.Item(e.Row, "inamt") = FormatFS(Amt, gAmtFmt)
                ' Rewrites the editor text so the cell shows at most two decimals, e.g. "1234.567"
                ' becomes "1,234.57".
                mSaleGrid.EditText = FormatFS(UnitPrc, "#,##0.##")
                mEditSaleItems(e.Row - 1).InAmt = Amt
                mEditSaleItems(e.Row - 1).InPrice = UnitPrc
            Case "inqty"
                If IsNumeric(newVal) = False Then
                    lblMsg.DisplblMsg("數量必須為數字")
                    e.Cancel = True
                    Exit Sub
                End If
                Dim UnitPrc As Decimal
                Dim Qty As Decimal
                Qty = ValFS(newVal)
                UnitPrc = ValFS(mSaleGrid.Item(e.Row, "inprice"))
                Amt = Int(UnitPrc * Qty + 0.5)
                mSaleGrid.Item(e.Row, "inamt") = FormatFS(Amt, gAmtFmt)
                mEditSaleItems(e.Row - 1).InAmt = Amt
                mEditSaleItems(e.Row - 1).InQty = Qty
                ' Cost amount depends on quantity, so it is recomputed from the cost already
                ' stored on the item, not from the grid.
                mEditSaleItems(e.Row - 1).COSTAMT = mEditSaleItems(e.Row - 1).COST * Qty

            Case "cost"
                ' Quantity comes from the list, i.e. the last validated value, not from whatever
                ' the grid cell shows.
                ItemQty = mEditSaleItems(e.Row - 1).InQty
                If IsNumeric(newVal) = False Then
                    lblMsg.DisplblMsg("成本必須為數字")
                    e.Cancel = True
                    Exit Sub
                End If
                ' Cost does not feed inamt, so no grid amount is recalculated here.
                mEditSaleItems(e.Row - 1).COST = ValFS(newVal)
                mEditSaleItems(e.Row - 1).COSTAMT = mEditSaleItems(e.Row - 1).COST * ItemQty

            Case "remark"
                mEditSaleItems(e.Row - 1).Remark = newVal
        End Select

    End Sub

    ''' <summary>
    ''' Adds InAmt of every item not tagged "D". The tax line is an ordinary item, so it is counted:
    ''' lines of 100 and 200 plus a tax line of 15 give 315.
    ''' </summary>
    Private Function CalcSaleTotalAmt() As Decimal
        Dim TotalAmt As Decimal = 0

        '## in the begining, incline the TAX Item in the total
        For Each sale In mEditSaleItems
            If sale.Tag = "D" Then Continue For
            TotalAmt += sale.InAmt
        Next
        Return TotalAmt
    End Function

    '發票品名
    Private Sub txtSuppName_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSuppName.Validating, txtSelectedCust.Validating
        ' One handler serves two boxes, and sender picks which. Matches are found on a substring
        ' of either the short name or the customer number. The chosen number goes into Tag, which
        ' save and query read, and the display text goes into Text. An empty box clears Tag and is
        ' accepted. No match blocks leaving the box and logs the SQL.
        lblMsg.Text = ""
        Dim txt As TextBox = TryCast(sender, TextBox)
        Dim pcustname As String = txt.Text.Trim
        If txt.Text.Trim = "" Then
            txt.Tag = ""
            Exit Sub
        End If
        goFC.SQL = "Select custno , custsname  from cust" & _
                   " where custsname like " + QuotStr("%" & pcustname & "%") & " or custno like " + QuotStr("%" & pcustname & "%") + " order by custno "
        Dim rs As FitsRS = goFC.Execute()
        If rs.EOF Then
            lblMsg.DisplblMsg("沒有對應的客戶資料")
            txt.SelectAll()
            WriteLog(goFC.SQL)
            e.Cancel = True

            Exit Sub
        End If
        Dim pselectvalue As String = ""
        ' Backing out of the picker clears both Text and Tag, so the box never keeps a name
        ' without a matching code.
        If fmCombo.SelectItem(pselectvalue, rs, "請選擇一個客戶") = False Then
            txt.Text = ""
            txt.Tag = ""
            Exit Sub
        Else
            txt.Text = fmCombo.SelectedValue
            txt.Tag = pselectvalue
        End If
        ' GetDefPayType always reads txtSuppName, even when the edited box was txtSelectedCust.
        GetDefPayType()
    End Sub

    ''' <summary>
    ''' Fills the payment type from the customer record only when a customer code is set and the
    ''' payment box is empty, so a type the user already entered is never overwritten.
    ''' </summary>
    Private Sub GetDefPayType()
        '# if the payType Txt has value already, just leave the function
        If Trim(txtSuppName.Tag) = "" Then Exit Sub
        If txtPayType.Text <> "" Then Exit Sub

        Dim suppno As String = txtSuppName.Tag.trim
        goFC.SQL = " select paytype from cust where custno =  " & QuotStr(suppno)
        Dim rs As FitsRS = goFC.Execute
        If rs.eof then Exit Sub
        txtPayType.Text = rs("PayType") & ""
    End Sub
    ''' <summary>
    ''' Same lookup pattern against the code table with codetype SlipType, matched on description.
    ''' The code lands in Tag, which save copies into SlipType. Unlike the customer lookup, backing
    ''' out of the picker leaves text and Tag unchanged.
    ''' </summary>
    Private Sub txtSlipTypeDscp_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSlipTypeDscp.Validating
        Dim txt As String = txtSlipTypeDscp.Text.Trim
        If txt = "" Then Exit Sub

        goFC.SQL = "Select code,dscp from xxcode where codetype = 'SlipType' and " & _
                   " dscp like " + QuotStr("%" & txt & "%") + " order by code "
        Dim rs As FitsRS = goFC.Execute()
        If rs.EOF Then
            lblMsg.DisplblMsg("沒有對應的單據類別")
            txtSlipTypeDscp.SelectAll()
            e.Cancel = True
            Exit Sub
        End If

        Dim pselectvalue As String = ""
        If fmCombo.SelectItem(pselectvalue, rs, "請選擇一個單據類別") = False Then Exit Sub
        txtSlipTypeDscp.Text = fmCombo.SelectedValue
        txtSlipTypeDscp.Tag = pselectvalue
    End Sub

    Private Sub txtPayType_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPayType.Validating
        Dim txt As String
        txt = txtPayType.Text.Trim
        If txt = "" Then Exit Sub

        ' Only description text is searched, so typing a code that is not part of any description
        ' finds nothing.
        goFC.SQL = "Select code,dscp from xxcode where codetype = 'PayType' and " & _
                   " dscp like " + QuotStr("%" & txt & "%") + " order by code "
        Dim rs As FitsRS = goFC.Execute()
        If rs.EOF Then
            lblMsg.DisplblMsg("沒有對應的付款別")
            txtPayType.SelectAll()
            e.Cancel = True
            Exit Sub
        End If

        ' Payment type has no Tag; the chosen description is stored in the text, which is what
        ' save reads.
        If fmCombo.SelectItem(txt, rs, "請選擇一個單據類別") = False Then Exit Sub
        txtPayType.Text = fmCombo.SelectedValue
    End Sub

    ''' <summary>
    ''' Checks run in this order: date, closing-date check, customer, at least one item row, then a
    ''' tax line. Saving then writes the header first so a new slip number exists, then the
    ''' receivable, then the items. Early exits happen before the form is disabled.
    ''' </summary>
    Private Sub cmdSaveSale_Click(sender As System.Object, e As System.EventArgs) Handles cmdSaveSale.Click
        lblMsg.Text = ""
        If txtSINDate.Text.Trim = "" Then
            lblMsg.DisplblMsg("銷貨日期一定要輸入")
            Exit Sub
        End If

        ' Save stops when CheckCloseDate rejects the date; this method sets no message of its own
        ' for that case.
        If CheckCloseDate(txtSINDate.Text.Trim) = False Then Exit Sub

        If txtSuppName.Text.Trim = "" Then
            lblMsg.DisplblMsg("客戶別一定要輸入")
            Exit Sub
        End If

        ' Rows = 1 means only the header row is left.
        If mSaleGrid.Rows = 1 Then
            lblMsg.DisplblMsg("要有銷貨明細")
            Exit Sub
        End If

        If TAXItemExists() = false Then
            lblMsg.DisplblMsg("未設定營業稅")
            Exit Sub
        End If

        ' The form stays disabled for the whole save and is re-enabled on both the success and
        ' exception paths.
        Me.Enabled = False

        '### if the sop no is new, generate a new one
        If lblSInNo.Text = "" Then
            ' A number is generated only while the label is empty. The label is filled after a
            ' successful save, so saving the same slip again keeps its number. Paid starts as "N"
            ' only for new slips.
            mEditSaleH.SINNO = GetSinNo()
            mEditSaleH.Paid = "N"
        End If

        Try
            mEditSaleH.SINDate = txtSINDate.Text.Trim
            ' Customer and slip type are codes kept in the Tags by the lookup handlers; the
            ' customer name is the visible text.
            mEditSaleH.SuppNO = txtSuppName.Tag
            mEditSaleH.SlipType = txtSlipTypeDscp.Tag
            mEditSaleH.InvNO = txtInvNo.Text
            mEditSaleH.PayType = txtPayType.Text
            mEditSaleH.Remark = LeftFS(txtRemark.Text, 40)
            mEditSaleH.SuppName = txtSuppName.Text.Trim
            mEditSaleH.UserID = gCustName
            mEditSaleH.DeptNo = goApp.DeptNo
            mEditSaleH.NoCost = chkNoCost.Checked

            mEditSaleH.Save(goFC)

            '### Recv_I must be created with the same data on the sale_h 
            Dim RVRs As FitsRS
            ' Exactly one receivable is kept per slip, keyed by iouno = slip number. An existing
            ' row is loaded so its other fields survive; a new one gets default values.
            goFC.SQL = "select * from recv_i where iouno =  " & QuotStr(mEditSaleH.SINNO)
            RVRs = goFC.Execute()

            Dim RVI As RECV_I
            RVI = Nothing
            If RVRs.EOF Then
                RVI = New RECV_I
                RVI.ClearBill = "N"
                RVI.CustName = mEditSaleH.SuppName
                RVI.CustNo = mEditSaleH.SuppNO
                RVI.DeptNo = mEditSaleH.DeptNo
                RVI.IouDate = mEditSaleH.SINDate
                RVI.IouMan = gCustName
                RVI.IouNO = mEditSaleH.SINNO
                '### 將出貨單 No 放回計價單  RV.SlipNo = SOP Sheet No
                RVI.SlipNo = ""
                RVI.UserID = gCustName
            Else
                RVI = New RECV_I(RVRs)
            End If

            RVI.InvNo = mEditSaleH.InvNO
            ' The amount is parsed from the total label, so the label must already hold the
            ' current total.
            RVI.IouAmt = ValFS(lblTotalAmt.Text)
            RVI.Remark = txtRemark.Text
            RVI.IouDate = mEditSaleH.SINDate
            RVI.CustNo = mEditSaleH.SuppNO
            RVI.CustName = mEditSaleH.SuppName

            RVI.Save(goFC)

            '### Save the SOP sheet items
            Dim itemNo As Integer
            itemNo = 0
            Dim sop As SALE
            ' Rows tagged "D" are deleted by rno. Kept rows get cost rules, header fields and a
            ' running ItemNo over kept rows only: items A, deleted B and C are numbered 1 and 2.
            For i% = 0 To mEditSaleItems.Count - 1
                sop = mEditSaleItems(i)
                If sop.Tag = "D" Then
                    goFC.SQL = "delete from sale where rno = " & sop.RNo
                    goFC.Execute()
                Else
                    ' Cost rules: with NoCost set or on the TAX line, cost is zero. Stock numbers
                    ' not starting with "A2" take BuyPrice from the stock table (0 if the item is
                    ' missing). "A2" items keep the cost typed in the grid.
                    If mEditSaleH.NoCost OrElse sop.STKNo = "TAX" Then
                        sop.COSTAMT = 0
                        sop.COST = 0
                    Else
                        If LeftFS(sop.STKNo, 2) <> "A2" Then
                            goFC.SQL = "select BuyPrice from stk where stkno =  " & QuotStr(sop.STKNo)
                            Dim rsbuyPrice As FitsRS
                            rsbuyPrice = goFC.Execute
                            sop.COST = 0
                            If rsbuyPrice.EOF = False Then
                                ' CLng rounds to even, so 12.5 becomes 12 and 13.5 becomes 14.
                                sop.COST = CLng(ValFS(rsbuyPrice("BuyPrice")))
                            End If
                            sop.COSTAMT = CLng(sop.COST * sop.InQty)
                        End If
                    End If
                    itemNo += 1
                    sop.DeptNo = mEditSaleH.DeptNo
                    sop.SendDate = mEditSaleH.SendDate
                    sop.InvNO = mEditSaleH.InvNO
                    sop.Paid = mEditSaleH.Paid
                    sop.SinDate = mEditSaleH.SINDate
                    sop.SinNO = mEditSaleH.SINNO
                    sop.SPODate = mEditSaleH.SPODate
                    sop.SlipDate = mEditSaleH.SlipDate
                    sop.SlipType = mEditSaleH.SlipType
                    sop.SuppNO = mEditSaleH.SuppNO
                    sop.TaxRate = mEditSaleH.TaxRate
                    sop.UserID = mEditSaleH.UserID

                    '## update sale_S
                    Dim saleS As SALE_S
                    Dim ssRs As FitsRS
                    saleS = New SALE_S
                    saleS.BuyDate = mEditSaleH.SINDate
                    saleS.BUYPRICE = sop.InPrice
                    saleS.INQty = sop.InQty
                    saleS.SInNo = mEditSaleH.SINNO
                    saleS.STKNo = sop.STKNo
                    saleS.SuppNo = sop.SuppNo

                    goFC.SQL = "select * from sale_s where suppno = " + QuotStr(saleS.SuppNo) + " and stkno = " + QuotStr(saleS.STKNo)
                    ssRs = goFC.Execute
                    If ssRs.EOF Then
                        saleS.AddNew(goFC)
                    Else
                        Dim rno As Integer
                        rno = ValFS(ssRs("RnO") & "")
                        ' Price and quantity are written into the SQL as their string form,
                        ' without quoting.
                        goFC.SQL = "update sale_s set " & " buydate = " & goFC.QuotDate(mEditSaleH.SINDate) & ", buyprice = " & sop.InPrice & ", inqty = " & sop.InQty & ", sinno = " & QuotStr(mEditSaleH.SINNO) & " where rno = " & rno
                        goFC.Execute()
                    End If

                    sop.ItemNo = itemNo
                    sop.Save(goFC)

                End If
            Next

            ' Filling the label marks the slip as saved, which is what makes a later save reuse
            ' the number.
            lblSInNo.Text = mEditSaleH.SINNO
            cmdSaveSale.Visible = False '## show the process buttons

            tabPage.SelectedTab = tabMode

        Catch ex As Exception
            ' The error is logged and the form re-enabled; the method opens no transaction of its
            ' own.
            Me.Enabled = True
            frmMsg.ShowMsg("銷貨單存檔失敗", App.Title)
            WriteErr(ex, "銷貨單存檔")
            Exit Sub
        End Try

        frmMsg.ShowMsg("銷貨單存檔成功", App.Title)
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' The number is the first three characters of the department, a dash, and the value
    ''' GetNextXXNo gives for the yyMMdd date. It loops until no sale item row uses that number, so
    ''' numbers already taken are skipped.
    ''' </summary>
    Private Function GetSinNo() As String
        Dim SDate As String = FormatFS(CVDate(txtSINDate.Text.Trim), "yyMMdd")
        Dim Seq As Integer = 0
        Dim NextNo As String = ""
        Dim rs As FitsRS
        Dim retNo As String = ""
        Do
            goFC.GetNextXXNo(goApp.DeptNo, SDate, Seq, NextNo)
            retNo = LeftFS(goApp.DeptNo, 3) & "-" & NextNo
            goFC.SQL = "select rno from sale where sinno = " + QuotStr(retNo)
            rs = goFC.Execute()
        Loop Until rs.EOF = True
        Return retNo
    End Function

    Private Sub cmdAddTax_Click(sender As System.Object, e As System.EventArgs) Handles cmdAddTax.Click
        Dim TaxAmt As Decimal
        Dim TotalAmt As Decimal = ValFS(lblTotalAmt.Text)
        ' Tax is 5% of the displayed total, rounded half up: 1,234 × 0.05 = 61.7, plus 0.5 gives
        ' 62.2, so 62.
        TaxAmt = Int(TotalAmt * 0.05 + 0.5)

        '## 檢查 TaxItem 是否有被設定過
        If TAXItemExists() Then Exit Sub

        Dim sop As SALE
        sop = New SALE
        sop.STKNo = "TAX"
        sop.STKName = "5%稅金"
        sop.InQty = 1
        sop.InPrice = TaxAmt
        sop.InAmt = TaxAmt
        sop.UserID = gCustName

        '### 加入 TAX
        mSaleGrid.AddRow()

        ' After FillToGrid, price and amount are written again with gAmtFmt so the tax row is
        ' formatted like the other amounts.
        sop.FillToGrid(mSaleGrid, -1)
        mSaleGrid.Item(mSaleGrid.LastRow, "inprice") = FormatFS(sop.InPrice, gAmtFmt)
        mSaleGrid.Item(mSaleGrid.LastRow, "inamt") = FormatFS(sop.InAmt, gAmtFmt)

        mEditSaleItems.Add(sop)

        '## Show the total amount
        lblTotalAmt.Text = FormatFS(CalcSaleTotalAmt(), gAmtFmt)
    End Sub

    ''' <summary>
    ''' Only items not tagged "D" count, so a deleted tax line lets cmdAddTax add a new one and
    ''' makes save refuse the slip.
    ''' </summary>
    Private Function TAXItemExists() As Boolean
        Dim TaxFound As Boolean = False
        For Each sale In mEditSaleItems
            If sale.Tag = "D" Then Continue For
            If sale.STKNo = "TAX" Then TaxFound = True
        Next
        Return TaxFound
    End Function


    ''' <summary>
    ''' Both dates are required. Results are limited to the current department, optionally to unpaid
    ''' slips, and to the customer code in txtSelectedCust.Tag when set. The list grid is cut back
    ''' to its header before filling.
    ''' </summary>
    Private Sub cmdQuerySale_Click(sender As System.Object, e As System.EventArgs) Handles cmdQuerySale.Click
        lblMsg.Text = ""
        Dim sINDateB As String = txtSinDateB.Text
        Dim sINDateE As String = txtSinDateE.Text
        If sINDateB = "" OrElse sINDateE = "" Then
            lblMsg.text = "請指定銷貨單查詢日期"
            Exit Sub
        End If

        Dim suppno As String = txtSelectedCust.Tag

        goFC.SQL = "Select rno , SinDate , suppno , invno from sale_h " & _
                                " where sindate >= " + goFC.QuotDate(sINDateB) & _
                                "    and sindate <= " & goFC.QuotDate(sINDateE) & _
                                "    and deptno = " & QuotStr(goApp.DeptNo)

        ' When checked, slips with Paid = 'Y' are left out.
        If chkDispPaidSale.Checked Then
            goFC.SQL += " and Paid <> 'Y' "
        End If

        If suppno <> "" Then
            goFC.SQL += " and suppno = " + QuotStr(suppno)
        End If
        goFC.SQL += " order by invno ,  sindate , suppno "

        Dim rs As FitsRS = goFC.Execute()
        If rs.EOF Then
            lblMsg.DisplblMsg("指定條件下沒有銷貨單")
            Exit Sub
        End If
        Dim custName, custno, invNo, sinDate As String
        Dim row As Integer = -1
        mSaleListGrid.Rows = 1
        Do Until rs.EOF
            sinDate = rs("SinDate") & ""
            sinDate = FormatFS(sinDate, gCalendar)
            invNo = rs("InvNo") & ""
            custno = rs("suppno") & ""
            custName = ""
            row = -1
            ' Reuses a customer name already placed in the list; FindRow below 1 means it is not
            ' there yet, so the database is asked.
            row = mSaleListGrid.FindRow(custno, 1, "custno")
            If row < 1 Then
                custName = GetCustSName(custno)
            Else
                custName = mSaleListGrid.Item(row, "custname")
            End If
            mSaleListGrid.AddRow(rs("Rno") & vbTab & sinDate & vbTab & invNo & vbTab & custName & vbTab & custno)
            rs.MoveNext()
        Loop

        tabQuerySale.TabVisible = True
        tabPage.SelectedTab = tabQuerySale
        mSaleListGrid.AutoSize(0, -1)

        ' The first result is selected, highlighted and loaded at once, so the edit area shows a
        ' slip without a click.
        If mSaleListGrid.Rows > 1 Then
            mSaleListGrid.Row = 1
            mSaleListGrid.SetRowBackColor(1, Color.LemonChiffon)
            GetSale()
        End If

    End Sub
    ''' <summary>
    ''' Returns an empty string when the customer number is not found.
    ''' </summary>
    Private Function GetCustSName(pCustNo As String) As String
        Dim CustSName As String = ""
        goFC.SQL = "select custsname from cust where custno = " + QuotStr(pCustNo)
        Dim rs As FitsRS
        rs = goFC.Execute
        If rs.EOF Then
            rs.Close()
            Return CustSName
        End If
        CustSName = rs("CustSName") & ""
        rs.Close()
        Return CustSName
    End Function

    ''' <summary>
    ''' Clicks within the same row do nothing. Moving to another row resets every row to white,
    ''' highlights the new row and loads its slip; row 0, the header, is never loaded. Errors jump
    ''' to ProcExit so the form is always re-enabled.
    ''' </summary>
    Private Sub fgSaleList_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgSaleList.AfterRowColChange
        On Error GoTo ErrHand
        Me.Enabled = False

        Select Case e.NewRange.r1
            Case e.OldRange.r1
            Case Else
                For i = 1 To mSaleListGrid.LastRow
                    mSaleListGrid.SetRowBackColor(i, Color.White)
                Next

                Select Case e.NewRange.r1
                    Case Is >= 1
                        mSaleListGrid.SetRowBackColor(e.NewRange.r1, Color.LemonChiffon)
                        GetSale()
                End Select
        End Select

ProcExit:
        On Error Resume Next
        Me.Enabled = True
        Exit Sub

ErrHand:
        ErrorProc("ProcessName")
        GoTo ProcExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Loads the selected slip by rno: header, customer short name, slip type text, then items
    ''' ordered by itemno with stock details. The department "000" may always update or delete.
    ''' Others may do so only while no recv_o row references the slip number.
    ''' </summary>
    Private Sub GetSale()
        Dim rno As Integer
        If mSaleListGrid.Row < 1 Then Exit Sub
        rno = ValFS(mSaleListGrid.Item(mSaleListGrid.Row, "rno"))

        Dim pRS As FitsRS
        pRS = goFC.Execute("select * from sale_h where rno = " & rno)
        If pRS.EOF Then
            Exit Sub
        End If

        mEditSaleH = New SALE_H(pRS)
        pRS.Close()

        '### get suppname
        mEditSaleH.SuppName = GetCustSName(mEditSaleH.SuppNO)

        '### get the slip type dscp
        mEditSaleH.SlipTypeDscp = goFC.CodeDscp("SlipType", mEditSaleH.SlipType)

        '## get the sale items
        goFC.SQL = "select * from sale " & " where sinno = " & QuotStr(mEditSaleH.SINNO) & " order by itemno "

        pRS = goFC.Execute()

        Dim item As SALE

        ' Cleared first so items from the slip shown before are not mixed in.
        mEditSaleItems.Clear()

        Do Until pRS.EOF
            item = New SALE(pRS)

            GetSTK(item.STKNo, item.STKName, item.STKDscp, item.UUnit)
            mEditSaleItems.Add(item)

            pRS.MoveNext()
        Loop
        pRS.Close()

        '# Disp the sale for query.
        DispSaleForQuery()

        goFC.SQL = "select rno from recv_o where IouNO = " + QuotStr(mEditSaleH.SINNO)
        pRS = goFC.Execute

        If goApp.DeptNo = "000" Then
            cmdUpdateSale.Visible = True
            cmdDeleteSale.Visible = True
        Else
            cmdUpdateSale.Visible = pRS.EOF
            cmdDeleteSale.Visible = pRS.EOF
        End If
        pRS.Close()

    End Sub

    ''' <summary>
    ''' Blank outputs come back when the stock number is not found, so stale values never remain.
    ''' </summary>
    Private Sub GetSTK(pSTKNo As String, ByRef pSTKName As String, ByRef pSTKDscp As String, ByRef pUnit As String)
        goFC.SQL = "select stkname , stkdscp , unit from stk where stkno = " & QuotStr(pSTKNo)
        Dim rs As FitsRS
        rs = goFC.Execute
        If rs.EOF Then
            pSTKName = ""
            pSTKDscp = ""
            pUnit = ""
        Else
            pSTKName = rs("STKName") & ""
            pSTKDscp = rs("STKDscp") & ""
            pUnit = rs("Unit") & ""
        End If
    End Sub

    ''' <summary>
    ''' Falls back to the stock number itself when no stock row exists, so the caller always gets
    ''' display text.
    ''' </summary>
    Private Function GetSTKName(pSTKNo As String) As String
        goFC.SQL = "select stkname , stkdscp , unit from stk where stkno = " & QuotStr(pSTKNo)
        Dim rs As FitsRS
        rs = goFC.Execute
        If rs.EOF Then
            Return pSTKNo
        End If

        Return rs("STKName") & ""
    End Function

    ''' <summary>
    ''' Starts a new slip from the shown one. It is dated today and keeps customer, slip type and
    ''' tax rate, but has no slip number, so save generates one. Items keep stock, quantity, price
    ''' and cost.
    ''' </summary>
    Private Sub cmdCopySale_Click(sender As System.Object, e As System.EventArgs) Handles cmdCopySale.Click
        lblMsg.Text = ""
        If mEditSaleItems.Count = 0 Then
            lblMsg.DisplblMsg("沒有明細項目,不可複製此單")
            Exit Sub
        End If

        Me.Enabled = False

        Dim saleH As SALE_H
        saleH = New SALE_H
        saleH.SINDate = FormatFS(Now(), gCalendar)
        saleH.SuppNO = mEditSaleH.SuppNO
        saleH.SuppName = mEditSaleH.SuppName
        saleH.SlipType = mEditSaleH.SlipType
        saleH.SlipTypeDscp = mEditSaleH.SlipTypeDscp
        saleH.TaxRate = mEditSaleH.TaxRate
        saleH.UserID = gCustName

        mEditSaleH = saleH

        '## reset the sop key
        Dim Item As SALE
        For Each Item In mEditSaleItems
            ' Zeroing RNo detaches each item from its stored row. Clearing Tag also un-marks lines
            ' flagged "D", so those lines are copied too.
            Item.RNo = 0
            Item.Remark = ""
            Item.Tag = ""
        Next

        DispSaleForEdit()
        tabQuerySale.TabVisible = False
        tabSale.TabVisible = True
        tabSale.Text = "新增銷貨單"
        tabPage.SelectedTab = tabSale

        Me.Enabled = True

    End Sub


End Class
