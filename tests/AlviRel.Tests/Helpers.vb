Imports System.Reflection

''' <summary>
''' Answers the program's modal dialogs while a handler waits on them: a timer on the UI thread
''' hands each dialog that shows to the next queued answer, and keeps the text it showed. A
''' message box with only OK is answered OK when nothing is queued; any other dialog that
''' nothing answers is closed and reported.
''' </summary>
Public Module Dlg
    Private mQueue As New Queue(Of Action(Of Form))
    Private mTimer As Timer
    Private mSeen As New HashSet(Of Form)
    Public Shown As New List(Of String)
    Public Unexpected As String = ""

    Public Sub Start()
        mTimer = New Timer With {.Interval = 100}
        AddHandler mTimer.Tick, AddressOf Tick
        mTimer.Start()
    End Sub

    Public Sub Reset()
        mQueue.Clear()
        Shown.Clear()
        mSeen.Clear()
        Unexpected = ""
    End Sub

    ''' <summary>Queues the answer for the next dialog that shows.</summary>
    Public Sub Answer(a As Action(Of Form))
        mQueue.Enqueue(a)
    End Sub

    Public Sub Press(buttonName As String)
        Answer(Sub(f) Btn(f, buttonName).PerformClick())
    End Sub

    ''' <summary>True when some dialog showed a text containing part.</summary>
    Public Function Saw(part As String) As Boolean
        Return Shown.Any(Function(s) s.Contains(part))
    End Function

    Public Function Btn(f As Form, name As String) As Button
        Return CType(f.Controls.Find(name, True)(0), Button)
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso Not mSeen.Contains(x))
        If f Is Nothing Then Return
        mSeen.Add(f)
        Shown.Add(f.Text & "|" & AllText(f))
        ' Answered from the message loop, not inside the tick, so that a dialog the answer opens
        ' gets its own ticks.
        f.BeginInvoke(Sub()
                          If mQueue.Count > 0 Then
                              mQueue.Dequeue()(f)
                          ElseIf f.Controls.Find("cmdOK", True).Any(Function(c) c.Visible) AndAlso Not f.Controls.Find("cmdNo", True).Any(Function(c) c.Visible) Then
                              Btn(f, "cmdOK").PerformClick()
                          Else
                              Unexpected &= f.Name & ":" & AllText(f) & " "
                              f.DialogResult = DialogResult.Cancel
                              f.Hide()
                          End If
                          mSeen.Remove(f)
                      End Sub)
    End Sub

    Private Function AllText(c As Control) As String
        Dim s As String = ""
        For Each x As Control In c.Controls
            If TypeOf x Is Label OrElse TypeOf x Is TextBox Then s &= x.Text & " "
            s &= AllText(x)
        Next
        Return s
    End Function
End Module

''' <summary>Drives a form the way a user's action does: raises the control's own event.</summary>
Public Module UI
    Public Sub Raise(c As Control, onMethod As String, e As EventArgs)
        GetType(Control).GetMethod(onMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing) _
            .Invoke(c, {e})
    End Sub

    Public Sub Click(c As Control)
        If TypeOf c Is Button Then
            GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Else
            c.GetType().GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        End If
    End Sub

    ''' <summary>Types text into a box and leaves it (Validating, then Validated).</summary>
    Public Function Leave(t As Control, text As String) As Boolean
        t.Text = text
        Dim e As New ComponentModel.CancelEventArgs
        Raise(t, "OnValidating", e)
        Return Not e.Cancel
    End Function

    Public Sub Key(c As Control, k As Keys)
        Raise(c, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    ''' <summary>A new main form logged in as the department, as the program opens it.</summary>
    Public Function NewMain(Optional deptNo As String = "001") As fmMain
        Dim rs = goFC.RunCommand(goFC.NewCommand("select dscp, progcode from xxcode where codetype = 'SaleDept' and code = ?", deptNo))
        Global.AlviRel.My.MyProject.Application.DeptNo = deptNo
        Global.AlviRel.My.MyProject.Application.LoginPassword = rs("progcode")
        bmBase.gCustName = rs("dscp")
        Dim fm As New fmMain
        fm.Show()
        Application.DoEvents()
        Return fm
    End Function

    Public Sub Check(ok As Boolean, what As String)
        If Not ok Then Throw New Exception(what)
    End Sub

    ''' <summary>The first field of the first row, "" when none; values given as parameters (?).</summary>
    Public Function Scalar(sql As String, ParamArray values() As Object) As String
        Dim rs = goFC.RunCommand(goFC.NewCommand(sql, values))
        Return If(rs.EOF, "", rs(0))
    End Function
End Module

''' <summary>Brings the test database and the remote customer base back to their seed rows alone.</summary>
Public Module Db
    Public Sub Reset()
        goFC.Execute("truncate xxcode, xxaplog, xxparam, xxno, stk, supp_po, sin_po, sin_h, sin, sale_h, sale, sale_s, recv_i, recv_o, cust, deptcust, invoice, inve, invnobe restart identity", 0)
        goFC.Execute(IO.File.ReadAllText(App.Path & "\seed.sql"), 0)
        Dim c As New FitsConnection(getIni(gINIFile, "DB", "RMT"))
        c.Execute("drop table custdata;" & IO.File.ReadAllText(App.Path & "\custdata.sql"), 0)
        c.Close()
    End Sub
End Module
