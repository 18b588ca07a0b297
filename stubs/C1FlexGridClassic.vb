' Stand-in for ComponentOne's C1FlexGridClassic grid (C1.Win.C1FlexGrid.Classic), which no
' package registry here serves. It is a Windows Forms DataGridView that keeps the Classic grid's
' model: row 0 is the header row, data rows start at 1, fg(row, col) reads and writes a cell.
' Only the members that AP101 calls are here.
Namespace C1.Win.C1FlexGrid

    Public Enum VisualStyle
        Custom
    End Enum

    Public Enum HighLightEnum
        Never
        Always
        WithFocus
    End Enum

    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly Col As Integer
        Public Cancel As Boolean

        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
    End Class

    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs

        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            MyBase.New(row, col)
        End Sub
    End Class

End Namespace

Namespace C1.Win.C1FlexGrid.Classic

    Public Enum SelModeSettings
        flexSelectionFree
        flexSelectionListBox
    End Enum

    Public Enum EditableSettings
        flexEDNone
        flexEDKbdMouse
    End Enum

    Public Enum ExplorerBarSettings
        flexExNone
        flexExSort
    End Enum

    Public Class C1FlexGridClassic
        Inherits DataGridView

        Public Event BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs)
        Public Event ValidateEdit(ByVal sender As Object, ByVal e As ValidateEditEventArgs)
        ' Raised by a cell's button in the real grid; no cell of AP101's grids has one.
        Public Event CellButtonClick(ByVal sender As Object, ByVal e As RowColEventArgs)

        ' Designer settings that change nothing in this stand-in's drawing.
        Public Property ColumnInfo As String
        Public Property StyleInfo As String
        Public Property NodeClosedPicture As Image
        Public Property NodeOpenPicture As Image
        Public Property OutlineCol As Integer
        Public Property TreeColor As Color
        Public Property GridColorFixed As Color
        Public Property VisualStyle As Global.C1.Win.C1FlexGrid.VisualStyle
        Public Property HighLight As HighLightEnum

        Public Property ExplorerBar As ExplorerBarSettings
        Public ReadOnly Property EditText As String

        Private miCol As Integer
        ''' <summary>
        ''' miFixedCols starts at 0, so a new grid here has no fixed column until FixedCols is set,
        ''' unlike the ComponentOne grid, whose default is one fixed column.
        ''' </summary>
        Private miFixedCols As Integer
        Private meSelMode As SelModeSettings
        Private msFormat As String = ""

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            RowHeadersVisible = False
            Editable = EditableSettings.flexEDNone
        End Sub

        Public Property BackColorFixed As Color
            Get
                Return ColumnHeadersDefaultCellStyle.BackColor
            End Get
            Set(ByVal value As Color)
                EnableHeadersVisualStyles = False
                ColumnHeadersDefaultCellStyle.BackColor = value
            End Set
        End Property

        Public Property RowHeightMin As Integer
            Get
                Return RowTemplate.Height
            End Get
            Set(ByVal value As Integer)
                RowTemplate.Height = value
            End Set
        End Property

        ''' <summary>Rows counts the header row: 1 means no data rows.</summary>
        Public Shadows Property Rows As Integer
            Get
                Return MyBase.Rows.Count + 1
            End Get
            Set(ByVal value As Integer)
                If value <= 1 Then MyBase.Rows.Clear()
                Do While MyBase.Rows.Count > value - 1
                    MyBase.Rows.RemoveAt(MyBase.Rows.Count - 1)
                Loop
                If MyBase.Rows.Count < value - 1 Then MyBase.Rows.Add(value - 1 - MyBase.Rows.Count)
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return ColumnCount
            End Get
            Set(ByVal value As Integer)
                ColumnCount = value
                FixedCols = miFixedCols
            End Set
        End Property

        ''' <summary>The frozen columns on the left, drawn in the header colour.</summary>
        Public Property FixedCols As Integer
            Get
                Return miFixedCols
            End Get
            Set(ByVal value As Integer)
                miFixedCols = value
                For Each c As DataGridViewColumn In Columns
                    c.Frozen = c.Index < value
                    c.DefaultCellStyle.BackColor = If(c.Frozen, BackColorFixed, Color.Empty)
                Next
            End Set
        End Property

        ''' <summary>"a|^b|c": one column a field, the field its header; ^ centres the column.</summary>
        Public Property FormatString As String
            Get
                Return msFormat
            End Get
            Set(ByVal value As String)
                msFormat = value
                Dim vs() As String = value.Split("|"c)
                Cols = vs.Length
                For i As Integer = 0 To vs.Length - 1
                    Columns(i).HeaderText = vs(i).TrimStart("^"c)
                    Columns(i).DefaultCellStyle.Alignment = If(vs(i).StartsWith("^"), DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.MiddleLeft)
                Next
            End Set
        End Property

        ''' <summary>The current data row; 0 when there is none.</summary>
        Public Property Row As Integer
            Get
                If CurrentCell Is Nothing Then Return 0
                Return CurrentCell.RowIndex + 1
            End Get
            Set(ByVal value As Integer)
                If value < 1 Then
                    CurrentCell = Nothing
                Else
                    CurrentCell = MyBase.Rows(value - 1).Cells(Col)
                End If
            End Set
        End Property

        Public Property Col As Integer
            Get
                If CurrentCell IsNot Nothing Then Return CurrentCell.ColumnIndex
                Return miCol
            End Get
            Set(ByVal value As Integer)
                miCol = value
                If CurrentCell IsNot Nothing Then CurrentCell = CurrentCell.OwningRow.Cells(value)
            End Set
        End Property

        Default Public Shadows Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                If row = 0 Then Return Columns(col).HeaderText
                Return MyBase.Rows(row - 1).Cells(col).Value
            End Get
            Set(ByVal value As Object)
                If row = 0 Then
                    Columns(col).HeaderText = CStr(value)
                Else
                    MyBase.Rows(row - 1).Cells(col).Value = value
                End If
            End Set
        End Property

        Public Property ColWidth(ByVal col As Integer) As Integer
            Get
                Return Columns(col).Width
            End Get
            Set(ByVal value As Integer)
                Columns(col).Width = value
            End Set
        End Property

        Public Property ColHidden(ByVal col As Integer) As Boolean
            Get
                Return Not Columns(col).Visible
            End Get
            Set(ByVal value As Boolean)
                Columns(col).Visible = Not value
            End Set
        End Property

        ''' <summary>A numeric type makes the column sort by number.</summary>
        Public Property ColDataType(ByVal col As Integer) As Type
            Get
                Return TryCast(Columns(col).Tag, Type)
            End Get
            Set(ByVal value As Type)
                ' The type is only kept in the column's Tag, where the header-click sort reads it;
                ' values set into the column's cells are not converted to it, unlike the
                ' ComponentOne grid, which converts values assigned to a typed column.
                Columns(col).Tag = value
            End Set
        End Property

        Public Property Editable As EditableSettings
            Get
                Return If(Me.ReadOnly, EditableSettings.flexEDNone, EditableSettings.flexEDKbdMouse)
            End Get
            Set(ByVal value As EditableSettings)
                Me.ReadOnly = (value = EditableSettings.flexEDNone)
            End Set
        End Property

        ''' <summary>List-box selection selects whole rows, several at a time.</summary>
        Public Shadows Property SelectionMode As SelModeSettings
            Get
                Return meSelMode
            End Get
            Set(ByVal value As SelModeSettings)
                meSelMode = value
                Dim pbList As Boolean = (value = SelModeSettings.flexSelectionListBox)
                MyBase.SelectionMode = If(pbList, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
                MultiSelect = pbList
            End Set
        End Property

        Public Shadows ReadOnly Property SelectedRows As Integer
            Get
                Return MyBase.SelectedRows.Count
            End Get
        End Property

        Public ReadOnly Property IsSelected(ByVal row As Integer) As Boolean
            Get
                Return MyBase.Rows(row - 1).Selected
            End Get
        End Property

        Public Property TopRow As Integer
            Get
                Return FirstDisplayedScrollingRowIndex + 1
            End Get
            Set(ByVal value As Integer)
                If value >= 1 Then FirstDisplayedScrollingRowIndex = value - 1
            End Set
        End Property

        Public Shadows Sub AutoSize(ByVal col1 As Integer, ByVal col2 As Integer)
            For c As Integer = col1 To col2
                AutoResizeColumn(c, DataGridViewAutoSizeColumnMode.AllCells)
            Next
        End Sub

        ''' <summary>Adds a row from a tab-separated list of cell texts.</summary>
        Public Sub AddItem(ByVal item As String)
            Dim vs() As String = item.Split(ControlChars.Tab)
            ReDim Preserve vs(Math.Min(vs.Length, ColumnCount) - 1)
            MyBase.Rows.Add(vs)
        End Sub

        Public Sub RemoveItem(ByVal row As Integer)
            MyBase.Rows.RemoveAt(row - 1)
        End Sub

        ''' <summary>The first row from row on whose cell in col is the text; -1 when none is.</summary>
        Public Function FindRow(ByVal text As String, ByVal row As Integer, ByVal col As Integer) As Integer
            For r As Integer = row To Rows - 1
                If CStr(Item(r, col) & "") = text Then Return r
            Next
            Return -1
        End Function

        ''' <summary>The cells and the header row are drawn in the grid's font.</summary>
        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            DefaultCellStyle.Font = Font
            ColumnHeadersDefaultCellStyle.Font = Font
            ColumnHeadersHeight = Font.Height + 12
        End Sub

        Protected Overrides Sub OnColumnAdded(ByVal e As DataGridViewColumnEventArgs)
            e.Column.SortMode = DataGridViewColumnSortMode.Programmatic
            MyBase.OnColumnAdded(e)
        End Sub

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            Dim a As New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex)
            RaiseEvent BeforeEdit(Me, a)
            e.Cancel = a.Cancel
            MyBase.OnCellBeginEdit(e)
        End Sub

        ''' <summary>ValidateEdit comes while the cell still holds its old value and EditText the new.</summary>
        Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
            If IsCurrentCellInEditMode Then
                _EditText = CStr(e.FormattedValue)
                Dim a As New ValidateEditEventArgs(e.RowIndex + 1, e.ColumnIndex)
                RaiseEvent ValidateEdit(Me, a)
                e.Cancel = a.Cancel
            End If
            MyBase.OnCellValidating(e)
        End Sub

        ''' <summary>With ExplorerBar sort, a header click sorts the rows on that column.</summary>
        Protected Overrides Sub OnColumnHeaderMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            If ExplorerBar <> ExplorerBarSettings.flexExSort Then Return
            Dim pc As DataGridViewColumn = Columns(e.ColumnIndex)
            Dim pbDesc As Boolean = (pc.HeaderCell.SortGlyphDirection = SortOrder.Ascending)
            Dim tc As TypeCode = Type.GetTypeCode(ColDataType(e.ColumnIndex))
            Sort(New RowComparer(e.ColumnIndex, tc >= TypeCode.SByte AndAlso tc <= TypeCode.Decimal, pbDesc))
            For Each c As DataGridViewColumn In Columns
                c.HeaderCell.SortGlyphDirection = SortOrder.None
            Next
            pc.HeaderCell.SortGlyphDirection = If(pbDesc, SortOrder.Descending, SortOrder.Ascending)
        End Sub

        Private Class RowComparer
            Implements System.Collections.IComparer
            Private ReadOnly miCol As Integer
            Private ReadOnly mbNumeric, mbDesc As Boolean

            Public Sub New(ByVal col As Integer, ByVal pbNumeric As Boolean, ByVal pbDesc As Boolean)
                miCol = col
                mbNumeric = pbNumeric
                mbDesc = pbDesc
            End Sub

            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
                Dim a As String = CType(x, DataGridViewRow).Cells(miCol).Value & ""
                Dim b As String = CType(y, DataGridViewRow).Cells(miCol).Value & ""
                Dim r As Integer = If(mbNumeric, Val(a).CompareTo(Val(b)), String.Compare(a, b))
                Return If(mbDesc, -r, r)
            End Function
        End Class

    End Class

End Namespace
