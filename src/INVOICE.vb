''' <summary>
''' Record over the INVOICE table; DelMark and UpdDate are set by SQL.
''' </summary>
Public Class INVOICE
    Inherits FitsData

    ''' <summary>
    ''' Starts empty. AddNew fills RNo from the "returning rno" of its insert, so later Saves update
    ''' that row.
    ''' </summary>
    Public Sub New()
        MyBase.New("INVOICE")
    End Sub

    Public Property InvNo() As String
        Get
            Return Me("InvNo")
        End Get
        Set(ByVal value As String)
            Me("InvNo") = value
        End Set
    End Property
    Public Property CheckNo() As String
        Get
            Return Me("CheckNo")
        End Get
        Set(ByVal value As String)
            Me("CheckNo") = value
        End Set
    End Property
    ''' <summary>
    ''' Held as text. When the column reads as a Date, Save passes it through DBValue, so any text
    ''' IsDate rejects, "" included, is written as NULL.
    ''' </summary>
    Public Property InvDate() As String
        Get
            Return Me("InvDate")
        End Get
        Set(ByVal value As String)
            Me("InvDate") = value
        End Set
    End Property
    Public Property OPDate() As String
        Get
            Return Me("OPDate")
        End Get
        Set(ByVal value As String)
            Me("OPDate") = value
        End Set
    End Property
    Public Property InvMonth() As String
        Get
            Return Me("InvMonth")
        End Get
        Set(ByVal value As String)
            Me("InvMonth") = value
        End Set
    End Property
    Public Property StoreID() As String
        Get
            Return Me("StoreID")
        End Get
        Set(ByVal value As String)
            Me("StoreID") = value
        End Set
    End Property
    Public Property POSID() As String
        Get
            Return Me("POSID")
        End Get
        Set(ByVal value As String)
            Me("POSID") = value
        End Set
    End Property
    Public Property BNo() As String
        Get
            Return Me("BNo")
        End Get
        Set(ByVal value As String)
            Me("BNo") = value
        End Set
    End Property
    ''' <summary>
    ''' The getter goes through ValFS. The setter stores invariant text (1234.5D becomes "1234.5"),
    ''' the same form DBText gives values read from a FitsRS. Because of that, DBValue's invariant
    ''' Decimal.TryParse reads the text back on Save.
    ''' </summary>
    Public Property SCharge() As Decimal
        Get
            Return ValFS(Me("SCharge"))
        End Get
        Set(ByVal value As Decimal)
            Me("SCharge") = value.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End Set
    End Property
    ''' <summary>
    ''' Uses the same text form as SCharge. In a numeric column, text that Decimal.TryParse rejects
    ''' (such as "") is saved as NULL, not 0.
    ''' </summary>
    Public Property InvAmt() As Decimal
        Get
            Return ValFS(Me("InvAmt"))
        End Get
        Set(ByVal value As Decimal)
            Me("InvAmt") = value.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End Set
    End Property
    Public Property InvType() As String
        Get
            Return Me("InvType")
        End Get
        Set(ByVal value As String)
            Me("InvType") = value
        End Set
    End Property
End Class
