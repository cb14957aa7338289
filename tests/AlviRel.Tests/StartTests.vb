''' <summary>The connection from the ini and the login.</summary>
Public Class StartTests
    Public Sub TestConnectionFromIni()
        Check(Global.AlviRel.My.MyProject.Application.ConnetHost(), "connects through [DB] Host")
        ' The database name is taken from the DATABASE= part of the [DB] Host connection string
        ' and must be non-empty.
        Dim db = Text.RegularExpressions.Regex.Match(getIni(gINIFile, "DB", "Host"), "DATABASE=([^;]*)").Groups(1).Value
        Check(db <> "" AndAlso Scalar("select current_database()") = db, "the database named in the ini")
    End Sub

    Public Sub TestLoginWrongThenRight()
        Dim lf As New fmLogin
        ' Answers are queued before ShowLogin blocks: a login with no department, then one with
        ' password 999 for department 001, the OK of the message box, and then the right password.
        Answer(Sub(f)
                   Dim l = CType(f, fmLogin)
                   l.cboDept.SelectedIndex = -1
                   l.cmdLogin.PerformClick()
                   l.cboDept.SelectedValue = "001"
                   l.txtPassword.Text = "999"
                   l.cmdLogin.PerformClick()
               End Sub)
        Answer(Sub(f) CType(f, frmMsg).cmdOK.PerformClick())
        Answer(Sub(f)
                   Dim l = CType(f, fmLogin)
                   l.txtPassword.Text = "1234"
                   l.cmdLogin.PerformClick()
               End Sub)
        Check(lf.ShowLogin() = True, "logged in")
        Check(Saw("密碼不符"), "wrong password refused")
        ' A successful login sets DeptNo and gCustName, here 001 and 台北門市.
        Check(Global.AlviRel.My.MyProject.Application.DeptNo = "001" AndAlso gCustName = "台北門市", "department set")
    End Sub
End Class
