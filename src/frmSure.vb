''' <summary>
''' A message with OK and, for a question, Cancel: True for OK.
''' </summary>
Public Class frmSure
    Inherits Form

    Friend lblMsg As New Label
    Friend cmdOK As New Button
    Friend cmdCancel As New Button

    Public Sub New()
        Font = New Font("新細明體", 12.0!)
        ClientSize = New Size(420, 190)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        lblMsg.SetBounds(12, 12, 396, 120)
        lblMsg.TextAlign = ContentAlignment.MiddleCenter
        cmdOK.SetBounds(192, 144, 104, 34)
        cmdOK.Text = "確定"
        cmdOK.DialogResult = DialogResult.OK
        cmdCancel.SetBounds(304, 144, 104, 34)
        cmdCancel.Text = "取消"
        cmdCancel.DialogResult = DialogResult.Cancel
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        Controls.AddRange(New Control() {lblMsg, cmdOK, cmdCancel})
    End Sub

    ''' <summary>
    ''' Asks the question. Callers pass "" for the last two texts, which are not used.
    ''' </summary>
    Public Function Sure(ByVal psMsg As String, ByVal psTitle As String, ByVal ps2 As String, ByVal ps3 As String) As Boolean
        Return ShowMsg(psMsg, psTitle, True)
    End Function

    ''' <summary>
    ''' Shows the message, with Cancel when pbCancel; a notice has only OK.
    ''' </summary>
    Public Function ShowMsg(ByVal psMsg As String, ByVal psTitle As String, ByVal pbCancel As Boolean) As Boolean
        lblMsg.Text = psMsg
        Text = If(psTitle = "", App.Title, psTitle)
        cmdCancel.Visible = pbCancel
        Return ShowDialog() = DialogResult.OK
    End Function

End Class
