' Handles keyboard and mouse entry for four editable grids on the form: tax plans by product or
' group, companies, extra adjustments per party, and party-wise product rates. Each entry uses a
' name text box paired with a number box that holds its code. Pressing Enter validates the name,
' opens a selection list when needed, rejects duplicates, and then writes the values into a new
' grid row or back into the row whose index is stored in a txtcindexparticular box.
' Double-clicking a row, or pressing Enter on it, copies its cells into the boxes, records that
' row's index, and blanks the row so that the next Enter overwrites it. Every handler uses On
' Error Resume Next, so a failing statement is skipped and execution carries on with the next one.
Option Strict Off
Option Explicit On

Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports DateFormatDll

Partial Friend Class Form16
    Inherits System.Windows.Forms.Form

#Region "KEYPRESS"
    ''' <summary>
    ''' Enter completes one tax plan row. It makes sure a tax plan is chosen and rejects a group or
    ''' product already in the grid. It requires exactly one of group or product, then writes the
    ''' six columns into a new row or into the row being edited.
    ''' </summary>
    Private Sub TxtTaxPlan_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTaxPlan.KeyPress
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        If Asc(e.KeyChar) = 13 Then
            ' VB's Or does not short-circuit, so the validation call runs even when the box is
            ' empty. The list opens when the box is blank or validation returns False, and
            ' validation runs again after the list closes so that the tax number box matches the
            ' chosen name.
            If TxtTaxPlan.Text.Trim = "" Or SK_Strvalidate(TxtTaxPlan, Texttaxno, "applicablefor", "taxname", "taxplan", G_Con, "") = False Then
                SqlStr = "Select taxname As B From taxplan where applicablefor=1 Order By taxname"
                Sk_Selectionwindow(TxtTaxPlan, SqlStr, "TAX NAME LIST", G_Con, TxtAccount, 0)
                SK_Strvalidate(TxtTaxPlan, Texttaxno, "applicablefor", "taxname", "taxplan", G_Con, "")
            End If
            ' This check comes after the lookup, so no row is written when the user leaves the
            ' list without choosing anything.
            If TxtTaxPlan.Text = "" Then
                MsgBox("Please Select Tax From List", MsgBoxStyle.Information)
                TxtTaxPlan.Focus()
                Exit Sub
            End If
            If TxtGroup.Text.Trim <> "" Then
                ' Column 0 holds group names and column 2 holds product names. A row loaded for
                ' editing has already been blanked, so entering its own name again is not counted
                ' as a duplicate.
                Dim tpFlag As Boolean = Rk_Duplicate_Product_INGrid(DgProductWiseTaxPlan, TxtGroup.Text, 0)
                If tpFlag = True Then
                    MsgBox("Duplicate Group Not Allowed", MsgBoxStyle.Information)
                    TxtGroup.Focus()
                    Exit Sub
                End If
            End If
            If TxtProduct.Text.Trim <> "" Then
                Dim tpFlag As Boolean = Rk_Duplicate_Product_INGrid(DgProductWiseTaxPlan, TxtProduct.Text, 2)
                If tpFlag = True Then
                    MsgBox("Duplicate Product Not Allowed", MsgBoxStyle.Information)
                    TxtProduct.Focus()
                    Exit Sub
                End If
            End If
            ' A row applies to either a group or a product. These two branches reject the cases
            ' where both are filled and where both are empty.
            If TxtGroup.Text.Trim <> "" And TxtProduct.Text.Trim <> "" Then
                MsgBox("Group And Product Both Can't Selected !!", MsgBoxStyle.Information)
                TxtGroup.Focus()
                Exit Sub
            ElseIf TxtGroup.Text.Trim = "" And TxtProduct.Text.Trim = "" Then
                MsgBox("Only One Blank Product Allowed", MsgBoxStyle.Information)
                TxtProduct.Focus()
                Exit Sub
            End If
            Dim k As Integer
            ' rKPRODUCTWiseTaxPlanAddUp puts the index of the row being edited into
            ' txtcindexparticulark. An empty or negative value means a new row is appended. For
            ' example, after row 3 is loaded the box holds "3", and the values go back into row 3.
            If txtcindexparticulark.Text.Trim = "" Then
                k = DgProductWiseTaxPlan.Rows.Add()
            Else
                If Val(txtcindexparticulark.Text) <= -1 Then
                    k = DgProductWiseTaxPlan.Rows.Add()
                Else
                    k = Val(txtcindexparticulark.Text)
                End If
            End If
            ' Columns are: 0 group name, 1 group number, 2 product name, 3 product number, 4 tax
            ' plan name, 5 tax plan number. The number boxes pass through Val, so a blank one is
            ' stored as 0.
            DgProductWiseTaxPlan.Item(0, k).Value = TxtGroup.Text.Trim
            DgProductWiseTaxPlan.Item(1, k).Value = Val(Textgpno.Text)
            DgProductWiseTaxPlan.Item(2, k).Value = TxtProduct.Text.Trim
            DgProductWiseTaxPlan.Item(3, k).Value = Val(Textproductno.Text)
            DgProductWiseTaxPlan.Item(4, k).Value = TxtTaxPlan.Text.Trim
            DgProductWiseTaxPlan.Item(5, k).Value = Val(Texttaxno.Text)
            ' Clearing the index box puts the next Enter back in append mode. Focus then returns
            ' to the group box for the next row.
            txtcindexparticulark.Text = ""
            TxtGroup.Text = ""
            Textgpno.Text = ""
            TxtProduct.Text = ""
            Textproductno.Text = ""
            TxtTaxPlan.Text = ""
            Texttaxno.Text = ""
            TxtGroup.Focus()
        End If
    End Sub
#End Region
#Region "DOUBLE CLICK"
    ''' <summary>
    ''' A double-click always opens the tax plan list, whatever the box holds, and then validates
    ''' again to fill the tax number.
    ''' </summary>
    Private Sub TxtTaxPlan_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTaxPlan.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        SqlStr = "Select taxname As B From taxplan where applicablefor=1 Order By taxname"
        Sk_Selectionwindow(TxtTaxPlan, SqlStr, "TAX NAME LIST", G_Con, TxtAccount, 0)
        SK_Strvalidate(TxtTaxPlan, Texttaxno, "applicablefor", "taxname", "taxplan", G_Con, "")
    End Sub
#End Region
#Region "TEXTCHANGED"
    ''' <summary>
    ''' Keeps the account number at 0 while no account is named. Command15 gets a tab stop only
    ''' while the account box is empty.
    ''' </summary>
    Private Sub TxtAccount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAccount.TextChanged
        On Error Resume Next
        If TxtAccount.Text.Trim = "" Then
            TxtAccountno.Text = 0
        End If
        If TxtAccount.Text.Trim = "" Then
            Command15.TabStop = True
        Else
            Command15.TabStop = False
        End If
    End Sub
#End Region
#Region "KEYDOWN"
    ''' <summary>
    ''' Shows the party picker for parties with status 'Continue' whose account type is neither 1
    ''' nor 2, and copies the chosen code and name into the account boxes. The tp argument is not
    ''' read.
    ''' </summary>
    Private Sub asLoadExtraAdjDetailForPartyMaster(ByVal tp As Integer)
        On Error Resume Next
        Dim sqlstr As String = String.Empty
        Dim FnshAcc As String = String.Empty
        Dim DTCPO As New DataTable
        ' The District right outer join wraps the Party/groupaccount left join, so parties with no
        ' district or no group still appear, with blanks in those columns.
        sqlstr = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist," & _
            "Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin," & _
            "Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 ," & _
            " Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , " & _
            "Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join " & _
            "groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where (accounttype <> 1 and accounttype <> 2 ) and  status ='Continue' Order By Party.Pname"
        DTCPO = pmsFillDataTable(sqlstr, ADOStrcnn)
        ' Nineteen headers, alignments and widths, one for each selected column in the same order
        ' as the SELECT. Keep all three lists in step with the query. KbBindDataGrid is passed
        ' ColWidth and ColAlign next.
        KbSetColWidthAndColAlign("Party", "CODE,NAME,CITY,DISTRICT,DL.NO.,ADD1.,ADD2.,STATE,PIN CODE,BST NO.,CST NO.,PREF.By,PHONE1,PHONE2,PHONE3,FAX NO.,E-MAIL,GROUP NAME,CONTACT PERSON", "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1", "1000,2500,1500,1500,1500,1500,1500,1500,1500,1500,1500,1500,1500,1500,1500,1500,1500,1500,1500")
        Dim FrmGrid As New KbFrmCommonDataGrid
        FnshAcc = KbBindDataGrid(TxtAccount, FrmGrid, DTCPO, 1, 0, "PARTY SELECTION WINDOW", G_con1, Txtdisc, ColWidth, ColAlign, "", "MS Sans Serif;10;0;0;0;1", "0,1", sqlstr, "", "PARTY", False)
        FrmGrid.Close()
        FrmGrid.Dispose()
        ' The picker result is split on "|PMS|". The first part becomes the account number and the
        ' second part the account name. An empty result leaves both boxes unchanged.
        If FnshAcc <> "" Then
            Dim Strarray() As String
            Strarray = Split(FnshAcc, "|PMS|")
            If Strarray.Length > 0 Then
                TxtAccount.Text = Strarray(1)
                TxtAccountno.Text = Strarray(0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keyb(e) runs first for every key. Enter opens the party picker. Escape and PageDown move to
    ''' the operator box, and PageUp moves back to the company box. F9 without Shift, or Ctrl+A,
    ''' jumps to the first cell of the adjustment grid.
    ''' </summary>
    Private Sub TxtAccount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAccount.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = Keys.Enter Then
            asLoadExtraAdjDetailForPartyMaster(0)
        End If
        If e.KeyCode = Keys.Escape Then
            TxtOperatorName.Focus()
        End If
        If e.KeyCode = Keys.PageDown Then
            TxtOperatorName.Focus()
        End If
        If e.KeyCode = Keys.PageUp Then
            TxtCompanyForporduct.Focus()
        End If
        If (e.Shift = False And e.KeyCode = Keys.F9) Or (e.Control = True And e.KeyCode = Keys.A) Then
            DgExtraAdjDetail.Focus()
            DgExtraAdjDetail.Rows(0).Cells(0).Selected = True
        End If
    End Sub
#End Region
#Region "DOUBLE CLICK"
    Private Sub TxtAccount_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAccount.DoubleClick
        On Error Resume Next
        asLoadExtraAdjDetailForPartyMaster(0)
    End Sub
#End Region
#Region "TEXT CHANGED"
    ''' <summary>
    ''' Resets the company code box to 0 whenever the company name is cleared.
    ''' </summary>
    Private Sub TxtCompanyForporduct_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCompanyForporduct.TextChanged
        On Error Resume Next
        If TxtCompanyForporduct.Text.Trim = "" Then
            TxtCompanyForProductNo.Text = 0
        End If
    End Sub
#End Region
#Region "KEYPRESS"
    ''' <summary>
    ''' Enter either runs the lookup or commits the rows, never both. While the box is blank or
    ''' fails multi-validation, the list opens and validation runs again. Once validation passes,
    ''' the next Enter adds each listed company as a row.
    ''' </summary>
    Private Sub TxtCompanyForporduct_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCompanyForporduct.KeyPress
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        If Asc(e.KeyChar) = 13 Then
            If TxtCompanyForporduct.Text.Trim = "" Or SK_MultiStrvalidate(TxtCompanyForporduct, TxtCompanyForProductNo, "Pcode", "Pname", "Party", G_Con) = False Then
                ' Lists companies with account type 2. Distinct returns each name once, even
                ' though the join to product gives one row per product.
                SqlStr = "Select Distinct Party.Pname As B From Party left join product on party.pcode=product.company where accounttype=2  Order By Party.pname"
                Sk_MultiSelectionwindow(TxtCompanyForporduct, SqlStr, "COMPANY NAME", G_Con, TxtCompanyForporduct, Nothing)
                SK_MultiStrvalidate(TxtCompanyForporduct, TxtCompanyForProductNo, "Pcode", "Pname", "Party", G_Con)
            Else
                If TxtCompanyForporduct.Text.Trim = "" Then
                    MsgBox("Please Select Company List.", MsgBoxStyle.Information)
                    TxtCompanyForporduct.Focus()
                    Exit Sub
                End If
                If TxtCompanyForporduct.Text.Trim <> "" Then
                    ' The whole text of the box, which may list several companies separated by
                    ' commas, is compared with the values in column 0.
                    Dim tpFlag As Boolean = Rk_Duplicate_Product_INGrid(DgCompanyForProduct, TxtCompanyForporduct.Text, 0)
                    If tpFlag = True Then
                        MsgBox("Duplicate Company Name Not Allowed", MsgBoxStyle.Information)
                        TxtCompanyForporduct.Focus()
                        Exit Sub
                    End If
                End If
                Dim RowIndex As Integer
                ' Codes and names are split on commas and paired by position. For example, names
                ' "A,B" with codes "10,20" give rows (A,10) and (B,20). The loop counts codes, so
                ' every code needs a name at the same position.
                Dim meakarr As String() = Split(TxtCompanyForProductNo.Text.Trim, ",")
                Dim nameSplit As String() = Split(TxtCompanyForporduct.Text.Trim, ",")
                For j As Integer = 0 To meakarr.Length - 1
                    ' In append mode each pass adds a row and writes to the last index. When
                    ' txtcindexparticularP holds a non-negative index, every pass writes to that
                    ' same row.
                    If txtcindexparticularP.Text.Trim = "" Then
                        DgCompanyForProduct.Rows.Add()
                        RowIndex = DgCompanyForProduct.Rows.Count - 1
                    Else
                        If Val(txtcindexparticularP.Text) <= -1 Then
                            DgCompanyForProduct.Rows.Add()
                            RowIndex = DgCompanyForProduct.Rows.Count - 1
                        Else
                            RowIndex = Val(txtcindexparticularP.Text)
                        End If
                    End If
                    DgCompanyForProduct.Item(0, RowIndex).Value = nameSplit(j)
                    DgCompanyForProduct.Item(1, RowIndex).Value = meakarr(j)
                Next
                txtcindexparticularP.Text = ""
                TxtCompanyForporduct.Text = ""
                TxtCompanyForProductNo.Text = ""
                TxtCompanyForporduct.Focus()
            End If

        End If
    End Sub
#End Region
#Region "DOUBLE CLICK"
    ''' <summary>
    ''' A double-click always opens the multi-select company list and then validates the chosen
    ''' names to fill their codes.
    ''' </summary>
    Private Sub TxtCompanyForporduct_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCompanyForporduct.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        SqlStr = "Select Distinct Party.Pname As B From Party left join product on party.pcode=product.company where accounttype=2  Order By Party.pname"
        Sk_MultiSelectionwindow(TxtCompanyForporduct, SqlStr, "COMPANY NAME", G_Con, TxtCompanyForporduct, Nothing)
        SK_MultiStrvalidate(TxtCompanyForporduct, TxtCompanyForProductNo, "Pcode", "Pname", "Party", G_Con)
    End Sub
#End Region
#Region "TEXTCHANGED"
    ''' <summary>
    ''' Resets the operator number to 0 whenever the operator name is cleared.
    ''' </summary>
    Private Sub TxtOperatorName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOperatorName.TextChanged
        On Error Resume Next
        If TxtOperatorName.Text.Trim = "" Then
            TxtOperatorNo.Text = 0
        End If
    End Sub
#End Region
#Region "KEYPRESS"
    Private Sub TxtOperatorName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOperatorName.KeyPress
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        If Asc(e.KeyChar) = 13 Then
            If TxtOperatorName.Text.Trim = "" Or SK_Strvalidate(TxtOperatorName, TxtOperatorNo, "Sno", "username", "Operator", G_Con, "") = False Then
                ' Programmer and Administrator accounts are left out of the operator list.
                SqlStr = "Select username As B From operator Where UserName Not in('Programmer','Administrator') Order By username"
                Sk_Selectionwindow(TxtOperatorName, SqlStr, "OPERATOR NAME LIST", G_Con, TxtCreditLimit, 0)
                SK_Strvalidate(TxtOperatorName, TxtOperatorNo, "Sno", "username", "Operator", G_Con, "")
            Else
                ' Once the name validates, Enter is handed to KeyF instead of opening the list.
                KeyF(e)
            End If
        End If
    End Sub
#End Region
#Region "DOUBLE CLICK"
    Private Sub TxtOperatorName_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOperatorName.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        SqlStr = "Select username As B From operator Where UserName Not in('Programmer','Administrator') Order By username"
        Sk_Selectionwindow(TxtOperatorName, SqlStr, "OPERATOR NAME LIST", G_Con, TxtCreditLimit, 0)
        SK_Strvalidate(TxtOperatorName, TxtOperatorNo, "Sno", "username", "Operator", G_Con, "")
    End Sub
#End Region
#Region "VALIDATING"
    ''' <summary>
    ''' Setting e.Cancel keeps focus in the operator box until its name validates.
    ''' </summary>
    Private Sub TxtOperatorName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtOperatorName.Validating
        On Error Resume Next
        If SK_Strvalidate(TxtOperatorName, TxtOperatorNo, "Sno", "username", "Operator", G_Con, "") = False Then
            e.Cancel = True
        End If
    End Sub
#End Region
#Region "VALIDATING"
    ''' <summary>
    ''' Setting e.Cancel keeps focus in the company box until all its names validate.
    ''' </summary>
    Private Sub TxtCompanyForporduct_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtCompanyForporduct.Validating
        On Error Resume Next
        If SK_MultiStrvalidate(TxtCompanyForporduct, TxtCompanyForProductNo, "Pcode", "Pname", "Party", G_Con) = False Then
            e.Cancel = True
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Returns True as soon as any row's cell in column cno matches valueTocheck exactly:
    ''' case-sensitive and not trimmed. If a cell is Nothing, ToString raises and Resume Next moves
    ''' on with vCheckStr still "". An empty cell, such as the grid's new-row placeholder, therefore
    ''' compares as "".
    ''' </summary>
    Function Rk_Duplicate_Product_INGrid(ByVal dg As DataGridView, ByVal valueTocheck As String, ByVal cno As Integer) As Boolean
        On Error Resume Next
        Dim vCheckStr As String = String.Empty
        For r As Integer = 0 To dg.RowCount - 1
            vCheckStr = ""
            vCheckStr = dg.Item(cno, r).Value.ToString
            If vCheckStr = valueTocheck Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Enter in the amount box commits one adjustment row. It requires an account, rejects an
    ''' account already in column 0, and needs either a percent or an amount.
    ''' </summary>
    Private Sub TxtAmount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            If TxtAccount.Text = "" Then
                MsgBox("Please Select Account List", MsgBoxStyle.Information)
                TxtAccount.Focus()
                Exit Sub
            End If
            If TxtAccount.Text.Trim <> "" Then
                Dim tpFlag As Boolean = Rk_Duplicate_Product_INGrid(DgExtraAdjDetail, TxtAccount.Text, 0)
                If tpFlag = True Then
                    MsgBox("Duplicate Account Not Allowed", MsgBoxStyle.Information)
                    TxtAccount.Focus()
                    Exit Sub
                End If
            End If
            ' One nonzero value is enough: percent 5 with amount 0 passes. Val turns blank or
            ' non-numeric text into 0, so two blanks are rejected.
            If Val(Txtdisc.Text) = 0 And Val(TxtAmount.Text) = 0 Then
                MsgBox("Enter % or Amount !! ", MsgBoxStyle.Information)
                Txtdisc.Focus()
                Exit Sub
            End If
            Dim k As Integer
            ' txtcindexparticularS works like the other index boxes: empty or negative appends a
            ' row, and any other value overwrites that row.
            If txtcindexparticularS.Text.Trim = "" Then
                k = DgExtraAdjDetail.Rows.Add()
            Else
                If Val(txtcindexparticularS.Text) <= -1 Then
                    k = DgExtraAdjDetail.Rows.Add()
                Else
                    k = Val(txtcindexparticularS.Text)
                End If
            End If
            DgExtraAdjDetail.Item(0, k).Value = TxtAccount.Text.Trim
            DgExtraAdjDetail.Item(1, k).Value = Val(TxtAccountno.Text)
            DgExtraAdjDetail.Item(2, k).Value = Txtdisc.Text.Trim
            ' The percent is stored as typed, trimmed. The amount is stored as text with two
            ' decimals, so "1234.5" becomes "1234.50".
            DgExtraAdjDetail.Item(3, k).Value = Format(Val(TxtAmount.Text), "########0.00")
            txtcindexparticularS.Text = ""
            TxtAccount.Text = ""
            TxtAccountno.Text = ""
            Txtdisc.Text = ""
            TxtAmount.Text = ""
            TxtAccount.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Loads row i of the party rate grid into the product, product number and rate boxes. It
    ''' stores i in txtcindexparticularR and blanks the row's three cells. A row whose first cell is
    ''' empty is skipped.
    ''' </summary>
    Public Sub rKPartyWiseProductRateAddUp(ByVal i As Integer)
        On Error Resume Next
        Dim k As Integer = 0
        If DgPartyWiseProductRate.Item(0, i).Value = "" Then
            Exit Sub
        Else
            txtcindexparticularR.Text = ""
            txtcindexparticularR.Text = i
        End If
        ' Each cell is checked for DBNull before being copied, so a database-null cell leaves its
        ' text box as it was.
        If Not IsDBNull(DgPartyWiseProductRate.Item(0, i).Value) Then
            TxtPartyWiseProduct.Text = DgPartyWiseProductRate.Item(0, i).Value
        End If
        If Not IsDBNull(DgPartyWiseProductRate.Item(1, i).Value) Then
            Txtpartyproductno.Text = DgPartyWiseProductRate.Item(1, i).Value
        End If
        If Not IsDBNull(DgPartyWiseProductRate.Item(2, i).Value) Then
            TxtRate.Text = DgPartyWiseProductRate.Item(2, i).Value
        End If
        ' Columns 0 to 2 are blanked, not removed, so the row keeps its position and the other
        ' rows' indexes do not change.
        For k = 0 To 2
            DgPartyWiseProductRate.Item(k, i).Value = ""
        Next k
        TxtPartyWiseProduct.Focus()
    End Sub
    ''' <summary>
    ''' A double-click edits the clicked row, while Enter edits the row of the current cell.
    ''' </summary>
    Private Sub DgPartyWiseProductRate_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgPartyWiseProductRate.CellDoubleClick
        On Error Resume Next
        rKPartyWiseProductRateAddUp(e.RowIndex)
    End Sub
    Private Sub DgPartyWiseProductRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DgPartyWiseProductRate.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            rKPartyWiseProductRateAddUp(DgPartyWiseProductRate.CurrentCell.RowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Works like rKPartyWiseProductRateAddUp, but uses the grid's current row and all six tax plan
    ''' columns. A row is skipped only when both its group and product cells are empty.
    ''' </summary>
    Public Sub rKPRODUCTWiseTaxPlanAddUp()
        On Error Resume Next
        Dim i As Integer = 0
        Dim ROW As Integer = 0
        ROW = DgProductWiseTaxPlan.CurrentRow.Index
        If DgProductWiseTaxPlan.Item(0, ROW).Value = "" And _
       DgProductWiseTaxPlan.Item(2, ROW).Value = "" Then
            Exit Sub
        Else
            txtcindexparticulark.Text = ""
            ' Storing the row index here makes the next Enter in TxtTaxPlan write back into this
            ' row instead of appending one.
            txtcindexparticulark.Text = ROW
        End If
        If Not IsDBNull(DgProductWiseTaxPlan.Item(5, ROW).Value) Then
            Texttaxno.Text = DgProductWiseTaxPlan.Item(5, ROW).Value
        End If
        If Not IsDBNull(DgProductWiseTaxPlan.Item(4, ROW).Value) Then
            TxtTaxPlan.Text = DgProductWiseTaxPlan.Item(4, ROW).Value
        End If
        If Not IsDBNull(DgProductWiseTaxPlan.Item(3, ROW).Value) Then
            Textproductno.Text = DgProductWiseTaxPlan.Item(3, ROW).Value
        End If
        If Not IsDBNull(DgProductWiseTaxPlan.Item(2, ROW).Value) Then
            TxtProduct.Text = DgProductWiseTaxPlan.Item(2, ROW).Value
        End If
        If Not IsDBNull(DgProductWiseTaxPlan.Item(1, ROW).Value) Then
            Textgpno.Text = DgProductWiseTaxPlan.Item(1, ROW).Value
        End If
        If Not IsDBNull(DgProductWiseTaxPlan.Item(0, ROW).Value) Then
            TxtGroup.Text = DgProductWiseTaxPlan.Item(0, ROW).Value
        End If
        ' Blanking all six cells keeps the row in place while it is edited, and removes its group
        ' and product names from the duplicate checks in TxtTaxPlan_KeyPress.
        For i = 0 To 5
            DgProductWiseTaxPlan.Item(i, ROW).Value = ""
        Next
        TxtGroup.Focus()
    End Sub
    ''' <summary>
    ''' Edits the current row, which a cell double-click has already moved to the clicked row.
    ''' </summary>
    Private Sub DgProductWiseTaxPlan_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgProductWiseTaxPlan.CellDoubleClick
        On Error Resume Next
        rKPRODUCTWiseTaxPlanAddUp()
    End Sub
    ''' <summary>
    ''' Enter on the tax plan grid loads the current row into the edit boxes.
    ''' </summary>
    Private Sub DgProductWiseTaxPlan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DgProductWiseTaxPlan.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then
            rKPRODUCTWiseTaxPlanAddUp()
        End If
    End Sub
End Class
