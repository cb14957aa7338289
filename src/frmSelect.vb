''' <summary>從查詢結果選一筆</summary>
Public Class frmSelect
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Details view with whole-row, single selection; HideSelection False keeps the chosen row
    ''' highlighted while focus is on a button.
    ''' </summary>
    Friend WithEvents lvwList As New ListView With {.Location = New Point(10, 10), .Size = New Size(460, 260), .View = View.Details, .FullRowSelect = True, .MultiSelect = False, .HideSelection = False}
    Friend cmdOK As New Button With {.Text = "確定", .Location = New Point(150, 280), .DialogResult = DialogResult.OK}
    Friend cmdCancel As New Button With {.Text = "取消", .Location = New Point(250, 280), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.ClientSize = New Size(480, 315)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "請選擇"
        Me.Controls.AddRange(New Control() {lvwList, cmdOK, cmdCancel})
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
    End Sub

    ''' <summary>列出 pRS 各列(欄名 "a|b|c"), 選到那列的第一欄放在psSelected</summary>
    Public Function ShowSelect(ByRef psSelected As String, ByVal pRS As FitsRS, ByVal psCaptions As String, ByVal p4 As String, ByVal p5 As String) As Boolean
        Dim lsCap() As String = Split(psCaptions, "|")
        ' Clear removes the columns as well as the items, so each call rebuilds the columns from
        ' psCaptions, one column 150 pixels wide per caption.
        lvwList.Clear()
        For Each ls As String In lsCap
            lvwList.Columns.Add(ls, 150)
        Next
        ' Reads pRS from its current record to the end and leaves it at EOF, so the caller must
        ' position it before the call.
        Do While Not pRS.EOF
            Dim lItem As New ListViewItem(pRS.Item(0) & "")
            ' Sub-items stop at whichever is fewer, captions or fields: with 3 captions and 5
            ' fields only fields 1 and 2 are added, and with 3 captions and 2 fields only field 1.
            For i As Integer = 1 To Math.Min(lsCap.Length, pRS.FieldCount) - 1
                lItem.SubItems.Add(pRS.Item(i) & "")
            Next
            lvwList.Items.Add(lItem)
            pRS.MoveNext()
        Loop
        ' The first row is preselected so that Enter returns it without a click.
        If lvwList.Items.Count > 0 Then lvwList.Items(0).Selected = True
        ' Cancel, closing the window, or an empty list returns False and leaves psSelected
        ' unchanged.
        If Me.ShowDialog() <> DialogResult.OK OrElse lvwList.SelectedItems.Count = 0 Then Return False
        psSelected = lvwList.SelectedItems(0).Text
        Return True
    End Function

    Private Sub lvwList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvwList.DoubleClick
        ' Closes as OK even when nothing is selected, in which case ShowSelect returns False.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
