''' <summary>
''' Edits, adds and deletes areas through the main window's area grid and checks each change in the
''' database with Q. The seed holds areas 1, 2 and 5, with three tables in area 1. Each test starts
''' with Reset. Answer(False) or Answer(True), set before a delete, decides whether its confirmation
''' goes ahead.
''' </summary>
Public Class AreaTests

    <Fact>
    Public Sub EditArea_NumberMovesItsTables_EmptyNameRefused_RNoAndDatesReadOnly()
        Reset()
        Dim g = OpenMain().fgArea
        Assert.True(Edit(g, 1, 1, "7"))
        Assert.Equal("7", Q("select AreaNo from tblarea where RNo = 1"))
        ' All three tables of area 1 follow it to number 7.
        Assert.Equal("3", Q("select count(*) from tblinfo where AreaNo = 7"))
        Assert.False(Edit(g, 1, 2, " "))
        Assert.Equal("一樓", Q("select AreaName from tblarea where RNo = 1"))
        Assert.True(Edit(g, 1, 2, "大廳"))
        Assert.True(Edit(g, 1, 3, "靠窗"))
        Assert.Equal("大廳|靠窗", Q("select concat(AreaName, '|', Remark) from tblarea where RNo = 1"))
        Assert.NotEqual("2020-01-02 03:04:05", g(1, 5))
        Assert.Equal(Q("select UpdDate from tblarea where RNo = 1"), g(1, 5))
        For Each c As Integer In {0, 4, 5}
            Assert.False(Edit(g, 1, c, "9"))
        Next
    End Sub

    <Fact>
    Public Sub AddArea_TakesTheNextNumber_OrOneWhenThereIsNone()
        Reset()
        Dim f = OpenMain()
        f.cmdAddArea.PerformClick()
        ' Areas 1, 2 and 5 give 5 + 1 = 6, and the new area becomes the fourth grid row, which is
        ' then selected.
        Assert.Equal("1,2,5,6", Column(f.fgArea, 1))
        Assert.Equal("第6區", f.fgArea(4, 2))
        Assert.Equal(4, f.fgArea.Row)
        Assert.Equal("第6區", Q("select AreaName from tblarea where AreaNo = 6"))
        goFC.Execute("truncate table tblarea", 0)
        f.cmdAddArea.PerformClick()
        Assert.Equal("1|第1區", f.fgArea(1, 1) & "|" & f.fgArea(1, 2))
    End Sub

    <Fact>
    Public Sub DeleteArea_AsksFirst_ThenDeletesTheAreaAndItsTables()
        Reset("insert into tblinfo (AreaNo, TblNo, TblName) values (2, 1, '201桌')")
        Dim f = OpenMain()
        f.fgArea.Row = 1
        Answer(False)
        f.cmdDelArea.PerformClick()
        ' Declining leaves 3 areas and 4 tables. Confirming below removes area 1 and its three
        ' tables, leaving 2 areas and 1 table.
        Assert.Equal("3|4", Q("select concat((select count(*) from tblarea), '|', count(*)) from tblinfo"))
        Answer(True)
        f.cmdDelArea.PerformClick()
        Assert.Contains("確定要刪除本區所有桌號嗎?", LastDialog)
        Assert.Equal("2|1", Q("select concat((select count(*) from tblarea), '|', count(*)) from tblinfo"))
        Assert.Equal("2,5", Column(f.fgArea, 1))
        Assert.Equal(1, f.fgArea.Row)
    End Sub

End Class
