Imports C1.Win.C1FlexGrid

Partial Public Class fmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a new sales slip for editing from the quantity grid. The header gets defaults. Each
    ''' grid row with a nonzero quantity becomes one SALE line, filled from its stk record. The slip
    ''' tab then replaces the query tab.
    ''' </summary>
    Private Sub cmdExportSale_Click(sender As System.Object, e As System.EventArgs) Handles cmdExportSale.Click
        Dim lrs As FitsRS
        Dim sQty As String, sSTKNo As String
        Dim lSTK As STK
        Dim lSale As SALE
        Dim j As Integer

        ' The header is rebuilt on every export. The date is today's date formatted through
        ' gCalendar, the supplier is blank and the tax rate is held as the string "0.05".
        mEditSaleH = New SALE_H
        With mEditSaleH
            .SINDate = FormatFS(Now, gCalendar)
            .SuppNO = ""
            .SuppName = ""
            .SlipType = "9" '內銷
            .SlipTypeDscp = goFC.CodeDscp("SlipType", "9")
            .TaxRate = "0.05"
            .UserID = gCustName
        End With
        ' The item list is cleared first because ItemNo below is derived from its Count. Leftover
        ' lines from an earlier edit would otherwise shift the numbering and appear in the new
        ' slip.
        mEditSaleItems.Clear()

        With mSPOItemGrid
            ' Data rows run from 1 to LastRow; row 0 is the grid's fixed header row.
            For j = 1 To .LastRow
                sSTKNo = .Item(j, "STKNO")
                sQty = .Item(j, "qty")
                ' Rows whose quantity evaluates to zero are skipped before any lookup. They create
                ' no line and use up no item number.
                If ValFS(sQty) = 0 Then Continue For
                lSale = New SALE
                lSale.STKNo = sSTKNo
                goFC.SQL = "Select * from stk where stkno = " & QuotStr(sSTKNo, False)
                lrs = goFC.Execute("", 0)
                ' When the stock number is not found in stk, a default STK is used. The line is
                ' still added, with whatever defaults that object carries.
                If lrs.EOF Then
                    lSTK = New STK
                Else
                    lSTK = New STK(lrs)
                End If
                lSale.STKDscp = lSTK.STKDscp
                lSale.STKFlag = lSTK.STKFlag
                lSale.DSpec = lSTK.DSpec
                lSale.DUnit = lSTK.DUnit
                ' Item numbers count only the lines actually added. For example, if grid rows 1
                ' and 3 have quantities and row 2 is zero, the items are numbered 1 and 2.
                lSale.ItemNo = mEditSaleItems.Count + 1
                lSale.LType = lSTK.LType
                lSale.Unit = lSTK.Unit
                lSale.UUnit = lSTK.UUnit
                lSale.UserID = gCustName
                lSale.STKName = lSTK.STKName
                lSale.InPrice = lSTK.SalePrice
                lSale.InQty = ValFS(sQty)
                ' CLng rounds to a whole number using banker's rounding, so a buy price of 12.5
                ' gives 12 and 13.5 gives 14. COSTAMT is rounded again after multiplying: cost 12
                ' times quantity 2.5 gives 30. InAmt is not rounded, so price 10.5 times 3 stays
                ' 31.5.
                lSale.COST = CLng(lSTK.BuyPrice)
                lSale.COSTAMT = CLng(lSale.COST * ValFS(sQty))
                lSale.InAmt = lSale.InPrice * ValFS(sQty)
                mEditSaleItems.Add(lSale)
            Next
        End With
        ' Runs only after both the header and the item list are complete, since it displays
        ' mEditSaleH and mEditSaleItems.
        DispSaleForEdit()

        tabQuerySPO.TabVisible = False
        tabSale.TabVisible = True
        tabSale.Text = "新增銷貨單"
        tabPage.SelectedTab = tabSale
    End Sub

    ''' <summary>
    ''' Asks for confirmation, optionally clears the saved-login flag, and may replace the program
    ''' file with a newer build before the process terminates.
    ''' </summary>
    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click

        ' If the user declines, the handler returns without touching settings or files.
        If frmSure.ShowMsg("是否要離開本系統?", "", True) = False Then
            Exit Sub
        End If
        ' When the box is checked, the stored chkSave setting is turned off under the
        ' application's registry key.
        If chkNextLoginPWD.Checked Then
            SaveSetting("CALVONIA", App.EXEName, "chkSave", False)
        End If
        '20130729 只取最新的 ver AlviRel
        Dim lVerNo As String = goFC.Param("AlviRel", My.Application.VerNo)
        ' The versions are compared as strings, character by character, not as numbers.
        If lVerNo > My.Application.VerNo Then
            ' The running executable is renamed to a backup named with the current version. This
            ' frees the original name for the downloaded file; Windows allows renaming a running
            ' executable but not overwriting it.
            Dim lsOld As String = App.Path & "\" & App.EXEName & "_" & My.Application.VerNo & ".exe"
            Dim lsNew As String = App.Path & "\" & App.EXEName & ".exe"

            ' A backup left from an earlier run with the same version is removed first, because
            ' File.Move throws when the destination already exists.
            If FileExists(lsOld) Then
                IO.File.Delete(lsOld)
            End If
            IO.File.Move(lsNew, lsOld)

            Try
                Dim fi As New System.IO.FileInfo(lsNew)
                Dim url As String = "ftp://" & FTPHost() & "/AlviRel.exe"
                Dim request As System.Net.FtpWebRequest = Net.WebRequest.Create(url)
                request.Credentials = New System.Net.NetworkCredential("FTP_USER", "FTP_PASSWORD")
                request.Method = System.Net.WebRequestMethods.Ftp.DownloadFile
                ' Binary mode transfers the executable byte for byte, with no line-ending
                ' translation.
                request.UseBinary = True

                Using response As System.Net.FtpWebResponse = request.GetResponse()
                    Using responseStream As IO.Stream = response.GetResponseStream()
                        Using writeStream As IO.FileStream = fi.OpenWrite()
                            Try
                                ' The file is copied in 2048-byte chunks until Read returns 0. The
                                ' final pass writes zero bytes, which has no effect.
                                Dim buffer As Byte() = New Byte(2048 - 1) {}
                                Dim readCount As Int32 = 0
                                Do
                                    readCount = responseStream.Read(buffer, 0, buffer.Length)
                                    writeStream.Write(buffer, 0, readCount)
                                Loop While readCount <> 0
                                responseStream.Close()
                                writeStream.Flush()
                                writeStream.Close()
                            Catch ex As Exception
                                writeStream.Close()
                                fi.Delete()
                                IO.File.Move(lsOld, lsNew)
                            End Try
                        End Using
                    End Using
                End Using
            Catch ex As Exception
                ' Covers failures before the copy starts, such as connection or login errors, by
                ' restoring the renamed backup to the original name.
                IO.File.Move(lsOld, lsNew)
            End Try
        End If

        End  'cause the program to terminate immediately
    End Sub

    ''' <summary>
    ''' Each time the password box validates, its text is written to progcode of the SaleDept code
    ''' row for this department. This happens even if the text is unchanged.
    ''' </summary>
    Private Sub txtLoginPWD_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtLoginPWD.Validating
        goFC.SQL = " update xxCode set progcode = " & QuotStr(txtLoginPWD.Text, False) & " where codetype = 'SaleDept' and code = " & QuotStr(My.Application.DeptNo, False)
        goFC.Execute("", 0)
    End Sub

    Private Sub cmdReceipt_Click(sender As System.Object, e As System.EventArgs) Handles cmdReceipt.Click
        ' Setting Rows to 1 keeps only the header row, so the receipt grid holds just the slip
        ' added next.
        mRecvIGrid.Rows = 1
        ' The tab-separated values fill the columns left to right: date, total, customer, slip
        ' number.
        mRecvIGrid.AddRow(lblSinDateQ.Text & vbTab & lblTotalAmtQ.Text & vbTab & lblSuppNameQ.Text & vbTab & lblSinNoQ.Text)
        tabRECV.TabVisible = True
        tabPage.SelectedTab = tabRECV
        tabQuerySale.TabVisible = False
        mRecvIGrid.AutoSize(0, -1)
        mRecvIGrid.Row = 1
        mRecvIGrid.SetRowBackColor(1, Color.LemonChiffon)
        ' Loads the receipts for the slip whose iouNo cell was just filled in row 1.
        GetRecv(mRecvIGrid.Item(1, "iouNo"))
    End Sub

    ''' <summary>
    ''' Lists the slips cleared within the entered date range for this department. For each slip it
    ''' looks up the invoice number and line cost, and it reports the total cleared amount.
    ''' </summary>
    Private Sub cmdQueryA_Click(sender As System.Object, e As System.EventArgs) Handles cmdQueryA.Click
        Dim lDateB As String
        Dim lDateE As String
        Dim i As Integer
        Dim lSinNo As String
        Dim lClearDate As String
        Dim lSumAmt As Decimal
        Dim lCustName As String
        Dim lNowAmt As Decimal
        Dim lIouDate As String
        Dim lQGrid As FitsGrid
        Dim lrs As FitsRS
        Dim lrs1 As FitsRS
        Dim sInvNo As String
        Dim sRemark As String
        Dim lSumCost As Decimal

        lDateB = txtQueryDateB.Text.Trim
        lDateE = txtQueryDateE.Text.Trim

        lblMsg.Text = ""
        lblSumTotal.Text = ""
        ' The tag is set before the date check, so it changes to this button's caption even when
        ' the query is rejected.
        cmdSave.Tag = cmdQueryA.Text
        ' Both dates are required. If either is blank, the message is shown and the grid keeps its
        ' previous contents.
        If lDateB = "" OrElse lDateE = "" Then
            DisplblMsg(lblMsg, "查詢起迄日期必需輸入", 0)
            Exit Sub
        End If
        lQGrid = New FitsGrid(fgQueryData)
        lblQueryDateB.Text = lDateB
        lblQueryDateE.Text = lDateE
        lblQueryTitle.Text = "結清日期"
        With lQGrid
            ' Resetting to one row and zero columns lets FormatString rebuild the columns. The <,
            ' > and ^ prefixes set left, right and centre alignment. ColNames gives each column
            ' the name used by Item in the same order.
            .Rows = 1
            .Cols = 0
            .FormatString = "<銷貨單號|<發票號碼|<客戶名稱|^銷貨日期|>應收金額|>成本|^結清日期|<銷貨備註"
            .ColNames = "iouno|InvNo|CustName|IouDate|IouAmt|Cost|ClearDate|Remark"
            For i = 0 To .LastCol
                .FixedColAlign(i) = TextAlignEnum.CenterCenter
            Next
            .HighLight = False
            .Editable = False
            ' Both ends of the clear-date range are inclusive. Rows are ordered by clear date and
            ' then by slip number.
            goFC.SQL = "select iouno, cleardate , iouamt , ioudate , custname , remark from recv_i " & _
                     " where cleardate >= " & goFC.QuotDate(lDateB) & _
                     "    and cleardate <= " & goFC.QuotDate(lDateE) & _
                     "    and deptno = " & QuotStr(My.Application.DeptNo, False) & _
                     " order by cleardate , iouno "
            lrs = goFC.Execute("", 0)
            lNowAmt = 0
            lrs1 = Nothing
            Do Until lrs.EOF
                lSinNo = lrs("IouNo") & ""
                lClearDate = lrs("ClearDate") & ""
                ' The invoice number stays blank when the slip has no sale_h header.
                goFC.SQL = "select invno from sale_h where sinno = " & QuotStr(lSinNo, False)
                lrs1 = goFC.Execute("", 0)
                sInvNo = ""
                If lrs1.EOF = False Then sInvNo = lrs1("InvNo")

                ' Cost is the sum of the slip's line costs, excluding the TAX line.
                goFC.SQL = "select sum(costamt) as sumCost from sale " & _
                           " where sinno = " & QuotStr(lSinNo, False) & _
                           "  and stkno <> 'TAX' "
                lrs1 = goFC.Execute("", 0)
                ' Reset for each slip, so a missing result never carries the previous slip's cost.
                lSumCost = 0
                If lrs1.EOF = False Then
                    lSumCost = ValFS(lrs1("sumCost"))
                End If


                lClearDate = FormatFS(lClearDate, gCalendar)
                lIouDate = lrs("iouDate") & ""
                lIouDate = FormatFS(lIouDate, gCalendar)
                lSumAmt = ValFS(lrs("IouAmt") & "")
                lCustName = lrs("CustName") & ""
                sRemark = lrs("Remark") & ""
                ' Running total of the amounts due. For example, slips of 1000 and 2500 give 3500,
                ' which is shown at the end formatted with gAmtFmt.
                lNowAmt = lNowAmt + lSumAmt
                ' AddRow fills only the first column, the slip number. The remaining cells are set
                ' by column name on the new last row.
                .AddRow(lSinNo)
                .Item(.LastRow, "custname") = lCustName : .Item(.LastRow, "ioudate") = lIouDate
                .Item(.LastRow, "iouamt") = FormatFS(lSumAmt, gAmtFmt) : .Item(.LastRow, "cleardate") = lClearDate
                .Item(.LastRow, "remark") = sRemark
                .Item(.LastRow, "cost") = lSumCost
                .Item(.LastRow, "InvNo") = sInvNo
                lrs.MoveNext()
            Loop
            tabResult.TabVisible = True
            tabPage.SelectedTab = tabResult
            DisplblMsg(lblMsg, "結清金額：" & FormatFS(lNowAmt, gAmtFmt), 0)
            .AutoSize(0, -1)
        End With
    End Sub

    ''' <summary>
    ''' Same source as cmdQueryA, but filtered by sale date. It adds the amount received per slip
    ''' and produces three totals: all sales, cleared slips only, and receipts.
    ''' </summary>
    Private Sub cmdQueryB_Click(sender As System.Object, e As System.EventArgs) Handles cmdQueryB.Click
        Dim lDateB As String
        Dim lDateE As String
        Dim i As Integer
        Dim lSinNo As String
        Dim lClearDate As String
        Dim lSumAmt As Decimal
        Dim lCustName As String
        Dim lNowAmt As Decimal
        Dim lIouDate As String
        Dim lQGrid As FitsGrid
        Dim lrs As FitsRS
        Dim lSumRecv As Decimal
        Dim sRemark As String
        Dim lrsR As FitsRS
        Dim lSumRecvAmt As Decimal
        Dim lSumIOUAmt As Decimal

        lDateB = txtQueryDateB.Text.Trim
        lDateE = txtQueryDateE.Text.Trim

        lblMsg.Text = ""
        lblSumTotal.Text = ""
        cmdSave.Tag = cmdQueryB.Text
        If lDateB = "" OrElse lDateE = "" Then
            DisplblMsg(lblMsg, "查詢起迄日期必需輸入", 0)
            Exit Sub
        End If
        lQGrid = New FitsGrid(fgQueryData)
        lblQueryDateB.Text = lDateB
        lblQueryDateE.Text = lDateE
        lblQueryTitle.Text = "銷貨日期"
        With lQGrid
            .Rows = 1
            .Cols = 0
            .FormatString = "<銷貨單號|<客戶名稱|^銷貨日期|>銷貨金額|>已收金額|^結清日|<銷貨備註"
            .ColNames = "iouno|CustName|IouDate|IouAmt|RecvAmt|ClearDate|Remark"
            For i = 0 To .LastCol
                .FixedColAlign(i) = TextAlignEnum.CenterCenter
            Next
            .HighLight = False
            .Editable = False
            ' The filter is on ioudate, but rows are still ordered by clear date and then slip
            ' number.
            goFC.SQL = "select iouno, cleardate , iouamt , ioudate , custname , remark from recv_i " & _
                     " where ioudate >= " & goFC.QuotDate(lDateB) & _
                     "    and ioudate <= " & goFC.QuotDate(lDateE) & _
                     "    and  deptno = " & QuotStr(My.Application.DeptNo, False) & _
                     " order by cleardate , iouno "
            lrs = goFC.Execute("", 0)
            lSumIOUAmt = 0
            lSumRecvAmt = 0
            lNowAmt = 0
            Do Until lrs.EOF
                lSinNo = lrs("IouNo") & ""
                lClearDate = lrs("ClearDate") & ""
                lClearDate = FormatFS(lClearDate, gCalendar)
                lIouDate = lrs("iouDate") & ""
                lIouDate = FormatFS(lIouDate, gCalendar)
                lSumAmt = ValFS(lrs("IouAmt") & "")
                lCustName = lrs("CustName") & ""
                sRemark = lrs("Remark") & ""
                ' Only slips whose formatted clear date is not blank count toward the cleared
                ' total. For example, a cleared slip of 1000 and an open slip of 500 give a
                ' cleared total of 1000 and a sales total of 1500.
                If lClearDate <> "" Then
                    lNowAmt = lNowAmt + lSumAmt
                End If

                ' The received amount covers all recv_o rows for the slip, whatever their receipt
                ' date.
                goFC.SQL = "Select sum(recvAmt) as sumAmt " & _
                        "from recv_o where iouno = " & QuotStr(lSinNo, False)
                lrsR = goFC.Execute("", 0)
                lSumRecv = 0
                lSumIOUAmt = lSumIOUAmt + lSumAmt
                If lrsR.EOF = False Then
                    lSumRecv = ValFS(lrsR("sumAmt") & "")
                End If
                lSumRecvAmt = lSumRecvAmt + lSumRecv
                .AddRow(lSinNo)
                .Item(.LastRow, "custname") = lCustName : .Item(.LastRow, "ioudate") = lIouDate
                .Item(.LastRow, "iouamt") = FormatFS(lSumAmt, gAmtFmt)
                .Item(.LastRow, "recvamt") = FormatFS(lSumRecv, gAmtFmt)
                .Item(.LastRow, "cleardate") = lClearDate
                .Item(.LastRow, "remark") = sRemark
                lrs.MoveNext()
            Loop
            tabResult.TabVisible = True
            tabPage.SelectedTab = tabResult
            lblSumTotal.Text = "銷貨總金額：" & FormatFS(lSumIOUAmt, gAmtFmt)
            DisplblMsg(lblMsg, "結清金額：" & FormatFS(lNowAmt, gAmtFmt) & _
                       "    收款金額：" & FormatFS(lSumRecvAmt, gAmtFmt), 0)
            .AutoSize(0, -1)
        End With
    End Sub

    ''' <summary>
    ''' Lists each receipt dated within the range, grouped by slip, with invoice, customer and
    ''' payment mode. When any rows exist, it appends per-payment-mode totals below.
    ''' </summary>
    Private Sub cmdQueryC_Click(sender As System.Object, e As System.EventArgs) Handles cmdQueryC.Click
        Dim lDateB As String
        Dim lDateE As String
        Dim i As Integer
        Dim lSinNo As String
        Dim nSumAmt As Decimal
        Dim lCustName As String
        Dim lSumAmt As Decimal
        Dim lIouDate As String
        Dim lQGrid As FitsGrid
        Dim lrs As FitsRS
        Dim lrs1 As FitsRS
        Dim lRecvDate As String
        Dim sRemark As String
        Dim sPayMode As String
        Dim sPayModeDscp As String
        Dim sInvNo As String

        lDateB = txtQueryDateB.Text.Trim
        lDateE = txtQueryDateE.Text.Trim

        lblMsg.Text = ""
        lblSumTotal.Text = ""
        cmdSave.Tag = cmdQueryC.Text
        If lDateB = "" OrElse lDateE = "" Then
            DisplblMsg(lblMsg, "查詢起迄日期必需輸入", 0)
            Exit Sub
        End If
        lQGrid = New FitsGrid(fgQueryData)
        lblQueryDateB.Text = lDateB
        lblQueryDateE.Text = lDateE
        lblQueryTitle.Text = "收款日期"
        With lQGrid
            .Rows = 1
            .Cols = 0
            .FormatString = "<銷貨單號|<發票號碼|<客戶名稱|^銷貨日期|>收款日期|>收款金額|付款方式|<備註"
            .ColNames = "iouno|InvNo|CustName|IouDate|RecvDate|RecvAmt|PayType|Remark"

            For i = 0 To .LastCol
                .FixedColAlign(i) = TextAlignEnum.CenterCenter
            Next
            .HighLight = False
            .Editable = False
            'Recv_i 收已結清帳款
            'Recv_o 實收帳款
            goFC.SQL = "select distinct iouno from recv_o " & _
                     " where recvdate >= " & goFC.QuotDate(lDateB) & _
                     "    and recvdate <= " & goFC.QuotDate(lDateE) & _
                     "    and  deptno = " & QuotStr(My.Application.DeptNo, False) & _
                     " order by  iouno "
            lrs = goFC.Execute("", 0)
            nSumAmt = 0
            Do Until lrs.EOF
                lSinNo = lrs("IouNo") & ""

                goFC.SQL = "select invno from sale_h where sinno = " & QuotStr(lSinNo, False)
                lrs1 = goFC.Execute("", 0)
                sInvNo = ""
                If lrs1.EOF = False Then sInvNo = lrs1("InvNo")

                goFC.SQL = "Select custname , ioudate from recv_i where iouno = " & QuotStr(lSinNo, False)
                lrs1 = goFC.Execute("", 0)
                lCustName = ""
                lIouDate = ""
                If lrs1.EOF = False Then
                    lCustName = lrs1("CustName") & ""
                    lIouDate = lrs1("ioudate") & ""
                    lIouDate = FormatFS(lIouDate, gCalendar)
                End If
                ' The same date bounds are repeated here, so receipts outside the range are not
                ' listed for a slip selected by the outer query.
                goFC.SQL = "select recvdate , recvamt , remark ,paymode from recv_o where iouno = " & QuotStr(lSinNo, False) & _
                           "    and recvdate >= " & goFC.QuotDate(lDateB) & _
                           "    and recvdate <= " & goFC.QuotDate(lDateE) & _
                           " order by recvdate "
                lrs1 = goFC.Execute("", 0)
                Do Until lrs1.EOF
                    lSumAmt = ValFS(lrs1("recvAmt") & "")
                    sRemark = lrs1("Remark") & ""
                    lRecvDate = lrs1("recvdate") & ""
                    sPayMode = lrs1("PayMode")
                    sPayModeDscp = goFC.CodeDscp("PayMode", sPayMode)
                    lRecvDate = FormatFS(lRecvDate, gCalendar)
                    ' Sums only the receipts listed in the grid; this is the total shown in the
                    ' message.
                    nSumAmt = nSumAmt + lSumAmt
                    .AddRow(lSinNo)
                    .Item(.LastRow, "custname") = lCustName : .Item(.LastRow, "ioudate") = lIouDate
                    .Item(.LastRow, "recvDate") = lRecvDate
                    .Item(.LastRow, "recvamt") = FormatFS(lSumAmt, gAmtFmt)
                    .Item(.LastRow, "remark") = sRemark
                    .Item(.LastRow, "InvNo") = sInvNo
                    .Item(.LastRow, "PayType") = sPayModeDscp
                    lrs1.MoveNext()
                Loop
                lrs.MoveNext()
            Loop
            ' The summary is appended only when detail rows exist. It starts with a blank
            ' separator row and a heading row whose two values fall into the first two columns.
            If .Rows > 1 Then
                Dim lRecvAmt As Decimal, lCodeDscp As String
                .AddRow("")
                .AddRow("付款方式" & vbTab & "金額")
                ' One row per payment mode, with the same date and department filter. For example,
                ' cash receipts of 1000 and 2000 plus a card receipt of 2000 give two rows: 3000
                ' and 2000.
                goFC.SQL = "select PayMode ,  sum ( recvamt) as sumamt " & _
                                     " from recv_o " & _
                                     " where recvdate >= " & goFC.QuotDate(lDateB) & _
                                     "    and recvdate <= " & goFC.QuotDate(lDateE) & _
                                     "    and  deptno = " & QuotStr(My.Application.DeptNo, False) & _
                                     " group by paymode  order by  paymode "
                lrs = goFC.Execute("", 0)
                Do Until lrs.EOF
                    lRecvAmt = ValFS(lrs("sumamt") & "")
                    sPayMode = lrs("PayMode")
                    lCodeDscp = goFC.CodeDscp("PayMode", sPayMode)
                    .AddRow(lCodeDscp & vbTab & Format(lRecvAmt, gAmtFmt))
                    lrs.MoveNext()
                Loop
            End If
            tabResult.TabVisible = True
            tabPage.SelectedTab = tabResult
            DisplblMsg(lblMsg, "收款金額：" & FormatFS(nSumAmt, gAmtFmt), 0)
            .AutoSize(0, -1)
        End With
    End Sub

    ''' <summary>
    ''' Lists every uncleared slip for this department, with no date range. It shows the sale
    ''' amount, the total received and the remaining balance for each slip.
    ''' </summary>
    Private Sub cmdQueryD_Click(sender As System.Object, e As System.EventArgs) Handles cmdQueryD.Click
        Dim i As Integer
        Dim lSinNo As String
        Dim lSumAmt As Decimal
        Dim lCustName As String
        Dim lIouAmt As Decimal
        Dim lIouDate As String
        Dim lQGrid As FitsGrid
        Dim lrs As FitsRS
        Dim lrs1 As FitsRS
        Dim nSumRecv As Decimal
        Dim nSumAmt As Decimal

        lblMsg.Text = ""
        lblSumTotal.Text = ""
        cmdSave.Tag = cmdQueryD.Text
        lQGrid = New FitsGrid(fgQueryData)
        ' The date labels are cleared because this query has no range.
        lblQueryDateB.Text = ""
        lblQueryDateE.Text = ""
        lblQueryTitle.Text = "查詢日期"
        With lQGrid
            .Rows = 1
            .Cols = 0
            .FormatString = "<銷貨單號|<客戶名稱|^銷貨日期|>銷貨金額|>已收金額|>未收金額|<銷貨備註"
            .ColNames = "iouno|CustName|IouDate|IouAmt|RecvAmt|NRAmt|Remark"

            For i = 0 To .LastCol
                .FixedColAlign(i) = TextAlignEnum.CenterCenter
            Next
            .HighLight = False
            .Editable = False
            ' In SQL, a null clearbill does not satisfy the <> 'Y' test, so only rows holding some
            ' other value are listed.
            goFC.SQL = "select iouno,  iouamt , ioudate , custname , remark from recv_i " & _
                     " where  clearbill <> 'Y' " & _
                     "    and deptno = " & QuotStr(My.Application.DeptNo, False) & _
                     " order by ioudate , iouno "
            lrs = goFC.Execute("", 0)
            nSumAmt = 0
            nSumRecv = 0
            Do Until lrs.EOF
                lSinNo = lrs("IouNo") & ""
                lIouDate = lrs("iouDate") & ""
                lIouDate = FormatFS(lIouDate, gCalendar)
                lIouAmt = ValFS(lrs("IouAmt") & "")
                lCustName = lrs("CustName") & ""
                Dim sRemark As String = lrs("Remark") & ""

                goFC.SQL = "Select sum(recvAmt) as sumAmt " & _
                        "from recv_o where iouno = " & QuotStr(lSinNo, False)
                lrs1 = goFC.Execute("", 0)
                lSumAmt = 0
                nSumAmt = nSumAmt + lIouAmt
                If Not lrs1.EOF Then
                    lSumAmt = ValFS(lrs1("sumAmt") & "")
                End If

                nSumRecv = nSumRecv + lSumAmt
                .AddRow(lSinNo)
                .Item(.LastRow, "custname") = lCustName : .Item(.LastRow, "ioudate") = lIouDate
                .Item(.LastRow, "iouamt") = FormatFS(lIouAmt, gAmtFmt)
                .Item(.LastRow, "recvamt") = FormatFS(lSumAmt, gAmtFmt)
                ' Balance per slip: a sale of 5000 with 3200 received shows 1800.
                .Item(.LastRow, "NRAmt") = FormatFS((lIouAmt - lSumAmt), gAmtFmt)
                .Item(.LastRow, "remark") = sRemark
                lrs.MoveNext()
            Loop
            tabResult.TabVisible = True
            tabPage.SelectedTab = tabResult
            ' The unpaid total is the sum of all sale amounts minus all receipts, matching the sum
            ' of the per-row balances.
            lblSumTotal.Text = "未收款金額：" & FormatFS((nSumAmt - nSumRecv), gAmtFmt)
            DisplblMsg(lblMsg, "應收總金額：" & FormatFS(nSumAmt, gAmtFmt) & _
                       "    收款金額：" & FormatFS(nSumRecv, gAmtFmt), 0)
            .AutoSize(0, -1)
        End With
    End Sub

    ''' <summary>
    ''' Reloads the store name list from the remote connection, filtered by the selected corporation
    ''' and ordered by listno. Only the customer names are added to the list.
    ''' </summary>
    Private Sub cboStoreType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboStoreType.SelectedIndexChanged
        Dim lrs As FitsRS

        cntRMT.SQL = "Select custname , custno , listno from custdata where  corpname = " & QuotStr(cboStoreType.Text, False) & _
                     " order by listno "
        lrs = cntRMT.Execute("", 0)
        ' The list is cleared first so it holds only the stores of the current selection.
        cboStoreName.Items.Clear()
        Do Until lrs.EOF
            cboStoreName.Items.Add(lrs("CustName") & "")
            lrs.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' Fills the customer grid with this department's customers, as number and name, ordered by
    ''' number, then shows that tab.
    ''' </summary>
    Private Sub cmdOther_Click(sender As System.Object, e As System.EventArgs) Handles cmdOther.Click
        Dim lrs As FitsRS
        Dim lG As FitsGrid

        goFC.SQL = "select custno , custname from deptcust where deptno =  " & QuotStr(My.Application.DeptNo, False) & _
                   " order by custno "
        lrs = goFC.Execute("", 0)
        lG = New FitsGrid(fgCust)
        With lG
            ' Setting Rows to 1 drops previous rows, so reopening the tab does not duplicate
            ' customers.
            .Rows = 1
            Do Until lrs.EOF
                .AddRow(lrs("CustNo") & vbTab & lrs("CustName"))
                lrs.MoveNext()
            Loop
        End With
        tabOther.TabVisible = True
        tabPage.SelectedTab = tabOther
    End Sub

    ''' <summary>
    ''' Highlights the newly selected customer row. The form stays disabled while rows are
    ''' recoloured; EndSub re-enables it on both the normal path and the error path.
    ''' </summary>
    Private Sub fgCust_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgCust.AfterRowColChange
        Dim i As Integer, lG As FitsGrid
        On Error GoTo ErrHand
        Me.Enabled = False
        Select Case e.NewRange.r1
            ' The same row means only the column changed, so no recolouring is done.
            Case e.OldRange.r1
            Case Else
                lG = New FitsGrid(fgCust)
                ' Every data row is reset to white first, so at most one row stays highlighted.
                For i = 1 To lG.LastRow
                    lG.SetRowBackColor(i, Color.White)
                Next
                Select Case e.NewRange.r1
                    ' A row below 1 means no data row is selected, for example -1 or the header.
                    ' All rows are left white.
                    Case Is < 1
                    Case Else
                        lG.SetRowBackColor(e.NewRange.r1, Color.LemonChiffon)
                End Select
        End Select
EndSub:
        On Error Resume Next
        Me.Enabled = True
        Exit Sub
ErrHand:
        ErrorProc("fgCust_AfterRowColChange")
        Resume EndSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Removes the selected customer from this department, both in deptcust and in the grid.
    ''' </summary>
    Private Sub cmdDelteCust_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelteCust.Click
        Dim lG As New FitsGrid(fgCust)
        ' Returns when there is only the header row, or when the current row is outside 1 to
        ' LastRow, so a header or invalid row is never deleted.
        If lG.Rows = 1 Then Exit Sub
        Dim lNowRow As Integer = lG.Row
        If lNowRow < 1 Then Exit Sub
        If lNowRow > lG.LastRow Then Exit Sub
        Dim lCustNo As String = lG.Item(lNowRow, "CustNo")
        ' The database row is deleted before the grid row. If Execute throws, the grid still shows
        ' the customer.
        goFC.SQL = " delete from deptcust where custno = " & QuotStr(lCustNo, False) & " and deptno = " & _
                   QuotStr(My.Application.DeptNo, False)
        goFC.Execute("", 0)
        lG.RemoveRow(lNowRow)
    End Sub
End Class
