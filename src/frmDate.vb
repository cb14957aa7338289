''' <summary>選擇日期</summary>
Public Class frmDate
    Inherits System.Windows.Forms.Form
    ' 8 point: under Mono the day numbers of a larger font do not fit their rows and are not drawn.
    Friend calDate As New MonthCalendar With {.Location = New Point(10, 10), .MaxSelectionCount = 1, .Font = New Font(FontFamily.GenericSansSerif, 8)}
    ''' <summary>
    ''' These buttons get their positions in the constructor, after the calendar is added, because
    ''' the positions follow the calendar's size.
    ''' </summary>
    Friend cmdOK As New Button With {.Text = "確定", .DialogResult = DialogResult.OK}
    Friend cmdCancel As New Button With {.Text = "取消", .DialogResult = DialogResult.Cancel}
    ''' <summary>選到的日期, gCalendar 格式</summary>
    Public DatePicked As String = ""

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Controls.AddRange(New Control() {calDate, cmdOK, cmdCancel})
        ' OK goes 10 pixels under the calendar's bottom edge and Cancel 10 pixels right of OK; the
        ' client size then adds a 10-pixel margin past whichever of the calendar and Cancel
        ' reaches further right, and below OK.
        cmdOK.Location = New Point(10, calDate.Bottom + 10)
        cmdCancel.Location = New Point(cmdOK.Right + 10, cmdOK.Top)
        Me.ClientSize = New Size(Math.Max(calDate.Right, cmdCancel.Right) + 10, cmdOK.Bottom + 10)
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
    End Sub

    Public Function PickDate(ByVal psStartDate As String, ByVal psTitle As String) As Boolean
        ' A start date that IsDate rejects leaves the calendar on whatever date it already shows.
        If IsDate(psStartDate) Then calDate.SetDate(CDate(psStartDate))
        Me.Text = If(psTitle = "", "請選擇日期", psTitle)
        If Me.ShowDialog() <> DialogResult.OK Then Return False
        ' MaxSelectionCount 1 makes the selection a single day, so SelectionStart is the picked
        ' date; on cancel DatePicked keeps its earlier value.
        DatePicked = Format(calDate.SelectionStart, gCalendar)
        Return True
    End Function
End Class
