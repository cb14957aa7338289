''' <summary>
''' Record over the CUST table; the other fields go by name through the FitsData indexer.
''' </summary>
Public Class CUST
    Inherits FitsData

    ''' <summary>
    ''' Starts with no fields. Item gives "" for any name not set, so RNo reads 0 and the first Save
    ''' inserts a row.
    ''' </summary>
    Public Sub New()
        MyBase.New("CUST")
    End Sub

    ''' <summary>
    ''' Copies every column of the current row of pRS as text (DBText form) under its column name.
    ''' At EOF each copied field is "". Fields without a property here stay reachable through the
    ''' indexer.
    ''' </summary>
    Public Sub New(ByVal pRS As FitsRS)
        MyBase.New("CUST", pRS)
    End Sub

    Public Property CustNo() As String
        Get
            Return Me("CustNo")
        End Get
        Set(ByVal value As String)
            Me("CustNo") = value
        End Set
    End Property
    Public Property CustName() As String
        Get
            Return Me("CustName")
        End Get
        Set(ByVal value As String)
            Me("CustName") = value
        End Set
    End Property
    Public Property CustSName() As String
        Get
            Return Me("CustSName")
        End Get
        Set(ByVal value As String)
            Me("CustSName") = value
        End Set
    End Property
    Public Property CSales() As String
        Get
            Return Me("CSales")
        End Get
        Set(ByVal value As String)
            Me("CSales") = value
        End Set
    End Property
End Class
