''' <summary>
''' Exposes shared, read-only facts about the running program: its startup folder, assembly name,
''' version and title. It also gives the executable's last write time as a formatted string, and
''' whether another process with the same name is running. UpdateDate combines Path and EXEName to
''' find the file.
''' </summary>
Friend Class App
    Public Shared ReadOnly Property Path() As String
        Get
            Return System.Windows.Forms.Application.StartupPath
        End Get
    End Property
    Public Shared ReadOnly Property EXEName() As String
        Get
            Return My.Application.Info.AssemblyName
        End Get
    End Property
    Public Shared ReadOnly Property Version() As String
        Get
            Return My.Application.Info.Version.ToString
        End Get
    End Property
    Public Shared ReadOnly Property Title() As String
        Get
            Return My.Application.Info.Title
        End Get
    End Property
    Public Shared ReadOnly Property UpdateDate() As String
        Get
            ' The executable is assumed to be named after the assembly plus ".exe". If the file is
            ' named differently, FileInfo finds no file and LastWriteTime gives a fixed default
            ' date instead of an error.
            Dim strFullPath As String = Path & "\" & EXEName & ".exe"
            Dim file As New System.IO.FileInfo(strFullPath)
            Return Format(file.LastWriteTime, "yyyy-MM-dd HH:mm:ss")
        End Get
    End Property
    Public Shared ReadOnly Property PrevInstance() As Boolean
        Get
            Dim strName As String = EXEName
            Dim prcs() As Process = Process.GetProcessesByName(strName)
            ' The current process is among those returned, so only a count above one shows another
            ' running process with this name.
            If prcs.Length > 1 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
End Class
