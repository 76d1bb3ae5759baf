''' <summary>
''' Columns of the batch pick-list of each entry (parameter2 BatchListSetting*): fields, headings,
''' widths, alignments and the column the cursor starts on.
''' </summary>
Partial Class asFrmBatchListSetting
    Private Parts() As String

    Private Sub asFrmBatchListSetting_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cmbEntry.Items.AddRange(New Object() {"Sale", "Transfer Out", "Pack", "Quotation", "Purchase", "Debit Note", "Credit Note"})
        cmbEntry.SelectedIndex = 0
    End Sub

    Private Function SettingName() As String
        Return "BatchListSetting" & Split("Sale,Tout,Pack,Quot,Pur,DBT,CDT", ",")(cmbEntry.SelectedIndex)
    End Function

    Private Sub cmbEntry_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbEntry.SelectedIndexChanged
        Dim All As String = "", Def As String
        If cmbEntry.Text = "Purchase" Then
            ' The purchase list's own default (Module15000).
            Def = "asFld0,asFld1,asFld2,asFld3,asFld4,asFld5,asFld6,asFld7,asFld8,asFld9,asFld10,asFld11" & asSpecSep & "Pno,Packing,Mfg. Date,EXP DATE," & batchName() & ",Quantity,P.Rate,S.Rate,MRP,Scheme,Dis%,NetRate" & asSpecSep &
                  "8,9,8,8.1,13,10,8,8,8,10,10,10" & asSpecSep & "1,1,1,1,1,7,7,7,7,1,7,7" & asSpecSep & "0" & asSpecSep & "1"
        Else
            For Each k In aDictBatch.Keys
                All &= IIf(All = "", "", "~") & "asFld" & Mid(k, 6) & "=" & aDictBatch(k)
            Next
            Def = "" & asSpecSep & "" & asSpecSep & "" & asSpecSep & "" & asSpecSep & "0" & asSpecSep & "1"
        End If
        Parts = asLoadListSetting(dgFields, SettingName(), Def, All)
        If UBound(Parts) < 5 Then ReDim Preserve Parts(5)
        If Parts(4) = "" Then Parts(4) = "0"
        txtStartCol.Text = Val(Parts(5))
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        Parts(5) = Val(txtStartCol.Text)
        asSaveListSetting(dgFields, SettingName(), Parts)
        MsgBox(cmbEntry.Text & " Batch Browser Setting Saved.", MsgBoxStyle.Information, Me.Text)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
