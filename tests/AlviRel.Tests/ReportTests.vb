Imports C1.Win.C1FlexGrid.Classic

''' <summary>Reports A to I and the CSV file, on data made through fmMain's own handlers.</summary>
Public Class ReportTests
    Private fm As fmMain
    Private D, S1, S2 As String

    ''' <summary>
    ''' S1 (好日子, invoice AB00000001): 3 × 全麥吐司 60 (cost 35) + 奶油餐包 75 (cost 40) + tax 13 = 268,
    ''' paid in full by cheque 123. S2 (晨光, AB00000002): 鮮奶 90 (cost 55) + tax 5 = 95, 50 paid in cash,
    ''' 20 paid and deleted (moved away). An order of 2 × 全麥吐司 at 35 and 5 × 紅茶 at 12.5, all today.
    ''' </summary>
    Private Sub MakeData()
        fm = NewMain()
        D = Format(Now, "yyyy-MM-dd")
        S1 = Sale("好日子", "AB00000001", 1, 3, 2, 1)
        S2 = Sale("晨光", "AB00000002", 3, 1)
        Pay("好日子", 268, 3, "123", "A")
        Pay("晨光", 50, 0, "", "")
        Pay("晨光", 20, 0, "", "")
        fm.fgRecvO.Row = 2
        Press("cmdYes")
        Click(fm.cmdDeleteRecvO)
        Click(fm.cmdAddSPO)
        Edit(fm.fgSPO, 1, 5, "2")
        Edit(fm.fgSPO, 4, 4, "12.5")
        Edit(fm.fgSPO, 4, 5, "5")
        fm.optDeptStock.Checked = True
        Click(fm.cmdSaveSPO)
        Check(Scalar("select count(*) from recv_o where iouno = ?", S2 & "XX") = "1" AndAlso Scalar("select count(*) from sin_po") = "2", "data made")
    End Sub

    ''' <summary>A sale of the customer: pairs of (row in the stock list, quantity), then the tax line.</summary>
    Private Function Sale(cust As String, inv As String, ParamArray lines() As Integer) As String
        Click(fm.cmdAddSale)
        Leave(fm.txtSuppName, cust)
        fm.txtInvNo.Text = inv
        For i = 0 To lines.Length - 1 Step 2
            Dim r = lines(i)
            Answer(Sub(f)
                       CType(f, fmPickSTK).fgList.Row = r
                       CType(f, fmPickSTK).cmdSelectSTK.PerformClick()
                   End Sub)
            Click(fm.cmdAddSTK)
            Edit(fm.fgSale, fm.fgSale.Rows - 1, 6, lines(i + 1))
        Next
        Click(fm.cmdAddTax)
        Click(fm.cmdSaveSale)
        Check(Saw("銷貨單存檔成功"), "sale saved")
        Return fm.lblSInNo.Text
    End Function

    Private Sub Pay(cust As String, amt As Integer, mode As Integer, note As String, rmk As String)
        Leave(fm.txtSelectedCust, cust)
        Click(fm.cmdQueryRecv)
        fm.cboPayMode.SelectedIndex = mode
        fm.txtNoteNo.Text = note
        fm.txtRecvRemark.Text = rmk
        Leave(fm.txtRecvDate, D)
        Leave(fm.txtRecvAmt, amt)
        Click(fm.cmdAddRecvO)
    End Sub

    Private Sub Edit(g As C1FlexGridClassic, r As Integer, c As Integer, s As String)
        g.StartEditing(r, c)
        g.EditText = s
        g.FinishEditing()
    End Sub

    Private Function Shown() As List(Of String)
        Dim g = fm.fgQueryData, l As New List(Of String)
        For i = 1 To g.Rows - 1
            Dim r = i
            l.Add(String.Join("|", Enumerable.Range(0, g.Cols).Select(Function(c) g.TextMatrix(r, c))))
        Next
        Return l
    End Function

    ''' <summary>Runs the report; its rows must be want, and lblMsg & "/" & lblSumTotal must be msg.</summary>
    Private Sub Report(b As Button, msg As String, ParamArray want() As String)
        Click(b)
        Dim l = Shown()
        Check(fm.tabPage.SelectedTab Is fm.tabResult, b.Name & " shows tabResult")
        Check(l.SequenceEqual(want), b.Name & " rows: " & String.Join(" / ", l))
        Check(fm.lblMsg.Text & "/" & fm.lblSumTotal.Text = msg, b.Name & " totals: " & fm.lblMsg.Text & "/" & fm.lblSumTotal.Text)
    End Sub

    Public Sub TestQueryA()
        MakeData()
        Report(fm.cmdQueryA, "結清金額：268/", S1 & "|AB00000001|好日子|" & D & "|268|145|" & D & "|")
    End Sub

    Public Sub TestQueryB()
        MakeData()
        Report(fm.cmdQueryB, "結清金額：268    收款金額：318/銷貨總金額：363",
               S1 & "|好日子|" & D & "|268|268|" & D & "|", S2 & "|晨光|" & D & "|95|50||")
    End Sub

    ''' <summary>Also the rule: a payment outside the range is neither listed nor summed.</summary>
    Public Sub TestQueryC()
        MakeData()
        goFC.ExecuteParam("insert into recv_o (iouno, deptno, recvdate, recvamt, paymode) values (?, '001', current_date + 1, 600, '1')", S2)
        fm.txtQueryDateB.Text = D : fm.txtQueryDateE.Text = D
        Report(fm.cmdQueryC, "收款金額：318/",
               S1 & "|AB00000001|好日子|" & D & "|" & D & "|268|支票|A", S2 & "|AB00000002|晨光|" & D & "|" & D & "|50|現金|",
               "|||||||", "付款方式|金額||||||", "現金|50||||||", "支票|268||||||")
    End Sub

    Public Sub TestQueryD()
        MakeData()
        fm.txtQueryDateB.Text = ""
        Report(fm.cmdQueryD, "應收總金額：95    收款金額：50/未收款金額：45", S2 & "|晨光|" & D & "|95|50|45|")
    End Sub

    ''' <summary>Also the rule: amount, cost and margin leave out the tax line.</summary>
    Public Sub TestQueryE()
        MakeData()
        Report(fm.cmdQueryE, "/", D & "|" & S1 & "|好日子|AB00000001|255|145|110",
               "A1001|全麥吐司|3|60|180|105|75", "A1002|奶油餐包|1|75|75|40|35", "合計||||255|145|110")
        Check(fm.fgQueryData.RowBackColor(1) = Color.Yellow AndAlso fm.fgQueryData.RowBackColor(2) <> Color.Yellow, "the sale row yellow, its lines not")
    End Sub

    Public Sub TestQueryF()
        MakeData()
        Report(fm.cmdQueryF, "/", D & "|A1001|全麥吐司|2|35|70|", D & "|B2002|紅茶|5|12.5|63|")
    End Sub

    Public Sub TestQueryG()
        MakeData()
        Report(fm.cmdQueryG, "/", D & "|" & S1 & "|好日子|AB00000001|255|145|110", "合計||||255|145|110")
    End Sub

    Public Sub TestQueryH()
        MakeData()
        Report(fm.cmdQueryH, "/", D & "|" & S1 & "|好日子|AB00000001|255|145|110",
               D & "|" & S2 & "|晨光|AB00000002|90|55|35", "合計||||345|200|145")
    End Sub

    ''' <summary>Also the rule: a moved-away payment (now dated 2000-01-01) is left out though in the range.</summary>
    Public Sub TestQueryI()
        MakeData()
        Report(fm.cmdQueryI, "收款金額：318/",
               S1 & "|AB00000001|好日子|" & D & "|" & D & "|268|支票|A,支票:123", S2 & "|AB00000002|晨光|" & D & "|" & D & "|50|現金|",
               "|||||||", "付款方式|金額||||||", "現金|50||||||", "支票|268||||||")
        fm.txtQueryDateB.Text = "2000-01-01"
        Click(fm.cmdQueryI)
        Check(Shown().FindAll(Function(s) s.Contains(S2)).Count = 1 AndAlso fm.lblMsg.Text = "收款金額：318", "moved-away payment left out: " & fm.lblMsg.Text)
    End Sub

    Public Sub TestEmptyDateRefused()
        fm = NewMain()
        For Each b In {fm.cmdQueryA, fm.cmdQueryB, fm.cmdQueryC, fm.cmdQueryE, fm.cmdQueryF, fm.cmdQueryG, fm.cmdQueryH, fm.cmdQueryI}
            fm.txtQueryDateB.Text = If(b Is fm.cmdQueryE, "2000-01-01", "")
            fm.txtQueryDateE.Text = If(b Is fm.cmdQueryE, "", "2099-12-31")
            fm.lblMsg.Text = ""
            Click(b)
            Check(fm.lblMsg.Text = "查詢起迄日期必需輸入", b.Name & " refuses an empty date")
        Next
    End Sub

    ''' <summary>The CSV file is named after the last query's caption and holds the rows shown.</summary>
    Public Sub TestSaveCSV()
        MakeData()
        Click(fm.cmdQueryG)
        Click(fm.cmdSave)
        Dim f = App.Path & "\業績表.csv"
        Check(fm.lblMsg.Text = "存入檔案:" & f, "says where: " & fm.lblMsg.Text)
        Dim want = {"銷貨日期|銷貨單號|客戶名稱|發票號碼|銷貨金額|銷貨成本|銷貨毛利"}.Concat(Shown()).Select(Function(s) s.Replace("|", ","))
        Check(IO.File.ReadAllLines(f).SequenceEqual(want), "file holds the rows: " & IO.File.ReadAllText(f))
    End Sub
End Class
