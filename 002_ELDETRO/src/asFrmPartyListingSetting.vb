''' <summary>
''' Columns of the party pick-list of each entry (parameter2 PartyColumnSetting*): the party
''' fields (as select items), captions, widths, alignments and the order.
''' </summary>
Partial Class asFrmPartyListingSetting
    Private Parts() As String
    ' The party list's own columns (Form3's default party list).
    Private Const AllFields As String = "Party.pcode AS Pcode=Pcode~Party.pname AS Party=Party~Party.city AS City=City~Party.dlno AS dlno=dlno~Party.address1 AS Ad1=Ad1~Party.address2 AS Ad2=Ad2~District.districtname AS Dist=Dist~PARTY.[STATE] AS State=State~Party.pincode AS Pin=Pin~Party.bstno AS Bstno=Bstno~Party.cstno AS Cstno=Cstno~Party.prefby AS prefby=prefby~Party.phone1 AS Ph1=Ph1~Party.phone2 AS Ph2=Ph2~Party.phone3 AS Ph3=Ph3~Party.faxno AS fax=fax~Party.email AS Email=Email~groupaccount.groupname AS Acc=Acc~Party.contactperson AS Cperson=Cperson"

    Private Sub asFrmPartyListingSetting_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cmbSort.Items.AddRange(New Object() {"party.pname", "party.city", "party.pcode"})
        cmbEntry.Items.AddRange(New Object() {"Sale", "Transfer Out", "Debit Note", "Money Receipt", "Journal", "Voucher"})
        cmbEntry.SelectedIndex = 0
    End Sub

    Private Function SettingName() As String
        Return "PartyColumnSetting" & Split(",TOUT,DEBIT,MONEY,JOURNAL,VOUCHER", ",")(cmbEntry.SelectedIndex)
    End Function

    Private Sub cmbEntry_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbEntry.SelectedIndexChanged
        Dim Def As String = "Party.pcode AS Pcode,Party.pname AS Party,Party.city AS City" & asSpecSep & "Pcode,Party,City" & asSpecSep & "6,30,15" & asSpecSep & "1,1,1" & asSpecSep & "party.pname"
        Parts = asLoadListSetting(dgFields, SettingName(), Def, AllFields)
        If UBound(Parts) < 4 Then ReDim Preserve Parts(4)
        cmbSort.Text = IIf(Parts(4) = "", "party.pname", Parts(4))
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        Parts(4) = cmbSort.Text
        asSaveListSetting(dgFields, SettingName(), Parts)
        MsgBox(cmbEntry.Text & " Account Browser Setting Saved.", MsgBoxStyle.Information, Me.Text)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
