' Wraps one SUPP_PO record, mapping each property to the base class's string Item of the same
' field name and converting date and Decimal fields on the way. Loading from a FitsRS also derives
' FixedPrice from POPrice: a price below 1 is overwritten with 0 and marks the record as not
' fixed, while 1 or more marks it fixed. Records built empty or from a connection keep FixedPrice
' False, and later writes to POPrice do not change it.
Option Strict On
Public Class SUPP_PO
    Inherits FitsData
    ''' <summary>
    ''' Holds "True" or "False" as text: "False" until the recordset constructor sets it.
    ''' </summary>
    Private _fixedPrice As String = CStr(False)
    Public Sub New()
        MyBase.New("SUPP_PO")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("SUPP_PO", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("SUPP_PO", pRS)
        ' Example: a loaded POPrice of 0.5 or -2 is replaced by 0 in the record's Item and
        ' FixedPrice reads False, while a POPrice of 12 is kept and FixedPrice reads True.
        If POPrice < 1 Then
            POPrice = 0
            _fixedPrice = CStr(False)
        Else
            _fixedPrice = CStr(True)
        End If

    End Sub
  
    Public ReadOnly Property FixedPrice() As Boolean
        Get
            ' CBool parses the stored text, which is always one of the two CStr results of True or
            ' False assigned in this class.
            Return CBool(_fixedPrice)
        End Get
    End Property
    Public Property PONo() As String
        Get
            Return MyBase.Item("PONo")
        End Get
        Set(ByVal value As String)
            MyBase.Item("PONo") = value
        End Set
    End Property
    Public Property PODateB() As String
        Get
            ' Empty or non-date text reads as an empty string and valid dates are reformatted with
            ' gCalendar, while the setter stores whatever text it is given.
            Dim lsValue As String = MyBase.Item("PODateB")
            If lsValue = "" Then Return ""
            If Not IsDate(lsValue) Then Return ""
            Return Format(CVDate(lsValue), gCalendar)
        End Get
        Set(ByVal value As String)
            MyBase.Item("PODateB") = value
        End Set
    End Property
    Public Property PODateE() As String
        Get
            ' PODateE uses the same read rule as PODateB.
            Dim lsValue As String = MyBase.Item("PODateE")
            If lsValue = "" Then Return ""
            If Not IsDate(lsValue) Then Return ""
            Return Format(CVDate(lsValue), gCalendar)
        End Get
        Set(ByVal value As String)
            MyBase.Item("PODateE") = value
        End Set
    End Property
    Public Property STKNo() As String
        Get
            Return MyBase.Item("STKNo")
        End Get
        Set(ByVal value As String)
            MyBase.Item("STKNo") = value
        End Set
    End Property
    Public Property DeptNo() As String
        Get
            Return MyBase.Item("DeptNo")
        End Get
        Set(ByVal value As String)
            MyBase.Item("DeptNo") = value
        End Set
    End Property
    Public Property SuppNo() As String
        Get
            Return MyBase.Item("SuppNo")
        End Get
        Set(ByVal value As String)
            MyBase.Item("SuppNo") = value
        End Set
    End Property
    Public Property POFlag() As String
        Get
            Return MyBase.Item("POFlag")
        End Get
        Set(ByVal value As String)
            MyBase.Item("POFlag") = value
        End Set
    End Property
    Public Property BestBuy() As String
        Get
            Return MyBase.Item("BestBuy")
        End Get
        Set(ByVal value As String)
            MyBase.Item("BestBuy") = value
        End Set
    End Property
    Public Property PONum() As Decimal
        Get
            ' Decimal fields are stored as CStr text and read back through ValFS.
            Return ValFS(MyBase.Item("PONum"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("PONum") = CStr(value)
        End Set
    End Property
    Public Property POPrice() As Decimal
        Get
            Return ValFS(MyBase.Item("POPrice"))
        End Get
        Set(ByVal value As Decimal)
            ' Assigning here after construction leaves FixedPrice unchanged, since only the
            ' recordset constructor recomputes it.
            MyBase.Item("POPrice") = CStr(value)
        End Set
    End Property
    Public Property STKName() As String
        Get
            Return MyBase.Item("STKName")
        End Get
        Set(ByVal value As String)
            MyBase.Item("STKName") = value
        End Set
    End Property
    Public Property STKDscp() As String
        Get
            Return MyBase.Item("STKDscp")
        End Get
        Set(ByVal value As String)
            MyBase.Item("STKDscp") = value
        End Set
    End Property
    Public Property Unit() As String
        Get
            Return MyBase.Item("Unit")
        End Get
        Set(ByVal value As String)
            MyBase.Item("Unit") = value
        End Set
    End Property
    Public Property LType() As String
        Get
            Return MyBase.Item("LType")
        End Get
        Set(ByVal value As String)
            MyBase.Item("LType") = value
        End Set
    End Property
End Class
