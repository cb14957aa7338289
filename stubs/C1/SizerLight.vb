' Stand-in for the third-party sizer component (namespace C1.Win.C1Sizer), which no package
' registry here serves: SetAutoResize makes a form's controls grow and shrink with the form.
Namespace C1.Win.C1Sizer
    Public Class C1SizerLight
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Private mBounds As New Dictionary(Of Control, Rectangle), mSizes As New Dictionary(Of Control, Size)

        ''' <summary>
        ''' ResizeFonts is only stored and nothing reads it, so fonts keep their size here, unlike
        ''' the real C1SizerLight, where True makes fonts grow and shrink along with the controls.
        ''' </summary>
        Public Property ResizeFonts As Boolean

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>From the form's Load on, each container's controls keep their place and size in proportion to it.</summary>
        Public Sub SetAutoResize(ByVal form As Form, ByVal value As Boolean)
            If value Then AddHandler form.Load, Sub() Take(form)
        End Sub

        Private Function Kids(ByVal p As Control) As IEnumerable(Of Control)
            Dim t As C1.Win.C1Command.C1DockingTab = TryCast(p, C1.Win.C1Command.C1DockingTab)
            If t IsNot Nothing Then Return t.TabPages
            Return p.Controls.Cast(Of Control)()
        End Function

        Private Sub Take(ByVal p As Control)
            mSizes(p) = p.ClientSize
            AddHandler p.SizeChanged, AddressOf Scale
            For Each c As Control In Kids(p)
                mBounds(c) = c.Bounds
                If TypeOf c Is Panel OrElse TypeOf c Is GroupBox OrElse TypeOf c Is TabControl Then Take(c)
            Next
        End Sub

        Private Sub Scale(ByVal sender As Object, ByVal e As EventArgs)
            Dim p As Control = sender, s0 As Size = mSizes(p), s1 As Size = p.ClientSize, b As Rectangle
            If s0.Width = 0 OrElse s0.Height = 0 OrElse s1.Width = 0 OrElse s1.Height = 0 Then Return
            For Each c As Control In Kids(p)
                If c.Dock <> DockStyle.None OrElse TypeOf c Is TabPage OrElse Not mBounds.TryGetValue(c, b) Then Continue For
                c.SetBounds(b.X * s1.Width \ s0.Width, b.Y * s1.Height \ s0.Height, b.Width * s1.Width \ s0.Width, b.Height * s1.Height \ s0.Height)
            Next
        End Sub
    End Class
End Namespace
