''' <summary>
''' Wraps a record whose fields are reached by string key through Me(key), passing "SALE_H" to the
''' FitsData base constructor. Five date properties validate on read, returning "" for empty or
''' unparsable text and otherwise the gCalendar form. TaxRate is parsed with Val. NoCost maps the
''' stored text to a Boolean. All other properties pass text through unchanged. Setters never
''' validate, so what is stored can differ from what a getter returns.
''' </summary>
Public Class SALE_H
    Inherits FitsData

    ''' <summary>
    ''' Each overload passes "SALE_H" plus either nothing, the given FitsConnection or the given
    ''' FitsRS on to FitsData.
    ''' </summary>
    Public Sub New()
        MyBase.New("SALE_H")
    End Sub

    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("SALE_H", pCnt)
    End Sub

    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("SALE_H", pRS)
    End Sub

#Region "Properties"
    Public Property SPODate() As String
        Get
            ' An empty value returns "" before IsDate is tried.
            Dim lsDate = Me("SPODate")
            If lsDate = "" Then Return ""
            ' Text IsDate rejects, such as "abc", also returns "", so blank and malformed dates
            ' look the same to callers.
            If IsDate(lsDate) = False Then Return ""
            ' CVDate parses the text and Format re-renders it with the gCalendar pattern.
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SPODate") = value
        End Set
    End Property

    Public Property SINDate() As String
        Get
            Dim lsDate = Me("SINDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SINDate") = value
        End Set
    End Property

    Public Property SlipDate() As String
        Get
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
            Dim lsDate = Me("SendDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SendDate") = value
        End Set
    End Property

    Public Property PayDate() As String
        Get
            ' PayDate, like DueDate further down, repeats the SPODate steps exactly.
            Dim lsDate = Me("PayDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("PayDate") = value
        End Set
    End Property
    Public Property SINNO() As String
        Get
            Return Me("SINNO")
        End Get
        Set(ByVal value As String)
            Me("SINNO") = value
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
    Public Property SuppNO() As String
        Get
            Return Me("SuppNO")
        End Get
        Set(ByVal value As String)
            Me("SuppNO") = value
        End Set
    End Property

    Public Property SuppName() As String
        Get
            Return Me("SuppName")
        End Get
        Set(ByVal value As String)
            Me("SuppName") = value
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

    Public Property SlipTypeDscp() As String
        Get
            Return Me("SlipTypeDscp")
        End Get
        Set(ByVal value As String)
            Me("SlipTypeDscp") = value
        End Set
    End Property

    Public Property TaxRate() As Decimal
        Get
            ' Val reads only the leading digits and decimal point: "5%" gives 5 and "" gives 0.
            ' The result is then converted to Decimal.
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
    Public Property InvNO() As String
        Get
            Return Me("InvNO")
        End Get
        Set(ByVal value As String)
            Me("InvNO") = value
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

    Public Property NoteNo() As String
        Get
            Return Me("NoteNo")
        End Get
        Set(ByVal value As String)
            Me("NoteNo") = value
        End Set
    End Property
    Public Property DueDate() As String
        Get
            Dim lsDate = Me("DueDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("DueDate") = value
        End Set
    End Property

    Public Property PayType() As String
        Get
            Return Me("PayType")
        End Get
        Set(ByVal value As String)
            Me("PayType") = value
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

    Public Property NoCost() As Boolean
        Get
            ' The comparison ignores case, so "Y" or "y" gives True, and "N", "" or any other text
            ' gives False.
            If Me("NoCost").ToUpper() = "Y" Then Return True
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' True is written as "Y" but False as "", not "N", so a record read with "N" and saved
            ' back through this setter ends up holding "".
            If value Then Me("NoCost") = "Y" Else Me("NoCost") = ""
        End Set
    End Property

#End Region
End Class
