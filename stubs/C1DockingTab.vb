' Stand-in for ComponentOne's C1DockingTab and C1DockingTabPage (C1.Win.C1Command), which no
' package registry here serves. A Windows Forms TabControl whose TabPages keeps every page in
' its order, also those whose TabVisible is False. Only the members that AP101 calls are here.
Namespace C1.Win.C1Command

    Public Enum TabStyleEnum
        Classic
        Office2007
    End Enum

    Public Enum VisualStyle
        Custom
        Office2007Blue
    End Enum

    Public Class C1DockingTab
        Inherits TabControl
        Implements ComponentModel.ISupportInitialize

        Public Event SelectedTabChanged As EventHandler

        Public Property TabStyle As TabStyleEnum
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle

        Private ReadOnly mPages As New List(Of C1DockingTabPage)

        Public Shadows ReadOnly Property TabPages As List(Of C1DockingTabPage)
            Get
                Return mPages
            End Get
        End Property

        ''' <summary>An index past the visible tabs, as a designer may leave, selects nothing new.</summary>
        Public Shadows Property SelectedIndex As Integer
            Get
                Return MyBase.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                If value < TabCount Then MyBase.SelectedIndex = value
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            Dim pg As C1DockingTabPage = TryCast(e.Control, C1DockingTabPage)
            If pg IsNot Nothing AndAlso Not mPages.Contains(pg) Then
                mPages.Add(pg)
                pg.Owner = Me
            End If
            MyBase.OnControlAdded(e)
        End Sub

        ''' <summary>Shows or hides the page's tab; a shown tab takes its place among the visible ones.</summary>
        Friend Sub ShowTab(ByVal pg As C1DockingTabPage)
            If Not pg.TabVisible Then
                MyBase.TabPages.Remove(pg)
                Return
            End If
            Dim i As Integer = 0
            For Each p As C1DockingTabPage In mPages
                If p Is pg Then Exit For
                If p.TabVisible Then i += 1
            Next
            MyBase.TabPages.Insert(i, pg)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedTabChanged(Me, e)
        End Sub

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1DockingTabPage
        Inherits TabPage

        Friend Owner As C1DockingTab
        Private mbTabVisible As Boolean = True

        Public Property TabVisible As Boolean
            Get
                Return mbTabVisible
            End Get
            Set(ByVal value As Boolean)
                If value = mbTabVisible Then Return
                mbTabVisible = value
                If Owner IsNot Nothing Then Owner.ShowTab(Me)
            End Set
        End Property
    End Class

End Namespace
