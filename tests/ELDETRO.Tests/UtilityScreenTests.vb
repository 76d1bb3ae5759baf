Imports System.Windows.Forms
Imports ELDETRO

' Utility and service screens (shared/JOBS.md §2 H, I): opened as their menu handler opens them, filled, and their own
' button pressed; then the company file (and the setting the program runs on) read back.
'   Utility > Add On Settings > Screen Saver Setting (frmScreenSaverSetting, Command1 → AcceptScreenSaverSetting)
'   Services > Change Tax Plan (mnuservicechangetaxplan_Click: Menu_Renamed -3333, UtilityComboAddTaxPlan → form Utility,
'     Button2 → ChangeTaxPlan)
'   Services > Imports > Import (External Data) > Plan (SK_FrmImportExData, cmdAdd → SK_FillIMPPlandetail,
'     Command5 → Sk_AcceptIMPPlanno, the number read back by Sk_GetIMPPlanno)
'   Utility > Calculator (FrmCalc: its keys)
Public Class UtilityScreenTests
    Private Shared Sub OpenCompany()
        CompanyFile.Open(CompanyFile.Create())
        pms.Dbopen(0)
        pms.LoginOperator = "Administrator"
    End Sub

    Private Shared Function Row(sql As String) As String
        Dim rs = pms.Db.OpenRecordset(sql)
        If rs.EOF Then Return "(none)"
        Dim values As New List(Of String)
        For i = 0 To rs.Fields.Count - 1
            values.Add(If(IsDBNull(rs.Fields(i).Value), "", CStr(rs.Fields(i).Value)))
        Next
        Return String.Join("|", values)
    End Function

    <Fact>
    Public Sub ScreenSaverSettingIsStoredAndSetsTheIdleWait()
        OpenCompany()
        Dim frm = Global.ELDETRO.My.MyProject.Forms.frmScreenSaverSetting
        Try
            Using answers As New ModalAnswers()
                frm.Show()
                frm.optON.Checked = True
                frm.txtMin1.Value = 5
                frm.Command1.PerformClick()
                Assert.Equal({"Screen Saver Setting!!!: Setting Saved!"}, answers.Seen)
            End Using

            Assert.Equal("5|True", Row("Select WaitTime, isActive From sSaverSetting").Replace("-1", "True"))
            Assert.Equal(300, modScreenSaver.WaitTime)
            Assert.True(modScreenSaver.isON)
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub ChangeTaxPlanMovesOnlyTheProductsOfTheOldPlan()
        OpenCompany()
        pms.Db.Execute("Insert Into taxplan (taxname, orderby) Values ('GST 5%', 1)")
        pms.Db.Execute("Insert Into taxplan (taxname, orderby) Values ('GST 12%', 1)")
        pms.Db.Execute("Insert Into product (pno, pname, saletax) Values (1, 'Paracetamol', 'GST 5%')")
        pms.Db.Execute("Insert Into product (pno, pname, saletax) Values (2, 'Insulin', 'GST 0%')")
        Dim frm = Global.ELDETRO.My.MyProject.Forms.Utility
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                pms.Menu_Renamed = -3333
                UtilityComboAddTaxPlan()
                Assert.Equal("Change Tax Plan", frm.Text)
                frm.Combo3.Text = "GST 5%"
                frm.Combo4.Text = "GST 12%"
                frm.Combo5.Text = "SALE"
                frm.Button2.PerformClick()
                Assert.Contains(answers.Seen, Function(s) s.EndsWith("No. Of Records Changed : 1"))
            End Using

            Assert.Equal("GST 12%", Row("Select saletax From product Where pno = 1"))
            Assert.Equal("GST 0%", Row("Select saletax From product Where pno = 2"))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
            For Each bak In Directory.GetFiles(Path.GetDirectoryName(pms.Db.Name), Path.GetFileNameWithoutExtension(pms.Db.Name) & "_TaxChange_*.bak")
                File.Delete(bak)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ImportPlanIsSavedWithItsColumnsAndOpensAgain()
        OpenCompany()
        Dim frm = Global.ELDETRO.My.MyProject.Forms.SK_FrmImportExData
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                frm.Show()
                frm.Text1.Text = "1"
                frm.Text11.Text = "Old customers"
                frm.Text10.Text = "MS-ACCESS"
                frm.Text2.Text = "/data/old.accdb"
                frm.Text5.Text = "customer"
                frm.Text6.Text = "party"
                For Each line In {"pname|custname", "city|town"}
                    frm.Text3.Text = line.Split("|"c)(0)
                    frm.Text4.Text = "DIRECT"
                    frm.Text7.Text = line.Split("|"c)(1)
                    frm.cmdAdd.PerformClick()
                Next
                frm.Command5.PerformClick()
            End Using

            Assert.Equal("Old customers|MS-ACCESS|/data/old.accdb|customer|party", Row("Select Sname, ExdataType, ImportFrom, ExtTable, ImportTo From IMPEXDATA Where Sno = 1"))
            Dim rs = pms.Db.OpenRecordset("Select TargetCol, SourceCol From IMPEXDATADETAIL Where Sno = 1 Order By TargetCol")
            Dim lines As New List(Of String)
            Do Until rs.EOF
                lines.Add(rs.Fields(0).Value & "|" & rs.Fields(1).Value)
                rs.MoveNext()
            Loop
            Assert.Equal({"city|town", "pname|custname"}, lines)

            frm.Text11.Text = ""
            frm.Text1.Text = "1"
            Sk_GetIMPPlanno()
            Assert.Equal("Old customers|party|3", frm.Text11.Text & "|" & frm.Text6.Text & "|" & frm.MSHFlexGrid1.Rows)
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub CalculatorWorksThroughItsKeys()
        Dim frm = Global.ELDETRO.My.MyProject.Forms.FrmCalc
        Try
            frm.Show()
            Dim keys = frm.Controls.OfType(Of Button)().ToDictionary(Function(b) CStr(b.Tag))
            For Each k In {"1", "2", ".", "5", "+", "3", "0", "*", "2", "="}
                keys(k).PerformClick()
            Next
            Assert.Equal("85", frm.txtDisplay.Text)
        Finally
            frm.Close()
        End Try
    End Sub
End Class
