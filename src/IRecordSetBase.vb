''' <summary>
''' IRecordSetBase
''' </summary>
Public Interface IRecordSetBase

    ''' <summary>
    '''EOF = End of the recordset
    ''' </summary>
    ''' <returns>TRUE if the last record have been read, otherwise FALSE</returns>
    ReadOnly Property EOF() As Boolean

    ''' <summary>
    ''' MoveNext move the recordset pointer to the next record
    ''' </summary>
    Function MoveNext() As Boolean

    ''' <summary>
    ''' MovePrevious move the recordset pointer to the previous record
    ''' </summary>
    Function MovePrevious() As Boolean

    ''' <summary>
    ''' MoveLast move to the recordset pointer to the last record
    ''' </summary>
    Function MoveLast() As Boolean

    ''' <summary>
    ''' MoveFirst move the recordset pointer to the first record
    ''' </summary>
    Function MoveFirst() As Boolean

    ''' <summary>
    ''' FieldCount = Number of Field
    ''' </summary>
    ''' <returns>Number of Field</returns>
    ReadOnly Property FieldCount() As Integer

    ''' <summary>
    ''' DataType of a Field
    ''' </summary>
    ''' <param name="Index">Index of the field</param>
    ''' <value>The datatype of the field.
    ''' 0 = Undefined
    ''' </value>
    ReadOnly Property DataType(ByVal Index As Integer) As FitsDataType

    ''' <summary>
    ''' Index of a fieldname
    ''' </summary>
    ''' <value>Index of the fieldname</value>
    ReadOnly Property IndexOf(ByVal psFieldName As String) As Integer

    ''' <summary>
    ''' IsNull = the field value is Null.
    ''' </summary>
    ''' <returns>TRUE if the fiel value is null, otherwise FALSE</returns>
    ReadOnly Property IsNull() As Boolean

    ''' <summary>
    ''' Write all table record to a file.
    ''' </summary>
    ''' <param name="psFileName">File name</param>
    ''' <param name="psTableName">Table Name</param>
    ''' <param name="pbAppend">If file exist, overwrite by default. Present to apend new record to an existing file</param>
    Function WriteToFile(ByVal psFileName As String, Optional ByVal psTableName As String = "", _
                         Optional ByVal pbAppend As Boolean = False, _
                         Optional ByVal pbQuot As Boolean = True, Optional psSeparator As String = ",") As Boolean

    ''' <summary>
    ''' Write to file with an encoding system.
    ''' </summary>
    Function WriteToFile(ByVal psFileName As String, pEncoding As System.Text.Encoding, Optional ByVal psTableName As String = "", _
                         Optional ByVal pbAppend As Boolean = False, _
                         Optional ByVal pbQuot As Boolean = True, Optional psSeparator As String = ",") As Boolean

    ''' <summary>
    ''' Write one record line (One line of CSV)
    ''' </summary>
    ''' <param name="pbQuot">Put a quote in every field</param>
    ''' <param name="psSeparator">CSV field separator. Need to be ,</param>
    Function WriteToLine( _
              Optional ByVal pbQuot As Boolean = True, Optional psSeparator As String = ",") As String

    ''' <summary>
    ''' Write all table record to a file in CSV (Comma separator Value) format.
    ''' </summary>
    Function WriteToCSV(ByVal psFileName As String, Optional ByVal psTableName As String = "", _
                         Optional ByVal pbAppend As Boolean = False) As Boolean

#Region "MS Recordset MIRROR Property"
    ''' <summary>
    ''' Mirror property (MS Recorcord)
    ''' </summary>
    ReadOnly Property Item(ByVal Index As Integer) As String
    ''' <summary>
    ''' Mirror property (MS Record)
    ''' </summary>
    ReadOnly Property Item(ByVal FieldName As String) As String


#End Region

End Interface
