''' <summary>訊息/確認視窗: 確定, 或 是/否</summary>
Public Class frmMsg
    Inherits System.Windows.Forms.Form
    Friend lblMsg As New Label With {.Location = New Point(12, 12), .Size = New Size(356, 110), .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
    ''' <summary>
    ''' All three buttons are added once; ShowMsg makes either OK alone, centered, or the Yes and No
    ''' pair visible.
    ''' </summary>
    Friend cmdOK As New Button With {.Name = "cmdOK", .Text = "確定", .Location = New Point(150, 130), .DialogResult = DialogResult.OK}
    Friend cmdYes As New Button With {.Name = "cmdYes", .Text = "是", .Location = New Point(108, 130), .DialogResult = DialogResult.Yes}
    Friend cmdNo As New Button With {.Name = "cmdNo", .Text = "否", .Location = New Point(196, 130), .DialogResult = DialogResult.No}

    Public Sub New()
        Me.ClientSize = New Size(380, 165)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Controls.AddRange(New Control() {lblMsg, cmdOK, cmdYes, cmdNo})
    End Sub

    ''' <summary>pbYesNo: 是/否, 傳回 True 為「是」; 否則只有確定</summary>
    Public Function ShowMsg(ByVal psMsg As String, Optional ByVal psTitle As String = "", Optional ByVal pbYesNo As Boolean = False) As Boolean
        lblMsg.Text = psMsg
        ' An empty title falls back to the application's title.
        Me.Text = If(psTitle = "", App.Title, psTitle)
        cmdOK.Visible = Not pbYesNo
        cmdYes.Visible = pbYesNo
        cmdNo.Visible = pbYesNo
        ' In OK-only mode OK is both the accept and the cancel button, so Enter and Esc both close
        ' with OK and return True; in yes/no mode Esc answers No.
        Me.AcceptButton = If(pbYesNo, cmdYes, cmdOK)
        Me.CancelButton = If(pbYesNo, cmdNo, cmdOK)
        Dim r As DialogResult = Me.ShowDialog()
        ' Only OK or Yes gives True; No, or closing the window from its title bar, gives False.
        Return r = DialogResult.OK OrElse r = DialogResult.Yes
    End Function
End Class
