' Stand-in for the third-party docking tab control (namespace C1.Win.C1Command), which no package
' registry here serves: a TabControl whose pages can be hidden and shown again with TabVisible,
' while TabPages keeps every page in the order they were added.
Namespace C1.Win.C1Command
    Public Enum TabStyleEnum
        Office2007
    End Enum

    Public Enum VisualStyle
        Office2007Blue
    End Enum

    Public Class C1DockingTab
        Inherits TabControl
        Implements System.ComponentModel.ISupportInitialize

        Private mPages As New List(Of C1DockingTabPage)

        Public Property TabStyle As TabStyleEnum
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle
        Public Property BorderStyle As BorderStyle

        ''' <summary>Every page, shown or hidden, in the order added.</summary>
        Public Shadows ReadOnly Property TabPages As List(Of C1DockingTabPage)
            Get
                Return mPages
            End Get
        End Property

        ''' <summary>Selects a page; a change raises SelectedIndexChanged, also before the control has a handle (Mono's TabControl raises it only with one).</summary>
        Public Shadows Property SelectedTab As TabPage
            Get
                Return MyBase.SelectedTab
            End Get
            Set(ByVal value As TabPage)
                Dim lOld As TabPage = MyBase.SelectedTab
                MyBase.SelectedTab = value
                If Not IsHandleCreated AndAlso MyBase.SelectedTab IsNot lOld Then OnSelectedIndexChanged(EventArgs.Empty)
            End Set
        End Property

        Public Shadows Property SelectedIndex As Integer
            Get
                Return MyBase.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                SelectedTab = MyBase.TabPages(value)
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim p As C1DockingTabPage = TryCast(e.Control, C1DockingTabPage)
            If p IsNot Nothing AndAlso Not mPages.Contains(p) Then mPages.Add(p) : p.Owner = Me
        End Sub

        Friend Sub ShowPage(ByVal p As C1DockingTabPage, ByVal v As Boolean)
            If v = MyBase.TabPages.Contains(p) Then Return
            If v Then MyBase.TabPages.Insert(mPages.Take(mPages.IndexOf(p)).Count(Function(x) x.TabVisible), p) Else MyBase.TabPages.Remove(p)
            ' Mono does not tell the page's controls of the form's BindingContext: a list bound while hidden stays empty.
            If v Then p.BindingContext = BindingContext
            ' Mono keeps the selected index but not which page shows: the selected page alone is shown.
            For Each x As Control In MyBase.TabPages : x.Visible = x Is SelectedTab : Next
        End Sub
    End Class

    Public Class C1DockingTabPage
        Inherits TabPage

        Friend Owner As C1DockingTab
        Private mTabVisible As Boolean = True

        Public Property CaptionText As String

        ''' <summary>Hides or shows the page's tab; the page keeps its index in TabPages.</summary>
        Public Property TabVisible As Boolean
            Get
                Return mTabVisible
            End Get
            Set(ByVal value As Boolean)
                mTabVisible = value
                If Owner IsNot Nothing Then Owner.ShowPage(Me, value)
            End Set
        End Property
    End Class
End Namespace
