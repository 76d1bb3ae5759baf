Option Strict Off
Option Explicit On
Partial Friend Class PrintSelectSeries

    ''' <summary>
    ''' A random token of letters and digits, between MinLength and MaxLength characters long,
    ''' drawn from the system's cryptographic generator.
    ''' </summary>
    Private Function GetRandomString(ByVal MinLength As Integer, ByVal MaxLength As Integer) As String
        Const chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
        Dim bytes(MaxLength) As Byte
        Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
            rng.GetBytes(bytes)
        End Using
        Dim length As Integer = MinLength + bytes(MaxLength) Mod (MaxLength - MinLength + 1)
        Dim sb As New System.Text.StringBuilder(length)
        For i As Integer = 0 To length - 1
            sb.Append(chars(bytes(i) Mod chars.Length))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Search-as-you-type of the list: the first row whose cell in column Col starts with the
    ''' text in P_Lbl becomes the current row; P_Lbl2 shows the column searched.
    ''' </summary>
    Private Sub SK_ResetgridtextProdSelWnd_Net(ByVal Tgt As DataGridView, ByVal P_Lbl As Label, ByVal Col As Integer, ByVal P_Lbl2 As Label, ByVal Source As Object)
        On Error Resume Next
        Dim tx As String = Trim(P_Lbl.Text)
        If tx = "" Or Col < 0 Or Col >= Tgt.Columns.Count Then Exit Sub
        P_Lbl2.Text = Tgt.Columns(Col).HeaderText
        For Each r As DataGridViewRow In Tgt.Rows
            If Convert.ToString(r.Cells(Col).Value).Trim.StartsWith(tx, StringComparison.OrdinalIgnoreCase) Then
                Tgt.CurrentCell = r.Cells(Col)
                Exit Sub
            End If
        Next
    End Sub
End Class
