' Sets a form's cash/credit text box from the stored default and blanks every cell of the form's
' flex grid, both through late-bound calls on the passed form with runtime errors ignored.
Imports ADODB

Partial Module Module777


    Sub P_ComboAddDistributionQ(ByVal Form33 As Object)
        On Error Resume Next
        Dim rs As New ADODB.Recordset
        Dim strsql As String = String.Empty

        strsql = "select * from parameter"
        rs.Open(strsql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        ' Only the first row of the parameter table is read; a true flag gives "Cash", otherwise
        ' "Credit".
        If rs.Fields("defaultcashcredit").Value = True Then
            Form33.Text38.Text = "Cash"
        Else
            Form33.Text38.Text = "Credit"
        End If
        rs.Close()
        If rs IsNot Nothing Then rs.Close()
        rs = Nothing
    End Sub


    Public Sub GridClearDistQ(ByVal Form33 As Object)
        On Error Resume Next
        Dim j As Integer
        Dim i As Integer

      ' Row and column 0 are included, so header cells are blanked too.
      For i = 0 To Form33.MSHFlexGrid1.Rows - 1
           For j = 0 To Form33.MSHFlexGrid1.Cols - 1
              Form33.MSHFlexGrid1.set_TextMatrix(i, j, "")
           Next j
        Next i
        j = 0
        i = 0
    End Sub

End Module
