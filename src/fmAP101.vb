' Maintains dining areas and the tables in each area, using two grids backed by the tblarea and
' TBLINFO tables. The constructor runs InitForm, which stores the base SELECT strings that later
' queries extend, and loads the area grid; the table grid is filled for the selected area each
' time the second tab is opened. Cell edits in either grid go straight to the database from the
' ValidateEdit handlers, which then read UpdDate back into the row. Buttons add or delete areas,
' add, split, hide or delete tables, copy one column value down the rows, recount a table's
' SeqCount from OrderH and print a QR slip for a table. Most handlers share one error shape: On
' Error GoTo L1 calls ErrorProc, then Resume L0 runs the cleanup and exits.
Option Explicit On

Partial Public Class fmAP101

    ''' <summary>
    ''' Shown in lblMsg and written to the log by InitForm.
    ''' </summary>
    Dim msVER_ID As String = "U.211227"

    ''' <summary>
    ''' Holds the last printer name or port accepted in cmdQRCode_Click, so the next prompt starts
    ''' with it for as long as this form instance lives.
    ''' </summary>
    Dim msDefPrinter As String = ""
    ''' <summary>
    ''' Set to "MENU" only by ShowForm; cmdExit_Click reads it to choose between hiding the form and
    ''' ending the program.
    ''' </summary>
    Dim msMODE As String = ""
    ''' <summary>
    ''' Both SELECT strings are filled once in InitForm, without WHERE or ORDER BY, so callers can
    ''' append their own clauses; they are empty until the constructor has run InitForm.
    ''' </summary>
    Dim msSQLTblInfo As String
    Dim msSQLTblArea As String
    '-- Grid Constants
    Const FGAREA_RNO = 0
    ''' <summary>
    ''' The area-grid indices, starting with FGAREA_RNO at 0, follow the column order of the tblarea
    ''' SELECT in InitForm and cmdAddArea and the header text; changing one side without the others
    ''' shifts every lookup.
    ''' </summary>
    Const FGAREA_AreaNo = 1
    Const FGAREA_AreaName = 2
    Const FGAREA_Remark = 3
    Const FGAREA_FileDate = 4
    Const FGAREA_UpdDate = 5

    ''' <summary>
    ''' The table-grid indices follow the column order of msSQLTblInfo: RNO, AreaNo, TblNo, TblName,
    ''' TblType, TblSeat, Remark, RoomPrice, FileDate, UpdDate, RoomPriceS. SeqCount, DispTop and
    ''' DispLeft come after them in the SELECT and have no constant here.
    ''' </summary>
    Const FGTBL_RNo = 0
    Const FGTBL_AreaNo = 1
    Const FGTBL_TblNo = 2
    Const FGTBL_TblName = 3
    Const FGTBL_TblType = 4
    Const FGTBL_TblSeat = 5
    Const FGTBL_Remark = 6
    Const FGTBL_RoomPrice = 7
    Const FGTBL_FileDate = 8
    Const FGTBL_UpdDate = 9
    Const FGTBL_RoomPriceS = 10


    ''' <summary>
    ''' Marks the form as opened from the menu before showing it modally, so Exit only hides it.
    ''' </summary>
    Public Sub ShowForm()
        msMODE = "MENU"
        ShowDialog()
    End Sub

    ''' <summary>
    ''' The End statement stops the whole program, so it is reached only when the form was shown
    ''' some other way than ShowForm.
    ''' </summary>
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        If msMODE = "MENU" Then
            Me.Hide()
        Else
            End
        End If
    End Sub

    ''' <summary>
    ''' Called once from the constructor after InitializeComponent, because it sets up controls and
    ''' fills the area grid.
    ''' </summary>
    Private Sub InitForm()

        On Error GoTo L1

        Dim toolTip As New ToolTip()
        toolTip.SetToolTip(lblProgID, App.UpdateDate)

        Me.Text = ""
        initCaption(Me, False)

        lblDate.Text = Format(Date.Now, gCalendar)
        lblMode.Text = gUserID
        lblMsg.Text = msVER_ID
        WriteLog(lblProgID.Text & ": " & msVER_ID)
        Timer1.Interval = 1000
        Timer1.Enabled = False

        vSQL = "select RNo,AreaNo,AreaName,Remark,FileDate,UpdDate from tblarea"
        msSQLTblArea = vSQL

        ' Sorting by area number keeps this grid in the same order cmdAddArea reloads it in, so a
        ' newly added area with the highest number lands on the last row.
        vSQL = msSQLTblArea & " order by areano "
        Dim fs As FitsRS = goFC.Execute(vSQL, 0)
        FGSetHeader(fgArea, _T("序號|^區號|^區名|備註說明|建檔日期|修改日期", ""))
        fgArea.Rows = 1
        FGLoad(fgArea, fs)
        ' List-box selection lets several rows be picked at once.
        fgArea.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionListBox
        fgArea.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        fgArea.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSort
        fgArea.AutoSize(0, fgArea.Cols - 1)

        ' The widths are set after AutoSize so that they override the widths it computed.
        fgArea.ColWidth(FGAREA_AreaNo) = 70
        fgArea.ColWidth(FGAREA_AreaName) = 100
        fgArea.FixedCols = 1

        vSQL = "select RNO, AreaNo, TblNo ,TblName "
        vSQL += " , TblType ,TblSeat"
        vSQL += " , Remark, RoomPrice, FileDate, UpdDate, RoomPriceS, SeqCount, DispTop, DispLeft "
        vSQL += " From TBLINFO  "
        msSQLTblInfo = vSQL
        FGSetHeader(fgTbl, _T("序號|^區號|桌號|^桌名|類別|標準客數|備註說明|最低消費|建檔日期|修改日期|使用時間(分)", ""))
        ' Only the header row is kept here; rows arrive through DisplayTbl when tab 1 is selected.
        fgTbl.Rows = 1
        ' Index 10 lines up with the last header label, and that column is hidden.
        fgTbl.ColHidden(FGTBL_RoomPriceS) = True
        fgTbl.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        fgTbl.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExSort
        fgTbl.AutoSize(0, fgTbl.Cols - 1)

        fgTbl.FixedCols = 1
        fgTbl.ColWidth(FGTBL_TblName) = 120
        ' Typing the table-number column as Integer makes its sorting numeric, so 2 comes before 10.
        fgTbl.ColDataType(FGTBL_TblNo) = GetType(Integer)

        ' Starting on tab 0 means no tables are loaded until the user moves to tab 1 with an area
        ' row selected.
        tabPage.SelectedIndex = 0
        lblMode.Text = gUserID
        SetDispPM(Me)


' Common exit; handlers that disable controls re-enable them after this label so that both normal
' and error paths restore the form.
L0:
        On Error Resume Next
        Exit Sub

' ErrorProc gets the routine name, and Resume L0 clears the error and continues at the exit label.
L1:
        ErrorProc("InitForm")
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Opens the log file named by gLOGFile if it exists, otherwise reports the missing path in
    ''' lblMsg.
    ''' </summary>
    Private Sub lblDate_DoubleClick(sender As Object, e As EventArgs) Handles lblDate.DoubleClick
        On Error GoTo L1

        Dim msg As String = ""

        If FileExists(gLOGFile) = True Then

            OpenTxtFile(gLOGFile)
        Else
            msg = _T("沒找到檔案:", "") & gLOGFile
            DisplblMsg(lblMsg, msg, 0)
        End If
L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("lblDate_DoubleClick")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Same as the date label, but for the error file gERRFile.
    ''' </summary>
    Private Sub lblMode_DoubleClick(sender As Object, e As EventArgs) Handles lblMode.DoubleClick
        On Error GoTo L1

        Dim msg As String = ""

        If FileExists(gERRFile) = True Then

            OpenTxtFile(gERRFile)
        Else
            msg = _T("沒找到檔案:", "") & gERRFile
            DisplblMsg(lblMsg, msg, 0)
        End If
L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("lblMode_DoubleClick")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Reloads fgTbl with every table of one area ordered by table number. For area 3 the query
    ''' ends with "where areano = 3 order by tblno". Called on each switch to tab 1 and after
    ''' deleting several tables.
    ''' </summary>
    Private Sub DisplayTbl(ByVal piAreaNo As Integer)
        On Error GoTo L1

        Dim fs As FitsRS

        vSQL = msSQLTblInfo
        vSQL = vSQL & " where areano = " & piAreaNo
        vSQL += " order by tblno "
        fs = goFC.Execute(vSQL, 0)

        FGLoad(fgTbl, fs)
        fgTbl.AutoSize(0, fgTbl.Cols - 1)
        ' AutoSize has just recomputed every width, so the name column is set back to the 120 that
        ' InitForm uses.
        fgTbl.ColWidth(FGTBL_TblName) = 120

L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("DisplayTbl")
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Both figures come in bytes and are divided by 1024 and rounded by CInt, so 8,589,934,592
    ''' bytes total shows as 8,388,608K.
    ''' </summary>
    Private Sub showMemUsage()

        Dim iFree As Integer
        Dim iTotal As Integer

        iFree = CInt(My.Computer.Info.AvailablePhysicalMemory / 1024)
        iTotal = CInt(My.Computer.Info.TotalPhysicalMemory / 1024)
        lblMsg.Text = _T("總記憶體", "") & ": " & Format(iTotal, "#,##0") & "K," & _T("可用量:", "") & Format(iFree, "#,##0") & "K"

    End Sub

    ''' <summary>
    ''' Only tab 1 does work: it reloads the tables of the area on the current fgArea row, so edits
    ''' made on tab 0 show up on every visit.
    ''' </summary>
    Private Sub tabPage_SelectedTabChanged(sender As Object, e As EventArgs) Handles tabPage.SelectedTabChanged

        On Error GoTo L1

        Dim iMode, iRow, iAreaNo As Integer

        iMode = tabPage.SelectedIndex
        ' 0: 樓層區別, 1: 桌號設定
        Select Case iMode

            Case 0

            Case 1
                iRow = fgArea.Row
                ' Row 0 is the header; with no area row selected the table grid keeps whatever it
                ' showed before.
                If iRow >= 1 Then
                    iAreaNo = ValFS(fgArea(iRow, FGAREA_AreaNo))
                    DisplayTbl(iAreaNo)
                End If

        End Select

L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("tabPage_SelectedTabChanged")
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Cancels edits in the RNo, FileDate and UpdDate columns; the other area columns are editable.
    ''' The column is read from fgArea.Col, the current column.
    ''' </summary>
    Private Sub fgArea_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgArea.BeforeEdit
        Select Case fgArea.Col
            Case FGAREA_RNO, FGAREA_FileDate, FGAREA_UpdDate
                e.Cancel = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Runs before the grid takes the typed value. When the text differs from the stored cell, the
    ''' changed column is written to tblarea by RNo and UpdDate is read back into the row. When the
    ''' text is equal, nothing is written.
    ''' </summary>
    Private Sub fgArea_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgArea.ValidateEdit

        On Error GoTo L1

        Dim iRNo As Integer
        Dim NewValue, oldvalue, sDate As String
        Dim iOldAreaNo As Integer
        Dim tfs As FitsRS


        NewValue = fgArea.EditText
        ' RNo is the key used for every update of this row.
        iRNo = Val(fgArea(e.Row, FGAREA_RNO))
        oldvalue = fgArea(e.Row, e.Col)

        If oldvalue = NewValue Then

        Else
            Select Case fgArea.Col
                Case FGAREA_AreaNo
                    ' Cancelling keeps the old cell value, so an area cannot be given an empty
                    ' number.
                    If NewValue.Trim = "" Then
                        e.Cancel = True
                        GoTo L0
                    End If
                    ' The cell still holds the old number here because ValidateEdit runs before
                    ' the commit. With area 2 renumbered to 5, the tblarea row is updated first,
                    ' then every TBLINFO row with AreaNo 2 is moved to 5.
                    iOldAreaNo = fgArea(e.Row, FGAREA_AreaNo)

                    vSQL = "update tblarea set  AreaNo = " & ValFS(NewValue)
                    vSQL += " , updDate = " & goFC.GetDateString
                    vSQL += " where rno = " & iRNo
                    goFC.Execute(vSQL, 0)

                    vSQL = "update tblinfo set  AreaNo = " & ValFS(NewValue)
                    vSQL += " , updDate = " & goFC.GetDateString
                    vSQL += " where areano = " & iOldAreaNo
                    goFC.Execute(vSQL, 0)

                Case FGAREA_AreaName
                    If NewValue.Trim = "" Then
                        e.Cancel = True
                        ' Exit Sub and GoTo L0 have the same effect here, since L0 only exits.
                        Exit Sub
                    End If

                    vSQL = "update tblarea set AreaName = " & QuotStr(NewValue, False)
                    vSQL += " , updDate = " & goFC.GetDateString
                    vSQL += " where rno = " & iRNo
                    goFC.Execute(vSQL, 0)

                Case FGAREA_Remark
                    vSQL = "update tblarea set Remark  = " & QuotStr(NewValue, False)
                    vSQL += " , updDate = " & goFC.GetDateString
                    vSQL += " where rno = " & iRNo
                    goFC.Execute(vSQL, 0)

            End Select

            ' Read back so the grid shows the UpdDate value stored in the database. This runs for
            ' any changed column, not only the three handled above.
            vSQL = "Select UpdDate From TBLAreA "
            vSQL = vSQL & " WHERE RNo = " & iRNo
            tfs = goFC.Execute(vSQL, 0)
            sDate = tfs("UpdDate")
            fgArea(fgArea.Row, FGAREA_UpdDate) = sDate

        End If

L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("fgArea_ValidateEdit")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Opens fmSeat as a modal dialog; this form waits until it closes.
    ''' </summary>
    Private Sub cmdSeat_Click(sender As Object, e As EventArgs) Handles cmdSeat.Click
        Dim fm As New fmSeat
        fm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Adds an area numbered one above the highest AreaNo. With areas up to 4 the new one gets 5
    ''' and the name 第5區. When the query gives no usable number, Val yields 0 and the number becomes
    ''' 1.
    ''' </summary>
    Private Sub cmdAddArea_Click(sender As Object, e As EventArgs) Handles cmdAddArea.Click

        On Error GoTo L1

        Dim vMx As Integer
        Dim tTblArea As New TBLAREA(goFC)
        Dim tfs As FitsRS


        ' The form stays disabled while the insert runs; the early exit below and L0 both enable
        ' it again.
        Me.Enabled = False

        vSQL = "select max(AreaNo)+1 as MaxAreaNo from TBLAREA "
        tfs = goFC.Execute(vSQL, 0)
        vMx = Val(tfs("MaxAreaNo"))
        If vMx = 0 Then vMx = 1
        tTblArea.AreaNo = vMx
        tTblArea.AreaName = _T("第" & vMx & "區", "")

        tTblArea.Remark = ""
        If tTblArea.AddNew(goFC) = False Then
            Me.Enabled = True
            Exit Sub
        End If

        vSQL = "Select RNo, AreaNo, AreaName, Remark "
        vSQL += " , FileDate, UpdDate"
        vSQL += " From TBLAREA Order By AreaNo "
        ' The whole grid is reloaded in AreaNo order, which places the max+1 area on the last row,
        ' and that row is then selected.
        FGLoad(fgArea, vSQL)

        fgArea.Row = fgArea.Rows - 1

L0:
        On Error Resume Next
        Me.Enabled = True
        Exit Sub

L1:
        ErrorProc("cmdAddArea_Click")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' After confirmation, deletes the selected area's tblarea row by RNo and every TBLINFO row
    ''' carrying its AreaNo, then removes the grid row without reloading.
    ''' </summary>
    Private Sub cmdDelArea_Click(sender As Object, e As EventArgs) Handles cmdDelArea.Click

        On Error GoTo L1

        Dim iRow, iAreaNo, iRNO As Integer
        Dim AreaName As String
        Dim bSure As Boolean

        iRow = fgArea.Row
        ' Row 0 is the header, so with nothing selected the handler only exits.
        If iRow < 1 Then GoTo L0

        iRNO = fgArea(iRow, FGAREA_RNO)
        iAreaNo = fgArea(iRow, FGAREA_AreaNo)
        AreaName = fgArea(iRow, FGAREA_AreaName)

        Me.Enabled = False

        Dim msg As String = "RNo:" & iRNO & vbCrLf & "AreaNo:" & iAreaNo & vbCrLf & _
               "AreaName:" & AreaName & vbCrLf & "確定要刪除本區所有桌號嗎?"

        bSure = frmSure.Sure(msg, "", "", "")

        If bSure = False Then
            Me.Enabled = True
            Exit Sub
        End If

        vSQL = "DELETE FROM TBLAREA "
        vSQL = vSQL & " WHERE RNo = " & iRNO
        goFC.Execute(vSQL, 0)

        vSQL = "DELETE FROM TBLINFO "
        vSQL = vSQL & " WHERE AreaNo = " & iAreaNo
        goFC.Execute(vSQL, 0)

        fgArea.RemoveItem(iRow)
        ' Remember to set .Row = 0 before change row number.
        fgArea.Row = 0
        ' Keeps the same row index, which now holds the next area, or falls back to the last row.
        ' With a header and four areas, deleting row 4 leaves Rows = 4, so row 3 is selected;
        ' deleting the only area leaves row 0.
        If iRow <= (fgArea.Rows - 1) Then
            fgArea.Row = iRow
        Else
            fgArea.Row = fgArea.Rows - 1
        End If

L0:
        On Error Resume Next
        Me.Enabled = True
        fgArea.Focus()
        Exit Sub

L1:
        ErrorProc("cmdDelArea_Click")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Toggles a table's hidden flag, stored as Remark "X" for hidden or empty otherwise.
    ''' </summary>
    Private Sub cmdHideTbl_Click(sender As Object, e As EventArgs) Handles cmdHideTbl.Click

        ' Each click toggles the current row and moves the selection one row down, so repeated
        ' clicks walk through the list; on the last row the selection stays put.
        On Error GoTo L1

        Dim iRNo As Integer
        Dim iRow As Integer

        Dim newRemark As String

        iRow = fgTbl.Row
        If iRow < 1 Then Exit Sub
        iRNo = ValFS(fgTbl(iRow, FGTBL_RNo))
        newRemark = fgTbl(iRow, FGTBL_Remark)
        If newRemark = "X" Then
            newRemark = ""
        Else
            newRemark = "X"
        End If

        vSQL = "UPDATE TBLINFO Set Remark = " & QuotStr(newRemark, False)
        vSQL = vSQL & ", UpdDate = " & goFC.GetDateString
        vSQL += "  WHERE RNo = " & iRNo
        goFC.Execute(vSQL, 0)

        ' Only the Remark cell is updated in the grid; the new UpdDate is not read back here.
        fgTbl(iRow, FGTBL_Remark) = newRemark

        If iRow < fgTbl.Rows - 1 Then
            fgTbl.Row = iRow + 1
        End If

        DoEvents()

L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("cmdHideTbl_Click")
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Creates a companion table next to the selected one. It takes the first unused TblNo above
    ''' the current one, the same area, a name made by adding or advancing a trailing A to D letter,
    ''' and a screen position shifted from the original. The new row is appended to fgTbl.
    ''' </summary>
    Private Sub cmdABtbl_Click(sender As Object, e As EventArgs) Handles cmdABTbl.Click

        On Error GoTo L1

        Dim iRow As Integer
        Dim iTop, iTblNo, iFoundRow, iRNo As Integer
        Dim iLeft As Integer

        Dim tfs As FitsRS
        Dim tTbl As TBLINFO
        Dim tblname, newName As String
        Dim msg As String = ""

        iRow = fgTbl.Row
        If iRow < 1 Then GoTo L0
        Me.Enabled = False


        ' Rows counts the header, so the limit trips once the grid holds 99 tables.
        If fgTbl.Rows > 99 Then
            msg = _T("本區總桌數不能超過99桌", "")
            frmSure.ShowMsg(msg, "", True)
            Me.Enabled = True
            Exit Sub
        End If


        iTblNo = ValFS(fgTbl(iRow, FGTBL_TblNo))
        tTbl = New TBLINFO(goFC)
        tTbl.TblNo = -1

        ' FindRow searches the table-number column from row 1. If every number up to 99 is
        ' taken, TblNo stays -1 and nothing is added.
        For iLoop As Integer = iTblNo + 1 To 99
            iFoundRow = fgTbl.FindRow(CStr(iLoop), 1, FGTBL_TblNo)
            If iFoundRow < 1 Then
                tTbl.TblNo = iLoop
                Exit For
            End If
        Next

        If tTbl.TblNo < 0 Then GoTo L0

        ' The new table inherits the area of the source row.
        iRNo = fgTbl(iRow, FGTBL_RNo)
        tTbl.AreaNo = fgTbl(iRow, FGTBL_AreaNo)
        tblname = fgTbl(iRow, FGTBL_TblName)

        ' The source row is looked up by name across all areas to fetch its DispTop and DispLeft.
        vSQL = msSQLTblInfo & " Where TblName = " & QuotStr(tblname, False)
        tfs = goFC.Execute(vSQL, 0)
        If tfs.EOF = True Then
            msg = "桌號資料錯誤:" & tblname
            frmSure.ShowMsg(msg, "", True)
        Else
            iTop = Val(tfs("DispTop"))
            iLeft = Val(tfs("DispLeft"))
            ' A source at 0,0 gives the copy 0,0 as well; otherwise the copy is moved 20 down and
            ' 10 right, so 100,200 becomes 120,210.
            If iTop = 0 And iLeft = 0 Then

            Else
                iTop = iTop + 20
                iLeft = iLeft + 10

            End If

            ' The last character selects the step. "T5" ends in "5", so the Else case tries "T5A"
            ' and also makes tblname "T5A"; if that name exists the next pass gives "T5B", then
            ' "T5C", then "T5D". A source already ending in "D" stops with a message.
            newName = RightFS(tblname, 1)
            tfs = Nothing

            ' Each pass checks the candidate against every TBLINFO name; the loop ends at the
            ' first candidate not in use.
            Do While True
                Select Case newName
                    Case "A"
                        newName = "B"
                        tTbl.TblName = Strings.Left(tblname, Len(tblname) - 1)
                        tTbl.TblName = tTbl.TblName & newName
                        tTbl.DispTop = iTop
                        tTbl.DispLeft = iLeft

                    Case "B"
                        newName = "C"
                        tTbl.TblName = Strings.Left(tblname, Len(tblname) - 1)
                        tTbl.TblName = tTbl.TblName & newName
                        tTbl.DispTop = iTop
                        tTbl.DispLeft = iLeft

                    Case "C"
                        newName = "D"
                        tTbl.TblName = Strings.Left(tblname, Len(tblname) - 1)
                        tTbl.TblName = tTbl.TblName & newName
                        tTbl.DispTop = iTop
                        tTbl.DispLeft = iLeft

                    Case "D"
                        msg = _T("無法新增!", "")
                        frmSure.ShowMsg(msg, "", True)
                        GoTo L0

                    ' Appending "A" to tblname as well makes the following passes replace that
                    ' letter rather than add another one.
                    Case Else
                        newName = "A"
                        tTbl.TblName = tblname & newName
                        tblname = tblname & "A"
                        tTbl.DispTop = iTop
                        tTbl.DispLeft = iLeft

                End Select

                vSQL = msSQLTblInfo
                vSQL = vSQL & " WHERE tblname = " & QuotStr(tTbl.TblName, False)
                tfs = goFC.Execute(vSQL, 0)
                If tfs.EOF Then Exit Do
            Loop

            ' The new table starts with an empty Remark and 0 seats; TblType and RoomPrice are not
            ' set here.
            tTbl.Remark = ""
            tTbl.TblSeat = 0
            If tTbl.AddNew(goFC) = False Then
                msg = _T("無法新增!", "")
                frmMsg.ShowMsg(msg, "", False)
                GoTo L0
            End If

            ' The RNo assigned by AddNew is used to fetch the new row into the grid, which is not
            ' re-sorted.
            vSQL = msSQLTblInfo
            vSQL = vSQL & "  Where RNo = " & tTbl.RNo
            FGAddRow(fgTbl, vSQL, 0)
            DoEvents()

        End If

L0:
        On Error Resume Next
        Me.Enabled = True
        Exit Sub

L1:
        ErrorProc("cmdABtbl_Click")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Copies the current cell of fgTbl into the same column of every row below it, writing each
    ''' row to TBLINFO. It works only for TblType, TblSeat, Remark and RoomPrice.
    ''' </summary>
    Private Sub cmdCopyAll_Click(sender As Object, e As EventArgs) Handles cmdCopyAll.Click

        On Error GoTo L1

        Dim tfs As FitsRS
        Dim iRNo As Integer
        Dim iRow, iCol As Integer
        Dim newValue, sDate, msg As String

        msg = ""
        ' A grid with only the header row has no tables.
        If fgTbl.Rows <= 1 Then
            msg = _T("本區無可用的桌號", "")
            frmSure.ShowMsg(msg, "", True)
            Exit Sub
        End If

        iRow = fgTbl.Row
        iCol = fgTbl.Col
        If iRow < 1 Then
            msg = _T("請選擇桌號", "")
            frmSure.ShowMsg(msg, "", True)
            Exit Sub
        End If

        ' Column 0 is the fixed RNo column.
        If iCol < 1 Then
            msg = _T("請選擇一個欄位", "")
            frmSure.ShowMsg(msg, "", True)
            Exit Sub
        End If

        Select Case iCol
            Case FGTBL_TblType, FGTBL_TblSeat, FGTBL_Remark, FGTBL_RoomPrice
            Case Else
                msg = _T("此欄位不可複製", "")
                frmSure.ShowMsg(msg, "", True)
                GoTo L0
        End Select
        newValue = fgTbl(iRow, iCol)

        ' The button is disabled only after all checks pass; L0 enables it again on every path
        ' past this point.
        cmdCopyAll.Enabled = False

        ' iRow is reused as the loop variable, so only the rows below the selection change.
        ' Selecting row 2 in a grid with six rows updates rows 3 to 5.
        For iRow = iRow + 1 To fgTbl.Rows - 1
            iRNo = ValFS(fgTbl(iRow, FGTBL_RNo))
            vSQL = "UPDATE TBLINFO Set "
            Select Case iCol
                Case FGTBL_TblType
                    vSQL = vSQL & " TblType = " & QuotStr(newValue, False)
                Case FGTBL_TblSeat
                    ' Numeric columns go through ValFS and text columns through QuotStr, the same
                    ' split used in fgTbl_ValidateEdit.
                    vSQL = vSQL & " TblSeat = " & ValFS(newValue)
                Case FGTBL_Remark
                    vSQL = vSQL & " Remark = " & QuotStr(newValue, False)
                Case FGTBL_RoomPrice
                    vSQL = vSQL & " RoomPrice = " & ValFS(newValue)
            End Select
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL += " WHERE RNo = " & iRNo
            ' vRecAffected receives the affected-row count, and the grid cell is changed only when
            ' at least one row was updated.
            goFC.Execute(vSQL, vRecAffected)

            If vRecAffected >= 1 Then
                fgTbl(iRow, iCol) = newValue
            End If

            ' update UpdDate
            vSQL = "Select UpdDate From TBLINFO "
            vSQL = vSQL & " WHERE RNo = " & iRNo
            tfs = goFC.Execute(vSQL, 0)
            sDate = tfs("UpdDate")
            fgTbl(iRow, FGTBL_UpdDate) = sDate
        Next

L0:
        On Error Resume Next
        cmdCopyAll.Enabled = True
        Exit Sub

L1:
        ErrorProc("cmdCopyAll_Click")
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Deletes every selected table row from TBLINFO by RNo after one confirmation, logs each
    ''' deletion, then refreshes the grid.
    ''' </summary>
    Private Sub cmdDel1_Click(sender As Object, e As EventArgs) Handles cmdDel1.Click
        On Error GoTo L1

        Dim iRNO, iRow, iAreaNo As Integer
        Dim iSelectRows As Integer
        Dim msg, cmd As String
        Dim bSure As Boolean
        Dim tblname As String
        Dim i As Integer
        Dim iTblNo As Integer

        msg = ""
        iRow = fgTbl.Row
        If iRow < 1 Then GoTo L0


        ' The count feeds the confirmation text and decides below between removing one grid row
        ' and reloading the area.
        iSelectRows = fgTbl.SelectedRows

        If iSelectRows < 1 Then GoTo L0
        cmd = ""
        cmd = cmd & _T("確定要刪除選取資料嗎?", "")
        cmd = cmd & vbCrLf & _T("序號:", "") & fgTbl(iRow, FGTBL_RNo)
        If iSelectRows > 1 Then
            cmd = cmd & _T("(共", "") & iSelectRows & _T("筆)", "")
        End If

        bSure = frmSure.ShowMsg(cmd, "", True)
        If bSure = False Then GoTo L0

        Me.Enabled = False
        ' The area comes from the current fgArea row, which DisplayTbl used to fill this grid; it
        ' is used for the log text and the reload.
        iAreaNo = ValFS(fgArea(fgArea.Row, FGAREA_AreaNo))

        ' Each selected row is logged through WriteAPLog before its own DELETE runs, so a failure
        ' part way leaves the earlier rows deleted.
        For i = 1 To fgTbl.Rows - 1
            If fgTbl.IsSelected(i) Then
                iRNO = fgTbl(i, FGTBL_RNo)
                iTblNo = fgTbl(i, FGTBL_TblNo)
                tblname = fgTbl(i, FGTBL_TblName)
                cmd = _T("刪除桌號:", "") & tblname & ", AreaNo:" & iAreaNo & ", TblNo:" & iTblNo
                WriteAPLog(App.EXEName, _T("桌號設定", ""), cmd, Nothing)
                vSQL = "DELETE FROM TBLINFO "
                vSQL = vSQL & " WHERE RNo = " & iRNO
                goFC.Execute(vSQL, 0)
            End If

        Next
        DoEvents()

        ' With one selected row, the current row is removed from the grid directly; with several,
        ' the grid is reloaded from the database.
        If iSelectRows = 1 Then
            fgTbl.RemoveItem(fgTbl.Row)
        Else
            DisplayTbl(iAreaNo)
        End If

        ' Remember to set .Row = 0 before change row number.
        fgTbl.Row = 0
        ' Same repositioning as in cmdDelArea: keep the index when it still exists, otherwise take
        ' the last row.
        If iRow <= (fgTbl.Rows - 1) Then
            fgTbl.Row = iRow
        Else
            iRow = fgTbl.Rows - 1
            fgTbl.Row = iRow
        End If

L0:
        On Error Resume Next
        fgTbl.Focus()
        Me.Enabled = True
        Exit Sub

L1:
        ErrorProc("cmdDel1_Click")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Adds a table to the current area with the lowest unused table number, building its name from
    ''' the area and that number. Fallback names are tried when the first name is taken. The record
    ''' is inserted and its row appended to fgTbl.
    ''' </summary>
    Private Sub cmdAdd1_Click(sender As Object, e As EventArgs) Handles cmdAdd1.Click

        On Error GoTo L1

        Dim tfs As FitsRS
        Dim iAreaNo As Integer
        Dim msg, AreaName, TblName As String
        Dim iFoundRow, iLoop As Integer
        Dim newTblNo As Integer
        Dim ttbl As TBLINFO

        lblMsg.Text = ""
        iAreaNo = ValFS(fgArea(fgArea.Row, FGAREA_AreaNo))
        AreaName = fgArea(fgArea.Row, FGAREA_AreaName)
        msg = ""

        ' Rows counts the header, so 64 rows means 63 tables already exist.
        If fgTbl.Rows >= 64 Then
            msg = _T("本區總桌數不能超過63桌", "")
            frmSure.ShowMsg(msg, "", True)
            GoTo L0
        End If

        iFoundRow = 0
        newTblNo = 0
        ' Finds the first gap. With tables 1, 2 and 4 present the new number is 3.
        For iLoop = 1 To 99
            iFoundRow = fgTbl.FindRow(CStr(iLoop), 1, FGTBL_TblNo)
            If iFoundRow < 1 Then
                newTblNo = iLoop
                Exit For
            End If
        Next

        ' A For loop that runs to its end leaves iLoop at 100, which marks that numbers 1 to 99
        ' are all used.
        If iLoop > 99 Then
            msg = _T("本區桌號已滿, 無法再新增桌號", "")
            frmSure.ShowMsg(msg, "", True)
            GoTo L0
        End If

        If newTblNo <= 0 Then GoTo L0

        TblName = ""
        ' Area 1 gives "7桌"; areas 2 to 9 prefix the area digit to a two-digit number, so area 3,
        ' table 7 gives "307桌"; any other area uses the first two characters of the area name,
        ' then the plain number.
        Select Case iAreaNo
            Case 1
                TblName = newTblNo & _T("桌", "")

            Case 2, 3, 4, 5, 6, 7, 8, 9
                TblName = iAreaNo & Format(newTblNo, "00") & _T("桌", "")

            Case Else
                TblName = LeftFS(AreaName, 2) & Format(newTblNo, "0") & _T("桌", "")

        End Select


        ' Names are checked against every area. A taken name is replaced by the 新增- form, and if
        ' that is also taken the user is asked for a name.
        vSQL = msSQLTblInfo & "  WHERE TblName = " & QuotStr(TblName, False)
        tfs = goFC.Execute(vSQL, 0)
        If tfs.EOF = False Then
            TblName = _T("新增-", "") & iAreaNo & Format(newTblNo, "00") & "桌"
            vSQL = " select tblname from TBLINFO "
            vSQL = vSQL & " WHERE TblName = " & QuotStr(TblName, False)
            tfs = goFC.Execute(vSQL, 0)
            If tfs.EOF = False Then
                msg = _T("請輸入桌名(不要與現有桌名重覆)", "")
                ' The typed name is checked only once; a duplicate stops the add without asking
                ' again.
                TblName = InputBox(msg)

                vSQL = " select tblname from TBLINFO "
                vSQL = vSQL & " WHERE TblName = " & QuotStr(TblName, False)
                tfs = goFC.Execute(vSQL, 0)
                If tfs.EOF = False Then
                    msg = _T("輸入桌名與現有桌名重覆:", "") & TblName
                    frmSure.ShowMsg(msg, "", True)
                    GoTo L0
                End If

            End If

        End If

        If newTblNo >= 100 Then
            msg = _T("桌號不能超過或等於100.", "")
            lblMsg.Text = msg
            GoTo L0
        End If

        msg = _T("新增桌號:", "") & newTblNo
        lblMsg.Text = msg

        ttbl = New TBLINFO(goFC)
        ttbl.AreaNo = iAreaNo
        ttbl.TblNo = newTblNo
        ttbl.TblName = TblName
        ttbl.Remark = ""
        ttbl.TblSeat = 0
        If ttbl.AddNew(goFC) = False Then
            Me.Enabled = True
            GoTo L0

        End If


        ' A placeholder row is appended and made current, then FGLoadRow receives the query for
        ' the new RNo.
        fgTbl.AddItem("00" & vbTab)
        fgTbl.Row = fgTbl.Rows - 1
        vSQL = msSQLTblInfo
        vSQL = vSQL & "  Where RNo = " & ttbl.RNo
        FGLoadRow(fgTbl, vSQL, 0)
        ' Passing through row 0 before selecting the last row matches the repositioning rule used
        ' after deletions; TopRow then scrolls the new row into view.
        fgTbl.Row = 0
        fgTbl.Row = fgTbl.Rows - 1
        fgTbl.TopRow = fgTbl.Row


L0:
        On Error Resume Next
        fgTbl.Focus()
        Exit Sub

L1:
        ErrorProc("cmdAdd1_Click")
        Resume L0
        Resume Next

    End Sub

    ''' <summary>
    ''' Compares the table's stored SeqCount with the number of its OrderH rows that have no OPDate
    ''' and an empty or null BillTime. When the two differ, it writes that count back.
    ''' </summary>
    Private Sub cmdResetSeqNo_Click(sender As Object, e As EventArgs) Handles cmdResetSeqNo.Click

        On Error GoTo L1


        Dim iRNo As Integer
        Dim msg, tblname As String
        Dim ttfs, tfs As FitsRS
        Dim iTblInfoSeqCount, iOrderHSeqCount As Integer


        iRNo = fgTbl(fgTbl.Row, FGTBL_RNo)
        tblname = fgTbl(fgTbl.Row, FGTBL_TblName)

        ' Matching both RNo and name means a grid row whose name no longer matches the database
        ' makes the handler exit silently.
        vSQL = msSQLTblInfo & " WHERE RNo = " & iRNo & "  AND tblname = " & QuotStr(tblname, False)
        ttfs = goFC.Execute(vSQL, 0)
        If ttfs.EOF Then Exit Sub

        iTblInfoSeqCount = Val(ttfs("SeqCount"))

        vSQL = "SELECT Count(RNo) as CountSeq " & _
                " FROM OrderH " & _
                " Where OPDate is NULL " & _
                " And TblName = " & QuotStr(tblname, False) & " And (BillTime = '' or BillTime is NULL) "
        tfs = goFC.Execute(vSQL, 0)

        If tfs.EOF Then
            iOrderHSeqCount = 0
        Else
            ' Appending "" turns the field into a string before ValFS converts it.
            iOrderHSeqCount = ValFS(tfs("CountSeq") & "")
        End If

        ' With SeqCount 3 and two open orders the stored value is reset to 2 and reported; with
        ' equal counts only a confirmation appears in lblMsg.
        If iOrderHSeqCount = iTblInfoSeqCount Then
            lblMsg.Text = _T("番數檢查正確:", "") & iOrderHSeqCount
            Exit Sub
        End If

        vSQL = "UPDATE TBLINFO Set SeqCount = " & CStr(iOrderHSeqCount) & _
                                    " WHERE RNo = " & iRNo & "  AND tblname = " & QuotStr(tblname, False)
        goFC.Execute(vSQL, 0)

        msg = _T("重設番數為:", "") & CStr(iOrderHSeqCount)
        frmSure.ShowMsg(msg, "", True)

L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("cmdResetSeqNo_Click")
        Resume L0
        Resume Next

    End Sub

    Private Sub fgArea_Click(sender As Object, e As EventArgs) Handles fgArea.Click

    End Sub

    ''' <summary>
    ''' RNo, FileDate and UpdDate stay read-only.
    ''' </summary>
    Private Sub fgTbl_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgTbl.BeforeEdit
        Select Case e.Col
            Case FGTBL_RNo, FGTBL_FileDate, FGTBL_UpdDate
                e.Cancel = True
            Case Else
        End Select
    End Sub

    Private Sub fgTbl_CellButtonClick(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgTbl.CellButtonClick

    End Sub

    Private Sub fgTbl_Click(sender As Object, e As EventArgs) Handles fgTbl.Click

        On Error GoTo L1

L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("fgTbl_Click")
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes one changed table cell to TBLINFO by RNo. An empty AreaNo, TblNo or TblName is
    ''' refused, as are a duplicate TblNo within the row's area and a duplicate TblName anywhere.
    ''' UpdDate is then read back into the row.
    ''' </summary>
    Private Sub fgTbl_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgTbl.ValidateEdit

        On Error GoTo L1

        Dim iRNo As Integer
        Dim newValue, oldvalue, sDate As String
        Dim tfs As FitsRS
        Dim msg As String = ""

        newValue = fgTbl.EditText
        iRNo = ValFS(fgTbl(e.Row, FGTBL_RNo))
        oldvalue = fgTbl(e.Row, e.Col)

        If oldvalue = newValue Then

        Else
            Select Case e.Col
                Case FGTBL_AreaNo
                    If newValue.Trim = "" Then
                        e.Cancel = True
                        GoTo L0
                    End If


                    ' Unlike the area grid, this moves only this one table to another area.
                    vSQL = "update tblinfo set  AreaNo = " & ValFS(newValue)
                    vSQL += " , updDate = " & goFC.GetDateString
                    vSQL += " where RNo = " & iRNo
                    goFC.Execute(vSQL, 0)

                Case FGTBL_TblNo
                    If newValue.Trim = "" Then
                        e.Cancel = True
                        GoTo L0
                    End If

                    ' The area comes from the row's stored AreaNo cell. In area 2, typing 5 when
                    ' table 5 already exists there shows a message and cancels the edit.
                    vSQL = "Select * From tblinfo Where AreaNo = " & ValFS(fgTbl(e.Row, FGTBL_AreaNo)) & " And TblNo = " & ValFS(newValue)
                    tfs = goFC.Execute(vSQL, 0)
                    If tfs.EOF = False Then
                        msg = _T("有重覆桌號!!", "")
                        DisplblMsg(lblMsg, msg, 0)
                        e.Cancel = True
                        GoTo L0
                    End If
                    vSQL = "update tblinfo set  TblNo = " & ValFS(newValue)
                    vSQL += " , updDate = " & goFC.GetDateString
                    vSQL += " where RNo = " & iRNo
                    goFC.Execute(vSQL, 0)

                Case FGTBL_TblName

                    If newValue.Trim = "" Then
                        e.Cancel = True
                        GoTo L0
                    End If

                    ' Names are unique over all areas, the same rule cmdAdd1 and cmdABtbl apply
                    ' when creating tables.
                    vSQL = "Select * From tblinfo Where tblname  = " & QuotStr(newValue, False)
                    tfs = goFC.Execute(vSQL, 0)
                    If tfs.EOF = False Then
                        msg = _T("有重覆桌名!!", "")
                        DisplblMsg(lblMsg, msg, 0)
                        e.Cancel = True
                        GoTo L0
                    End If
                    vSQL = "update tblinfo set  TblName = " & QuotStr(newValue, False)
                    vSQL += " , updDate = " & goFC.GetDateString
                    vSQL += " where RNo = " & iRNo
                    goFC.Execute(vSQL, 0)

                Case FGTBL_TblType
                    vSQL = "update tblinfo set  TblType = " & QuotStr(newValue, False)
                    vSQL += " , updDate = " & goFC.GetDateString
                    vSQL += " where RNo = " & iRNo
                    goFC.Execute(vSQL, 0)

                Case FGTBL_TblSeat
                    vSQL = "update tblinfo set  TblSeat = " & ValFS(newValue)
                    vSQL += " , updDate = " & goFC.GetDateString
                    vSQL += " where RNo = " & iRNo
                    goFC.Execute(vSQL, 0)

                Case FGTBL_RoomPrice
                    vSQL = "update tblinfo set  RoomPrice = " & ValFS(newValue)
                    vSQL += " , updDate = " & goFC.GetDateString
                    vSQL += " where RNo = " & iRNo
                    goFC.Execute(vSQL, 0)

                Case FGTBL_Remark
                    vSQL = "update tblinfo set Remark = " & QuotStr(newValue, False)
                    vSQL += " , updDate = " & goFC.GetDateString
                    vSQL += " where rno = " & iRNo
                    goFC.Execute(vSQL, 0)

            End Select

            ' Read back so the row shows the UpdDate stored in the database.
            vSQL = "Select UpdDate From TBLInfo "
            vSQL = vSQL & " WHERE RNo = " & iRNo
            tfs = goFC.Execute(vSQL, 0)
            sDate = tfs("UpdDate")
            fgTbl(fgTbl.Row, FGTBL_UpdDate) = sDate
        End If

L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("fgTbl_ValidateEdit")
        Resume L0
        Resume Next

    End Sub


    ''' <summary>
    ''' InitForm needs the controls created by InitializeComponent, so the order of these two calls
    ''' matters.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        InitForm()

    End Sub

    ''' <summary>
    ''' Asks for a printer name or port, pre-filled with the last one used. Cancelling or leaving it
    ''' empty prints nothing; otherwise the value is remembered and a slip for the current table is
    ''' printed.
    ''' </summary>
    Private Sub cmdQRCode_Click(sender As Object, e As EventArgs) Handles cmdQRCode.Click
        On Error GoTo L1
        Dim pn As String
        Dim tblname As String = ""

        tblname = fgTbl(fgTbl.Row, FGTBL_TblName)
        pn = ""
        If msDefPrinter <> "" Then
            pn = msDefPrinter
        End If

        If frmANumKey.ShowInput2(pn, _T("請輸入印表機名稱或連接埠", ""), pn) = False Then
            Exit Sub
        End If

        If pn = "" Then Exit Sub
        msDefPrinter = pn

        PrintMPOQRCode(pn, tblname)

L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("cmdQRCode_Click")
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Sends one slip to the printer: a reset, alignment and enlarged-text commands, the table
    ''' label, a QR code of the ordering URL, normal size, a prompt line and a cut. EP_Close runs in
    ''' L0, so the printer is closed after success and after an error.
    ''' </summary>
    Public Sub PrintMPOQRCode(psPrinter As String, ByRef psTblName As String)
        Dim hPrinter As IntPtr
        Dim sVal As String
        On Error GoTo L1
        Dim pn, sText As String

        pn = psPrinter
        sText = ""

        EP_Open(pn, hPrinter, 9600, 0)
        EP_Put(pn, hPrinter, BCMD_Reset())
        DoEvents()

        EP_Put(pn, hPrinter, BCMD_SetAlign(1))
        EP_Put(pn, hPrinter, BCMD_SetDHDW())

        sText = _T("桌號:", "") & psTblName & vbLf & vbLf
        EP_Put(pn, hPrinter, sText)

        ' The base URL comes from the MPOURL parameter; a built-in default is used when the
        ' parameter is missing or blank.
        If goFC.GetParamValue("MPOURL", sVal) = False Then
            sVal = "203.0.113.10:3333/index.php"
        End If

        If Trim(sVal) = "" Then sVal = "203.0.113.10:3333/index.php"

        ' The name "MPO" prints the bare URL. Any other name is added as the tblid query value
        ' through Uri.EscapeDataString, so "A 1" is sent as "A%201".
        If psTblName = "MPO" Then
            sText = sVal
        Else
            sText = sVal & "?tblid=" & Uri.EscapeDataString(psTblName)
        End If

        EP_Put(pn, hPrinter, BCMD_QRCode(sText, 6))
        sText = vbLf
        EP_Put(pn, hPrinter, sText)

        EP_Put(pn, hPrinter, BCMD_SetSHSW(0, 0))

        sText = _T("請用手機掃描進行點餐", "") & vbLf & vbLf
        EP_Put(pn, hPrinter, sText)

        EP_Put(pn, hPrinter, BCMD_CutV())


L0:
        On Error Resume Next
        EP_Close(pn, hPrinter)
        Exit Sub

L1:
        ErrorProc("PrintMPOQRCode")
        Resume L0
        Resume Next
    End Sub

End Class
