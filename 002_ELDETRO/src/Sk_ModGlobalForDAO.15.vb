Option Strict Off
Option Explicit On
Partial Module Sk_ModGlobalForDAO
    ''' <summary>
    ''' Custom company heading of the current layout, written to file 1: each non-blank headline1 to
    ''' headline10 of pms.Mytable900 is a run of "key,column,style,width~" items, as in
    ''' CompanyHeadDosGeneral4HalfCustom. A key is resolved by ParaMeterValue against the document
    ''' MyTempSale (a key it does not know prints as written), cut to the width (DASH lines are
    ''' not cut) and put in the printer style by TextStyle. Returns the lines printed; PageNo and
    ''' Reserved are not used.
    ''' </summary>
    Public Function HeaderDosGeneralCustom(ByVal MyTempSale As ADODB.Recordset, ByVal PageNo As Object, ByVal Reserved As Object) As Integer
        Dim lines As Integer = 0
        For h As Integer = 1 To 10
            Dim head As String = ""
            Try
                head = RTrim(pms.Mytable900.Fields("headline" & h).Value & "")
            Catch ex As Exception
            End Try
            If Trim(head) = "" Then Continue For
            For Each item As String In Split(head, "~")
                Dim f() As String = Split(item, ",")
                If f.Length < 4 Then Continue For
                Dim width As Integer = Val(f(3))
                Dim text As String = Convert.ToString(ParaMeterValue(f(0), width, MyTempSale))
                If UCase(f(0)) <> "DASH" Then text = Mid(text, 1, width)
                Print(1, TAB(Math.Max(1, CInt(Val(f(1))))), TextStyle(text, f(2), width))
            Next
            lines += 1
        Next
        Return lines
    End Function
End Module
