''' <summary>
''' Wraps a record whose fields are reached by string key through Me(key), with "RECV_O" passed to
''' the FitsData base constructor. Typed properties each read and write one key. Most pass text
''' through unchanged. RecvDate and NoteDate are checked and reformatted with gCalendar on read, and
''' RecvAmt is parsed by Val on read. Setters do no checking, so invalid input shows up only when a
''' value is read back. The keys IouNO, DeptNo, CustNo, CustName, SlipNo, SpecRmk and UpdUserID are
''' spelled the same as in RECV_I.
''' </summary>
Public Class RECV_O
    Inherits FitsData

    ''' <summary>
    ''' Each overload passes "RECV_O" and either nothing, the given FitsConnection or the given
    ''' FitsRS on to FitsData.
    ''' </summary>
    Public Sub New()
        MyBase.New("RECV_O")
    End Sub

    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("RECV_O", pCnt)
    End Sub

    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("RECV_O", pRS)
    End Sub

#Region "Properties"
    Public Property IouNO() As String
        Get
            Return Me("IouNO")
        End Get
        Set(ByVal value As String)
            Me("IouNO") = value
        End Set
    End Property

    Public Property DeptNo() As String
        Get
            Return Me("DeptNo")
        End Get
        Set(ByVal value As String)
            Me("DeptNo") = value
        End Set
    End Property
    '客戶編號
    Public Property CustNo() As String
        Get
            Return Me("CustNo")
        End Get
        Set(ByVal value As String)
            Me("CustNo") = value
        End Set
    End Property

    '【客戶名稱】 
    Public Property CustName() As String
        Get
            Return Me("CustName")
        End Get
        Set(ByVal value As String)
            Me("CustName") = value
        End Set
    End Property

    Public Property RecvDate() As String
        Get
            ' An empty value short-circuits to "" before any parsing.
            Dim lsDate = Me("RecvDate")
            If lsDate = "" Then Return ""
            ' Text that IsDate rejects, for example "abc", yields "" rather than an error, the
            ' same result as an empty field.
            If IsDate(lsDate) = False Then Return ""
            ' The parsed date is re-rendered with the gCalendar pattern, so callers always get
            ' that layout whatever form was stored.
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("RecvDate") = value
        End Set
    End Property

    Public Property RecvAmt() As Decimal
        Get
            ' Val stops at the first character it cannot read as part of a number: "250.5x" gives
            ' 250.5, while "" and "x" give 0.
            Return Val(Me("RecvAmt"))
        End Get
        Set(ByVal value As Decimal)
            Me("RecvAmt") = value
        End Set
    End Property

    Public Property NoteDate() As String
        Get
            ' NoteDate repeats the RecvDate steps: empty or unparsable text returns "", and
            ' anything else is formatted with gCalendar.
            Dim lsDate = Me("NoteDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            ' The setter keeps the string as passed, so the gCalendar form is applied only when
            ' reading.
            Me("NoteDate") = value
        End Set
    End Property

    Public Property NoteNo() As String
        Get
            Return Me("NoteNo")
        End Get
        Set(ByVal value As String)
            Me("NoteNo") = value
        End Set
    End Property

    Public Property PayMode() As String
        Get
            Return Me("PayMode")
        End Get
        Set(ByVal value As String)
            Me("PayMode") = value
        End Set
    End Property

    Public Property PayModeDscp() As String
        Get
            Return Me("PayModeDscp")
        End Get
        Set(ByVal value As String)
            Me("PayModeDscp") = value
        End Set
    End Property

    Public Property SlipNo() As String
        Get
            Return Me("SlipNo")
        End Get
        Set(ByVal value As String)
            Me("SlipNo") = value
        End Set
    End Property

    Public Property BankNo() As String
        Get
            Return Me("BankNo")
        End Get
        Set(ByVal value As String)
            Me("BankNo") = value
        End Set
    End Property

    Public Property BankRmk() As String
        Get
            Return Me("BankRmk")
        End Get
        Set(ByVal value As String)
            Me("BankRmk") = value
        End Set
    End Property

    Public Property SpecRmk() As String
        Get
            Return Me("SpecRmk")
        End Get
        Set(ByVal value As String)
            Me("SpecRmk") = value
        End Set
    End Property

    Public Property UpdUserID() As String
        Get
            Return Me("UpdUserID")
        End Get
        Set(ByVal value As String)
            Me("UpdUserID") = value
        End Set
    End Property
#End Region

End Class
