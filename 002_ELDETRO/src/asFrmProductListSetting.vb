''' <summary>
''' Columns of the product pick-list of each entry (parameter2 &lt;ENTRY&gt;PRODSETTING, read by
''' pmsEssGbNet): fields, headings, widths, alignments, the order and the cursor column.
''' </summary>
Partial Class asFrmProductListSetting
    Private Parts() As String
    ' Field keys and the order names the browser knows (pmsEssGbNet).
    Private Const AllFields As String = "asFld0=NO~asFld1=PRODUCT NAME~asFld2=PNO~asFld3=PACKING~asFld4=COMPANY~asFld5=GROUP~asFld6=P.TAX~asFld7=S.TAX~asFld8=CASES~asFld9=MFG~asFld10=UNIT~asFld11=DPACK~asFld12=RACK~asFld13=TIN TAX~asFld14=TOUT TAX~asFld15=HSN"

    Private Sub asFrmProductListSetting_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cmbSort.Items.AddRange(New Object() {"NO", "PRODUCT NAME", "PNO", "PACKING", "COMPANY", "GROUP", "P.TAX", "S.TAX", "CASES"})
        cmbEntry.Items.AddRange(New Object() {"SALE", "PACK", "QUOTATION", "PUR", "PURCHALLAN", "SHORTAGE", "TIN"})
        cmbEntry.SelectedIndex = 0
    End Sub

    Private Sub cmbEntry_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbEntry.SelectedIndexChanged
        Dim Def As String = "asFld0,asFld1,asFld3,asFld4" & asSpecSep & "NO,PRODUCT NAME,PACKING,COMPANY" & asSpecSep & "6,30,10,20" & asSpecSep & "1,1,1,1" & asSpecSep & "PRODUCT NAME" & asSpecSep & "1"
        Parts = asLoadListSetting(dgFields, cmbEntry.Text & "PRODSETTING", Def, AllFields)
        If UBound(Parts) < 5 Then ReDim Preserve Parts(5)
        cmbSort.Text = IIf(Parts(4) = "", "PRODUCT NAME", Parts(4))
        txtStartCol.Text = Val(Parts(5))
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        Parts(4) = cmbSort.Text
        Parts(5) = Val(txtStartCol.Text)
        asSaveListSetting(dgFields, cmbEntry.Text & "PRODSETTING", Parts)
        MsgBox(cmbEntry.Text & " Product Browser Setting Saved.", MsgBoxStyle.Information, Me.Text)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
