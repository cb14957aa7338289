''' <summary>
''' Record for table STK. Numbers are read with Val and written with CStr, and BuyDate is read with
''' CVDate. Column names are plain strings, so a misspelt name is not caught by the compiler.
''' </summary>
Public Class STK
    Inherits FitsData
    ''' <summary>
    ''' The three constructors differ only in what FitsData gets along with the table name: nothing,
    ''' a connection or a recordset.
    ''' </summary>
    Public Sub New()
        ' Every constructor passes the same table name, "STK", so all properties below read and
        ' write columns of that one table, whichever constructor is used.
        MyBase.New("STK")
    End Sub
	Public Sub New(byVal pCnt as FitsConnection)
		' The connection is handed to FitsData unchanged, together with the table name, and this
		' class keeps no reference of its own to it.
		MyBase.New("STK",pCnt)
	End Sub
    Public Sub New(ByVal pRS As FitsRS)
        ' This works like the other two constructors, except that FitsData receives an existing
        ' recordset instead of a connection.
        MyBase.New("STK", pRS)
    End Sub
    Public Property STKNo() As String
        Get
            ' The column key is the same text as the property name. Renaming the property leaves
            ' the column unchanged, while changing the key changes which column is read.
            Return MyBase.Item("STKNo")
        End Get
        Set(ByVal value As String)
            MyBase.Item("STKNo") = value
        End Set
    End Property
    ''' <summary>
    ''' STKNo_S is a separate column and is not derived from STKNo, so setting one does not touch
    ''' the other.
    ''' </summary>
    Public Property STKNo_S() As String
        Get
            Return MyBase.Item("STKNo_S")
        End Get
        Set(ByVal value As String)
            MyBase.Item("STKNo_S") = value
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
    Public Property LastQty() As Decimal
        Get
            ' Val reads only the leading number, accepts only a period as decimal separator, and
            ' gives 0 for empty or non-numeric text. For example, "12.5kg" reads as 12.5. Without
            ' Option Strict in this file, its Double result is converted implicitly to Decimal.
            Return Val(MyBase.Item("LastQty"))
        End Get
        Set(ByVal value As Decimal)
            ' Written as text with CStr, in the current culture's number format.
            MyBase.Item("LastQty") = CStr(value)
        End Set
    End Property
    Public Property LastAmt() As Decimal
        Get
            ' Val returns a Double, so an amount passes through Double before it becomes Decimal.
            ' Digits beyond about 15 significant figures can be lost on the way.
            Return Val(MyBase.Item("LastAmt"))
        End Get
        Set(ByVal value As Decimal)
            ' CStr of a Decimal keeps its scale, so 12.50 is written as "12.50", which Val reads
            ' back as 12.5.
            MyBase.Item("LastAmt") = CStr(value)
        End Set
    End Property
    Public Property InQty() As Decimal
        Get
            ' Val skips blanks and stops at the first character it cannot use. So "1 200" reads as
            ' 1200, and "1,200" reads as 1.
            Return Val(MyBase.Item("InQty"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("InQty") = CStr(value)
        End Set
    End Property
    Public Property InAmt() As Decimal
        Get
            Return Val(MyBase.Item("InAmt"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("InAmt") = CStr(value)
        End Set
    End Property
    Public Property OUTQty() As Decimal
        Get
            ' The column key and the property name are both spelled OUTQty, while the other in and
            ' out columns are capitalised differently. Copy keys exactly when adding properties.
            Return Val(MyBase.Item("OUTQty"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("OUTQty") = CStr(value)
        End Set
    End Property
    Public Property OutAmt() As Decimal
        Get
            Return Val(MyBase.Item("OutAmt"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("OutAmt") = CStr(value)
        End Set
    End Property
    Public Property STKQty() As Decimal
        Get
            ' Each setter writes only its own column, and nothing here recomputes STKQty from
            ' InQty and OUTQty. Callers that change one of these must update the others
            ' themselves.
            Return Val(MyBase.Item("STKQty"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("STKQty") = CStr(value)
        End Set
    End Property
    Public Property Qty1() As Decimal
        Get
            ' Qty1 to Qty10 are ten separate columns with the same conversion, and this class
            ' derives none of them from another.
            Return Val(MyBase.Item("Qty1"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("Qty1") = CStr(value)
        End Set
    End Property
    Public Property Qty2() As Decimal
        Get
            Return Val(MyBase.Item("Qty2"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("Qty2") = CStr(value)
        End Set
    End Property
    Public Property Qty3() As Decimal
        Get
            Return Val(MyBase.Item("Qty3"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("Qty3") = CStr(value)
        End Set
    End Property
    Public Property Qty4() As Decimal
        Get
            Return Val(MyBase.Item("Qty4"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("Qty4") = CStr(value)
        End Set
    End Property
    Public Property Qty5() As Decimal
        Get
            Return Val(MyBase.Item("Qty5"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("Qty5") = CStr(value)
        End Set
    End Property
    Public Property Qty6() As Decimal
        Get
            Return Val(MyBase.Item("Qty6"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("Qty6") = CStr(value)
        End Set
    End Property
    Public Property Qty7() As Decimal
        Get
            Return Val(MyBase.Item("Qty7"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("Qty7") = CStr(value)
        End Set
    End Property
    Public Property Qty8() As Decimal
        Get
            Return Val(MyBase.Item("Qty8"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("Qty8") = CStr(value)
        End Set
    End Property
    Public Property Qty9() As Decimal
        Get
            Return Val(MyBase.Item("Qty9"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("Qty9") = CStr(value)
        End Set
    End Property
    Public Property Qty10() As Decimal
        Get
            Return Val(MyBase.Item("Qty10"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("Qty10") = CStr(value)
        End Set
    End Property
    Public Property SafeQty() As Long
        Get
            ' The Double from Val is rounded to Long with banker's rounding: "2.5" gives 2 and
            ' "3.5" gives 4. Values outside the Long range throw.
            Return Val(MyBase.Item("SafeQty"))
        End Get
        Set(ByVal value As Long)
            ' CStr of a Long writes plain digits without group separators, so 1500 is written as
            ' "1500" and Val reads it back unchanged.
            MyBase.Item("SafeQty") = CStr(value)
        End Set
    End Property
    Public Property AvgPrice() As Decimal
        Get
            ' Val also reads the "&H" and "&O" prefixes as hexadecimal and octal, so stored text
            ' "&H10" reads as 16.
            Return Val(MyBase.Item("AvgPrice"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("AvgPrice") = CStr(value)
        End Set
    End Property
    Public Property SalePrice() As Decimal
        Get
            Return Val(MyBase.Item("SalePrice"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("SalePrice") = CStr(value)
        End Set
    End Property
    Public Property PriceRate() As Decimal
        Get
            ' Empty text reads as 0 here, so a zero rate and an empty column cannot be told apart
            ' through this property.
            Return Val(MyBase.Item("PriceRate"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("PriceRate") = CStr(value)
        End Set
    End Property
    Public Property BuyPrice() As Decimal
        Get
            Return Val(MyBase.Item("BuyPrice"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("BuyPrice") = CStr(value)
        End Set
    End Property
    Public Property BuyDate() As Date
        Get
            ' CVDate throws on empty or unparseable text. GetBuyDate returns the stored text
            ' unconverted and can be used to check it first.
            Return CVDate(MyBase.Item("BuyDate"))
        End Get
        Set(ByVal value As Date)
            ' CStr of a Date uses the current culture's date format.
            MyBase.Item("BuyDate") = CStr(value)
        End Set
    End Property
    ''' <summary>
    ''' Raw BuyDate column text, not parsed, so reading it does not throw on an empty or invalid
    ''' date.
    ''' </summary>
    Public Function GetBuyDate() As String
        ' This uses the same "BuyDate" key as the BuyDate property, so both see the same stored
        ' value.
        Return MyBase.Item("BuyDate")
    End Function
    Public Property BuySuppNo() As String
        Get
            Return MyBase.Item("BuySuppNo")
        End Get
        Set(ByVal value As String)
            ' String columns are passed through as given, with no trimming, length check or
            ' conversion in this class.
            MyBase.Item("BuySuppNo") = value
        End Set
    End Property
    Public Property STKFlag() As String
        Get
            Return MyBase.Item("STKFlag")
        End Get
        Set(ByVal value As String)
            MyBase.Item("STKFlag") = value
        End Set
    End Property
    Public Property Unit() As String
        Get
            ' Unit, UUnit, SUnit and DUnit are four independent columns, and this class does no
            ' conversion between them. UQty below is also stored as its own number.
            Return MyBase.Item("Unit")
        End Get
        Set(ByVal value As String)
            MyBase.Item("Unit") = value
        End Set
    End Property
    Public Property UUnit() As String
        Get
            Return MyBase.Item("UUnit")
        End Get
        Set(ByVal value As String)
            MyBase.Item("UUnit") = value
        End Set
    End Property
    Public Property SUnit() As String
        Get
            Return MyBase.Item("SUnit")
        End Get
        Set(ByVal value As String)
            MyBase.Item("SUnit") = value
        End Set
    End Property
    Public Property DUnit() As String
        Get
            Return MyBase.Item("DUnit")
        End Get
        Set(ByVal value As String)
            MyBase.Item("DUnit") = value
        End Set
    End Property
    Public Property DSpec() As String
        Get
            Return MyBase.Item("DSpec")
        End Get
        Set(ByVal value As String)
            MyBase.Item("DSpec") = value
        End Set
    End Property
    Public Property UQty() As Decimal
        Get
            ' UQty is read with Val like the other quantities, so text with a comma as the decimal
            ' separator, such as "1,5", reads as 1.
            Return Val(MyBase.Item("UQty"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("UQty") = CStr(value)
        End Set
    End Property
    Public Property PurPriceB() As Decimal
        Get
            ' PurPriceB and PurPriceE, and PurQtyB and PurQtyE below, are stored independently.
            ' This class never compares the B and E values of a pair.
            Return Val(MyBase.Item("PurPriceB"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("PurPriceB") = CStr(value)
        End Set
    End Property
    Public Property PurPriceE() As Decimal
        Get
            Return Val(MyBase.Item("PurPriceE"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("PurPriceE") = CStr(value)
        End Set
    End Property
    Public Property PurQtyB() As Decimal
        Get
            Return Val(MyBase.Item("PurQtyB"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("PurQtyB") = CStr(value)
        End Set
    End Property
    Public Property PurQtyE() As Decimal
        Get
            Return Val(MyBase.Item("PurQtyE"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("PurQtyE") = CStr(value)
        End Set
    End Property
    Public Property ImageFile() As String
        Get
            Return MyBase.Item("ImageFile")
        End Get
        Set(ByVal value As String)
            MyBase.Item("ImageFile") = value
        End Set
    End Property
    Public Property UpdUserID() As String
        Get
            ' This value is set only when a caller assigns it; nothing in this class fills it in
            ' automatically.
            Return MyBase.Item("UpdUserID")
        End Get
        Set(ByVal value As String)
            MyBase.Item("UpdUserID") = value
        End Set
    End Property
    Public Property InTAX() As String
        Get
            ' InTAX is kept as text, so any flag value is stored exactly as given and is never
            ' converted to a Boolean here.
            Return MyBase.Item("InTAX")
        End Get
        Set(ByVal value As String)
            MyBase.Item("InTAX") = value
        End Set
    End Property
    Public Property MinBuy() As Decimal
        Get
            ' MinBuy is a Decimal, unlike SafeQty, so fractional text such as "2.5" keeps its
            ' fraction instead of being rounded.
            Return Val(MyBase.Item("MinBuy"))
        End Get
        Set(ByVal value As Decimal)
            MyBase.Item("MinBuy") = CStr(value)
        End Set
    End Property
    Public Property StoreID() As String
        Get
            ' To add a column, add a new property whose key matches the table's column name
            ' exactly, because the compiler does not check the key.
            Return MyBase.Item("StoreID")
        End Get
        Set(ByVal value As String)
            MyBase.Item("StoreID") = value
        End Set
    End Property
End Class
