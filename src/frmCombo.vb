''' <summary>在表格 fgCode 中選一項</summary>
Public Class frmCombo
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The caller fills this grid before calling PickList; the row that is current when the dialog
    ''' closes as OK gives its column 0 text as the result.
    ''' </summary>
    Friend WithEvents fgCode As New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend cmdOK As New Button With {.Text = "確定", .Location = New Point(20, 270), .DialogResult = DialogResult.OK}
    Friend cmdCancel As New Button With {.Text = "取消", .Location = New Point(120, 270), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.ClientSize = New Size(220, 305)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "請選擇"
        fgCode.Location = New Point(10, 10)
        fgCode.Size = New Size(200, 250)
        ' Two columns, none fixed, and one fixed header row, so a new form has no selectable row,
        ' and PickList returns False until the caller adds rows below the header.
        fgCode.Cols = 2
        fgCode.FixedCols = 0
        fgCode.Rows = 1
        fgCode.FixedRows = 1
        fgCode.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.Controls.AddRange(New Control() {fgCode, cmdOK, cmdCancel})
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
    End Sub

    ''' <summary>傳回選到那列的第 0 欄; 取消傳回 False</summary>
    Public Function PickList(ByRef psItem As String, ByVal ParamArray psArgs() As String) As Boolean
        ' Starts on the first row under the header, so that Enter or OK at once picks it; with
        ' only the header row the current row is left as it is.
        If fgCode.Rows > fgCode.FixedRows Then fgCode.Row = fgCode.FixedRows
        ' Cancel, closing the window, or a current row still in the header all return False and
        ' leave psItem unchanged.
        If Me.ShowDialog() <> DialogResult.OK OrElse fgCode.Row < fgCode.FixedRows Then Return False
        psItem = fgCode.TextMatrix(fgCode.Row, 0)
        Return True
    End Function

    Private Sub fgCode_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles fgCode.DoubleClick
        ' Setting DialogResult closes the modal dialog; a double-click on the header row is
        ' ignored.
        If fgCode.Row >= fgCode.FixedRows Then Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub fgCode_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles fgCode.KeyDown
        ' Enter closes as OK without a header check, but PickList still returns False if the
        ' current row is the header.
        If e.KeyCode = Keys.Enter Then Me.DialogResult = DialogResult.OK
    End Sub
End Class
