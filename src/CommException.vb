''' <summary>
''' An application exception that carries only a reason message, which is passed straight to the
''' base constructor.
''' </summary>
Class CommException
    Inherits ApplicationException

    Public Sub New(ByVal Reason As String)
        MyBase.New(Reason)
    End Sub

End Class
