' Lets a user switch a sale form to a bill series of the opposite invoice type, decided by whether
' the selected party's record has a blank "bstno" field. The series in the form's combo box is
' looked up in the series table to find its invoice type. The party is then looked up by the last
' word of its text box. If the pair is a mismatch and the user agrees, the invoice is renumbered
' in the new series and the series-dependent controls are refreshed. The credit and balance labels
' are restored afterward.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports ADODB
Partial Module Module7
	
    ''' <summary>
    ''' asFrm is the sale form; VB identifiers ignore case, so every aSfrm in the body is this
    ''' parameter. P_ProdForm is only passed on to the product browser.
    ''' </summary>
    Public Sub ChangeTaxToRetailSale(ByRef asFrm As Object, ByRef P_ProdForm As Object)
        ' Any failing statement is skipped and the next one runs. An empty recordset or a missing
        ' field therefore leaves variables at their previous values instead of stopping the
        ' method.
        On Error Resume Next
        Dim Lstring As Object
        Dim Ltax As Object
        Dim Lrs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Lmess As Object
        Dim lsType As String
        Dim lsAutoBSno As String
        Dim llSelProdId As Integer
        Dim lTemp As Object
        Dim ltempno1 As Object
        Dim lcs As String
        Dim lsParty As String
        Dim llPos As Integer
        Dim lsPartyName As String


        ' DAO Seek searches on the current index, so the index must be set before looking up the
        ' series name. Mytable3's index is not set here and must already key on the party name.
        pms.Mytable341.Index = "BillSeries1"

        ' All work is skipped unless the series combo box is shown, and a blank party text exits
        ' at once.
        If aSfrm.Combo17.Visible = True Then
            lsParty = aSfrm.TextParty.Text
            If Trim(lsParty) = "" Then Exit Sub

            ' The party name is the text after the last space. For "ABC TRADERS 1045", LastIndexOf
            ' gives 11, so the substring starts at 12 and yields "1045". With no space, -1 + 1 = 0
            ' keeps the whole text.
            llPos = lsParty.LastIndexOf(" ") + 1
            lsPartyName = lsParty.Substring(llPos).ToString

            lTemp = aSfrm.Combo17.Text.ToString.Trim

            pms.Mytable341.Seek("=", lTemp)

            If pms.Mytable341.NoMatch = False Then
                ltempno1 = pms.Mytable341.Fields("InvoiceType").Value
                ' A type 1 series with a party whose bstno is blank is the mismatch that offers a
                ' switch to a type 2 series.
                If ltempno1 = 1 Then
                    pms.Mytable3.Seek("=", lsPartyName)

                    If pms.Mytable3.NoMatch = False Then
                        If LTrim(RTrim(pms.Mytable3.Fields("bstno").Value)) = "" Then
                            ' Only the first series row of the other invoice type is taken. The
                            ' query has no ORDER BY, so which row comes first depends on the
                            ' database.
                            Lrs = pms.Db.OpenRecordset("select billseries.* from billseries where invoicetype=2", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                            If Lrs.RecordCount > 0 Then Lrs.MoveFirst()
                            lsType = Lrs.Fields("seriesname").Value
                            lTemp = Lrs.Fields("SeriesSize").Value + 1
                            ' 36 is the MsgBox style for Yes/No buttons (4) plus the question icon
                            ' (32), so only Yes continues.
                            Ltax = 36
                            Lstring = Space(4) & "Do You Want To Change The Series !!!"
                            Lmess = MsgBox(Lstring, Ltax)
                            If Lmess = MsgBoxResult.Yes Then
                                Dim blIsCrLimitOn As Boolean
                                Dim sbCrAllowedLimtDiff As String
                                Dim sbCurBalDiff As String
                                blIsCrLimitOn = False
                                sbCrAllowedLimtDiff = ""
                                sbCurBalDiff = ""
                                ' Label42 and Label43 are saved when showCurrentBalance is -1 or
                                ' 1, so that the text they show before the series change is shown
                                ' again after it.
                                If pms.Mytable328.Fields("showCurrentBalance").Value = -1 Or pms.Mytable328.Fields("showCurrentBalance").Value = 1 Then
                                    blIsCrLimitOn = True
                                    sbCrAllowedLimtDiff = aSfrm.Label42.Text
                                    sbCurBalDiff = aSfrm.Label43.Text
                                End If

                                Dim myProdId As Integer
                                myProdId = Val(aSfrm.Text20.Text)
                                ' When Text20 holds no product id (Val gives 0), rows saved in
                                ' tempInvoice for this sale number are removed before renumbering.
                                ' Single quotes in the number are doubled to keep the SQL literal
                                ' intact.
                                If myProdId = 0 Then
                                    pms.Db.Execute("Delete * from tempInvoice where itype='SALE' AND invno='" & Replace(Trim(aSfrm.Text78.Text), "'", "''") & "'")
                                End If

                                ' A new number is drawn for the chosen series from the sale
                                ' table's csno column, using today's date and the form's window
                                ' handle as text. It is then written to the number box along with
                                ' the new series name.
                                lsAutoBSno = Sk_ModGlobalForDAO.SK_NewMultiSeriesNoDAO_Series(lsType, "csno", "sale", pms.Db, CStr(Today), "invdate", "SeriesName", 0, CStr(aSfrm.Handle.ToInt32))

                                aSfrm.Text5.Text = lsAutoBSno
                                aSfrm.Combo17.Text = lsType

                                ' Text707 is shown only when bookno is positive, holding the new
                                ' number passed through Sk_CheckDtBSize with the configured
                                ' billseriessize.
                                If pms.Mytable328.Fields("bookno").Value > 0 Then
                                    aSfrm.Text707.Visible = True
                                    lsAutoBSno = PmsUtl.Sk_CheckDtBSize(aSfrm.Text5.Text, pms.Mytable328.Fields("billseriessize").Value)
                                    aSfrm.Text707.Text = lsAutoBSno
                                Else
                                    aSfrm.Text707.Visible = False
                                End If

                                Dim sbProdCmpy As String
                                Dim lsValues() As String
                                sbProdCmpy = Trim(aSfrm.Combo17.Text)
                                ' The result is a colon-separated string. The product browser
                                ' opens for a SALE only when its first field is numeric and above
                                ' zero; an empty result skips the split.
                                sbProdCmpy = SK_ModFunctions.asGetProdComapnyAccordingToBillSeries(sbProdCmpy)
                                If sbProdCmpy <> "" Then
                                    lsValues = Split(sbProdCmpy, ":")
                                    If Val(lsValues(0)) > 0 Then
                                        lcs = "SALE"
                                        llSelProdId = asBrowsProduct(lcs, P_ProdForm, aSfrm.TextPrd, aSfrm.Text70, aSfrm.Text13, aSfrm.Text13, 0, 1, False, lsType, "", "", 0, Nothing, aSfrm.productFilterCriteria)
                                    End If
                                End If

                                ' Puts back the credit-limit and balance texts captured before the
                                ' series change.
                                If blIsCrLimitOn = True Then
                                    aSfrm.Label42.Text = sbCrAllowedLimtDiff
                                    aSfrm.Label43.Text = sbCurBalDiff
                                End If
                            End If
                        End If
                    End If

                ElseIf ltempno1 = 2 Then
                    ' Mirror of the type 1 branch: a type 2 series with a party whose bstno is not
                    ' blank offers a switch to the first type 1 series.
                    pms.Mytable3.Seek("=", lsPartyName)

                    If pms.Mytable3.NoMatch = False Then
                        If LTrim(RTrim(pms.Mytable3.Fields("bstno").Value)) <> "" Then
                            ' Same lookup as the type 1 branch but for invoicetype 1; if no row
                            ' exists, the skipped errors leave lsType unset.
                            Lrs = pms.Db.OpenRecordset("select billseries.* from billseries where invoicetype=1", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                            If Lrs.RecordCount > 0 Then Lrs.MoveFirst()
                            lsType = Lrs.Fields("seriesname").Value
                            lTemp = Lrs.Fields("SeriesSize").Value + 1
                            Ltax = 36
                            Lstring = Space(4) & "Do You Want To Change The Series !!!"
                            Lmess = MsgBox(Lstring, Ltax)
                            If Lmess = MsgBoxResult.Yes Then
                                Dim blIsCrLimitOn As Boolean
                                Dim sbCrAllowedLimtDiff As String
                                Dim sbCurBalDiff As String
                                blIsCrLimitOn = False
                                sbCrAllowedLimtDiff = ""
                                sbCurBalDiff = ""
                                If pms.Mytable328.Fields("showCurrentBalance").Value = -1 Or pms.Mytable328.Fields("showCurrentBalance").Value = 1 Then
                                    blIsCrLimitOn = True
                                    sbCrAllowedLimtDiff = aSfrm.Label42.Text
                                    sbCurBalDiff = aSfrm.Label43.Text
                                End If

                                Dim myProdId As Integer
                                myProdId = Val(aSfrm.Text20.Text)
                                If myProdId = 0 Then
                                    ' Same temporary-row cleanup as in the type 1 branch, keyed on
                                    ' Text78.
                                    pms.Db.Execute("Delete * from tempInvoice where itype='SALE' AND invno='" & Replace(Trim(aSfrm.Text78.Text), "'", "''") & "'")
                                End If

                                ' Renumbers the invoice in the chosen type 1 series, the same way
                                ' as the type 2 switch.
                                lsAutoBSno = Sk_ModGlobalForDAO.SK_NewMultiSeriesNoDAO_Series(lsType, "csno", "sale", pms.Db, CStr(Today), "invdate", "SeriesName", 0, CStr(aSfrm.Handle.ToInt32))

                                aSfrm.Text5.Text = lsAutoBSno
                                aSfrm.Combo17.Text = lsType

                                ' The book-number box follows the same bookno rule as the other
                                ' branch.
                                If pms.Mytable328.Fields("bookno").Value > 0 Then
                                    aSfrm.Text707.Visible = True
                                    lsAutoBSno = PmsUtl.Sk_CheckDtBSize(aSfrm.Text5.Text, pms.Mytable328.Fields("billseriessize").Value)
                                    aSfrm.Text707.Text = lsAutoBSno
                                Else
                                    aSfrm.Text707.Visible = False
                                End If

                                Dim sbProdCmpy As String
                                Dim lsValues() As String
                                sbProdCmpy = Trim(aSfrm.Combo17.Text)
                                sbProdCmpy = SK_ModFunctions.asGetProdComapnyAccordingToBillSeries(sbProdCmpy)
                                ' The product browser is opened again under the new series only
                                ' when the series maps to a company whose first field is positive.
                                If sbProdCmpy <> "" Then
                                    lsValues = Split(sbProdCmpy, ":")
                                    If Val(lsValues(0)) > 0 Then
                                        lcs = "SALE"
                                        llSelProdId = asBrowsProduct(lcs, P_ProdForm, aSfrm.TextPrd, aSfrm.Text70, aSfrm.Text13, aSfrm.Text13, 0, 1, False, lsType, "", "", 0, Nothing, aSfrm.productFilterCriteria)
                                    End If
                                End If

                                ' Restores the saved label texts, as in the type 1 branch.
                                If blIsCrLimitOn = True Then
                                    aSfrm.Label42.Text = sbCrAllowedLimtDiff
                                    aSfrm.Label43.Text = sbCurBalDiff
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
End Module
