''' <summary>
''' Shows each dining area as a tab page filled with one button per table, and works in two modes
''' chosen by msMODE. ShowTbl sets msMODE to a title, hides Save and Reset, and opens the form as a
''' dialog; table buttons then close it with OK and report the clicked table. With msMODE empty,
''' each button is wrapped in a ResizeControl so the layout can be edited, and Save or Reset writes
''' positions for the selected tab back to TblInfo. fmSeat_Load fills the tabs and DispTBLInfo
''' builds the buttons, so msMODE must be set before the form loads.
''' </summary>
Public Class fmSeat
    Const MarginTop As Integer = 23
    Const MarginLeft As Integer = 32
    Const TopStep As Integer = 89
    Const LeftStep As Integer = 107
    Const ButtonWidth As Integer = 85
    Const ButtonHeight As Integer = 71
    ''' <summary>
    ''' Buttons per row on the default grid, since the column comes from iCount Mod RowCount and the
    ''' row from the integer quotient.
    ''' </summary>
    Const RowCount As Integer = 9

    Private msMODE As String
    Private mSelectedTbl As TBLINFO
    ''' <summary>
    ''' Mouse-down arguments kept as the drag anchor for Button_MouseMove.
    ''' </summary>
    Dim pos As MouseEventArgs = Nothing
    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        InitForm()
    End Sub    'New
    Private Sub InitForm()
        On Error GoTo ERR_HANDLE

        Dim oToolTip As New ToolTip
        oToolTip.SetToolTip(Me.lblProgID, App.UpdateDate)

        initCaption(Me, False)

ERR_EXIT:
        On Error GoTo 0
        Exit Sub

ERR_HANDLE:
        ErrorProc("InitForm")
        Resume ERR_EXIT
    End Sub

    ''' <summary>
    ''' Returns True and fills the ByRef arguments only when a table button closed the dialog with
    ''' OK; Cancel or an error leaves them unchanged and returns False.
    ''' </summary>
    Public Function ShowTbl(ByRef psAreaNo As String, ByRef psTblNo As String, ByRef psTblName As String) As Boolean
        On Error GoTo ERR_HANDLE
        ShowTbl = False
        ' Must be non-empty before ShowDialog, because the Load it triggers builds buttons through
        ' DispTBLInfo, which attaches click handlers only when msMODE is set.
        msMODE = "選擇桌號"
        Me.lblTitle.Text = msMODE
        Me.cmdReset.Visible = False
        Me.cmdSave.Visible = False


        If Me.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Function

        psTblName = mSelectedTbl.TblName
        psAreaNo = mSelectedTbl.AreaNo
        psTblNo = mSelectedTbl.TblNo
        ShowTbl = True

ERR_EXIT:
        On Error GoTo 0
        Exit Function

ERR_HANDLE:
        ErrorProc("ShowTbl")
        Resume ERR_EXIT
    End Function


    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub fmSeat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rs As FitsRS, iIDX As Integer
        Dim pg As C1.Win.C1Command.C1DockingTabPage

        ' Every page is blanked and hidden first, so pages with no matching area stay hidden and
        ' have an empty Tag, which DispTBLInfo skips.
        For Each pg In Me.tabPage.TabPages
            pg.Text = ""
            pg.Tag = ""
            pg.TabVisible = False
        Next

        vSQL = "select * from TBLAREA order by AreaNo "

        rs = goFC.Execute(vSQL, 0)

        iIDX = 0
        Do Until rs.EOF Or iIDX >= Me.tabPage.TabPages.Count
            ' Each TBLAREA row, in AreaNo order, takes the next tab page. The form holds only ten
            ' pages, so areas past the tenth are not shown.
            pg = Me.tabPage.TabPages(iIDX)
            pg.Text = rs("AreaName") & ""
            pg.Tag = rs("AreaNo") & ""
            pg.TabVisible = True
            DispTBLInfo(pg)
            iIDX = iIDX + 1
            rs.MoveNext()
        Loop
        tabPage.SelectedIndex = 0
    End Sub

    Private Sub Button_MouseMove(ByVal s As Object, ByVal e As MouseEventArgs)
        Dim C As Control = CType(s, Control)
        If C.Capture Then
            ' Mouse coordinates are relative to the button, so adding the offset from the grab
            ' point moves the button by the drag distance while the grab point stays under the
            ' cursor.
            C.Location = New Point(e.X + C.Location.X - pos.X, e.Y + C.Location.Y - pos.Y)
            Dim btnCtrl As Button
            btnCtrl = TryCast(s, Button)


            ' The new position is also stored in the TBLINFO held in Tag, the same object
            ' cmdSave_Click writes to the database.
            Dim tblinfo = TryCast(btnCtrl.Tag, TBLINFO)
            tblinfo.DispTop = C.Top
            tblinfo.DispLeft = C.Left


        End If
    End Sub
    Private Sub Button_MouseDown(ByVal s As Object, ByVal e As MouseEventArgs)
        pos = e
    End Sub

    ''' <summary>
    ''' Saves only the selected tab: each button's current bounds are copied into its TBLINFO, and
    ''' one UPDATE per table is sent, matched on AreaNo and TblName.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim tbl As TBLINFO
        Dim vMesg As String, tb As C1.Win.C1Command.C1DockingTabPage

        Me.lblMsg.Text = ""
        tb = Me.tabPage.SelectedTab
        For Each bt As Button In tb.Controls
            tbl = TryCast(bt.Tag, TBLINFO)
            If tbl IsNot Nothing Then
                tbl.DispTop = bt.Top
                tbl.DispLeft = bt.Left
                tbl.DispHeight = bt.Height
                tbl.DispWidth = bt.Width
                vSQL = "Update TblInfo set DispTop = " & tbl.Item("DispTop")
                vSQL = vSQL & " , DispLeft =" & tbl.Item("DispLeft")
                vSQL = vSQL & " , DispWidth = " & tbl.Item("DispWidth")
                vSQL = vSQL & " ,DispHeight= " & tbl.Item("DispHeight")
                vSQL = vSQL & " Where AreaNo = " & tbl.AreaNo
                vSQL = vSQL & " And TblName = " & QuotStr(tbl.TblName, False)

                goFC.Execute(vSQL, 0)
            End If

        Next
        vMesg = ""
        ' An unnamed page gets no confirmation text.
        If tb.Text <> "" Then
            vMesg = tb.Text & _T("-座位設定完成.", "")
            Me.lblMsg.Text = vMesg
        End If
    End Sub

    Private Sub cmdTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim bt As Button = sender

        ' Tag holds the TBLINFO set by DispTBLInfo; setting DialogResult closes the modal form so
        ' ShowTbl can read it.
        mSelectedTbl = bt.Tag
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Only DispTop and DispLeft are zeroed, so saved sizes survive; the redraw below then puts
    ''' every table back on the default grid, since DispTop is no longer above zero.
    ''' </summary>
    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        Dim tb As C1.Win.C1Command.C1DockingTabPage, tbl As TBLINFO
        Dim vMesg As String
        Me.lblMsg.Text = ""
        tb = Me.tabPage.SelectedTab
        For Each bt As Button In tb.Controls
            tbl = TryCast(bt.Tag, TBLINFO)
            If tbl IsNot Nothing Then

                vSQL = "Update TblInfo set DispTop = 0 "
                vSQL = vSQL & " , DispLeft = 0 "
                vSQL = vSQL & " Where AreaNo = " & tbl.AreaNo
                vSQL = vSQL & " And TblName = " & QuotStr(tbl.TblName, False)
                goFC.Execute(vSQL, 0)
            End If

        Next

        vMesg = tb.Text & _T("-座位重設完成.", "")
        Me.lblMsg.Text = vMesg
        DispTBLInfo(tb)
    End Sub

    Private Sub DispTBLInfo(ByVal pPage As C1.Win.C1Command.C1DockingTabPage)

        Dim rs As FitsRS, obj As System.Windows.Forms.Button, vUC As ResizeControl
        Dim iCount As Integer, tbl As TBLINFO, iAreaNo As Integer
        ' Pages whose Tag is empty belong to no area and are left as they are.
        If pPage.Tag = "" Then Exit Sub
        iAreaNo = Val(pPage.Tag)
        ' Old buttons are cleared and disposed first, so that reloading after a reset does not
        ' stack duplicates.
        Dim vOldCtls(pPage.Controls.Count - 1) As Control
        pPage.Controls.CopyTo(vOldCtls, 0)
        pPage.Controls.Clear()
        For Each vOldCtl As Control In vOldCtls
            vOldCtl.Dispose()
        Next
        DoEvents()
        vSQL = "select * from tblinfo where areano = " & iAreaNo
        vSQL = vSQL & " order by tblno "
        rs = goFC.Execute(vSQL, 0)
        iCount = 0
        Do Until rs.EOF
            tbl = New TBLINFO(rs)
            ' Table names beginning with "r" in either case get a round, light gray button.
            If LeftFS(tbl.TblName, 1).ToLower = "r" Then
                obj = New DesignRoundButton
                obj.BackColor = Color.LightGray
            Else
                obj = New System.Windows.Forms.Button
            End If
            obj.Visible = False
            obj.Text = tbl.TblName
            obj.Tag = tbl
            If tbl.DispWidth <= 0 Then
                obj.Width = ButtonWidth
            Else
                obj.Width = tbl.DispWidth
            End If
            If tbl.DispHeight <= 0 Then
                obj.Height = ButtonHeight
            Else
                obj.Height = tbl.DispHeight
            End If
            ' Only DispTop decides between the saved and the grid position, so a table saved with
            ' top 0 ignores its DispLeft. For example, the eleventh table (iCount 10) gets Top 23
            ' + 1 × 89 = 112 and Left 32 + 1 × 107 = 139.
            If tbl.DispTop <= 0 Then
                obj.Top = CType(MarginTop + (Int(iCount / RowCount) * TopStep), Integer)
                obj.Left = CType(MarginLeft + ((iCount Mod RowCount) * LeftStep), Integer)
            Else
                obj.Top = tbl.DispTop
                obj.Left = tbl.DispLeft
            End If
            iCount = iCount + 1
            ' An empty msMODE means layout editing, so the button gets a ResizeControl instead of
            ' a selection click handler.
            If msMODE = "" Then
                vUC = New ResizeControl(obj, False)
            Else
                AddHandler obj.Click, AddressOf cmdTbl_Click
            End If

            obj.Visible = True
            pPage.Controls.Add(obj)
            rs.MoveNext()
        Loop
    End Sub

End Class
