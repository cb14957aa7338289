Imports System.Data.Odbc
Imports System.Globalization

''' <summary>
''' The company database of the program (set by My.Application.ConnetHost), and the text form
''' in which every value of the database is handed to the screens.
''' </summary>
Public Module FitsDB
    Public goFC As FitsConnection

    ''' <summary>"" for NULL, dates yyyy-MM-dd (with HH:mm:ss when there is a time), numbers in invariant form</summary>
    Friend Function DBText(ByVal pValue As Object) As String
        If pValue Is Nothing OrElse IsDBNull(pValue) Then Return ""
        If TypeOf pValue Is Date Then
            Dim ld As Date = pValue
            Return ld.ToString(If(ld.TimeOfDay = TimeSpan.Zero, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"), CultureInfo.InvariantCulture)
        End If
        If TypeOf pValue Is IFormattable Then Return DirectCast(pValue, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
        Return pValue.ToString
    End Function
End Module

''' <summary>
''' One open ODBC connection. Execute runs .SQL (or the text given) and returns its rows as a FitsRS.
''' </summary>
Public Class FitsConnection
    Private mCn As OdbcConnection
    Private mCols As New Dictionary(Of String, Dictionary(Of String, Type))(StringComparer.OrdinalIgnoreCase)
    Public SQL As String = ""

    Public Sub New(ByVal psConnect As String)
        mCn = New OdbcConnection(psConnect)
        mCn.Open()
    End Sub

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return mCn IsNot Nothing AndAlso mCn.State = ConnectionState.Open
        End Get
    End Property

    Public Sub Close()
        mCn.Close()
    End Sub

    ''' <summary>A command over the connection with the values as parameters (?); Nothing is NULL.</summary>
    Friend Function NewCommand(ByVal psSQL As String, ByVal ParamArray pValues() As Object) As OdbcCommand
        Dim lCmd As New OdbcCommand(psSQL, mCn)
        For Each lv In pValues
            If lv Is Nothing OrElse IsDBNull(lv) Then
                lCmd.Parameters.Add(New OdbcParameter("", OdbcType.NVarChar)).Value = DBNull.Value
            ElseIf TypeOf lv Is String Then
                lCmd.Parameters.Add(New OdbcParameter("", OdbcType.NVarChar)).Value = lv
            Else
                lCmd.Parameters.Add(New OdbcParameter("", lv))
            End If
        Next
        Return lCmd
    End Function

    ''' <summary>Runs psSQL ("" runs .SQL); the rows come back as a FitsRS (empty for a statement without rows).</summary>
    Public Function Execute(Optional ByVal psSQL As String = "", Optional ByRef plRecordsAffected As Integer = 0) As FitsRS
        If psSQL = "" Then psSQL = SQL
        Return RunCommand(NewCommand(psSQL), plRecordsAffected)
    End Function

    ''' <summary>Runs a statement with its values as parameters; gives the count of rows it touched.</summary>
    Public Function ExecuteParam(ByVal psSQL As String, ByVal ParamArray pValues() As Object) As Integer
        Using lCmd = NewCommand(psSQL, pValues)
            Return lCmd.ExecuteNonQuery()
        End Using
    End Function

    Friend Function RunCommand(ByVal pCmd As OdbcCommand, Optional ByRef plRecordsAffected As Integer = 0) As FitsRS
        Dim lrs As FitsRS
        Using pCmd
            Using lrd = pCmd.ExecuteReader()
                lrs = New FitsRS(lrd)
                lrd.Close()
                plRecordsAffected = If(lrd.RecordsAffected >= 0, lrd.RecordsAffected, lrs.RecordCount)
            End Using
        End Using
        Return lrs
    End Function

    ''' <summary>The columns of a table and their types, asked once per table.</summary>
    Friend Function Columns(ByVal psTable As String) As Dictionary(Of String, Type)
        Dim lCols As Dictionary(Of String, Type) = Nothing
        If mCols.TryGetValue(psTable, lCols) Then Return lCols
        lCols = New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase)
        Using lCmd = NewCommand("select * from " & psTable & " where 1 = 0")
            Using lrd = lCmd.ExecuteReader()
                For li = 0 To lrd.FieldCount - 1
                    lCols(lrd.GetName(li)) = lrd.GetFieldType(li)
                Next
            End Using
        End Using
        mCols(psTable) = lCols
        Return lCols
    End Function

    Public Function CodeDscp(ByVal psCodeType As String, ByVal psCode As String) As String
        Return RunCommand(NewCommand("select dscp from xxcode where codetype = ? and code = ?", psCodeType, psCode))(0)
    End Function

    ''' <summary>'yyyy-MM-dd' for a date text, null for empty or non-date text.</summary>
    Public Function QuotDate(ByVal psDate As String) As String
        If psDate Is Nothing OrElse Not IsDate(psDate) Then Return "null"
        Return "'" & CDate(psDate).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) & "'"
    End Function

    Public Function GetDateString() As String
        Return "'" & Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
    End Function

    Public Function GetParamValue(ByVal psName As String, ByRef psValue As String) As Boolean
        Dim lrs = RunCommand(NewCommand("select paramvalue from xxparam where paramname = ?", psName))
        If lrs.EOF Then Return False
        psValue = lrs(0)
        Return True
    End Function

    Public Function Param(ByVal psName As String, ByVal psDefault As String) As String
        Dim ls As String = ""
        If GetParamValue(psName, ls) Then Return ls
        Return psDefault
    End Function

    Public Sub SetParamValue(ByVal psName As String, ByVal psValue As String)
        If ExecuteParam("update xxparam set paramvalue = ? where paramname = ?", psValue, psName) = 0 Then
            ExecuteParam("insert into xxparam (paramname, paramvalue) values (?, ?)", psName, psValue)
        End If
    End Sub

    ''' <summary>Raises the counter of (code, prefix): plNo is the new value, psNextNo prefix-nnn.</summary>
    Public Sub GetNextXXNo(ByVal psCode As String, ByVal psPrefix As String, ByRef plNo As Integer, ByRef psNextNo As String)
        plNo = CInt(RunCommand(NewCommand("insert into xxno (code, prefix, lastno) values (?, ?, 1) on conflict (code, prefix) do update set lastno = xxno.lastno + 1 returning lastno", psCode, psPrefix))(0))
        psNextNo = psPrefix & "-" & Format(plNo, "000")
    End Sub

    Public Sub WriteAPLog(ByVal psProgID As String, ByVal psRemark As String, ByVal psLogMsg As String)
        ExecuteParam("insert into xxaplog (progid, remark, logmsg) values (?, ?, ?)", psProgID, psRemark, psLogMsg)
    End Sub
End Class

''' <summary>
''' The rows of a query, read at once; Item gives the field of the current row as text.
''' </summary>
Public Class FitsRS
    Private mNames As New List(Of String)
    Private mRows As New List(Of Object())
    Private mPos As Integer

    Friend Sub New(ByVal pReader As OdbcDataReader)
        For li = 0 To pReader.FieldCount - 1
            mNames.Add(pReader.GetName(li))
        Next
        If pReader.FieldCount = 0 Then Return
        While pReader.Read()
            Dim lv(pReader.FieldCount - 1) As Object
            pReader.GetValues(lv)
            mRows.Add(lv)
        End While
    End Sub

    Public ReadOnly Property EOF() As Boolean
        Get
            Return mPos >= mRows.Count
        End Get
    End Property

    Public ReadOnly Property FieldCount() As Integer
        Get
            Return mNames.Count
        End Get
    End Property

    Friend ReadOnly Property RecordCount() As Integer
        Get
            Return mRows.Count
        End Get
    End Property

    Public Function FieldName(ByVal piIndex As Integer) As String
        Return mNames(piIndex)
    End Function

    Public Sub MoveNext()
        mPos += 1
    End Sub

    Public Sub Close()
        mPos = mRows.Count
    End Sub

    Default Public ReadOnly Property Item(ByVal piIndex As Integer) As String
        Get
            If EOF OrElse piIndex < 0 OrElse piIndex >= mNames.Count Then Return ""
            Return DBText(mRows(mPos)(piIndex))
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal psName As String) As String
        Get
            Return Item(mNames.FindIndex(Function(n) String.Equals(n, psName, StringComparison.OrdinalIgnoreCase)))
        End Get
    End Property
End Class

''' <summary>
''' A record of a table: its fields by name (any case) as text. AddNew and Save write the fields
''' that are columns of the table; empty text is '' in text columns and NULL in the others.
''' </summary>
Public Class FitsData
    Private mTable As String
    Private mFlds As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal psTable As String)
        mTable = psTable
    End Sub

    Public Sub New(ByVal psTable As String, ByVal pCnt As FitsConnection)
        mTable = psTable
    End Sub

    Public Sub New(ByVal psTable As String, ByVal pRS As FitsRS)
        mTable = psTable
        For li = 0 To pRS.FieldCount - 1
            mFlds(pRS.FieldName(li)) = pRS(li)
        Next
    End Sub

    Default Public Property Item(ByVal psName As String) As String
        Get
            Dim ls As String = Nothing
            If mFlds.TryGetValue(psName, ls) Then Return ls
            Return ""
        End Get
        Set(ByVal value As String)
            mFlds(psName) = If(value, "")
        End Set
    End Property

    Public Property RNo() As Long
        Get
            Return CLng(Val(Item("RNo")))
        End Get
        Set(ByVal value As Long)
            Item("RNo") = CStr(value)
        End Set
    End Property

    Public Property Remark() As String
        Get
            Return Item("Remark")
        End Get
        Set(ByVal value As String)
            Item("Remark") = value
        End Set
    End Property

    Public Property UserID() As String
        Get
            Return Item("UserID")
        End Get
        Set(ByVal value As String)
            Item("UserID") = value
        End Set
    End Property

    ''' <summary>The field as the value of a column of the given type (Nothing is NULL).</summary>
    Private Function DBValue(ByVal pType As Type, ByVal psText As String) As Object
        If pType Is GetType(String) Then Return psText
        Dim ld As Decimal
        If pType Is GetType(Date) Then
            If IsDate(psText) Then Return CDate(psText)
        ElseIf Decimal.TryParse(psText, NumberStyles.Any, CultureInfo.InvariantCulture, ld) Then
            Return ld
        End If
        Return Nothing
    End Function

    ''' <summary>The fields that are columns written as parameters: rno, filedate and upddate are left to the database.</summary>
    Private Function WriteFields(ByVal pCnt As FitsConnection, ByVal pValues As List(Of Object)) As List(Of String)
        Dim lCols = pCnt.Columns(mTable)
        Dim lNames As New List(Of String)
        For Each kv In mFlds
            Select Case kv.Key.ToLower
                Case "rno", "filedate", "upddate"
                Case Else
                    If lCols.ContainsKey(kv.Key) Then
                        lNames.Add(kv.Key.ToLower)
                        pValues.Add(DBValue(lCols(kv.Key), kv.Value))
                    End If
            End Select
        Next
        Return lNames
    End Function

    Public Function AddNew(ByVal pCnt As FitsConnection) As Boolean
        Try
            Dim lValues As New List(Of Object)
            Dim lNames = WriteFields(pCnt, lValues)
            Dim ls As String = "insert into " & mTable
            If lNames.Count = 0 Then
                ls &= " default values"
            Else
                ls &= " (" & String.Join(", ", lNames) & ") values (" & String.Join(", ", lNames.Select(Function(n) "?")) & ")"
            End If
            RNo = CLng(pCnt.RunCommand(pCnt.NewCommand(ls & " returning rno", lValues.ToArray))(0))
            Return True
        Catch ex As Exception
            WriteErr(ex, gERRFile)
            Return False
        End Try
    End Function

    Public Function Save(ByVal pCnt As FitsConnection) As Boolean
        If RNo = 0 Then Return AddNew(pCnt)
        Try
            Dim lValues As New List(Of Object)
            Dim lSet = WriteFields(pCnt, lValues).Select(Function(n) n & " = ?").ToList
            If pCnt.Columns(mTable).ContainsKey("upddate") Then lSet.Add("upddate = now()")
            If lSet.Count = 0 Then Return True
            lValues.Add(RNo)
            pCnt.NewCommand("update " & mTable & " set " & String.Join(", ", lSet) & " where rno = ?", lValues.ToArray).ExecuteNonQuery()
            Return True
        Catch ex As Exception
            WriteErr(ex, gERRFile)
            Return False
        End Try
    End Function

    ''' <summary>Writes each field into the grid column of its name; row -1 is the last row.</summary>
    Public Sub FillToGrid(ByVal pGrid As FitsGrid, ByVal piRow As Integer)
        If piRow = -1 Then piRow = pGrid.LastRow
        For Each kv In mFlds
            Dim liCol As Integer = pGrid.Item(kv.Key)
            If liCol >= 0 Then pGrid.Item(piRow, liCol) = kv.Value
        Next
    End Sub
End Class
