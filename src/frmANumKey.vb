''' <summary>輸入一個值</summary>
Public Class frmANumKey
    Inherits System.Windows.Forms.Form
    Friend lblPrompt As New Label With {.Location = New Point(12, 12), .Size = New Size(276, 36)}
    Friend txtInput As New TextBox With {.Location = New Point(12, 52), .Width = 276}
    ''' <summary>
    ''' Setting DialogResult on each button closes the dialog with that result when clicked, which
    ''' ShowInput2 then checks.
    ''' </summary>
    Friend cmdOK As New Button With {.Text = "確定", .Location = New Point(60, 88), .DialogResult = DialogResult.OK}
    Friend cmdCancel As New Button With {.Text = "取消", .Location = New Point(160, 88), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.ClientSize = New Size(300, 124)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Controls.AddRange(New Control() {lblPrompt, txtInput, cmdOK, cmdCancel})
        ' Enter presses OK and Esc presses Cancel.
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
    End Sub

    ''' <summary>輸入的文字放在 psValue; 取消傳回 False</summary>
    Public Function ShowInput2(ByRef psValue As String, ByVal psPrompt As String, Optional ByVal psDefault As String = "") As Boolean
        lblPrompt.Text = psPrompt
        Me.Text = App.Title
        txtInput.Text = psDefault
        ' The default is selected and focused so typing replaces it.
        txtInput.SelectAll()
        Me.ActiveControl = txtInput
        ' Any close other than OK (Cancel, Esc or the title bar's close box) returns False and
        ' leaves psValue unchanged.
        If Me.ShowDialog() <> DialogResult.OK Then Return False
        ' The text is passed back as typed, untrimmed and possibly empty.
        psValue = txtInput.Text
        Return True
    End Function
End Class
