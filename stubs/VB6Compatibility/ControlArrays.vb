' Stand-in for the VB6 control arrays of Microsoft.VisualBasic.Compatibility.VB6 (BaseControlArray, LabelArray,
' TextBoxArray, ButtonArray, ComboBoxArray, CheckBoxArray, GroupBoxArray, MaskedTextBoxArray, PictureBoxArray,
' ToolStripMenuItemArray): a component that numbers controls (SetIndex/GetIndex), gives them by index (Item),
' loads/unloads copies at run time (Load/Unload) and raises the events of all its controls, with the control
' as sender.
Imports System.Collections

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public MustInherit Class BaseControlArray
        Inherits Component
        Implements ISupportInitialize, IEnumerable

        Private ReadOnly m_Items As New SortedList(Of Short, Object)
        Private ReadOnly m_Indices As New Dictionary(Of Object, Short)

        Protected Sub New()
            MyBase.New()
        End Sub

        Protected Sub New(ByVal Container As IContainer)
            MyBase.New()
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        ' Wires the events of one control to the array's events.
        Protected MustOverride Sub HookUpControlEvents(ByVal o As Object)
        Protected MustOverride Sub UnHookControlEvents(ByVal o As Object)

        Public Function GetIndex(ByVal o As Object) As Short
            Dim i As Short
            If o IsNot Nothing AndAlso m_Indices.TryGetValue(o, i) Then Return i
            Throw New ArgumentException("The object is not in the control array.")
        End Function

        Public Sub SetIndex(ByVal o As Object, ByVal Index As Short)
            If m_Indices.ContainsKey(o) Then
                If m_Indices(o) = Index Then Exit Sub
                m_Items.Remove(m_Indices(o))
                m_Indices.Remove(o)
            Else
                HookUpControlEvents(o)
            End If
            If m_Items.ContainsKey(Index) Then
                Dim old As Object = m_Items(Index)
                m_Indices.Remove(old)
                UnHookControlEvents(old)
            End If
            m_Items(Index) = o
            m_Indices(o) = Index
        End Sub

        Public Function ResetIndex(ByVal o As Object) As Boolean
            If Not m_Indices.ContainsKey(o) Then Return False
            m_Items.Remove(m_Indices(o))
            m_Indices.Remove(o)
            UnHookControlEvents(o)
            Return True
        End Function

        Public Function ShouldSerializeIndex(ByVal o As Object) As Boolean
            Return m_Indices.ContainsKey(o)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property

        Public Function LBound() As Short
            If m_Items.Count = 0 Then Return 0
            Return m_Items.Keys(0)
        End Function

        Public Function UBound() As Short
            If m_Items.Count = 0 Then Return -1
            Return m_Items.Keys(m_Items.Count - 1)
        End Function

        Protected Function BaseGetItem(ByVal Index As Short) As Object
            Dim o As Object = Nothing
            If m_Items.TryGetValue(Index, o) Then Return o
            Throw New IndexOutOfRangeException("Control array element " & Index & " doesn't exist.")
        End Function

        Protected Function BaseCanGetItem(ByVal Index As Short) As Boolean
            Return m_Items.ContainsKey(Index)
        End Function

        ' VB6 Load: a new element made like the lowest one, placed in the same container, hidden.
        Public Sub Load(ByVal Index As Short)
            If m_Items.ContainsKey(Index) Then Throw New ArgumentException("Control array element " & Index & " already exists.")
            If m_Items.Count = 0 Then Throw New InvalidOperationException("The control array is empty.")
            Dim src As Object = m_Items(LBound())
            Dim copy As Object = Activator.CreateInstance(src.GetType())
            If TypeOf src Is Control Then
                Dim s As Control = DirectCast(src, Control), d As Control = DirectCast(copy, Control)
                d.Bounds = s.Bounds
                d.Font = s.Font
                d.BackColor = s.BackColor
                d.ForeColor = s.ForeColor
                d.Text = s.Text
                d.Enabled = s.Enabled
                d.Anchor = s.Anchor
                d.Cursor = s.Cursor
                d.RightToLeft = s.RightToLeft
                d.TabStop = s.TabStop
                d.Visible = False
                If TypeOf s Is TextBox Then
                    Dim ts As TextBox = DirectCast(s, TextBox), td As TextBox = DirectCast(d, TextBox)
                    td.Multiline = ts.Multiline : td.MaxLength = ts.MaxLength : td.TextAlign = ts.TextAlign
                    td.BorderStyle = ts.BorderStyle : td.ReadOnly = ts.ReadOnly : td.AcceptsReturn = ts.AcceptsReturn
                ElseIf TypeOf s Is MaskedTextBox Then
                    DirectCast(d, MaskedTextBox).Mask = DirectCast(s, MaskedTextBox).Mask
                ElseIf TypeOf s Is Label Then
                    DirectCast(d, Label).TextAlign = DirectCast(s, Label).TextAlign
                    DirectCast(d, Label).AutoSize = DirectCast(s, Label).AutoSize
                    DirectCast(d, Label).BorderStyle = DirectCast(s, Label).BorderStyle
                ElseIf TypeOf s Is ButtonBase Then
                    DirectCast(d, ButtonBase).FlatStyle = DirectCast(s, ButtonBase).FlatStyle
                    DirectCast(d, ButtonBase).TextAlign = DirectCast(s, ButtonBase).TextAlign
                    DirectCast(d, ButtonBase).UseVisualStyleBackColor = DirectCast(s, ButtonBase).UseVisualStyleBackColor
                End If
                If s.Parent IsNot Nothing Then s.Parent.Controls.Add(d)
            ElseIf TypeOf src Is ToolStripItem Then
                Dim s As ToolStripItem = DirectCast(src, ToolStripItem), d As ToolStripItem = DirectCast(copy, ToolStripItem)
                d.Text = s.Text
                d.Enabled = s.Enabled
                d.Visible = False
                Dim owner As ToolStrip = s.Owner
                If owner IsNot Nothing Then owner.Items.Insert(owner.Items.IndexOf(s) + m_Items.Count, d)
            End If
            SetIndex(copy, Index)
        End Sub

        Public Sub Unload(ByVal Index As Short)
            Dim o As Object = BaseGetItem(Index)
            ResetIndex(o)
            If TypeOf o Is Control Then
                Dim c As Control = DirectCast(o, Control)
                If c.Parent IsNot Nothing Then c.Parent.Controls.Remove(c)
                c.Dispose()
            ElseIf TypeOf o Is ToolStripItem Then
                DirectCast(o, ToolStripItem).Dispose()
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.Values.GetEnumerator()
        End Function
    End Class

    ' Base of the arrays of Windows Forms controls: the events every control raises.
    Public MustInherit Class ControlEventsArray
        Inherits BaseControlArray

        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event Enter As EventHandler
        Public Event Leave As EventHandler
        Public Event GotFocus As EventHandler
        Public Event LostFocus As EventHandler
        Public Event TextChanged As EventHandler
        Public Event Resize As EventHandler
        Public Event VisibleChanged As EventHandler
        Public Event EnabledChanged As EventHandler
        Public Event Validated As EventHandler
        Public Event Validating As CancelEventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event KeyUp As KeyEventHandler
        Public Event KeyPress As KeyPressEventHandler
        Public Event PreviewKeyDown As PreviewKeyDownEventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event MouseClick As MouseEventHandler
        Public Event MouseDoubleClick As MouseEventHandler
        Public Event MouseEnter As EventHandler
        Public Event MouseLeave As EventHandler
        Public Event MouseHover As EventHandler
        Public Event Paint As PaintEventHandler

        Protected Sub New()
            MyBase.New()
        End Sub

        Protected Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            Dim c As Control = DirectCast(o, Control)
            AddHandler c.Click, AddressOf OnClick
            AddHandler c.DoubleClick, AddressOf OnDoubleClick
            AddHandler c.Enter, AddressOf OnEnter
            AddHandler c.Leave, AddressOf OnLeave
            AddHandler c.GotFocus, AddressOf OnGotFocus
            AddHandler c.LostFocus, AddressOf OnLostFocus
            AddHandler c.TextChanged, AddressOf OnTextChanged
            AddHandler c.Resize, AddressOf OnResize
            AddHandler c.VisibleChanged, AddressOf OnVisibleChanged
            AddHandler c.EnabledChanged, AddressOf OnEnabledChanged
            AddHandler c.Validated, AddressOf OnValidated
            AddHandler c.Validating, AddressOf OnValidating
            AddHandler c.KeyDown, AddressOf OnKeyDown
            AddHandler c.KeyUp, AddressOf OnKeyUp
            AddHandler c.KeyPress, AddressOf OnKeyPress
            AddHandler c.PreviewKeyDown, AddressOf OnPreviewKeyDown
            AddHandler c.MouseDown, AddressOf OnMouseDown
            AddHandler c.MouseUp, AddressOf OnMouseUp
            AddHandler c.MouseMove, AddressOf OnMouseMove
            AddHandler c.MouseClick, AddressOf OnMouseClick
            AddHandler c.MouseDoubleClick, AddressOf OnMouseDoubleClick
            AddHandler c.MouseEnter, AddressOf OnMouseEnter
            AddHandler c.MouseLeave, AddressOf OnMouseLeave
            AddHandler c.MouseHover, AddressOf OnMouseHover
            AddHandler c.Paint, AddressOf OnPaint
        End Sub

        Protected Overrides Sub UnHookControlEvents(ByVal o As Object)
            Dim c As Control = DirectCast(o, Control)
            RemoveHandler c.Click, AddressOf OnClick
            RemoveHandler c.DoubleClick, AddressOf OnDoubleClick
            RemoveHandler c.Enter, AddressOf OnEnter
            RemoveHandler c.Leave, AddressOf OnLeave
            RemoveHandler c.GotFocus, AddressOf OnGotFocus
            RemoveHandler c.LostFocus, AddressOf OnLostFocus
            RemoveHandler c.TextChanged, AddressOf OnTextChanged
            RemoveHandler c.Resize, AddressOf OnResize
            RemoveHandler c.VisibleChanged, AddressOf OnVisibleChanged
            RemoveHandler c.EnabledChanged, AddressOf OnEnabledChanged
            RemoveHandler c.Validated, AddressOf OnValidated
            RemoveHandler c.Validating, AddressOf OnValidating
            RemoveHandler c.KeyDown, AddressOf OnKeyDown
            RemoveHandler c.KeyUp, AddressOf OnKeyUp
            RemoveHandler c.KeyPress, AddressOf OnKeyPress
            RemoveHandler c.PreviewKeyDown, AddressOf OnPreviewKeyDown
            RemoveHandler c.MouseDown, AddressOf OnMouseDown
            RemoveHandler c.MouseUp, AddressOf OnMouseUp
            RemoveHandler c.MouseMove, AddressOf OnMouseMove
            RemoveHandler c.MouseClick, AddressOf OnMouseClick
            RemoveHandler c.MouseDoubleClick, AddressOf OnMouseDoubleClick
            RemoveHandler c.MouseEnter, AddressOf OnMouseEnter
            RemoveHandler c.MouseLeave, AddressOf OnMouseLeave
            RemoveHandler c.MouseHover, AddressOf OnMouseHover
            RemoveHandler c.Paint, AddressOf OnPaint
        End Sub

        Private Sub OnClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub
        Private Sub OnDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent DoubleClick(sender, e)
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
        Private Sub OnTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent TextChanged(sender, e)
        End Sub
        Private Sub OnResize(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Resize(sender, e)
        End Sub
        Private Sub OnVisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent VisibleChanged(sender, e)
        End Sub
        Private Sub OnEnabledChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent EnabledChanged(sender, e)
        End Sub
        Private Sub OnValidated(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Validated(sender, e)
        End Sub
        Private Sub OnValidating(ByVal sender As Object, ByVal e As CancelEventArgs)
            RaiseEvent Validating(sender, e)
        End Sub
        Private Sub OnKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            RaiseEvent KeyDown(sender, e)
        End Sub
        Private Sub OnKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
            RaiseEvent KeyUp(sender, e)
        End Sub
        Private Sub OnKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            RaiseEvent KeyPress(sender, e)
        End Sub
        Private Sub OnPreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs)
            RaiseEvent PreviewKeyDown(sender, e)
        End Sub
        Private Sub OnMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseDown(sender, e)
        End Sub
        Private Sub OnMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseUp(sender, e)
        End Sub
        Private Sub OnMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseMove(sender, e)
        End Sub
        Private Sub OnMouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseClick(sender, e)
        End Sub
        Private Sub OnMouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseDoubleClick(sender, e)
        End Sub
        Private Sub OnMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent MouseEnter(sender, e)
        End Sub
        Private Sub OnMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent MouseLeave(sender, e)
        End Sub
        Private Sub OnMouseHover(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent MouseHover(sender, e)
        End Sub
        Private Sub OnPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
            RaiseEvent Paint(sender, e)
        End Sub
    End Class

    Public Class LabelArray
        Inherits ControlEventsArray

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As Label
            Get
                Return DirectCast(BaseGetItem(Index), Label)
            End Get
        End Property
    End Class

    Public Class TextBoxArray
        Inherits ControlEventsArray

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As TextBox
            Get
                Return DirectCast(BaseGetItem(Index), TextBox)
            End Get
        End Property
    End Class

    Public Class ButtonArray
        Inherits ControlEventsArray

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As Button
            Get
                Return DirectCast(BaseGetItem(Index), Button)
            End Get
        End Property
    End Class

    Public Class GroupBoxArray
        Inherits ControlEventsArray

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As GroupBox
            Get
                Return DirectCast(BaseGetItem(Index), GroupBox)
            End Get
        End Property
    End Class

    Public Class PictureBoxArray
        Inherits ControlEventsArray

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As PictureBox
            Get
                Return DirectCast(BaseGetItem(Index), PictureBox)
            End Get
        End Property
    End Class

    Public Class CheckBoxArray
        Inherits ControlEventsArray

        Public Event CheckedChanged As EventHandler
        Public Event CheckStateChanged As EventHandler

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As CheckBox
            Get
                Return DirectCast(BaseGetItem(Index), CheckBox)
            End Get
        End Property

        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            MyBase.HookUpControlEvents(o)
            AddHandler DirectCast(o, CheckBox).CheckedChanged, AddressOf OnCheckedChanged
            AddHandler DirectCast(o, CheckBox).CheckStateChanged, AddressOf OnCheckStateChanged
        End Sub

        Protected Overrides Sub UnHookControlEvents(ByVal o As Object)
            MyBase.UnHookControlEvents(o)
            RemoveHandler DirectCast(o, CheckBox).CheckedChanged, AddressOf OnCheckedChanged
            RemoveHandler DirectCast(o, CheckBox).CheckStateChanged, AddressOf OnCheckStateChanged
        End Sub

        Private Sub OnCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent CheckedChanged(sender, e)
        End Sub
        Private Sub OnCheckStateChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent CheckStateChanged(sender, e)
        End Sub
    End Class

    Public Class ComboBoxArray
        Inherits ControlEventsArray

        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectionChangeCommitted As EventHandler
        Public Event DropDown As EventHandler
        Public Event DropDownClosed As EventHandler

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As ComboBox
            Get
                Return DirectCast(BaseGetItem(Index), ComboBox)
            End Get
        End Property

        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            MyBase.HookUpControlEvents(o)
            Dim c As ComboBox = DirectCast(o, ComboBox)
            AddHandler c.SelectedIndexChanged, AddressOf OnSelectedIndexChanged
            AddHandler c.SelectionChangeCommitted, AddressOf OnSelectionChangeCommitted
            AddHandler c.DropDown, AddressOf OnDropDown
            AddHandler c.DropDownClosed, AddressOf OnDropDownClosed
        End Sub

        Protected Overrides Sub UnHookControlEvents(ByVal o As Object)
            MyBase.UnHookControlEvents(o)
            Dim c As ComboBox = DirectCast(o, ComboBox)
            RemoveHandler c.SelectedIndexChanged, AddressOf OnSelectedIndexChanged
            RemoveHandler c.SelectionChangeCommitted, AddressOf OnSelectionChangeCommitted
            RemoveHandler c.DropDown, AddressOf OnDropDown
            RemoveHandler c.DropDownClosed, AddressOf OnDropDownClosed
        End Sub

        Private Sub OnSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelectedIndexChanged(sender, e)
        End Sub
        Private Sub OnSelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelectionChangeCommitted(sender, e)
        End Sub
        Private Sub OnDropDown(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent DropDown(sender, e)
        End Sub
        Private Sub OnDropDownClosed(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent DropDownClosed(sender, e)
        End Sub
    End Class

    Public Class MaskedTextBoxArray
        Inherits ControlEventsArray

        Public Event MaskInputRejected As MaskInputRejectedEventHandler

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As MaskedTextBox
            Get
                Return DirectCast(BaseGetItem(Index), MaskedTextBox)
            End Get
        End Property

        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            MyBase.HookUpControlEvents(o)
            AddHandler DirectCast(o, MaskedTextBox).MaskInputRejected, AddressOf OnMaskInputRejected
        End Sub

        Protected Overrides Sub UnHookControlEvents(ByVal o As Object)
            MyBase.UnHookControlEvents(o)
            RemoveHandler DirectCast(o, MaskedTextBox).MaskInputRejected, AddressOf OnMaskInputRejected
        End Sub

        Private Sub OnMaskInputRejected(ByVal sender As Object, ByVal e As MaskInputRejectedEventArgs)
            RaiseEvent MaskInputRejected(sender, e)
        End Sub
    End Class

    Public Class ToolStripMenuItemArray
        Inherits BaseControlArray

        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event CheckedChanged As EventHandler
        Public Event DropDownOpening As EventHandler
        Public Event MouseHover As EventHandler

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As ToolStripMenuItem
            Get
                Return DirectCast(BaseGetItem(Index), ToolStripMenuItem)
            End Get
        End Property

        Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
            Dim m As ToolStripMenuItem = DirectCast(o, ToolStripMenuItem)
            AddHandler m.Click, AddressOf OnClick
            AddHandler m.DoubleClick, AddressOf OnDoubleClick
            AddHandler m.CheckedChanged, AddressOf OnCheckedChanged
            AddHandler m.DropDownOpening, AddressOf OnDropDownOpening
            AddHandler m.MouseHover, AddressOf OnMouseHover
        End Sub

        Protected Overrides Sub UnHookControlEvents(ByVal o As Object)
            Dim m As ToolStripMenuItem = DirectCast(o, ToolStripMenuItem)
            RemoveHandler m.Click, AddressOf OnClick
            RemoveHandler m.DoubleClick, AddressOf OnDoubleClick
            RemoveHandler m.CheckedChanged, AddressOf OnCheckedChanged
            RemoveHandler m.DropDownOpening, AddressOf OnDropDownOpening
            RemoveHandler m.MouseHover, AddressOf OnMouseHover
        End Sub

        Private Sub OnClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub
        Private Sub OnDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent DoubleClick(sender, e)
        End Sub
        Private Sub OnCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent CheckedChanged(sender, e)
        End Sub
        Private Sub OnDropDownOpening(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent DropDownOpening(sender, e)
        End Sub
        Private Sub OnMouseHover(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent MouseHover(sender, e)
        End Sub
    End Class

End Namespace
