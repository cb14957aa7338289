' Handles the receivables screen of the main form: editing or deleting a chosen sale, listing
' recv_i receivables, and adding or removing their recv_o payments. Choosing a receivable in
' GetRecv fills mEditRecv with its header, and fills mEditRecvItems and mRecvOGrid with its
' payments, where grid row r matches list item r - 1. Adding and deleting payments rely on that
' alignment and on mEditRecv, so a receivable must be loaded first. After each change,
' CheckRecvAmt recomputes lblNotPaid and CheckRecvClear reads that label to set the paid flag on
' both sale_h and recv_i. Deleted payments are kept in the table but moved out of the receivable's
' reach.
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Command
Imports System.Drawing.Printing
Imports QRCodeEncoderLibrary

Partial Public Class fmMain
    Inherits System.Windows.Forms.Form


    '應收帳款
    Private Sub cmdUpdateSale_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpdateSale.Click
        lblMsg.Text = ""
        Try
            ' lblSinNoQ carries the sale picked on the query tab; an empty value means nothing is
            ' selected, so nothing is opened.
            If lblSinNoQ.Text = "" Then
                DisplblMsg(lblMsg, "請選擇一筆銷貨單", 0)
                Exit Sub
            End If

            ' When CheckCloseDate rejects the sale date, the handler leaves before the form is
            ' disabled.
            If Not CheckCloseDate(lblSinDateQ.Text) Then Exit Sub

            ' The form stays disabled while DispSaleForEdit loads the sale, and is re-enabled on
            ' both the normal path and the Catch path.
            Me.Enabled = False

            DispSaleForEdit()

            ' The query tab is hidden and the sale tab is shown and retitled before it is
            ' selected, so only the edit page is reachable.
            tabQuerySale.TabVisible = False

            tabSale.TabVisible = True
            tabSale.Text = "修改銷貨單"


            tabPage.SelectedTab = tabSale

            Me.Enabled = True

        Catch ex As Exception
            Me.Enabled = True
            ErrorProc("cmdUpdateSale_Click")
        End Try
    End Sub

    Private Sub cmdDeleteSale_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteSale.Click
        lblMsg.Text = ""
        Try
            Dim pSINNo As String = lblSinNoQ.Text

            If Not CheckCloseDate(lblSinDateQ.Text) Then Exit Sub

            ' Declining the confirmation, which shows the sale number, leaves before anything is
            ' deleted.
            If Not frmMsg.ShowMsg("是否要刪除此單,單號:" & pSINNo, App.Title, True) Then Exit Sub

            Me.Enabled = False

            ' The receivable header and both sale tables are deleted by the same sale number, all
            ' three or, when one fails, none.
            goFC.Execute("begin", 0)
            ' recv_i is keyed here by IouNO equal to the sale number, the same link
            ' cmdAddRecvO_Click uses when it looks up sale_h by mEditRecv.IouNO.
            goFC.SQL = "delete from recv_i where IouNO = " & QuotStr(pSINNo, False)
            goFC.Execute("", 0)
            ' DoEvents between statements lets the UI repaint while the form is disabled.
            DoEvents()

            goFC.SQL = "delete from sale where sinno = " & QuotStr(pSINNo, False)
            goFC.Execute("", 0)
            DoEvents()

            goFC.SQL = "delete from sale_h where sinno = " & QuotStr(pSINNo, False)
            goFC.Execute("", 0)
            goFC.Execute("commit", 0)
            DoEvents()

            Me.Enabled = True

        Catch ex As Exception
            ' Rolls back whichever of the three deletes ran after "begin"; the form is re-enabled
            ' before the error is reported.
            goFC.Execute("rollback", 0)
            Me.Enabled = True
            ErrorProc("cmdDeleteSale_Click")
        End Try
    End Sub



#Region "收款"

    Private Sub cmdQueryRecv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQueryRecv.Click
        '查詢應收帳款
        Dim pCustNo As String
        Dim pSinDateB As String, pSinDateE As String
        Dim pRS As FitsRS

        Dim pIouDate As String, pCustName As String, pIouAmt As String, pIouNO As String

        Try
            lblMsg.Text = ""
            lblSumTotal.Text = ""
            pSinDateB = txtSinDateB.Text
            pSinDateE = txtSinDateE.Text
            ' Both ends of the date range are required; if either is empty, the query stops with a
            ' message.
            If pSinDateB = "" OrElse pSinDateE = "" Then
                lblMsg.Text = "請指定銷貨起迄日期"
                Exit Sub
            End If

            ' The customer filter comes from the Tag of txtSelectedCust, not its Text; an empty
            ' Tag lists every customer.
            pCustNo = txtSelectedCust.Tag

            ' Both date bounds are inclusive, and only the current department's receivables are
            ' read.
            goFC.SQL = "Select IouDate , CustName , IouAmt , iouno from recv_i " & _
                         " where IouDate >= " & goFC.QuotDate(pSinDateB) & _
                         "    and IouDate <= " & goFC.QuotDate(pSinDateE) & _
                         "    and  deptno = " & QuotStr(My.Application.DeptNo, False)
            ' With chkDispPaidSale checked, receivables already marked cleared (ClearBill = 'Y')
            ' are left out.
            If chkDispPaidSale.Checked Then
                goFC.SQL &= " and ClearBill <> 'Y' "
            End If

            If pCustNo <> "" Then
                goFC.SQL &= " and custno = " & QuotStr(pCustNo, False)
            End If

            goFC.SQL &= " order by IouDate , custno "

            pRS = goFC.Execute("", 0)

            ' With no rows, the handler exits before the grid is emptied, so the previous list
            ' stays on screen.
            If pRS.EOF Then
                DisplblMsg(lblMsg, "指定條件下沒有應收帳款", 0)
                Exit Sub
            End If
            ' Rows = 1 keeps only the header row before the refill.
            mRecvIGrid.Rows = 1

            While Not pRS.EOF
                ' Concatenating with "" turns a database null into an empty string before
                ' formatting.
                pIouDate = "" & pRS("IouDate")
                pIouDate = FormatFS(pIouDate, gCalendar)
                pCustName = "" & pRS("CustName")
                pIouAmt = FormatFS(ValFS("" & pRS("IouAmt")), gAmtFmt)
                pIouNO = "" & pRS("iouNo")

                ' Columns are tab-separated in the order date, amount, customer, number; the
                ' number column is read back later as "iouNo".
                mRecvIGrid.AddRow(pIouDate & vbTab & pIouAmt & vbTab & pCustName & vbTab & pIouNO)

                pRS.MoveNext()
            End While

            tabRECV.TabVisible = True
            tabPage.SelectedTab = tabRECV

            mRecvIGrid.AutoSize(0, -1)
            ' The first data row is highlighted and its details are loaded, so the detail pane
            ' always follows the top receivable after a query.
            If mRecvIGrid.Rows > 1 Then
                mRecvIGrid.Row = 1
                mRecvIGrid.SetRowBackColor(1, Color.LemonChiffon)

                GetRecv(mRecvIGrid(1, "iouNo"))
            End If
        Catch ex As Exception
            ErrorProc("cmdQueryRecv_Click")
        End Try

    End Sub

    Private Sub fgRecvI_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgRecvI.AfterRowColChange
        On Error GoTo ErrorHandler
        Me.Enabled = False

        ' Only a change of row is acted on; moving between columns of the same row does nothing.
        Select Case e.NewRange.r1
            Case Is <> e.OldRange.r1
                If Not fgRecvI.Visible Then GoTo ReleaseResource

                ' Every data row is reset to white before the new one is highlighted, so at most
                ' one row is coloured.
                For i As Integer = 1 To mRecvIGrid.LastRow
                    mRecvIGrid.SetRowBackColor(i, Color.White)
                Next

                Select Case e.NewRange.r1
                    ' Row 0 is the header, so only data rows load a receivable.
                    Case Is >= 1
                        mRecvIGrid.SetRowBackColor(e.NewRange.r1, Color.LemonChiffon)

                        GetRecv(mRecvIGrid(e.NewRange.r1, "iouNo"))
                End Select

        End Select

' Reached both normally and from ErrorHandler; Resume Next keeps the re-enable from raising a
' second error.
ReleaseResource:
        On Error Resume Next
        Me.Enabled = True

        Exit Sub

ErrorHandler:
        ErrorProc("fgRecvI_AfterRowColChange")
        GoTo ReleaseResource
    End Sub

    Private Sub GetRecv(ByVal pIouNo As String)
        On Error GoTo ErrorHandler
        Dim pRecvIRS As FitsRS
        Dim pItemRS As FitsRS

        ' An empty number skips the load but still passes through ReleaseResource, which
        ' re-enables the form.
        If pIouNo = "" Then GoTo ReleaseResource

        Me.Enabled = False

        goFC.SQL = "select * from recv_i where iouno = " & QuotStr(pIouNo, False)
        pRecvIRS = goFC.Execute("", 0)
        ' mEditRecv keeps this header for the later add, delete and clear steps.
        mEditRecv = New RECV_I(pRecvIRS)

        lblIouAmt.Text = FormatFS(mEditRecv.IouAmt, gAmtFmt)
        lblIouNo.Text = mEditRecv.IouNO
        lblIouDate.Text = FormatFS(mEditRecv.IouDate, gCalendar)
        lblInvNo.Text = mEditRecv.InvNo
        lblSlipNo.Text = mEditRecv.SlipNo
        lblCustName.Text = mEditRecv.CustName
        ' Only "Y" checks the box; any other value, including empty, leaves it unchecked.
        If mEditRecv.ClearBill = "Y" Then
            chkClearBill.Checked = True
        Else
            chkClearBill.Checked = False
        End If
        lblClearDate.Text = FormatFS(mEditRecv.ClearDate, gCalendar)

        'Load RECV_O 
        goFC.SQL = "select * from recv_o where iouno = " & QuotStr(pIouNo, False) & _
                    " order by RecvDate  "
        pItemRS = goFC.Execute("", 0)

        Dim pRecvO As RECV_O
        Dim pRowText As String
        Dim pSumTotal As Decimal

        ' The list and the grid are rebuilt together, keeping item i on grid row i + 1.
        mEditRecvItems.Clear()

        pSumTotal = 0
        mRecvOGrid.Rows = 1
        While Not pItemRS.EOF
            pRecvO = New RECV_O(pItemRS)
            ' The pay mode text comes from the code table lookup, not from the stored row.
            pRecvO.PayModeDscp = goFC.CodeDscp("PayMode", pRecvO.PayMode)

            pRowText = FormatFS(pRecvO.RecvDate, gCalendar) & vbTab & _
                            pRecvO.PayModeDscp & vbTab & _
                            FormatFS(pRecvO.RecvAmt, gAmtFmt) & vbTab & _
                            pRecvO.Remark & vbTab & _
                            pRecvO.RNo

            mEditRecvItems.Add(pRecvO)
            mRecvOGrid.AddRow(pRowText)

            pSumTotal += pRecvO.RecvAmt

            pItemRS.MoveNext()
        End While
        mRecvOGrid.Row = 0

        ' Amount left = IouAmt minus all payments; for example 1000 with payments of 300 and 200
        ' shows 500, and the result goes negative when overpaid.
        lblNotPaid.Text = FormatFS(mEditRecv.IouAmt - pSumTotal, gAmtFmt)

        ClearRecvWorkArea()

        mRecvOGrid.AutoSize(0, -1)
        If mRecvOGrid.Rows > 1 Then mRecvOGrid.Row = 1

ReleaseResource:
        On Error Resume Next
        Me.Enabled = True

        Exit Sub

ErrorHandler:
        ErrorProc("GetRecv")
        GoTo ReleaseResource
    End Sub

    Private Sub cboPayMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPayMode.SelectedIndexChanged
        ' Both panels are hidden first, which blanks their text boxes through the VisibleChanged
        ' handler; index 1 or 2 then shows plPayMode2, index 3 shows plPayMode1, and any other
        ' index shows neither.
        plPayMode1.Visible = False : plPayMode2.Visible = False

        DoEvents()

        Select Case cboPayMode.SelectedIndex
            Case 1, 2
                plPayMode2.Visible = True
                DoEvents()

            Case 3
                plPayMode1.Visible = True
                DoEvents()
        End Select
    End Sub

    Private Sub plPayMode1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles plPayMode1.VisibleChanged, plPayMode2.VisibleChanged
        ' Shared by both panels: hiding a panel empties each direct child whose name starts with
        ' "txt"; showing it leaves the text alone.
        Dim pPanel As Panel = TryCast(sender, Panel)
        If pPanel.Visible = False Then
            For Each pCtrl As Control In pPanel.Controls
                If LeftFS(pCtrl.Name, 3) = "txt" Then
                    pCtrl.Text = ""
                End If
            Next
        End If
    End Sub

    Private Sub cmdAddRecvO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddRecvO.Click
        On Error GoTo ErrorHandler
        Dim pRecvO As RECV_O
        Dim pRowText As String
        Dim pItemRS As FitsRS
        Dim pPayTypeDscp As String

        lblMsg.Text = ""

        ' Date and amount are both required, and the date must pass CheckCloseDate, before any
        ' record is built.
        If txtRecvDate.Text.Trim = "" Then
            DisplblMsg(lblMsg, "付款日期一定要輸入", 0)
            GoTo ReleaseResource
        End If

        If Not CheckCloseDate(txtRecvDate.Text.Trim) Then Exit Sub

        If txtRecvAmt.Text.Trim = "" Then
            DisplblMsg(lblMsg, "付款金額一定要輸入", 0)
            GoTo ReleaseResource
        End If

        Me.Enabled = True

        ' The new payment combines the work-area fields with the customer, department and number
        ' of the loaded header.
        pRecvO = New RECV_O
        pRecvO.BankNo = txtBankNo.Text
        pRecvO.BankRmk = txtBankRmk.Text
        pRecvO.CustName = mEditRecv.CustName
        pRecvO.CustNo = mEditRecv.CustNo
        pRecvO.DeptNo = mEditRecv.DeptNo
        pRecvO.IouNO = mEditRecv.IouNO
        pRecvO.NoteDate = txtNoteDate.Text
        pRecvO.NoteNo = txtNoteNo.Text
        pRecvO.PayMode = cboPayMode.SelectedValue
        pRecvO.PayModeDscp = cboPayMode.Text

        ' The amount text has already been reformatted by txtRecvAmt_Validating, and ValFS reads
        ' it back as a number.
        pRecvO.RecvAmt = ValFS(txtRecvAmt.Text)
        pRecvO.RecvDate = txtRecvDate.Text

        pRecvO.Remark = txtRecvRemark.Text

        pRecvO.SlipNo = ""
        pRecvO.SpecRmk = ""
        pRecvO.UpdUserID = ""
        pRecvO.UserID = gCustName

        'Test Sum Amt
        mEditRecvItems.Add(pRecvO)
        ' CheckRecvAmt sums the whole list including the just-added item; on refusal, that item is
        ' taken off the end so the list still matches the grid.
        If Not CheckRecvAmt() Then
            mEditRecvItems.RemoveAt(mEditRecvItems.Count - 1)
            GoTo ReleaseResource

        End If

        If Not pRecvO.AddNew(goFC) Then
            ' Not saved: out of the list again, and out of the amount left that CheckRecvAmt showed.
            mEditRecvItems.RemoveAt(mEditRecvItems.Count - 1)
            ' For example, with IouAmt 1000, an earlier payment of 300 and a new one of 200,
            ' CheckRecvAmt showed 500; adding the 200 back restores 700.
            lblNotPaid.Text = FormatFS(ValFS(lblNotPaid.Text) + pRecvO.RecvAmt, gAmtFmt)
            DisplblMsg(lblMsg, "新增收款記錄失敗", 0)
            GoTo ReleaseResource
        End If

        pRowText = FormatFS(pRecvO.RecvDate, gCalendar) & vbTab & _
                                pRecvO.PayModeDscp & vbTab & _
                                FormatFS(pRecvO.RecvAmt, gAmtFmt) & vbTab & _
                                pRecvO.Remark & vbTab & _
                                pRecvO.RNo

        ' The row is appended only after a successful save, so it lands at the same position as
        ' the item in the list.
        mRecvOGrid.AddRow(pRowText)

        goFC.SQL = "select paytype from sale_h where sinno = " & QuotStr(mEditRecv.IouNO, False)
        pItemRS = goFC.Execute("", 0)

        ' Without a matching sale_h row, the sale's payment fields are left untouched.
        If Not pItemRS.EOF Then
            pPayTypeDscp = "" & pItemRS("PayType")
            goFC.SQL = " update  sale_h   set  updDate = " & goFC.GetDateString
            ' payType is overwritten unless the sale already has one and the new mode's
            ' description is that one literal; that mode only fills an empty pay type.
            If pPayTypeDscp = "" OrElse pRecvO.PayModeDscp <> "折讓" Then
                goFC.SQL &= " , payType = " & QuotStr(pRecvO.PayModeDscp, False)
            End If

            ' Note number and due date are written only when entered, so empty fields keep the
            ' sale's earlier values.
            If pRecvO.NoteNo <> "" Then
                goFC.SQL &= " , noteno = " & QuotStr(pRecvO.NoteNo, False)
            End If
            If pRecvO.NoteDate <> "" Then
                goFC.SQL &= " , duedate = " & goFC.QuotDate(pRecvO.NoteDate)
            End If

            goFC.SQL &= " where sinno = " & QuotStr(mEditRecv.IouNO, False)

            goFC.Execute("", 0)
        End If

        ' Must follow CheckRecvAmt, because CheckRecvClear reads the amount left from lblNotPaid.
        CheckRecvClear()

        DisplblMsg(lblMsg, "成功新增收款記款", 0)

        ClearRecvWorkArea()

ReleaseResource:
        On Error Resume Next
        Me.Enabled = True

        Exit Sub

ErrorHandler:
        ErrorProc("cmdAddRecvO_Click")
        GoTo ReleaseResource
    End Sub

    ''' <summary>
    ''' Returns False when an overpayment is declined or an error occurs, leaving lblNotPaid
    ''' unchanged; otherwise it sets lblNotPaid to IouAmt minus the sum of mEditRecvItems, allowing
    ''' a negative result once an overpayment is confirmed.
    ''' </summary>
    Private Function CheckRecvAmt() As Boolean
        On Error GoTo ErrorHandler
        CheckRecvAmt = False

        Dim pSumTotal As Decimal
        pSumTotal = 0
        For Each pItem As RECV_O In mEditRecvItems
            pSumTotal += pItem.RecvAmt
        Next

        If pSumTotal > mEditRecv.IouAmt Then
            If Not frmMsg.ShowMsg("收款總金額超過應收帳款,是否要繼續執行?", App.Title, True) Then
                GoTo ReleaseResource
            End If
        End If

        lblNotPaid.Text = FormatFS(mEditRecv.IouAmt - pSumTotal, gAmtFmt)
        CheckRecvAmt = True

ReleaseResource:
        On Error Resume Next
        Exit Function

ErrorHandler:
        ErrorProc("CheckRecvClear")
        GoTo ReleaseResource

    End Function

    Private Sub CheckRecvClear()
        On Error GoTo ErrorHandler
        Dim pStatus As String

        pStatus = "N"
        Dim pClearDate As String
        pClearDate = ""
        ' Zero or less left marks the receivable cleared, dated with the RecvDate text of the last
        ' grid row.
        If ValFS(lblNotPaid.Text) <= 0 Then
            pStatus = "Y"
            pClearDate = mRecvOGrid(mRecvOGrid.LastRow, "RecvDate")
        End If

        ' The database is written only when the status differs from the cached ClearBill, and then
        ' both sale_h.paid and recv_i.clearbill get the same flag.
        If mEditRecv.ClearBill <> pStatus Then

            goFC.SQL = "update sale_h set paid = " & QuotStr(pStatus, False) & _
                        "  , updDate = " & goFC.GetDateString & _
                        " where sinno = " & QuotStr(mEditRecv.IouNO, False)
            goFC.Execute("", 0)

            goFC.SQL = "update recv_i set clearbill = " & QuotStr(pStatus, False) & _
                        "   , cleardate = " & goFC.QuotDate(pClearDate) & _
                        "  , updDate = " & goFC.GetDateString & _
                        " where iouno = " & QuotStr(mEditRecv.IouNO, False)
            goFC.Execute("", 0)

            ' Caching the new status stops repeated calls from rewriting the same rows.
            mEditRecv.ClearBill = pStatus
        End If

        If pStatus = "Y" Then
            chkClearBill.Checked = True
        Else
            chkClearBill.Checked = False
        End If

        lblClearDate.Text = pClearDate

ReleaseResource:
        On Error Resume Next

        Exit Sub

ErrorHandler:
        ErrorProc("CheckRecvClear")
        GoTo ReleaseResource

    End Sub

    Private Sub cmdDeleteRecvO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteRecvO.Click
        On Error GoTo ErrorHandler
        Dim pRow As Integer
        Dim pRecvO As RECV_O

        lblMsg.Text = ""

        ' A grid with only its header row has nothing to delete.
        If mRecvOGrid.Rows = 1 Then GoTo ReleaseResource

        pRow = mRecvOGrid.Row

        If pRow < 1 OrElse pRow > mRecvOGrid.LastRow Then GoTo ReleaseResource


        ' The form is disabled before the prompt; declining goes through ReleaseResource, which
        ' re-enables it.
        Me.Enabled = False
        If Not frmMsg.ShowMsg("是否要刪除此筆收款記錄?", App.Title, True) Then GoTo ReleaseResource

        ' Grid row r maps to list item r - 1.
        pRecvO = mEditRecvItems(pRow - 1)

        If Not CheckCloseDate(pRecvO.RecvDate) Then GoTo ReleaseResource

        '刪除
        goFC.SQL = "update recv_o set recvdate = " & goFC.QuotDate("2000-01-01") & _
                    " , specrmk = " & QuotStr("原回收日:" & pRecvO.RecvDate, False) & _
                    " , iouno = " & QuotStr(pRecvO.IouNO & "XX", False) & _
                    " , updDate = " & goFC.GetDateString & _
                    " where rno = " & pRecvO.RNo
        ' The row is kept: its date moves to 2000-01-01, the old date goes into specrmk, and "XX"
        ' is appended to iouno, so the iouno query in GetRecv no longer finds it.
        goFC.Execute("", 0)

        ' List and grid lose the same position, keeping their alignment.
        mEditRecvItems.RemoveAt(pRow - 1)
        mRecvOGrid.RemoveRow(pRow)

        ' Order matters: CheckRecvAmt refreshes lblNotPaid before CheckRecvClear reads it.
        CheckRecvAmt()
        CheckRecvClear()

        ' True only when the last item was removed; for example, deleting row 3 of 3 leaves Count
        ' 2 = 3 - 1. The sale's pay fields then come from the new last item, or are blanked when
        ' none remain.
        If pRow - 1 = mEditRecvItems.Count Then

            If mEditRecvItems.Count = 0 Then

                goFC.SQL = " update  sale_h   set paytype = '' " & _
                                "    ,   noteno = ''" & _
                                "    ,    duedate = null" & _
                                "   ,     updDate = " & goFC.GetDateString & _
                                " where sinno = " & QuotStr(mEditRecv.IouNO, False)

            Else
                pRecvO = mEditRecvItems(mEditRecvItems.Count - 1)

                goFC.SQL = " update  sale_h   set paytype =  " & QuotStr(pRecvO.PayModeDscp, False) & _
                                "    ,   noteno = " & QuotStr(pRecvO.NoteNo, False) & _
                                "   ,    duedate = " & goFC.QuotDate(pRecvO.NoteDate) & _
                                "  ,     updDate = " & goFC.GetDateString & _
                                " where sinno = " & QuotStr(mEditRecv.IouNO, False)
            End If

            goFC.Execute("", 0)

        End If


        DisplblMsg(lblMsg, "刪除收款記錄", 0)
        ClearRecvWorkArea()

ReleaseResource:
        On Error Resume Next
        Me.Enabled = True

        Exit Sub

ErrorHandler:
        ErrorProc("cmdDeleteRecvO_Click")
        GoTo ReleaseResource
    End Sub

    Private Sub optRecvRemark1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRecvRemark2.CheckedChanged, optRecvRemark1.CheckedChanged, optRecvRemark4.CheckedChanged, optRecvRemark3.CheckedChanged
        Dim pObj As RadioButton = TryCast(sender, RadioButton)

        ' Checking a button copies its caption into the remark; unchecking changes nothing.
        If pObj.Checked Then txtRecvRemark.Text = pObj.Text
    End Sub
    ''' <summary>
    ''' Setting the pay mode to index 0 hides both pay-mode panels when it changes the index, which
    ''' also empties their bank and note boxes.
    ''' </summary>
    Private Sub ClearRecvWorkArea()

        txtRecvAmt.Text = ""
        txtRecvDate.Text = ""
        cboPayMode.SelectedIndex = 0
        optRecvRemark1.Checked = False
        optRecvRemark2.Checked = False
        optRecvRemark3.Checked = False
        optRecvRemark4.Checked = False
        txtRecvRemark.Text = ""
    End Sub

    Private Sub fgRecvO_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgRecvO.AfterRowColChange
        On Error GoTo ErrorHandler
        Dim pRecvO As RECV_O

        Me.Enabled = False

        Select Case e.NewRange.r1
            ' Only a change of row reloads the work area; the loaded item is list entry r - 1.
            Case Is <> e.OldRange.r1

                For i As Integer = 1 To mRecvOGrid.LastRow
                    mRecvOGrid.SetRowBackColor(i, Color.White)
                Next

                Select Case e.NewRange.r1
                    Case Is >= 1
                        mRecvOGrid.SetRowBackColor(e.NewRange.r1, Color.LemonChiffon)

                        pRecvO = mEditRecvItems(e.NewRange.r1 - 1)
                        txtRecvAmt.Text = FormatFS(pRecvO.RecvAmt, gAmtFmt)
                        txtRecvDate.Text = FormatFS(pRecvO.RecvDate, gCalendar)
                        ' Setting the pay mode can hide panels and clear their text boxes, so the
                        ' bank and note fields are filled only after this line.
                        cboPayMode.SelectedValue = pRecvO.PayMode
                        txtRecvRemark.Text = pRecvO.Remark

                        txtBankNo.Text = pRecvO.BankNo
                        txtBankRmk.Text = pRecvO.BankRmk
                        txtNoteDate.Text = FormatFS(pRecvO.NoteDate, gCalendar)
                        txtNoteNo.Text = pRecvO.NoteNo

                End Select

        End Select

ReleaseResource:
        On Error Resume Next
        Me.Enabled = True

        Exit Sub

ErrorHandler:
        ErrorProc("fgRecvO_AfterRowColChange")
        GoTo ReleaseResource

    End Sub

    ''' <summary>
    ''' Shared by every date box: the text is trimmed, passed through DateAddSep, and accepted if
    ''' IsDate agrees; otherwise Cancel keeps focus on the box. An empty box is allowed here, and
    ''' the add handler enforces the required date.
    ''' </summary>
    Private Sub txtSPODate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSPODate.Validating, txtSPODateB.Validating, txtSPODateE.Validating, txtSINDate.Validating, txtRecvDate.Validating, txtSinDateB.Validating, txtQueryDateB.Validating, txtSinDateE.Validating, txtQueryDateE.Validating
        On Error GoTo ErrorHandler
        Dim pText As String
        Dim pObj As TextBox = TryCast(sender, TextBox)

        pText = pObj.Text.Trim

        If pText = "" Then Exit Sub

        pText = DateAddSep(pText)
        If Not IsDate(pText) Then
            DisplblMsg(lblMsg, "日期格式錯誤", 0)
            e.Cancel = True
        Else
            pObj.Text = pText
        End If

ReleaseResource:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("txtSPODate_Validating")
        GoTo ReleaseResource
    End Sub

    Private Sub txtRecvAmt_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRecvAmt.Validating
        On Error GoTo ErrorHandler
        Dim pText As String
        Dim pObj As TextBox = TryCast(sender, TextBox)

        pText = pObj.Text.Trim

        If pText = "" Then Exit Sub

        ' Non-numeric text cancels with a message; valid text is rewritten with gAmtFmt, and an
        ' empty box passes.
        If Not IsNumeric(pText) Then
            DisplblMsg(lblMsg, "數值格式錯誤", 0)
            e.Cancel = True
        Else
            pObj.Text = FormatFS(pText, gAmtFmt)
        End If

ReleaseResource:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("txtRecvAmt_Validating")
        GoTo ReleaseResource
    End Sub

    ''' <summary>
    ''' Fills two department totals: the amount of all uncleared receivables, and that amount minus
    ''' payments already received on them; for example 5000 owed with 1200 received shows 5000 and
    ''' 3800.
    ''' </summary>
    Private Sub CalcRecvTotalAmt()
        Dim pTotalAmt As Decimal
        Dim pNotRecvAmt As Decimal

        Dim pRS As FitsRS
        goFC.SQL = "select sum(iouamt) as sumamt from recv_i " & _
                    "  where deptno = " & QuotStr(My.Application.DeptNo, False) & _
                    "     and  clearbill <> 'Y' "

        pRS = goFC.Execute("", 0)

        pTotalAmt = 0
        If Not pRS.EOF Then
            ' A null sum becomes "" through concatenation, and ValFS reads that back, so an empty
            ' result set and a null total both leave the value at 0.
            pTotalAmt = ValFS("" & pRS("sumAmt"))
        End If


        goFC.SQL = "select sum(recvamt) as sumamt from recv_o " & _
                    "  where  deptno = " & QuotStr(My.Application.DeptNo, False) & _
                    "     and  iouno in (" & _
                    "    select distinct iouno from recv_i   where clearBill <> 'Y'  " & _
                    "      and  deptno = " & QuotStr(My.Application.DeptNo, False) & ")"

        pRS = goFC.Execute("", 0)

        pNotRecvAmt = 0
        If Not pRS.EOF Then
            pNotRecvAmt = ValFS("" & pRS("sumAmt"))
        End If

        lblIouTotalAmt.Text = FormatFS(pTotalAmt, gAmtFmt)
        lblNRTotalAmt.Text = FormatFS(pTotalAmt - pNotRecvAmt, gAmtFmt)
    End Sub

#End Region

End Class
