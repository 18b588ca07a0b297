''' <summary>
''' Clicks the QR-code button of the tables form and reads what reached the printer port, a
''' temporary file given through Answer. Bytes maps each byte to one character, so the ESC/POS
''' commands and the Big5 text can be searched as strings.
''' </summary>
Public Class PrinterTests

    ''' <summary>
    ''' The bytes as text, one character a byte.
    ''' </summary>
    Private Shared Function Bytes(ByVal b() As Byte) As String
        Return Text.Encoding.GetEncoding(28591).GetString(b)
    End Function

    <Fact>
    Public Sub QRCode_PrintsTheTablesOrderingReceipt()
        Reset("insert into sysparam values ('MPOURL', '127.0.0.1:3333/index.php')",
              "update tblinfo set TblName = '12桌' where TblNo = 10")
        Dim f = OpenTables(1)
        f.fgTbl.Row = 3
        Dim sPort As String = IO.Path.GetTempFileName()
        Answer(True, sPort)
        f.cmdQRCode.PerformClick()
        Dim s As String = Bytes(IO.File.ReadAllBytes(sPort))
        Dim big5 As Text.Encoding = Text.Encoding.GetEncoding(950)
        Dim sURL As String = "127.0.0.1:3333/index.php?tblid=12%E6%A1%8C"
        Assert.StartsWith(ChrW(27) & "@", s)
        Assert.Contains(Bytes(big5.GetBytes("桌號:12桌")), s)
        ' GS ( k stores the QR data. Its low length byte is the URL length plus 3, for the bytes
        ' 1, P and 0, and its high byte is 0. The table name 12桌 appears percent-encoded in tblid.
        Assert.Contains(ChrW(29) & "(k" & ChrW(sURL.Length + 3) & ChrW(0) & "1P0" & sURL & ChrW(29) & "(k", s)
        Assert.Contains(Bytes(big5.GetBytes("請用手機掃描進行點餐")), s)
        Assert.Equal(ChrW(29) & "V", s.Substring(s.Length - 4, 2))
    End Sub

    <Fact>
    Public Sub QRCode_DefaultURL_EmptyNamePrintsNothing_BadPortIsReported()
        Reset()
        Dim f = OpenTables(1)
        f.fgTbl.Row = 1
        Dim sPort As String = IO.Path.GetTempFileName()
        Answer(True, sPort)
        f.cmdQRCode.PerformClick()
        Assert.Contains("203.0.113.10:3333/index.php?tblid=1%E6%A1%8C", Bytes(IO.File.ReadAllBytes(sPort)))
        IO.File.Delete(sPort)
        Answer(True, "")
        f.cmdQRCode.PerformClick()
        ' An empty port prints nothing, so the deleted file stays absent.
        Assert.False(IO.File.Exists(sPort))
        Answer(True, "/nonexistent/lp0")
        Answer(True)
        f.cmdQRCode.PerformClick()
        Assert.Contains("PrintMPOQRCode", LastDialog)
        Assert.Contains("PrintMPOQRCode", IO.File.ReadAllText(gERRFile))
        Assert.Contains("/nonexistent/lp0", IO.File.ReadAllText(gERRFile))
    End Sub

End Class
