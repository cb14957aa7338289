''' <summary>
''' Wraps a record whose fields are reached by string key through Me(key), passing "SIN" to the
''' FitsData base constructor. Its keys largely match SALE's, except that SIN has no COST, COSTAMT,
''' STKName, STKDscp or Tag. Text properties pass through unchanged. The four date properties return
''' "" for empty or unparsable text and otherwise the gCalendar form. Numeric properties parse with
''' Val on read, with ItemNo rounded to Long. Setters store whatever they receive without checks.
''' </summary>
Public Class SIN
    Inherits FitsData

    ''' <summary>
    ''' All three overloads pass "SIN" and add either nothing, the given FitsConnection or the given
    ''' FitsRS.
    ''' </summary>
    Public Sub New()
        MyBase.New("SIN")
    End Sub

    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("SIN", pCnt)
    End Sub

    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("SIN", pRS)
    End Sub

#Region "Properties"
    Public Property SPODate() As String
        Get
            ' An empty value returns "" at once, skipping the parse.
            Dim lsDate = Me("SPODate")
            If lsDate = "" Then Return ""
            ' Text IsDate rejects, such as "abc", returns "" rather than raising an error.
            If IsDate(lsDate) = False Then Return ""
            ' CVDate parses the text and Format applies the gCalendar pattern, so every valid date
            ' comes back in that one layout.
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SPODate") = value
        End Set
    End Property

    Public Property SinDate() As String
        Get
            ' SinDate goes through the same empty, unparsable and gCalendar steps as SPODate.
            Dim lsDate = Me("SinDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SinDate") = value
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
            ' Val reads the leading number only: "5%" gives 5 and "" gives 0, and the result is
            ' converted to Decimal.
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
            ' The Double from Val is converted to Long with round-half-to-even, so "1.5" and "2.5"
            ' both read as 2.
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
            ' Blank or non-numeric quantity text reads as 0 instead of raising an error.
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
            ' Val ignores everything from the first character it cannot use, so "1,250" reads as
            ' 1.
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

    Public Property QryQty() As Decimal
        Get
            ' QryQty and RcvQty parse with Val like InQty, so blank text reads as 0.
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
            ' SlipDate returns "" for empty or unparsable text and otherwise the gCalendar form.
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
            ' SendDate uses the same steps; its setter stores the raw text unchanged.
            Dim lsDate = Me("SendDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SendDate") = value
        End Set
    End Property

#End Region
End Class
