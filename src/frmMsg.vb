''' <summary>
''' A notice: frmMsg.ShowMsg(text, "", False) shows the text with OK.
''' </summary>
Public Class frmMsg
    Inherits frmSure
End Class
