''' <summary>Customers, common customers, a customer's item order, the remote customer base, the password.</summary>
Public Class CustTests
    ''' <summary>Answers the next fmQueryCust: all customers shown, the row of custNo chosen.</summary>
    Private Sub PickCust(custNo As String, Optional common As Boolean = False)
        ' The answer is queued before the click that opens fmQueryCust and runs once the dialog
        ' shows. Checking chkDispCust first widens the list to all customers (in TestQueryCust it
        ' grows from 2 to 4 rows), so FindRow can reach a customer of another salesperson.
        Answer(Sub(f)
                   Dim q = CType(f, fmQueryCust)
                   q.chkDispCust.Checked = True
                   q.fgList.Row = New FitsGrid(q.fgList).FindRow(custNo, 1, "CustNo")
                   q.chkCommonCust.Checked = common
                   q.cmdSelectCust.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Opens its own connection to the remote customer base named by key RMT of section DB, and
    ''' gives the first field of the first row, or "" when the query returns no rows.
    ''' </summary>
    Private Function Rmt(sql As String) As String
        Dim c As New FitsConnection(getIni(gINIFile, "DB", "RMT"))
        Dim rs = c.Execute(sql, 0)
        c.Close()
        Return If(rs.EOF, "", rs(0))
    End Function

    ''' <summary>
    ''' The argument is a table plus its where clause, for example "deptcust where deptno = '001'",
    ''' because "select count(*) from " is put in front of it.
    ''' </summary>
    Private Function Count(sql As String) As Integer
        Return CInt(Scalar("select count(*) from " & sql))
    End Function

    Public Sub TestQueryCust()
        Dim fm = NewMain("001")
        ' n records row counts without the heading row at four moments: on opening, with all
        ' customers, after the search and after Clear. n(3) is set to -1 when Clear leaves search
        ' text behind, so that the check fails.
        Dim n(3) As Integer
        Answer(Sub(f)
                   Dim q = CType(f, fmQueryCust)
                   n(0) = q.fgList.Rows - 1
                   q.chkDispCust.Checked = True
                   n(1) = q.fgList.Rows - 1
                   q.txtFindText.Text = "04-2222"
                   Key(q.txtFindText, Keys.Enter)
                   n(2) = q.fgList.Rows - 1
                   q.cmdClear.PerformClick()
                   n(3) = If(q.txtFindText.Text = "", q.fgList.Rows - 1, -1)
                   q.txtFindText.Text = "04-2222"
                   Key(q.txtFindText, Keys.Enter)
                   q.fgList.Row = 1
                   q.chkCommonCust.Checked = True
                   q.cmdSelectCust.PerformClick()
               End Sub)
        Click(fm.cmdQueryCust)
        ' The expected counts are own 2, all 4, found 1 and cleared back to 4, which shows that
        ' Clear keeps the all-customers view.
        Check(n(0) = 2 AndAlso n(1) = 4 AndAlso n(2) = 1 AndAlso n(3) = 4, "own 2, all 4, found 1, cleared 4: " & String.Join(",", n))
        Check(fm.tabPage.SelectedTab Is fm.tabCust AndAlso fm.txtCustSName.Text = "中港" AndAlso fm.lblCSales.Text = "台中門市" AndAlso fm.txtTel.Text = "04-2222-3333", "customer shown")
        Check(Not fm.cmdSaveCust.Visible, "no save for another salesperson")
        Answer(Sub(f)
                   Dim q = CType(f, fmQueryCust)
                   q.chkDispCust.Checked = True
                   q.fgList.Row = 3
                   ' Raising OnActivated by reflection imitates the dialog becoming active again
                   ' after row 3 is chosen. The check at 186 then proves that activation does not
                   ' reset the chosen row.
                   GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(q, {EventArgs.Empty})
                   q.cmdSelectCust.PerformClick()
               End Sub)
        Click(fm.cmdQueryCust)
        Check(fm.txtCustSName.Text = "晨光", "the chosen row kept when the dialog is active again: " & fm.txtCustSName.Text)
        PickCust("04020001", True)
        Click(fm.cmdQueryCust)
        ' Exactly one deptcust row must exist for 04020001 in department 001 after it has been
        ' picked with the common box checked.
        Check(Count("deptcust where deptno = '001' and custno = '04020001'") = 1, "common customer added once")
        ' UI.Leave only sets the text and raises Validating. The Enter key then runs the search,
        ' which finds the customer by the partial short name "好".
        UI.Leave(fm.txtFindCust, "好")
        Key(fm.txtFindCust, Keys.Enter)
        Check(fm.txtCustName.Text = "好日子餐飲有限公司" AndAlso fm.cmdSaveCust.Visible, "found by short name, own customer saveable")
    End Sub

    Public Sub TestNewCustAndStoreLink()
        ' This recv_i row has no custname. The check at 210 relies on it to show that saving a new
        ' customer writes no name into rows like it.
        goFC.ExecuteParam("insert into recv_i (deptno, custno) values ('001', '99990001')")
        Dim fm = NewMain("001")
        ' An existing customer of another salesperson is loaded first, so New has to reset
        ' lblCSales to this department's "台北門市" and bring Save back.
        PickCust("04020001")
        Click(fm.cmdQueryCust)
        Click(fm.cmdNewCust)
        Check(fm.txtCustName.Text = "" AndAlso fm.lblCSales.Text = "台北門市" AndAlso fm.cmdSaveCust.Visible, "cleared for this salesperson, saveable")
        fm.txtCustName.Text = "新竹商行"
        fm.txtCustSName.Text = "新竹"
        fm.txtCustNo.Text = "13010001"
        fm.cboStoreType.SelectedItem = "全聯"
        fm.cboStoreName.Text = "全聯中山店"
        Click(fm.cmdSaveCust)
        Check(Scalar("select csales from cust where custno = '13010001' and custsname = '新竹'") = "台北門市", "saved new")
        ' Saving links the store by writing the customer number into the matching remote custdata
        ' row.
        Check(Rmt("select custno from custdata where custname = '全聯中山店'") = "13010001", "store linked")
        Check(Scalar("select custname from recv_i where custno = '99990001'") = "", "a new customer renames no blank names")
        fm.cboStoreType.SelectedItem = "家樂福"
        fm.cboStoreName.Text = "家樂福新竹店"
        Click(fm.cmdSaveCust)
        ' Saving a second time updates the same cust row instead of adding one, so the count stays
        ' 1. The next two checks show that the newly chosen store gets its own custdata row, with
        ' corpname set to the store type, and that the old store loses its custno.
        Check(Count("cust where custno = '13010001'") = 1, "saved again by rno")
        Check(Rmt("select corpname from custdata where custname = '家樂福新竹店' and custno = '13010001'") = "家樂福", "new store row")
        Check(Rmt("select custno from custdata where custname = '全聯中山店'") = "", "old store no longer linked")
        ' Each search and each New in this test starts with tabMode selected, so that the checks
        ' see what the search itself loads.
        fm.tabPage.SelectedTab = fm.tabMode
        UI.Leave(fm.txtFindCust, "新竹")
        Key(fm.txtFindCust, Keys.Enter)
        Check(fm.txtCustNo.Text = "13010001" AndAlso fm.cboStoreName.Text = "家樂福新竹店", "reopened with the new store: " & fm.cboStoreName.Text)
        fm.tabPage.SelectedTab = fm.tabMode
        Click(fm.cmdNewCust)
        Check(fm.cboPayType.SelectedIndex = 0, "a new customer starts with the first pay type")
        fm.txtCustName.Text = "青山茶行" : fm.txtCustSName.Text = "青山" : fm.txtCustNo.Text = "08010001"
        fm.cboPayType.Text = "月結"
        Click(fm.cmdSaveCust)
        fm.tabPage.SelectedTab = fm.tabMode
        UI.Leave(fm.txtFindCust, "青山")
        Key(fm.txtFindCust, Keys.Enter)
        ' Saving right after reopening must keep 月結. This customer has no store link, and both the
        ' form and the cust row are checked.
        Click(fm.cmdSaveCust)
        Check(fm.cboPayType.Text = "月結" AndAlso Scalar("select paytype from cust where custno = '08010001'") = "月結", "no store link: pay type kept on reopen and save")
    End Sub

    Public Sub TestSaveCustRules()
        ' The same customer number has rows in departments 001 and 002. The check at 254 relies on
        ' this to show that a rename touches only this department's row.
        goFC.ExecuteParam("insert into recv_i (deptno, custno, custname) values ('001', '06010001', '好日子'), ('002', '06010001', '好日子')")
        Dim fm = NewMain("001")
        UI.Leave(fm.txtFindCust, "好日子")
        Key(fm.txtFindCust, Keys.Enter)
        ' 晨光 is already another customer's short name, as the search at 186 showed.
        fm.txtCustSName.Text = "晨光"
        Click(fm.cmdSaveCust)
        Check(fm.lblMsg.Text = "客戶簡稱不可重複", "duplicate short name")
        fm.txtCustSName.Text = "好日子"
        ' 11010001 belongs to another customer (TestCommonCust picks it), so the save must be
        ' refused. Going back to 06010001 at 246 proves that the customer's own number is
        ' accepted.
        fm.txtCustNo.Text = "11010001"
        Click(fm.cmdSaveCust)
        Check(fm.lblMsg.Text.StartsWith("客戶編號已存在"), "duplicate number")
        fm.txtCustNo.Text = "06010001"
        Click(fm.cmdSaveCust)
        Check(fm.lblMsg.Text = "客戶資料存檔成功", "own row allowed: " & fm.lblMsg.Text)
        fm.txtCustSName.Text = ""
        Click(fm.cmdSaveCust)
        ' An empty short name is reported in a dialog, which Saw catches, and not through lblMsg
        ' like the rules above.
        Check(Saw("客戶簡稱一定要輸入"), "short name required")
        fm.txtCustSName.Text = "好日"
        Click(fm.cmdSaveCust)
        ' The result "001好日,002好日子" shows that only department 001's recv_i name followed the
        ' rename.
        Check(Scalar("select string_agg(deptno || custname, ',' order by deptno) from recv_i") = "001好日,002好日子", "renamed in recv_i of this department")
        Check(Scalar("select custname from deptcust where custno = '06010001'") = "好日", "renamed in deptcust")
    End Sub

    Public Sub TestRemoteStores()
        Dim fm = NewMain("001")
        UI.Leave(fm.txtFindCust, "好日子")
        Key(fm.txtFindCust, Keys.Enter)
        ' The seed links 好日子 to 全聯信義店. The combo boxes list two store types and two stores of that
        ' type.
        Check(fm.cboStoreType.Items.Count = 2 AndAlso fm.cboStoreType.Text = "全聯" AndAlso fm.cboStoreName.Text = "全聯信義店", "linked store shown")
        Check(fm.cboStoreName.Items.Count = 2 AndAlso fm.grpRMTCust.Visible, "stores of the type")
        fm.cboStoreType.SelectedItem = "家樂福"
        Check(fm.cboStoreName.Items.Contains("家樂福桂林店") AndAlso Not fm.cboStoreName.Items.Contains("全聯信義店"), "stores of the chosen type")
        Dim n As Integer
        ' Enter on a short name opens frmSelect with similar names. The answer counts the listed
        ' rows and cancels, and "光" is expected to match one.
        Answer(Sub(f)
                   n = CType(f, frmSelect).lvwList.Items.Count
                   CType(f, frmSelect).cmdCancel.PerformClick()
               End Sub)
        fm.txtCustSName.Text = "光"
        Key(fm.txtCustSName, Keys.Enter)
        Check(n = 1, "similar short names listed: " & n)
        Dim ini = gINIFile
        Try
            ' A temporary ini file points RMT at a database named none, so the remote base cannot
            ' be opened. The Finally block restores gINIFile so that later tests reach the real
            ' one.
            gINIFile = IO.Path.GetTempFileName()
            IO.File.WriteAllText(gINIFile, "[DB]" & vbCrLf & "RMT=DRIVER={PostgreSQL Unicode};DATABASE=none;SERVER=127.0.0.1;UID=alvirel;PORT=5432;PWD=alvirel;" & vbCrLf)
            fm = NewMain("001")
            Click(fm.cmdNewCust)
            Check(Not fm.grpRMTCust.Visible, "group hidden without the remote base")
        Finally
            gINIFile = ini
        End Try
    End Sub

    Public Sub TestCommonCust()
        Dim fm = NewMain("001")
        Click(fm.cmdOther)
        ' Two rows means the heading plus one common customer, 好日子.
        Check(fm.tabPage.SelectedTab Is fm.tabOther AndAlso fm.fgCust.Rows = 2 AndAlso fm.fgCust.TextMatrix(1, 1) = "好日子", "listed")
        PickCust("11010001")
        Click(fm.cmdAddCust)
        PickCust("06010001")
        Click(fm.cmdAddCust)
        ' 06010001 was already listed, so adding it again changes nothing: 3 grid rows and 2
        ' deptcust rows.
        Check(fm.fgCust.Rows = 3 AndAlso Count("deptcust where deptno = '001'") = 2, "added once")
        fm.fgCust.Row = 1
        Click(fm.cmdDelteCust)
        ' Deleting row 1 removes 好日子 and leaves 晨光, which is 11010001.
        Check(fm.fgCust.Rows = 2 AndAlso Scalar("select string_agg(custname, ',') from deptcust") = "晨光", "deleted")
    End Sub

    Public Sub TestItemOrder()
        ' Four items of 06010001 are stored with keys 0010 to 0040. The row of 11010001 checks
        ' that the grid shows only the picked customer's items.
        For Each s In {"A1001|0010", "A1002|0020", "B2001|0030", "B2002|0040"}
            goFC.ExecuteParam("insert into sale_s (suppno, stkno, buydate, remark) values ('06010001', ?, current_date, ?)", s.Split("|"c)(0), s.Split("|"c)(1))
        Next
        goFC.ExecuteParam("insert into sale_s (suppno, stkno, remark) values ('11010001', 'A1001', '0010')")
        Dim fm = NewMain("001")
        Click(fm.cmdOther)
        PickCust("06010001")
        Click(fm.cmdPickCust)
        Dim g As New FitsGrid(fm.fgSale_S)
        ' Each row is written as stock number followed by its four-digit key, for rows 1 to
        ' LastRow.
        Dim Order = Function() String.Join(",", Enumerable.Range(1, g.LastRow).Select(Function(r) g(r, "STKNo") & g(r, "Remark")))
        Check(Order() = "A10010010,A10020020,B20010030,B20020040" AndAlso g(1, "STKName") = "全麥吐司", "items listed: " & Order())
        fm.fgSale_S.Row = 3
        Click(fm.cmdUP)
        fm.fgSale_S.Row = 1
        Click(fm.cmdDown)
        ' Up on row 3 gives A1001, B2001, A1002, B2002. Down on row 1 then gives B2001, A1001,
        ' A1002, B2002. The keys stay with their positions at 0010 to 0040.
        Check(Order() = "B20010010,A10010020,A10020030,B20020040", "moved, keys by position: " & Order())
        fm.fgSale_S.StartEditing(4, 4)
        fm.fgSale_S.EditText = "x"
        fm.fgSale_S.FinishEditing()
        ' A key that is not an integer is rejected with a message, and the cell keeps 0040.
        Check(Saw("一定要是整數") AndAlso g(4, "Remark") = "0040", "key must be a number")
        fm.fgSale_S.StartEditing(4, 4)
        fm.fgSale_S.EditText = "5"
        fm.fgSale_S.FinishEditing()
        Check(g(4, "Remark") = "0005", "shown as four digits: " & g(4, "Remark"))
        Click(fm.cmdSaveOrder)
        ' Saving sorts by key and then renumbers in steps of 10. B2002 (0005), B2001 (0010), A1001
        ' (0020) and A1002 (0030) become 0010, 0020, 0030 and 0040.
        Check(Order() = "B20020010,B20010020,A10010030,A10020040", "sorted, renumbered: " & Order())
        Check(Scalar("select string_agg(stkno || remark, ',' order by remark) from sale_s where suppno = '06010001'") = "B20020010,B20010020,A10010030,A10020040", "saved in the new order")
    End Sub

    Public Sub TestLoginPassword()
        Dim fm = NewMain("001")
        ' Leaving the password box stores it straight away as progcode of the SaleDept code for
        ' department 001.
        UI.Leave(fm.txtLoginPWD, "5678")
        Check(Scalar("select progcode from xxcode where codetype = 'SaleDept' and code = '001'") = "5678", "written")
        ' The queued answer logs in with the new password when the login form shows. ShowLogin has
        ' to return True.
        Answer(Sub(f)
                   Dim l = CType(f, fmLogin)
                   l.cboDept.SelectedValue = "001"
                   l.txtPassword.Text = "5678"
                   l.cmdLogin.PerformClick()
               End Sub)
        Check(New fmLogin().ShowLogin(), "next login takes it")
    End Sub
End Class
