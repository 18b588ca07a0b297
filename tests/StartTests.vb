''' <summary>
''' Run as AP101.Tests.exe: the program's own start, where the user reads the main window and
''' clicks 離開 once it is up.
''' </summary>
Module ChildStart

    ''' <summary>
    ''' Hooks Application.Idle before the program's own start, so the check below runs once the main
    ''' window is up and the message loop is idle.
    ''' </summary>
    Sub Main()
        AddHandler Application.Idle, AddressOf Main_Idle
        modGlobal.Main()
    End Sub

    Private Sub Main_Idle(ByVal sender As Object, ByVal e As EventArgs)
        ' Unhooking first keeps the check to a single run, since Idle fires again each time the
        ' loop empties.
        RemoveHandler Application.Idle, AddressOf Main_Idle
        Dim f As fmAP101 = Application.OpenForms.OfType(Of fmAP101)().First()
        ' Row 0 is the header, so Rows - 1 counts the area rows, three in the seed.
        Console.WriteLine(String.Join("|", f.fgArea.Rows - 1, f.lblDate.Text, f.lblMode.Text, f.lblMsg.Text))
        f.cmdExit.PerformClick()
    End Sub

End Module

Public Class StartTests

    <Fact>
    Public Sub Start_ShowsAreasDateUserAndVersion_Logs_AndExitEndsTheProgram()
        Reset()
        Dim sExe As String = New Uri(GetType(StartTests).Assembly.CodeBase).LocalPath
        Dim sLog As String = IO.Path.ChangeExtension(sExe, ".log")
        IO.File.Delete(sLog)
        ' The test assembly is started again under mono as its own process, and its
        ' ChildStart.Main prints the line checked below.
        Dim psi As New ProcessStartInfo("mono", """" & sExe & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Dim pbEnded As Boolean = p.WaitForExit(60000)
            ' A child still running after 60 seconds is killed before the assertion fails, so it
            ' does not outlive the test.
            If Not pbEnded Then p.Kill()
            Assert.True(pbEnded)
            Assert.Equal("", p.StandardError.ReadToEnd())
            Assert.Equal(0, p.ExitCode)
            Assert.Equal("3|" & Format(Now, "yyyy-MM-dd") & "|" & Environment.UserName & "|U.211227", p.StandardOutput.ReadToEnd().Trim())
        End Using
        Assert.Contains("AP101: U.211227", IO.File.ReadAllText(sLog))
    End Sub

    <Fact>
    Public Sub Exit_FromAMenu_OnlyHidesTheForm()
        Reset()
        Dim f As New fmAP101
        Drive(Of fmAP101)(Sub() f.ShowForm(), Sub(m) m.cmdExit.PerformClick())
        Assert.False(f.Visible)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub DoubleClicks_OpenTheLogAndErrorFiles_OrSayTheFileIsMissing()
        Reset()
        Dim sDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ap101-editor")
        Dim sOpened As String = IO.Path.Combine(sDir, "opened")
        IO.Directory.CreateDirectory(sDir)
        ' A shell script named notepad, put first on PATH, takes the editor's place and appends
        ' each file path it is given to opened.
        IO.File.WriteAllText(IO.Path.Combine(sDir, "notepad"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & sOpened & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(sDir, "notepad")).WaitForExit()
        IO.File.Delete(sOpened)
        Environment.SetEnvironmentVariable("PATH", sDir & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim f = OpenMain()
        Raise(f.lblDate, "OnDoubleClick", EventArgs.Empty)
        Raise(f.lblMode, "OnDoubleClick", EventArgs.Empty)
        ' The editor runs in its own process, so opened is polled up to 100 times at 100 ms until
        ' it has two lines. Sorting both lists allows either launch order.
        For i As Integer = 1 To 100
            If IO.File.Exists(sOpened) AndAlso IO.File.ReadAllLines(sOpened).Length = 2 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal({gERRFile, gLOGFile}.OrderBy(Function(s) s), IO.File.ReadAllLines(sOpened).OrderBy(Function(s) s))
        IO.File.Delete(gLOGFile)
        Raise(f.lblDate, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("沒找到檔案:" & gLOGFile, f.lblMsg.Text)
    End Sub

End Class
