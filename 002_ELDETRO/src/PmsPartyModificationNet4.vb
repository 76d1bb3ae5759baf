Option Strict Off
Option Explicit On

' The account master bulk edit: the parties in a grid, saved back to the party table.
Namespace Global.PmsPartyModificationNet4

    Public Class Main

        ''' <summary>
        ''' Opens the bulk edit of the account master. Mode 2 lists only the COMPANY (Sundry Cre,
        ''' accounttype 2) accounts with their Supplier tick, to separate the suppliers.
        ''' </summary>
        Public Sub jkShowPartyModification(ByVal con As ADODB.Connection, ByVal owner As Object, ByVal mode As Integer)
            Dim frm As Global.PmsConversionNet4.FrmMasterList
            If mode = 2 Then
                frm = New Global.PmsConversionNet4.FrmMasterList(con.ConnectionString, "party", "Separate Supplier From Company",
                        {"pcode", "pname", "address1", "city", "Supplier"}, {"Code", "Name", "Address", "City", "Supplier"}, False)
                frm.FilterColumn = "accounttype"
                frm.FilterValue = 2
            Else
                frm = New Global.PmsConversionNet4.FrmMasterList(con.ConnectionString, "party", "Account Master Edit",
                        {"pcode", "pname", "address1", "city", "accounttype", "phone1", "bstno", "dlno", "creditlimit", "creditdays", "Supplier"},
                        {"Code", "Name", "Address", "City", "A/c Type", "Phone", "GSTIN", "D.L. No.", "Credit Limit", "Credit Days", "Supplier"}, False)
            End If
            Dim parent As Form = TryCast(owner, Form)
            If parent IsNot Nothing AndAlso parent.IsMdiContainer Then
                frm.MdiParent = parent
                frm.Show()
            Else
                frm.ShowDialog()
            End If
        End Sub

    End Class

End Namespace
