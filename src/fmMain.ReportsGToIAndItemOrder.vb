' Builds sales and receipt reports in the shared grid fgQueryData, and keeps a per-customer item
' order in fgSale_S. The three query buttons (G, H, I) read the date range from txtQueryDateB/E
' and store their caption in cmdSave.Tag. They then rebuild the grid columns and run a header
' query through goFC, with per-row lookups for customer, invoice and totals, before showing
' tabResult. Two other handlers write to sale_h, sale and recv_i: one reopens a cleared bill and
' one rewrites an invoice number. The ordering handlers sort fgSale_S rows by the zero-padded
' remark text, move rows while leaving the remark values by position, and save renumbered remarks
' back to sale_s by rno. Every database call sets goFC.SQL first and then calls goFC.Execute, so
' the statement must be assigned before each Execute.
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reports sales whose bill was cleared (recv_i.clearbill = 'Y') with a clearDate inside the
    ''' range. Each row shows pre-tax sales, cost and margin, and a final row holds the totals.
    ''' </summary>
    Private Sub cmdQueryG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQueryG.Click
        Dim aStartDate As String
        Dim aEndDate As String
        Dim xGrid As FitsGrid
        Dim xRS As FitsRS
        Dim i As Integer
        Dim sumCostAmt, sumNetAmt, sumInAmt As Decimal
        Dim curDate As String
        Dim xCustName As String
        Dim xSinNo As String
        Dim xCustNo As String
        Dim xInvNo As String
        Dim sumCost As Decimal
        Dim sumNet As Decimal
        Dim sumIn As Decimal
        Dim xRS1 As FitsRS

        aStartDate = txtQueryDateB.Text.Trim
        aEndDate = txtQueryDateE.Text.Trim
        lblMsg.Text = ""
        lblSumTotal.Text = ""

        ' The caption is stored before the date check, so the tag changes even when the query is
        ' then rejected for a missing date.
        cmdSave.Tag = cmdQueryG.Text

        ' Only emptiness is checked. An end date before the start date passes and simply matches
        ' no rows.
        If aStartDate = "" OrElse aEndDate = "" Then
            DisplblMsg(lblMsg, "查詢起迄日期必需輸入", 0)
            Exit Sub
        End If

        xGrid = New FitsGrid(fgQueryData)
        lblQueryDateB.Text = aStartDate
        lblQueryDateE.Text = aEndDate
        lblQueryTitle.Text = "查詢日期"

        With xGrid
            ' Setting Rows to 1 and Cols to 0 drops the previous report. FormatString then
            ' recreates the columns, with the < and > prefixes setting left and right alignment.
            .Rows = 1
            .Cols = 0
            .FormatString = "<銷貨日期|<銷貨單號|<客戶名稱|>發票號碼|>銷貨金額|>銷貨成本|>銷貨毛利"
            ' ColNames lets the later Item calls address cells by name. The names must stay in the
            ' same order as the FormatString headers.
            .ColNames = "SinDate|SinNo|CustName|invno|InAmt|CostAmt|NetAmt"
            ' The header cells are centred whatever the data alignment of each column.
            For i = 0 To .LastCol
                .FixedColAlign(i) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Next
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
            ' The date range filters recv_i.clearDate, not the sale date, so a sale made before
            ' the range still appears if it was cleared inside it. The department comes from
            ' My.Application.DeptNo.
            goFC.SQL = "select sindate , sinno , suppno, invno from sale_h " & _
                       " where sinno in " & _
                       "(    select distinct iouno from recv_i " & _
                       " where clearDate >= " & goFC.QuotDate(aStartDate) & " and clearDate <= " & goFC.QuotDate(aEndDate) & _
                       " and deptno = " & QuotStr(My.Application.DeptNo, False) & " and clearbill = 'Y'  ) " & _
                       " and paytype <> '折讓' " & _
                       " order by sindate , invno "
            xRS = goFC.Execute("", 0)
            sumInAmt = 0
            sumNetAmt = 0
            sumCostAmt = 0
            Do While xRS.EOF = False
                xSinNo = xRS.Item("SinNo") & ""
                curDate = xRS.Item("SinDate") & ""
                curDate = FormatFS(curDate, gCalendar)
                ' The header's suppno column holds the customer number that is matched against
                ' cust.custno below.
                xCustNo = xRS("suppno")
                xInvNo = xRS.Item("InvNo") & ""

                goFC.SQL = "select custsname from cust where custno = " & QuotStr(xCustNo, False)
                xRS1 = goFC.Execute("", 0)
                xCustName = ""
                ' When no cust row matches, the customer number itself is shown in the name
                ' column.
                If xRS1.EOF Then
                    xCustName = xCustNo
                Else
                    xCustName = xRS1.Item("CustSName") & ""
                End If
                ' The stock line 'TAX' is excluded, so the sales and cost figures are pre-tax sums
                ' of that sale's lines.
                goFC.SQL = "select sum(inamt) as sumInAmt , sum(costamt) as sumCostAmt from sale  " & _
                           " where sinno =  " & QuotStr(xSinNo, False) & "  " & _
                           " and stkno <> 'TAX'  "
                xRS1 = goFC.Execute("", 0)
                sumIn = ValFS(xRS1.Item("sumInAmt"))
                sumCost = ValFS(xRS1.Item("sumCostAmt"))
                ' Margin is sales minus cost. For example, InAmt 1000 and CostAmt 700 give NetAmt
                ' 300.
                sumNet = sumIn - sumCost
                ' AddRow fills only the first column (SinDate) here. The other cells are set by
                ' name on LastRow.
                .AddRow(curDate)
                .Item(.LastRow, "SinNo") = xSinNo
                .Item(.LastRow, "CustName") = xCustName
                .Item(.LastRow, "InAmt") = FormatFS(sumIn, gAmtFmt)
                .Item(.LastRow, "CostAmt") = FormatFS(sumCost, gAmtFmt)
                .Item(.LastRow, "NetAmt") = FormatFS(sumNet, gAmtFmt)
                .Item(.LastRow, "invno") = xInvNo
                sumCostAmt += sumCost
                sumNetAmt += sumNet
                sumInAmt += sumIn
                xRS.MoveNext()
            Loop
            ' The total row is added even when no header matched, giving a grid with only this row
            ' and zero amounts.
            .AddRow("合計")
            .Item(.LastRow, "InAmt") = FormatFS(sumInAmt, gAmtFmt)
            .Item(.LastRow, "CostAmt") = FormatFS(sumCostAmt, gAmtFmt)
            .Item(.LastRow, "NetAmt") = FormatFS(sumNetAmt, gAmtFmt)

            tabResult.TabVisible = True
            tabPage.SelectedTab = tabResult
            ' Sized after all rows are added, so the widths fit the total row too.
            .AutoSize(0, -1)
        End With
    End Sub

    ''' <summary>
    ''' Uses the same layout and per-row lookups as cmdQueryG_Click, but selects headers by sinDate
    ''' in the range with no clearbill or paytype condition.
    ''' </summary>
    Private Sub cmdQueryH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQueryH.Click
        ' On any error, ErrorProc reports it and Resume Next continues with the statement after
        ' the one that failed, so the loop keeps going.
        On Error GoTo ErrorHandler

        Dim aStartDate As String
        Dim aEndDate As String
        Dim xGrid As FitsGrid
        Dim xRS As FitsRS
        Dim i As Integer
        Dim sumCostAmt, sumNetAmt, sumInAmt As Decimal
        Dim curDate As String
        Dim xCustName As String
        Dim xSinNo As String
        Dim xCustNo As String
        Dim xInvNo As String
        Dim sumCost As Decimal
        Dim sumNet As Decimal
        Dim sumIn As Decimal
        Dim xRS1 As FitsRS

        aStartDate = txtQueryDateB.Text.Trim
        aEndDate = txtQueryDateE.Text.Trim
        lblMsg.Text = ""
        lblSumTotal.Text = ""

        cmdSave.Tag = cmdQueryH.Text

        If aStartDate = "" OrElse aEndDate = "" Then
            DisplblMsg(lblMsg, "查詢起迄日期必需輸入", 0)
            Exit Sub
        End If

        xGrid = New FitsGrid(fgQueryData)
        lblQueryDateB.Text = aStartDate
        lblQueryDateE.Text = aEndDate
        lblQueryTitle.Text = "查詢日期"

        With xGrid
            .Rows = 1
            .Cols = 0
            .FormatString = "<銷貨日期|<銷貨單號|<客戶名稱|>發票號碼|>銷貨金額|>銷貨成本|>銷貨毛利"
            .ColNames = "SinDate|SinNo|CustName|invno|InAmt|CostAmt|NetAmt"
            For i = 0 To .LastCol
                .FixedColAlign(i) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Next
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone

            ' The date range here filters sale_h.sinDate directly, unlike the clearDate subquery
            ' of the G report.
            goFC.SQL = "select sindate , sinno , suppno, invno from sale_h " & _
                       " where sinDate >= " & goFC.QuotDate(aStartDate) & " and sinDate <= " & goFC.QuotDate(aEndDate) & _
                       " and deptno = " & QuotStr(My.Application.DeptNo, False) & _
                       " order by sindate , invno "
            xRS = goFC.Execute("", 0)
            sumInAmt = 0
            sumNetAmt = 0
            sumCostAmt = 0
            Do While xRS.EOF = False
                xSinNo = xRS.Item("SinNo") & ""
                curDate = xRS.Item("SinDate") & ""
                curDate = FormatFS(curDate, gCalendar)
                xCustNo = xRS("suppno")
                xInvNo = xRS.Item("InvNo") & ""

                goFC.SQL = "select custsname from cust where custno = " & QuotStr(xCustNo, False)
                xRS1 = goFC.Execute("", 0)
                xCustName = ""
                If xRS1.EOF Then
                    xCustName = xCustNo
                Else
                    xCustName = xRS1.Item("CustSName") & ""
                End If
                goFC.SQL = "select sum(inamt) as sumInAmt , sum(costamt) as sumCostAmt from sale  " & _
                           " where sinno =  " & QuotStr(xSinNo, False) & "  " & _
                           " and stkno <> 'TAX'  "
                xRS1 = goFC.Execute("", 0)
                sumIn = ValFS(xRS1.Item("sumInAmt"))
                sumCost = ValFS(xRS1.Item("sumCostAmt"))
                sumNet = sumIn - sumCost
                .AddRow(curDate)
                .Item(.LastRow, "SinNo") = xSinNo
                .Item(.LastRow, "CustName") = xCustName
                .Item(.LastRow, "InAmt") = FormatFS(sumIn, gAmtFmt)
                .Item(.LastRow, "CostAmt") = FormatFS(sumCost, gAmtFmt)
                .Item(.LastRow, "NetAmt") = FormatFS(sumNet, gAmtFmt)
                .Item(.LastRow, "invno") = xInvNo
                sumCostAmt += sumCost
                sumNetAmt += sumNet
                sumInAmt += sumIn
                xRS.MoveNext()
            Loop
            .AddRow("合計")
            .Item(.LastRow, "InAmt") = FormatFS(sumInAmt, gAmtFmt)
            .Item(.LastRow, "CostAmt") = FormatFS(sumCostAmt, gAmtFmt)
            .Item(.LastRow, "NetAmt") = FormatFS(sumNetAmt, gAmtFmt)

            tabResult.TabVisible = True
            tabPage.SelectedTab = tabResult
            .AutoSize(0, -1)
        End With

        ' This is the normal exit. The handler below is reached only through the GoTo.
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdQueryH_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Reopens the bill in mEditRecv. It clears the payment fields on sale_h, resets clearbill and
    ''' cleardate on recv_i, then brings the form and mEditRecv in line with those values.
    ''' </summary>
    Private Sub cmdNotPaid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNotPaid.Click
        On Error GoTo ErrorHandler

        ' Rows > 1 means mRecvOGrid has at least one data row under its header; in that case the
        ' bill is left as it is.
        If mRecvOGrid.Rows > 1 Then
            Exit Sub
        End If

        ' Acts only on a bill currently shown as cleared.
        If chkClearBill.Checked = False Then
            Exit Sub
        End If

        ' Both updates key on mEditRecv.IouNO, which is matched as sinno in sale_h and as iouno in
        ' recv_i. Both stamp updDate with goFC.GetDateString.
        goFC.SQL = " update  sale_h  " & _
                   " set paytype = ''  , paid = 'N'     ,   noteno = ''    ,    duedate = null   ,     updDate = " _
                            & goFC.GetDateString & _
                   " where sinno = " & QuotStr(mEditRecv.IouNO, False)
        goFC.Execute("", 0)

        goFC.SQL = "update recv_i set clearbill = 'N'   , cleardate = null   , updDate = " & goFC.GetDateString & _
                   " where iouno = " & QuotStr(mEditRecv.IouNO, False)
        goFC.Execute("", 0)
        ' The form state is reset after both updates so it shows the unpaid values now stored.
        chkClearBill.Checked = False
        mEditRecv.ClearBill = "N"
        lblNotPaid.Text = "0"
        lblClearDate.Text = ""

        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdNotPaid_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Lists recv_o receipts whose recvdate is in the range for this department. Each receipt gets
    ''' its invoice and customer details, and a summary by payment mode is added when any receipt
    ''' row was listed; the receipt total goes to lblMsg.
    ''' </summary>
    Private Sub cmdQueryI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQueryI.Click
        Dim aStartDate As String
        Dim aEndDate As String
        Dim xGrid As FitsGrid
        Dim xRS As FitsRS
        Dim i As Integer
        Dim sumRecv As Decimal
        Dim xCustName As String
        Dim xIouNo As String
        Dim xPayMode As String
        Dim xNoteNo As String
        Dim xRemark As String
        Dim xRecvDate As String
        Dim xInvNo As String
        Dim xRS1 As FitsRS
        Dim xIouDate As String
        Dim xRecvAmt As Decimal

        aStartDate = txtQueryDateB.Text.Trim
        aEndDate = txtQueryDateE.Text.Trim
        lblMsg.Text = ""
        lblSumTotal.Text = ""

        cmdSave.Tag = cmdQueryI.Text

        If aStartDate = "" OrElse aEndDate = "" Then
            DisplblMsg(lblMsg, "查詢起迄日期必需輸入", 0)
            Exit Sub
        End If

        xGrid = New FitsGrid(fgQueryData)
        lblQueryDateB.Text = aStartDate
        lblQueryDateE.Text = aEndDate
        lblQueryTitle.Text = "收款日期"

        With xGrid
            .Rows = 1
            .Cols = 0
            .FormatString = "<銷貨單號|<發票號碼|<客戶名稱|^銷貨日期|>收款日期|>收款金額|付款方式|<備註"
            .ColNames = "iouno|InvNo|CustName|IouDate|RecvDate|RecvAmt|PayType|Remark"
            For i = 0 To .LastCol
                .FixedColAlign(i) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Next
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone

            goFC.SQL = "select iouno, recvdate , recvamt , remark ,paymode , noteno " & _
                       "from recv_o  where recvdate >= " & goFC.QuotDate(aStartDate) & _
                       "    and recvdate <= " & goFC.QuotDate(aEndDate) & _
                       "    and  deptno = " & QuotStr(My.Application.DeptNo, False) & _
                       " order by  iouno "
            xRS = goFC.Execute("", 0)
            sumRecv = 0
            Do While xRS.EOF = False
                xIouNo = xRS.Item("IouNo") & ""
                ' Receipts whose iouno ends in XX are skipped, and MoveNext must run before
                ' Continue Do or the loop would stop advancing.
                If RightFS(xIouNo, 2) = "XX" Then
                    xRS.MoveNext()
                    Continue Do
                End If

                ' The invoice comes from the sale header whose sinno equals the receipt's iouno;
                ' with no header, the invoice stays empty.
                goFC.SQL = "select invno from sale_h where sinno = " & QuotStr(xIouNo, False)
                xRS1 = goFC.Execute("", 0)
                xInvNo = ""
                If xRS1.EOF = False Then
                    xInvNo = xRS1.Item("InvNo")
                End If
                ' The customer name and IOU date come from recv_i. With no row, both cells are
                ' left blank.
                goFC.SQL = "Select custname , ioudate from recv_i where iouno = " & QuotStr(xIouNo, False)
                xRS1 = goFC.Execute("", 0)
                xCustName = ""
                xIouDate = ""
                If xRS1.EOF = False Then
                    xCustName = xRS1.Item("CustName") & ""
                    xIouDate = xRS1.Item("ioudate") & ""
                    xIouDate = FormatFS(xIouDate, gCalendar)
                End If
                xRecvAmt = ValFS(xRS.Item("recvAmt") & "")
                xRemark = xRS.Item("Remark") & ""
                xRecvDate = xRS.Item("recvdate") & ""
                ' CodeDscp turns the stored paymode code into its description from the PayMode
                ' code set.
                xPayMode = goFC.CodeDscp("PayMode", xRS.Item("PayMode"))
                xNoteNo = xRS.Item("NoteNo")
                ' A cheque number is appended to the remark after a label, with a comma only when
                ' the remark already has text; for example, remark A with note N1 becomes A,
                ' followed by the label and N1.
                If xNoteNo <> "" Then
                    If xRemark <> "" Then
                        xRemark = xRemark & ","
                    End If
                    xRemark = xRemark & "支票:" & xNoteNo
                End If
                xRecvDate = FormatFS(xRecvDate, gCalendar)
                ' The running total covers only the rows actually listed, so XX receipts are
                ' excluded from it.
                sumRecv = sumRecv + xRecvAmt
                .AddRow(xIouNo)
                .Item(.LastRow, "custname") = xCustName
                .Item(.LastRow, "ioudate") = xIouDate
                .Item(.LastRow, "recvDate") = xRecvDate
                .Item(.LastRow, "recvamt") = FormatFS(xRecvAmt, gAmtFmt)
                .Item(.LastRow, "remark") = xRemark
                .Item(.LastRow, "InvNo") = xInvNo
                .Item(.LastRow, "PayType") = xPayMode
                xRS.MoveNext()
            Loop

            ' The summary is added only when at least one receipt row exists beyond the header.
            If .Rows > 1 Then
                .AddRow("")
                ' A tab-separated string fills the columns left to right, so the mode lands in the
                ' iouno column and the amount in InvNo.
                .AddRow("付款方式" & vbTab & "金額")
                ' This grouped query has no iouno condition, so its per-mode sums also include
                ' receipts whose iouno ends in XX.
                goFC.SQL = "select PayMode ,  sum ( recvamt) as sumamt " & _
                           " from recv_o  where recvdate >= " & goFC.QuotDate(aStartDate) & _
                           "    and recvdate <= " & goFC.QuotDate(aEndDate) & _
                           "    and  deptno = " & QuotStr(My.Application.DeptNo, False) & _
                           " group by paymode " & _
                           " order by  paymode "
                xRS = goFC.Execute("", 0)
                Dim xSumAmt As Decimal
                Dim xPayModeDescrp As String
                Do While xRS.EOF = False
                    xSumAmt = ValFS(xRS.Item("sumamt") & "")
                    xPayModeDescrp = goFC.CodeDscp("PayMode", xRS.Item("PayMode"))
                    .AddRow(xPayModeDescrp & vbTab & Format(xSumAmt, gAmtFmt))
                    xRS.MoveNext()
                Loop
            End If
            tabResult.TabVisible = True
            tabPage.SelectedTab = tabResult
            ' The receipt total is shown in lblMsg rather than as a grid row.
            DisplblMsg(lblMsg, "收款金額：" & FormatFS(sumRecv, gAmtFmt), 0)
            .AutoSize(0, -1)
        End With

    End Sub

    ''' <summary>
    ''' Rewrites the invoice number of the sale in lblSinNoQ across sale_h, sale and recv_i after up
    ''' to three confirmations, then updates lblInvNoQ and the selected row of mSaleListGrid.
    ''' </summary>
    Private Sub cmdUpdateInvNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateInvNo.Click
        On Error GoTo ErrorHandler

        Dim xOldInvNo As String
        Dim xNewInvNo As String
        Dim xSinNo As String
        Dim xMsg As String

        xOldInvNo = lblInvNoQ.Text
        xMsg = ""
        ' The user must confirm the change only when an invoice number already exists.
        If xOldInvNo <> "" Then
            xMsg = "原發票號碼:" & xOldInvNo & ",是否要修改?"
            If frmSure.ShowMsg(xMsg, App.Title, True) = False Then
                Exit Sub
            End If
        End If

        ' InputBox returns an empty string both on Cancel and on an empty entry, so the two cases
        ' are handled the same way.
        xNewInvNo = InputBox("請輸入新的發票號碼", App.Title)
        ' An empty entry on an existing invoice is treated as clearing it, after confirmation;
        ' with no old number there is nothing to do.
        If xNewInvNo = "" Then
            If xOldInvNo <> "" Then
                xMsg = "原發票號碼:" & xOldInvNo & ",是否要清除?"
                If frmSure.ShowMsg(xMsg, App.Title, True) = False Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If

        xSinNo = lblSinNoQ.Text
        xMsg = "銷貨單:" & xSinNo & "的發票號碼將更新成" & xNewInvNo
        If frmSure.ShowMsg(xMsg, App.Title, True) = False Then
            Exit Sub
        End If

        ' All three tables are keyed by the same sale number, which is sinno in sale_h and sale,
        ' and iouno in recv_i.
        goFC.SQL = "update sale_h set invno = " & QuotStr(xNewInvNo, False) & " where sinno = " & QuotStr(xSinNo, False)
        goFC.Execute("", 0)

        goFC.SQL = "update sale set invno = " & QuotStr(xNewInvNo, False) & " where sinno = " & QuotStr(xSinNo, False)
        goFC.Execute("", 0)

        goFC.SQL = "update recv_i set invno = " & QuotStr(xNewInvNo, False) & " where iouno = " & QuotStr(xSinNo, False)
        goFC.Execute("", 0)

        lblInvNoQ.Text = xNewInvNo
        ' Updates the selected row of mSaleListGrid, so that row must be the sale shown in
        ' lblSinNoQ.
        mSaleListGrid.Item(mSaleListGrid.Row, "invno") = xNewInvNo

        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdNotPaid_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Loads the sale_s items of the customer whose number is in txtCustNameP.Tag into fgSale_S,
    ''' ordered by remark and then by stock number.
    ''' </summary>
    Private Sub GetSale_S()
        On Error GoTo ErrorHandler

        Dim xGrid As FitsGrid
        Dim xCustNo As String
        Dim xRS As FitsRS
        Dim xBuyDate As String
        Dim xStkNO As String
        Dim xStkName As String
        Dim xRemark As String
        Dim xItemString As String
        Dim stkUnit As String
        Dim stkDscp As String
        Dim xRNo As String

        xGrid = New FitsGrid(fgSale_S)
        ' The grid is cleared to its header first, so an empty customer or no matching rows leaves
        ' it empty.
        xGrid.Rows = 1

        xCustNo = txtCustNameP.Tag
        If xCustNo = "" Then
            Exit Sub
        End If

        ' Ordering by remark makes remark the sort key that the up, down and save-order handlers
        ' keep.
        goFC.SQL = " select * from sale_s" & _
                   " where suppno = " & QuotStr(xCustNo, False) & _
                   " order by remark ,stkno  "
        xRS = goFC.Execute("", 0)
        If xRS.EOF Then
            Exit Sub
        End If
        Do While xRS.EOF = False
            xStkNO = xRS.Item("STKNo") & ""
            ' The name, description and unit are reset for each row before GetSTK is called.
            xStkName = ""
            xBuyDate = xRS.Item("BuyDate") & ""
            xRemark = xRS.Item("Remark") & ""
            stkUnit = ""
            stkDscp = ""
            xRNo = xRS.Item("RNO") & ""
            Call GetSTK(xStkNO, xStkName, stkDscp, stkUnit)
            ' The tab-separated order (rno, stkno, name, buydate, remark) must match the column
            ' layout of fgSale_S, since other handlers read rno and remark by name.
            xItemString = xRNo & vbTab & xStkNO & vbTab & xStkName & vbTab & xBuyDate _
                          & vbTab & xRemark
            xGrid.AddRow(xItemString)
            xRS.MoveNext()
        Loop
        xGrid.AutoSize(0, -1)

        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("GetSale_S")
        Resume Next
    End Sub


    ''' <summary>
    ''' Highlights the selected data row in LemonChiffon. It acts only when the row changes, because
    ''' a move within the same row matches the first empty Case.
    ''' </summary>
    Private Sub fgSale_S_AfterRowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgSale_S.AfterRowColChange
        On Error GoTo ErrorHandler
        Me.Enabled = False

        Dim xGrid As FitsGrid
        Dim i As Integer

        Select Case e.NewRange.r1
            Case e.OldRange.r1
            Case Else
                xGrid = New FitsGrid(fgSale_S)
                ' All data rows are first reset to white, so only one row stays highlighted.
                For i = 1 To xGrid.LastRow
                    xGrid.SetRowBackColor(i, System.Drawing.Color.White)
                Next
                Select Case e.NewRange.r1
                    ' Row 0 is the header and is never highlighted.
                    Case Is >= 1
                        xGrid.SetRowBackColor(e.NewRange.r1, Color.LemonChiffon)
                End Select
        End Select

        On Error Resume Next
        Me.Enabled = True
        Exit Sub
ErrorHandler:
        ErrorProc("fgSale_S_AfterRowColChange")
        Resume Next
    End Sub

    ''' <summary>
    ''' Moves the selected item up one row while the remark values stay with their positions. For
    ''' example, item B at row 3 (remark 0030) and item A at row 2 (0020) become B at row 2 with
    ''' 0020 and A at row 3 with 0030.
    ''' </summary>
    Private Sub cmdUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUP.Click
        Dim xGrid As FitsGrid
        Dim xRemarkP1 As String
        Dim xRemark As String
        Dim xRow As Integer
        Dim xItemString As String

        xGrid = New FitsGrid(fgSale_S)

        xRow = xGrid.Row
        ' Row 1 cannot move up, and a value of 0 or less means the header or no data row.
        If xRow <= 1 Then
            Exit Sub
        End If
        xItemString = xGrid.GetRowString(xRow)
        xRemarkP1 = xGrid.Item(xRow - 1, "remark")
        xRemark = xGrid.Item(xRow, "remark")

        ' The row is removed and then reinserted with its full cell string, which carries its old
        ' remark. The two Item writes below put the saved remarks back by position.
        xGrid.RemoveRow(xRow)
        xGrid.InsertRow(xItemString, xRow - 1)
        xGrid.Row = xRow - 1
        xGrid.Item(xRow - 1, "remark") = xRemarkP1
        xGrid.Item(xRow, "remark") = xRemark
    End Sub

    ''' <summary>
    ''' Moves the selected item down one row in the same way, swapping items while keeping each
    ''' position's remark.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Dim xGrid As FitsGrid
        Dim xRemarkP1 As String
        Dim xRemark As String
        Dim xRow As Integer
        Dim xItemString As String

        xGrid = New FitsGrid(fgSale_S)

        xRow = xGrid.Row
        ' Stops at the header and at the last row, so the row below always exists.
        If xRow < 1 OrElse xRow = xGrid.LastRow Then
            Exit Sub
        End If
        xItemString = xGrid.GetRowString(xRow)
        xRemarkP1 = xGrid.Item(xRow, "remark")
        xRemark = xGrid.Item(xRow + 1, "remark")

        xGrid.RemoveRow(xRow)
        xGrid.InsertRow(xItemString, xRow + 1)
        xGrid.Row = xRow + 1
        xGrid.Item(xRow, "remark") = xRemarkP1
        xGrid.Item(xRow + 1, "remark") = xRemark

    End Sub

    ''' <summary>
    ''' Sorts the grid by remark, then renumbers the remarks in steps of 10 and writes each one to
    ''' sale_s by rno.
    ''' </summary>
    Private Sub cmdSaveOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveOrder.Click
        On Error GoTo ErrorHandler
        Dim xGrid As FitsGrid
        Dim xRemark As String
        Dim i As Integer

        xGrid = New FitsGrid(fgSale_S)
        ' With only the header there is nothing to save.
        If xGrid.Rows = 1 Then
            Me.Enabled = True
            Exit Sub
        End If
        ' The sort runs first so that remarks typed by hand take effect before renumbering.
        ' cmdRefersh re-enables the form, so the form is disabled again after it.
        cmdRefersh.PerformClick()
        Me.Enabled = False

        For i = 1 To xGrid.LastRow
            ' Row i gets i*10 padded to four digits. Row 1 gets 0010 and row 12 gets 0120, which
            ' leaves gaps so that a typed 0015 sorts between rows 1 and 2.
            xRemark = FormatFS(i * 10, "0000")
            xGrid.Item(i, "remark") = xRemark
            goFC.SQL = "update sale_s set remark = " & QuotStr(xRemark, False) & _
                       " where rno = " & CLng(ValFS(xGrid.Item(i, "rno")))
            goFC.Execute("", 0)
        Next

        On Error Resume Next
        Me.Enabled = True
        Exit Sub
ErrorHandler:
        ErrorProc("cmdSaveOrder_Click")
        Resume Next
    End Sub

    ''' <summary>
    ''' Accepts only numeric input in the remark column and rewrites it as a four-digit, zero-padded
    ''' string.
    ''' </summary>
    Private Sub fgSale_S_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgSale_S.ValidateEdit
        On Error GoTo ErrorHandler
        Dim xColName As String
        Dim xGrid As FitsGrid
        Dim xInt As Integer
        Dim xMsg As String

        xGrid = New FitsGrid(fgSale_S)
        xColName = xGrid.ColumnName(e.Col)

        Me.Enabled = False
        Select Case xColName.ToLower
            Case "remark"
                ' Non-numeric input cancels the edit. The form is re-enabled here because Exit Sub
                ' skips the normal exit.
                If IsNumeric(xGrid.EditText) = False Then
                    xMsg = "一定要是整數"
                    frmSure.ShowMsg(xMsg, App.Title, False)
                    e.Cancel = True
                    Me.Enabled = True
                    Exit Sub
                End If
                xInt = ValFS(xGrid.EditText)
                ' Padding makes the text sort match numeric order, so 15 becomes 0015 and sorts
                ' between 0010 and 0020.
                xGrid.EditText = FormatFS(xInt, "0000")

        End Select

        On Error Resume Next
        Me.Enabled = True
        Exit Sub
ErrorHandler:
        ErrorProc("cmdSaveOrder_Click")
        Resume Next
    End Sub


    ''' <summary>
    ''' Sorts fgSale_S by the remark text in ascending order and restores the selected row index.
    ''' </summary>
    Private Sub cmdRefersh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefersh.Click
        On Error GoTo ErrorHandler

        Dim xGrid As New FitsGrid(fgSale_S)
        Dim xCurrentRow As Integer

        xCurrentRow = xGrid.Row

        ' SelectColumn picks the remark column, which the Sort setting below then sorts on.
        xGrid.SelectColumn(xGrid("remark"), -1, -1)
        xGrid.Sort = C1.Win.C1FlexGrid.Classic.SortSettings.flexSortStringAscending
        ' The same row index is selected again, which after the sort may hold a different item.
        xGrid.Row = xCurrentRow

        On Error Resume Next
        ' Re-enabling the form here also serves cmdSaveOrder_Click, which calls this handler
        ' through PerformClick.
        Me.Enabled = True
        Exit Sub
ErrorHandler:
        ErrorProc("cmdSaveOrder_Click")
        Resume Next
    End Sub

    Private Sub fgRecvI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgRecvI.Click
    End Sub


End Class
