' Builds a recordset of sale invoice numbers sorted by their numeric value, ascending or
' descending per the comboascdsc setting, but only when Mytable5 has records.
Option Strict Off
Option Explicit On

Imports dao = Microsoft.Office.Interop.Access.Dao
Imports VB = Microsoft.VisualBasic
Partial Module Module7
    Public Sub DistributionEditInvComboAdd(ByRef asFrm As Object)
        ' Errors are ignored, so a statement that fails is skipped and the routine carries on.
        On Error Resume Next
        If Mytable5.RecordCount > 0 Then
            Mytable5.MoveFirst()
        Else
            Exit Sub
        End If
        Dim bilserlen As Integer
        If Not IsDBNull(Mytable328.Fields("BillSeriesSize").Value) Then
            bilserlen = Mytable328.Fields("BillSeriesSize").Value
        Else
            ' With size 1, mid starts at the first character and returns the whole invoice number.
            bilserlen = 1
        End If
        Dim Mytable20 As dao.Recordset
        If Mytable328.Fields("comboascdsc").Value = True Then
            ' The numeric sort starts at character BillSeriesSize; with size 3, "AB12" gives "12",
            ' which sorts as 12.
            Mytable20 = Db.OpenRecordset("select invno from sale order by val(mid(invno," & bilserlen.ToString.Trim & ")) asc", dao.RecordsetTypeEnum.dbOpenDynaset)
        Else
            Mytable20 = Db.OpenRecordset("select invno from sale order by val(mid(invno," & bilserlen.ToString.Trim & ")) desc", dao.RecordsetTypeEnum.dbOpenDynaset)
        End If
        If Mytable20.RecordCount > 0 Then Mytable20.MoveFirst()
    End Sub
End Module
