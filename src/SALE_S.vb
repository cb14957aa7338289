''' <summary>
''' Wraps a record whose fields are reached by string key through Me(key), passing "SALE_S" to the
''' FitsData base constructor. Text keys pass through unchanged. INQty and BUYPRICE are parsed with
''' Val into Decimal on read. BuyDate is returned as "" when empty or unparsable and otherwise in
''' the gCalendar form.
''' </summary>
Public Class SALE_S
    Inherits FitsData

    ''' <summary>
    ''' Each overload passes "SALE_S" and either nothing, the given FitsConnection or the given
    ''' FitsRS.
    ''' </summary>
    Public Sub New()
        MyBase.New("SALE_S")
    End Sub

    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("SALE_S", pCnt)
    End Sub

    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("SALE_S", pRS)
    End Sub

#Region "Properties"

    Public Property SInNo() As String
        Get
            Return Me("SInNo")
        End Get
        Set(ByVal value As String)
            Me("SInNo") = value
        End Set
    End Property

    Public Property SuppNo() As String
        Get
            Return Me("SuppNo")
        End Get
        Set(ByVal value As String)
            Me("SuppNo") = value
        End Set
    End Property

    Public Property STKNo() As String
        Get
            Return Me("STKNo")
        End Get
        Set(ByVal value As String)
            Me("STKNo") = value
        End Set
    End Property

    Public Property INQty() As Decimal
        Get
            ' Val gives 0 for blank or non-numeric text and stops at the first non-numeric
            ' character, so "3 box" reads as 3.
            Return Val(Me("INQty"))
        End Get
        Set(ByVal value As Decimal)
            Me("INQty") = value
        End Set
    End Property

    Public Property BUYPRICE() As Decimal
        Get
            Return Val(Me("BUYPRICE"))
        End Get
        Set(ByVal value As Decimal)
            Me("BUYPRICE") = value
        End Set
    End Property

    Public Property BuyDate() As String
        Get
            ' An empty or unparsable BuyDate reads as "". Any other value is parsed by CVDate and
            ' formatted with gCalendar.
            Dim lsDate = Me("BuyDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("BuyDate") = value
        End Set
    End Property

#End Region


End Class
