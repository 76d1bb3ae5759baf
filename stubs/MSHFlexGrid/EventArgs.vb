' Stand-in for the event argument classes and delegates of AxMSHierarchicalFlexGridLib (the ActiveX wrapper of
' the MSHFlexGrid grid), with the interop field names the handlers read and write.
Namespace AxMSHierarchicalFlexGridLib

    Public Class DMSHFlexGridEvents_KeyPressEvent
        Inherits EventArgs
        Public keyAscii As Short
        Public Sub New(ByVal keyAscii As Short)
            Me.keyAscii = keyAscii
        End Sub
    End Class

    Public Class DMSHFlexGridEvents_KeyDownEvent
        Inherits EventArgs
        Public keyCode As Short
        Public shift As Short
        Public Sub New(ByVal keyCode As Short, ByVal shift As Short)
            Me.keyCode = keyCode
            Me.shift = shift
        End Sub
    End Class

    Public Class DMSHFlexGridEvents_KeyUpEvent
        Inherits EventArgs
        Public keyCode As Short
        Public shift As Short
        Public Sub New(ByVal keyCode As Short, ByVal shift As Short)
            Me.keyCode = keyCode
            Me.shift = shift
        End Sub
    End Class

    Public Class DMSHFlexGridEvents_MouseDownEvent
        Inherits EventArgs
        Public button As Short
        Public shift As Short
        Public x As Single
        Public y As Single
        Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Single, ByVal y As Single)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class DMSHFlexGridEvents_MouseUpEvent
        Inherits EventArgs
        Public button As Short
        Public shift As Short
        Public x As Single
        Public y As Single
        Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Single, ByVal y As Single)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class DMSHFlexGridEvents_MouseMoveEvent
        Inherits EventArgs
        Public button As Short
        Public shift As Short
        Public x As Single
        Public y As Single
        Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Single, ByVal y As Single)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class DMSHFlexGridEvents_OLEDragOverEvent
        Inherits EventArgs
        Public data As MSHierarchicalFlexGridLib.DataObject
        Public effect As Integer
        Public button As Short
        Public shift As Short
        Public x As Single
        Public y As Single
        Public state As Short
        Public Sub New(ByVal data As MSHierarchicalFlexGridLib.DataObject, ByVal effect As Integer, ByVal button As Short, ByVal shift As Short, ByVal x As Single, ByVal y As Single, ByVal state As Short)
            Me.data = data : Me.effect = effect : Me.button = button : Me.shift = shift : Me.x = x : Me.y = y : Me.state = state
        End Sub
    End Class

    Public Class DMSHFlexGridEvents_OLEDragDropEvent
        Inherits EventArgs
        Public data As MSHierarchicalFlexGridLib.DataObject
        Public effect As Integer
        Public button As Short
        Public shift As Short
        Public x As Single
        Public y As Single
        Public Sub New(ByVal data As MSHierarchicalFlexGridLib.DataObject, ByVal effect As Integer, ByVal button As Short, ByVal shift As Short, ByVal x As Single, ByVal y As Single)
            Me.data = data : Me.effect = effect : Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class DMSHFlexGridEvents_CompareEvent
        Inherits EventArgs
        Public row1 As Integer
        Public row2 As Integer
        Public cmp As Short
        Public Sub New(ByVal row1 As Integer, ByVal row2 As Integer, ByVal cmp As Short)
            Me.row1 = row1 : Me.row2 = row2 : Me.cmp = cmp
        End Sub
    End Class

    Public Delegate Sub DMSHFlexGridEvents_KeyPressEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_KeyPressEvent)
    Public Delegate Sub DMSHFlexGridEvents_KeyDownEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_KeyDownEvent)
    Public Delegate Sub DMSHFlexGridEvents_KeyUpEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_KeyUpEvent)
    Public Delegate Sub DMSHFlexGridEvents_MouseDownEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_MouseDownEvent)
    Public Delegate Sub DMSHFlexGridEvents_MouseUpEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_MouseUpEvent)
    Public Delegate Sub DMSHFlexGridEvents_MouseMoveEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_MouseMoveEvent)
    Public Delegate Sub DMSHFlexGridEvents_OLEDragOverEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_OLEDragOverEvent)
    Public Delegate Sub DMSHFlexGridEvents_OLEDragDropEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_OLEDragDropEvent)
    Public Delegate Sub DMSHFlexGridEvents_CompareEventHandler(ByVal sender As Object, ByVal e As DMSHFlexGridEvents_CompareEvent)

End Namespace
