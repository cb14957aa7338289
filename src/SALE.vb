''' <summary>
''' Wraps a record whose fields are reached by string key through Me(key), passing "SALE" to the
''' FitsData base constructor. It carries keys that SALE_H also uses (SPODate, DeptNo, SlipType,
''' TaxRate, Paid, UpdUserID, SlipDate, SendDate and others), together with per-item keys such as
''' ItemNo, STKNo, quantities, prices and amounts. Text properties pass through unchanged. Date
''' properties return "" for empty or unparsable text and otherwise the gCalendar form. Numeric
''' properties parse with Val on read. ItemNo, COST and COSTAMT are Long, so fractions are rounded
''' away on both read and write.
''' </summary>
Public Class SALE
    Inherits FitsData

    ''' <summary>
    ''' The three overloads all pass "SALE" and add either nothing, the given FitsConnection or the
    ''' given FitsRS.
    ''' </summary>
    Public Sub New()
        MyBase.New("SALE")
    End Sub

    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("SALE", pCnt)
    End Sub

    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("SALE", pRS)
    End Sub

#Region "Properties"
    Public Property SPODate() As String
        Get
            ' An empty SPODate returns "" without calling IsDate.
            Dim lsDate = Me("SPODate")
            If lsDate = "" Then Return ""
            ' Unparsable text such as "abc" returns "" instead of raising an error.
            If IsDate(lsDate) = False Then Return ""
            ' A valid date is parsed with CVDate and rendered with the gCalendar pattern, so the
            ' output layout does not depend on how the value was stored.
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SPODate") = value
        End Set
    End Property
    Public Property SInDate() As String
        Get
            ' SInDate applies the same empty, unparsable and gCalendar handling as SPODate.
            Dim lsDate = Me("SInDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SInDate") = value
        End Set
    End Property
    Public Property SinNo() As String
        Get
            Return Me("SinNo")
        End Get
        Set(ByVal value As String)
            Me("SinNo") = value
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
    Public Property SuppNo() As String
        Get
            Return Me("SuppNo")
        End Get
        Set(ByVal value As String)
            Me("SuppNo") = value
        End Set
    End Property
    Public Property SlipType() As String
        Get
            Return Me("SlipType")
        End Get
        Set(ByVal value As String)
            Me("SlipType") = value
        End Set
    End Property
    Public Property TaxRate() As Decimal
        Get
            ' Val parses only a leading number: "5%" gives 5 and "" gives 0, and the Double result
            ' is converted to Decimal.
            Return Val(Me("TaxRate"))
        End Get
        Set(ByVal value As Decimal)
            Me("TaxRate") = value
        End Set
    End Property
    Public Property Paid() As String
        Get
            Return Me("Paid")
        End Get
        Set(ByVal value As String)
            Me("Paid") = value
        End Set
    End Property
    Public Property ItemNo() As Long
        Get
            ' Val yields a Double that is converted to Long with round-half-to-even, so "2.5"
            ' reads as 2, "3.5" as 4 and "abc" as 0.
            Return Val(Me("ItemNo"))
        End Get
        Set(ByVal value As Long)
            Me("ItemNo") = value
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
    Public Property InQty() As Decimal
        Get
            ' A quantity that is blank or not numeric reads as 0 rather than raising an error,
            ' because Val returns 0 for it.
            Return Val(Me("InQty"))
        End Get
        Set(ByVal value As Decimal)
            Me("InQty") = value
        End Set
    End Property
    Public Property Unit() As String
        Get
            Return Me("Unit")
        End Get
        Set(ByVal value As String)
            Me("Unit") = value
        End Set
    End Property
    Public Property DUnit() As String
        Get
            Return Me("DUnit")
        End Get
        Set(ByVal value As String)
            Me("DUnit") = value
        End Set
    End Property
    Public Property DSpec() As String
        Get
            Return Me("DSpec")
        End Get
        Set(ByVal value As String)
            Me("DSpec") = value
        End Set
    End Property
    Public Property InPrice() As Decimal
        Get
            ' Val does not accept thousands separators, so a stored "1,250.00" reads as 1.
            Return Val(Me("InPrice"))
        End Get
        Set(ByVal value As Decimal)
            Me("InPrice") = value
        End Set
    End Property
    Public Property InAmt() As Decimal
        Get
            Return Val(Me("InAmt"))
        End Get
        Set(ByVal value As Decimal)
            Me("InAmt") = value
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
    Public Property UQty() As Decimal
        Get
            Return Val(Me("UQty"))
        End Get
        Set(ByVal value As Decimal)
            Me("UQty") = value
        End Set
    End Property
    Public Property UUnit() As String
        Get
            Return Me("UUnit")
        End Get
        Set(ByVal value As String)
            Me("UUnit") = value
        End Set
    End Property
    Public Property STKFlag() As String
        Get
            Return Me("STKFlag")
        End Get
        Set(ByVal value As String)
            Me("STKFlag") = value
        End Set
    End Property
    Public Property LType() As String
        Get
            Return Me("LType")
        End Get
        Set(ByVal value As String)
            Me("LType") = value
        End Set
    End Property
    Public Property [COST]() As Long
        Get
            ' Being Long, COST loses any fraction: "12.5" reads as 12 and "13.5" as 14 under
            ' round-half-to-even, unlike the Decimal properties that keep fractional values.
            Return Val(Me("COST"))
        End Get
        Set(ByVal value As Long)
            ' The Long value is stored, so a fractional cost cannot be written through this
            ' property at all.
            Me("COST") = value
        End Set
    End Property
    Public Property [COSTAMT]() As Long
        Get
            ' COSTAMT follows the same Val and Long rounding as COST, so "99.5" reads as 100.
            Return Val(Me("COSTAMT"))
        End Get
        Set(ByVal value As Long)
            Me("COSTAMT") = value
        End Set
    End Property
    Public Property QryQty() As Decimal
        Get
            ' QryQty and RcvQty are parsed by Val the same way, so blank text reads as 0.
            Return Val(Me("QryQty"))
        End Get
        Set(ByVal value As Decimal)
            Me("QryQty") = value
        End Set
    End Property
    Public Property RcvQty() As Decimal
        Get
            Return Val(Me("RcvQty"))
        End Get
        Set(ByVal value As Decimal)
            Me("RcvQty") = value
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
    Public Property SlipDate() As String
        Get
            ' SlipDate returns "" for empty or unparsable text and otherwise the
            ' gCalendar-formatted date.
            Dim lsDate = Me("SlipDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SlipDate") = value
        End Set
    End Property
    Public Property SendDate() As String
        Get
            ' SendDate uses the same three steps; the setter below stores the raw text unchanged.
            Dim lsDate = Me("SendDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SendDate") = value
        End Set
    End Property

    Public Property STKName() As String
        Get
            Return Me("STKName")
        End Get
        Set(ByVal value As String)
            Me("STKName") = value
        End Set
    End Property

    Public Property STKDscp() As String
        Get
            Return Me("STKDscp")
        End Get
        Set(ByVal value As String)
            Me("STKDscp") = value
        End Set
    End Property

    Public Property Tag() As String
        Get
            Return Me("Tag")
        End Get
        Set(ByVal value As String)
            Me("Tag") = value
        End Set
    End Property

#End Region
End Class
