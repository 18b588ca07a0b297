''' <summary>
''' Lets the user drag a control to a new place, or drag its right or bottom edge or its corner to
''' resize it (pbSizeOnly: resize only). It adds no controls: it handles the control's mouse events.
''' </summary>
Public Class ResizeControl

    Const EDGE As Integer = 6

    Private WithEvents mCtl As Control
    Private ReadOnly mbSizeOnly As Boolean
    Private mbDown, mbRight, mbBottom As Boolean
    Private mDown As Point
    Private mSize As Size

    Public Sub New(ByVal ctl As Control, ByVal pbSizeOnly As Boolean)
        mCtl = ctl
        mbSizeOnly = pbSizeOnly
    End Sub

    Private Sub mCtl_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mCtl.MouseDown
        If e.Button <> MouseButtons.Left Then Exit Sub
        mbDown = True
        mDown = e.Location
        mSize = mCtl.Size
        mbRight = e.X >= mCtl.Width - EDGE
        mbBottom = e.Y >= mCtl.Height - EDGE
    End Sub

    Private Sub mCtl_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mCtl.MouseMove
        If Not mbDown Then
            mCtl.Cursor = EdgeCursor(e.X >= mCtl.Width - EDGE, e.Y >= mCtl.Height - EDGE)
        ElseIf mbRight OrElse mbBottom Then
            If mbRight Then mCtl.Width = Math.Max(EDGE * 3, mSize.Width + e.X - mDown.X)
            If mbBottom Then mCtl.Height = Math.Max(EDGE * 3, mSize.Height + e.Y - mDown.Y)
        ElseIf Not mbSizeOnly Then
            ' The grabbed point stays under the cursor.
            mCtl.Location = New Point(mCtl.Left + e.X - mDown.X, mCtl.Top + e.Y - mDown.Y)
        End If
    End Sub

    Private Sub mCtl_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mCtl.MouseUp
        mbDown = False
    End Sub

    Private Function EdgeCursor(ByVal pbRight As Boolean, ByVal pbBottom As Boolean) As Cursor
        If pbRight AndAlso pbBottom Then Return Cursors.SizeNWSE
        If pbRight Then Return Cursors.SizeWE
        If pbBottom Then Return Cursors.SizeNS
        Return If(mbSizeOnly, Cursors.Default, Cursors.SizeAll)
    End Function

End Class
