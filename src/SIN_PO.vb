' Exposes one SIN_PO record as typed properties, each reading and writing the base class's string
' Item under the field name that matches the property. The three constructors pass the name
' "SIN_PO" to the base together with nothing, a FitsConnection or a FitsRS. Text fields pass
' through unchanged, the three date fields are reformatted on read, and Price and Qty convert
' between Decimal and the stored text.
Option Strict On
Public Class SIN_PO
    Inherits FitsData
    Public Sub New()
        MyBase.New("SIN_PO")
    End Sub
    Public Sub New(ByVal pCnt As FitsConnection)
        MyBase.New("SIN_PO", pCnt)
    End Sub
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("SIN_PO", pRS)
    End Sub

    Public Property SPONo() As String
        Get
            Return MyBase.Item("SPONo")
        End Get
        Set(ByVal value As String)
            MyBase.Item("SPONo") = value
        End Set
    End Property
    Public Property POType() As String
        Get
            Return MyBase.Item("POType")
        End Get
        Set(ByVal value As String)
            MyBase.Item("POType") = value
        End Set
    End Property
    Public Property BatchNo() As String
        Get
            Return MyBase.Item("BatchNo")
        End Get
        Set(ByVal value As String)
            MyBase.Item("BatchNo") = value
        End Set
    End Property
    Public Property SPODate() As String
        Get
            ' Any stored value that IsDate rejects reads back as an empty string, as does an empty
            ' one. A valid value is converted with CVDate and rendered with the gCalendar format,
            ' so the text read back can differ from the text that was written.
            Dim lsValue As String = MyBase.Item("SPODate")
            If lsValue = "" Then Return ""
            If Not IsDate(lsValue) Then Return ""
            Return Format(CVDate(lsValue), gCalendar)
        End Get
        Set(ByVal value As String)
            ' The setter stores the text unchecked, so checking happens only on read.
            MyBase.Item("SPODate") = value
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
    Public Property STKNo() As String
        Get
            Return MyBase.Item("STKNo")
        End Get
        Set(ByVal value As String)
            MyBase.Item("STKNo") = value
        End Set
    End Property
    Public Property Spec() As String
        Get
            Return MyBase.Item("Spec")
        End Get
        Set(ByVal value As String)
            MyBase.Item("Spec") = value
        End Set
    End Property
    Public Property Price() As Decimal
        Get
            Return ValFS(MyBase.Item("Price"))
        End Get
        Set(ByVal value As Decimal)
            ' Written with CStr, which formats the Decimal using the current culture, and read
            ' back through ValFS.
            MyBase.Item("Price") = CStr(value)
        End Set
    End Property
    Public Property Qty() As Decimal
        Get
            ' Qty follows the same Decimal round trip as Price, stored as whatever text CStr
            ' produces for the value.
            Return ValFS(MyBase.Item("Qty"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("Qty") = CStr(value)
        End Set
    End Property
    Public Property SINNo() As String
        Get
            Return MyBase.Item("SINNo")
        End Get
        Set(ByVal value As String)
            MyBase.Item("SINNo") = value
        End Set
    End Property
    Public Property SINDate() As String
        Get
            ' SINDate and SendDate apply the same empty-or-invalid-to-empty rule and gCalendar
            ' formatting as SPODate.
            Dim lsValue As String = MyBase.Item("SINDate")
            If lsValue = "" Then Return ""
            If Not IsDate(lsValue) Then Return ""
            Return Format(CVDate(lsValue), gCalendar)
        End Get
        Set(ByVal value As String)
            MyBase.Item("SINDate") = value
        End Set
    End Property
    Public Property SendDate() As String
        Get
            Dim lsValue As String = MyBase.Item("SendDate")
            If lsValue = "" Then Return ""
            If Not IsDate(lsValue) Then Return ""
            Return Format(CVDate(lsValue), gCalendar)
        End Get
        Set(ByVal value As String)
            MyBase.Item("SendDate") = value
        End Set
    End Property
    Public Property SYSFlag() As String
        Get
            Return MyBase.Item("SYSFlag")
        End Get
        Set(ByVal value As String)
            MyBase.Item("SYSFlag") = value
        End Set
    End Property

End Class
