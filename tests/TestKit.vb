<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the real database from AP101's settings, a fresh main window, and a user
''' who answers the dialogs.
''' </summary>
Module TestKit

    Friend LastDialog As String = ""
    Private ReadOnly mTimers As New List(Of Timer)
    Private ReadOnly mAnswers As New Queue(Of Tuple(Of Boolean, String))
    Private ReadOnly mBusy As New List(Of Form)
    Private mForm As Form

    Friend ReadOnly Property ConnectionString As String
        Get
            Dim cfg = Configuration.ConfigurationManager.OpenExeConfiguration(GetType(fmAP101).Assembly.Location)
            Return cfg.ConnectionStrings.ConnectionStrings("AP101").ConnectionString
        End Get
    End Property

    ''' <summary>
    ''' Empties the tables, adds areas 1 一樓, 2 二樓 and 5 外賣區 and area 1's tables 1, 2 and 10,
    ''' then runs the test's own statements.
    ''' </summary>
    Friend Sub Reset(ParamArray psSQL() As String)
        For Each t As Timer In mTimers
            t.Dispose()
        Next
        mTimers.Clear()
        mAnswers.Clear()
        If mForm IsNot Nothing Then mForm.Dispose()
        LastDialog = ""
        ' A dialog that no answer waits for is closed after a while, so that the test fails, not hangs.
        Dim guard As New Timer With {.Interval = 3000}
        mTimers.Add(guard)
        AddHandler guard.Tick, Sub()
                                   For Each d As frmSure In Application.OpenForms.OfType(Of frmSure)().ToList()
                                       If d.Visible AndAlso mAnswers.Count = 0 Then
                                           LastDialog = "unexpected: " & d.lblMsg.Text
                                           d.cmdCancel.PerformClick()
                                       End If
                                   Next
                               End Sub
        guard.Start()
        If goFC Is Nothing Then goFC = New FitsConnection(ConnectionString)
        gLOGFile = IO.Path.GetTempFileName()
        gERRFile = IO.Path.GetTempFileName()
        For Each s As String In {"tblarea", "tblinfo", "orderh", "sysparam"}
            goFC.Execute("truncate table " & s, 0)
        Next
        goFC.Execute("insert into tblarea (AreaNo, AreaName, FileDate, UpdDate) values (1,'一樓','2020-01-02 03:04:05','2020-01-02 03:04:05'), (2,'二樓',now(),now()), (5,'外賣區',now(),now())", 0)
        goFC.Execute("insert into tblinfo (AreaNo, TblNo, TblName) values (1,1,'1桌'), (1,10,'10桌'), (1,2,'2桌')", 0)
        For Each s As String In psSQL
            goFC.Execute(s, 0)
        Next
    End Sub

    ''' <summary>
    ''' The main window as the program opens it, shown.
    ''' </summary>
    Friend Function OpenMain() As fmAP101
        Dim f As New fmAP101
        mForm = f
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' The main window on the table tab, with the area in row piAreaRow current.
    ''' </summary>
    Friend Function OpenTables(ByVal piAreaRow As Integer) As fmAP101
        Dim f As fmAP101 = OpenMain()
        f.fgArea.Row = piAreaRow
        f.tabPage.SelectedIndex = 1
        Application.DoEvents()
        Return f
    End Function

    Friend Function Q(ByVal psSQL As String) As String
        Return goFC.Execute(psSQL, 0)(0)
    End Function

    ''' <summary>
    ''' Answers the dialogs that open next, in turn: OK or Cancel, typing psInput first where one
    ''' asks for a text. Each message goes to LastDialog.
    ''' </summary>
    Friend Sub Answer(ByVal pbOK As Boolean, Optional ByVal psInput As String = Nothing)
        mAnswers.Enqueue(Tuple.Create(pbOK, psInput))
        Watch(Of frmSure)(Sub(d)
                              Dim a = mAnswers.Dequeue()
                              LastDialog = d.lblMsg.Text
                              If a.Item2 IsNot Nothing Then CType(d, frmANumKey).txtInput.Text = a.Item2
                              If a.Item1 Then d.cmdOK.PerformClick() Else d.cmdCancel.PerformClick()
                          End Sub)
    End Sub

    ''' <summary>
    ''' Types psText into the next InputBox and presses its OK.
    ''' </summary>
    Friend Sub TypeIntoInputBox(ByVal psText As String)
        Watch(Of Form)(Sub(fm)
                           fm.Controls.OfType(Of TextBox)().First().Text = psText
                           CType(fm.AcceptButton, Button).PerformClick()
                       End Sub, GetType(Form))
    End Sub

    ''' <summary>
    ''' Opens a modal window with open and works it with act, which must close it. A failure
    ''' inside closes the window and is thrown here.
    ''' </summary>
    Friend Sub Drive(Of T As Form)(ByVal open As Action, ByVal act As Action(Of T))
        Dim failure As Exception = Nothing
        Watch(Of T)(Sub(fm)
                        Try
                            act(fm)
                        Catch ex As Exception
                            failure = ex
                            fm.DialogResult = DialogResult.Cancel
                        End Try
                    End Sub)
        open()
        If failure IsNot Nothing Then Throw New Exception("in the window", failure)
    End Sub

    ''' <summary>
    ''' Runs act once on the first visible window of type T (of exactly pExact, when given) that
    ''' no other act is working.
    ''' </summary>
    Private Sub Watch(Of T As Form)(ByVal act As Action(Of T), Optional ByVal pExact As Type = Nothing)
        Dim tm As New Timer With {.Interval = 50}
        mTimers.Add(tm)
        AddHandler tm.Tick, Sub()
                                ' A window that calls DoEvents while it loads is not ready yet.
                                If New StackTrace().GetFrames().Any(Function(fr) fr.GetMethod().Name = "OnLoad") Then Return
                                For Each fm As Form In Application.OpenForms
                                    If TypeOf fm Is T AndAlso (pExact Is Nothing OrElse fm.GetType() Is pExact) AndAlso fm.Visible AndAlso Not mBusy.Contains(fm) Then
                                        tm.Stop()
                                        mBusy.Add(fm)
                                        act(CType(fm, T))
                                        mBusy.Remove(fm)
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>
    ''' Raises a control's event as the user's mouse does, through its On... method.
    ''' </summary>
    Friend Sub Raise(ByVal c As Control, ByVal psMethod As String, ByVal e As EventArgs)
        c.GetType().GetMethod(psMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Friend Sub Mouse(ByVal c As Control, ByVal psWhat As String, ByVal x As Integer, ByVal y As Integer)
        Raise(c, "OnMouse" & psWhat, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    ''' <summary>
    ''' Types psText into the cell as a user does; False when the grid refuses the edit, which
    ''' then leaves the cell as it was.
    ''' </summary>
    Friend Function Edit(ByVal g As C1FlexGridClassic, ByVal piRow As Integer, ByVal piCol As Integer, ByVal psText As String) As Boolean
        g.Focus()
        g.Row = piRow
        g.Col = piCol
        If Not g.BeginEdit(True) Then Return False
        g.EditingControl.Text = psText
        If g.EndEdit() Then Return True
        g.CancelEdit()
        g.EndEdit()
        Return False
    End Function

    ''' <summary>
    ''' A column's cells from row 1 down, joined by commas.
    ''' </summary>
    Friend Function Column(ByVal g As C1FlexGridClassic, ByVal piCol As Integer) As String
        Dim vs As New List(Of String)
        For r As Integer = 1 To g.Rows - 1
            vs.Add(g(r, piCol) & "")
        Next
        Return String.Join(",", vs)
    End Function

End Module
