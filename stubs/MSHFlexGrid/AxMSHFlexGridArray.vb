' Stand-in for AxMSHFlexGridArray.AxMSHFlexGridArray (the upgrade wizard's VB6 control array of MSHFlexGrid
' grids): numbers the grids (SetIndex/GetIndex), gives them by index, loads/unloads copies, and raises the events
' of all its grids with the grid as sender.
Imports System.Collections
Imports AxMSHierarchicalFlexGridLib

Namespace AxMSHFlexGridArray

    Public Class AxMSHFlexGridArray
        Inherits Component
        Implements ISupportInitialize, IEnumerable

        Private ReadOnly m_Items As New SortedList(Of Short, AxMSHFlexGrid)

        Public Event ClickEvent As EventHandler
        Public Event DblClick As EventHandler
        Public Event Enter As EventHandler
        Public Event Leave As EventHandler
        Public Event GotFocus As EventHandler
        Public Event LostFocus As EventHandler
        Public Event EnterCell As EventHandler
        Public Event LeaveCell As EventHandler
        Public Event SelChange As EventHandler
        Public Event RowColChange As EventHandler
        Public Event Scroll As EventHandler
        Public Event KeyPressEvent As DMSHFlexGridEvents_KeyPressEventHandler
        Public Event KeyDownEvent As DMSHFlexGridEvents_KeyDownEventHandler
        Public Event KeyUpEvent As DMSHFlexGridEvents_KeyUpEventHandler
        Public Event MouseDownEvent As DMSHFlexGridEvents_MouseDownEventHandler
        Public Event MouseUpEvent As DMSHFlexGridEvents_MouseUpEventHandler
        Public Event MouseMoveEvent As DMSHFlexGridEvents_MouseMoveEventHandler

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New()
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As AxMSHFlexGrid
            Get
                Dim g As AxMSHFlexGrid = Nothing
                If m_Items.TryGetValue(Index, g) Then Return g
                Throw New IndexOutOfRangeException("Control array element " & Index & " doesn't exist.")
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property

        Public Function LBound() As Short
            Return If(m_Items.Count = 0, 0S, m_Items.Keys(0))
        End Function

        Public Function UBound() As Short
            Return If(m_Items.Count = 0, -1S, m_Items.Keys(m_Items.Count - 1))
        End Function

        Public Function GetIndex(ByVal o As AxMSHFlexGrid) As Short
            For Each kv As KeyValuePair(Of Short, AxMSHFlexGrid) In m_Items
                If kv.Value Is o Then Return kv.Key
            Next
            Throw New ArgumentException("The object is not in the control array.")
        End Function

        Public Sub SetIndex(ByVal o As AxMSHFlexGrid, ByVal Index As Short)
            For Each kv As KeyValuePair(Of Short, AxMSHFlexGrid) In m_Items
                If kv.Value Is o Then m_Items.Remove(kv.Key) : Unhook(o) : Exit For
            Next
            m_Items(Index) = o
            Hook(o)
        End Sub

        Public Function ResetIndex(ByVal o As AxMSHFlexGrid) As Boolean
            For Each kv As KeyValuePair(Of Short, AxMSHFlexGrid) In m_Items
                If kv.Value Is o Then m_Items.Remove(kv.Key) : Unhook(o) : Return True
            Next
            Return False
        End Function

        ' VB6 Load: a new grid placed like the lowest one, in the same container, hidden.
        Public Sub Load(ByVal Index As Short)
            If m_Items.ContainsKey(Index) Then Throw New ArgumentException("Control array element " & Index & " already exists.")
            Dim src As AxMSHFlexGrid = Item(LBound())
            Dim g As New AxMSHFlexGrid()
            g.Bounds = src.Bounds
            g.Font = src.Font
            g.Visible = False
            If src.Parent IsNot Nothing Then src.Parent.Controls.Add(g)
            SetIndex(g, Index)
        End Sub

        Public Sub Unload(ByVal Index As Short)
            Dim g As AxMSHFlexGrid = Item(Index)
            ResetIndex(g)
            If g.Parent IsNot Nothing Then g.Parent.Controls.Remove(g)
            g.Dispose()
        End Sub

        Private Sub Hook(ByVal g As AxMSHFlexGrid)
            AddHandler g.ClickEvent, AddressOf OnClickEvent
            AddHandler g.DblClick, AddressOf OnDblClick
            AddHandler g.Enter, AddressOf OnEnter
            AddHandler g.Leave, AddressOf OnLeave
            AddHandler g.GotFocus, AddressOf OnGotFocus
            AddHandler g.LostFocus, AddressOf OnLostFocus
            AddHandler g.EnterCell, AddressOf OnEnterCell
            AddHandler g.LeaveCell, AddressOf OnLeaveCell
            AddHandler g.SelChange, AddressOf OnSelChange
            AddHandler g.RowColChange, AddressOf OnRowColChange
            AddHandler g.Scroll, AddressOf OnScroll
            AddHandler g.KeyPressEvent, AddressOf OnKeyPressEvent
            AddHandler g.KeyDownEvent, AddressOf OnKeyDownEvent
            AddHandler g.KeyUpEvent, AddressOf OnKeyUpEvent
            AddHandler g.MouseDownEvent, AddressOf OnMouseDownEvent
            AddHandler g.MouseUpEvent, AddressOf OnMouseUpEvent
            AddHandler g.MouseMoveEvent, AddressOf OnMouseMoveEvent
        End Sub

        Private Sub Unhook(ByVal g As AxMSHFlexGrid)
            RemoveHandler g.ClickEvent, AddressOf OnClickEvent
            RemoveHandler g.DblClick, AddressOf OnDblClick
            RemoveHandler g.Enter, AddressOf OnEnter
            RemoveHandler g.Leave, AddressOf OnLeave
            RemoveHandler g.GotFocus, AddressOf OnGotFocus
            RemoveHandler g.LostFocus, AddressOf OnLostFocus
            RemoveHandler g.EnterCell, AddressOf OnEnterCell
            RemoveHandler g.LeaveCell, AddressOf OnLeaveCell
            RemoveHandler g.SelChange, AddressOf OnSelChange
            RemoveHandler g.RowColChange, AddressOf OnRowColChange
            RemoveHandler g.Scroll, AddressOf OnScroll
            RemoveHandler g.KeyPressEvent, AddressOf OnKeyPressEvent
            RemoveHandler g.KeyDownEvent, AddressOf OnKeyDownEvent
            RemoveHandler g.KeyUpEvent, AddressOf OnKeyUpEvent
            RemoveHandler g.MouseDownEvent, AddressOf OnMouseDownEvent
            RemoveHandler g.MouseUpEvent, AddressOf OnMouseUpEvent
            RemoveHandler g.MouseMoveEvent, AddressOf OnMouseMoveEvent
        End Sub

        Private Sub OnClickEvent(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent ClickEvent(sender, e)
        End Sub
        Private Sub OnDblClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent DblClick(sender, e)
        End Sub
        Private Sub OnEnter(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Enter(sender, e)
        End Sub
        Private Sub OnLeave(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Leave(sender, e)
        End Sub
        Private Sub OnGotFocus(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent GotFocus(sender, e)
        End Sub
        Private Sub OnLostFocus(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent LostFocus(sender, e)
        End Sub
        Private Sub OnEnterCell(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent EnterCell(sender, e)
        End Sub
        Private Sub OnLeaveCell(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent LeaveCell(sender, e)
        End Sub
        Private Sub OnSelChange(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelChange(sender, e)
        End Sub
        Private Sub OnRowColChange(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent RowColChange(sender, e)
        End Sub
        Private Sub OnScroll(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Scroll(sender, e)
        End Sub
        Private Sub OnKeyPressEvent(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_KeyPressEvent)
            RaiseEvent KeyPressEvent(sender, e)
        End Sub
        Private Sub OnKeyDownEvent(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_KeyDownEvent)
            RaiseEvent KeyDownEvent(sender, e)
        End Sub
        Private Sub OnKeyUpEvent(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_KeyUpEvent)
            RaiseEvent KeyUpEvent(sender, e)
        End Sub
        Private Sub OnMouseDownEvent(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_MouseDownEvent)
            RaiseEvent MouseDownEvent(sender, e)
        End Sub
        Private Sub OnMouseUpEvent(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_MouseUpEvent)
            RaiseEvent MouseUpEvent(sender, e)
        End Sub
        Private Sub OnMouseMoveEvent(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_MouseMoveEvent)
            RaiseEvent MouseMoveEvent(sender, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.Values.GetEnumerator()
        End Function
    End Class

End Namespace
