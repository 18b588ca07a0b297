''' <summary>
''' Asks for a text: ShowInput2 gives False on cancel, else True with the typed text.
''' </summary>
Public Class frmANumKey
    Inherits frmSure

    Friend txtInput As New TextBox

    Public Sub New()
        lblMsg.Height = 80
        txtInput.SetBounds(12, 100, 396, 30)
        Controls.Add(txtInput)
    End Sub

    Public Function ShowInput2(ByRef psValue As String, ByVal psPrompt As String, ByVal psDefault As String) As Boolean
        txtInput.Text = psDefault
        If Not ShowMsg(psPrompt, "", True) Then Return False
        psValue = txtInput.Text
        Return True
    End Function

End Class
