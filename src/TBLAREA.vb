''' <summary>
''' A floor area, a row of TBLAREA.
''' </summary>
Public Class TBLAREA

    Public Property AreaNo As Integer
    Public Property AreaName As String = ""
    Public Property Remark As String = ""

    Public Sub New(ByVal pFC As FitsConnection)
    End Sub

    ''' <summary>
    ''' Inserts the area; False when the insert fails.
    ''' </summary>
    Public Function AddNew(ByVal pFC As FitsConnection) As Boolean
        On Error GoTo L1

        pFC.Insert("TBLAREA", New Dictionary(Of String, Object) From {
            {"AreaNo", AreaNo}, {"AreaName", AreaName}, {"Remark", Remark}})
        AddNew = True

L0:
        On Error Resume Next
        Exit Function

L1:
        ErrorProc("TBLAREA.AddNew")
        Resume L0
    End Function

End Class
