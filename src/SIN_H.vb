''' <summary>
''' Wraps a record whose fields are reached by string key through Me(key), passing "SIN_H" to the
''' FitsData base constructor. Five date properties return "" for empty or unparsable text and
''' otherwise the gCalendar form. TaxRate is parsed with Val into Decimal. All other properties pass
''' text through unchanged. Compared with SALE_H it lacks SuppName, SlipTypeDscp, NoteNo, DueDate,
''' PayType and NoCost, and it spells its slip key "SLIPNO".
''' </summary>
Public Class SIN_H
    Inherits FitsData

    ''' <summary>
    ''' Each overload passes "SIN_H" and either nothing, the given FitsConnection or the given
    ''' FitsRS on to FitsData.
    ''' </summary>
    Public Sub New()
        MyBase.New("SIN_H")
    End Sub

    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("SIN_H", pCnt)
    End Sub

    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("SIN_H", pRS)
    End Sub

#Region "Properties"

    Public Property SPODate() As String
        Get
            ' An empty value returns "" before any parsing.
            Dim lsDate = Me("SPODate")
            If lsDate = "" Then Return ""
            ' Text IsDate rejects, such as "abc", gives "" as well, so a blank date and a
            ' malformed one look the same.
            If IsDate(lsDate) = False Then Return ""
            ' The parsed date is re-rendered with the gCalendar pattern.
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SPODate") = value
        End Set
    End Property

    Public Property SinDate() As String
        Get
            Dim lsDate = Me("SinDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("SinDate") = value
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
            ' PayDate follows the same empty, unparsable and gCalendar rules as the other dates.
            Dim lsDate = Me("PayDate")
            If lsDate = "" Then Return ""
            If IsDate(lsDate) = False Then Return ""
            Return Format(CVDate(lsDate), gCalendar)
        End Get
        Set(ByVal value As String)
            Me("PayDate") = value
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
    Public Property SuppNO() As String
        Get
            Return Me("SuppNO")
        End Get
        Set(ByVal value As String)
            Me("SuppNO") = value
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
            ' Val stops at the first character that is not part of a number, so "5%" gives 5 and
            ' "" gives 0.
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
    ''' <summary>
    ''' The indexer receives the string "SLIPNO", spelled differently from "SlipNo" in SALE_H; the
    ''' string, not the property name, selects the field.
    ''' </summary>
    Public Property SLIPNO() As String
        Get
            Return Me("SLIPNO")
        End Get
        Set(ByVal value As String)
            Me("SLIPNO") = value
        End Set
    End Property
#End Region
End Class
