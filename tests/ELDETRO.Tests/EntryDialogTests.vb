Imports System.Windows.Forms
Imports ELDETRO

' The side panels and dialogs of the entry screens (issue 9), opened through the screens that use them:
' - Settlement > Transfer Out > New (mnusetttraoutent_Click → Form1101, TransferOutLoad) for a retail (sector 5)
'   company: the patient panel pmsUCPatientDetail shows at Load; Enter walks its boxes and hides it after the
'   last; Accept (Command2 → TransferOutAdd, late bound) saves the hospital, ward, detail and doctor with the
'   transfer.
Public Class EntryDialogTests
    <Fact>
    Public Sub PatientDetailsTypedInTheTransferOutPanelAreSavedWithTheTransfer()
        Dim file = CompanyFile.Create()
        CompanyFile.Open(file)
        pms.fileName = file.Substring(0, file.Length - ".accdb".Length)
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, statecode) Values ('Main Branch', #04/01/" & (Today.Year - 1) & "#, #03/31/" & (Today.Year + 1) & "#, '09')")
        pms.Db.Execute("Insert Into parameter (godown, useexpdate, negativebilling) Values (0, 0, 0)")
        pms.Db.Execute("Delete From party Where pcode = 5")
        pms.Db.Execute("Insert Into party (pcode, pname, city, statecode, debit, credit) Values (5, 'Ram Medicals', 'Agra', '09', 0, 0)")
        pms.Db.Execute("Insert Into taxplan (taxname, percent, orderby, applicablefor) Values ('GST 12', 12, 1, 1)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2, unit) Values (1, 'Alpha Tab', 10, 1, 1)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (1, 1, 'A1', 10, 12, 10, 8)")
        pms.Dbopen()
        pmsLockTOUTEntry_Reg = 0
        pms.Menu1101 = 201
        pms.sectorId = 5
        pms.MDIForm1 = New MDIFormNew
        Dim panelShown As Boolean, panelAfter As Boolean
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim frm As New Form1101
            TransferOutLoad(frm, 0)
            Dim panel = frm.PmsUCPatient1
            panelShown = panel.Visible
            frm.Text5.Text = "1"
            frm.TextParty.Text = "Ram Medicals 5"
            frm.txtCommon(5).Text = "09"
            frm.Combo9.Text = "Credit"
            ' Each box typed and left with Enter; Enter on the last (ward) hides the panel.
            For Each box In {panel.txtPatientName, panel.txtPatientDetail, panel.txtRefBy, panel.txtHospitalName, panel.txtWard}
                box.Text = box.Name.Substring(3)
                Dim key As New KeyEventArgs(Keys.Return)
                box.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {key})
            Next
            panelAfter = panel.Visible
            frm.TextPrd.Text = "Alpha Tab" : frm.TextPrd.AccessibleDescription = "1" : frm.Text13.Text = "A1"
            frm.Text23.Text = "3" : frm.Text8.Text = "8"
            frm.Combo10.Focus() : Application.DoEvents() : frm.Combo10.Text = "GST 12"
            frm.Command1.PerformClick()
            frm.Command2.PerformClick()
            frm.Dispose()
        End Using
        pms.sectorId = 0

        Assert.True(panelShown)
        Assert.False(panelAfter)
        Dim rs = pms.Db.OpenRecordset("Select invno, HName, Ward, Pdetail, refbyname From transferout")
        Assert.False(rs.EOF)
        Assert.Equal("1|HospitalName|Ward|PatientDetail|RefBy", rs.Fields("invno").Value & "|" & rs.Fields("HName").Value & "|" & rs.Fields("Ward").Value & "|" & rs.Fields("Pdetail").Value & "|" & rs.Fields("refbyname").Value)
        rs.Close()
    End Sub
End Class
