' Stand-in for the third-party flex grid control library (namespaces C1.Win.C1FlexGrid and
' C1.Win.C1FlexGrid.Classic), which no package registry here serves: a grid drawn on a plain
' Control so that it runs under Mono's Windows Forms. Only what the program calls is here.
Namespace C1.Win.C1FlexGrid
    Public Enum TextAlignEnum
        GeneralCenter
        LeftCenter
        CenterCenter
        RightCenter
    End Enum

    Public Enum HighLightEnum
        Never
        Always
    End Enum

    Public Structure CellRange
        Public r1, c1, r2, c2 As Integer
        Public Sub New(ByVal r As Integer, ByVal c As Integer)
            r1 = r : r2 = r : c1 = c : c2 = c
        End Sub
    End Structure

    Public Class RangeEventArgs
        Inherits EventArgs
        Public ReadOnly OldRange, NewRange As CellRange
        Public Sub New(ByVal o As CellRange, ByVal n As CellRange)
            OldRange = o : NewRange = n
        End Sub
    End Class

    Public Class RowColEventArgs
        Inherits EventArgs
        Public Row, Col As Integer
        Public Cancel As Boolean
        Public Sub New(ByVal r As Integer, ByVal c As Integer)
            Row = r : Col = c
        End Sub
    End Class

    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs
        Public Sub New(ByVal r As Integer, ByVal c As Integer)
            MyBase.New(r, c)
        End Sub
    End Class

    Public Class SortColEventArgs
        Inherits EventArgs
        Public Col As Integer
        Public Sub New(ByVal c As Integer)
            Col = c
        End Sub
    End Class
End Namespace

Namespace C1.Win.C1FlexGrid.Classic
    Public Enum EditableSettings
        flexEDNone = 0
        flexEDKbdMouse = 2
    End Enum

    Public Enum SelModeSettings
        flexSelectionFree
        flexSelectionByRow
    End Enum

    Public Enum SortSettings
        flexSortNone
        flexSortStringAscending
    End Enum

    Public Enum ExplorerBarSettings
        flexExNone
        flexExSort
    End Enum

    ''' <summary>Grid of text cells; row and column counts include the fixed rows and columns.</summary>
    Public Class C1FlexGridClassic
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private Class GRow
            Public Cells As New List(Of String), Data As Object, Hidden As Boolean, Back As Color
        End Class
        Private Class GCol
            Public Width As Integer = 64, Hidden, Auto As Boolean, Align, FixAlign As TextAlignEnum, Key As String = ""
        End Class
        Private Class EdBox
            Inherits TextBox
            Protected Overrides Function IsInputKey(ByVal k As Keys) As Boolean
                Return (k And Keys.KeyCode) = Keys.Enter OrElse (k And Keys.KeyCode) = Keys.Escape OrElse MyBase.IsInputKey(k)
            End Function
        End Class

        Private mRows As New List(Of GRow), mCols As New List(Of GCol)
        Private mFixedRows As Integer = 1, mFixedCols As Integer = 1, mRow, mCol, mTop, mLeft As Integer
        Private mVS As New VScrollBar, mHS As New HScrollBar, mEd As New EdBox
        Private mEditing As Boolean, mEdR, mEdC As Integer, mSortCol As Integer = -1, mSortDesc, mVN, mHN, mDownFixed As Boolean
        Private mColumnInfo As String = ""

        Public Event BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs)
        Public Event ValidateEdit(ByVal sender As Object, ByVal e As ValidateEditEventArgs)
        Public Event AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs)
        Public Event AfterRowColChange(ByVal sender As Object, ByVal e As RangeEventArgs)
        Public Event AfterSort(ByVal sender As Object, ByVal e As SortColEventArgs)

        ''' <summary>
        ''' This stub only stores the style string and never reads it, so no cell styles come from
        ''' it, whereas the library's grid builds its styles from this string.
        ''' </summary>
        Public Property StyleInfo As String
        Public Property ExplorerBar As ExplorerBarSettings = ExplorerBarSettings.flexExSort
        Public Property GridColorFixed As Color = SystemColors.ControlDark
        Public Property BackColorFixed As Color = SystemColors.Control
        Public Property FrozenCols As Integer
        Public Property NodeClosedPicture As Image
        Public Property NodeOpenPicture As Image
        Public Property OutlineCol As Integer = -1
        Public Property TreeColor As Color
        Public Property SelectionMode As SelModeSettings
        Public Property Editable As EditableSettings
        Public Property HighLight As HighLightEnum = HighLightEnum.Always
        Public Property ExtendLastCol As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            mVS.Dock = DockStyle.Right : mHS.Dock = DockStyle.Bottom
            mVS.Visible = False : mHS.Visible = False : mEd.Visible = False : mEd.BorderStyle = BorderStyle.None
            Controls.AddRange(New Control() {mEd, mVS, mHS})
            AddHandler mVS.ValueChanged, AddressOf Scrolled
            AddHandler mHS.ValueChanged, AddressOf Scrolled
            AddHandler mEd.KeyDown, AddressOf EdKeyDown
            AddHandler mEd.LostFocus, Sub() FinishEditing()
            Cols = 2 : Rows = 2 : mRow = 1 : mCol = 1
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>"cols,fixedcols,...": the designer's column count and fixed columns.</summary>
        Public Property ColumnInfo As String
            Get
                Return mColumnInfo
            End Get
            Set(ByVal value As String)
                mColumnInfo = value
                Dim p() As String = value.Split(","c)
                ' Only the first two fields are applied; the rest, which in the library's grid
                ' carries per-column settings such as widths, is kept for the getter and ignored
                ' here.
                If p.Length > 1 Then Cols = CInt(Val(p(0))) : FixedCols = CInt(Val(p(1)))
            End Set
        End Property

        Public Property Rows As Integer
            Get
                Return mRows.Count
            End Get
            Set(ByVal value As Integer)
                FinishEditing(True)
                If value < mRows.Count Then mRows.RemoveRange(value, mRows.Count - value)
                While mRows.Count < value : mRows.Add(NewRow()) : End While
                If mRow >= value Then mRow = Math.Max(0, value - 1)
                Changed()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return mCols.Count
            End Get
            Set(ByVal value As Integer)
                FinishEditing(True)
                If value < mCols.Count Then mCols.RemoveRange(value, mCols.Count - value)
                While mCols.Count < value : mCols.Add(New GCol) : End While
                For Each r As GRow In mRows
                    If value < r.Cells.Count Then r.Cells.RemoveRange(value, r.Cells.Count - value)
                    While r.Cells.Count < value : r.Cells.Add("") : End While
                Next
                If mCol >= value Then mCol = Math.Max(0, value - 1)
                Changed()
            End Set
        End Property

        Public Property FixedRows As Integer
            Get
                Return mFixedRows
            End Get
            Set(ByVal value As Integer)
                mFixedRows = value : mTop = value : Changed()
            End Set
        End Property

        Public Property FixedCols As Integer
            Get
                Return mFixedCols
            End Get
            Set(ByVal value As Integer)
                mFixedCols = value : mLeft = ScrollCol0()
                If mCol < value Then mCol = Math.Max(0, Math.Min(value, mCols.Count - 1))
                Changed()
            End Set
        End Property

        Public Property TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Get
                Return mRows(row).Cells(col)
            End Get
            Set(ByVal value As String)
                mRows(row).Cells(col) = If(value, "") : Invalidate()
            End Set
        End Property

        ''' <summary>Current row; setting it to another valid row raises AfterRowColChange.</summary>
        Public Property Row As Integer
            Get
                Return mRow
            End Get
            Set(ByVal value As Integer)
                If value >= 0 AndAlso value < Rows Then MoveTo(value, mCol)
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return mCol
            End Get
            Set(ByVal value As Integer)
                If value >= 0 AndAlso value < Cols Then MoveTo(mRow, value)
            End Set
        End Property

        ''' <summary>First scrolling row shown.</summary>
        Public Property TopRow As Integer
            Get
                Return mTop
            End Get
            Set(ByVal value As Integer)
                If mVN Then mVS.Value = Math.Max(0, Math.Min(value - mFixedRows, mVS.Maximum - mVS.LargeChange + 1))
            End Set
        End Property

        Public Property ColWidth(ByVal col As Integer) As Integer
            Get
                Return mCols(col).Width
            End Get
            Set(ByVal value As Integer)
                mCols(col).Width = value : mCols(col).Auto = False : Changed()
            End Set
        End Property

        Public Property ColHidden(ByVal col As Integer) As Boolean
            Get
                Return mCols(col).Hidden
            End Get
            Set(ByVal value As Boolean)
                mCols(col).Hidden = value : Changed()
            End Set
        End Property

        Public Property RowHidden(ByVal row As Integer) As Boolean
            Get
                Return mRows(row).Hidden
            End Get
            Set(ByVal value As Boolean)
                mRows(row).Hidden = value : Changed()
            End Set
        End Property

        Public Property RowData(ByVal row As Integer) As Object
            Get
                Return mRows(row).Data
            End Get
            Set(ByVal value As Object)
                mRows(row).Data = value
            End Set
        End Property

        ''' <summary>Back color of a scrolling row; Color.Empty gives the grid's BackColor.</summary>
        Public Property RowBackColor(ByVal row As Integer) As Color
            Get
                Return mRows(row).Back
            End Get
            Set(ByVal value As Color)
                mRows(row).Back = value : Invalidate()
            End Set
        End Property

        ''' <summary>Alignment of the column's scrolling cells (General: numbers right, text left).</summary>
        Public Property ColAlignment(ByVal col As Integer) As TextAlignEnum
            Get
                Return mCols(col).Align
            End Get
            Set(ByVal value As TextAlignEnum)
                mCols(col).Align = value : Invalidate()
            End Set
        End Property

        ''' <summary>Alignment of the column's cells in the fixed rows.</summary>
        Public Property FixedAlignment(ByVal col As Integer) As TextAlignEnum
            Get
                Return mCols(col).FixAlign
            End Get
            Set(ByVal value As TextAlignEnum)
                mCols(col).FixAlign = value : Invalidate()
            End Set
        End Property

        ''' <summary>A name kept with the column (for lookups by name).</summary>
        Public Property ColKey(ByVal col As Integer) As String
            Get
                Return mCols(col).Key
            End Get
            Set(ByVal value As String)
                mCols(col).Key = If(value, "")
            End Set
        End Property

        Public Property EditText As String
            Get
                Return mEd.Text
            End Get
            Set(ByVal value As String)
                mEd.Text = value
            End Set
        End Property

        ''' <summary>Sorts the scrolling rows by the current column.</summary>
        Public WriteOnly Property Sort As SortSettings
            Set(ByVal value As SortSettings)
                If value <> SortSettings.flexSortNone Then SortRows(mCol, False, True)
            End Set
        End Property

        ''' <summary>Adds a row of tab-separated cells at the end, or at index.</summary>
        Public Sub AddItem(ByVal text As String, Optional ByVal index As Integer = -1)
            FinishEditing(True)
            Dim r As GRow = NewRow(), p() As String = If(text, "").Split(ControlChars.Tab)
            For i As Integer = 0 To Math.Min(p.Length, mCols.Count) - 1 : r.Cells(i) = p(i) : Next
            If index < 0 Then mRows.Add(r) Else mRows.Insert(index, r)
            Changed()
        End Sub

        Public Sub RemoveItem(ByVal row As Integer)
            FinishEditing(True)
            mRows.RemoveAt(row)
            If mRow >= mRows.Count Then mRow = Math.Max(0, mRows.Count - 1)
            Changed()
        End Sub

        ''' <summary>Widens columns c1 to c2 (-1: the last) to their longest text, again whenever the font changes.</summary>
        Public Sub AutoSizeCols(ByVal c1 As Integer, ByVal c2 As Integer)
            If c2 < 0 Then c2 = mCols.Count - 1
            For c As Integer = c1 To c2 : mCols(c).Auto = True : Next
            Measure(c1, c2)
        End Sub

        Private Sub Measure(ByVal c1 As Integer, ByVal c2 As Integer)
            Using b As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(b)
                For c As Integer = c1 To c2
                    If Not mCols(c).Auto Then Continue For
                    Dim w As Integer = 16
                    For Each r As GRow In mRows
                        If r.Cells(c) <> "" Then w = Math.Max(w, CInt(g.MeasureString(r.Cells(c), Font).Width) + 8)
                    Next
                    mCols(c).Width = w
                Next
            End Using
            Changed()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            Measure(0, mCols.Count - 1)
        End Sub

        ''' <summary>Opens the cell editor (Editable = flexEDKbdMouse, not in fixed cells) after BeforeEdit.</summary>
        Public Sub StartEditing(ByVal row As Integer, ByVal col As Integer)
            If mEditing OrElse Editable <> EditableSettings.flexEDKbdMouse OrElse row < mFixedRows OrElse col < mFixedCols OrElse row >= Rows OrElse col >= Cols Then Return
            Dim a As New RowColEventArgs(row, col)
            RaiseEvent BeforeEdit(Me, a)
            If a.Cancel Then Return
            MoveTo(row, col)
            mEdR = row : mEdC = col : mEd.Text = TextMatrix(row, col) : mEditing = True
            Dim rc As Rectangle = CellRect(row, col)
            mEd.Font = Font
            mEd.SetBounds(rc.X + 2, rc.Y + 2, Math.Max(10, rc.Width - 4), Math.Max(10, rc.Height - 3))
            mEd.Visible = True : mEd.Focus() : mEd.SelectAll()
        End Sub

        ''' <summary>Closes the editor; unless cancelled, ValidateEdit may refuse, else the cell takes EditText and AfterEdit follows.</summary>
        Public Sub FinishEditing(Optional ByVal cancel As Boolean = False)
            If Not mEditing Then Return
            mEditing = False
            Dim ok As Boolean = Not cancel
            If ok Then
                Dim v As New ValidateEditEventArgs(mEdR, mEdC)
                RaiseEvent ValidateEdit(Me, v)
                ok = Not v.Cancel
                If ok AndAlso mEdR < Rows AndAlso mEdC < Cols Then mRows(mEdR).Cells(mEdC) = mEd.Text
            End If
            If mEd.Focused Then Focus()
            mEd.Visible = False : Invalidate()
            If ok Then RaiseEvent AfterEdit(Me, New RowColEventArgs(mEdR, mEdC))
        End Sub

        Private Sub Scrolled(ByVal sender As Object, ByVal e As EventArgs)
            FinishEditing()
            mTop = mFixedRows + mVS.Value : mLeft = ScrollCol0() + mHS.Value : Invalidate()
        End Sub

        Private Function NewRow() As GRow
            Dim r As New GRow
            For i As Integer = 1 To mCols.Count : r.Cells.Add("") : Next
            Return r
        End Function

        Private Function ScrollCol0() As Integer
            Return Math.Max(mFixedCols, FrozenCols)
        End Function

        Private Function RowH() As Integer
            Return Font.Height + 6
        End Function

        Private Sub MoveTo(ByVal r As Integer, ByVal c As Integer)
            If r = mRow AndAlso c = mCol Then Return
            Dim o As New CellRange(mRow, mCol)
            mRow = r : mCol = c
            ShowCell(r, c) : Invalidate()
            RaiseEvent AfterRowColChange(Me, New RangeEventArgs(o, New CellRange(r, c)))
        End Sub

        ''' <summary>Scrolls so that the cell is in view.</summary>
        Private Sub ShowCell(ByVal r As Integer, ByVal c As Integer)
            If r >= mFixedRows AndAlso mVN Then
                Dim n As Integer = mVS.LargeChange
                If r < mTop Then TopRow = r Else If r >= mTop + n Then TopRow = r - n + 1
            End If
            If c >= ScrollCol0() AndAlso mHN Then
                If c < mLeft Then
                    mHS.Value = c - ScrollCol0()
                Else
                    Dim w As Integer = ClientSize.Width - If(mVN, mVS.Width, 0)
                    For i As Integer = 0 To ScrollCol0() - 1 : w -= VisW(i) : Next
                    Dim l As Integer = c
                    w -= VisW(c)
                    While l > mLeft AndAlso w - VisW(l - 1) >= 0 : l -= 1 : w -= VisW(l) : End While
                    If l > mLeft Then mHS.Value = Math.Min(l - ScrollCol0(), mHS.Maximum)
                End If
            End If
        End Sub

        Private Function VisW(ByVal c As Integer) As Integer
            Return If(mCols(c).Hidden, 0, mCols(c).Width)
        End Function

        Private Sub Changed()
            Dim h As Integer = ClientSize.Height, w As Integer = ClientSize.Width, tw As Integer = 0
            For c As Integer = 0 To mCols.Count - 1 : tw += VisW(c) : Next
            Dim vn As Boolean = RowH() * mRows.Count > h
            Dim hn As Boolean = tw > w - If(vn, mVS.Width, 0)
            If hn AndAlso Not vn Then vn = RowH() * mRows.Count > h - mHS.Height
            Dim page As Integer = Math.Max(1, (h - If(hn, mHS.Height, 0)) \ RowH() - mFixedRows)
            mVS.Maximum = Math.Max(0, mRows.Count - mFixedRows - 1) : mVS.LargeChange = page
            If Not vn Then mVS.Value = 0
            mVS.Visible = vn : mVN = vn
            mHS.Maximum = Math.Max(0, mCols.Count - ScrollCol0() - 1) : mHS.LargeChange = 1
            If Not hn Then mHS.Value = 0
            mHS.Visible = hn : mHN = hn
            mTop = mFixedRows + mVS.Value : mLeft = ScrollCol0() + mHS.Value
            Invalidate()
        End Sub

        ''' <summary>Every cell in view with its rectangle: fixed rows and columns first, then from TopRow and the scroll column.</summary>
        Private Iterator Function InView() As IEnumerable(Of Tuple(Of Integer, Integer, Rectangle))
            Dim cs As New List(Of Integer)
            For c As Integer = 0 To mCols.Count - 1
                If (c < ScrollCol0() OrElse c >= mLeft) AndAlso Not mCols(c).Hidden Then cs.Add(c)
            Next
            Dim aw As Integer = ClientSize.Width - If(mVN, mVS.Width, 0)
            Dim ah As Integer = ClientSize.Height - If(mHN, mHS.Height, 0)
            Dim tw As Integer = 0
            For Each c As Integer In cs : tw += mCols(c).Width : Next
            Dim y As Integer = 0
            For r As Integer = 0 To mRows.Count - 1
                If y >= ah Then Exit For
                If mRows(r).Hidden OrElse (r >= mFixedRows AndAlso r < mTop) Then Continue For
                Dim x As Integer = 0
                For i As Integer = 0 To cs.Count - 1
                    If x >= aw Then Exit For
                    Dim w As Integer = mCols(cs(i)).Width
                    If ExtendLastCol AndAlso i = cs.Count - 1 AndAlso tw < aw Then w += aw - tw
                    Yield Tuple.Create(r, cs(i), New Rectangle(x, y, w, RowH()))
                    x += w
                Next
                y += RowH()
            Next
        End Function

        Private Function CellRect(ByVal r As Integer, ByVal c As Integer) As Rectangle
            For Each t In InView()
                If t.Item1 = r AndAlso t.Item2 = c Then Return t.Item3
            Next
            Return New Rectangle(0, 0, 60, RowH())
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Using sf As New StringFormat(StringFormatFlags.NoWrap), pf As New Pen(GridColorFixed), pg As New Pen(Color.LightGray)
                sf.LineAlignment = StringAlignment.Center : sf.Trimming = StringTrimming.EllipsisCharacter
                For Each t In InView()
                    Dim r As Integer = t.Item1, c As Integer = t.Item2, rc As Rectangle = t.Item3
                    Dim fx As Boolean = r < mFixedRows OrElse c < mFixedCols
                    Dim sel As Boolean = Not fx AndAlso HighLight <> HighLightEnum.Never AndAlso r = mRow AndAlso (c = mCol OrElse SelectionMode = SelModeSettings.flexSelectionByRow)
                    Dim bk As Color = If(fx, BackColorFixed, If(sel, SystemColors.Highlight, If(mRows(r).Back.IsEmpty, BackColor, mRows(r).Back)))
                    Using b As New SolidBrush(bk)
                        g.FillRectangle(b, rc)
                    End Using
                    Dim p As Pen = If(fx, pf, pg)
                    g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                    g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
                    Dim s As String = mRows(r).Cells(c)
                    Dim al As TextAlignEnum = mCols(c).Align
                    If r < mFixedRows AndAlso mCols(c).FixAlign <> TextAlignEnum.GeneralCenter Then al = mCols(c).FixAlign
                    If al = TextAlignEnum.GeneralCenter Then al = If(IsNumeric(s), TextAlignEnum.RightCenter, TextAlignEnum.LeftCenter)
                    sf.Alignment = If(al = TextAlignEnum.LeftCenter, StringAlignment.Near, If(al = TextAlignEnum.RightCenter, StringAlignment.Far, StringAlignment.Center))
                    Using b As New SolidBrush(If(sel, SystemColors.HighlightText, ForeColor))
                        g.DrawString(s, Font, b, New RectangleF(rc.X + 2, rc.Y, rc.Width - 5, rc.Height), sf)
                    End Using
                    If Focused AndAlso r = mRow AndAlso c = mCol AndAlso Not fx Then ControlPaint.DrawFocusRectangle(g, New Rectangle(rc.X + 1, rc.Y + 1, rc.Width - 3, rc.Height - 3))
                Next
            End Using
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Changed()
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e) : Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e) : Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            FinishEditing()
            Focus()
            mDownFixed = True
            For Each t In InView()
                If Not t.Item3.Contains(e.Location) Then Continue For
                mDownFixed = t.Item1 < mFixedRows OrElse t.Item2 < mFixedCols
                If t.Item1 >= mFixedRows Then
                    MoveTo(t.Item1, If(t.Item2 < mFixedCols, mCol, t.Item2))
                ElseIf e.Button = MouseButtons.Left AndAlso e.Clicks = 1 AndAlso ExplorerBar <> ExplorerBarSettings.flexExNone AndAlso mRows.Count > mFixedRows Then
                    mSortDesc = t.Item2 = mSortCol AndAlso Not mSortDesc : mSortCol = t.Item2
                    SortRows(mSortCol, mSortDesc, False)
                    RaiseEvent AfterSort(Me, New SortColEventArgs(mSortCol))
                End If
                Exit For
            Next
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If mVN Then TopRow = mTop - Math.Sign(e.Delta) * 3
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If Not mDownFixed Then StartEditing(mRow, mCol)
        End Sub

        Protected Overrides Function IsInputKey(ByVal k As Keys) As Boolean
            Select Case k And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Enter
                    Return True
            End Select
            Return MyBase.IsInputKey(k)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Dim r As Integer = mRow, c As Integer = mCol
            Select Case e.KeyCode
                Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown
                    Dim n As Integer = If(e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down, 1, mVS.LargeChange)
                    For i As Integer = 1 To n : r = NextRow(r, If(e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.PageUp, -1, 1)) : Next
                Case Keys.Home : r = NextRow(mFixedRows - 1, 1)
                Case Keys.End : r = NextRow(mRows.Count, -1)
                Case Keys.Left, Keys.Right
                    c = mCol + If(e.KeyCode = Keys.Left, -1, 1)
                    While c >= mFixedCols AndAlso c < mCols.Count AndAlso mCols(c).Hidden : c += If(e.KeyCode = Keys.Left, -1, 1) : End While
                    If c < mFixedCols OrElse c >= mCols.Count Then c = mCol
                Case Keys.Enter, Keys.F2
                    StartEditing(mRow, mCol)
                Case Else
                    Return
            End Select
            e.Handled = True
            MoveTo(r, c)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Return
            StartEditing(mRow, mCol)
            If mEditing Then mEd.Text = e.KeyChar : mEd.SelectionStart = 1 : e.Handled = True
        End Sub

        Private Function NextRow(ByVal r As Integer, ByVal d As Integer) As Integer
            Dim i As Integer = r + d
            While i >= mFixedRows AndAlso i < mRows.Count
                If Not mRows(i).Hidden Then Return i
                i += d
            End While
            Return If(r < mFixedRows OrElse r >= mRows.Count, mRow, r)
        End Function

        Private Sub EdKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter, Keys.Escape
                    FinishEditing(e.KeyCode = Keys.Escape) : e.Handled = True : e.SuppressKeyPress = True
                Case Keys.Up, Keys.Down
                    FinishEditing() : OnKeyDown(e)
            End Select
        End Sub

        Private Sub SortRows(ByVal c As Integer, ByVal desc As Boolean, ByVal asText As Boolean)
            FinishEditing()
            Dim cmp As IComparer(Of String) = Comparer(Of String).Create(
                Function(a, b) If(Not asText AndAlso IsNumeric(a) AndAlso IsNumeric(b), CDbl(a).CompareTo(CDbl(b)), String.Compare(a, b)))
            Dim d As List(Of GRow) = mRows.GetRange(mFixedRows, mRows.Count - mFixedRows)
            d = If(desc, d.OrderByDescending(Function(x) x.Cells(c), cmp), d.OrderBy(Function(x) x.Cells(c), cmp)).ToList()
            mRows.RemoveRange(mFixedRows, d.Count) : mRows.AddRange(d)
            Invalidate()
        End Sub
    End Class
End Namespace
