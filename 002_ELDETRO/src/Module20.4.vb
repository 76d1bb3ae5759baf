' Loads one product, chosen by the number typed in the form, into the product maintenance form, or
' switches the form to new-entry mode when no such product exists. The product row is found by an
' indexed Seek on the shared Mytable8 recordset. The same Seek pattern on Mytable4 and Mytable3
' resolves the product's unit and company. Further DAO queries through Db and ADO queries through
' G_Con fill the composition grid, a batch grid merged from opening-stock and stock rows, and a
' quantity-range billing grid. Flags found along the way then decide which controls stay editable.
' Errors never stop the load, so a failed step leaves its control unchanged and the rest still
' runs.
Imports Microsoft.Office.Interop.Access

Partial Module Module20


    ''' <summary>
    ''' Reads the product number from rKfrm.Text7 and writes everything it finds back into controls
    ''' of the same form. It also sets the global Menu4, which records whether the form is now
    ''' adding or modifying. Mytable8, Mytable4 and Mytable3 must already be open as indexed table
    ''' recordsets, and Db and G_Con must be open, before this is called.
    ''' </summary>
    Public Sub ProductRecordRead(ByVal rKfrm As Form4)
        ' With Resume Next, any statement that raises is skipped and execution carries on with the
        ' next one. For example, a field read with no IsDBNull guard (gno, pack1, minimum and
        ' others) that holds Null fails its assignment, and that text box simply keeps its
        ' previous content.
        On Error Resume Next

        Dim i, Add1, HasStock, j As Integer
        Dim rs2 As Dao.Recordset
        Dim Y, pn As Integer
        Dim SQLP, SQLStock, SQLOpen, SQLQ As String
        SQLP = String.Empty
        SQLStock = String.Empty
        SQLOpen = String.Empty
        SQLQ = String.Empty
        Dim RS8 As Dao.Recordset
        Dim rstr2 As String = String.Empty
        Dim R1 As Boolean = False
        ' DAO Seek works only against the current Index, so each table's index is chosen here
        ' before any Seek below uses it.
        Mytable8.Index = "product1"
        Mytable4.Index = "unit1"
        Mytable3.Index = "party1"

        Dim sp As String = String.Empty
        ' Val reads leading digits only, so "125" gives 125, "12A" gives 12, and an empty box
        ' gives 0, which then seeks product 0.
        pn = Val(rKfrm.Text7.Text)
        Mytable8.Seek("=", pn)
        ' No match means the number is free. Menu4 becomes 501 and the button reads Accept, and
        ' the rest of the form is left as it is for a new entry.
        If Mytable8.NoMatch Then
            Menu4 = 501
            ' The suffix is added only while the caption is exactly "PRODUCT INFO.", so calling
            ' this again on the same form never stacks " -Entry -Entry".
            If rKfrm.Text = "PRODUCT INFO." Then rKfrm.Text = rKfrm.Text & " -Entry" Else rKfrm.Text = rKfrm.Text
            rKfrm.Command1.Text = "&Accept"
        Else
            ' A match sets Menu4 to 502 and the button to Modify. Everything from here to the end
            ' of the method runs only for an existing product.
            Menu4 = 502
            If rKfrm.Text = "PRODUCT INFO." Then rKfrm.Text = rKfrm.Text & " -Modify" Else rKfrm.Text = rKfrm.Text
            rKfrm.Command1.Text = "&Modify"

            rKfrm.BtnEcommerPrd.Visible = True

            ' The four charge boxes take the stored charge texts. Only the first one has no Null
            ' guard, so under Resume Next a Null there leaves _txtchargeValue_0 untouched.
            rKfrm._txtchargeValue_0.Text = Mytable8.Fields.Item("SALERATECHARGE").Value
            rKfrm._txtchargeValue_1.Text = IIf(IsDBNull(Mytable8.Fields.Item("SALECONDITION").Value), "", Mytable8.Fields.Item("SALECONDITION").Value)
            rKfrm._txtchargeValue_2.Text = IIf(IsDBNull(Mytable8.Fields.Item("STAXCHARGEWISE").Value), "", Mytable8.Fields.Item("STAXCHARGEWISE").Value)
            rKfrm._txtchargeValue_3.Text = IIf(IsDBNull(Mytable8.Fields.Item("STAXRETAILCHARGEWISE").Value), "", Mytable8.Fields.Item("STAXRETAILCHARGEWISE").Value)
            If IsDBNull(Mytable8.Fields.Item("pno").Value) Then
                rKfrm.Text1.Text = ""
            Else
                rKfrm.Text1.Text = Mytable8.Fields.Item("pno").Value
            End If
            If IsDBNull(Mytable8.Fields.Item("groupname").Value) Then 'GROUP DETAIL TO PRODUCT TABLE
                rKfrm.txtGroupName.Text = ""
            Else
                rKfrm.txtGroupName.Text = Mytable8.Fields.Item("groupname").Value
            End If
            rKfrm.txtgno.Text = Mytable8.Fields.Item("gno").Value
            If IsDBNull(Mytable8.Fields.Item("pname").Value) Then
                rKfrm.Text2.Text = ""
            Else
                rKfrm.Text2.Text = Mytable8.Fields.Item("pname").Value
            End If

            ' The product name is also copied to the display label. The search panel is hidden
            ' because a product is now loaded.
            If IsDBNull(Mytable8.Fields.Item("pname").Value) Then
                rKfrm.lblProductShow.Text = ""
            Else
                rKfrm.lblProductShow.Text = Mytable8.Fields.Item("pname").Value
            End If
            rKfrm.pnlProductSearch.Visible = False

            If IsDBNull(Mytable8.Fields.Item("productprintname").Value) Then
                rKfrm.Textprddetail.Text = ""
            Else
                rKfrm.Textprddetail.Text = Mytable8.Fields.Item("productprintname").Value
            End If

            If IsDBNull(Mytable8.Fields.Item("productprintname").Value) Then
                sp = ""
            Else
                sp = Mytable8.Fields.Item("productprintname").Value
            End If

            ' Text33 holds at most the first 100 characters of the print name, so a 130-character
            ' name shows only its first 100. Textprddetail above keeps the full text.
            sp = Strings.Left(sp, 100)
            rKfrm.Text33.Text = sp

            'ProductSubGroup
            rKfrm.txtsubgroup(1).Text = IIf(IsDBNull(Mytable8.Fields.Item("Level4no").Value), "", Mytable8.Fields.Item("Level4no").Value)
            ' The stored subgroup number is kept a second time in txtSubGroupNoOld, so the value
            ' as loaded stays available after the user edits txtsubgroup(1).
            rKfrm.txtSubGroupNoOld.Text = IIf(IsDBNull(Mytable8.Fields.Item("Level4no").Value), "", Mytable8.Fields.Item("Level4no").Value)

            ' The subgroup name is looked up only for a positive number. When Level4no is Null the
            ' box is "", Val gives 0, and txtsubgroup(0) keeps whatever it held.
            If Val(rKfrm.txtsubgroup(1).Text) > 0 Then
                rKfrm.txtsubgroup(0).Text = SK_CodeStr("Sname", "Sno", Val(rKfrm.txtsubgroup(1).Text), "ProdLevel4", G_Con)
            End If
            'END ProductSubGroup
            If IsDBNull(Mytable8.Fields.Item("PPlan").Value) Then
                rKfrm.TextPPlan.Text = ""
            Else
                rKfrm.TextPPlan.Text = Mytable8.Fields.Item("PPlan").Value
            End If
            rKfrm.txtsubgroup(2).Text = IIf(IsDBNull(Mytable8.Fields.Item("SPlan").Value), "", Mytable8.Fields.Item("SPlan").Value)
            ' With no image path the picture frame is hidden. Otherwise the path is placed in
            ' Text53 before rKReadProductImage is called with the form.
            If IsDBNull(Mytable8.Fields.Item("ImgProductPath").Value) Then
                rKfrm.FrmShowPicture.Visible = False
            Else
                rKfrm.Text53.Text = Mytable8.Fields.Item("ImgProductPath").Value
                rKReadProductImage(rKfrm)
            End If

            Dim gststatus As String = String.Empty

            gststatus = IIf(IsDBNull(Mytable8.Fields.Item("producttype").Value), "", Mytable8.Fields.Item("producttype").Value)

            ' Only the code "S" shows SERVICE. Null, which becomes "", and any other code show
            ' GOODS.
            If gststatus = "S" Then
                rKfrm.txtproducttype.Text = "SERVICE"
            Else
                rKfrm.txtproducttype.Text = "GOODS"
            End If

            Dim Itcstatus As Integer = 0

            Itcstatus = IIf(IsDBNull(Mytable8.Fields.Item("ITC").Value), 0, Mytable8.Fields.Item("ITC").Value)

            ' Only a stored 2 gives "ITC NOT ELIGIBLE". A 1, a Null (read as 0) or any other
            ' number all show "ITC ELIGIBLE".
            If Itcstatus = 1 Then
                rKfrm.txtITC.Text = "ITC ELIGIBLE"
            Else
                If Itcstatus = 2 Then
                    rKfrm.txtITC.Text = "ITC NOT ELIGIBLE"
                Else
                    rKfrm.txtITC.Text = "ITC ELIGIBLE"
                End If

            End If

            'status
            Dim status As Integer = 0

            status = IIf(IsDBNull(Mytable8.Fields.Item("status").Value), 0, Mytable8.Fields.Item("status").Value)

            ' The status field maps the same way: 2 shows "DIS CONTINUE", while 1, Null and every
            ' other value show "CONTINUE".
            If status = 1 Then
                rKfrm.Txtstatus(0).Text = "CONTINUE"
            Else
                If status = 2 Then
                    rKfrm.Txtstatus(0).Text = "DIS CONTINUE"
                Else
                    rKfrm.Txtstatus(0).Text = "CONTINUE"
                End If

            End If

            Dim gstProdCategory As Integer = 0

            gstProdCategory = IIf(IsDBNull(Mytable8.Fields.Item("gstProdCategory").Value), 0, Mytable8.Fields.Item("gstProdCategory").Value)


            ' Codes 1 to 5 each select one GST category label. Null (read as 0) or any number
            ' outside 1 to 5 falls back to "GST APPLICABLE", the same label as code 1.
            If gstProdCategory = 1 Then
                rKfrm.txtProdCategory.Text = "GST APPLICABLE"
            Else
                If gstProdCategory = 2 Then
                    rKfrm.txtProdCategory.Text = "NIL RATED"
                Else
                    If gstProdCategory = 3 Then
                        rKfrm.txtProdCategory.Text = "EXEMPTED"
                    Else
                        If gstProdCategory = 4 Then
                            rKfrm.txtProdCategory.Text = "NON GST"
                        Else
                            If gstProdCategory = 5 Then
                                rKfrm.txtProdCategory.Text = "ZERO RATED"
                            Else
                                rKfrm.txtProdCategory.Text = "GST APPLICABLE"
                            End If
                        End If
                    End If
                End If
            End If

            If IsDBNull(Mytable8.Fields.Item("getup").Value) Then
                rKfrm.TxtProdGetup.Text = ""
            Else
                rKfrm.TxtProdGetup.Text = Mytable8.Fields.Item("getup").Value
            End If

            'ProductsRating

            If Not IsDBNull(Mytable8.Fields.Item("ProductGrading").Value) Then
                rKfrm.txtPGrading.Text = Mytable8.Fields.Item("ProductGrading").Value
            Else
                rKfrm.txtPGrading.Text = ""
            End If

            Dim r_s_t As String = String.Empty
            r_s_t = IIf(IsDBNull(Mytable8.Fields.Item("Potancil").Value), "", Mytable8.Fields.Item("Potancil").Value)
            rKfrm.TxtPotancil.Text = r_s_t

            rKfrm.Text5.Text = Mytable8.Fields.Item("pack1").Value
            rKfrm.Text6.Text = Mytable8.Fields.Item("pack2").Value

            rKfrm.txtcspoint.Text = Mytable8.Fields.Item("Cspoint").Value
            ' Both outcomes of rKProductCaseTextFormat give Text32 a 12-character limit and the
            ' same RkFormatProductNumber text for noofcase. Text40 below follows the same pattern
            ' for weight.
            If rKProductCaseTextFormat() = 1 Then
                rKfrm.Text32.MaxLength = 12
                rKfrm.Text32.Text = RkFormatProductNumber(Mytable8.Fields.Item("noofcase").Value, True)
            Else
                rKfrm.Text32.MaxLength = 12
                rKfrm.Text32.Text = RkFormatProductNumber(Mytable8.Fields.Item("noofcase").Value, True)
            End If
            ' Loose, DEEMEDEXPORT and NoDiscount tick their boxes only when the stored value
            ' equals 1. Null, 0 or any other number leaves the box unticked.
            If Not IsDBNull(Mytable8.Fields.Item("Loose").Value) Then
                If (Mytable8.Fields.Item("Loose").Value = 1) Then
                    rKfrm.ChkLoose.Checked = True
                Else
                    rKfrm.ChkLoose.Checked = False
                End If
            Else
                rKfrm.ChkLoose.Checked = False
            End If

            If Not IsDBNull(Mytable8.Fields.Item("DEEMEDEXPORT").Value) Then
                If (Mytable8.Fields.Item("DEEMEDEXPORT").Value = 1) Then
                    rKfrm.Chkdeemedexport.Checked = True
                Else
                    rKfrm.Chkdeemedexport.Checked = False
                End If
            Else
                rKfrm.Chkdeemedexport.Checked = False
            End If

            'no discount 

            If Not IsDBNull(Mytable8.Fields.Item("NoDiscount").Value) Then
                If (Mytable8.Fields.Item("NoDiscount").Value = 1) Then
                    rKfrm.ChkNoDisPrd.Checked = True
                Else
                    rKfrm.ChkNoDisPrd.Checked = False
                End If
            Else
                rKfrm.ChkNoDisPrd.Checked = False
            End If

            rKfrm.Text52.Text = Mytable8.Fields.Item("packing").Value
            ' The pattern keeps at least two and at most four decimals, so 12.5 shows as "12.50"
            ' and 3.14159 as "3.1416".
            rKfrm.Text41.Text = Format(Mytable8.Fields.Item("kotmaster").Value, "########0.00##")
            rKfrm.Text42.Text = Format(Mytable8.Fields.Item("pmargin").Value, "########0.00##")
            rKfrm.Text36.MaxLength = 12
            rKfrm.Text36.Text = RkFormatProductNumber(Mytable8.Fields.Item("dpack").Value, True)
            If IsDBNull(Mytable8.Fields.Item("rack").Value) Then
                rKfrm.Text34.Text = ""
            Else
                rKfrm.Text34.Text = Mytable8.Fields.Item("rack").Value
            End If
            rKfrm.Text10.Text = Mytable8.Fields.Item("minimum").Value
            ' Commission keeps exactly one decimal, so 7.24 shows as "7.2".
            rKfrm.Text51.Text = Format(Mytable8.Fields.Item("commission").Value, "########0.0")
            ' txtCode is assigned again just below with a Null check and trimming, and that later
            ' value is the one that remains.
            rKfrm.txtCode.Text = LTrim(RTrim(Mytable8.Fields.Item("pno").Value))
            'Primary Product Packing and Prardep fields Added
            If IsDBNull(Mytable8.Fields.Item("pno").Value) Then
                rKfrm.txtCode.Text = ""
            Else
                rKfrm.txtCode.Text = Mytable8.Fields.Item("pno").Value.ToString.Trim()
            End If
            If IsDBNull(Mytable8.Fields.Item("prodpack").Value) Then
                rKfrm.Text38.Text = ""
            Else
                rKfrm.Text38.Text = Mytable8.Fields.Item("prodpack").Value.ToString.Trim()
            End If

            rKfrm.Text11.Text = Mytable8.Fields.Item("maximum").Value

            If rKProductWtTextFormat() = 1 Then
                rKfrm.Text40.MaxLength = 12
                rKfrm.Text40.Text = RkFormatProductNumber(Mytable8.Fields.Item("weight").Value, True)
            Else
                rKfrm.Text40.MaxLength = 12
                rKfrm.Text40.Text = RkFormatProductNumber(Mytable8.Fields.Item("weight").Value, True)
            End If
            ' Each of the minimum, maximum and average date fields shows as day/month/year, or as
            ' an empty box when Null.
            If IsDBNull(Mytable8.Fields.Item("minimumdatefrom").Value) Then
                rKfrm.Text16.Text = ""
            Else
                rKfrm.Text16.Text = Format(CDate(Mytable8.Fields.Item("minimumdatefrom").Value), "dd/MM/yyyy")
            End If

            If IsDBNull(Mytable8.Fields.Item("minimumdateto").Value) Then
                rKfrm.Text19.Text = ""
            Else
                rKfrm.Text19.Text = Format(CDate(Mytable8.Fields.Item("minimumdateto").Value), "dd/MM/yyyy")
            End If

            If IsDBNull(Mytable8.Fields.Item("maximumdatefrom").Value) Then
                rKfrm.Text17.Text = ""
            Else
                rKfrm.Text17.Text = Format(Mytable8.Fields.Item("maximumdatefrom").Value, "dd/MM/yyyy")
            End If
            If IsDBNull(Mytable8.Fields.Item("maximumdateto").Value) Then
                rKfrm.Text18.Text = ""
            Else
                rKfrm.Text18.Text = Format(Mytable8.Fields.Item("maximumdateto").Value, "dd/MM/yyyy")
            End If
            'average
            rKfrm.Text47.Text = Mytable8.Fields.Item("average").Value

            If IsDBNull(Mytable8.Fields.Item("averagefromdate").Value) Then
                rKfrm.Text101.Text = ""
            Else
                rKfrm.Text101.Text = Format(Mytable8.Fields.Item("averagefromdate").Value, "dd/MM/yyyy")
            End If


            ' When the entry date is Null, today's date is shown instead of an empty box, unlike
            ' the other date fields.
            If IsDBNull(Mytable8.Fields.Item("edate").Value) Then
                rKfrm.Text60.Text = Format(Now(), "dd/MM/yyyy")
            Else
                rKfrm.Text60.Text = Format(Mytable8.Fields.Item("edate").Value, "dd/MM/yyyy")
            End If


            If IsDBNull(Mytable8.Fields.Item("averagetodate").Value) Then
                rKfrm.Text102.Text = ""
            Else
                rKfrm.Text102.Text = Format(Mytable8.Fields.Item("averagetodate").Value, "dd/MM/yyyy")
            End If

            rKfrm.Text13.Text = Format(Mytable8.Fields.Item("less").Value, "########0.00#")
            rKfrm.Text43.Text = Format(Mytable8.Fields.Item("discount2").Value, "########0.00#")
            rKfrm.Combo5.Text = Mytable8.Fields.Item("purchasetax").Value
            rKfrm.Combo14.Text = Mytable8.Fields.Item("tintax").Value
            rKfrm.Combo7.Text = Mytable8.Fields.Item("saletax").Value
            rKfrm.txtTaxSample.Text = Mytable8.Fields.Item("sampletax").Value
            rKfrm.Combo16.Text = Mytable8.Fields.Item("saletaxRetail").Value
            rKfrm.Combo11.Text = Mytable8.Fields.Item("touttax").Value


            rKfrm.Combo19.Text = IIf(IsDBNull(Mytable8.Fields.Item("PURTAXRETAIL").Value), "", Mytable8.Fields.Item("PURTAXRETAIL").Value)
            rKfrm.Combo21.Text = IIf(IsDBNull(Mytable8.Fields.Item("TINTAXRETAIL").Value), "", Mytable8.Fields.Item("TINTAXRETAIL").Value)
            rKfrm.Combo20.Text = IIf(IsDBNull(Mytable8.Fields.Item("TOUTTAXRETAIL").Value), "", Mytable8.Fields.Item("TOUTTAXRETAIL").Value)

            ' Purchase rate is converted through Val of its text, so a Null (whose text is "")
            ' reaches DecimalUpto24Num as 0. The other rates are passed as stored.
            rKfrm.Text4.Text = DecimalUpto24Num(Val(Mytable8.Fields.Item("purchaserate").Value.ToString))
            rKfrm.Text8.Text = DecimalUpto24Num(Mytable8.Fields.Item("salerate").Value)
            rKfrm.Text14.Text = DecimalUpto24Num(Mytable8.Fields.Item("instrate").Value)
            rKfrm.Text3.Text = DecimalUpto24Num(Mytable8.Fields.Item("msrrate").Value)
            rKfrm.Text30.Text = DecimalUpto24Num(Mytable8.Fields.Item("traderate").Value)
            ' MRP is shown with exactly two decimals, so 45 shows as "45.00".
            rKfrm.Text9.Text = Format(Mytable8.Fields.Item("mrp").Value, "########0.00")
            If IsDBNull(Mytable8.Fields.Item("mbatch").Value) Then
                rKfrm.Combo18.Text = ""
            Else
                rKfrm.Combo18.Text = Mytable8.Fields.Item("mbatch").Value
            End If

            If IsDBNull(Mytable8.Fields.Item("mfg").Value) Then
                rKfrm.Text31.Text = ""
            Else
                rKfrm.Text31.Text = Mytable8.Fields.Item("mfg").Value
            End If

            ' The saleable, sampledetail, prdblock and opening flags each tick their box on True
            ' and untick it on False or Null. For sampledetail, Frame6 is also shown or hidden to
            ' match.
            If Not IsDBNull(Mytable8.Fields.Item("saleable").Value) Then
                If (Mytable8.Fields.Item("saleable").Value = True) Then
                    rKfrm.Check2.Checked = True
                Else
                    If (Mytable8.Fields.Item("saleable").Value = False) Then
                        rKfrm.Check2.Checked = False
                    End If
                End If
            Else
                rKfrm.Check2.Checked = False
            End If
            If Not IsDBNull(Mytable8.Fields.Item("sampledetail").Value) Then
                If (Mytable8.Fields.Item("sampledetail").Value = True) Then
                    rKfrm.Check3.Checked = True
                    rKfrm.Frame6.Visible = True
                Else
                    If (Mytable8.Fields.Item("sampledetail").Value = False) Then
                        rKfrm.Check3.Checked = False
                        rKfrm.Frame6.Visible = False
                    End If
                End If
            Else
                rKfrm.Check3.Checked = False
                rKfrm.Frame6.Visible = False
            End If

            If Not IsDBNull(Mytable8.Fields.Item("prdblock").Value) Then
                If (Mytable8.Fields.Item("prdblock").Value = True) Then
                    rKfrm.Check4.Checked = True

                Else
                    If (Mytable8.Fields.Item("prdblock").Value = False) Then
                        rKfrm.Check4.Checked = False

                    End If
                End If
            Else
                rKfrm.Check4.Checked = False

            End If
            ' This runs after the earlier NoDiscount block. When the value equals True or False it
            ' decides ChkNoDisPrd's final state; when it equals neither, the setting made earlier
            ' stays.
            If Not IsDBNull(Mytable8.Fields.Item("NoDiscount").Value) Then
                If (Mytable8.Fields.Item("NoDiscount").Value = True) Then
                    rKfrm.ChkNoDisPrd.Checked = True

                Else
                    If (Mytable8.Fields.Item("NoDiscount").Value = False) Then
                        rKfrm.ChkNoDisPrd.Checked = False
                    End If
                End If
            Else
                rKfrm.ChkNoDisPrd.Checked = False

            End If

            rKfrm.Text46.Text = Mytable8.Fields.Item("saleableno").Value
            rKfrm.Text37.Text = Mytable8.Fields.Item("sampleconvfactor").Value

            ' Null reads as 0 and so unticks. Any non-zero stored value converts to True and ticks
            ' the box.
            rKfrm.chkShowOnline.Checked = CBool(IIf(IsDBNull(Mytable8.Fields.Item("showonline").Value), 0, Mytable8.Fields.Item("showonline").Value))
            rKfrm.chkViewOnly.Checked = CBool(IIf(IsDBNull(Mytable8.Fields.Item("viewonly").Value), 0, Mytable8.Fields.Item("viewonly").Value))

            If Not IsDBNull(Mytable8.Fields.Item("opening").Value) Then
                If (Mytable8.Fields.Item("opening").Value = True) Then
                    rKfrm.Check1.Checked = True

                Else
                    If (Mytable8.Fields.Item("opening").Value = False) Then
                        rKfrm.Check1.Checked = False
                    End If
                End If
            Else
                rKfrm.Check1.Checked = False

            End If
            ' The product's unit number is sought in Mytable4 through the unit1 index. When it is
            ' not found a message is shown, and txtUnit and txtUnitNo keep their earlier contents.
            Y = Mytable8.Fields.Item("unit").Value
            Mytable4.Seek("=", Y)
            If Not Mytable4.NoMatch Then
                If IsDBNull(Mytable4.Fields.Item("unitname").Value) Then
                    rKfrm.txtUnit.Text = ""
                Else
                    rKfrm.txtUnit.Text = Mytable4.Fields.Item("unitname").Value
                End If

                rKfrm.txtUnitNo.Text = Mytable4.Fields.Item("unitno").Value

            Else
                MsgBox("Unit Not Found")
            End If
            ' The company number is sought in Mytable3 through the party1 index, and the party's
            ' name and pcode fill txtCompany and TextBox1. When it is missing, only a message is
            ' shown.
            Y = Mytable8.Fields.Item("company").Value

            Mytable3.Seek("=", Y)
            If Not Mytable3.NoMatch Then
                If IsDBNull(Mytable3.Fields.Item("pname").Value) Then
                    rKfrm.txtCompany.Text = ""
                Else
                    rKfrm.txtCompany.Text = Mytable3.Fields.Item("pname").Value

                End If
                rKfrm.TextBox1.Text = Mytable3.Fields.Item("pcode").Value
            Else
                MsgBox("Company Not Found")
            End If
            If Mytable8.Fields.Item("ScheduleH").Value = True Then
                rKfrm.chkScheduleH.Checked = True
            Else
                rKfrm.chkScheduleH.Checked = False
            End If
            rKfrm.Command1.Enabled = True

            gststatus = Nothing
            Itcstatus = 0
            status = 0
            gstProdCategory = 0
            r_s_t = Nothing

            ' Composition rows for the product are appended to dgComposition in recordset order,
            ' as name then number. Any clearing of the grid beforehand is the caller's job.
            SQLP = "select compname,compno from prodcompdetail where pno = " & pn
            rs2 = Db.OpenRecordset(SQLP, Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' MoveFirst is needed only when rows exist. For an empty result EOF is already True,
            ' so the loop does not run.
            If rs2.RecordCount > 0 Then rs2.MoveFirst()
            While rs2.EOF = False
                rKfrm.dgComposition.Rows.Add()
                Dim RowNo As Integer = rKfrm.dgComposition.RowCount - 1
                rKfrm.dgComposition.Item(0, RowNo).Value = rs2.Fields.Item("compname").Value
                rKfrm.dgComposition.Item(1, RowNo).Value = rs2.Fields.Item("compno").Value
                rs2.MoveNext()
                RowNo = 0
            End While

            ' RS8 holds the product's stock rows and rs2 its opening-stock rows. The passes below
            ' merge them by batch number into DataGridView1. Its columns are: 0 batch, 1 expiry, 2
            ' opening quantity, 3 free quantity, 4 stock quantity, 5 MRP, 6 sale rate, 7 trade
            ' rate, 8 inst rate, 9 purchase rate, 10 SALETAX, 11 ToutTax, 12 scheme, 13 discount,
            ' 14 godown, 15 opening date, 16 excise, 17 mfg date, 18 net rate.
            SQLStock = "select batchno,expdate,mfgdate,quantity,mrp,traderate,salerate,purchaserate,netrate,instrate, excise,scheme,discount,SALETAX,ToutTax from stock where pno1 = " & pn
            RS8 = Db.OpenRecordset(SQLStock, Dao.RecordsetTypeEnum.dbOpenDynaset)


            SQLOpen = "select batchno,quantity,SALETAX,ToutTax,quantityfree,openingdate,expdate,mfgdate,mrp,traderate, salerate,purchaserate,netrate,instrate,excise,scheme,discount,godownname from prodstockopening where pno1 = " & pn
            rs2 = Db.OpenRecordset(SQLOpen, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rs2.RecordCount > 0 Then rs2.MoveFirst()
            ' First pass: for each opening row, every stock row is scanned again from the start.
            ' Each stock row with the same batch adds one combined grid row, and j records that at
            ' least one match occurred. For example, if opening has batch A once and stock has A
            ' twice, two grid rows are added for A.
            While rs2.EOF = False
                j = 0
                If RS8.RecordCount > 0 Then RS8.MoveFirst()
                While RS8.EOF = False
                    Dim no As String = String.Empty
                    ' A Null batch on either side is compared as "", so an opening row and a stock
                    ' row that both lack a batch number are treated as the same batch.
                    no = IIf(IsDBNull(RS8.Fields.Item("batchno").Value), "", RS8.Fields.Item("batchno").Value)
                    Dim ded As String = String.Empty
                    ded = IIf(IsDBNull(rs2.Fields.Item("batchno").Value), "", rs2.Fields.Item("batchno").Value)
                    If no = ded Then
                        ' In a combined row, the batch, quantities, free quantity, godown, taxes
                        ' and opening date come from the opening row. Expiry, mfg date, stock
                        ' quantity and all rates come from the stock row.
                        rKfrm.DataGridView1.Rows.Add()
                        Dim RowNo As Integer = rKfrm.DataGridView1.RowCount - 1
                        rKfrm.DataGridView1.Item(0, RowNo).Value = rs2.Fields.Item("batchno").Value      'Batch
                        rKfrm.ListOldBatch.Items.Add(rs2.Fields.Item("batchno").Value)

                        If IsDBNull(RS8.Fields.Item("expdate").Value) Then      'expdate
                            rKfrm.DataGridView1.Item(1, RowNo).Value = ""
                        Else
                            ' Expiry shows as full day/month/year when UseDateInDMY is set, and as
                            ' month/year otherwise. The mfg date below is always month/year.
                            rKfrm.DataGridView1.Item(1, RowNo).Value = CDate(RS8.Fields.Item("expdate").Value).ToString(If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                        End If

                        If IsDBNull(RS8.Fields.Item("mfgdate").Value) Then      'mfgdate
                            rKfrm.DataGridView1.Item(17, RowNo).Value = ""
                        Else
                            rKfrm.DataGridView1.Item(17, RowNo).Value = CDate(RS8.Fields.Item("mfgdate").Value).ToString("MM/yyyy")
                        End If

                        ' Whole quantities are shown as stored. Fractional ones keep one to three
                        ' decimals, so 2.5 shows as "2.5" and 1.23456 as "1.235".
                        If Int(rs2.Fields.Item("quantity").Value) = rs2.Fields.Item("quantity").Value Then     'quantity
                            rKfrm.DataGridView1.Item(2, RowNo).Value = rs2.Fields.Item("quantity").Value
                        Else
                            rKfrm.DataGridView1.Item(2, RowNo).Value = Format(rs2.Fields.Item("quantity").Value, "#########0.0##")
                        End If

                        rKfrm.DataGridView1.Item(14, RowNo).Value = rs2.Fields.Item("godownname").Value

                        If Not IsDBNull(rs2.Fields.Item("SALETAX").Value) Then
                            rKfrm.DataGridView1.Item(10, RowNo).Value = rs2.Fields.Item("SALETAX").Value
                        Else
                            rKfrm.DataGridView1.Item(10, RowNo).Value = ""
                        End If

                        If Not IsDBNull(rs2.Fields.Item("ToutTax").Value) Then
                            rKfrm.DataGridView1.Item(11, RowNo).Value = rs2.Fields.Item("ToutTax").Value
                        Else
                            rKfrm.DataGridView1.Item(11, RowNo).Value = ""
                        End If

                        If Int(rs2.Fields.Item("quantityfree").Value) = rs2.Fields.Item("quantityfree").Value Then     'quantityfree
                            rKfrm.DataGridView1.Item(3, RowNo).Value = rs2.Fields.Item("quantityfree").Value
                        Else
                            rKfrm.DataGridView1.Item(3, RowNo).Value = Format(rs2.Fields.Item("quantityfree").Value, "########0.0##")
                        End If

                        If RS8.Fields.Item("quantity").Value <> 0 Then
                            If Int(RS8.Fields.Item("quantity").Value) = RS8.Fields.Item("quantity").Value Then     'quantity
                                rKfrm.DataGridView1.Item(4, RowNo).Value = RS8.Fields.Item("quantity").Value
                            Else
                                rKfrm.DataGridView1.Item(4, RowNo).Value = Format(RS8.Fields.Item("quantity").Value, "########0.0##")
                            End If
                        Else
                            rKfrm.DataGridView1.Item(4, RowNo).Value = "0"
                        End If


                        rKfrm.DataGridView1.Item(5, RowNo).Value = Format(RS8.Fields.Item("mrp").Value, "########0.00")
                        rKfrm.DataGridView1.Item(7, RowNo).Value = DecimalUpto24Num(RS8.Fields.Item("traderate").Value)
                        rKfrm.DataGridView1.Item(6, RowNo).Value = DecimalUpto24Num(RS8.Fields.Item("salerate").Value)
                        rKfrm.DataGridView1.Item(9, RowNo).Value = DecimalUpto24Num(RS8.Fields.Item("purchaserate").Value)
                        rKfrm.DataGridView1.Item(18, RowNo).Value = Val(RS8.Fields.Item("netrate").Value.ToString)  'netrate
                        rKfrm.DataGridView1.Item(8, RowNo).Value = DecimalUpto24Num(RS8.Fields.Item("instrate").Value)
                        rKfrm.DataGridView1.Item(16, RowNo).Value = DecimalUpto24Num(Val(RS8.Fields.Item("excise").Value.ToString))
                        rKfrm.DataGridView1.Item(12, RowNo).Value = RS8.Fields.Item("scheme").Value.ToString
                        rKfrm.DataGridView1.Item(13, RowNo).Value = Format(RS8.Fields.Item("discount").Value, "########0.00")
                        If IsDBNull(rs2.Fields.Item("openingdate").Value) Then      'openingdate
                            rKfrm.DataGridView1.Item(15, RowNo).Value = ""
                        Else
                            rKfrm.DataGridView1.Item(15, RowNo).Value = CDate(rs2.Fields.Item("openingdate").Value).ToString("dd/MM/yyyy")
                        End If
                        j = 1
                        RowNo = 0
                    End If
                    RS8.MoveNext()

                    no = Nothing
                    ded = Nothing
                End While
                ' An opening batch with no stock row at all still gets a grid row. Its values are
                ' taken only from the opening row, and column 4 is "0" because there is no stock
                ' quantity.
                If j = 0 Then
                    rKfrm.DataGridView1.Rows.Add()
                    Dim RowNo As Integer = rKfrm.DataGridView1.RowCount - 1
                    rKfrm.DataGridView1.Item(0, RowNo).Value = rs2.Fields.Item("batchno").Value        'BATCH
                    rKfrm.ListOldBatch.Items.Add(rs2.Fields.Item("batchno").Value)
                    If IsDBNull(rs2.Fields.Item("expdate").Value) Then      'expdate
                        rKfrm.DataGridView1.Item(1, RowNo).Value = ""
                    Else
                        rKfrm.DataGridView1.Item(1, RowNo).Value = CDate(rs2.Fields.Item("expdate").Value).ToString(If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    End If

                    If IsDBNull(rs2.Fields.Item("mfgdate").Value) Then      'mfgdate
                        rKfrm.DataGridView1.Item(17, RowNo).Value = ""
                    Else
                        rKfrm.DataGridView1.Item(17, RowNo).Value = CDate(rs2.Fields.Item("mfgdate").Value).ToString("MM/yyyy")
                    End If

                    rKfrm.DataGridView1.Item(2, RowNo).Value = rs2.Fields.Item("quantity").Value       'quantity

                    rKfrm.DataGridView1.Item(14, RowNo).Value = rs2.Fields.Item("godownname").Value

                    If Not IsDBNull(rs2.Fields.Item("SALETAX").Value) Then
                        rKfrm.DataGridView1.Item(10, RowNo).Value = rs2.Fields.Item("SALETAX").Value
                    Else
                        rKfrm.DataGridView1.Item(10, RowNo).Value = ""
                    End If

                    If Not IsDBNull(rs2.Fields.Item("ToutTax").Value) Then
                        rKfrm.DataGridView1.Item(11, RowNo).Value = rs2.Fields.Item("ToutTax").Value
                    Else
                        rKfrm.DataGridView1.Item(11, RowNo).Value = ""
                    End If

                    rKfrm.DataGridView1.Item(3, RowNo).Value = rs2.Fields.Item("quantityfree").Value       'free
                    rKfrm.DataGridView1.Item(4, RowNo).Value = "0"   'sale
                    rKfrm.DataGridView1.Item(5, RowNo).Value = Format(rs2.Fields.Item("mrp").Value, "########0.00")       'mrp
                    rKfrm.DataGridView1.Item(7, RowNo).Value = DecimalUpto24Num(rs2.Fields.Item("traderate").Value)
                    rKfrm.DataGridView1.Item(6, RowNo).Value = DecimalUpto24Num(rs2.Fields.Item("salerate").Value)
                    rKfrm.DataGridView1.Item(9, RowNo).Value = DecimalUpto24Num(rs2.Fields.Item("purchaserate").Value)
                    rKfrm.DataGridView1.Item(18, RowNo).Value = Val(rs2.Fields.Item("netrate").Value.ToString)     'netrate
                    rKfrm.DataGridView1.Item(8, RowNo).Value = DecimalUpto24Num(rs2.Fields.Item("instrate").Value)
                    rKfrm.DataGridView1.Item(16, RowNo).Value = DecimalUpto24Num(Val(rs2.Fields.Item("excise").Value.ToString))     'excise
                    rKfrm.DataGridView1.Item(12, RowNo).Value = rs2.Fields.Item("scheme").Value.ToString       'scheme
                    rKfrm.DataGridView1.Item(13, RowNo).Value = Format(rs2.Fields.Item("discount").Value, "########0.00")       'discount
                    rKfrm.DataGridView1.Item(15, RowNo).Value = Format(rs2.Fields.Item("openingdate").Value, "dd/MM/yyyy")
                    RowNo = 0

                End If
                rs2.MoveNext()
            End While
            ' Third pass: each stock row whose batch is not already in column 0 of any grid row is
            ' added as a stock-only row with empty opening columns. For example, opening batches A
            ' and B with stock batches A and C give grid rows A (combined), B (opening only) and C
            ' (stock only).
            If RS8.RecordCount > 0 Then RS8.MoveFirst()
            ' HasStock is set once the product has any stock row, whether or not that row was
            ' merged above.
            If RS8.RecordCount > 0 Then HasStock = 1
            While RS8.EOF = False
                Add1 = 0
                ' Add1 becomes 1 when any grid row, including combined and opening-only rows,
                ' already carries this stock row's batch, which blocks a duplicate row.
                For i = 0 To rKfrm.DataGridView1.Rows.Count - 1
                    Dim sh As String = String.Empty
                    sh = IIf(IsDBNull(RS8.Fields.Item("batchno").Value), "", RS8.Fields.Item("batchno").Value)
                    If sh = rKfrm.DataGridView1.Item(0, i).Value Then       'batchno
                        Add1 = 1
                    End If
                Next
                If Add1 = 0 Then    'if the batch is not found in consolidated table
                    rKfrm.DataGridView1.Rows.Add()
                    Dim RowNo As Integer = rKfrm.DataGridView1.RowCount - 1
                    rKfrm.DataGridView1.Item(0, RowNo).Value = RS8.Fields.Item("batchno").Value
                    rKfrm.ListOldBatch.Items.Add(RS8.Fields.Item("batchno").Value)
                    If IsDBNull(RS8.Fields.Item("expdate").Value) Then      'expdate
                        rKfrm.DataGridView1.Item(1, RowNo).Value = ""
                    Else
                        rKfrm.DataGridView1.Item(1, RowNo).Value = CDate(RS8.Fields.Item("expdate").Value).ToString(If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    End If

                    If IsDBNull(RS8.Fields.Item("mfgdate").Value) Then      'mfgdate
                        rKfrm.DataGridView1.Item(17, RowNo).Value = ""
                    Else
                        rKfrm.DataGridView1.Item(17, RowNo).Value = CDate(RS8.Fields.Item("mfgdate").Value).ToString("MM/yyyy")
                    End If

                    If Int(RS8.Fields.Item("quantity").Value) = RS8.Fields.Item("quantity").Value Then     'quantity
                        rKfrm.DataGridView1.Item(4, RowNo).Value = RS8.Fields.Item("quantity").Value
                    Else
                        rKfrm.DataGridView1.Item(4, RowNo).Value = Format(RS8.Fields.Item("quantity").Value, "########0.0##")
                    End If
                    ' R1 becomes True only for a stock-only batch with a quantity above zero.
                    ' Matched batches never set it.
                    If RS8.Fields.Item("quantity").Value > 0 Then
                        R1 = True
                    End If
                    rKfrm.DataGridView1.Item(2, RowNo).Value = ""    'consolidated qty
                    rKfrm.DataGridView1.Item(3, RowNo).Value = ""    'consolidated free
                    rKfrm.DataGridView1.Item(14, RowNo).Value = ""    'consolidated godown
                    rKfrm.DataGridView1.Item(5, RowNo).Value = Format(RS8.Fields.Item("mrp").Value, "########0.00")       'mrp
                    rKfrm.DataGridView1.Item(7, RowNo).Value = DecimalUpto24Num(RS8.Fields.Item("traderate").Value)       'trade rate
                    rKfrm.DataGridView1.Item(6, RowNo).Value = DecimalUpto24Num(RS8.Fields.Item("salerate").Value)    'salerate
                    rKfrm.DataGridView1.Item(9, RowNo).Value = DecimalUpto24Num(RS8.Fields.Item("purchaserate").Value)       'purchaserate
                    rKfrm.DataGridView1.Item(18, RowNo).Value = Val(RS8.Fields.Item("netrate").Value.ToString)         'netrate
                    rKfrm.DataGridView1.Item(8, RowNo).Value = DecimalUpto24Num(RS8.Fields.Item("instrate").Value)      'instrate
                    rKfrm.DataGridView1.Item(16, RowNo).Value = DecimalUpto24Num(Val(RS8.Fields.Item("excise").Value.ToString))     'excise

                    If Not IsDBNull(RS8.Fields.Item("SALETAX").Value) Then
                        rKfrm.DataGridView1.Item(10, RowNo).Value = RS8.Fields.Item("SALETAX").Value
                    Else
                        rKfrm.DataGridView1.Item(10, RowNo).Value = ""
                    End If

                    If Not IsDBNull(RS8.Fields.Item("ToutTax").Value) Then
                        rKfrm.DataGridView1.Item(11, RowNo).Value = RS8.Fields.Item("ToutTax").Value
                    Else
                        rKfrm.DataGridView1.Item(11, RowNo).Value = ""
                    End If

                    rKfrm.DataGridView1.Item(12, RowNo).Value = RS8.Fields.Item("scheme").Value.ToString       'scheme
                    rKfrm.DataGridView1.Item(13, RowNo).Value = Format(RS8.Fields.Item("discount").Value, "########0.00")       'discount
                    rKfrm.DataGridView1.Item(15, RowNo).Value = ""    'openingdate
                    RowNo = 0
                End If
                RS8.MoveNext()
            End While

            ' With such stock present, pack2 (Text6) is locked unless its value is 0, and a filled
            ' unit is locked. Otherwise a filled unit is locked only when FindProduct on pno1
            ' returns more than 0.
            If R1 = True Then
                If Val(rKfrm.Text6.Text.Trim) = 0 Then

                Else
                    rKfrm.Text6.Enabled = False
                End If
                If Not rKfrm.txtUnit.Text.Trim = "" Then rKfrm.txtUnit.Enabled = False
            Else
                If FindProduct(CLng(Mytable8.Fields.Item("pno1").Value)) > 0 Then
                    If (rKfrm.txtUnit.Text.Trim <> "") Then rKfrm.txtUnit.Enabled = False
                End If
            End If

            ' Any stock row forces the opening checkbox on and shows Frame2. This overrides the
            ' value set from the opening field earlier.
            If HasStock = 1 Then
                rKfrm.Check1.Checked = True
                rKfrm.Frame2.Visible = True
            End If
            Dim rsGroup As ADODB.Recordset
            Dim cnt As Integer
            ' Frame2 is disabled only when the masterlock parameter is on and the logged-in
            ' operator's group number is 3 or more. The right join keeps an operator with no
            ' group, and iif turns the missing group into 0, which leaves Frame2 enabled. An
            ' operator name with no match, where cnt is 0, also leaves it enabled. Names are
            ' compared in upper case, so "admin" and "ADMIN" match.
            If KbModCommonForAll.GetParameterDataTable("masterlock", False, 0) = True Then
                rsGroup = New ADODB.Recordset
                SQLQ = "select iif(OperatorGroup.sno is null,0,OperatorGroup.sno) from OperatorGroup right join Operator on OperatorGroup.sno = Operator.group where UCase(Operator.UserName)='" & LoginOperator.ToUpper & "'"
                rsGroup.Open(SQLQ, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                cnt = rsGroup.RecordCount()
                If cnt > 0 Then
                    If rsGroup.Fields(0).Value >= 3 Then
                        rKfrm.Frame2.Enabled = False
                    Else
                        rKfrm.Frame2.Enabled = True
                    End If
                Else
                    rKfrm.Frame2.Enabled = True
                End If
                If rsGroup Is Nothing = False Then rsGroup.Close()
            Else
                rKfrm.Frame2.Enabled = True
            End If

            rstr2 = pn.ToString.Trim()
            Dim rs9 As New ADODB.Recordset
            Dim rstr4 As String = String.Empty
            Dim cnt2 As Integer = 0
            ' The billing rules for the product are read as quantity ranges (FromQty to ToQty)
            ' with a billing basis, one grid row each.
            rstr4 = "Select * from ProductBillingOn where pno1 = " & pn & ""
            rs9.Open(rstr4, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            cnt2 = rs9.RecordCount
            If cnt2 > 0 Then

                While rs9.EOF = False
                    ' The query already filters on pno1, so each returned row passes this check.
                    ' After MoveNext, Exit While leaves the loop once the last row has been read.
                    If rs9.Fields("pno1").Value = pn Then
                        rKfrm.dg.Rows.Add()

                        ' Unlike the other grids, the row filled here is RowCount - 2, the row
                        ' just before dg's last row.
                        Dim RowNo As Integer = rKfrm.dg.RowCount - 2
                        rKfrm.dg.Item(0, RowNo).Value = rs9.Fields("FromQty").Value
                        rKfrm.dg.Item(1, RowNo).Value = rs9.Fields("ToQty").Value
                        rKfrm.dg.Item(2, RowNo).Value = rs9.Fields("billingon").Value
                        rs9.MoveNext()
                        If rs9.EOF = True Then Exit While
                        RowNo = 0

                    End If
                End While
                ' These locals are cleared only when billing rows were found. They have no effect
                ' on the form.
                i = 0
                Add1 = 0
                HasStock = 0
                j = 0
                rs2 = Nothing
                Y = 0
                pn = 0
                RS8 = Nothing
                rstr2 = Nothing
                sp = Nothing
                rsGroup = Nothing
                cnt = 0
                rs9 = Nothing
                rstr4 = Nothing
                cnt2 = Nothing
                SQLP = Nothing
                SQLStock = Nothing
                SQLOpen = Nothing
                SQLQ = Nothing
            End If
            ' When billing rows were found, rs9 was set to Nothing just above and this Close is
            ' skipped. The recordset is closed here only when the product had no billing rows.
            If rs9 Is Nothing = False Then rs9.Close()


            ' Adding rows can leave a cell selected in DataGridView1, so the selection is cleared
            ' and the loaded grid opens with nothing highlighted.
            rKfrm.DataGridView1.ClearSelection()
        End If

    End Sub

End Module
