' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString (VB6 "String * n"): a string that is
' always MaxChars long, cut or padded with spaces when set.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Class FixedLengthString
        Private ReadOnly m_MaxChars As Integer
        Private m_Value As String

        Public Sub New(ByVal MaxChars As Integer)
            m_MaxChars = MaxChars
            m_Value = New String(" "c, MaxChars)
        End Sub

        Public Sub New(ByVal MaxChars As Integer, ByVal InitialValue As String)
            Me.New(MaxChars)
            Value = InitialValue
        End Sub

        Public Property Value As String
            Get
                Return m_Value
            End Get
            Set(ByVal v As String)
                If v Is Nothing Then v = ""
                If v.Length >= m_MaxChars Then
                    m_Value = v.Substring(0, m_MaxChars)
                Else
                    m_Value = v.PadRight(m_MaxChars)
                End If
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return m_Value
        End Function

        Public Shared Widening Operator CType(ByVal s As FixedLengthString) As String
            If s Is Nothing Then Return Nothing
            Return s.m_Value
        End Operator
    End Class

End Namespace
