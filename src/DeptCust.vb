''' <summary>
''' Record over the DeptCust table: a department's common customers.
''' </summary>
Public Class DeptCust
    Inherits FitsData

    ''' <summary>
    ''' The only constructor here starts with no fields and RNo 0, so a DeptCust's first Save
    ''' inserts a row.
    ''' </summary>
    Public Sub New()
        MyBase.New("DeptCust")
    End Sub

    Public Property DeptNo() As String
        Get
            Return Me("DeptNo")
        End Get
        Set(ByVal value As String)
            Me("DeptNo") = value
        End Set
    End Property
    Public Property CustNo() As String
        Get
            Return Me("CustNo")
        End Get
        Set(ByVal value As String)
            Me("CustNo") = value
        End Set
    End Property
    ''' <summary>
    ''' WriteFields skips this field unless the DeptCust table has a column of this name.
    ''' </summary>
    Public Property CustName() As String
        Get
            Return Me("CustName")
        End Get
        Set(ByVal value As String)
            Me("CustName") = value
        End Set
    End Property
End Class
