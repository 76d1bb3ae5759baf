' Filters each key typed into the grid's cell editor (Text21) for a product opening-stock form,
' and on Enter commits the text to the current cell of MSHFlexGrid1. RdbProductModification
' chooses between two column layouts: product modification and opening-stock entry. Lookup columns
' are checked against a master table, and a pick list opens when the text is blank or does not
' match. Text30 carries the number that validation or category mapping produces into a code
' column. Each commit then hands the whole form to a module routine: RK_ModifyProductNo in
' modification mode, or SK_ModifyProdStockOpening in opening-stock mode after column 14 has been
' recalculated.
#Region "Imports pmsDataObject.DataObj.Imports"

Imports ADODB
Imports System.Data.SqlClient
Imports Newtonsoft.Json

#End Region
Partial Friend Class Sk_FrmProdStockOpening
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every key, not just Enter, so the character filter at the top also shapes what the
    ''' user sees while typing, and the commit branches run only when the filtered key is Enter.
    ''' </summary>
    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        '************************************
        On Error GoTo ErrHand
        ' Working copy of the key; only its final value is written back to eventArgs.KeyChar, so
        ' uppercasing or the result of KeyValidate is what the textbox actually receives.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim glsale As Boolean
        ' Grid row captured when Enter is pressed; every cell write below targets this row.
        Dim L As Integer
        ' Holds either a SQL query whose column is aliased B, or a comma-separated list of fixed
        ' choices, for the selection windows.
        Dim FF As String = String.Empty
        Dim tr As Integer

        ' Modification mode edits product master fields, each column commit calling
        ' RK_ModifyProductNo; the Else branch edits opening-stock rows with different column
        ' meanings.
        If RdbProductModification.Checked = True Then
            ' In modification mode columns 2, 3 and 16 to 19 are passed to KeyValidate, and every
            ' other column is treated as text and uppercased.
            If (MSHFlexGrid1.Col = 2) Or (MSHFlexGrid1.Col = 3) Or (MSHFlexGrid1.Col = 16) Or (MSHFlexGrid1.Col = 17) Or (MSHFlexGrid1.Col = 18) Or (MSHFlexGrid1.Col = 19) Then

                KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
            Else
                ' ASCII 97 to 122 are lowercase a to z; for example 'b' (98) becomes 'B' (66), so
                ' text columns and lookup names arrive in uppercase.
                If KeyAscii >= 97 And KeyAscii <= 122 Then 'capital
                    KeyAscii = Asc(UCase(Chr(KeyAscii)))
                End If
            End If
            ' Only Enter commits; any other key just falls through to the write-back at the end.
            If KeyAscii = 13 Then
                L = MSHFlexGrid1.Row
                ' Unit column. SK_Strvalidate is given Text30 as well, and its numeric result is
                ' stored as the unit number in column 15 next to the name in column 12.
                If MSHFlexGrid1.Col = 12 Then
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Unitno", "Unitname", "Unit", pms.G_Con, "") Then
                        FF = "Select Unitname As B From Unit Order By Unitname"
                        ' The chosen name is read back from Text21 afterwards, so the selection
                        ' window is expected to leave its pick in that textbox.
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "UNIT LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Unitno", "Unitname", "Unit", pms.G_Con, "") Then
                            MSHFlexGrid1.set_TextMatrix(L, 12, Text21.Text)
                            MSHFlexGrid1.set_TextMatrix(L, 15, Val(Text30.Text))
                        End If
                        ' Even after a valid pick the editor stays open and refocused, so a second
                        ' Enter is needed; that pass validates and takes the commit branch below.
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        ' Name and number are written together so columns 12 and 15 stay paired
                        ' before RK_ModifyProductNo reads the form.
                        MSHFlexGrid1.set_TextMatrix(L, 12, Text21.Text)
                        MSHFlexGrid1.set_TextMatrix(L, 15, Val(Text30.Text))
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()

                    End If
                    '  ''''--------------------------------------                Changes on 18/01/2007  **************************
                ElseIf (MSHFlexGrid1.Col = 9) Then
                    ' Tax plan column whose pick list holds only plans with Applicablefor '2';
                    ' only the name is stored, with no code column.
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '2' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 9, Text21.Text)
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 9, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()

                    End If
                    ''''--------------------------------------                Changes on 18/01/2007  **************************
                ElseIf (MSHFlexGrid1.Col = 10) Then
                    ' Same tax plan lookup as the previous column, but the pick list is limited to
                    ' Applicablefor '1'.
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 10, Text21.Text)
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 10, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()

                    End If
                    ''''''' '''''''''''''''''''''''''''''  Changes on 17/10/2005   '''''''''''''''''''''''''

                ElseIf (MSHFlexGrid1.Col = 11) Then
                    ' Group lookup against [Group]; validation fills Text30, but only the group
                    ' name is written to column 11.
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Gno", "Groupname", "[Group]", pms.G_Con, "") Then
                        FF = "Select Groupname As B From [Group] Order By Groupname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "GROUP LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Gno", "Groupname", "[Group]", pms.G_Con, "") Then
                            MSHFlexGrid1.set_TextMatrix(L, 11, Text21.Text)
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 11, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()

                    End If
                ElseIf (MSHFlexGrid1.Col = 4) Then
                    ' Company lookup limited to Party rows with accounttype 2 and Supplier false;
                    ' the party code goes to column 14 and the name to column 4.
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Pcode", "pname", "Party", pms.G_Con, "") Then
                        FF = "Select pname As B From Party Where accounttype = (2) And Supplier = false Order By pname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "COMPANY LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Pcode", "pname", "Party", pms.G_Con, "") Then
                            MSHFlexGrid1.set_TextMatrix(L, 14, Val(Text30.Text))
                            MSHFlexGrid1.set_TextMatrix(L, 4, Text21.Text)
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 4, Text21.Text)
                        MSHFlexGrid1.set_TextMatrix(L, 14, Val(Text30.Text))
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()
                    End If
                    ''''''' '''''''''''''''''''''''''''''  Changes on 17/10/2005   '''''''''''''''''''''''''
                ElseIf (MSHFlexGrid1.Col = 1) Then
                    ' Product code uniqueness is checked with the row's column 13 value also
                    ' passed in, so the current row can be told apart from other products.
                    If SK_ModProduct.Sk_DuplicateProdCode(Text21.Text, MSHFlexGrid1.get_TextMatrix(L, 13)) = True Then
                        ' On a duplicate nothing is written and the editor stays open on Text21
                        ' for correction.
                        MsgBox("Duplicate Product Code Not Allowed ???", MsgBoxStyle.Information)
                        Text21.Focus()
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        ' tr equals 1 here, so the typed code goes straight into column 1.
                        tr = MSHFlexGrid1.Col
                        MSHFlexGrid1.set_TextMatrix(L, tr, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()
                    End If
                    '''''''''''''''''''''''''''''  Changes on 11/07/2007   '''''''''''''''''''''''''
                ElseIf (MSHFlexGrid1.Col = 0) Then
                    ' Product name uniqueness in the Product table, with column 13 passed as the
                    ' Pno1 value and the typed text compared on Pname.
                    If Sk_Mod_Req_Globalfunction.SK_DplRecord("Pno1", "Pname", "Product", MSHFlexGrid1.get_TextMatrix(L, 13), Text21.Text, pms.G_Con) = True Then
                        MsgBox("Duplicate Product Name Not Allowed ???", MsgBoxStyle.Information)
                        Text21.Focus()
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        tr = MSHFlexGrid1.Col
                        MSHFlexGrid1.set_TextMatrix(L, tr, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()
                    End If
                ElseIf (MSHFlexGrid1.Col = 21) Then

                    ' Column 21 accepts only what JK_GSValidate allows, and its pick list is the
                    ' fixed choices G and S rather than a query.
                    If Text21.Text.Trim = "" Or Not JK_GSValidate(Text21) Then
                        FF = "G,S"
                        Sk_ModSelection.Sk_SelectionwindowTx(Text21, FF, "G & S LIST", Text21)
                        If Text21.Text.Trim <> "" And JK_GSValidate(Text21) Then
                            MSHFlexGrid1.set_TextMatrix(L, 21, Text21.Text)
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 21, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()
                    End If
                ElseIf (MSHFlexGrid1.Col = 22) Then
                    ' Columns 22, 23 and 26 list tax plans with Applicablefor '2'; columns 24, 25
                    ' and 27 use '1'; the flow is otherwise the same.
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '2' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 22, Text21.Text)
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 22, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()

                    End If
                ElseIf (MSHFlexGrid1.Col = 23) Then
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '2' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 23, Text21.Text)
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 23, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()

                    End If
                ElseIf (MSHFlexGrid1.Col = 24) Then
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 24, Text21.Text)
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 24, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()
                    End If
                ElseIf (MSHFlexGrid1.Col = 25) Then
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 25, Text21.Text)
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 25, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()
                    End If
                ElseIf (MSHFlexGrid1.Col = 26) Then
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '2' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 26, Text21.Text)
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 26, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()

                    End If
                ElseIf (MSHFlexGrid1.Col = 27) Then
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 27, Text21.Text)
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 27, Text21.Text)
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()
                    End If
                    ''''''' '''''''''''''''''''''''''''''  Changes on 26/12/2006   '''''''''''''''''''''''''
                ElseIf MSHFlexGrid1.Col = 28 Then
                    ' Product category column. A blank entry opens the fixed category list, and
                    ' the chosen name is mapped to a code in Text30 (for example EXEMPTED gives
                    ' "3"); the grid is not written until the user presses Enter again.
                    If Text21.Text.Trim = "" Then
                        FF = "GST APPLICABLE, NIL RATED, EXEMPTED, NON GST,ZERO RATED"
                        Sk_ModSelection.Sk_SelectionwindowTx(Text21, FF, "LIST OF PRODUCT CATEGORY", Text21)
                        If Text21.Text.Trim.ToUpper = "GST APPLICABLE" Then
                            Text30.Text = "1"
                        ElseIf Text21.Text.Trim.ToUpper = "NIL RATED" Then
                            Text30.Text = "2"
                        ElseIf Text21.Text.Trim.ToUpper = "EXEMPTED" Then
                            Text30.Text = "3"
                        ElseIf Text21.Text.Trim.ToUpper = "NON GST" Then
                            Text30.Text = "4"
                        ElseIf Text21.Text.Trim.ToUpper = "ZERO RATED" Then
                            Text30.Text = "5"
                        ElseIf Text21.Text.Trim = "" Then
                            Text30.Text = "1"
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        ' Typed letters in this column are uppercased by the key filter above, so
                        ' the names compared without ToUpper still match typed input.
                        If Text21.Text.Trim.ToUpper = "GST APPLICABLE" Then
                            Text30.Text = "1"
                        ElseIf Text21.Text.Trim = "NIL RATED" Then
                            Text30.Text = "2"
                        ElseIf Text21.Text.Trim.ToUpper = "EXEMPTED" Then
                            Text30.Text = "3"
                        ElseIf Text21.Text.Trim.ToUpper = "NON GST" Then
                            Text30.Text = "4"
                        ElseIf Text21.Text.Trim = "ZERO RATED" Then
                            Text30.Text = "5"
                        ElseIf Text21.Text.Trim = "" Then
                            Text30.Text = "1"
                        Else
                            ' Text that matches no category leaves the handler before the
                            ' write-back, so nothing is committed and the editor keeps its
                            ' contents.
                            glsale = True
                            Exit Sub
                        End If

                        ' Column 28 keeps the category name and column 29 its numeric code; for
                        ' example NON GST stores 4 in column 29.
                        MSHFlexGrid1.set_TextMatrix(L, 28, Text21.Text)
                        MSHFlexGrid1.set_TextMatrix(L, 29, Val(Text30.Text))
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()

                    End If
                ElseIf (MSHFlexGrid1.Col = 31) Then '15/03/2016
                    ' Subgroup lookup in ProdLevel4; the name goes to column 31 and the Sno result
                    ' from Text30 goes to column 30.
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Sno", "Sname", "ProdLevel4", pms.G_Con, "") Then
                        FF = "Select Sname As B From ProdLevel4 Order By Sname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "SUBGROUP LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Sno", "Sname", "ProdLevel4", pms.G_Con, "") Then
                            MSHFlexGrid1.set_TextMatrix(L, 31, Text21.Text)
                            MSHFlexGrid1.set_TextMatrix(L, 30, Val(Text30.Text))
                        End If
                        Picture2.Visible = True
                        Text21.Focus()
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 31, Text21.Text)
                        MSHFlexGrid1.set_TextMatrix(L, 30, Val(Text30.Text))
                        SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                        Picture2.Visible = False
                        MSHFlexGrid1.Focus()

                    End If
                Else '  ELSE STATEMENT OF 9TH JULY
                    ' Every other column is stored exactly as filtered, with no lookup, then
                    ' RK_ModifyProductNo runs.
                    tr = MSHFlexGrid1.Col
                    MSHFlexGrid1.set_TextMatrix(L, tr, Text21.Text)
                    SK_ModProdStockOpening.RK_ModifyProductNo(Me)
                    Picture2.Visible = False
                    MSHFlexGrid1.Focus()
                End If
            End If
        Else 'IF NOT PRODUCT MODIFICATION 
            ' In opening-stock mode the listed columns are text and are uppercased; every other
            ' column goes through KeyValidate and is later stored as a two-decimal number.
            If (MSHFlexGrid1.Col = 1) Or (MSHFlexGrid1.Col = 2) Or (MSHFlexGrid1.Col = 11) Or (MSHFlexGrid1.Col = 16) Or (MSHFlexGrid1.Col = 17) Or (MSHFlexGrid1.Col = 23) Or (MSHFlexGrid1.Col = 24) Or (MSHFlexGrid1.Col = 26) Or (MSHFlexGrid1.Col = 27) Or (MSHFlexGrid1.Col = 31) Or (MSHFlexGrid1.Col = 32) Or (MSHFlexGrid1.Col = 33) Or (MSHFlexGrid1.Col = 34) Or (MSHFlexGrid1.Col = 36) Or (MSHFlexGrid1.Col = 37) Or (MSHFlexGrid1.Col = 38) Or (MSHFlexGrid1.Col = 39) Or (MSHFlexGrid1.Col = 40) Or (MSHFlexGrid1.Col = 41) Or (MSHFlexGrid1.Col = 42) Or (MSHFlexGrid1.Col = 43) Or (MSHFlexGrid1.Col = 44) Or (MSHFlexGrid1.Col = 45) Or (MSHFlexGrid1.Col = 46) Then

                If KeyAscii >= 97 And KeyAscii <= 122 Then 'capital
                    KeyAscii = Asc(UCase(Chr(KeyAscii)))
                End If
            Else
                KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
            End If
            If KeyAscii = 13 Then
                ' Batch number column; Rk_DuplicateBatchNo takes no arguments and works from state
                ' outside this handler.
                If (MSHFlexGrid1.Col = 1) Then
                    If SK_ModProdStockOpening.Rk_DuplicateBatchNo() = True Then
                        MsgBox("Duplicate BatchNo Not Allowed ???", MsgBoxStyle.Information)
                        Text21.Focus()
                        ' Leaving here skips both the commit and the key write-back, so the Enter
                        ' key reaches the textbox unchanged and the cell keeps its old value.
                        Exit Sub
                    End If
                End If


                L = MSHFlexGrid1.Row
                ' Supplier lookup (accounttype 2, Supplier true). In this mode there is no second
                ' Enter: after the pick the flow goes on to the commit below whether or not the
                ' pick validated, and the party code goes to column 29.
                If MSHFlexGrid1.Col = 26 Then
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Pcode", "pname", "Party", pms.G_Con, "") Then
                        FF = "Select pname As B From Party Where accounttype = (2) And Supplier = True Order By pname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "COMPANY LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text21, Text30, "Pcode", "pname", "Party", pms.G_Con, "") Then
                            MSHFlexGrid1.set_TextMatrix(L, 29, Val(Text30.Text))
                            MSHFlexGrid1.set_TextMatrix(L, 26, Text21.Text)
                        End If
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 26, Text21.Text)
                        MSHFlexGrid1.set_TextMatrix(L, 29, Val(Text30.Text))
                    End If
                ElseIf (MSHFlexGrid1.Col = 31) Then
                    ' Columns 31 and 32 list tax plans with Applicablefor '1'; columns 33 and 34
                    ' use '2'. Only the name is stored.
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 31, Text21.Text)
                        End If
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 31, Text21.Text)
                    End If
                ElseIf (MSHFlexGrid1.Col = 32) Then
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '1' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 32, Text21.Text)
                        End If
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 32, Text21.Text)
                    End If
                ElseIf (MSHFlexGrid1.Col = 33) Then
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '2' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 33, Text21.Text)
                        End If
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 33, Text21.Text)
                    End If
                ElseIf (MSHFlexGrid1.Col = 34) Then
                    If Text21.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                        FF = "Select Distinct Taxname As B From Taxplan Where Val(Applicablefor) = '2' Order By Taxname"
                        Call Sk_ModSelection.Sk_Selectionwindow(Text21, FF, "TAX PLAN LIST", pms.G_Con, Text21, 0)
                        If Text21.Text.Trim <> "" And Sk_Mod_Req_Globalfunction.SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con) Then
                            MSHFlexGrid1.set_TextMatrix(L, 34, Text21.Text)
                        End If
                    Else
                        MSHFlexGrid1.set_TextMatrix(L, 34, Text21.Text)
                    End If
                End If
                ' Row is read again because the selection window may have moved grid focus.
                L = MSHFlexGrid1.Row
                ' Text columns are stored as typed. Of the columns that trigger recalculation,
                ' only 2 and 11 are in this list for PMSR, and only 11 for the other project type.
                If MSHFlexGrid1.Col = 1 Or MSHFlexGrid1.Col = 2 Or MSHFlexGrid1.Col = 11 Or MSHFlexGrid1.Col = 16 Or MSHFlexGrid1.Col = 17 Or MSHFlexGrid1.Col = 23 Or MSHFlexGrid1.Col = 24 Or MSHFlexGrid1.Col = 26 Or MSHFlexGrid1.Col = 27 Or MSHFlexGrid1.Col = 31 Or MSHFlexGrid1.Col = 32 Or MSHFlexGrid1.Col = 33 Or MSHFlexGrid1.Col = 34 Or MSHFlexGrid1.Col = 36 Or MSHFlexGrid1.Col = 37 Or MSHFlexGrid1.Col = 38 Or MSHFlexGrid1.Col = 39 Or MSHFlexGrid1.Col = 40 Or MSHFlexGrid1.Col = 41 Or MSHFlexGrid1.Col = 42 Or MSHFlexGrid1.Col = 43 Or MSHFlexGrid1.Col = 44 Or MSHFlexGrid1.Col = 45 Or MSHFlexGrid1.Col = 46 Then
                    tr = MSHFlexGrid1.Col
                    MSHFlexGrid1.set_TextMatrix(L, tr, Text21.Text)
                    ' asProjectType decides which net-rate routine fills column 14:
                    ' Sk_GetProdStockOpNetRate for "PMSR", otherwise Sk_GetProdStockOpNetRatePmsw.
                    If Sk_ModProdStockOpening.asProjectType() = "PMSR" Then
                        If tr = 10 Then
                            MSHFlexGrid1.set_TextMatrix(L, 22, MSHFlexGrid1.get_TextMatrix(L, 10))
                            MSHFlexGrid1.set_TextMatrix(L, 10, Val(MSHFlexGrid1.get_TextMatrix(L, 22)) - Val(MSHFlexGrid1.get_TextMatrix(L, 13)))
                            MSHFlexGrid1.set_TextMatrix(L, 10, Format(Val(MSHFlexGrid1.get_TextMatrix(L, 10)), "########0.00"))
                        End If
                        If tr = 13 Then
                            MSHFlexGrid1.set_TextMatrix(L, 10, Val(MSHFlexGrid1.get_TextMatrix(L, 22)) - Val(MSHFlexGrid1.get_TextMatrix(L, 13)))
                            MSHFlexGrid1.set_TextMatrix(L, 10, Format(Val(MSHFlexGrid1.get_TextMatrix(L, 10)), "########0.00"))
                        End If

                        If tr = 10 Or tr = 12 Or tr = 13 Or tr = 2 Or tr = 3 Or tr = 11 Or tr = 6 Then
                            ' Passes twelve cells (column 10, a literal "0", then columns 12, 13,
                            ' 3, 5, 11, 15, 6, 18, 19 and 20) and stores the returned net rate in
                            ' column 14.
                            MSHFlexGrid1.set_TextMatrix(L, 14, Sk_ModProdStockOpening.Sk_GetProdStockOpNetRate(MSHFlexGrid1.get_TextMatrix(L, 10), "0", MSHFlexGrid1.get_TextMatrix(L, 12), MSHFlexGrid1.get_TextMatrix(L, 13), MSHFlexGrid1.get_TextMatrix(L, 3), MSHFlexGrid1.get_TextMatrix(L, 5), MSHFlexGrid1.get_TextMatrix(L, 11), MSHFlexGrid1.get_TextMatrix(L, 15), MSHFlexGrid1.get_TextMatrix(L, 6), MSHFlexGrid1.get_TextMatrix(L, 18), MSHFlexGrid1.get_TextMatrix(L, 19), MSHFlexGrid1.get_TextMatrix(L, 20)))
                        End If
                    Else
                        ' Recalculates only when a column feeding the Pmsw formula changed: tax
                        ' rate 10, quantity 6, GST type 18, gross cost 12, freight 3, scheme 4 or
                        ' freight type 11.
                        If tr = 10 Or tr = 6 Or tr = 18 Or tr = 12 Or tr = 3 Or tr = 4 Or tr = 11 Then
                            Dim RateOfTax As Double
                            Dim grosscost, Freightperkg As Double
                            Dim netcost, Qty, Scheme As Double
                            Dim GstType As String
                            Dim FreightType As String
                            Dim TaxType As Long
                            RateOfTax = Val(MSHFlexGrid1.get_TextMatrix(L, 10))
                            ' CDbl and CLng, unlike Val, raise an error on blank or non-numeric
                            ' cells, which sends control to ErrHand and skips the commit.
                            Qty = CDbl(MSHFlexGrid1.get_TextMatrix(L, 6))
                            GstType = Trim(MSHFlexGrid1.get_TextMatrix(L, 18))
                            grosscost = Val(MSHFlexGrid1.get_TextMatrix(L, 12))
                            Freightperkg = Val(MSHFlexGrid1.get_TextMatrix(L, 3))
                            Scheme = Val(MSHFlexGrid1.get_TextMatrix(L, 4))
                            FreightType = MSHFlexGrid1.get_TextMatrix(L, 11)
                            TaxType = CLng(MSHFlexGrid1.get_TextMatrix(L, 15))
                            netcost = SK_ModProdStockOpening.Sk_GetProdStockOpNetRatePmsw(RateOfTax, Qty, GstType, grosscost, Freightperkg, Scheme, FreightType, TaxType)
                            MSHFlexGrid1.set_TextMatrix(L, 14, netcost)
                        End If
                    End If

                Else

                    tr = MSHFlexGrid1.Col
                    ' Numeric entry is normalised through Val and the mask; for example "12.5"
                    ' becomes "12.50", and "abc" or blank becomes "0.00".
                    MSHFlexGrid1.set_TextMatrix(L, tr, Format(Val(Text21.Text), "########0.00"))
                    If Sk_ModProdStockOpening.asProjectType() = "PMSR" Then
                        ' In PMSR, an entry in column 10 is first kept in column 22, then column
                        ' 10 becomes column 22 minus column 13; for example 18 entered with 5 in
                        ' column 13 leaves 22 = 18 and 10 = 13.00.
                        If tr = 10 Then
                            MSHFlexGrid1.set_TextMatrix(L, 22, MSHFlexGrid1.get_TextMatrix(L, 10))
                            MSHFlexGrid1.set_TextMatrix(L, 10, Val(MSHFlexGrid1.get_TextMatrix(L, 22)) - Val(MSHFlexGrid1.get_TextMatrix(L, 13)))
                            MSHFlexGrid1.set_TextMatrix(L, 10, Format(Val(MSHFlexGrid1.get_TextMatrix(L, 10)), "########0.00"))
                        End If
                        ' Changing column 13 redoes the same subtraction from the saved column 22;
                        ' for example 22 = 18 and 13 = 3 gives 10 = 15.00.
                        If tr = 13 Then
                            MSHFlexGrid1.set_TextMatrix(L, 10, Val(MSHFlexGrid1.get_TextMatrix(L, 22)) - Val(MSHFlexGrid1.get_TextMatrix(L, 13)))
                            MSHFlexGrid1.set_TextMatrix(L, 10, Format(Val(MSHFlexGrid1.get_TextMatrix(L, 10)), "########0.00"))
                        End If

                        If tr = 10 Or tr = 12 Or tr = 13 Or tr = 2 Or tr = 3 Or tr = 11 Or tr = 6 Then
                            MSHFlexGrid1.set_TextMatrix(L, 14, Sk_ModProdStockOpening.Sk_GetProdStockOpNetRate(MSHFlexGrid1.get_TextMatrix(L, 10), "0", MSHFlexGrid1.get_TextMatrix(L, 12), MSHFlexGrid1.get_TextMatrix(L, 13), MSHFlexGrid1.get_TextMatrix(L, 3), MSHFlexGrid1.get_TextMatrix(L, 5), MSHFlexGrid1.get_TextMatrix(L, 11), MSHFlexGrid1.get_TextMatrix(L, 15), MSHFlexGrid1.get_TextMatrix(L, 6), MSHFlexGrid1.get_TextMatrix(L, 18), MSHFlexGrid1.get_TextMatrix(L, 19), MSHFlexGrid1.get_TextMatrix(L, 20)))
                        End If
                    Else
                        ' Unlike the text branch, the Pmsw net rate here is recomputed after every
                        ' numeric column, not just the columns it reads.
                        Dim RateOfTax As Double
                        Dim grosscost, Freightperkg As Double
                        Dim netcost, Qty, Scheme As Double
                        Dim GstType As String
                        Dim FreightType As String
                        Dim TaxType As Long
                        RateOfTax = Val(MSHFlexGrid1.get_TextMatrix(L, 10))
                        Qty = CDbl(MSHFlexGrid1.get_TextMatrix(L, 6))
                        GstType = Trim(MSHFlexGrid1.get_TextMatrix(L, 18))
                        grosscost = Val(MSHFlexGrid1.get_TextMatrix(L, 12))
                        Freightperkg = Val(MSHFlexGrid1.get_TextMatrix(L, 3))
                        Scheme = Val(MSHFlexGrid1.get_TextMatrix(L, 4))
                        FreightType = MSHFlexGrid1.get_TextMatrix(L, 11)
                        TaxType = CLng(MSHFlexGrid1.get_TextMatrix(L, 15))
                        netcost = SK_ModProdStockOpening.Sk_GetProdStockOpNetRatePmsw(RateOfTax, Qty, GstType, grosscost, Freightperkg, Scheme, FreightType, TaxType)
                        MSHFlexGrid1.set_TextMatrix(L, 14, netcost)
                    End If
                End If
                ' Columns 3, 4 and 5 call SK_ModifyProdStockOpening with 1, and every other column
                ' calls it with 0.
                If MSHFlexGrid1.Col = 3 Or MSHFlexGrid1.Col = 4 Or MSHFlexGrid1.Col = 5 Then
                    SK_ModProdStockOpening.SK_ModifyProdStockOpening(Me, 1)
                Else
                    SK_ModProdStockOpening.SK_ModifyProdStockOpening(Me, 0)
                End If
                ' Opening-stock mode also hides Text21 itself, while modification mode only hides
                ' Picture2.
                Picture2.Visible = False
                MSHFlexGrid1.Focus()
                Text21.Visible = False
            End If

        End If

        ' Writes back the filtered key (uppercased, or as returned by KeyValidate), so the textbox
        ' shows the adjusted character; on Enter, character 13 is returned.
        eventArgs.KeyChar = Chr(KeyAscii)
        KeyAscii = 0
        glsale = False
        tr = 0
        FF = Nothing
        L = 0

        '************************************
        Exit Sub
' Shared exit for runtime errors: the remaining lines of the handler are skipped, nothing is
' shown, and the key already in eventArgs is left as typed.
ErrHand:
        ' Resume Next

    End Sub
End Class
