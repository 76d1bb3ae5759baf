''' <summary>
''' Services > Imports > Import (External Data) > Data: runs every import plan (IMPEXDATA) of a
''' chosen data conversion plan (IMPEXDATAPLAN), in plan number order.
''' </summary>
Module Sk_ModDataConversion
    Public Sub SK_ConvertDataToPMS()
        Dim Plans As DataTable = pmsFillDataTable("Select Sno, Sname From IMPEXDATAPLAN Order By Val(Sno)", ADOStrcnn)
        If Plans.Rows.Count = 0 Then
            MsgBox("No Data Conversion Plan Found ???", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim Names As New List(Of String)
        For Each r As DataRow In Plans.Rows
            Names.Add(Replace(r("Sname") & "", ",", " "))
        Next
        Dim Pick As New TextBox
        Sk_SelectionwindowTx(Pick, String.Join(",", Names), "DATA CONVERSION PLAN", Pick)
        Dim i As Integer = Names.IndexOf(Pick.Text)
        If i < 0 Then Exit Sub
        If MsgBox("Convert Data Of Plan " & Pick.Text & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then Exit Sub
        Dim ImpRows As DataTable = pmsFillParamTable("Select Sno From IMPEXDATA Where Planno = ? Order By Sno", Plans.Rows(i)("Sno") & "")
        For Each r As DataRow In ImpRows.Rows
            SK_FrmImportExData.Text1.Text = r("Sno") & ""
            Sk_GetIMPPlanno()
            SK_FrmImportExData.RunImport()
        Next
        SK_FrmImportExData.Close()
        MsgBox("Data Conversion Completed.", MsgBoxStyle.Information)
    End Sub
End Module
