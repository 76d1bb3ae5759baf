' Stands in for AxMSComCtl2.AxDTPicker, the ActiveX wrapper of the DTPicker control from
' MSComCtl2 (Microsoft Windows Common Controls-2). It is a Windows Forms DateTimePicker with the
' members and events the program's forms use.
Namespace AxMSComCtl2

    Public Class AxDTPicker
        Inherits System.Windows.Forms.DateTimePicker
        Implements System.ComponentModel.ISupportInitialize

        ' The ActiveX control raises CallbackKeyDown for keys typed in a callback field ("X" in its
        ' custom format). DateTimePicker has no callback fields, so it is never raised.
        Public Event CallbackKeyDown As DDTPickerEvents_CallbackKeyDownEventHandler
        Public Event MouseMoveEvent As DDTPickerEvents_MouseMoveEventHandler

        ''' <summary>Saved ActiveX property state; kept but not read, the picker is set up in code.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As System.Windows.Forms.AxHost.State

        ''' <summary>The picked date. Like the ActiveX Variant it takes a date or date text.</summary>
        Public Shadows Property Value As Object
            Get
                Return MyBase.Value
            End Get
            Set(ByVal v As Object)
                MyBase.Value = CDate(v)
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            RaiseEvent MouseMoveEvent(Me, New DDTPickerEvents_MouseMoveEvent(CShort(CInt(e.Button) \ &H100000), CShort(CInt(ModifierKeys) \ &H10000), e.X, e.Y))
        End Sub
    End Class

    Public Delegate Sub DDTPickerEvents_CallbackKeyDownEventHandler(ByVal sender As Object, ByVal e As DDTPickerEvents_CallbackKeyDownEvent)
    Public Delegate Sub DDTPickerEvents_MouseMoveEventHandler(ByVal sender As Object, ByVal e As DDTPickerEvents_MouseMoveEvent)

    Public Class DDTPickerEvents_CallbackKeyDownEvent
        Public keyCode As Integer
        Public shift As Short
        Public callbackField As String
        Public callbackDate As Date

        Public Sub New(ByVal keyCode As Integer, ByVal shift As Short, ByVal callbackField As String, ByVal callbackDate As Date)
            Me.keyCode = keyCode
            Me.shift = shift
            Me.callbackField = callbackField
            Me.callbackDate = callbackDate
        End Sub
    End Class

    Public Class DDTPickerEvents_MouseMoveEvent
        Public button As Short
        Public shift As Short
        Public x As Integer
        Public y As Integer

        Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Integer, ByVal y As Integer)
            Me.button = button
            Me.shift = shift
            Me.x = x
            Me.y = y
        End Sub
    End Class

End Namespace
