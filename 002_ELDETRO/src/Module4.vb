Option Strict Off
Option Explicit On
Module Module4

    ''' <summary>
    ''' Turns a stacked discount such as "10+5" into one percentage. Each term applies to what the
    ''' earlier ones left, so "10+5" gives 100 - 85.5 = 14.5, not 15. Text without "+" gives its own
    ''' value, and a term Val cannot read counts as 0.
    ''' </summary>
    Public Function MultiDisc(ByVal discString As String) As Double
        Dim remaining As Double = 100
        For Each term As String In Convert.ToString(discString).Split("+"c)
            remaining = remaining - (remaining * Val(term) / 100)
        Next
        Return Math.Round(100 - remaining, 4)
    End Function
End Module
