''' <summary>
''' Lets the user pick a sales department and log in by matching the typed text against that
''' department's progcode value. ShowLogin loads the department list, shows the form modally and
''' returns mbOK, which only cmdLogin_Click sets to True. Both buttons hide the form instead of
''' closing it, which ends ShowDialog.
''' </summary>
Public Class fmLogin

#Region "Declare"
    Private mDeptList As New List(Of xxCODE)
    Private mbOK As Boolean = False

#End Region

#Region "Init"
    Private Sub InitForm()
        Dim lrs As FitsRS
        Dim lo As xxCODE
        Try
            ' Reset on every ShowLogin call so that an earlier successful login does not carry
            ' into a later one.
            mbOK = False
            goFC.SQL = "select code  , dscp , progcode from xxcode where codetype = 'SaleDept' order by code  "
            lrs = goFC.Execute("", 0)
            cboDept.Items.Clear()
            mDeptList.Clear()
            Do While Not lrs.EOF
                lo = New xxCODE(lrs)
                mDeptList.Add(lo)
                lrs.MoveNext()
            Loop

            ' mDeptList keeps the same order as the combo entries, and cmdLogin_Click relies on
            ' that to look up the selected entry by SelectedIndex.
            cboDept.DataSource = mDeptList
            cboDept.DisplayMember = "dscp"
            cboDept.ValueMember = "code"

        Catch ex As Exception
            ErrorProc("fmLogin.InitForm")
        End Try
    End Sub

#End Region

#Region "login"
    Public Function ShowLogin()
        InitForm()
        Me.ShowDialog()
        Return mbOK
    End Function

    Private Sub cmdLogin_Click(sender As System.Object, e As System.EventArgs) Handles cmdLogin.Click
        Dim i As Integer = cboDept.SelectedIndex
        ' With no department selected, the index is -1 (for example when the list is empty), so
        ' the form simply stays open.
        If i < 0 Then Exit Sub
        Dim lo As xxCODE = mDeptList.Item(i)
        Dim lPwd As String = lo.ProgCode

        ' The comparison ignores case, so typing "ABC" matches a stored "abc".
        If txtPassword.Text.ToLower = lPwd.ToLower Then
            gCustName = cboDept.Text
            My.Application.DeptNo = cboDept.SelectedValue
            My.Application.LoginPassword = lPwd
            ' Both values are saved only when the box is checked; otherwise any previously saved
            ' values are left unchanged.
            If chkSave.Checked Then
                SaveSetting("FIBO", App.EXEName, "DeptNo", cboDept.SelectedValue)
                SaveSetting("FIBO", App.EXEName, "Password", txtPassword.Text)
            End If
            mbOK = True
            Me.Hide()
        Else
            frmMsg.ShowMsg("密碼不符,請重新輸入!", App.EXEName, False)
        End If
    End Sub

    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        mbOK = False
        Me.Hide()
    End Sub

    Private Sub chkSave_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSave.CheckedChanged
        ' Stored as the text "True" or "False" on every toggle, whether or not a login succeeds.
        SaveSetting("FIBO", App.EXEName, "chkSave", CStr(chkSave.Checked))
    End Sub
#End Region

End Class
