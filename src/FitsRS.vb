''' <summary>
''' The type of a field, as FitsRS.DataType gives it.
''' </summary>
Public Enum FitsDataType
    Undefined = 0
    Text = 1
    Number = 2
    DateTime = 3
End Enum

''' <summary>
''' The rows that a query gave, read all at once, with a cursor on the current record.
''' </summary>
Public Class FitsRS
    Implements IRecordSetBase

    Private msNames() As String
    Private mTypes() As Type
    Private ReadOnly mRows As New List(Of Object())
    Private miPos As Integer

    Friend Sub New(ByVal rdr As Data.IDataReader)
        ReDim msNames(rdr.FieldCount - 1)
        ReDim mTypes(rdr.FieldCount - 1)
        For i As Integer = 0 To rdr.FieldCount - 1
            msNames(i) = rdr.GetName(i)
            mTypes(i) = rdr.GetFieldType(i)
        Next
        Do While rdr.Read()
            Dim v(rdr.FieldCount - 1) As Object
            rdr.GetValues(v)
            mRows.Add(v)
        Loop
    End Sub

    Public ReadOnly Property EOF() As Boolean Implements IRecordSetBase.EOF
        Get
            Return miPos >= mRows.Count
        End Get
    End Property

    Public Function MoveNext() As Boolean Implements IRecordSetBase.MoveNext
        Return MoveTo(miPos + 1)
    End Function

    Public Function MovePrevious() As Boolean Implements IRecordSetBase.MovePrevious
        Return MoveTo(miPos - 1)
    End Function

    Public Function MoveLast() As Boolean Implements IRecordSetBase.MoveLast
        Return MoveTo(mRows.Count - 1)
    End Function

    Public Function MoveFirst() As Boolean Implements IRecordSetBase.MoveFirst
        Return MoveTo(0)
    End Function

    ''' <summary>
    ''' The cursor stops one before the first record and one past the last; True when it is on a record.
    ''' </summary>
    Private Function MoveTo(ByVal piPos As Integer) As Boolean
        miPos = Math.Max(-1, Math.Min(piPos, mRows.Count))
        Return miPos >= 0 AndAlso miPos < mRows.Count
    End Function

    Public ReadOnly Property FieldCount() As Integer Implements IRecordSetBase.FieldCount
        Get
            Return msNames.Length
        End Get
    End Property

    Public ReadOnly Property DataType(ByVal Index As Integer) As FitsDataType Implements IRecordSetBase.DataType
        Get
            Select Case Type.GetTypeCode(mTypes(Index))
                Case TypeCode.String, TypeCode.Char
                    Return FitsDataType.Text
                Case TypeCode.DateTime
                    Return FitsDataType.DateTime
                Case TypeCode.SByte To TypeCode.Decimal
                    Return FitsDataType.Number
                Case Else
                    Return FitsDataType.Undefined
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The field's index, whatever the case of the name; -1 when the query has no such field.
    ''' </summary>
    Public ReadOnly Property IndexOf(ByVal psFieldName As String) As Integer Implements IRecordSetBase.IndexOf
        Get
            For i As Integer = 0 To msNames.Length - 1
                If String.Compare(msNames(i), psFieldName, True) = 0 Then Return i
            Next
            Return -1
        End Get
    End Property

    ''' <summary>
    ''' True when there is no current record or its first field is NULL.
    ''' </summary>
    Public ReadOnly Property IsNull() As Boolean Implements IRecordSetBase.IsNull
        Get
            Return EOF OrElse miPos < 0 OrElse IsDBNull(mRows(miPos)(0))
        End Get
    End Property

    ''' <summary>
    ''' The field of the current record as text: NULL gives "", a date yyyy-MM-dd HH:mm:ss.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As String Implements IRecordSetBase.Item
        Get
            Dim v As Object = mRows(miPos)(Index)
            If IsDBNull(v) Then Return ""
            If TypeOf v Is Date Then Return Format(v, "yyyy-MM-dd HH:mm:ss")
            Return CStr(v)
        End Get
    End Property

    ''' <summary>
    ''' The named field of the current record; "" when the query has no such field.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal FieldName As String) As String Implements IRecordSetBase.Item
        Get
            Dim i As Integer = IndexOf(FieldName)
            If i < 0 Then Return ""
            Return Item(i)
        End Get
    End Property

    ''' <summary>
    ''' The current record as one line: fields joined by psSeparator, each in double quotes (a quote
    ''' inside doubled) when pbQuot.
    ''' </summary>
    Public Function WriteToLine(Optional ByVal pbQuot As Boolean = True, Optional psSeparator As String = ",") As String Implements IRecordSetBase.WriteToLine
        Dim vs(FieldCount - 1) As String
        For i As Integer = 0 To FieldCount - 1
            vs(i) = Item(i)
            If pbQuot Then vs(i) = """" & vs(i).Replace("""", """""") & """"
        Next
        Return String.Join(psSeparator, vs)
    End Function

    Public Function WriteToFile(ByVal psFileName As String, Optional ByVal psTableName As String = "",
                                Optional ByVal pbAppend As Boolean = False,
                                Optional ByVal pbQuot As Boolean = True, Optional psSeparator As String = ",") As Boolean Implements IRecordSetBase.WriteToFile
        Return WriteToFile(psFileName, New Text.UTF8Encoding(False), psTableName, pbAppend, pbQuot, psSeparator)
    End Function

    ''' <summary>
    ''' Writes every record, one line each, from the first; with a table name, a first line of the
    ''' field names heads them. The cursor stays where it was.
    ''' </summary>
    Public Function WriteToFile(ByVal psFileName As String, pEncoding As System.Text.Encoding, Optional ByVal psTableName As String = "",
                                Optional ByVal pbAppend As Boolean = False,
                                Optional ByVal pbQuot As Boolean = True, Optional psSeparator As String = ",") As Boolean Implements IRecordSetBase.WriteToFile
        Dim iPos As Integer = miPos
        Using sw As New IO.StreamWriter(psFileName, pbAppend, pEncoding)
            If psTableName <> "" Then sw.WriteLine(String.Join(psSeparator, msNames))
            MoveFirst()
            Do Until EOF
                sw.WriteLine(WriteToLine(pbQuot, psSeparator))
                MoveNext()
            Loop
        End Using
        miPos = iPos
        Return True
    End Function

    Public Function WriteToCSV(ByVal psFileName As String, Optional ByVal psTableName As String = "",
                               Optional ByVal pbAppend As Boolean = False) As Boolean Implements IRecordSetBase.WriteToCSV
        Return WriteToFile(psFileName, psTableName, pbAppend, True, ",")
    End Function

End Class
