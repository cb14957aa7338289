' Event handlers of the main form for customer lookup, adding sale lines, a settled-sales report,
' purchase orders, turning orders into receipts, and exporting report results. Each handler builds
' SQL text, runs it through the shared goFC object and reads the FitsRS result forward until EOF,
' often running a further lookup for each row. Grids are wrapped in FitsGrid and filled by column
' name, so grid column names must match the field names of the record objects. The two report
' handlers share fgQueryData and store their button caption in cmdSave.Tag, which cmdSave_Click
' uses as the file name. Handlers that use On Error send failures to ErrorProc and leave through
' NormalExit, which re-enables the form where the handler disabled it.
Imports bbStruct
Imports bbTool
Imports bbUI
Imports bmBase
Imports bmEnum
Imports bmWeb
Imports System.Windows.Forms.Design

Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the picked customer to this department's customer list: it is written as a DeptCust
    ''' record first and then shown as a "number&lt;tab&gt;name" row in fgCust. No row is added when
    ''' the user cancels the picker or the short name already appears in the grid.
    ''' </summary>
    Private Sub cmdAddCust_Click(sender As System.Object, e As System.EventArgs) Handles cmdAddCust.Click

        Dim oDeptCust As DeptCust
        Dim fm As fmQueryCust
        Dim fg As FitsGrid
        Dim oCust As CUST

        fg = New FitsGrid(Me.fgCust)
        oCust = Nothing

        '已有客戶時,不再增加
        fm = New fmQueryCust

        '不秀出可自助客戶(app)
        fm.chkCommonCust.Visible = False
        ' PickCust fills oCust and returns False on cancel. Below, Rows counts the header, so 1
        ' means an empty list; FindRow then looks for the short name in column 1 from row 1, so
        ' the duplicate check is by short name rather than number.
        If Not fm.PickCust(oCust) Then Exit Sub

        '判斷客戶代號是否已存在...
        If fg.Rows > 1 Then
            '有資料
            If fg.FindRow(oCust.CustSName, 1, 1) > 0 Then Exit Sub
            '已經設定了,不需再設一次..
        End If

        ' The database record is written before the grid row appears.
        oDeptCust = New DeptCust
        oDeptCust.DeptNo = My.Application.DeptNo
        oDeptCust.CustNo = oCust.CustNo
        oDeptCust.CustName = oCust.CustSName
        oDeptCust.AddNew(goFC)
        fg.AddRow(oDeptCust.CustNo & vbTab & oDeptCust.CustName)

    End Sub

    ''' <summary>
    ''' Offers the stock items listed for the chosen supplier in sale_s and appends the picked one
    ''' as a new sale line with quantity 1. The line is built from the STK record, added as a grid
    ''' row and to mEditSaleItems, and the total label is recalculated. The form is disabled while
    ''' this runs and re-enabled at NormalExit on every path out.
    ''' </summary>
    Private Sub cmdAddBySale_S_Click(sender As System.Object, e As System.EventArgs) Handles cmdAddBySale_S.Click

        On Error GoTo ErrorHandler

        Dim oSTK As STK
        Dim cl As KeyPairList   '物料清單
        Dim oSale As SALE
        Dim Rs As FitsRS
        Dim sKey As String
        Dim sVal As String
        Dim i As Integer
        Dim sColName As String

        Me.Enabled = False
        ' The supplier's key is held in txtSuppName.Tag; with none chosen there is nothing to
        ' list.
        If Trim(Me.txtSuppName.Tag) = "" Then
            GoTo NormalExit
        End If

        goFC.SQL = _
            "select distinct stkno , remark from sale_s where suppno = " & bmBase.QuotStr(Me.txtSuppName.Tag) _
            & " order by remark , stkno "
        Rs = goFC.Execute()
        If Rs.EOF Then GoTo NormalExit

        cl = New KeyPairList()
        sKey = ""
        sVal = ""
        ' Each key is paired with its name from GetSTKName for the picker; distinct covers the
        ' stkno and remark pair, so one stock number can come back more than once.
        Do While Not Rs.EOF
            sKey = Rs.Item("StkNo") & ""
            sVal = GetSTKName(sKey)
            cl.Add(sKey, sVal)
            Rs.MoveNext()
        Loop

        ' After a True return, the stock number in sKey is what the next query looks up.
        If Not fmCombo.SelectItem(sKey, cl, "選擇物料") Then
            GoTo NormalExit
        End If

        'Pick STK,再讀成 SALE,將必要資料 Copy 進入 SALE
        goFC.SQL = "Select * from stk where stkno = " & QuotStr(sKey)
        Rs = goFC.Execute()

        If Rs.EOF Then GoTo NormalExit

        oSTK = New STK(Rs)
        oSale = New SALE
        oSale.STKDscp = oSTK.STKDscp
        oSale.STKNo = oSTK.STKNo
        oSale.STKFlag = oSTK.STKFlag
        oSale.DSpec = oSTK.DSpec
        oSale.DUnit = oSTK.DUnit
        ' Item numbers follow the count of lines already held, so with 3 lines the new one gets 4.
        oSale.ItemNo = mEditSaleItems.Count + 1
        oSale.LType = oSTK.LType
        oSale.Unit = oSTK.Unit
        oSale.UUnit = oSTK.UUnit
        oSale.UserID = gCustName
        oSale.STKName = oSTK.STKName
        ' With quantity fixed at 1, amount equals unit price and cost amount equals cost; a sale
        ' price of 250 gives InAmt 250.
        oSale.InPrice = oSTK.SalePrice
        oSale.InAmt = oSale.InPrice
        oSale.InQty = 1
        oSale.COST = oSTK.BuyPrice
        oSale.COSTAMT = oSale.COST

        ' The empty row is added first, then filled column by column from the SALE object by
        ' column name.
        mSaleGrid.AddRow("")    '加空白資料列

        '顯示新增資料列
        '因為欄數不是從 0 開始...
        '所以只好用此作法
        For i = 0 To mSaleGrid.LastCol
            sColName = mSaleGrid.ColumnName(i)
            ' Price and amount columns are formatted with gAmtFmt; every other column takes the
            ' raw field value, so each grid column name must be a SALE field.
            Select Case sColName.ToLower
                Case "inprice", "inamt"
                    mSaleGrid.Item(mSaleGrid.LastRow, i) = FormatFS(ValFS(oSale.Item(sColName)), gAmtFmt)
                Case Else
                    mSaleGrid.Item(mSaleGrid.LastRow, i) = oSale.Item(sColName)
            End Select
        Next

        mEditSaleItems.Add(oSale)
        mSaleGrid.AutoSize()
        ' The total is computed after the new line is in mEditSaleItems, so it includes that line.
        lblTotalAmt.Text = Format(Me.CalcSaleTotalAmt(), "#,##0")

' Every exit, including after an error, passes here so the form is enabled again.
NormalExit:
        On Error Resume Next
        Me.Enabled = True
        Exit Sub
ErrorHandler:
        ErrorProc("cmdAddBySale_S_Click")
        Resume NormalExit

    End Sub

    ''' <summary>
    ''' On Enter, searches customers whose short name contains the typed text, lets the user pick
    ''' one, loads it into mEditCust and copies its fields into the customer tab. Other keys are
    ''' ignored.
    ''' </summary>
    Private Sub txtFindCust_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtFindCust.KeyDown

        Dim sCustNo As String
        Dim Rs As FitsRS
        Dim ctl As Control
        Dim sToken As String

        If e.KeyCode <> Keys.Enter Then Exit Sub

        goFC.SQL = _
            "select custno , custSname from cust " _
            & "  where custsname like" & QuotStr("%" & Me.txtFindCust.Text.Trim & "%") _
            & " order by custno "
        Rs = goFC.Execute()
        ' No match ends the search without a message.
        If Rs.EOF Then Exit Sub

        sCustNo = ""
        ' The picker is fed the recordset directly; on a True return sCustNo holds the chosen
        ' number.
        If Not fmCombo.SelectItem(sCustNo, Rs, "選擇客戶") Then
            Exit Sub
        End If

        goFC.SQL = "select * from cust where custno = " & QuotStr(sCustNo)
        Rs = goFC.Execute()
        mEditCust = New CUST(Rs)

        ' Only controls whose names start with txt, lbl or cbo are filled; the rest of the name is
        ' the CUST field, so a control named txtCustNo shows field CustNo.
        For Each ctl In Me.tabCust.Controls
            sToken = LeftFS(ctl.Name, 3)
            Select Case sToken
                Case "txt", "lbl", "cbo"
                Case Else
                    Continue For
            End Select

            ctl.Text = mEditCust.Item(Mid(ctl.Name, 4))
        Next

        ' The save button is shown only when the customer's CSales matches the logged-in
        ' gCustName.
        If mEditCust.CSales = gCustName Then
            Me.cmdSaveCust.Visible = True
        Else
            Me.cmdSaveCust.Visible = False
        End If

        Me.tabCust.TabVisible = True
        Me.tabPage.SelectedTab = Me.tabCust

    End Sub


    ''' <summary>
    ''' Shared by three list grids: after a sort the selection is put back on the first data row,
    ''' skipped when the grid holds only its header.
    ''' </summary>
    Private Sub fgSPOList_AfterSort(sender As Object, e As C1.Win.C1FlexGrid.SortColEventArgs) Handles fgSPOList.AfterSort _
            , fgSaleList.AfterSort, fgRecvI.AfterSort

        Dim fgFG As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        fgFG = TryCast(sender, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

        If fgFG.Rows > 1 Then
            fgFG.Row = 1
        End If

    End Sub

#Region "業績統計"

    ''' <summary>
    ''' Builds the settled-sales report in fgQueryData for the chosen date range. Sale headers are
    ''' selected whose number appears on a recv_i line of this department cleared in the range with
    ''' clearbill 'Y', leaving out one pay type, ordered by sale date and invoice. Each sale becomes
    ''' a yellow row with its own totals, followed by one row per sale line, and a final row carries
    ''' the grand totals.
    ''' </summary>
    Private Sub cmdQueryE_Click(sender As System.Object, e As System.EventArgs) Handles cmdQueryE.Click

        '銷貨日期排序
        '登錄日不是搜詢條件,只是秀資料

        Dim iDateB As String
        Dim iDateE As String
        Dim oFG As FitsGrid
        Dim Rs As FitsRS
        Dim iAmt As Decimal
        Dim iCostAmt As Decimal
        Dim iNetAmt As Decimal
        Dim I As Integer
        Dim RsCust As FitsRS
        Dim sInSUM As Decimal
        Dim sCostSum As Decimal
        Dim sNetSum As Decimal
        Dim sCNo As String
        Dim sCName As String
        Dim sDate As String
        Dim sSinNo As String
        Dim sInvNo As String
        Dim RsSale As FitsRS
        Dim sSINAmt As Decimal
        Dim sSINCostAmt As Decimal
        Dim sSINNetAmt As Decimal
        Dim sStkNo As String
        Dim sSTKName As String
        Dim sPrice As Decimal
        Dim iQty As Integer
        Dim RsStk As FitsRS

        iDateB = Me.txtQueryDateB.Text.Trim
        iDateE = Me.txtQueryDateE.Text.Trim
        lblMsg.Text = ""
        lblSumTotal.Text = ""

        ' The caption is kept so cmdSave_Click names the exported CSV after this report.
        Me.cmdSave.Tag = cmdQueryE.Text

        '檢查日期 Enter
        If iDateB = "" Or iDateE = "" Then
            Call DisplblMsg(Me.lblMsg, "查詢起迄日期必需輸入")
            Exit Sub
        End If

        oFG = New FitsGrid(Me.fgQueryData)

        Me.lblQueryDateB.Text = iDateB
        Me.lblQueryDateE.Text = iDateE
        Me.lblQueryTitle.Text = "查詢日期"

        With oFG
            ' Rows 1 and Cols 0 clear the grid before FormatString rebuilds the columns and
            ' ColNames gives them the names used below.
            .Rows = 1
            .Cols = 0
            .FormatString = "<銷貨日期|<銷貨單號|<客戶名稱|>發票號碼|>銷貨金額|>銷貨成本|>銷貨毛利"
            .ColNames = "SinDate|SinNo|CustName|invno|InAmt|CostAmt|NetAmt"
            For I = 0 To .LastCol
                .FixedColAlign(I) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Next
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone

            goFC.SQL = "select sindate , sinno , suppno, invno from sale_h " _
                & " where sinno in (" _
                & "    select distinct iouno from recv_i " _
                & " where clearDate >= " & goFC.QuotDate(iDateB) _
                & " and clearDate <= " & goFC.QuotDate(iDateE) _
                & " and deptno = " & QuotStr(My.Application.DeptNo) _
                & " and clearbill = 'Y' " _
                & " ) " _
                & " and paytype <> '折讓' "

            goFC.SQL &= " order by sindate , invno "

            Rs = goFC.Execute()
            sInSUM = 0
            sCostSum = 0
            sNetSum = 0
            Do While Not Rs.EOF
                sSinNo = Rs.Item("SinNo") & ""
                sDate = Rs.Item("SinDate") & ""
                sDate = FormatFS(sDate, gCalendar)
                ' A customer number with no cust row shows the number itself in the name column.
                sCNo = Rs.Item("suppno")
                sInvNo = Rs.Item("InvNo") & ""
                goFC.SQL = "select custsname from cust where custno = " & QuotStr(sCNo)
                RsCust = goFC.Execute()
                sCName = ""
                If RsCust.EOF Then
                    sCName = sCNo
                Else
                    sCName = RsCust.Item("CustSName") & ""
                End If

                ' The sale's amounts are summed from its lines rather than read from sale_h, and
                ' TAX lines are left out; lines of 100/60 and 50/30 give 150, cost 90 and margin
                ' 60.
                goFC.SQL = _
                    "select sum(inamt) as sumInAmt , sum(costamt) as sumCostAmt from sale " _
                    & "  where sinno =  " & QuotStr(sSinNo) _
                    & "   and stkno <> 'TAX'  "
                RsSale = goFC.Execute()
                sSINAmt = ValFS(RsSale.Item("sumInAmt"))
                sSINCostAmt = ValFS(RsSale.Item("sumCostAmt"))
                sSINNetAmt = sSINAmt - sSINCostAmt

                'Insert

                '先放銷貨資料
                .AddRow(sDate)
                .Item(.LastRow, "SinNo") = sSinNo
                .Item(.LastRow, "CustName") = sCName
                .Item(.LastRow, "InAmt") = FormatFS(sSINAmt, gAmtFmt)
                .Item(.LastRow, "CostAmt") = FormatFS(sSINCostAmt, gAmtFmt)
                .Item(.LastRow, "NetAmt") = FormatFS(sSINNetAmt, gAmtFmt)

                .Item(.LastRow, "invno") = sInvNo
                .SetRowBackColor(.LastRow, Color.Yellow)
                'Insert End

                '再放銷貨明細
                goFC.SQL = _
                    "select *  from sale " _
                    & "  where sinno =  " & QuotStr(sSinNo) _
                    & "   and stkno <> 'TAX'  "

                RsSale = goFC.Execute()

                Do While Not RsSale.EOF
                    sStkNo = RsSale.Item("stkno")
                    ' The detail rows use Val while the sale totals use ValFS, and the quantity is
                    ' converted to Integer.
                    iQty = Val(RsSale.Item("inqty"))
                    iAmt = Val(RsSale.Item("inamt"))
                    iCostAmt = Val(RsSale.Item("costamt"))
                    iNetAmt = iAmt - iCostAmt
                    sPrice = Val(RsSale.Item("inPrice"))

                    goFC.SQL = _
                        "select stkname from stk where stkno = " & QuotStr(sStkNo)
                    RsStk = goFC.Execute()
                    sSTKName = ""
                    If Not RsStk.EOF Then
                        sSTKName = RsStk.Item("stkname")
                    End If

                    '20130815日,列印格式要加上日期和單號
                    .AddRow(sDate)
                    ' Detail rows reuse the sale row's columns: stock number under the date
                    ' column, stock name under sale number, quantity under customer and unit price
                    ' under invoice.
                    .Item(.LastRow, "sindate") = sStkNo
                    .Item(.LastRow, "sinno") = sSTKName
                    .Item(.LastRow, "custname") = iQty
                    .Item(.LastRow, "invno") = sPrice
                    .Item(.LastRow, "inamt") = FormatFS(iAmt, gAmtFmt)
                    .Item(.LastRow, "costamt") = FormatFS(iCostAmt, gAmtFmt)
                    .Item(.LastRow, "netamt") = FormatFS(iNetAmt, gAmtFmt)

                    RsSale.MoveNext()
                Loop

                ' Only the per-sale sums feed the grand totals, so detail rows are never counted
                ' twice.
                sCostSum += sSINCostAmt
                sNetSum += sSINNetAmt
                sInSUM += sSINAmt

                Rs.MoveNext()
            Loop

            ' The totals row is labelled in its first column; two sales of 150 and 200 give 350.
            .AddRow("合計")
            .Item(.LastRow, "InAmt") = FormatFS(sInSUM, gAmtFmt)
            .Item(.LastRow, "CostAmt") = FormatFS(sCostSum, gAmtFmt)
            .Item(.LastRow, "NetAmt") = FormatFS(sNetSum, gAmtFmt)

            Me.tabResult.TabVisible = True
            Me.tabPage.SelectedTab = Me.tabResult
            .AutoSize()
        End With

    End Sub

#End Region

#Region "叫貨"

    ''' <summary>
    ''' Before a cell of the order grid is edited, refuses price changes on rows whose stock item is
    ''' marked FixedPrice and shows a message; other columns stay editable.
    ''' </summary>
    Private Sub fgSPO_BeforeEdit(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSPO.BeforeEdit

        On Error GoTo ErrorHandler

        Dim iColName As String
        Dim sMsg As String

        ' The column is found by name from mSPOGrid, so the check does not depend on column order.
        iColName = mSPOGrid.ColumnName(e.Col)

        Select Case iColName.ToLower
            Case "price"
                '第一行是固定的
                If e.Row > 0 Then
                    ' Grid row r maps to mSTKList(r − 1), because row 0 is the header. A row that a
                    ' copy or update appended past the list (stock no longer listed) takes any price.
                    If e.Row <= mSTKList.Count AndAlso mSTKList(e.Row - 1).FixedPrice Then
                        sMsg = "此物料不可變更單價"
                        Call DisplblMsg(Me.lblMsg, sMsg)
                        e.Cancel = True
                    End If
                End If
            Case Else
        End Select

NormalExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fgSPO_BeforeEdit")
        Resume NormalExit

    End Sub

    Private Sub fgSPOList_Click(sender As System.Object, e As System.EventArgs) Handles fgSPOList.Click

    End Sub

    ''' <summary>
    ''' After confirmation, deletes the selected purchase order, meaning all its sin_po lines, and
    ''' removes its row from the list grid.
    ''' </summary>
    Private Sub cmdDeleteSPO_Click(sender As System.Object, e As System.EventArgs) Handles cmdDeleteSPO.Click

        Dim iRow As Integer
        Dim sSPONO As String
        Dim sMsg As String

        iRow = mSPOListGrid.Row

        ' Row 0 is the header, and a row past LastRow holds no order.
        If iRow < 1 Then Exit Sub
        If iRow > mSPOListGrid.LastRow Then Exit Sub

        sSPONO = mSPOListGrid.Item(iRow, "spono")

        If sSPONO = "" Then Exit Sub
        sMsg = "是否要刪除此叫貨單:" & sSPONO & "?"
        If Not frmMsg.ShowMsg(sMsg, App.Title, True) Then Exit Sub

        ' One statement removes every line carrying this order number.
        goFC.SQL = "delete from sin_po where spono = " & QuotStr(sSPONO)
        goFC.Execute()

        mSPOListGrid.RemoveRow(iRow)
        ' With only the header left, the item grid is cleared to its header too; otherwise the
        ' first order is selected.
        If mSPOListGrid.Rows = 1 Then
            mSPOItemGrid.Rows = 1
        Else
            mSPOListGrid.Row = 1
        End If

    End Sub

    ''' <summary>
    ''' Turns unconverted purchase-order lines in the date range into receipts. Matching sin_po
    ''' lines are first marked LOCKED, then for each department and supplier one SIN_H header and
    ''' grouped SIN lines are written, and the LOCKED lines are stamped with the new receipt number
    ''' and date. A blank sinno marks a line as not converted, so running again over the same range
    ''' finds nothing left.
    ''' </summary>
    Private Sub cmdExportSIN_Click(sender As System.Object, e As System.EventArgs) Handles cmdExportSIN.Click

        On Error GoTo ErrorHandler

        Dim sMsg As String
        Dim Rs As FitsRS
        Dim cnt As Integer
        Dim sPrefix As String
        Dim iSPODateB As String, iSPODateE As String
        Dim sDeptNo As String, sSPONO As String, sSuppNO As String, sSINNO As String
        Dim oSIN As SIN
        Dim oSIN_H As SIN_H
        Dim RsLog As FitsRS
        Dim RsSIN As FitsRS
        Dim RsSTK As FitsRS

        'Get Date Range
        'Count Record
        '將Selected 紀錄lock住
        'Loop Selected 紀錄,Loop 成 SIN_H
        '取号,寫入SIN_H
        '找出所有明細資料,group by stkno
        '依據 SUPPNO and STKNO -> 產生 SIN
        '全部轉入後,再把sinNO寫回 SPO,SinNO不為空白的表示已轉入

        sMsg = ""
        sSINNO = ""
        lblMsg.Text = ""
        sMsg = "是否要開始將叫貨單轉成進貨單?"
        If Not frmMsg.ShowMsg(sMsg, App.Title, True) Then GoTo NormalExit

        iSPODateB = txtSPODateB.Text
        iSPODateE = txtSPODateE.Text

        ' This exit comes before the form is disabled, so it can skip NormalExit.
        If iSPODateB = "" Or iSPODateE = "" Then
            lblMsg.Text = "請指定叫貨單查詢日期"
            Exit Sub
        End If

        '檢查這個區間是否有資料..
        goFC.SQL = _
            "select count(*) as countRec from sin_po " _
            & " where spodate >=" & goFC.QuotDate(iSPODateB) _
            & "     and spodate <= " & goFC.QuotDate(iSPODateE) _
            & "     and sinno = '' "
        Rs = goFC.Execute()
        cnt = 0
        If Not Rs.EOF Then
            cnt = ValFS(Rs.Item("countRec") & "")
        End If

        If cnt = 0 Then
            sMsg = "在此日期區間內沒有叫貨單"
            frmMsg.ShowMsg(sMsg, App.Title)
            GoTo NormalExit
        End If

        sMsg = "共有" & cnt & "叫貨記錄,要轉成進貨單嗎?"
        If Not frmMsg.ShowMsg(sMsg, App.Title, True) Then GoTo NormalExit

        Me.Enabled = False

        'Lock
        goFC.SQL = _
            "update sin_po set sinno = 'LOCKED'  " _
            & " where spodate >=" & goFC.QuotDate(iSPODateB) _
            & "     and spodate <= " & goFC.QuotDate(iSPODateE) _
            & "     and sinno = '' "
        ' After this update every query selects by LOCKED rather than blank, so lines added with a
        ' blank sinno during the run stay outside this batch.
        goFC.Execute()

        DoEvents()

        '開始 Loop Header
        goFC.SQL = _
            "select distinct  spono , deptno , suppno " _
            & " from sin_po " _
            & " where spodate >=" & goFC.QuotDate(iSPODateB) _
            & "     and spodate <= " & goFC.QuotDate(iSPODateE) _
            & "     and sinno = 'LOCKED' "
        Rs = goFC.Execute()

        Do While Not Rs.EOF
            sDeptNo = Rs.Item("DeptNo") & ""
            sSuppNO = Rs.Item("SuppNo") & ""
            sSPONO = Rs.Item("SpoNO") & ""

            '開始 Loop 明細資料.group by stkno
            goFC.SQL = _
                "select stkno , price , remark , sum(qty) as sumQty" _
                & " from sin_po " _
                & " where spodate >=" & goFC.QuotDate(iSPODateB) _
                & "     and spodate <= " & goFC.QuotDate(iSPODateE) _
                & "     and sinno = 'LOCKED' " _
                & "   and DeptNo = " & QuotStr(sDeptNo) _
                & "   and SuppNo =  " & QuotStr(sSuppNO) _
                & "  Group by STKNo ,price , remark " _
                & "  Order by STKNo ,price , remark "

            ' Lines are grouped by stock, price and remark across all locked orders of the pair,
            ' so one stock ordered 2 and 3 at the same price and remark becomes one line of 5.
            RsSIN = goFC.Execute()
            ' The lines are those of the department and supplier, so a later order of the same pair finds none left.
            If RsSIN.EOF Then Rs.MoveNext() : Continue Do

            '建立 Header 資料
            oSIN_H = New SIN_H()
            sPrefix = ""
            cnt = 0
            sSINNO = ""
            sPrefix = FormatFS(Now, "yyMMdd")
            ' GetNextXXNo fills sSINNO, keyed by the first three characters of the department and
            ' today's yyMMdd. The stored receipt number is those three characters, then "P", then
            ' sSINNO.
            goFC.GetNextXXNo(LeftFS(sDeptNo, 3), sPrefix, cnt, sSINNO)
            oSIN_H.DeptNo = sDeptNo
            oSIN_H.SinDate = FormatFS(Now, gCalendar)
            oSIN_H.SinNo = LeftFS(sDeptNo, 3) & "P" & sSINNO
            ' The header remark comes from the xxaplog entry whose progid is this program and
            ' whose remark is the order number.
            goFC.SQL = "select * from xxaplog where progid = " _
                & QuotStr(App.EXEName) & " and remark = " _
                & QuotStr(sSPONO)
            RsLog = goFC.Execute()
            oSIN_H.Remark = RsLog("LogMsg") & ""
            oSIN_H.SlipType = "1"
            oSIN_H.SuppNO = sSuppNO
            oSIN_H.UserID = gCustName
            oSIN_H.AddNew(goFC)

            oSIN = New SIN
            oSIN.SinNo = oSIN_H.SinNo
            oSIN.DeptNo = oSIN_H.DeptNo
            ' One SIN object is reused for every line: ItemNo starts at 0 and is raised before
            ' each AddNew, so lines are numbered 1, 2, 3, while the header fields copied here stay
            ' the same.
            oSIN.ItemNo = 0
            oSIN.SinDate = oSIN_H.SinDate
            oSIN.SlipType = oSIN_H.SlipType
            oSIN.SuppNo = oSIN_H.SuppNO
            oSIN.UserID = oSIN_H.UserID

            Do While Not RsSIN.EOF
                oSIN.ItemNo += 1
                oSIN.STKNo = RsSIN("STKNo") & ""
                oSIN.InQty = ValFS(RsSIN("sumQty") & "")
                oSIN.Remark = RsSIN("Remark") & ""
                oSIN.InPrice = ValFS(RsSIN("Price") & "")
                ' The amount is price times quantity rounded half up to a whole number; 12.5 × 3 =
                ' 37.5 becomes 38.
                oSIN.InAmt = Int(oSIN.InPrice * oSIN.InQty + 0.5)
                'Pick STK 資料
                goFC.SQL = "select * from stk  where stkno = " & QuotStr(oSIN.STKNo)
                RsSTK = goFC.Execute()

                ' When the stock record is missing the fields are blanked, since the reused object
                ' would otherwise carry the previous line's values.
                If RsSTK.EOF Then
                    oSIN.STKFlag = ""
                    oSIN.Unit = ""
                    oSIN.LType = ""
                    oSIN.DSpec = ""
                    oSIN.DUnit = ""
                    oSIN.UUnit = ""
                Else
                    oSIN.STKFlag = RsSTK("STKFlag") & ""
                    oSIN.Unit = RsSTK("Unit") & ""
                    oSIN.LType = RsSTK("LTYPE") & ""
                    oSIN.DSpec = RsSTK("DSpec") & ""
                    oSIN.DUnit = RsSTK("DUnit") & ""
                    oSIN.UUnit = RsSTK("UUnit") & ""
                End If

                oSIN.AddNew(goFC)

                RsSIN.MoveNext()
            Loop

            '將SIN_PO 對上
            goFC.SQL = _
                " update sin_po set sinno = " & QuotStr(oSIN_H.SinNo) & " , SinDate =  " _
                & goFC.QuotDate(FormatFS(Now, gCalendar)) _
                & " where spodate >=" & goFC.QuotDate(iSPODateB) _
                & "     and spodate <= " & goFC.QuotDate(iSPODateE) _
                & "     and sinno = 'LOCKED' " _
                & "   and DeptNo = " & QuotStr(sDeptNo) _
                & "   and SuppNo =  " & QuotStr(sSuppNO)

            ' The receipt number replaces LOCKED and SinDate is set to today, so these lines leave
            ' the batch and count as converted.
            goFC.Execute()

            Rs.MoveNext()
        Loop

        sMsg = "進貨單轉入完成"
        frmMsg.ShowMsg(sMsg, App.Title)

NormalExit:
        On Error Resume Next
        Me.Enabled = True
        Exit Sub
ErrorHandler:
        ErrorProc("cmdExportSIN_Click")
        Resume NormalExit

    End Sub

#End Region

    ''' <summary>
    ''' Writes fgQueryData to a CSV in the application folder, named after cmdSave.Tag, which holds
    ''' the caption of the last report button pressed.
    ''' </summary>
    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click

        Dim sFile As String

        sFile = App.Path & "\" & cmdSave.Tag & ".csv"

        Dim fg As New FitsGrid(Me.fgQueryData)
        fg.SaveToCSV(sFile)


        Call DisplblMsg(Me.lblMsg, "存入檔案:" & sFile)

    End Sub


    Private Sub chkNextLoginPWD_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkNextLoginPWD.CheckedChanged

    End Sub

    ''' <summary>
    ''' Lists this department's purchase-order lines in the date range in fgQueryData, ordered by
    ''' order date and stock number, adding the stock name and a rounded amount to each line.
    ''' </summary>
    Private Sub cmdQueryF_Click(sender As System.Object, e As System.EventArgs) Handles cmdQueryF.Click

        '------------------------------------------
        '叫貨日期排序
        'spoDate 叫貨日期
        '------------------------------------------
        On Error GoTo ErrorHandler

        Dim iDateB As String
        Dim iDateE As String
        Dim oFG As FitsGrid
        Dim Rs As FitsRS
        Dim I As Integer
        Dim oPO As SIN_PO
        Dim RsStk As FitsRS

        iDateB = Me.txtQueryDateB.Text.Trim
        iDateE = Me.txtQueryDateE.Text.Trim
        lblMsg.Text = ""
        lblSumTotal.Text = ""

        Me.cmdSave.Tag = cmdQueryF.Text

        '檢查日期 Enter
        If iDateB = "" Or iDateE = "" Then
            Call DisplblMsg(Me.lblMsg, "查詢起迄日期必需輸入")
            Exit Sub
        End If

        oFG = New FitsGrid(Me.fgQueryData)

        Me.lblQueryDateB.Text = iDateB
        Me.lblQueryDateE.Text = iDateE
        Me.lblQueryTitle.Text = "叫貨日期"

        With oFG
            .Rows = 1
            .Cols = 0
            .FormatString = "^叫貨日期|<物料編號|<物料名稱|>數量|>單價|>金額|<備註"
            .ColNames = "SPODate|STKNo|STKName|qty|Price|amt|Remark"
            For I = 0 To .LastCol
                .FixedColAlign(I) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Next
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone

            goFC.SQL = _
                "select * from sin_po  " _
                & " where SPODate >= " & goFC.QuotDate(iDateB) _
                & "    and SPODate <= " & goFC.QuotDate(iDateE) _
                & "    and DeptNo = " & QuotStr(My.Application.DeptNo) _
                & " order by  SPODate , stkno "

            Rs = goFC.Execute()
            ' Each row is wrapped in SIN_PO so its fields can be read by name, including STKName
            ' and Amt, which are set below.
            Do While Not Rs.EOF
                '叫貨日期	物料編號	物料名稱	數量	單價	金額	備註
                '-----------------------------------------------------
                oPO = New SIN_PO(Rs)
                'Pick Name
                goFC.SQL = "select stkname from stk where stkno =  " & QuotStr(oPO.STKNo)
                RsStk = goFC.Execute()
                If RsStk.EOF Then
                    oPO.Item("STKName") = ""
                Else
                    oPO.Item("STKName") = RsStk.Item("STKName")
                End If

                ' The amount is qty times price rounded half up; 4 × 2.35 = 9.4 gives 9.
                oPO.Item("Amt") = Int(oPO.Qty * oPO.Price + 0.5)

                .AddRow("")
                ' Cells are filled by matching grid column names to SIN_PO fields, so every name
                ' in ColNames must be readable through Item.
                For I = 0 To .LastCol
                    .Item(.LastRow, I) = oPO.Item(.ColumnName(I))
                Next

                Rs.MoveNext()
            Loop

            Me.tabResult.TabVisible = True
            Me.tabPage.SelectedTab = Me.tabResult
            .AutoSize()
        End With

' If an error jumps here, the grid keeps the rows added before the failure.
NormalExit:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdQueryF_Click")
        Resume NormalExit


    End Sub

End Class
