' Stands in for the Microsoft Forms 2.0 type library (Microsoft.Vbe.Interop.Forms): the enums and
' the ReturnInteger key argument that the program uses.
Namespace Microsoft.Vbe.Interop.Forms

    Public Enum fmMultiSelect
        fmMultiSelectSingle = 0
        fmMultiSelectMulti = 1
    End Enum

    Public Enum fmListStyle
        fmListStyleOption = 1
    End Enum

    ''' <summary>A key code a handler may change; 0 cancels the key.</summary>
    Public Class ReturnInteger
        Public Property Value As Integer

        Public Sub New(ByVal value As Integer)
            Me.Value = value
        End Sub
    End Class

End Namespace
