' Stands in for the ActiveX wrappers of the Microsoft Forms 2.0 controls
' (AxMicrosoft.Vbe.Interop.Forms): AxTextBox over a Windows Forms TextBox and AxLabel over a Label.
Imports Microsoft.Vbe.Interop.Forms

Namespace AxMicrosoft.Vbe.Interop.Forms

    Public Class AxTextBox
        Inherits System.Windows.Forms.TextBox
        Implements System.ComponentModel.ISupportInitialize

        Public Event KeyPressEvent As MdcTextEvents_KeyPressEventHandler

        ''' <summary>Saved ActiveX property state; kept but not read.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As System.Windows.Forms.AxHost.State

        ''' <summary>The text of the box, as the Forms 2.0 Value property.</summary>
        Public Property Value As String
            Get
                Return Text
            End Get
            Set(ByVal v As String)
                Text = v
            End Set
        End Property

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' A handler may change keyAscii: 0 drops the key, another code replaces it.
            Dim args As New MdcTextEvents_KeyPressEvent(New ReturnInteger(AscW(e.KeyChar)))
            RaiseEvent KeyPressEvent(Me, args)
            If args.keyAscii.Value = 0 Then
                e.Handled = True
            Else
                e.KeyChar = ChrW(args.keyAscii.Value)
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class AxLabel
        Inherits System.Windows.Forms.Label
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>Saved ActiveX property state; kept but not read.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As System.Windows.Forms.AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Delegate Sub MdcTextEvents_KeyPressEventHandler(ByVal sender As Object, ByVal e As MdcTextEvents_KeyPressEvent)

    Public Class MdcTextEvents_KeyPressEvent
        Public keyAscii As ReturnInteger

        Public Sub New(ByVal keyAscii As ReturnInteger)
            Me.keyAscii = keyAscii
        End Sub
    End Class

    Public Class MdcListEvents_KeyPressEvent
        Public keyAscii As ReturnInteger

        Public Sub New(ByVal keyAscii As ReturnInteger)
            Me.keyAscii = keyAscii
        End Sub
    End Class

End Namespace
