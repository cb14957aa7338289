''' <summary>
''' Lists customers from the cust table in a FitsGrid and lets the user pick one, returning the full
''' record. PickCust resets the filters, fills the grid through InitForm and shows the form modally.
''' cmdSelectCust_Click sets DialogResult to OK, and PickCust then reloads that customer by number.
''' InitForm rebuilds the query from the search text and the show-all check box, and runs again on
''' Enter, on clear and when that box changes. The mGetData flag suppresses row recoloring while the
''' grid fills.
''' </summary>
Public Class fmQueryCust

    Private mGrid As FitsGrid
    ''' <summary>
    ''' Set to True while InitForm loads rows, so that fgList_AfterRowColChange returns at once. If
    ''' the query finds nothing, InitForm exits before resetting it, so highlighting stays off until
    ''' a later load succeeds.
    ''' </summary>
    Private mGetData As Boolean = False

    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 後加入任何初始設定。
        mGrid = New FitsGrid(fgList)

        chkDispCust.Checked = False

        With mGrid
            .Rows = 1
            .FixedRows = 1
            .FixedCols = 0

            ' Captions and ColNames pair by position across seven columns, and the code reads
            ' cells by ColNames keys such as CustNo, so both lists must keep the same order and
            ' count.
            .FormatString = "<客戶編號|<簡稱|<客戶名稱|<電話|<傳真|^統編1|^統編2"
            .ColNames = "CustNo|CustSName|CustName|Tel|Fax|BNo1|BNo2"
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never

            Dim lIndex As Integer
            For lIndex = 0 To .LastCol
                .FixedColAlign(lIndex) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Next
            .ExtendLastCol = True

            .AutoSize(0, -1)
        End With

    End Sub

    Private Sub InitForm()

        mGetData = True

        ' The always-true "where 1 = 1" lets each optional filter below be appended with a leading
        ' "and".
        FitsDB.goFC.SQL = "select custno , custname, custsname , tel , fax ,bno1 , bno2  " & _
                                                        "from cust  where 1 = 1   "

        Dim lRS As FitsRS
        Dim lIndex As Integer
        Dim lMsg As String
        ' Non-empty search text wins over the show-all check box and matches it as a substring
        ' (%text%) in any of the seven columns; for example, 12 matches a customer whose tel
        ' contains 12.
        If txtFindText.Text.Trim <> "" Then
            FitsDB.goFC.SQL = FitsDB.goFC.SQL & " and  " & _
                                     "( custno like " & bmBase.QuotStr("%" & txtFindText.Text.Trim & "%", False) & " or " & _
                                     "custname like " & bmBase.QuotStr("%" & txtFindText.Text.Trim & "%", False) & " or " & _
                                     "custsname like " & bmBase.QuotStr("%" & txtFindText.Text.Trim & "%", False) & " or " & _
                                     "tel like " & bmBase.QuotStr("%" & txtFindText.Text.Trim & "%", False) & " or " & _
                                     "fax like " & bmBase.QuotStr("%" & txtFindText.Text.Trim & "%", False) & " or " & _
                                     "bno1 like " & bmBase.QuotStr("%" & txtFindText.Text.Trim & "%", False) & " or " & _
                                     "bno2 like " & bmBase.QuotStr("%" & txtFindText.Text.Trim & "%", False) & ")"
        ElseIf chkDispCust.Checked = False Then
            ' The 1 is Replace's start position, not a count, so every occurrence in gCustName is
            ' replaced and the whole string is kept.
            Dim lCSales As String = Replace(bmBase.gCustName, "定", "光", 1)
            ' With no search text and show-all unchecked, only rows whose csales matches lCSales
            ' are listed.
            FitsDB.goFC.SQL = FitsDB.goFC.SQL & "and csales = " & bmBase.QuotStr(lCSales, False)
        End If

        FitsDB.goFC.SQL = FitsDB.goFC.SQL & " order by custno "

        lRS = FitsDB.goFC.Execute("", 0)
        ' Resetting to 1 keeps only the header row, which is why Rows = 1 means "no results"
        ' elsewhere in the form.
        mGrid.Rows = 1

        ' PickCust sees Rows = 1 after this message and returns False without showing the dialog.
        If lRS.EOF Then
            lMsg = "未設定客戶資料"
            frmSure.ShowMsg(lMsg, App.Title, False)
            Exit Sub
        End If
        Do While Not lRS.EOF
            ' AddRow fills the first column (CustNo), and the other cells are set on the row it
            ' appends, which is LastRow.
            mGrid.AddRow((lRS("CustNo") & ""))
            mGrid(mGrid.LastRow, "CustName") = (lRS("CustName") & "")
            mGrid(mGrid.LastRow, "CustSName") = (lRS("CustSName") & "")
            mGrid(mGrid.LastRow, "tel") = (lRS("tel") & "")
            mGrid(mGrid.LastRow, "fax") = (lRS("fax") & "")
            mGrid(mGrid.LastRow, "bno1") = (lRS("bno1") & "")
            mGrid(mGrid.LastRow, "bno2") = (lRS("bno2") & "")
            lRS.MoveNext()
        Loop
        mGrid.AutoSize(0, -1)
        ' Every data row is whitened because highlighting was skipped during the load.
        For lIndex = 1 To mGrid.LastRow
            mGrid.SetRowBackColor(lIndex, Color.White)
        Next
        mGetData = False
        ' Row 0 is the header, so nothing is selected after a refresh; cmdSelectCust_Click refuses
        ' a Row below 1.
        mGrid.Row = 0
        chkCommonCust.Checked = False
    End Sub
    ''' <summary>
    ''' Returns False when the default query finds no customers or when the user cancels. Otherwise
    ''' it fills pCust from a fresh select * of the chosen customer number.
    ''' </summary>
    Public Function PickCust(ByRef pCust As CUST) As Boolean

        txtFindText.Text = ""
        chkCommonCust.Checked = False
        ' If the box was checked, this fires chkDispCust_CheckedChanged, which runs InitForm once
        ' before the explicit call below.
        chkDispCust.Checked = False

        Call InitForm()
        If mGrid.Rows = 1 Then Return False

        If ShowDialog() = Windows.Forms.DialogResult.Cancel Then Return False

        Dim lCustNo As String

        ' cmdSelectCust_Click sets OK only after checking that Row is at least 1.
        lCustNo = mGrid(mGrid.Row, "CustNo")

        FitsDB.goFC.SQL = "select * from cust where custno = " & bmBase.QuotStr(lCustNo, False)

        Dim lRS As FitsRS
        lRS = FitsDB.goFC.Execute("", 0)
        pCust = New CUST(lRS)
        Return True
    End Function

    ''' <summary>
    ''' Problems are written to lblMsg without closing the form. With chkCommonCust checked, the
    ''' customer is saved under the current department in deptcust, with the short name as CustName,
    ''' unless that deptno/custno pair already exists, so repeats add no duplicates.
    ''' </summary>
    Private Sub cmdSelectCust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectCust.Click
        Try
            lblMsg.Text = ""
            If mGrid.Rows = 1 Then
                lblMsg.Text = "請先查詢客戶資料!"
                Exit Sub
            End If
            If mGrid.Row < 1 Then
                lblMsg.Text = "請先選擇一筆客戶資料!"
                Exit Sub
            End If

            Dim lDeptCust As DeptCust
            Dim lRS As FitsRS

            If chkCommonCust.Checked = True Then
                lDeptCust = New DeptCust
                lDeptCust.DeptNo() = My.Application.DeptNo
                lDeptCust.CustNo() = mGrid(mGrid.Row, "CustNo")
                lDeptCust.CustName() = mGrid(mGrid.Row, "CustSName")
                FitsDB.goFC.SQL = "select rno from deptcust " & _
                                                " where deptno = " & bmBase.QuotStr(lDeptCust.DeptNo(), False) & _
                                                "      and custno = " & bmBase.QuotStr(lDeptCust.CustNo(), False)
                lRS = FitsDB.goFC.Execute("", 0)
                If lRS.EOF Then
                    lDeptCust.AddNew(FitsDB.goFC)
                End If
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Call bmBase.ErrorProc("cmdSelectCust_Click")
        End Try
    End Sub

    ''' <summary>
    ''' A change within the same row, where only the column moved, does nothing. Otherwise all rows
    ''' turn white and the new row, if it is not the header, turns LemonChiffon. The form is
    ''' disabled while this runs; on error, Resume Next carries on so re-enabling is still reached.
    ''' </summary>
    Private Sub fgList_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgList.AfterRowColChange
        On Error GoTo LErrors

        Me.Enabled = False

        Dim lIndex As Integer
        If mGetData = True Then
            Me.Enabled = True
            Exit Sub
        End If
        Select Case e.NewRange.r1
            Case e.OldRange.r1
            Case Else
                If mGrid.Rows = 1 Then Exit Select
                For lIndex = 1 To mGrid.LastRow
                    mGrid.SetRowBackColor(lIndex, Color.White)
                Next
                Select Case e.NewRange.r1
                    Case Is >= 1
                        mGrid.SetRowBackColor(e.NewRange.r1, Color.LemonChiffon)
                End Select
        End Select

        Me.Enabled = True

        Exit Sub

LErrors:
        Call bmBase.ErrorProc("fgList_AfterRowColChange")
        Resume Next

    End Sub

    ''' <summary>
    ''' Searches downward from the row after the current one, skipping hidden rows, for a
    ''' case-insensitive match in CustNo, CustName or CustSName, then selects that row and scrolls
    ''' it to the top. It does not wrap, so with no later match the selection stays where it is.
    ''' </summary>
    Private Sub FindCust(ByVal pRow As Integer)
        Dim lRow As Integer

        If txtFindText.Text.Trim = "" Then Exit Sub

        For lRow = mGrid.Row + 1 To mGrid.LastRow
            If mGrid.RowHidden(lRow) = True Then Continue For
            If InStr(mGrid.Item(lRow, "CustNo").ToLower, txtFindText.Text.Trim.ToLower) > 0 Then
                mGrid.Row = lRow
                mGrid.TopRow = lRow
                Exit For
            End If
            If InStr(mGrid.Item(lRow, "CustName").ToLower, txtFindText.Text.Trim.ToLower) > 0 Then
                mGrid.Row = lRow
                mGrid.TopRow = lRow
                Exit For
            End If
            If InStr(mGrid.Item(lRow, "CustSName").ToLower, txtFindText.Text.Trim.ToLower) > 0 Then
                mGrid.Row = lRow
                mGrid.TopRow = lRow
                Exit For
            End If
        Next
    End Sub

    Private Sub txtFindText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFindText.TextChanged
    End Sub

    Private Sub txtFindText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFindText.KeyDown

        ' Enter re-queries with the current text and clears the common-customer choice.
        If e.KeyCode = Keys.Enter Then
            chkCommonCust.Checked = False
            Call InitForm()
        End If
    End Sub

    ''' <summary>
    ''' Once, when the dialog first shows: not again when it becomes active after another window
    ''' or a message box, which would move the chosen row and empty the search text.
    ''' </summary>
    Private Sub fmQueryCust_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        txtFindText.Focus()
        ' Row 1 is the first customer, because row 0 is the header.
        mGrid.Row = 1
        txtFindText.Text = ""

    End Sub

    Private Sub fgList_AfterSort(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.SortColEventArgs) Handles fgList.AfterSort

        ' Sorting reorders the rows, so the first data row is selected instead of keeping the old
        ' row index.
        mGrid.Row = 1

    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        txtFindText.Text = ""
        Me.lblMsg.Text = ""
        ' With the text empty, InitForm falls back to the show-all check box filter.
        Call InitForm()
    End Sub

    Private Sub chkDispCust_CheckedChanged(sender As Object, e As EventArgs) Handles chkDispCust.CheckedChanged
        ' The text is cleared first because non-empty search text would override the check box in
        ' InitForm.
        txtFindText.Text = ""
        chkCommonCust.Checked = False
        Call InitForm()
    End Sub
End Class
