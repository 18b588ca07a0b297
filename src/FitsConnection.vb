''' <summary>
''' The connection to the site's database (goFC): MariaDB through MySqlConnector.
''' </summary>
Public Class FitsConnection

    Private mConn As MySqlConnection

    Public Sub New(ByVal psConnectionString As String)
        mConn = New MySqlConnection(psConnectionString)
        mConn.Open()
    End Sub

    ''' <summary>
    ''' Runs one statement. A query gives its rows; any other statement gives no rows and sets
    ''' recAffected to the rows it changed.
    ''' </summary>
    Public Function Execute(ByVal psSQL As String, ByRef recAffected As Integer) As FitsRS
        Using cmd As New MySqlCommand(psSQL, mConn)
            Return Run(cmd, recAffected)
        End Using
    End Function

    Private Function Run(ByVal cmd As MySqlCommand, ByRef recAffected As Integer) As FitsRS
        Using rdr As MySqlDataReader = cmd.ExecuteReader()
            Dim fs As New FitsRS(rdr)
            rdr.Close()
            recAffected = rdr.RecordsAffected
            Return fs
        End Using
    End Function

    ''' <summary>
    ''' Now as a SQL literal, for the UPDATE text that sets UpdDate.
    ''' </summary>
    Public Function GetDateString() As String
        Return "'" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "'"
    End Function

    ''' <summary>
    ''' Reads a site parameter from SysParam into psValue; False when it is not there.
    ''' </summary>
    Public Function GetParamValue(ByVal psName As String, ByRef psValue As String) As Boolean
        Using cmd As New MySqlCommand("select ParamValue from SysParam where ParamName = @ParamName", mConn)
            cmd.Parameters.AddWithValue("@ParamName", psName)
            Dim fs As FitsRS = Run(cmd, 0)
            If fs.EOF Then Return False
            psValue = fs(0)
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Inserts a row from field names and values, with FileDate and UpdDate set to now, and gives
    ''' the new row's RNo.
    ''' </summary>
    Friend Function Insert(ByVal psTable As String, ByVal pFields As Dictionary(Of String, Object)) As Integer
        Using cmd As New MySqlCommand("", mConn)
            For Each kv As KeyValuePair(Of String, Object) In pFields
                cmd.Parameters.AddWithValue("@" & kv.Key, kv.Value)
            Next
            cmd.CommandText = "insert into " & psTable & " (" & String.Join(",", pFields.Keys) & _
                ",FileDate,UpdDate) values (@" & String.Join(",@", pFields.Keys) & ",now(),now())"
            cmd.ExecuteNonQuery()
            Return CInt(cmd.LastInsertedId)
        End Using
    End Function

End Class
