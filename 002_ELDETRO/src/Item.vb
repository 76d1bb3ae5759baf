' Pairs a name with a value string and shows only the name when converted to text.
Imports Microsoft.Office.Interop
Public Class Item
    Public Name As String = String.Empty
    Public Value As String = String.Empty
    Sub New(name1 As String, value1 As Integer)
        Name = name1
        ' The integer is stored as its decimal text, so 42 becomes "42".
        Value = value1
    End Sub
    Public Sub New()
    End Sub
    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
