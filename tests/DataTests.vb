''' <summary>
''' Checks the record set returned by goFC.Execute and the connection behind it. The tests cover how
''' rows are written as quoted or plain text, how nulls, absent fields and column types read, how
''' the cursor behaves past either end, and how updates, parameters and TBLINFO.AddNew report their
''' result.
''' </summary>
Public Class DataTests

    <Fact>
    Public Sub Export_WritesLinesFilesAndCSV_AsTheCommentsSay()
        ' The remark holds a comma and a double quote, the two characters that quoting has to
        ' survive.
        Reset("update tblinfo set Remark = 'a,""b' where TblNo = 1")
        Dim fs = goFC.Execute("select TblNo, TblName, Remark from tblinfo where TblNo < 10 order by TblNo", 0)
        ' By default every field is quoted and an inner quote is doubled. Unquoted output with a
        ' semicolon separator copies the text as it is.
        Assert.Equal("""1"",""1桌"",""a,""""b""", fs.WriteToLine())
        Assert.Equal("1;1桌;a,""b", fs.WriteToLine(False, ";"))
        Dim sFile As String = IO.Path.GetTempFileName()
        fs.WriteToFile(sFile, "tblinfo")
        fs.WriteToFile(sFile, "", True, False, ";")
        ' The first write gave a header of field names and quoted rows, and the second appended
        ' plain rows. Table 2's empty remark shows as an empty quoted field, or as nothing after
        ' the last separator.
        Assert.Equal({"TblNo,TblName,Remark", """1"",""1桌"",""a,""""b""", """2"",""2桌"",""""", "1;1桌;a,""b", "2;2桌;"}, IO.File.ReadAllLines(sFile))
        fs.WriteToCSV(sFile)
        Assert.Equal(2, IO.File.ReadAllLines(sFile).Length)
        fs.WriteToFile(sFile, Text.Encoding.GetEncoding(950), "", False, False)
        Assert.Equal(Text.Encoding.GetEncoding(950).GetBytes("1,1桌,a,""b" & Environment.NewLine & "2,2桌," & Environment.NewLine), IO.File.ReadAllBytes(sFile))
        Assert.Equal("1", fs("TblNo"))
    End Sub

    <Fact>
    Public Sub RecordSet_NullsDatesAndTypes_StopsAtBothEnds()
        Reset()
        Dim fs = goFC.Execute("select TblNo, FileDate, Remark, (select FileDate from tblarea where RNo = 1) as AreaDate from tblinfo order by TblNo", 0)
        Assert.Equal("|2020-01-02 03:04:05", fs("filedate") & "|" & fs("AreaDate"))
        Assert.Equal("", fs("SeqCount"))
        Assert.Equal({FitsDataType.Number, FitsDataType.DateTime, FitsDataType.Text}, {fs.DataType(0), fs.DataType(1), fs.DataType(2)})
        Assert.True(goFC.Execute("select max(AreaNo) from tblarea where AreaNo > 90", 0).IsNull)
        Assert.True(fs.MoveLast())
        Assert.False(fs.MoveNext())
        Assert.False(fs.MoveNext())
        Assert.True(fs.EOF)
        ' A failed move parks the cursor just outside the rows, so the next step back lands on the
        ' last row again rather than the one before it. The same happens at the start, below.
        Assert.True(fs.MovePrevious())
        Assert.Equal("10", fs(0))
        Assert.True(fs.MoveFirst())
        Assert.False(fs.MovePrevious())
        Assert.True(fs.MoveNext())
        Assert.Equal("1", fs(0))
    End Sub

    <Fact>
    Public Sub Connection_CountsRowsChanged_ReadsParameters_AddNewSetsRNo()
        Reset("insert into sysparam values ('MPOURL', 'x')")
        Dim n As Integer
        goFC.Execute("update tblinfo set TblSeat = 2 where AreaNo = 1 and TblNo > 1", n)
        Assert.Equal(2, n)
        Dim sVal As String = ""
        Assert.True(goFC.GetParamValue("MPOURL", sVal))
        Assert.Equal("x", sVal)
        Assert.False(goFC.GetParamValue("None", sVal))
        Dim t As New TBLINFO(goFC) With {.AreaNo = 2, .TblNo = 7, .TblName = "O'Neil\桌", .DispTop = 5}
        Assert.True(t.AddNew(goFC))
        Assert.Equal("4", CStr(t.RNo))
        Assert.Equal("2|7|O'Neil\桌|5", Q("select concat_ws('|', AreaNo, TblNo, TblName, DispTop) from tblinfo where RNo = 4 and FileDate is not null"))
        Assert.Equal("O'Neil\桌", Q("select TblName from tblinfo where TblName = " & QuotStr("O'Neil\桌", False)))
        t.TblName = New String("x"c, 31)
        Answer(True)
        Assert.False(t.AddNew(goFC))
        Assert.Contains("TBLINFO.AddNew", IO.File.ReadAllText(gERRFile))
    End Sub

End Class
