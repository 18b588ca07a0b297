''' <summary>
''' An exception carrying only a caller-supplied reason message, derived from ApplicationException.
''' </summary>
Friend Class CommException
    Inherits ApplicationException
    Public Sub New(ByVal Reason As String)
        MyBase.New(Reason)
    End Sub
End Class
