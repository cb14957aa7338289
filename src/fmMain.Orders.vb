' Runs the main form's ordering and customer tabs. Order lines are edited in a grid, checked cell
' by cell and totalled. They are then saved row by row to sin_po under a number that GetSPONo
' finds unused, and the remark is logged through WriteAPLog. A date-range query lists orders, and
' picking one loads its lines. Copy or update carries those lines back into the order grid, and
' the update path keeps the row numbers and the order number so the save rewrites the same order.
' The customer tab fills its controls by name prefix from a CUST object, reads store data over a
' remote connection when the tab is opened, and closes that connection when another tab is chosen.
Imports C1.Win.C1FlexGrid
Imports ADODB
Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

    Private Sub tabPage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabPage.SelectedIndexChanged
        lblMsg.Text = ""
        ' Returning to the mode tab refreshes the received total and hides every tab except the
        ' first and the last, so the working tabs reappear only when a command shows them again.
        If tabPage.SelectedTab Is tabMode Then
            CalcRecvTotalAmt()
            For lngI As Integer = 1 To tabPage.TabPages.Count - 2
                tabPage.TabPages(lngI).TabVisible = False
            Next lngI
        End If
        If tabPage.SelectedTab Is tabCust Then
            Try
                ' The remote connection is opened each time the customer tab is entered and closed
                ' in the Else branch when any other tab is selected. With no connection, the
                ' remote store group is hidden and the store boxes are left as they were.
                cntRMT = My.Application.ConnetRMT()
                If cntRMT Is Nothing Then
                    grpRMTCust.Visible = False
                    Exit Sub
                End If
                Dim iRet As Integer
                Dim rs As FitsRS
                ' The corporation list is read only while the combo is still empty, so later
                ' visits reuse the names loaded the first time.
                If cboStoreType.Items.Count = 0 Then
                    cntRMT.SQL = "Select distinct CorpName from CustData Order by CorpName"
                    rs = cntRMT.Execute("", iRet)
                    While Not rs.EOF
                        cboStoreType.Items.Add(rs("CorpName") & "")
                        rs.MoveNext()
                    End While
                    rs.Close()
                End If
                cboStoreType.Enabled = True
                ' No type selected: the loaded pair is selected anew below, with its store list read again.
                cboStoreType.SelectedIndex = -1
                cboStoreName.Text = ""
                cboStoreName.Tag = ""
                cboStoreType.Tag = ""
                If txtCustNo.Text = "" Then
                    cboPayType.SelectedIndex = 0
                    Exit Sub
                End If
                ' A new customer (blank number) starts with the first pay type. A saved customer with
                ' no remote row keeps its pay type, and the store boxes stay empty.
                cntRMT.SQL = "Select  rno , CorpName , custname from CustData where custno = " & QuotStr(txtCustNo.Text, False)
                rs = cntRMT.Execute("", iRet)
                If rs.EOF Then
                    rs.Close()
                    Exit Sub
                End If
                ' The tags keep the names exactly as read from the remote row, apart from any
                ' selection the user changes afterwards.
                cboStoreType.SelectedItem = rs("CorpName") & ""
                cboStoreName.SelectedItem = rs("CustName") & ""
                cboStoreName.Tag = rs("CustName") & ""
                cboStoreType.Tag = rs("CorpName") & ""
                rs.Close()
            Catch ex As Exception
                ErrorProc("tabPage_SelectedIndexChanged")
            End Try
        Else
            If Not cntRMT Is Nothing Then
                cntRMT.Close()
            End If
        End If
    End Sub

    Private Sub cmdSaveSPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveSPO.Click
        Dim mSPO As SIN_PO
        Dim sMsg As String = ""
        lblMsg.Text = ""
        ' The label holds the "#,##0" text written by fgSPO_AfterEdit or CopySPO, so "0" means the
        ' quantity-times-price sum over all rows formats as zero.
        If lblSPO_TotalAmt.Text = "0" Then
            lblMsg.Text = "沒有訂貨"
            Exit Sub
        End If
        If txtSPODate.Text = "" Then
            lblMsg.Text = "請輸入訂貨日期"
            Exit Sub
        End If
        ' Unlike the other two checks, a blank remark is reported in a dialog rather than in
        ' lblMsg.
        If txtSPORemark.Text.Trim = "" Then
            sMsg = "請輸入訂貨備註"
            frmMsg.ShowMsg(sMsg, App.Title, False)
            Exit Sub
        End If
        mSPO = New SIN_PO()
        mSPO.DeptNo = My.Application.DeptNo
        mSPO.BatchNo = "1"
        mSPO.POType = "1"
        mSPO.SPODate = txtSPODate.Text
        mSPO.UserID = gCustName
        mSPO.Spec = ""
        Dim lngR As Integer
        ' A visible order number marks update mode: cmdUpdSPO_Click shows it and cmdCopySPO_Click
        ' hides it. cmdQuerySPO_Click takes the first xxaplog row whose remark equals the order
        ' number as the order's remark, so those rows are removed here before the log write at the
        ' end of this save.
        If lblSPONo.Visible = True Then
            mSPO.SPONo = lblSPONo.Text
            Dim iret As Integer
            goFC.SQL = "delete from xxaplog where remark = " + QuotStr(mSPO.SPONo, False)
            goFC.Execute("", iret)
        Else
            ' New orders get an unused number built from the order date.
            mSPO.SPONo = GetSPONo(mSPO.SPODate)
        End If
        mSPO.SYSFlag = "ALVIREL"
        With mSPOGrid
            ' Each row's stock finds its list entry by stock number. A row that a copy or update
            ' appended for stock not in the list takes its supplier from supp_po. The single mSPO
            ' object is reused, and each row overwrites its fields before saving.
            For lngR = 1 To .LastRow
                mSPO.Qty = ValFS(.Item(lngR, "Qty"))
                mSPO.Remark = .Item(lngR, "remark")
                Dim lSupp As SUPP_PO = Nothing
                If Not mSTKDict.TryGetValue(.Item(lngR, "STKNo"), lSupp) Then lSupp = New SUPP_PO(goFC.RunCommand(goFC.NewCommand("select suppno from supp_po where stkno = ? order by filedate desc", .Item(lngR, "STKNo"))))
                mSPO.STKNo = .Item(lngR, "STKNo")
                mSPO.SuppNo = lSupp.SuppNo
                mSPO.Price = lSupp.POPrice
                ' The supplier's purchase price comes first; only a zero price there falls back to
                ' the price in the grid row.
                If mSPO.Price = 0 Then
                    mSPO.Price = ValFS(.Item(lngR, "price"))
                End If
                mSPO.RNo = Convert.ToInt64(ValFS(.Item(lngR, "rno")))
                ' Negative quantities are refused in fgSPO_ValidateEdit, so this catches zero. A
                ' zero row with an rno above zero was loaded from sin_po and is deleted; a zero
                ' row without one was never saved and is skipped.
                If mSPO.Qty <= 0 Then
                    If mSPO.RNo > 0 Then
                        Dim iret As Integer = 0
                        goFC.SQL = "delete from sin_po where rno = " & mSPO.RNo
                        goFC.Execute("", iret)
                        DoEvents()
                    End If
                Else
                    ' Rows with a positive quantity are saved with the order number, supplier and
                    ' price set above.
                    mSPO.Save(goFC)
                End If

            Next
        End With
        ' One log entry per save, written after all rows, holding the order number shared by every
        ' row and the trimmed remark.
        goFC.WriteAPLog(App.EXEName, mSPO.SPONo, txtSPORemark.Text.Trim)
        If lblSPONo.Visible Then
            sMsg = "修改訂貨單完成" & vbNewLine & "訂貨單號：" & mSPO.SPONo
        Else
            sMsg = "新增訂貨單完成" & vbNewLine & "訂貨單號：" & mSPO.SPONo
        End If
        frmMsg.ShowMsg(sMsg, App.Title, False)
        ' Selecting the mode tab fires tabPage_SelectedIndexChanged, which hides the working tabs
        ' and closes any remote connection.
        tabPage.SelectedTab = tabMode
        ' After an update the list query runs again, which reopens the query tab with the saved
        ' remarks and reloads the first order.
        If tabOrderSPO.Text = "修改叫貨單" Then
            cmdQuerySPO.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Asks goFC.GetNextXXNo for the next value under "SINP" and the order's yyMM, and formats it
    ''' as department-yyMM-nnnn. A value of 7 gives "&lt;dept&gt;-&lt;yyMM&gt;-0007". If that number
    ''' already exists in SIN_PO, the loop asks again until it reaches an unused one.
    ''' </summary>
    Private Function GetSPONo(ByVal psSPODate As String) As String
        GetSPONo = ""
        Dim lngNo As Integer = 0
        Dim sYYMM As String = ""
        Dim rs As FitsRS = Nothing
        sYYMM = FormatFS(psSPODate, "yyMM")
        Do While True
            goFC.GetNextXXNo("SINP", sYYMM, lngNo, GetSPONo)
            GetSPONo = My.Application.DeptNo & "-" & sYYMM & "-" & FormatFS(lngNo, "0000")
            goFC.SQL = "select distinct spono from SIN_PO  Where spono = " & QuotStr(GetSPONo, False)
            rs = goFC.Execute()
            If rs.EOF Then
                Exit Function
            End If
        Loop
    End Function

    ''' <summary>
    ''' Recomputes the whole total from every row after any edit. For example, rows 3 × 12 and 2 ×
    ''' 500 give 1036, shown as "1,036".
    ''' </summary>
    Private Sub fgSPO_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSPO.AfterEdit
        Dim lngR As Integer
        Dim decQty As Decimal
        Dim decPrice As Decimal
        Dim decTAmt As Decimal = 0
        With mSPOGrid
            For lngR = 1 To .LastRow
                decQty = ValFS(.Item(lngR, "Qty"))
                decPrice = ValFS(.Item(lngR, "price"))
                decTAmt += decQty * decPrice
            Next
        End With
        lblSPO_TotalAmt.Text = FormatFS(decTAmt, "#,##0")
        mSPOGrid.AutoSize(0, -1)
    End Sub

    ''' <summary>
    ''' Only the price and quantity columns are checked. Each must be numeric and at least zero, and
    ''' setting e.Cancel rejects the edit. Zero stays allowed, and the save treats a zero quantity
    ''' as removing the line.
    ''' </summary>
    Private Sub fgSPO_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgSPO.ValidateEdit
        Dim newValue = mSPOGrid.EditText
        Dim sFldName As String
        lblMsg.Text = ""
        sFldName = mSPOGrid.ColumnName(e.Col)
        Select Case sFldName.ToLower
            Case "price"
                If IsNumeric(newValue) = False Then
                    lblMsg.Text = "單價必須為數字"
                    e.Cancel = True
                    Exit Sub
                End If
                If ValFS(newValue) < 0 Then
                    lblMsg.Text = "單價不可小於零"
                    e.Cancel = True
                    Exit Sub
                End If
            Case "qty"
                If IsNumeric(newValue) = False Then
                    lblMsg.Text = "數量必須為數字"
                    e.Cancel = True
                    Exit Sub
                End If
                If ValFS(newValue) < 0 Then
                    lblMsg.Text = "數量不可小於零"
                    e.Cancel = True
                    Exit Sub
                End If
        End Select
    End Sub

    Private Sub cmdQuerySPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuerySPO.Click
        Dim rs As FitsRS
        Dim rsL As FitsRS
        Dim sItem As String
        Dim sRemark As String
        Dim strBDATE As String = txtSPODateB.Text
        Dim strEDATE As String = txtSPODateE.Text
        ' Both ends of the date range are required before any query runs.
        If strBDATE = "" Then
            lblMsg.Text = "請指定叫貨單查詢日期"
            Exit Sub
        End If
        If strEDATE = "" Then
            lblMsg.Text = "請指定叫貨單查詢日期"
            Exit Sub
        End If

        With goFC
            ' Groups by order number and date so each order gives one list row for this
            ' department, with max(remark) picking a single remark per group.
            .SQL = "select spono , spodate , max(remark) as remark from sin_po " & _
                       " where spodate >=" & goFC.QuotDate(strBDATE) & _
                       "     and spodate <= " & goFC.QuotDate(strEDATE) & _
                       "     and deptno = " & QuotStr(My.Application.DeptNo, False) & _
                       " group by spono , spodate order by spono , spodate "
            rs = .Execute
            ' Rows = 1 keeps only the header row before the list is rebuilt.
            mSPOListGrid.Rows = 1
            rsL = Nothing
            While rs.EOF = False
                Dim sSPONo As String = rs("SPONO") & ""
                Dim sSPODate As String = rs("SPODate") & ""
                ' A logged remark from xxaplog is preferred; the remark stored on the sin_po rows
                ' is used only when no log row exists.
                goFC.SQL = "select * from xxaplog where progid = " & QuotStr(App.EXEName, False) & " and remark = " & QuotStr(sSPONo, False)
                rsL = goFC.Execute()
                sRemark = ""
                If rsL.EOF Then
                    If sRemark = "" Then
                        If rs("remark") <> "" Then
                            sRemark = rs("Remark") & ""
                        End If
                    End If
                Else
                    sRemark = rsL("Logmsg") & ""
                End If
                ' Tab-separated values fill the SPONo, date and remark columns that
                ' fgSPOList_AfterRowColChange reads back.
                sItem = sSPONo & vbTab & sSPODate & vbTab & sRemark
                mSPOListGrid.AddRow(sItem)
                rs.MoveNext()
            End While
        End With
        ' The first listed order becomes the list's current row, which loads and highlights it.
        If mSPOListGrid.Rows > 1 Then
            mSPOListGrid.Row = 1
        End If
        mSPOListGrid.AutoSize(0, -1)
        tabQuerySPO.TabVisible = True
        tabPage.SelectedTab = tabQuerySPO
    End Sub

    ''' <summary>
    ''' One handler serves six date boxes: the picker opens on today's date, and the picked date
    ''' goes into whichever box raised the event.
    ''' </summary>
    Private Sub txtSPODateB_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSPODateB.DoubleClick, txtSPODateE.DoubleClick, txtQueryDateB.DoubleClick, txtQueryDateE.DoubleClick, txtSinDateB.DoubleClick, txtSinDateE.DoubleClick
        If frmDate.PickDate(Format(Now, "yyyy-MM-dd"), "") Then
            TryCast(sender, TextBox).Text = frmDate.DatePicked
        End If
    End Sub

    Private Sub fgSPOList_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgSPOList.AfterRowColChange
        On Error GoTo ErrHandler
        ' The form stays disabled while an order loads. ExitHandler enables it again on every
        ' path, including errors, because ErrHandler resumes there after ErrorProc.
        Me.Enabled = False

        Select Case True
            ' Moving between columns of the same row does nothing; only a change of row reloads.
            Case e.NewRange.r1 <> e.OldRange.r1
                ' Every row is reset to white first, so only the newly selected row stays
                ' highlighted.
                For I As Integer = 1 To mSPOListGrid.LastRow
                    mSPOListGrid.SetRowBackColor(I, Color.White)
                Next

                Select Case True
                    Case e.NewRange.r1 >= 1
                        Dim sSPONo As String = mSPOListGrid.Item(e.NewRange.r1, "SPONo")
                        mSPOListGrid.SetRowBackColor(e.NewRange.r1, Color.LemonChiffon)
                        If sSPONo = "" Then
                            GoTo ExitHandler
                        End If
                        ' The detail load also decides whether the delete and update buttons show.
                        ' The header fields are then copied from the list row, so a later update
                        ' starts from the picked order's date, remark and number.
                        QuerySPODetail(sSPONo)
                        ' 顯示叫貨單主檔
                        txtSPODate.Text = mSPOListGrid.Item(e.NewRange.r1, "spodate")
                        txtSPORemark.Text = mSPOListGrid.Item(e.NewRange.r1, "remark")
                        lblSPONo.Text = sSPONo
                End Select
        End Select

ExitHandler:
        On Error Resume Next
        Me.Enabled = True
        GoTo ExitSub

ErrHandler:
        ErrorProc("ProcessName")
        Resume ExitHandler
        Resume Next

ExitSub:

    End Sub

    ''' <summary>
    ''' Rebuilds the item grid from every sin_po line of the order in rno order. The grid's Tag
    ''' keeps the order number.
    ''' </summary>
    Private Sub QuerySPODetail(ByVal pSPONo As String)
        goFC.SQL = "select * from sin_po  where spono = " & QuotStr(pSPONo, False) & " order by rno "
        Dim rs As FitsRS = goFC.Execute()
        mSPOItemGrid.Rows = 1
        fgSPOItem.Tag = pSPONo
        Dim bSINKey As Boolean = False
        While Not rs.EOF
            mSPOItemGrid.AddRow("")
            Dim sStkNo As String = rs("STKNo") & ""
            mSPOItemGrid.Item(mSPOItemGrid.LastRow, "rno") = rs("RNO") & ""
            mSPOItemGrid.Item(mSPOItemGrid.LastRow, "stkno") = rs("StkNo") & ""
            mSPOItemGrid.Item(mSPOItemGrid.LastRow, "qty") = ValFS(rs("QTy") & "")
            mSPOItemGrid.Item(mSPOItemGrid.LastRow, "price") = ValFS(rs("price") & "")
            mSPOItemGrid.Item(mSPOItemGrid.LastRow, "sinno") = rs("SINNo") & ""
            mSPOItemGrid.Item(mSPOItemGrid.LastRow, "remark") = rs("remark") & ""
            Dim sStkName As String = ""
            Dim sStkUnit As String = ""
            ' Name and unit come from the loaded stock dictionary when the stock is there,
            ' otherwise from the stk table. They stay blank if neither has the stock.
            If mSTKDict.ContainsKey(sStkNo) Then
                sStkName = mSTKDict(rs("stkno") & "").STKName
                sStkUnit = mSTKDict(rs("stkno") & "").Unit
            Else
                Dim rsS As FitsRS
                goFC.SQL = "Select stkname , unit from stk where stkno = " & QuotStr(sStkNo, False)
                rsS = goFC.Execute
                If Not rsS.EOF Then
                    sStkName = rsS("STKName") & ""
                    sStkUnit = rsS("Unit") & ""
                End If
            End If
            mSPOItemGrid.Item(mSPOItemGrid.LastRow, "stkname") = sStkName
            mSPOItemGrid.Item(mSPOItemGrid.LastRow, "unit") = sStkUnit
            If (rs("SINNo") & "") <> "" Then
                bSINKey = True
            End If
            rs.MoveNext()
        End While

        ' A SINNo on any line locks the whole order. For example, three lines with one SINNo
        ' filled hide delete and update and make the grid read-only.
        If bSINKey Then
            cmdDeleteSPO.Visible = False
            cmdUpdSPO.Visible = False
            mSPOItemGrid.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
        Else
            cmdDeleteSPO.Visible = True
            cmdUpdSPO.Visible = True
            mSPOItemGrid.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        End If

        mSPOItemGrid.AutoSize(0, -1)
    End Sub

    ''' <summary>
    ''' Copy starts a new order with today's date in gCalendar format and a blank remark. The
    ''' order-number labels are hidden, so cmdSaveSPO_Click asks GetSPONo for a fresh number.
    ''' </summary>
    Private Sub cmdCopySPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopySPO.Click
        txtSPODate.Text = FormatFS(Now, gCalendar)
        txtSPORemark.Text = ""
        lblSPONo.Visible = False
        lblSPONoTitle.Visible = False
        cmdSPODate.Enabled = True
        txtSPODate.Enabled = True
        CopySPO(False)
    End Sub

    Private Sub CopySPO(ByVal pbUpdate As Boolean)
        Try
            Dim lngR As Integer
            Dim lngM As Integer
            ' cmdSaveSPO_Click compares the tab title with "修改叫貨單" to decide whether to rerun the
            ' list query after saving.
            If pbUpdate Then
                tabOrderSPO.Text = "修改叫貨單"
            Else
                tabOrderSPO.Text = "新增叫貨單"
            End If
            tabOrderSPO.TabVisible = True
            tabQuerySPO.TabVisible = False
            tabPage.SelectedTab = tabOrderSPO
            optCustOrder.Checked = False
            optDeptStock.Checked = False
            ' Rows whose RowData is empty are dropped, walking from the bottom so a removal never
            ' shifts a row not yet visited.
            For lngR = mSPOGrid.LastRow To 1 Step -1
                If mSPOGrid.RowData(lngR) = "" Then
                    mSPOGrid.RemoveRow(lngR)
                End If
            Next
            ' Each remaining row n is reset from mSTKList(n - 1), so the grid rows must line up
            ' with that list after the removals. Fixed-price stock keeps its purchase price; other
            ' stock starts at 0.
            For lngR = 1 To (mSPOGrid.Rows - 1)
                mSPOGrid.Item(lngR, "Qty") = ""
                mSPOGrid.Item(lngR, "RNO") = ""
                mSPOGrid.Item(lngR, "remark") = ""
                If mSTKList(lngR - 1).FixedPrice = False Then
                    mSPOGrid.Item(lngR, "price") = "0"
                Else
                    mSPOGrid.Item(lngR, "price") = mSTKList(lngR - 1).POPrice
                End If
            Next
            Dim decTAmt As Decimal = 0
            Dim sStkNo As String
            Dim sQty As String
            Dim sRNO As String
            Dim decPrice As Decimal
            Dim sStkName As String
            Dim sUnit As String
            Dim sRemark As String
            ' copy detail
            For lngR = 1 To mSPOItemGrid.LastRow
                sStkNo = mSPOItemGrid.Item(lngR, "STKNO")
                sQty = mSPOItemGrid.Item(lngR, "qty")
                sRNO = mSPOItemGrid.Item(lngR, "RNO")
                decPrice = mSPOItemGrid.Item(lngR, "price")
                sRemark = mSPOItemGrid.Item(lngR, "remark")
                sStkName = mSPOItemGrid.Item(lngR, "stkname")
                sUnit = mSPOItemGrid.Item(lngR, "unit")
                ' Lines are matched to grid rows by stock number. Unmatched stock gets a new row
                ' with the item grid's name and unit, and its spec is read from stk; lookup errors
                ' are ignored and leave the spec blank.
                lngM = mSPOGrid.FindRow(sStkNo, 1, "stkno")
                If lngM < 0 Then
                    mSPOGrid.AddRow("")
                    lngM = mSPOGrid.LastRow
                    mSPOGrid.Item(lngM, "stkname") = sStkName
                    mSPOGrid.Item(lngM, "unit") = sUnit
                    mSPOGrid.Item(lngM, "stkno") = sStkNo
                    goFC.SQL = "select stkdscp from stk where stkno = " & QuotStr(sStkNo, False)
                    Dim rs As FitsRS
                    Try
                        rs = goFC.Execute()
                        If Not rs.EOF Then
                            mSPOGrid.Item(lngM, "spec") = rs("stkdscp") & ""
                        End If
                    Catch ex As Exception
                    End Try
                End If
                mSPOGrid.Item(lngM, "qty") = sQty
                ' Only update mode copies rno and remark, so cmdSaveSPO_Click can delete or save
                ' against the original lines. A copy carries none of the original row numbers.
                If pbUpdate Then
                    mSPOGrid.Item(lngM, "rno") = sRNO
                    mSPOGrid.Item(lngM, "remark") = sRemark
                End If
                ' The order's own price overrides the price reset above, and the total adds
                ' quantity times price. A quantity of "4" at 25 adds 100.
                mSPOGrid.Item(lngM, "price") = decPrice
                decTAmt += ValFS(sQty) * decPrice
            Next
            lblSPO_TotalAmt.Text = FormatFS(decTAmt, "#,##0")
        Catch ex As Exception
            ErrorProc("CopySPO")
        End Try
    End Sub

    Private Sub chkHideQtyIsZero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHideQtyIsZero.CheckedChanged
        Dim lngR As Integer
        For lngR = 1 To mSPOGrid.LastRow
            ' Only zero-quantity rows are hidden or shown, so unticking the box brings them back;
            ' rows with a quantity stay visible either way.
            If ValFS(mSPOGrid.Item(lngR, "Qty")) = 0 Then
                mSPOGrid.RowHidden(lngR) = chkHideQtyIsZero.Checked
            End If
        Next
    End Sub

    Private Sub cmdUpdSPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdSPO.Click
        ' Showing the labels switches cmdSaveSPO_Click to update mode. lblSPONo already holds the
        ' number set when the order was picked in the list.
        lblSPONo.Visible = True
        lblSPONoTitle.Visible = True
        CopySPO(True)
    End Sub

    Private Sub cmdQueryCust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQueryCust.Click
        Dim frmP As New fmQueryCust
        If frmP.PickCust(mEditCust) = True Then
            Dim ctlX As System.Windows.Forms.Control
            Dim sCtlName As String
            ' Each txt, lbl or cbo control on the customer tab takes the value that mEditCust
            ' returns for the rest of its name. For example, txtCustName reads "CustName".
            For Each ctlX In tabCust.Controls
                sCtlName = bmBase.LeftFS(ctlX.Name, 3)
                Select Case sCtlName
                    Case "txt", "lbl", "cbo"
                        ctlX.Text = mEditCust(Mid(ctlX.Name, 4))
                End Select
            Next
            ' Saving is offered only when the customer's CSales equals the current user name in
            ' gCustName.
            If mEditCust.CSales <> gCustName Then
                cmdSaveCust.Visible = False
            Else
                cmdSaveCust.Visible = True
            End If
            tabCust.TabVisible = True
            ' Selecting the tab fires tabPage_SelectedIndexChanged, which loads remote store data
            ' for txtCustNo. This happens only if the customer tab was not already selected.
            tabPage.SelectedTab = tabCust
        End If
    End Sub

    Private Sub cmdNewCust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewCust.Click
        Dim ctlX As System.Windows.Forms.Control
        Dim sCtlName As String
        ' Clearing txtCustNo with the rest makes the tab handler treat this as a new customer and
        ' pick the first pay type. lblCSales is set after the clearing loop, so the current user
        ' owns the record and the save button stays shown.
        For Each ctlX In tabCust.Controls
            sCtlName = bmBase.LeftFS(ctlX.Name, 3)
            Select Case sCtlName
                Case "txt", "lbl", "cbo"
                    ctlX.Text = ""
            End Select
        Next
        lblCSales.Text = gCustName
        mEditCust = New CUST
        cmdSaveCust.Visible = True
        tabCust.TabVisible = True
        tabPage.SelectedTab = tabCust
        txtCustName.Focus()
    End Sub
End Class
