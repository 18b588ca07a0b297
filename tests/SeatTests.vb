''' <summary>
''' Opens the seat map through Drive, which is given a call that opens the form and a routine that
''' acts in it. The tests check the table buttons' placement, dragging, resizing, saving, resetting
''' and the picking mode used by ShowTbl. Btn finds a button by its text on the first tab page, the
''' page of area 1.
''' </summary>
Public Class SeatTests

    Private Shared Function Btn(ByVal s As fmSeat, ByVal psName As String) As Button
        Return s.tabPage.TabPages(0).Controls.OfType(Of Button)().First(Function(b) b.Text = psName)
    End Function

    <Fact>
    Public Sub SeatMap_TabPerArea_ButtonPerTable_MoveResizeSave_Reset()
        Reset("update tblinfo set TblName = 'r2桌' where TblNo = 2",
              "update tblinfo set DispTop = 300, DispLeft = 400, DispWidth = 90, DispHeight = 60 where TblNo = 10")
        Dim f = OpenMain()
        Drive(Of fmSeat)(Sub() f.cmdSeat.PerformClick(),
            Sub(s)
                Assert.Equal("一樓,二樓,外賣區", String.Join(",", s.tabPage.TabPages.Where(Function(p) p.TabVisible).Select(Function(p) p.Text)))
                Dim b1 = Btn(s, "1桌")
                Assert.Equal(New Rectangle(32, 23, 85, 71), b1.Bounds)
                Assert.IsType(Of DesignRoundButton)(Btn(s, "r2桌"))
                Assert.Equal(New Rectangle(139, 23, 85, 71), Btn(s, "r2桌").Bounds)
                ' A table with a stored place and size is shown exactly there: left 400, top 300,
                ' 90 by 60.
                Assert.Equal(New Rectangle(400, 300, 90, 60), Btn(s, "10桌").Bounds)
                Mouse(b1, "Down", 40, 30)
                Mouse(b1, "Move", 90, 80)
                Mouse(b1, "Up", 90, 80)
                Mouse(b1, "Down", 83, 69)
                Mouse(b1, "Move", 103, 79)
                Mouse(b1, "Up", 103, 79)
                ' The first drag starts inside the button and moves it by 50, 50 to (82, 73). The
                ' second starts at (83, 69), within a few pixels of the 85 by 71 button's
                ' lower-right corner, so it grows the size by 20, 10 to 105 by 81.
                Assert.Equal(New Rectangle(82, 73, 105, 81), b1.Bounds)
                Assert.Equal(s.tabPage.TabPages(0).Controls.Count, 3)
                s.cmdSave.PerformClick()
                Assert.Equal("一樓-座位設定完成.", s.lblMsg.Text)
                Assert.Equal("73|82|105|81", Q("select concat_ws('|', DispTop, DispLeft, DispWidth, DispHeight) from tblinfo where TblNo = 1"))
                s.cmdReset.PerformClick()
                ' Reset clears every stored position. The first button goes back to (32, 23) but
                ' keeps its resized width and height.
                Assert.Equal("0", Q("select sum(DispTop + DispLeft) from tblinfo"))
                Assert.Equal(New Rectangle(32, 23, 105, 81), Btn(s, "1桌").Bounds)
                Assert.Equal(New Point(246, 23), Btn(s, "10桌").Location)
                s.cmdExit.PerformClick()
            End Sub)
        ' Eleven areas: the map opens with its ten pages.
        For i = 1 To 8
            f.cmdAddArea.PerformClick()
        Next
        Drive(Of fmSeat)(Sub() f.cmdSeat.PerformClick(),
            Sub(s)
                ' Areas 1, 2 and 5 plus the new 6 to 13 make eleven, and the tenth of them is area
                ' 12.
                Assert.Equal("第12區", s.tabPage.TabPages(9).Text)
                s.cmdExit.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub PickTable_GivesTheClickedTable_OrLeavesTheArgumentsOnExit()
        Reset()
        OpenMain()
        Dim sArea As String = "", sNo As String = "", sName As String = ""
        Dim pbOK As Boolean
        Drive(Of fmSeat)(Sub() pbOK = New fmSeat().ShowTbl(sArea, sNo, sName),
            Sub(s)
                Assert.False(s.cmdSave.Visible Or s.cmdReset.Visible)
                Btn(s, "10桌").PerformClick()
            End Sub)
        Assert.True(pbOK)
        Assert.Equal("1|10|10桌", sArea & "|" & sNo & "|" & sName)
        Drive(Of fmSeat)(Sub() pbOK = New fmSeat().ShowTbl(sArea, sNo, sName), Sub(s) s.cmdExit.PerformClick())
        Assert.False(pbOK)
        Assert.Equal("1|10|10桌", sArea & "|" & sNo & "|" & sName)
    End Sub

End Class
