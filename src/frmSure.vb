''' <summary>確認視窗, 與 frmMsg 相同</summary>
Public Class frmSure
    Inherits frmMsg

    ''' <summary>psYesNo "N": 只有確定</summary>
    Public Overloads Function ShowMsg(ByVal psMsg As String, ByVal psTitle As String, ByVal psYesNo As String, ByVal p4 As String, ByVal p5 As String) As Boolean
        Return ShowMsg(psMsg, psTitle, psYesNo <> "N")
    End Function
End Class
