''' <summary>
''' A modal picker that lists every row of the stk table in a grid, narrows the list by LType from a
''' combo box, and finds rows by a number or name fragment typed in a text box. The constructor
''' loads the grid and the combo once, so later calls reuse the same rows. STKPick resets the form,
''' shows it as a dialog, and on acceptance re-reads the highlighted stkno into a new STK. Filtering
''' only hides rows, so the search and the OK check must cope with hidden rows.
''' </summary>
Public Class fmPickSTK

    ''' <summary>
    ''' Wraps fgList, and all row and column access below goes through it by the names given in
    ''' ColNames.
    ''' </summary>
    Dim mGrid As FitsGrid

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Now Add any initialization after the InitializeComponent() call.
        mGrid = New FitsGrid(fgList)

        With mGrid
            .Rows = 1
            .FixedCols = 2
            .FixedRows = 1
            .FormatString = "<大類別|<物料編號|<物料名稱|<單位|規格"
            ' These names pair with the FormatString captions in the same order, and the other
            ' methods read cells by them.
            .ColNames = "LType|STKNo|STKName|unit|stkdscp"
            .SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
            .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
            Dim lcCol As Integer
            For lcCol = 0 To .LastCol
                .FixedColAlign(lcCol) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Next

            goFC.SQL = " select ltype, STKNo,STKName,unit,stkdscp from stk order by stkno "
            Dim lrs As FitsRS = goFC.Execute("", 0)
            .LoadFG(lrs)

            .ExtendLastCol = True
            .AutoSize(0, -1)
        End With

        Dim lcLType As String
        goFC.SQL = " select distinct  ltype from stk order by ltype "
        Dim lrsLType As FitsRS = goFC.Execute("", 0)
        cboLType.Items.Clear()
        ' The first entry means no filter, and cboLType_SelectedIndexChanged compares against this
        ' exact text, so both places must change together.
        cboLType.Items.Add("全部")
        While lrsLType.EOF = False
            ' Appending "" turns a null LType into an empty string before it is added.
            lcLType = lrsLType.Item("LType") & ""
            cboLType.Items.Add(lcLType)
            lrsLType.MoveNext()
        End While
        cboLType.DropDownStyle = ComboBoxStyle.DropDownList
        ' Moving from no selection to index 0 raises SelectedIndexChanged, which leaves every row
        ' visible.
        cboLType.SelectedIndex = 0


    End Sub

    Private Sub InitForm()
        ClearForm(Me)
    End Sub

    Public Function STKPick(ByRef pItem As STK) As Boolean
        InitForm()
        ' This makes each pick start unfiltered, and if the index is already 0 no event fires.
        cboLType.SelectedIndex = 0

        If ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Return False
        End If

        ' The full record is fetched again by the highlighted stkno. Cancel returns early, so
        ' pItem keeps its old value.
        goFC.SQL = "Select * from stk where stkno = " & QuotStr(mGrid.Item(mGrid.Row, "stkno"), False)
        Dim lrs As FitsRS = goFC.Execute("", 0)

        pItem = New STK(lrs)

        Return True
    End Function


    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        cboLType.SelectedIndex = 0
        txtFindText.Text = ""
        Me.lblMsg.Text = ""
    End Sub

    Private Sub cmdSelectSTK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectSTK.Click
        Try
            Me.lblMsg.Text = ""

            ' One row means only the header is present.
            If mGrid.Rows = 1 Then
                Me.lblMsg.Text = "沒有物料資料!"
                Exit Sub
            End If

            ' Row 0 is the header, where the filter handler parks a hidden selection.
            If mGrid.Row < 1 Then
                Me.lblMsg.Text = "請先選擇一筆物料!"
                Exit Sub
            End If

            ' Setting DialogResult closes the dialog, and ShowDialog in STKPick returns OK.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
        End Try

    End Sub

    Private Sub cboLType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLType.SelectedIndexChanged
        Dim lcLType As String
        lcLType = cboLType.SelectedItem
        Dim lcRow As Integer
        For lcRow = 1 To mGrid.LastRow
            If lcLType = "全部" Then
                mGrid.RowHidden(lcRow) = False
            ElseIf lcLType = mGrid.Item(lcRow, "ltype") Then
                mGrid.RowHidden(lcRow) = False
            Else
                mGrid.RowHidden(lcRow) = True
            End If
        Next
        ' A current row that the filter hides is left for the header, so none is picked.
        If mGrid.Row > 0 AndAlso mGrid.RowHidden(mGrid.Row) Then mGrid.Row = 0
        ' This raises TextChanged, and FindSTK then exits at once on the empty text.
        txtFindText.Text = ""
    End Sub

    Private Sub FindSTK(ByVal pRow As Integer)
        If txtFindText.Text.Trim = "" Then Exit Sub
        Dim lcRow As Integer = 0
        ' The search starts after pRow, skips hidden rows, and tests the number before the name as
        ' a case-insensitive substring.
        For lcRow = pRow + 1 To mGrid.LastRow
            If mGrid.RowHidden(lcRow) Then Continue For
            If InStr(mGrid.Item(lcRow, "STKNo").ToLower, txtFindText.Text.Trim.ToLower) > 0 Then
                mGrid.Row = lcRow
                mGrid.TopRow = lcRow
                Exit For
            ElseIf InStr(mGrid.Item(lcRow, "stkname").ToLower, txtFindText.Text.Trim.ToLower) > 0 Then
                mGrid.Row = lcRow
                mGrid.TopRow = lcRow
                Exit For
            End If
        Next
        ' For example, with pRow 5 and LastRow 10 and no match, lcRow ends at 11, so the search
        ' wraps from the top. The pRow <> 0 test stops a second wrap.
        If pRow <> 0 AndAlso lcRow > mGrid.LastRow Then
            FindSTK(0)
        End If
    End Sub


    Private Sub txtFindText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFindText.KeyDown
        If e.KeyCode = Keys.F3 Then
            ' F3 moves to the next match after the current row.
            FindSTK(mGrid.Row)
        End If

    End Sub

    Private Sub txtFindText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFindText.TextChanged
        ' Each edit restarts the search from the first row.
        FindSTK(0)
    End Sub

    Private Sub fgList_AfterSort(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.SortColEventArgs) Handles fgList.AfterSort
        ' After a sort the first data row becomes the selection.
        fgList.Row = 1
    End Sub

    Private Sub fgList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgList.Click

    End Sub
End Class
