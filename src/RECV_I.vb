''' <summary>
''' Wraps a record whose fields are reached by string key through Me(key), passing "RECV_I" to the
''' FitsData base constructor. Each property reads and writes exactly one key. Text fields pass
''' through unchanged. The two date fields are validated and reformatted with gCalendar on read but
''' stored as given on write. The amount is parsed with Val on read. Because setters store raw
''' values and getters convert them, a value that is written may not read back in the same form.
''' </summary>
Public Class RECV_I
    Inherits FitsData

    ''' <summary>
    ''' All three constructors pass the same "RECV_I" string and differ only in the extra argument
    ''' handed on: nothing, the given FitsConnection or the given FitsRS. Changing the string here
    ''' would change every instance, whichever overload builds it.
    ''' </summary>
    Public Sub New()
        MyBase.New("RECV_I")
    End Sub

    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("RECV_I", pCnt)
    End Sub

    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("RECV_I", pRS)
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

    Public Property IouDate() As String
        Get
            ' An empty IouDate returns "" at once, so the IsDate and CVDate steps never see it.
            Dim lsDate = Me("IouDate")
            If lsDate = "" Then Return ""
            ' A value that IsDate cannot parse, such as "abc", also returns "" instead of raising
            ' an error, so a caller cannot tell a missing date from a malformed one.
            If IsDate(lsDate) = False Then Return ""
            ' CVDate turns the text into a Date and Format renders it with the pattern held in
            ' gCalendar, so the returned text can differ from what was stored.
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            ' No check is made here; a value that is not a date is kept and only turns into ""
            ' when read.
            Me("IouDate") = value
        End Set
    End Property

    Public Property IouAmt() As Decimal
        Get
            ' Val reads only the leading number, so "1,200" gives 1 and "" or "abc" give 0. The
            ' Double result is then converted to Decimal.
            Return Val(Me("IouAmt"))
        End Get
        Set(ByVal value As Decimal)
            Me("IouAmt") = value
        End Set
    End Property

    Public Property IouMan() As String
        Get
            Return Me("IouMan")
        End Get
        Set(ByVal value As String)
            Me("IouMan") = value
        End Set
    End Property

    Public Property InvNo() As String
        Get
            Return Me("InvNo")
        End Get
        Set(ByVal value As String)
            Me("InvNo") = value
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

    Public Property ClearBill() As String
        Get
            Return Me("ClearBill")
        End Get
        Set(ByVal value As String)
            Me("ClearBill") = value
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
    Public Property ClearDate() As String
        Get
            ' Goes through the same empty, unparsable and gCalendar steps as IouDate.
            Dim lsDate = Me("ClearDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("ClearDate") = value
        End Set
    End Property
#End Region

End Class
