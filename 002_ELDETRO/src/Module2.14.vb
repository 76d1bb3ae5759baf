' Shows a modal date-range dialog, then fills the shared report dates pms.cdt1 and pms.cdt2 from
' its two masked boxes. A blank or invalid box falls back to the company's yearfrom or yearto
' value. Returns 5 when the form signals it was closed, otherwise 0.
Imports System.Web.Script.Serialization
Imports ADODB
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.IO.Compression

Partial Module Module2
    Public Function Get_Dialog(Optional ByVal YearFromCheck As Integer = 0, Optional ByVal YearToCheck As Integer = 0, Optional ByVal YearOp As Integer = 0, Optional ByVal CheckFinYear As Integer = 0, Optional ByVal MemoryId As String = "report.date-range", Optional ByVal OpeningPath As String = "") As Integer
        ' Any runtime error, such as a failed date conversion, is skipped and execution continues
        ' at the next line.
        On Error Resume Next

        Get_Dialog = 0
        Dim obj_Frm As New SK_FrmDateDialog
        obj_Frm.CheckFinYearjk = CheckFinYear
        ' Memory setup runs before ShowDialog so it is in place when the modal form opens.
        PmsMemoryIntegration.PrepareDateDialog(obj_Frm, MemoryId, OpeningPath)
        obj_Frm.ShowDialog()
        Dim obj_Rs As New ADODB.Recordset
        ' The year bounds are read before the close check, so both dates are set even when 5 is
        ' returned.
        obj_Rs.Open("Select yearfrom, yearto From Company", pms.G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
        If IsDate(obj_Frm.MaskedTextBox1.Text) Then
            ' A mask showing only its separators counts as blank.
            If (obj_Frm.MaskedTextBox1.Text.Trim = "/  /") Then
                pms.cdt1 = CDate(Format(obj_Rs.Fields("YearFrom").Value, "dd/MM/yyyy"))
            Else
                pms.cdt1 = CDate(obj_Frm.MaskedTextBox1.Text)
            End If
        Else
            pms.cdt1 = CDate(Format(obj_Rs.Fields("YearFrom").Value, "dd/MM/yyyy"))
        End If
        If IsDate(obj_Frm.MaskedTextBox2.Text) Then
            If (obj_Frm.MaskedTextBox2.Text.Trim = "/  /") Then
                pms.cdt2 = CDate(Format(obj_Rs.Fields("YearTo").Value, "dd/MM/yyyy"))
            Else
                pms.cdt2 = CDate(obj_Frm.MaskedTextBox2.Text)
            End If
        Else
            pms.cdt2 = CDate(Format(obj_Rs.Fields("YearTo").Value, "dd/MM/yyyy"))
        End If
        obj_Rs.Close()
        If obj_Frm.JK_Close Then
            obj_Frm.Close()
            Return 5
        End If
        If obj_Frm.AccessibleDescription Is Nothing = False Then
            If obj_Frm.AccessibleDescription = "1" Then
                Return 5
            End If
        End If
        obj_Frm.Dispose()
        obj_Frm = Nothing
        Return Get_Dialog

    End Function

End Module
