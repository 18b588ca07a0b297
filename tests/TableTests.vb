''' <summary>
''' Works the tables tab, which OpenTables opens for one area, against the seed, where area 1 holds
''' tables 1, 2 and 10. Each test adds its own rows through Reset or goFC.Execute. The tests check
''' sorting, cell edits with their duplicate checks, adding tables with their naming rules and the
''' 63-table limit, deleting, hiding, splitting, copying a cell down and recounting open orders.
''' Picking an area in fgArea and then switching tabPage from 0 to 1 is how the tests make the tab
''' show that area's tables.
''' </summary>
Public Class TableTests

    <Fact>
    Public Sub TableTab_ListsTheAreasTablesByNumber_AndSortsOnAHeaderClick()
        Reset("insert into tblinfo (AreaNo, TblNo, TblName) values (2, 3, '203桌')")
        Dim g = OpenTables(1).fgTbl
        Assert.Equal("1,2,10", Column(g, 2))
        Dim click As New DataGridViewCellMouseEventArgs(2, -1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        ' The first header click keeps the ascending order, and the second reverses it.
        Raise(g, "OnColumnHeaderMouseClick", click)
        Assert.Equal("1,2,10", Column(g, 2))
        Raise(g, "OnColumnHeaderMouseClick", click)
        Assert.Equal("10,2,1", Column(g, 2))
    End Sub

    <Fact>
    Public Sub EditTable_RefusesARepeatedNumberOrName_AndStoresTheRest()
        Reset("insert into tblinfo (AreaNo, TblNo, TblName) values (2, 1, '201桌')")
        Dim f = OpenTables(1)
        Dim g = f.fgTbl
        Assert.False(Edit(g, 1, 2, "10"))
        Assert.Equal("有重覆桌號!!", f.lblMsg.Text)
        ' 201桌 belongs to area 2, yet the name is refused in area 1, so table names must differ
        ' across areas too.
        Assert.False(Edit(g, 1, 3, "201桌"))
        Assert.Equal("有重覆桌名!!", f.lblMsg.Text)
        Assert.True(Edit(g, 1, 2, "5"))
        Assert.True(Edit(g, 1, 3, "窗邊桌"))
        Assert.True(Edit(g, 1, 4, "包廂"))
        Assert.True(Edit(g, 1, 5, "6"))
        Assert.True(Edit(g, 1, 6, "靠窗"))
        Assert.True(Edit(g, 1, 7, "500"))
        Assert.True(Edit(g, 1, 1, "2"))
        Assert.Equal("2|5|窗邊桌|包廂|6|靠窗|500", Q("select concat_ws('|', AreaNo, TblNo, TblName, TblType, TblSeat, Remark, RoomPrice) from tblinfo where RNo = 1"))
        Assert.Equal(Q("select UpdDate from tblinfo where RNo = 1"), g(1, 9))
        For Each c As Integer In {0, 8, 9}
            Assert.False(Edit(g, 1, c, "1"))
        Next
    End Sub

    <Fact>
    Public Sub AddTable_TakesTheLowestFreeNumber_NamedAfterTheArea()
        Reset("insert into tblarea (AreaNo, AreaName) values (3, '三樓')",
              "insert into tblinfo (AreaNo, TblNo, TblName) values (3, 1, '301桌'), (3, 2, '302桌')")
        Dim f = OpenTables(3)
        f.cmdAdd1.PerformClick()
        Assert.Equal("1,2,3", Column(f.fgTbl, 2))
        Assert.Equal("303桌", f.fgTbl(3, 3))
        Assert.Equal(3, f.fgTbl.Row)
        Assert.Equal("3", Q("select AreaNo from tblinfo where TblNo = 3 and TblName = '303桌'"))
    End Sub

    <Fact>
    Public Sub AddTable_NameRules_FallbackName_InputBox_AndTheLimitOf63()
        Reset("insert into tblarea (AreaNo, AreaName) values (3, '三樓'), (91, '外送區')",
              "insert into tblinfo (AreaNo, TblNo, TblName) values (5, 1, '301桌')")
        Dim f = OpenTables(1)
        f.cmdAdd1.PerformClick()
        ' Area 1's tables 1, 2 and 10 leave 3 as the lowest free number.
        Assert.Equal("3桌", f.fgTbl(4, 3))
        f.fgArea.Row = 5
        f.tabPage.SelectedIndex = 0
        f.tabPage.SelectedIndex = 1
        f.cmdAdd1.PerformClick()
        Assert.Equal("外送1桌", f.fgTbl(1, 3))
        f.fgArea.Row = 3
        f.tabPage.SelectedIndex = 0
        f.tabPage.SelectedIndex = 1
        f.cmdAdd1.PerformClick()
        ' Area 3 has no tables, so its table 1 would be 301桌. Area 5 already uses that name, so
        ' the prefixed name is used instead.
        Assert.Equal("新增-301桌", f.fgTbl(1, 3))
        goFC.Execute("insert into tblinfo (AreaNo, TblNo, TblName) values (5, 2, '302桌'), (5, 3, '新增-302桌')", 0)
        ' Table 2 of area 3 now finds both 302桌 and its prefixed form taken, so the name typed
        ' into the input box is used.
        TypeIntoInputBox("露台桌")
        f.cmdAdd1.PerformClick()
        Assert.Equal("露台桌", f.fgTbl(2, 3))
        For i As Integer = 3 To 63
            goFC.Execute("insert into tblinfo (AreaNo, TblNo, TblName) values (3, " & i & ", 'T" & i & "')", 0)
        Next
        f.tabPage.SelectedIndex = 0
        f.tabPage.SelectedIndex = 1
        Answer(True)
        ' Tables 1 and 2 plus 3 to 63 fill area 3 to 63, so one more is refused.
        f.cmdAdd1.PerformClick()
        Assert.Equal("本區總桌數不能超過63桌", LastDialog)
        Assert.Equal("63", Q("select count(*) from tblinfo where AreaNo = 3"))
    End Sub

    <Fact>
    Public Sub DeleteTables_AsksFirst_ThenDeletesEachSelectedTable_Logged()
        Reset()
        Dim f = OpenTables(1)
        Dim g = f.fgTbl
        g.Row = 1
        ' Row 1 and row 2 of the underlying grid are both selected, tables 1 and 10, so both are
        ' deleted and the prompt counts two.
        CType(g, DataGridView).Rows(2).Selected = True
        Answer(False)
        f.cmdDel1.PerformClick()
        Assert.Equal("3", Q("select count(*) from tblinfo"))
        Answer(True)
        f.cmdDel1.PerformClick()
        Assert.Contains("(共2筆)", LastDialog)
        Assert.Equal("2桌", Q("select group_concat(TblName) from tblinfo"))
        Assert.Equal("2", Column(g, 2))
        Dim sLog As String = IO.File.ReadAllText(gLOGFile)
        Assert.Contains("刪除桌號:1桌, AreaNo:1, TblNo:1", sLog)
        Assert.Contains("刪除桌號:10桌, AreaNo:1, TblNo:10", sLog)
    End Sub

    <Fact>
    Public Sub HideTable_TogglesRemarkX_AndMovesDown()
        Reset()
        Dim f = OpenTables(1)
        f.fgTbl.Row = 1
        f.cmdHideTbl.PerformClick()
        Assert.Equal("X|X", Q("select Remark from tblinfo where TblNo = 1") & "|" & f.fgTbl(1, 6))
        Assert.Equal(2, f.fgTbl.Row)
        f.fgTbl.Row = 1
        f.cmdHideTbl.PerformClick()
        Assert.Equal("|", Q("select Remark from tblinfo where TblNo = 1") & "|" & f.fgTbl(1, 6))
    End Sub

    <Fact>
    Public Sub SplitTable_AddsTheNextLetter_OffsetOnTheSeatMap_UpToD()
        Reset("insert into tblinfo (AreaNo, TblNo, TblName, DispTop, DispLeft) values (1, 12, '12桌', 100, 200)")
        Dim f = OpenTables(1)
        f.fgTbl.Row = 4
        f.cmdABTbl.PerformClick()
        ' Table 12, at top 100 and left 200, gets number 13, the letter A, and a place 20 lower
        ' and 10 further right.
        Assert.Equal("13|12桌A|120|210", Q("select concat_ws('|', TblNo, TblName, DispTop, DispLeft) from tblinfo where RNo = 5"))
        Assert.Equal("12桌A", f.fgTbl(5, 3))
        f.fgTbl.Row = 5
        f.cmdABTbl.PerformClick()
        ' Splitting 12桌A adds B to the same base name rather than a second letter.
        Assert.Equal("14|12桌B", Q("select concat_ws('|', TblNo, TblName) from tblinfo where RNo = 6"))
        goFC.Execute("insert into tblinfo (AreaNo, TblNo, TblName) values (1, 15, '12桌C'), (1, 16, '12桌D')", 0)
        f.fgTbl.Row = 4
        Answer(True)
        f.cmdABTbl.PerformClick()
        Assert.Equal("無法新增!", LastDialog)
        ' With C and D taken the split is refused, leaving the 3 seeded tables plus 12 and its A
        ' to D, 8 in all.
        Assert.Equal("8", Q("select count(*) from tblinfo"))
    End Sub

    <Fact>
    Public Sub CopyDown_WritesTheCellIntoEveryRowBelow_OnlyForCopyableColumns()
        Reset("update tblinfo set TblSeat = 4 where TblNo = 2")
        Dim f = OpenTables(1)
        f.fgTbl.Row = 2
        f.fgTbl.Col = 5
        f.cmdCopyAll.PerformClick()
        ' The 4 in row 2 is copied to row 3 only, and row 1 above keeps its 0.
        Assert.Equal("0,4,4", Column(f.fgTbl, 5))
        Assert.Equal("0,4,4", Q("select group_concat(TblSeat order by TblNo) from tblinfo"))
        f.fgTbl.Col = 3
        Answer(True)
        f.cmdCopyAll.PerformClick()
        Assert.Equal("此欄位不可複製", LastDialog)
        Assert.Equal("1桌,2桌,10桌", Column(f.fgTbl, 3))
    End Sub

    <Fact>
    Public Sub Recount_WritesTheOpenOrders_OrConfirmsARightCount()
        Reset("update tblinfo set SeqCount = 3 where TblNo = 1",
              "insert into orderh (TblName, OPDate, BillTime) values ('1桌', NULL, ''), ('1桌', now(), ''), ('1桌', NULL, '12:00'), ('2桌', NULL, NULL)")
        Dim f = OpenTables(1)
        f.fgTbl.Row = 1
        Answer(True)
        ' Of the 1桌 orders only the first has no OPDate and an empty BillTime, so the count drops
        ' from 3 to 1.
        f.cmdResetSeqNo.PerformClick()
        Assert.Equal("重設番數為:1", LastDialog)
        Assert.Equal("1", Q("select SeqCount from tblinfo where TblNo = 1"))
        goFC.Execute("update tblinfo set SeqCount = 1 where TblNo = 2", 0)
        f.fgTbl.Row = 2
        f.cmdResetSeqNo.PerformClick()
        ' 2桌's one order has a null BillTime and still counts, which matches the stored 1.
        Assert.Equal("番數檢查正確:1", f.lblMsg.Text)
    End Sub

End Class
