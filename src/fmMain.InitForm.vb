' Main form setup: the constructor runs InitForm, which sets the default date ranges, loads the
' preferred supplier price list, and configures every grid and payment picker. It also shows only
' the starting tab and reads the printer and invoice settings. The price list is loaded into the
' shared fields mSTKList and mSTKDict, and these then fill the order-entry grid. The remaining
' handlers start a new order, copy a radio button's text into the order remark, and route a picked
' date to the text box of whichever date button was clicked.
Imports ADODB

Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

    Dim msVerID As String = "R.210930"
    ''' <summary>
    ''' Default folder; InitForm replaces it with a folder under the program path when InvPost.ini
    ''' supplies InvE_Dir.
    ''' </summary>
    Dim msInvE_Dir As String = "C:\InvE_CALVONIA"
    Dim msInvE_POSID As String = ""
    Dim msInvE_APIPassword As String = ""
    Dim msInvE_QRCodeKey As String = ""

    Public Sub New()
        InitializeComponent()
        ' InitializeComponent must come first because InitForm reads and writes the designer
        ' controls. Field initializers have already run by this point, so mSTKList and mSTKDict
        ' exist.
        InitForm()
    End Sub

    Sub InitForm()
        bmBase.ClearForm(Me)
        Try
            cboStoreType.Items.Clear()
            ' The SIN export button is shown only to department "001".
            If My.Application.DeptNo = "001" Then
                cmdExportSIN.Visible = True
            Else
                cmdExportSIN.Visible = False
            End If
            lblVer.Text = msVerID
            txtLoginPWD.Text = My.Application.LoginPassword
            ' Order queries default to the last 14 days through today; the sale range below
            ' reaches back 45 days.
            Dim ldDate As Date = DateAdd("d", -14, Now)
            txtSPODateB.Text = FormatFS(ldDate, gCalendar)
            txtSPODateE.Text = FormatFS(Now, gCalendar)

            ldDate = DateAdd("d", -45, Now)
            txtSinDateB.Text = FormatFS(ldDate, gCalendar)
            txtSinDateE.Text = txtSPODateE.Text

            txtQueryDateB.Text = Format(New Date(Year(Now), Month(Now), 1), gCalendar)
            ' Adding one month to the 1st of this month and subtracting a day gives the month's
            ' last day, e.g. the 30th for a 30-day month.
            txtQueryDateE.Text = FormatFS(DateAdd("d", -1, DateAdd("M", 1, CVDate(txtQueryDateB.Text))), gCalendar)

            mSPOGrid = New FitsGrid(fgSPO)
            lblMode.Text = gCustName

            ' Keeps best-buy rows that belong to this department or to no department. Sorting by
            ' deptno descending puts a department's own row (e.g. "001") ahead of the shared blank
            ' one, with the newest filedate first.
            goFC.SQL = "select  s.suppno , s.stkno , s.deptno , s.poprice , t.stkname , t.stkdscp , t.unit" _
                & " from supp_po s  left join stk t on s.stkno = t.stkno " _
                & " where ( deptno = '' or deptno = " & QuotStr(My.Application.DeptNo, False) & ")  and bestbuy = 'Y' " _
                & "  and s.stkno <> '' order by s.stkno  , s.deptno desc ,s.filedate desc  "

            Dim rs As FitsRS = goFC.Execute("", 0)
            Do Until rs.EOF
                Dim supp As New SUPP_PO(rs)
                ' This check needs at least two cached items; the dictionary test below still
                ' rejects any other repeat.
                If mSTKList.Count > 1 AndAlso supp.STKNo = mSTKList(mSTKList.Count - 1).STKNo Then
                    '上一筆與此筆重複，極可能為不同部門的物料
                    rs.MoveNext() : Continue Do
                End If

                Try
                    ' Only the first row for each stock number is kept, which by the sort order is
                    ' the department-specific, most recent price. mSTKList keeps query order for
                    ' the grid, and mSTKDict gives lookup by stock number.
                    If Not mSTKDict.ContainsKey(supp.STKNo) Then
                        mSTKList.Add(supp)
                        mSTKDict.Add(supp.STKNo, supp)
                    End If
                Catch ex As Exception
                    WriteErr(ex)
                End Try
                rs.MoveNext()
            Loop

            ' Only the mode tab starts visible; the invoice-settings tab is turned back on after
            ' the Try block.
            tabPage.SelectedTab = tabMode
            For Each page As C1.Win.C1Command.C1DockingTabPage In tabPage.TabPages
                If page IsNot tabMode Then
                    page.TabVisible = False
                End If
            Next

            ' Unchecking a button leaves txtSPORemark as it is.
            optCustOrder.Checked = False : optDeptStock.Checked = False
            With mSPOGrid
                .Rows = 1
                .FormatString = "<物料編號|<物料名稱|<單位|<規格|>單價|>數量|<備註|<叫貨單號|<RNO"
                .ColNames = "STKNo|STKName|Unit|Spec|Price|Qty|Remark|SPONo|RNO"
                ' The first four columns (number, name, unit, spec) are fixed, so keyboard and
                ' mouse editing reaches only price, quantity and remark.
                .FixedCols = 4
                .ExtendLastCol = True
                .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
                .ColHidden("SPONO") = True
                .ColHidden("RNO") = True

                For c As Integer = 0 To .LastCol
                    .FixedColAlign(c) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Next

                ' Adds one order line per cached supplier item, filled by column name and tagged
                ' "Supp_po" in RowData.
                For ln As Integer = 0 To mSTKList.Count - 1
                    .AddRow(mSTKList(ln).STKNo)
                    .Item(.LastRow, "STKName") = mSTKList(ln).STKName
                    .Item(.LastRow, "Unit") = mSTKList(ln).Unit
                    .Item(.LastRow, "Spec") = mSTKList(ln).STKDscp
                    .Item(.LastRow, "Price") = CStr(mSTKList(ln).POPrice)
                    .RowData(.LastRow) = "Supp_po"
                Next

                .AutoSize(0, -1)
            End With

            mSPOItemGrid = New FitsGrid(fgSPOItem)
            With mSPOItemGrid
                .Rows = 1
                .FormatString = "RNO|<物料編號|<物料名稱|<單位|>單價|>數量|<備註|^進貨單號"

                .ColNames = "RNO|STKNo|STKName|Unit|Price|Qty|Remark|SINNo"
                ' Everything up to and including Price is fixed in the order-item grid, which is
                ' also read-only.
                .FixedCols = 5
                .ExtendLastCol = True
                .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
                .ColHidden("RNO") = True

                For c As Integer = 0 To .LastCol
                    .FixedColAlign(c) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Next
                .AutoSize(0, -1)
            End With

            mSPOListGrid = New FitsGrid(fgSPOList)
            ' The order list selects whole rows with no highlight, so a click picks one order.
            With mSPOListGrid
                .Rows = 1
                .FormatString = "^叫貨單號|^叫貨日期|<備註"
                .ColNames = "SPONo|SPODate|Remark"
                .ExtendLastCol = True
                .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
                .Selectionmode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
                .FixedCols = 0
                For c As Integer = 0 To .LastCol
                    .FixedColAlign(c) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Next
                .AutoSize(0, -1)
            End With

            mSaleGrid = New FitsGrid(fgSale)
            With mSaleGrid
                .Rows = 1
                .FormatString = "RNO|<物料編號|<物料名稱|<單位|<規格|>單價|>數量|>金額|>成本|<備註"
                .ColNames = "RNO|STKNo|STKName|Unit|STKDscp|InPrice|InQty|InAmt|Cost|Remark"
                ' The first five columns are fixed, leaving quantity, amount, cost and remark for
                ' editing in the sale grid.
                .FixedCols = 5
                .ExtendLastCol = True
                .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
                .ColHidden("RNO") = True
                For c As Integer = 0 To .LastCol
                    .FixedColAlign(c) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Next
                .AutoSize(0, -1)
            End With


            mSaleListGrid = New FitsGrid(fgSaleList)
            With mSaleListGrid
                .Rows = 1
                .FormatString = "RNO|<銷貨日期|<發票號|<客戶|<客戶編號"
                .ColNames = "RNO|SinDate|InvNO|CustName|CustNo"
                .ExtendLastCol = True
                .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
                .ColHidden("RNO") = True
                .ColHidden("CustNo") = True
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
                For c As Integer = 0 To .LastCol
                    .FixedColAlign(c) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Next
                .AutoSize(0, -1)
            End With

            mSaleItemGrid = New FitsGrid(fgSaleItem)
            With mSaleItemGrid
                .Rows = 1
                .FormatString = "RNO|<物料編號|<物料名稱|<單位|<規格|>單價|>數量|>金額|<備註"

                .ColNames = "RNO|STKNo|STKName|Unit|STKDscp|InPrice|InQty|InAmt|Remark"
                .ExtendLastCol = True
                .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
                .ColHidden("RNO") = True
                For c As Integer = 0 To .LastCol
                    .FixedColAlign(c) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Next
                .AutoSize(0, -1)
            End With


            mRecvIGrid = New FitsGrid(fgRecvI)
            With mRecvIGrid
                .Rows = 1
                .FormatString = "^銷貨日期|>應收金額|<客戶|銷貨單號"
                .ColNames = "IouDate|IouAmt|CustName|iouNo"
                .ExtendLastCol = True
                .ColHidden("iouNo") = True
                .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
                .Selectionmode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
                .FixedCols = 0
                For c As Integer = 0 To .LastCol
                    .FixedColAlign(c) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Next
                .AutoSize(0, -1)
            End With
            mRecvOGrid = New FitsGrid(fgRecvO)
            With mRecvOGrid
                .Rows = 1
                .FormatString = "^付款日期|^付款方式|>付款金額|<備註|RNo"
                .ColNames = "RecvDate|PayModeDscp|RecvAmt|Remark|RNo"
                .ExtendLastCol = True
                .ColHidden("rno") = True
                .Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
                .Selectionmode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
                .FixedCols = 0
                For c As Integer = 0 To .LastCol
                    .FixedColAlign(c) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Next
                .AutoSize(0, -1)
            End With


            ' This wrapper is not stored in a field; only the settings it applies are left behind.
            With New FitsGrid(fgCust)
                .Cols = 2
                .FormatString = "客戶編號|客戶名稱"
                .ColNames = "CustNo|CustName"
                .Rows = 1
                .ExtendLastCol = True
                .ColHidden("CustNo") = True
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
                .FixedColAlign(0) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .FixedColAlign(1) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .AutoSize(0, -1)
            End With

            With New FitsGrid(fgSale_S)
                ' Cols is set before FormatString so that the five headers and names line up.
                .Cols = 5
                .Rows = 1
                .FormatString = "<rno|<物料編號|<物料名稱|^最近銷貨日|^順序"
                .ColNames = "RNO|STKNo|STKName|BuyDate|Remark"
                .ExtendLastCol = True
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
                .FixedCols = 4
                For c As Integer = 0 To .LastCol
                    .FixedColAlign(c) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Next

                .ColHidden("RNO") = True
                .AutoSize(0, -1)
            End With
            optDeptStock.Text = gCustName & "庫存"

            '收款方式
            goFC.SQL = "select dscp from xxcode where codetype = 'PayType' order by code "
            rs = goFC.Execute("", 0)
            cboPayType.Items.Clear()
            cboPayType.DropDownStyle = ComboBoxStyle.DropDownList
            Do Until rs.EOF
                ' Appending an empty string turns the field into a string, and the Trim test then
                ' leaves out blank descriptions.
                Dim s As String = rs("Dscp") & ""
                If s.Trim <> "" Then
                    cboPayType.Items.Add(s)
                End If
                rs.MoveNext()
            Loop
            plPayMode1.Visible = False : plPayMode2.Visible = False
            ' The second pay-mode panel is moved onto the first one's position, so both panels
            ' occupy the same spot.
            plPayMode2.Left = plPayMode1.Left : plPayMode2.Top = plPayMode1.Top

            goFC.SQL = "select code , dscp from xxcode where codetype = 'PayMode' order by code "
            rs = goFC.Execute("", 0)
            cboPayMode.DropDownStyle = ComboBoxStyle.DropDownList
            Dim CodeList As New List(Of xxCODE)
            Do Until rs.EOF
                CodeList.Add(New xxCODE(rs))
                rs.MoveNext()
            Loop
            ' The combo box is bound to the code list; it shows Dscp and returns Code as
            ' SelectedValue.
            cboPayMode.DataSource = CodeList
            cboPayMode.DisplayMember = "Dscp"
            cboPayMode.ValueMember = "Code"
        Catch ex As Exception
            WriteErr(ex)
        End Try
        ' This runs after the Try block, so the invoice-settings tab is shown even if loading above
        ' failed.
        tabInvSetting.TabVisible = True

        ' Printer type and port come from the user's registry settings under AlviRel\IP and are
        ' empty until saved.
        txtInvPrintType.Text = GetSetting("AlviRel", "IP", "InvPrintType")
        txtInvPrintPort.Text = GetSetting("AlviRel", "IP", "InvPrintPort")
        ' Each invoice parameter is read from the PARAM section of InvPost.ini in the program
        ' folder.
        msInvE_BNo = getIni(App.Path & "\InvPost.ini", "PARAM", "BNo")
        msInvE_POSID = getIni(App.Path & "\InvPost.ini", "PARAM", "POSID")
        ' InvE_Dir is taken relative to the program folder; without it the coded folder stays.
        Dim sInvE_Dir As String = getIni(App.Path & "\InvPost.ini", "PARAM", "InvE_Dir")
        ' Path.Combine returns sInvE_Dir unchanged when it is an absolute path, so the ini file
        ' may also give a full folder.
        If sInvE_Dir <> "" Then msInvE_Dir = IO.Path.Combine(App.Path, sInvE_Dir)
    End Sub


    ''' <summary>
    ''' Supplier items in query order, used to fill the order grid.
    ''' </summary>
    Dim mSTKList As New List(Of SUPP_PO)
    ''' <summary>
    ''' The same items keyed by stock number; it prevents duplicates in mSTKList.
    ''' </summary>
    Dim mSTKDict As New Dictionary(Of String, SUPP_PO)
    Dim mEditSaleItems As New List(Of SALE)
    ''' <summary>
    ''' The item picker form is created once, along with this form.
    ''' </summary>
    Dim mSelectSTK As New fmPickSTK
    Dim mEditRecvItems As New List(Of RECV_O)

    Private Sub cmdAddSPO_Click(sender As System.Object, e As System.EventArgs) Handles cmdAddSPO.Click
        Try
            ' A new order starts dated today with an empty remark. Its number labels are hidden
            ' because it has no number yet, and the date stays editable.
            txtSPODate.Text = FormatFS(Now, gCalendar) : txtSPORemark.Text = ""
            lblSPONo.Visible = False : lblSPONoTitle.Visible = False
            cmdSPODate.Enabled = True : txtSPODate.Enabled = True
            ' The item grid is cut back to its header row before CopySPO(False) runs.
            mSPOItemGrid.Rows = 1
            ' Any exception from these steps is caught and dropped with no message.
            CopySPO(False)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Both radio buttons share this handler.
    ''' </summary>
    Private Sub optDeptStock_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optDeptStock.CheckedChanged, optCustOrder.CheckedChanged
        ' The remark takes a button's text only when that button becomes checked.
        If TryCast(sender, RadioButton).Checked Then txtSPORemark.Text = TryCast(sender, RadioButton).Text
    End Sub

    ''' <summary>
    ''' One handler serves four date buttons; sender decides which text box receives the picked
    ''' date.
    ''' </summary>
    Private Sub cmdSPODate_Click(sender As System.Object, e As System.EventArgs) Handles cmdSPODate.Click, cmdSaleDate.Click, cmdRecvDate.Click, cmdNoteDate.Click
        ' The message is cleared even when the picker is cancelled.
        lblMsg.Text = ""
        ' The picker opens on today's date; if it returns False, every date box keeps its value.
        If Not frmDate.PickDate(FormatFS(Now, "yyyy/MM/dd"), "") Then
            Exit Sub
        End If
        Dim lsDate As String = frmDate.DatePicked
        If sender Is cmdSPODate Then
            txtSPODate.Text = lsDate
        End If
        If sender Is cmdSaleDate Then
            txtSINDate.Text = lsDate
        End If
        If sender Is cmdRecvDate Then
            txtRecvDate.Text = lsDate
        End If
        If sender Is cmdNoteDate Then
            txtNoteDate.Text = lsDate
        End If
    End Sub
End Class
