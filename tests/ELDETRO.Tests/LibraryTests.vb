Imports System.Reflection
Imports System.Windows.Forms
Imports ELDETRO

' The maker's missing libraries as the program calls them: DateFormatDll.KeyF on the entry fields of Master > Product
' Group (SK_frmGroupmaster.Text2_KeyPress); PmsUserRightsNet4.Sk_GetMenuRight from the menu handler (mnugrp_Click)
' with the rights the screen's keys then obey (JK_RightsKeyValidate); the licence stand-in PmsGuidSourceNet4 on the
' start's registration path (asMdlXML.asGetRegistrationNo, MDIFormNew.pmsValidationOfLicense).
Public Class LibraryTests
    Private Shared Sub Press(box As Control, key As Char, Optional e As KeyPressEventArgs = Nothing)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {If(e, New KeyPressEventArgs(key))})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub EnterOnAnEntryFieldMovesToTheNextFieldAndALetterStays()
        CompanyFile.Open(CompanyFile.Create())
        ' The screen shows itself in pms.MDIForm1 (the real main window would run the whole start when shown).
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Using frm As New SK_frmGroupmaster
            frm.Show()
            Application.DoEvents()
            frm.Text2.Focus()
            Application.DoEvents()
            Dim letter As New KeyPressEventArgs("a"c)
            Press(frm.Text2, "a"c, letter)
            Assert.Equal("A"c, letter.KeyChar)
            Assert.False(letter.Handled)
            Assert.True(frm.Text2.Focused)

            Press(frm.Text2, ChrW(13))
            Assert.True(frm.Check3.Focused)
        End Using
        pms.MDIForm1.Dispose()
        pms.MDIForm1 = Nothing
    End Sub

    <Fact>
    Public Sub AGroupBarredFromEntryLosesInsertOnTheScreenItsMenuOpens()
        CompanyFile.Open(CompanyFile.Create())
        pms.G_Con.Execute("Insert Into operator (sno, username, [group], ViewRecords, Lastmodify) Values (2, 'Clerk', 3, -1, 0)")
        pms.G_Con.Execute("Insert Into operator (sno, username, [group], ViewRecords, Lastmodify) Values (3, 'Owner', 4, -1, 0)")
        pms.G_Con.Execute("Insert Into operatorgroupright (sno, formname, rights) Values (3, 'MDIFormNew', 'MDIFormNew\Master Creatio&N\Product &Group\Entry')")
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Dim keys As New List(Of Object)
        For Each op In {"Clerk", "Owner"}
            LoginOperator = op
            Dim mdi As New MDIFormNew
            mdi.mnugrp.PerformClick()
            Dim frm = mdi.MdiChildren.OfType(Of SK_frmGroupmaster)().Single()
            keys.Add(JK_RightsKeyValidate(frm, Windows.Forms.Keys.Insert))
            keys.Add(JK_RightsKeyValidate(frm, Windows.Forms.Keys.PageUp))
            frm.Close()
        Next
        pms.MDIForm1.Dispose()
        pms.MDIForm1 = Nothing
        Assert.Equal(New Object() {0, Windows.Forms.Keys.PageUp, Windows.Forms.Keys.Insert, Windows.Forms.Keys.PageUp}, keys.ToArray())
    End Sub

    <Fact>
    Public Sub NoRegistrationIsReportedAndAHeldNumberIsNotVerifiedSoEntryLocks()
        CompanyFile.Open(CompanyFile.Create())
        pms.G_Con.Execute("Insert Into company (name) Values ('Main Branch')")
        JK_ModUserRightGlobalfunction.pmslic = Nothing
        asMdlXML.RegistrationNo = "PMS-0001"
        asMdlXML.asGetRegistrationNo()
        Assert.Equal("", asMdlXML.RegistrationNo)

        ' A site that still holds a number (a copied setup): no valid-until date, the online check refuses it.
        asMdlXML.RegistrationNo = "PMS-0001"
        pmsLockSALEEntry_Reg = 0
        pmsLicenseExpired = False
        Using answers As New ModalAnswers()
            GetType(MDIFormNew).GetMethod("pmsValidationOfLicense", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New MDIFormNew, Nothing)
        End Using
        asMdlXML.RegistrationNo = ""
        Assert.True(pmsLicenseExpired)
        Assert.Equal(1S, pmsLockSALEEntry_Reg)
    End Sub
End Class
