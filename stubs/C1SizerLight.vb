' Stand-in for ComponentOne's C1SizerLight (C1.Win.C1Sizer), which no package registry here
' serves. SetAutoResize(form, True) scales the form's controls with the form: each container's
' undocked controls keep their designed share of its client area when it is resized.
Namespace C1.Win.C1Sizer

    Public Class C1SizerLight
        Inherits ComponentModel.Component
        Implements ComponentModel.ISupportInitialize

        ' Designer setting; fonts keep their size in this stand-in.
        Public Property ResizeFonts As Boolean

        Private mForm As Form
        Private mbInit As Boolean
        Private ReadOnly mSizes As New Dictionary(Of Control, Size)
        Private ReadOnly mBounds As New Dictionary(Of Control, Rectangle)

        Public Sub New(ByVal container As ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Sub SetAutoResize(ByVal form As Form, ByVal value As Boolean)
            mForm = If(value, form, Nothing)
            If mForm IsNot Nothing AndAlso Not mbInit Then Record(mForm)
        End Sub

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
            mbInit = True
        End Sub

        ''' <summary>The designer has placed every control by now: their bounds are the designed ones.</summary>
        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
            mbInit = False
            If mForm IsNot Nothing Then Record(mForm)
        End Sub

        Private Sub Record(ByVal parent As Control)
            mSizes(parent) = parent.ClientSize
            AddHandler parent.Resize, AddressOf Parent_Resize
            For Each c As Control In parent.Controls
                ' Docked controls and tab pages are placed by their parent.
                If c.Dock = DockStyle.None AndAlso Not TypeOf c Is TabPage Then mBounds(c) = c.Bounds
                If c.HasChildren Then Record(c)
            Next
        End Sub

        Private Sub Parent_Resize(ByVal sender As Object, ByVal e As EventArgs)
            Dim parent As Control = CType(sender, Control)
            Dim s As Size = mSizes(parent)
            If s.Width = 0 OrElse s.Height = 0 Then Return
            Dim fx As Double = parent.ClientSize.Width / s.Width
            Dim fy As Double = parent.ClientSize.Height / s.Height
            Dim b As Rectangle
            For Each c As Control In parent.Controls
                If mBounds.TryGetValue(c, b) Then
                    c.SetBounds(CInt(b.X * fx), CInt(b.Y * fy), CInt(b.Width * fx), CInt(b.Height * fy))
                End If
            Next
        End Sub
    End Class

End Namespace
