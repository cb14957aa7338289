' Lets the user pick one key from a list by clicking large buttons, seven per page, in a modal
' dialog. Either SelectItem overload fills _list, works out the page count and calls ShowDialog,
' and the Load handler then builds the seven buttons inside pnButton and calls DispPage to fill
' the first page. A button click records its Tag as the key and its Text as the value and closes
' the dialog with OK, which SelectItem turns into the returned key, while cmdNext steps through
' pages and wraps to the first. KeyPair and KeyPairList hold the key/value entries shown.
Option Explicit On
Imports System.Linq
''' <summary>顯示代碼作為選擇的視窗</summary>
Public Class fmCombo
    Private _list As KeyPairList
    Private _buttonList As new List(Of Button)
    ''' <summary>
    ''' Buttons per page, from which both the page count and each button's height are derived.
    ''' </summary>
    Private Const ButtonCount As Integer = 7
    Private _page As Integer = 0    '目前頁數, 從0開始
    Private _totalPage As Integer = 0   '總頁數
    Private _selectedKey As String = ""
    Private _selectedValue As String = "" 
    Private _currentIdx As Integer = -1
    Public ReadOnly Property SelectedKey As String
        Get
            Return _selectedKey
        End Get
    End Property
    Public ReadOnly Property SelectedValue As String
        Get
            Return _selectedValue
        End Get
    End Property
    ''' <summary>選擇一個代碼</summary>
    ''' <param name="pList">代碼清單</param>
    Public Function SelectItem(ByRef psItem As String, ByRef pList As KeyPairList, Optional ByVal psTitle As String = "") As Boolean
        If psTitle = "" Then
            psTitle = "請選擇一個代碼"
        End If
        Me.Text = _T(psTitle, "")
        _list = pList
        ' Pages are rounded up: 15 entries give Int(15/7) = 2 full pages plus one for the leftover
        ' entry, so 3. An empty list gives 0 pages and DispPage then shows nothing.
        _totalPage = Int(_list.Count / ButtonCount)
        If _list.Count Mod ButtonCount > 0 Then _totalPage += 1
        _page = 0
        ' The Next button is offered only when the entries do not fit on one page.
        If _list.Count <= ButtonCount Then
            cmdNext.Visible = False
        Else
            cmdNext.Visible = True
        End If
        Dim iRet = Me.ShowDialog()

        ' psItem is changed only on OK, so Cancel or closing the form leaves it as passed in and
        ' returns False.
        If iRet = Windows.Forms.DialogResult.OK Then
            psItem = _selectedKey
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>選擇一個代碼</summary>
    ''' <param name="pRS">要選擇的RecordSet</param>
    Public Function SelectItem(ByRef psItem As String, ByRef pRS As FitsRS, Optional ByVal psTitle As String = "") As Boolean
        If psTitle = "" Then
            psTitle = "請選擇一個代碼"
        End If
        _currentIdx = 0
        Me.Text = _T(psTitle, "")
        _list = New KeyPairList
        ' Reads from the recordset's current position until EOF, taking column 0 as the key and
        ' column 1 as the value when there is more than one column, else an empty value.
        While Not pRS.EOF
            Dim key = pRS.Item(0)
            Dim value = ""
            If pRS.FieldCount > 1 Then
                value = pRS.Item(1)
            End If
            _list.Add(key, value)
            pRS.MoveNext()
        End While
        ' With exactly one row the dialog is never shown and that key is returned at once. Here
        ' SelectedValue is the raw value, which may be empty, whereas after a click it is the
        ' button text.
        If _list.Count = 1 Then
            psItem = _list(0).Key
            _selectedKey = psItem
            _selectedValue = _list(0).Value
            Return True
        End If
        _totalPage = Int(_list.Count / ButtonCount)
        If _list.Count Mod ButtonCount > 0 Then _totalPage += 1
        _page = 0
        If _list.Count <= ButtonCount Then
            cmdNext.Visible = False
        Else
            cmdNext.Visible = True
        End If
        Dim iRet = Me.ShowDialog()

        If iRet = Windows.Forms.DialogResult.OK Then
            psItem = _selectedKey
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub cmdCode_Enter(ByVal sender As Object, ByVal e As EventArgs)
        Dim btn = TryCast(sender, Button)

        For Each b In _buttonList
            b.ForeColor = Color.Black
        Next
        ' Marks the focused button red and all others black so keyboard focus is visible.
        btn.ForeColor = Color.Red
    End Sub
    Private Sub cmdCode_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim btn = TryCast(sender, Button)
        ' Tag holds the key, and Text is the value, or the key itself when the value was empty, as
        ' set in DispPage.
        _selectedKey = CType(btn.Tag, String)
        _selectedValue = btn.Text
        ' Setting DialogResult ends the modal ShowDialog call in SelectItem.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub fmCombo_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        ' Each activation puts focus back on the first button.
        _currentIdx = 0
        _buttonList(_currentIdx).Focus()
    End Sub

    Private Sub fmCombo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        initCaption(Me)
        RBottomForm(Me)
        Const margin As Integer = 3
        Dim left As Integer = margin
        Dim width = pnButton.Width - margin * 2
        ' Splits the panel height minus both margins evenly, less one pixel that becomes the gap
        ' between buttons: a 300-pixel panel gives Int(294/7) - 1 = 41, so tops are 3, 45, 87 and
        ' so on.
        Dim height As Integer = Int(((pnButton.Height - (margin * 2))) / ButtonCount) - 1
        For i As Integer = 0 To ButtonCount - 1
            Dim btn As New Button
            btn.BackColor = Color.OldLace
            btn.FlatStyle = FlatStyle.Popup
            btn.Text = ""
            btn.ForeColor = Color.Black
            btn.Width = width
            btn.Height = height
            btn.Left = left
            btn.Top = margin + (i * (height + 1))
            ' Buttons start hidden, and DispPage shows only those that get an entry.
            btn.Visible = False
            btn.Font = New Font(btn.Font.FontFamily, 16)
            _buttonList.Add(btn)
            pnButton.Controls.Add(btn)
            AddHandler btn.Click, AddressOf cmdCode_Click
            AddHandler btn.Enter, AddressOf cmdCode_Enter
        Next
        DispPage()
    End Sub
    Private Sub DispPage()
        If _totalPage = 0 Then Exit Sub
        ' Wraps past the last page back to the first, so repeated Next clicks cycle.
        If _page = _totalPage Then _page = 0
        Dim fromIdx As Integer = _page * ButtonCount
        Dim toIdx As Integer = (_page + 1) * ButtonCount - 1
        For idx As Integer = 0 To ButtonCount - 1
            _buttonList(idx).Visible = False
        Next
        
        For idx As Integer = fromIdx To toIdx
            If idx >= _list.Count Then Exit For
            ' Maps an entry index to its button slot: on the third page (_page 2) of 15 entries,
            ' idx 14 goes to slot 0 and slots 1 to 6 stay hidden.
            Dim btnIdx As Integer = idx Mod ButtonCount
            _buttonList(btnIdx).Visible = True
            Dim key As String = _list(idx).Key
            Dim value As String = _list(idx).Value
            If value = "" Then
                _buttonList(btnIdx).Text = key
            Else
                _buttonList(btnIdx).Text = value
            End If
            _buttonList(btnIdx).Tag = key
        Next
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        _page += 1
        DispPage()
        _buttonList(0).Focus()
    End Sub
End Class
''' <summary>Key, Value清單</summary>
Public Class KeyPair
    ''' <summary>Key</summary>
    Private _Key As String
    Public Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property
    ''' <summary>Value</summary>
    Private _Value As String
    Public Property Value() As String
        Get
            Return _Value
        End Get
        Set(ByVal value As String)
            _Value = value
        End Set
    End Property
    Public Sub New(ByVal psKey As String, ByVal psValue As String)
        _Key = psKey
        _Value = psValue
    End Sub
End Class
Public Class KeyPairList
    ''' <summary>
    ''' Entries keep insertion order, and duplicate keys are allowed.
    ''' </summary>
    Private _list As New List(Of KeyPair)
    Public Sub Add(ByVal psKey As String, ByVal psValue As String)
        _list.Add(New KeyPair(psKey, psValue))
    End Sub
    Public Sub Add(ByVal psKey As String)
        _list.Add(New KeyPair(psKey, ""))
    End Sub
    Public Sub Remove(ByVal piIndex As Integer)
        ' Indexes at or above Count are ignored rather than raising.
        If piIndex < _list.Count Then
            _list.RemoveAt(piIndex)
        End If
    End Sub
    Default Public Property Item(ByVal piIndex As Integer) As KeyPair
        Get
            ' Reads past the end give Nothing here and an empty string from Key and Value, while
            ' the setter relies on List indexing and throws for an index outside the list.
            If piIndex < _list.Count Then
                Return _list(piIndex)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As KeyPair)
            _list(piIndex) = value
        End Set
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return _list.Count
        End Get
    End Property
    Public ReadOnly Property Key(ByVal piIndex As Integer) As String
        Get
            If piIndex < _list.Count Then
                Return _list(piIndex).Key
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property Value(ByVal piIndex As Integer) As String
        Get
            If piIndex < _list.Count Then
                Return _list(piIndex).Value
            Else
                Return ""
            End If
        End Get
    End Property
End Class
