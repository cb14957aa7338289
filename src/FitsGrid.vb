Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Works a C1FlexGridClassic by column names. All state (names, alignment, rows) is kept in the
''' grid, so every FitsGrid made on the same grid sees the same columns.
''' </summary>
Public Class FitsGrid
    Private mGrid As C1FlexGridClassic

    Public Sub New(ByVal pGrid As C1FlexGridClassic)
        mGrid = pGrid
    End Sub

    Public Property Rows() As Integer
        Get
            Return mGrid.Rows
        End Get
        Set(ByVal value As Integer)
            mGrid.Rows = value
        End Set
    End Property

    Public Property Cols() As Integer
        Get
            Return mGrid.Cols
        End Get
        Set(ByVal value As Integer)
            mGrid.Cols = value
        End Set
    End Property

    Public Property FixedRows() As Integer
        Get
            Return mGrid.FixedRows
        End Get
        Set(ByVal value As Integer)
            mGrid.FixedRows = value
        End Set
    End Property

    Public Property FixedCols() As Integer
        Get
            Return mGrid.FixedCols
        End Get
        Set(ByVal value As Integer)
            mGrid.FixedCols = value
        End Set
    End Property

    ''' <summary>"&lt;a|&gt;b|^c": one column each, aligned left, right or centre, captions in row 0.</summary>
    Public WriteOnly Property FormatString() As String
        Set(ByVal value As String)
            Dim lsF() As String = value.Split("|"c)
            mGrid.Cols = lsF.Length
            For li As Integer = 0 To lsF.Length - 1
                Dim ls As String = lsF(li)
                Dim lA As TextAlignEnum = TextAlignEnum.GeneralCenter
                Select Case Left(ls, 1)
                    Case "<" : lA = TextAlignEnum.LeftCenter
                    Case ">" : lA = TextAlignEnum.RightCenter
                    Case "^" : lA = TextAlignEnum.CenterCenter
                End Select
                If lA <> TextAlignEnum.GeneralCenter Then ls = Mid(ls, 2)
                mGrid.ColAlignment(li) = lA
                mGrid.TextMatrix(0, li) = ls
            Next
        End Set
    End Property

    ''' <summary>"A|B|C": the names of the columns for access by name (case does not matter).</summary>
    Public WriteOnly Property ColNames() As String
        Set(ByVal value As String)
            Dim lsN() As String = value.Split("|"c)
            For li As Integer = 0 To lsN.Length - 1
                mGrid.ColKey(li) = lsN(li)
            Next
        End Set
    End Property

    ''' <summary>The index of the named column, -1 when there is none.</summary>
    Default Public ReadOnly Property Item(ByVal psName As String) As Integer
        Get
            For li As Integer = 0 To mGrid.Cols - 1
                If String.Equals(mGrid.ColKey(li), psName, StringComparison.OrdinalIgnoreCase) Then Return li
            Next
            Return -1
        End Get
    End Property

    Default Public Property Item(ByVal piRow As Integer, ByVal psName As String) As String
        Get
            Return mGrid.TextMatrix(piRow, Item(psName))
        End Get
        Set(ByVal value As String)
            mGrid.TextMatrix(piRow, Item(psName)) = value
        End Set
    End Property

    Default Public Property Item(ByVal piRow As Integer, ByVal piCol As Integer) As String
        Get
            Return mGrid.TextMatrix(piRow, piCol)
        End Get
        Set(ByVal value As String)
            mGrid.TextMatrix(piRow, piCol) = value
        End Set
    End Property

    Public ReadOnly Property ColumnName(ByVal piCol As Integer) As String
        Get
            Return mGrid.ColKey(piCol)
        End Get
    End Property

    Public ReadOnly Property LastRow() As Integer
        Get
            Return mGrid.Rows - 1
        End Get
    End Property

    Public ReadOnly Property LastCol() As Integer
        Get
            Return mGrid.Cols - 1
        End Get
    End Property

    ''' <summary>Appends a row; the text gives its cells separated by tabs.</summary>
    Public Sub AddRow(Optional ByVal psText As String = "")
        mGrid.AddItem(psText)
    End Sub

    ''' <summary>Inserts a row of tab-separated cells at piRow.</summary>
    Public Sub InsertRow(ByVal psText As String, ByVal piRow As Integer)
        mGrid.AddItem(psText, piRow)
    End Sub

    Public Sub RemoveRow(ByVal piRow As Integer)
        mGrid.RemoveItem(piRow)
    End Sub

    ''' <summary>The row's cells separated by tabs, as AddRow and InsertRow take them.</summary>
    Public Function GetRowString(ByVal piRow As Integer) As String
        Dim ls(mGrid.Cols - 1) As String
        For li As Integer = 0 To mGrid.Cols - 1
            ls(li) = mGrid.TextMatrix(piRow, li)
        Next
        Return String.Join(vbTab, ls)
    End Function

    Public Property RowData(ByVal piRow As Integer) As Object
        Get
            Return mGrid.RowData(piRow)
        End Get
        Set(ByVal value As Object)
            mGrid.RowData(piRow) = value
        End Set
    End Property

    Public Property RowHidden(ByVal piRow As Integer) As Boolean
        Get
            Return mGrid.RowHidden(piRow)
        End Get
        Set(ByVal value As Boolean)
            mGrid.RowHidden(piRow) = value
        End Set
    End Property

    Public Property ColHidden(ByVal psName As String) As Boolean
        Get
            Return mGrid.ColHidden(Item(psName))
        End Get
        Set(ByVal value As Boolean)
            mGrid.ColHidden(Item(psName)) = value
        End Set
    End Property

    ''' <summary>Alignment of the column's caption in the fixed row.</summary>
    Public WriteOnly Property FixedColAlign(ByVal piCol As Integer) As TextAlignEnum
        Set(ByVal value As TextAlignEnum)
            mGrid.FixedAlignment(piCol) = value
        End Set
    End Property

    ''' <summary>Takes a HighLightEnum, or False for Never.</summary>
    Public WriteOnly Property HighLight() As Object
        Set(ByVal value As Object)
            mGrid.HighLight = CType(CInt(value), HighLightEnum)
        End Set
    End Property

    ''' <summary>Takes an EditableSettings, or False for flexEDNone.</summary>
    Public WriteOnly Property Editable() As Object
        Set(ByVal value As Object)
            mGrid.Editable = CType(CInt(value), EditableSettings)
        End Set
    End Property

    Public WriteOnly Property SelectionMode() As SelModeSettings
        Set(ByVal value As SelModeSettings)
            mGrid.SelectionMode = value
        End Set
    End Property

    Public WriteOnly Property ExtendLastCol() As Boolean
        Set(ByVal value As Boolean)
            mGrid.ExtendLastCol = value
        End Set
    End Property

    ''' <summary>Widens the columns piCol1 to piCol2 (-1: the last) to their text.</summary>
    Public Sub AutoSize(Optional ByVal piCol1 As Integer = 0, Optional ByVal piCol2 As Integer = -1)
        mGrid.AutoSizeCols(piCol1, piCol2)
    End Sub

    Public Property Row() As Integer
        Get
            Return mGrid.Row
        End Get
        Set(ByVal value As Integer)
            mGrid.Row = value
        End Set
    End Property

    Public Property Col() As Integer
        Get
            Return mGrid.Col
        End Get
        Set(ByVal value As Integer)
            mGrid.Col = value
        End Set
    End Property

    Public Property TopRow() As Integer
        Get
            Return mGrid.TopRow
        End Get
        Set(ByVal value As Integer)
            mGrid.TopRow = value
        End Set
    End Property

    ''' <summary>The text in the cell editor; ValidateEdit handlers read and change it.</summary>
    Public Property EditText() As String
        Get
            Return mGrid.EditText
        End Get
        Set(ByVal value As String)
            mGrid.EditText = value
        End Set
    End Property

    Public Sub SetRowBackColor(ByVal piRow As Integer, ByVal pColor As Color)
        mGrid.RowBackColor(piRow) = pColor
    End Sub

    ''' <summary>The first row from piStart on whose cell in the column is psValue, -1 when none.</summary>
    Public Function FindRow(ByVal psValue As String, ByVal piStart As Integer, ByVal piCol As Integer) As Integer
        For li As Integer = piStart To mGrid.Rows - 1
            If mGrid.TextMatrix(li, piCol) = psValue Then Return li
        Next
        Return -1
    End Function

    Public Function FindRow(ByVal psValue As String, ByVal piStart As Integer, ByVal psName As String) As Integer
        Return FindRow(psValue, piStart, Item(psName))
    End Function

    ''' <summary>Makes piCol the column that Sort orders by.</summary>
    Public Sub SelectColumn(ByVal piCol As Integer, ByVal piRow1 As Integer, ByVal piRow2 As Integer)
        mGrid.Col = piCol
    End Sub

    ''' <summary>Orders the data rows by the selected column.</summary>
    Public WriteOnly Property Sort() As SortSettings
        Set(ByVal value As SortSettings)
            mGrid.Sort = value
        End Set
    End Property

    ''' <summary>Adds one row for each row of the recordset, its fields in column order.</summary>
    Public Sub LoadFG(ByVal rs As FitsRS)
        Do Until rs.EOF
            mGrid.AddItem("")
            For li As Integer = 0 To rs.FieldCount - 1
                mGrid.TextMatrix(mGrid.Rows - 1, li) = rs(li) & ""
            Next
            rs.MoveNext()
        Loop
    End Sub

    ''' <summary>Writes the rows and columns shown, header included, to a CSV file.</summary>
    Public Sub SaveToCSV(ByVal psFile As String)
        Dim lsb As New System.Text.StringBuilder
        For lr As Integer = 0 To mGrid.Rows - 1
            If mGrid.RowHidden(lr) Then Continue For
            Dim lsL As New List(Of String)
            For lc As Integer = 0 To mGrid.Cols - 1
                If mGrid.ColHidden(lc) Then Continue For
                Dim ls As String = mGrid.TextMatrix(lr, lc)
                If ls.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then ls = """" & ls.Replace("""", """""") & """"
                lsL.Add(ls)
            Next
            lsb.AppendLine(String.Join(",", lsL))
        Next
        IO.File.WriteAllText(psFile, lsb.ToString, System.Text.Encoding.UTF8)
    End Sub
End Class
