''' <summary>
''' A Button drawn round: its region is the ellipse inside its bounds.
''' </summary>
Public Class DesignRoundButton
    Inherits Button

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        Dim gp As New Drawing2D.GraphicsPath
        gp.AddEllipse(0, 0, Width, Height)
        Region = New Region(gp)
    End Sub

End Class
