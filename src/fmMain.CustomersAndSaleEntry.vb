' Keeps the main form's customer tab and sale-slip tabs working. A customer is validated and
' saved, a linked custdata row on the cntRMT connection is pointed at the customer number, and a
' changed short name is rewritten in deptcust, recv_o and recv_i for the current department.
' Shared keyboard handlers select text on entry, drop typed Enter, and offer Enter, F3 and F5
' customer lookups before passing every key to KeyMove. Sale slips live in mEditSaleH and
' mEditSaleItems: the display methods fill panel controls and grids by matching control names to
' field names. The item add and delete handlers keep grid row r paired with item r-1, and each
' change recomputes the total through CalcSaleTotalAmt.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the required fields and rejects a short name or customer number held by another cust
    ''' row. It then copies the tab's controls into mEditCust and saves it, and only after a
    ''' successful save updates the store link and renames references. The form is disabled from
    ''' just before the control copy and re-enabled at ErrorExit, on both the normal and the error
    ''' path.
    ''' </summary>
    Private Sub cmdSaveCust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveCust.Click
        On Error GoTo ErrorHnd

        ' Cleared first so a message from an earlier attempt does not linger when this one stops
        ' at a check.
        lblMsg.Text = ""

        Dim rs As FitsRS, sMsg As String = ""
        '檢查資料是否填寫完成
        If txtCustName.Text.Trim = "" Then
            lblMsg.Text = "客戶名稱一定要輸入"
            Exit Sub
        End If

        ' A missing name is reported in lblMsg, but a missing short name or number goes to the
        ' modal frmMsg box; either way nothing is written.
        If txtCustSName.Text.Trim = "" Then
            sMsg = "客戶簡稱一定要輸入"
            frmMsg.ShowMsg(sMsg, App.Title, False)
            Exit Sub
        End If

        If txtCustNo.Text.Trim = "" Then
            sMsg = "客戶編號一定要輸入"
            frmMsg.ShowMsg(sMsg, App.Title, False)
            Exit Sub
        End If

        ' For a customer already saved (RNo not 0) its own row is excluded with rno <>, so saving
        ' unchanged values passes. For a new customer (RNo 0) any matching row blocks the save.
        goFC.SQL = "select rno from cust where custsname = " & QuotStr(txtCustSName.Text, False)
        If mEditCust.RNo <> 0 Then goFC.SQL &= " and rno <> " & mEditCust.RNo
        rs = goFC.Execute("", 0)
        If Not rs.EOF Then
            lblMsg.Text = "客戶簡稱不可重複"
            Exit Sub
        End If

        ' Same exclusion rule as the short-name check, applied to the customer number.
        goFC.SQL = "select rno from cust where custno = " & QuotStr(txtCustNo.Text, False)
        If mEditCust.RNo <> 0 Then goFC.SQL &= " and rno <> " & mEditCust.RNo
        rs = goFC.Execute("", 0)
        If Not rs.EOF Then
            lblMsg.Text = "客戶編號已存在,請另行編號"
            Exit Sub
        End If


        ' Disabled here, after all the early exits, so the DoEvents calls below cannot let the
        ' user start another save while this one runs.
        Me.Enabled = False


        Dim bNameChanged As Boolean = False, sOldCustSName As String = ""

        ' The old short name must be taken here. The loop below overwrites mEditCust from the
        ' controls. A new customer has no old short name, so nothing is renamed.
        If mEditCust.CustSName <> "" AndAlso mEditCust.CustSName <> txtCustSName.Text.Trim Then
            ' Read before the copy loop, which replaces mEditCust.CustSName with the text box
            ' value.
            sOldCustSName = mEditCust.CustSName
            bNameChanged = True
        End If

        Dim ctl As Control
        ' Each control whose name starts with txt, lbl or cbo writes its Text into the mEditCust
        ' field named by the rest of the name, e.g. txtCustSName sets CustSName. A control added
        ' to tabCust with one of these prefixes must therefore match a field name mEditCust
        ' accepts.
        For Each ctl In tabCust.Controls
            Select Case LeftFS(ctl.Name, 3)
                Case "txt", "lbl", "cbo"
                    '更新編輯客戶的值
                    mEditCust(Mid(ctl.Name, 4)) = ctl.Text
            End Select
        Next

        '存檔成功

        '2012.08.28
        '在客戶明細新增客戶條碼儲存地點的設定

        If Not mEditCust.Save(goFC) Then
            ' On failure the store link and the renames are skipped, but txtCustNo is still
            ' refreshed from mEditCust below.
            bmBase.DisplblMsg(lblMsg, "客戶資料存檔失敗", 0)
        Else
            bmBase.DisplblMsg(lblMsg, "客戶資料存檔成功", 0)

            Dim sStoreType As String, sStoreName As String
            Dim rsx As FitsRS
            Dim iRNo As Integer

            ' The custdata link is touched only when a store name is chosen; a blank store name
            ' leaves all custdata rows as they were.
            If cboStoreName.Text <> "" Then

                sStoreType = cboStoreType.Text
                sStoreName = cboStoreName.Text

                ' The row is found by store type (corpname) and store name (custname). When none
                ' exists one is inserted carrying this customer number; otherwise the existing row
                ' is repointed, replacing whatever number it held.
                cntRMT.SQL = "select rno , custno from custdata where corpname = " + QuotStr(sStoreType, False) + " and custname =  " + QuotStr(sStoreName, False)
                rsx = cntRMT.Execute("", 0)
                If rsx.EOF Then
                    rsx.Close()
                    cntRMT.SQL = "insert into custdata ( corpname , custname ,custno , filedate) values ( " + QuotStr(cboStoreType.Text, False) + "," + QuotStr(cboStoreName.Text, False) + "," + QuotStr(mEditCust.CustNo, False) + "," + cntRMT.GetDateString + ")"
                    cntRMT.Execute("", 0)

                Else
                    iRNo = Convert.ToInt32(ValFS(rsx("rno") + ""))

                    cntRMT.SQL = "update custdata set custno = " + QuotStr(mEditCust.CustNo, False) + " where rno = " & iRNo
                    cntRMT.Execute("", 0)
                End If
                ' The pair as loaded (the Tags) no longer names the customer when another store is saved.
                If cboStoreName.Tag & "" <> "" AndAlso (cboStoreType.Tag <> sStoreType OrElse cboStoreName.Tag <> sStoreName) Then
                    ' The Tags hold the pair last loaded or saved. When a different pair is saved
                    ' now, the old row is blanked only if it still carries this customer's number,
                    ' so a row already taken by another customer is left alone. Example: Tags A/X,
                    ' saving A/Y, so A/Y gets the number and A/X is cleared.
                    cntRMT.ExecuteParam("update custdata set custno = '' where corpname = ? and custname = ? and custno = ?", cboStoreType.Tag & "", cboStoreName.Tag & "", mEditCust.CustNo)
                End If
                ' Stores the pair just written so the next save compares against it.
                cboStoreType.Tag = sStoreType
                cboStoreName.Tag = sStoreName
            End If

            ' The short name is held by value in deptcust, recv_o and recv_i. Rows of this
            ' department carrying the old name are rewritten to the new one, while other
            ' departments' rows keep the old name.
            If bNameChanged Then
                goFC.SQL = " update  deptcust set custname = " & QuotStr(mEditCust.CustSName, False) & _
                            " where deptno = " & QuotStr(My.Application.DeptNo, False) & _
                            "      and custname = " & QuotStr(sOldCustSName, False)
                goFC.Execute("", 0)
                ' Lets the window repaint between the three updates; the disabled form does not
                ' act on clicks meanwhile.
                DoEvents()

                goFC.SQL = " update  recv_o set custname = " & QuotStr(mEditCust.CustSName, False) & _
                            " where deptno = " & QuotStr(My.Application.DeptNo, False) & _
                            "      and custname = " & QuotStr(sOldCustSName, False)
                goFC.Execute("", 0)
                DoEvents()

                goFC.SQL = " update  recv_i set custname = " & QuotStr(mEditCust.CustSName, False) & _
                            " where deptno = " & QuotStr(My.Application.DeptNo, False) & _
                            "      and custname = " & QuotStr(sOldCustSName, False)
                goFC.Execute("", 0)
                DoEvents()
            End If
        End If

        ' Shows the number as stored in mEditCust, which is the value the store link used.
        txtCustNo.Text = mEditCust.CustNo
' Reached after success, after an early return from nothing (all early exits precede the disable),
' and after ErrorProc. On Error Resume Next stops a failure here from re-entering the handler.
ErrorExit:
        On Error Resume Next
        Me.Enabled = True
        Exit Sub
ErrorHnd:
        ErrorProc("ProcessName")
        Resume ErrorExit
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds an 8-character number from three parts: two digits from NoStrokes of the name, the
    ''' last two characters of DeptNo, and a four-digit sequence. Example: NoStrokes gives 7 and
    ''' DeptNo ends in "03", so the prefix is "0703". If the highest 8-character match is
    ''' "07030012", the first candidate is "07030013".
    ''' </summary>
    Private Function GetCustNo(ByVal psCustName) As String
        Dim sCustNo As String = Format(NoStrokes(psCustName), "00") & RightFS(My.Application.DeptNo, 2)

        goFC.SQL = " select max( custno ) as maxCustNo from cust " & _
                    " where len(custno ) = 8 and custno like " & QuotStr(sCustNo & "%", False)
        Dim sMaxCustNo As String = ""

        Dim rs As FitsRS = goFC.Execute("", 0)
        ' With no matching row the value reads as blank, and the sequence starts at 1.
        sMaxCustNo = rs("maxCustNo") + ""

        Dim iSeq As Integer = 1
        If sMaxCustNo <> "" Then
            iSeq = Convert.ToInt32(ValFS(RightFS(sMaxCustNo, 4)) + 1)
        End If

        ' Probes each candidate and steps the sequence until no cust row has that number.
        Do While True
            GetCustNo = sCustNo & FormatFS(iSeq, "0000")

            goFC.SQL = "select rno from cust where custno = " & QuotStr(GetCustNo, False)
            rs = goFC.Execute("", 0)
            If rs.EOF Then Exit Do
            iSeq += 1
        Loop
    End Function
    ''' <summary>
    ''' Returns 0 for an empty string. Otherwise it takes Asc of the first character and maps it
    ''' through the fixed range table below to a value from 1 to 48, or to 99 when no case matches.
    ''' Asc gives the code in the system ANSI code page, so the result depends on that page.
    ''' </summary>
    Private Function NoStrokes(ByVal Tstr As String) As Long
        Dim Tasc As Integer, Cmpno As Long
        Cmpno = 0
        ' Leaving here returns the default 0, which GetCustNo formats as prefix "00".
        If Tstr = "" Then Exit Function
        Tasc = Asc(LeftFS(Tstr, 1))
        ' Select Case uses the first case that matches, so a code listed in two cases gets the
        ' earlier value.
        Select Case Tasc
            Case -23488, -23487
                Cmpno = 1
            Case -23486 To -23476, -14016 To -14012
                Cmpno = 2
            Case -23485 To -23426, -14011 To -14004
                Cmpno = 3
            Case -23391 To -23299, -14003 To -13982
                Cmpno = 4
            Case -23298 To -23073, -13981 To -13954, -13919 To -13910
                Cmpno = 5
            Case -23072 To -22807, -13909 To -13735
                Cmpno = 6
            Case -22806 To -22334, -13734 To -13392, -23968
                Cmpno = 7
            Case -22333 To -21692, -13391 To -12836
                Cmpno = 8
            Case -21691 To -21061, -12835 To -12089, -23975, -1574
                Cmpno = 9
            Case -21060 To -20307, -12088 To -11190, -23974
                Cmpno = 10
            Case -20306 To -19518, -11189 To -10160, -23972, -23973
                Cmpno = 11
            Case -19517 To -18750, -10159 To -9040, -23971, -1573
                Cmpno = 12
            Case -18749 To -18005, -9039 To -7953, -1576, -1578
                Cmpno = 13
            Case -18004 To -17420, -7952 To -6939, -23969, -23967
                Cmpno = 14
            Case -17419 To -16730, -6938 To -5901, -1572, -1577
                Cmpno = 15
            Case -16729 To -16268, -5900 To -4936, -23970, -1575
                Cmpno = 16
            Case -16267 To -15794, -4935 To -4170
                Cmpno = 17
            Case -15793 To -15522, -4169 To -3601
                Cmpno = 18
            Case -15521 To -15274, -3600 To -3076
                Cmpno = 19
            Case -15273 To -15146, -3075 To -2625
                Cmpno = 20
            Case -15145 To -14998, -2624 To -2347
                Cmpno = 21
            Case -14997 To -14905, -2346 To -2097
                Cmpno = 22
            Case -14904 To -14864, -2096 To -1884
                Cmpno = 23
            Case -14863 To -14764, -1883 To -1811
                Cmpno = 24
            Case -14763 To -14746, -1810 To -1686
                Cmpno = 25
            Case -14745 To -14741, -1685 To -1631, -1595, -1596
                Cmpno = 26
            Case -14740 To -14731, -1630 To -1607
                Cmpno = 27
            Case -14730 To -14728, -1606 To -1597
                Cmpno = 28
            Case -14727 To -14724, -1593 To -1589
                Cmpno = 29
            Case -14723, -1588 To -1585
                Cmpno = 30
            Case -1584
                Cmpno = 31
            Case -14722, -1583
                Cmpno = 32
            Case -1582
                Cmpno = 33
            Case -1581
                Cmpno = 35
            Case -1580, -1594
                Cmpno = 36
            Case -1579
                Cmpno = 48
            ' Every case lists negative codes, so any non-negative code, such as an ASCII letter
            ' or digit, lands here.
            Case Else
                Cmpno = 99
        End Select
        NoStrokes = Cmpno
    End Function

    Private Sub txtCustName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSPODateE.Enter, txtSPODateB.Enter, txtSPODate.Enter, txtCustName.Enter, txtRemark2.Enter, txtRemark1.Enter, txtCustMark.Enter, txtBillAddr2.Enter, txtBillAddr1.Enter, txtEMail.Enter, txtDept.Enter, txtZip.Enter, txtBNo2.Enter, txtBNo1.Enter, txtFAX.Enter, txtTel.Enter, txtCustSName.Enter, txtRemark.Enter, txtInvNo.Enter, txtSuppName.Enter, txtSINDate.Enter, txtSlipTypeDscp.Enter, txtPayType.Enter, txtSinDateE.Enter, txtSinDateB.Enter, txtRecvDate.Enter, txtRecvAmt.Enter, txtBankNo.Enter, txtBankRmk.Enter, txtNoteNo.Enter, txtNoteDate.Enter, txtRecvRemark.Enter, txtQueryDateE.Enter, txtQueryDateB.Enter
        ' Selecting the whole text on entry means typing replaces the old value instead of
        ' appending to it.
        TryCast(sender, TextBox).SelectAll()
    End Sub

    Private Sub cboPayMode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPayMode.Enter

    End Sub

    ''' <summary>
    ''' Up and Down in cboPayType and cboPayMode return before KeyMove so the combo can change its
    ''' item. Enter in txtCustSName runs a short-name search, and F5 or F3 in txtSuppName picks a
    ''' customer. Every other path ends at KeyMove.
    ''' </summary>
    Private Sub txtCustName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSPODateE.KeyDown, txtSPODateB.KeyDown, txtSPODate.KeyDown, txtCustName.KeyDown, txtRemark2.KeyDown, txtRemark1.KeyDown, txtCustMark.KeyDown, txtBillAddr2.KeyDown, txtBillAddr1.KeyDown, txtEMail.KeyDown, txtDept.KeyDown, cboPayType.KeyDown, txtZip.KeyDown, txtBNo2.KeyDown, txtBNo1.KeyDown, txtFAX.KeyDown, txtTel.KeyDown, txtCustSName.KeyDown, txtRemark.KeyDown, txtInvNo.KeyDown, txtSuppName.KeyDown, txtSINDate.KeyDown, txtSlipTypeDscp.KeyDown, txtPayType.KeyDown, txtSinDateE.KeyDown, txtSinDateB.KeyDown, txtRecvDate.KeyDown, cboPayMode.KeyDown, txtRecvAmt.KeyDown, txtBankNo.KeyDown, txtBankRmk.KeyDown, txtNoteNo.KeyDown, txtNoteDate.KeyDown, txtRecvRemark.KeyDown, txtQueryDateE.KeyDown, txtQueryDateB.KeyDown, txtCustNo.KeyDown
        If (sender Is cboPayType Or sender Is cboPayMode) AndAlso (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down) Then
            Exit Sub
        End If

        If sender Is txtCustSName Then
            If e.KeyCode = Keys.Enter AndAlso txtCustSName.Text.Trim <> "" Then
                ' The text is wrapped in % so it matches anywhere in the short name. Hits are
                ' listed by number in frmSelect with three columns.
                goFC.SQL = "select custno , custsname ,custname from cust where custsname like " & QuotStr("%" & txtCustSName.Text.Trim & "%", False) & " order by custno "
                Dim rs As FitsRS = goFC.Execute("", 0)

                If Not rs.EOF Then
                    Dim sSelectedCust As String = ""
                    Dim o As New frmSelect
                    o.ShowSelect(sSelectedCust, rs, "客戶編號|客戶簡稱|客戶名稱", "", "")
                End If
            End If
        End If

        If sender Is txtSuppName Then
            If e.KeyCode = Keys.F5 Then
                '送單
                Dim sCustNo As String = ""

                ' F5 collects the distinct supplier numbers in this department's sale_h rows, with
                ' names from GetCustSName. A single result is taken without a dialog, and several
                ' go to fmCombo.
                goFC.SQL = "select distinct suppno  from sale_h where deptno = " & QuotStr(My.Application.DeptNo, False) & " order by suppno "
                Dim rs As FitsRS = goFC.Execute("", 0)

                Dim CustList As New KeyPairList, sSuppName As String, sSuppNo As String
                Do While Not rs.EOF
                    sSuppNo = rs("suppno") + ""
                    sSuppName = GetCustSName(sSuppNo)
                    CustList.Add(sSuppNo, sSuppName)
                    rs.MoveNext()
                Loop

                If CustList.Count > 0 Then
                    If CustList.Count = 1 Then
                        ' Text gets the short name and Tag the number, the same split
                        ' DispSaleForEdit uses for txtSuppName.
                        txtSuppName.Text = CustList(0).Value
                        txtSuppName.Tag = CustList(0).Key

                        '2012.05.04
                        '設定預設付款方式
                        GetDefPayType()

                    Else
                        ' SelectItem returns the chosen key through sCustNo and exposes the
                        ' display text as SelectedValue. A cancel leaves txtSuppName unchanged.
                        If (fmCombo.SelectItem(sCustNo, CustList, "選擇客戶")) Then
                            txtSuppName.Text = fmCombo.SelectedValue
                            txtSuppName.Tag = sCustNo

                            '2012.05.04
                            '設定預設付款方式
                            GetDefPayType()

                        End If
                    End If
                End If
            ElseIf e.KeyCode = Keys.F3 Then
                '常用客戶
                Dim sCustNo As String = ""

                ' F3 lists the deptcust rows of this department.
                Dim rs As FitsRS = goFC.RunCommand(goFC.NewCommand("select custno , custname from deptcust where deptno = ? order by custno ", My.Application.DeptNo))
                ' F3 uses a parameterised command on DeptNo, and does nothing when the department
                ' has no deptcust rows.
                If Not rs.EOF Then

                    If (fmCombo.SelectItem(sCustNo, rs, "常用客戶選單")) Then
                        txtSuppName.Text = fmCombo.SelectedValue
                        txtSuppName.Tag = sCustNo

                        '2012.05.04
                        '設定預設付款方式
                        GetDefPayType()

                    End If
                End If
            End If
        End If

        ' Reached by every key that did not return early, including after the lookups above.
        KeyMove(e.KeyCode)
    End Sub

    Private Sub txtCustName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSPODateE.KeyPress, txtSPODateB.KeyPress, txtSPODate.KeyPress, txtCustName.KeyPress, txtRemark2.KeyPress, txtRemark1.KeyPress, txtCustMark.KeyPress, txtBillAddr2.KeyPress, txtBillAddr1.KeyPress, txtEMail.KeyPress, txtDept.KeyPress, cboPayType.KeyPress, txtZip.KeyPress, txtBNo2.KeyPress, txtBNo1.KeyPress, txtFAX.KeyPress, txtTel.KeyPress, txtCustSName.KeyPress, txtRemark.KeyPress, txtInvNo.KeyPress, txtSuppName.KeyPress, txtSINDate.KeyPress, txtSlipTypeDscp.KeyPress, txtPayType.KeyPress, txtSinDateE.KeyPress, txtSinDateB.KeyPress, txtRecvDate.KeyPress, cboPayMode.KeyPress, txtRecvAmt.KeyPress, txtBankNo.KeyPress, txtBankRmk.KeyPress, txtNoteNo.KeyPress, txtNoteDate.KeyPress, txtRecvRemark.KeyPress, txtQueryDateE.KeyPress, txtQueryDateB.KeyPress, txtCustNo.KeyPress
        ' Enter is blanked in KeyPress so the text box does not take it as typed input; moving on
        ' is handled by KeyMove in KeyDown.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.KeyChar = ControlChars.NullChar
        End If
    End Sub

    ''' <summary>
    ''' Read-only view of the slip. It clears every lbl control in plSaleQuery and the item grid.
    ''' When a slip is loaded, it fills each label from the field named by the control name minus
    ''' "lbl" and its last character, so lblSuppNameQ reads SuppName.
    ''' </summary>
    Private Sub DispSaleForQuery()
        Dim ctl As Control

        For Each ctl In plSaleQuery.Controls
            If LeftFS(ctl.Name, 3) = "lbl" Then
                ctl.Text = ""
                ctl.Tag = ""
            End If
        Next

        ' Keeps only the first row, which the item rows are added after.
        mSaleItemGrid.Rows = 1

        ' With no slip loaded, the cleared view is what remains on screen.
        If mEditSaleH Is Nothing Then Exit Sub

        For Each ctl In plSaleQuery.Controls
            If LeftFS(ctl.Name, 3) = "lbl" Then

                Dim sFName As String = Mid(ctl.Name, 4)
                ' Drops the trailing character so query labels map to the same fields as the edit
                ' panel's controls.
                sFName = LeftFS(sFName, sFName.Length - 1)
                ctl.Text = mEditSaleH(sFName)

            End If
        Next

        ' The Tags keep the supplier and slip-type codes behind the displayed descriptions.
        lblSuppNameQ.Tag = mEditSaleH.SuppNO
        lblSlipTypeDscpQ.Tag = mEditSaleH.SlipType

        Dim i As Integer, j As Integer
        Dim sCol As String
        'New grid
        For i = 0 To mEditSaleItems.Count - 1
            mSaleItemGrid.AddRow("")
            For j = 0 To mSaleItemGrid.LastCol
                sCol = mSaleItemGrid.ColumnName(j)
                Select Case sCol.ToLower
                    Case "inprice", "inamt"
                        mSaleItemGrid(mSaleItemGrid.LastRow, sCol) = FormatFS(mEditSaleItems(i)(sCol), gAmtFmt)
                    Case Else
                        mSaleItemGrid(mSaleItemGrid.LastRow, sCol) = mEditSaleItems(i)(sCol)
                End Select
            Next
        Next
        mSaleItemGrid.AutoSize(0, -1)

        ' Only the value "Y" counts as paid; any other value, blank included, leaves the box
        ' unchecked.
        If mEditSaleH.Paid = "Y" Then
            chkPaid.Checked = True
        Else
            chkPaid.Checked = False
        End If
        chkNoCostQ.Checked = mEditSaleH.NoCost

        lblTotalAmtQ.Text = Format(CalcSaleTotalAmt(), gAmtFmt)
    End Sub

    ''' <summary>
    ''' Works like DispSaleForQuery but covers both txt and lbl controls of plSale and uses the
    ''' whole remainder of the name as the field, e.g. txtSINDate reads SINDate. It fills mSaleGrid
    ''' and shows the save button.
    ''' </summary>
    Private Sub DispSaleForEdit()
        Dim ctl As Control

        For Each ctl In plSale.Controls
            If LeftFS(ctl.Name, 3) = "lbl" OrElse LeftFS(ctl.Name, 3) = "txt" Then
                ctl.Text = ""
                ctl.Tag = ""
            End If
        Next

        mSaleGrid.Rows = 1

        If mEditSaleH Is Nothing Then Exit Sub

        For Each ctl In plSale.Controls
            If LeftFS(ctl.Name, 3) = "lbl" OrElse LeftFS(ctl.Name, 3) = "txt" Then
                Dim sFName As String = Mid(ctl.Name, 4)
                ctl.Text = mEditSaleH(sFName)

            End If
        Next

        txtSuppName.Tag = mEditSaleH.SuppNO
        txtSlipTypeDscp.Tag = mEditSaleH.SlipType

        Dim i As Integer, j As Integer
        Dim sCol As String
        'New grid
        For i = 0 To mEditSaleItems.Count - 1
            mSaleGrid.AddRow("")
            For j = 0 To mSaleGrid.LastCol
                sCol = mSaleGrid.ColumnName(j)
                Select Case sCol.ToLower
                    Case "inprice", "inamt"
                        mSaleGrid(mSaleGrid.LastRow, sCol) = FormatFS(mEditSaleItems(i)(sCol), gAmtFmt)
                    Case Else
                        mSaleGrid(mSaleGrid.LastRow, sCol) = mEditSaleItems(i)(sCol)
                End Select
            Next
        Next
        mSaleGrid.AutoSize(0, -1)
        chkNoCost.Checked = mEditSaleH.NoCost
        cmdSaveSale.Visible = True
        lblTotalAmt.Text = Format(CalcSaleTotalAmt(), gAmtFmt)
    End Sub

    '新增銷貨單
    Private Sub cmdAddSale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSale.Click
        ' Starts a slip with type A and its description from the code table, tax rate 0.05 and no
        ' items.
        mEditSaleH = New SALE_H
        mEditSaleH.SlipType = "A"
        mEditSaleH.SlipTypeDscp = goFC.CodeDscp("SlipType", "A")
        mEditSaleH.TaxRate = "0.05"
        mEditSaleItems.Clear()

        ' Must run before the date is written, because it clears every txt control in plSale and
        ' then refills them from the new, empty slip.
        DispSaleForEdit()
        '入帳日期
        txtSINDate.Text = FormatFS(Now(), gCalendar)

        cmdSaveSale.Visible = True
        tabSale.TabVisible = True
        tabSale.Text = "新增銷貨單"
        tabPage.SelectedTab = tabSale
    End Sub

    Private Sub cmdCust_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectCust.Click, cmdCust.Click, cmdPickCust.Click
        ' One picker serves three buttons, and the sender decides which text box gets the
        ' customer. A cancel clears all three boxes, not only the one for the clicked button.
        Dim o As New fmQueryCust
        Dim oSelectCust As CUST = Nothing

        If Not o.PickCust(oSelectCust) Then
            txtSuppName.Text = ""
            txtSuppName.Tag = ""
            txtSelectedCust.Text = ""
            txtSelectedCust.Tag = ""
            txtCustNameP.Text = ""
            txtCustNameP.Tag = ""

        Else
            If sender Is cmdCust Then
                txtSuppName.Text = oSelectCust.CustSName
                txtSuppName.Tag = oSelectCust.CustNo

                '2012.05.04
                '設定客戶預設的付款方式
                GetDefPayType()

            ElseIf sender Is cmdSelectCust Then
                txtSelectedCust.Text = oSelectCust.CustSName
                txtSelectedCust.Tag = oSelectCust.CustNo

            ElseIf sender Is cmdPickCust Then
                txtCustNameP.Text = oSelectCust.CustName
                txtCustNameP.Tag = oSelectCust.CustNo

                ' Called only after txtCustNameP.Tag holds the picked number.
                GetSale_S()

            End If

        End If
    End Sub


    ''' <summary>
    ''' Lists the xxCode rows of type SlipType. An empty list clears the current choice and reports
    ''' it, while a cancel keeps the current choice. Text gets the description and Tag the code.
    ''' </summary>
    Private Sub cmdSlipType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSlipType.Click
        lblMsg.Text = ""

        goFC.SQL = " Select Code,Dscp from xxCode  " & _
                   " Where CodeType = 'SlipType' order by code "

        Dim rsTemp As FitsRS = goFC.Execute("", 0)
        If rsTemp.EOF Then
            lblMsg.Text = "未建立單據類別"
            txtSlipTypeDscp.Text = ""
            txtSlipTypeDscp.Tag = ""
            Exit Sub
        End If

        Dim sSlipType As String = ""
        If Not fmCombo.SelectItem(sSlipType, rsTemp, "請選擇一個單據類別") Then Exit Sub

        txtSlipTypeDscp.Text = fmCombo.SelectedValue
        txtSlipTypeDscp.Tag = sSlipType
    End Sub

    ''' <summary>
    ''' Same lookup for PayType, but only the description is kept, in txtPayType.Text.
    ''' </summary>
    Private Sub cmdPayType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPayType.Click
        lblMsg.Text = ""

        goFC.SQL = " Select Code,Dscp from xxCode  " & _
                   " Where CodeType = 'PayType' order by code "

        Dim rsTemp As FitsRS = goFC.Execute("", 0)
        If rsTemp.EOF Then
            lblMsg.Text = "未建立付款別"
            txtPayType.Text = ""
            Exit Sub
        End If

        Dim sPayType As String = ""
        If Not fmCombo.SelectItem(sPayType, rsTemp, "請選擇一個付款別") Then Exit Sub

        txtPayType.Text = fmCombo.SelectedValue
    End Sub

    ''' <summary>
    ''' Refused once TAXItemExists reports a tax line. Otherwise the picked stock item's fields are
    ''' copied into a new SALE with quantity 1, so the amount equals the sale price and the cost
    ''' amount equals the buy price.
    ''' </summary>
    Private Sub cmdAddSTK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSTK.Click
        lblMsg.Text = ""

        '檢查已有稅金項目就不加入狂
        If TAXItemExists() Then
            bmBase.DisplblMsg(lblMsg, "已有稅金項目,不得再加入明細", 0)
            Exit Sub
        End If

        Dim oSTK As STK = Nothing
        If Not mSelectSTK.STKPick(oSTK) Then Exit Sub
        Dim oSaleItem As New SALE
        oSaleItem.STKDscp = oSTK.STKDscp
        oSaleItem.STKNo = oSTK.STKNo
        oSaleItem.STKFlag = oSTK.STKFlag
        oSaleItem.DSpec = oSTK.DSpec
        oSaleItem.DUnit = oSTK.DUnit
        ' Numbered from the list count. Items marked for deletion stay in the list, so they still
        ' take up numbers.
        oSaleItem.ItemNo = mEditSaleItems.Count + 1
        oSaleItem.LType = oSTK.LType
        oSaleItem.Unit = oSTK.Unit
        oSaleItem.UUnit = oSTK.UUnit
        '2010/08/26
        oSaleItem.UserID = gCustName
        oSaleItem.STKName = oSTK.STKName
        oSaleItem.InPrice = oSTK.SalePrice
        oSaleItem.InAmt = oSaleItem.InPrice
        oSaleItem.InQty = 1
        '2012.06.05 增加成本
        oSaleItem.COST = oSTK.BuyPrice
        oSaleItem.COSTAMT = oSaleItem.COST

        ' The grid row and the list item are both appended at the end, which keeps grid row r
        ' paired with item r-1 for cmdDeleteSTK.
        mSaleGrid.AddRow("")
        Dim i As Integer
        Dim sCol As String
        For i = 0 To mSaleGrid.LastCol
            sCol = mSaleGrid.ColumnName(i)
            Select Case sCol.ToLower
                Case "inprice", "inamt"
                    mSaleGrid(mSaleGrid.LastRow, i) = FormatFS(ValFS(oSaleItem(sCol)), gAmtFmt)
                Case Else
                    mSaleGrid(mSaleGrid.LastRow, i) = oSaleItem(sCol)
            End Select
        Next

        '新增到SaleItems
        mEditSaleItems.Add(oSaleItem)

        mSaleGrid.AutoSize(0, -1)
        mSaleGrid.Row = mSaleGrid.LastRow
        ' Moves the cursor to the column named inqty, ready for the quantity to be typed over.
        mSaleGrid.Col = mSaleGrid("inqty")
        lblTotalAmt.Text = Format(CalcSaleTotalAmt(), "#,##0")
    End Sub

    ''' <summary>
    ''' Grid row iRow maps to item iRow-1. A saved item (RNo not 0) stays in the list: it is marked
    ''' with Tag "D", its amount set to 0 and its row hidden, so the total drops while the row
    ''' pairing holds. An unsaved item is removed from both the list and the grid.
    ''' </summary>
    Private Sub cmdDeleteSTK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteSTK.Click
        lblMsg.Text = ""
        If mSaleGrid.Rows = 1 Then Exit Sub
        Dim iRow As Integer = mSaleGrid.Row

        ' Row 0 and rows past the last are ignored, so no list index below 0 or past the end is
        ' used.
        If iRow < 1 Then Exit Sub
        If iRow > mSaleGrid.LastRow Then Exit Sub

        If mEditSaleItems(iRow - 1).RNo <> 0 Then
            mEditSaleItems(iRow - 1).Tag = "D"
            mEditSaleItems(iRow - 1).InAmt = 0
            mSaleGrid.RowHidden(iRow) = True
            DoEvents()
        Else
            mEditSaleItems.RemoveAt(iRow - 1)
            mSaleGrid.RemoveRow(iRow)
        End If

        lblTotalAmt.Text = Format(CalcSaleTotalAmt(), "#,##0")
    End Sub

    Private Sub fgSale_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSale.AfterEdit
        ' Recomputes the total and refits the columns after any cell edit in the grid.
        lblTotalAmt.Text = Format(CalcSaleTotalAmt(), "#,##0")
        mSaleGrid.AutoSize(0, -1)
    End Sub


End Class
