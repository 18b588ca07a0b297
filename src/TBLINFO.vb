''' <summary>
''' A table of an area, a row of TBLINFO.
''' </summary>
Public Class TBLINFO

    ' The fields that AddNew writes and New(rs) reads besides RNo.
    Private Shared ReadOnly msFields() As String = {"AreaNo", "TblNo", "TblName", "Remark", "TblSeat",
                                                     "DispTop", "DispLeft", "DispWidth", "DispHeight"}

    Public Property RNo As Integer
    Public Property AreaNo As Integer
    Public Property TblNo As Integer
    Public Property TblName As String = ""
    Public Property Remark As String = ""
    Public Property TblSeat As Integer
    Public Property DispTop As Integer
    Public Property DispLeft As Integer
    Public Property DispWidth As Integer
    Public Property DispHeight As Integer

    Public Sub New(ByVal pFC As FitsConnection)
    End Sub

    ''' <summary>
    ''' The table in the current record of rs.
    ''' </summary>
    Public Sub New(ByVal rs As FitsRS)
        RNo = ValFS(rs("RNo"))
        For Each sField As String In msFields
            CallByName(Me, sField, CallType.Let, rs(sField))
        Next
    End Sub

    ''' <summary>
    ''' The value of the member named psFieldName.
    ''' </summary>
    Public ReadOnly Property Item(ByVal psFieldName As String) As Object
        Get
            Return CallByName(Me, psFieldName, CallType.Get)
        End Get
    End Property

    ''' <summary>
    ''' Inserts the table and sets RNo to the new row's; False when the insert fails.
    ''' </summary>
    Public Function AddNew(ByVal pFC As FitsConnection) As Boolean
        On Error GoTo L1

        Dim vFields As New Dictionary(Of String, Object)
        For Each sField As String In msFields
            vFields(sField) = Item(sField)
        Next
        RNo = pFC.Insert("TBLINFO", vFields)
        AddNew = True

L0:
        On Error Resume Next
        Exit Function

L1:
        ErrorProc("TBLINFO.AddNew")
        Resume L0
    End Function

End Class
