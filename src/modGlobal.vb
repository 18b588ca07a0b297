''' <summary>
''' The program's start, and the globals and helpers that the forms call unqualified.
''' </summary>
Module modGlobal

    Public vSQL As String = ""
    Public vRecAffected As Integer
    Public goFC As FitsConnection
    Public gCalendar As String = "yyyy-MM-dd"
    Public gUserID As String = ""
    Public gLOGFile As String = ""
    Public gERRFile As String = ""

    ''' <summary>
    ''' Sets the globals, opens the database from the connection string in the settings, and runs
    ''' the main form. When the database cannot be opened, the user is told so and the program ends.
    ''' </summary>
    Public Sub Main()
        gUserID = Environment.UserName
        gLOGFile = App.Path & "\" & App.EXEName & ".log"
        gERRFile = App.Path & "\" & App.EXEName & ".err"
        Application.EnableVisualStyles()

        On Error GoTo L1
        goFC = New FitsConnection(Configuration.ConfigurationManager.ConnectionStrings("AP101").ConnectionString)
        On Error GoTo 0

        Application.Run(New fmAP101)
        Exit Sub

L1:
        ErrorProc(_T("資料庫無法開啟", ""))
    End Sub

    ''' <summary>
    ''' The text as shown: there is no translation table; psKey is not used.
    ''' </summary>
    Public Function _T(ByVal psText As String, ByVal psKey As String) As String
        Return psText
    End Function

    ''' <summary>
    ''' The window caption: the program's name and title before the form's own text. Callers pass
    ''' False for pbFlag, which is not used.
    ''' </summary>
    Public Sub initCaption(ByVal pForm As Form, ByVal pbFlag As Boolean)
        pForm.Text = Trim(App.EXEName & " " & App.Title & " " & pForm.Text)
    End Sub

    ''' <summary>
    ''' Fits the form to the working area of the primary monitor.
    ''' </summary>
    Public Sub SetDispPM(ByVal pForm As Form)
        pForm.Bounds = Screen.PrimaryScreen.WorkingArea
    End Sub

    ''' <summary>
    ''' Adds a dated line to the log file.
    ''' </summary>
    Public Sub WriteLog(ByVal psText As String)
        IO.File.AppendAllText(gLOGFile, Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & psText & vbCrLf)
    End Sub

    ''' <summary>
    ''' Adds an operation line (program, function, user and what was done) to the log file. Callers
    ''' pass Nothing for pObj, which is not used.
    ''' </summary>
    Public Sub WriteAPLog(ByVal psEXEName As String, ByVal psFunction As String, ByVal psText As String, ByVal pObj As Object)
        WriteLog(psEXEName & " " & psFunction & " " & gUserID & ": " & psText)
    End Sub

    ''' <summary>
    ''' Writes the error in Err, with the procedure's name, to the error file and shows it.
    ''' </summary>
    Public Sub ErrorProc(ByVal psProcName As String)
        Dim msg As String = psProcName & ": " & Err.Number & " " & Err.Description
        IO.File.AppendAllText(gERRFile, Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & msg & vbCrLf)
        frmMsg.ShowMsg(msg, "", False)
    End Sub

    ''' <summary>
    ''' Shows a message in the label. Callers pass 0 for piMode, which is not used.
    ''' </summary>
    Public Sub DisplblMsg(ByVal pLabel As Label, ByVal psMsg As String, ByVal piMode As Integer)
        pLabel.Text = psMsg
        pLabel.Refresh()
    End Sub

    Public Function FileExists(ByVal psPath As String) As Boolean
        Return IO.File.Exists(psPath)
    End Function

    ''' <summary>
    ''' Opens the file in the system's text editor.
    ''' </summary>
    Public Sub OpenTxtFile(ByVal psPath As String)
        Process.Start("notepad", """" & psPath & """")
    End Sub

    ''' <summary>
    ''' Val that takes Nothing, DBNull and "" as 0.
    ''' </summary>
    Public Function ValFS(ByVal pValue As Object) As Double
        If pValue Is Nothing OrElse IsDBNull(pValue) Then Return 0
        Return Val(CStr(pValue))
    End Function

    ''' <summary>
    ''' The text as a quoted SQL string literal. Callers pass False for pbFlag, which is not used.
    ''' </summary>
    Public Function QuotStr(ByVal psText As String, ByVal pbFlag As Boolean) As String
        Return "'" & (psText & "").Replace("\", "\\").Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' The first piLen characters: LeftFS("外賣區", 2) = "外賣".
    ''' </summary>
    Public Function LeftFS(ByVal psText As String, ByVal piLen As Integer) As String
        Return Strings.Left(psText & "", piLen)
    End Function

    Public Function RightFS(ByVal psText As String, ByVal piLen As Integer) As String
        Return Strings.Right(psText & "", piLen)
    End Function

    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sets the grid's columns and header row from "a|^b|...": one column a field, ^ centred.
    ''' </summary>
    Public Sub FGSetHeader(ByVal pGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal psHeader As String)
        pGrid.FormatString = psHeader
    End Sub

    ''' <summary>
    ''' Fills rows 1 on with the records, in the grid's own columns; the header row stays.
    ''' </summary>
    Public Sub FGLoad(ByVal pGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal fs As FitsRS)
        pGrid.Rows = 1
        Do Until fs.EOF
            pGrid.Rows = pGrid.Rows + 1
            FGSetRow(pGrid, pGrid.Rows - 1, fs)
            fs.MoveNext()
        Loop
    End Sub

    Public Sub FGLoad(ByVal pGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal psSQL As String)
        FGLoad(pGrid, goFC.Execute(psSQL, 0))
    End Sub

    ''' <summary>
    ''' Fills the grid's current row from the query's record. Callers pass 0 for piMode, which is
    ''' not used.
    ''' </summary>
    Public Sub FGLoadRow(ByVal pGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal psSQL As String, ByVal piMode As Integer)
        Dim fs As FitsRS = goFC.Execute(psSQL, 0)
        If Not fs.EOF Then FGSetRow(pGrid, pGrid.Row, fs)
    End Sub

    ''' <summary>
    ''' Adds a row filled from the query's record. Callers pass 0 for piMode, which is not used.
    ''' </summary>
    Public Sub FGAddRow(ByVal pGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal psSQL As String, ByVal piMode As Integer)
        Dim fs As FitsRS = goFC.Execute(psSQL, 0)
        If fs.EOF Then Exit Sub
        pGrid.Rows = pGrid.Rows + 1
        FGSetRow(pGrid, pGrid.Rows - 1, fs)
    End Sub

    Private Sub FGSetRow(ByVal pGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal piRow As Integer, ByVal fs As FitsRS)
        For i As Integer = 0 To Math.Min(fs.FieldCount, pGrid.Cols) - 1
            pGrid(piRow, i) = fs(i)
        Next
    End Sub

End Module
