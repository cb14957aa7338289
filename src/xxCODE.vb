' Maps one xxCODE record to five string properties, each reading and writing the base class's Item
' under its own field name with no conversion. The constructors differ only in what they pass to
' the base besides the name "xxCODE": nothing, a FitsConnection or a FitsRS.
Option Strict On
Public Class xxCODE
    Inherits FitsData
    Public Sub New()
        MyBase.New("xxCODE")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("xxCODE", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("xxCODE", pRS)
    End Sub

    ''' <summary>
    ''' Every field here is passed through without the empty-or-invalid date checks or Decimal
    ''' conversion used in SIN_PO.
    ''' </summary>
    Public Property CodeType() As String
        Get
            Return MyBase.Item("CodeType")
        End Get
        Set(ByVal value As String)
            MyBase.Item("CodeType") = value
        End Set
    End Property
    Public Property Code() As String
        Get
            Return MyBase.Item("Code")
        End Get
        Set(ByVal value As String)
            MyBase.Item("Code") = value
        End Set
    End Property
    Public Property Dscp() As String
        Get
            Return MyBase.Item("Dscp")
        End Get
        Set(ByVal value As String)
            MyBase.Item("Dscp") = value
        End Set
    End Property
    Public Property ProgCode() As String
        Get
            Return MyBase.Item("ProgCode")
        End Get
        Set(ByVal value As String)
            MyBase.Item("ProgCode") = value
        End Set
    End Property
    Public Property DscpE() As String
        Get
            Return MyBase.Item("DscpE")
        End Get
        Set(ByVal value As String)
            MyBase.Item("DscpE") = value
        End Set
    End Property
End Class
