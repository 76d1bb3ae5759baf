' Loads a saved multi-journal voucher, keyed by its number, into the multi-voucher form and its
' reverse-charge companion form for editing. The routine reads the mjournal header row for
' round-off and the reverse-charge and advance-payment flags. It then reads the matching
' mjournalrevchargedetail rows into RKFlexGrid, looks up each product name, and recomputes the
' totals. Finally it hands the same number to the account group-head reader. The main grid is
' cleared and the voucher design is reapplied before any data is read.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao
Imports pmsConfig.pmsINI
Imports Microsoft.Win32

Imports Newtonsoft.Json
Imports pmsModule
Imports FGx = AxMSHierarchicalFlexGridLib

Partial Module SK_ModMultiVoucher

    Sub MJRLVoucherRecordRead(ByVal frmVhr As SK_FrmMultiVoucher, ByVal P_Mno As Object, ByVal pmsFrmRevChargeVHR As Object, Optional ByVal OnlyShowAdv As Object = 0, Optional ByVal frmAcGroupHeadJRL As Object = Nothing)
        ' Any failing statement is skipped and the routine continues, so a missing field or a bad
        ' value can leave a label or grid cell unset without stopping the load.
        On Error Resume Next

        Dim D As Integer

        Dim Tamt As Double
        Dim tgrid As Integer

        Dim rPno As String = ""
        Dim Mno As String = ""
        Dim ItemName As String = ""
        Dim rst As Recordset
        Dim sql As Object
        Dim sql1 As String = ""
        Dim SQl2 As String = ""
        Dim rCount, rcountTax As Integer

        Mno = P_Mno
        If OnlyShowAdv = 0 Then
        End If
        frmVhr.MSHFlexGrid1.ClearStructure()
        frmVhr.MSHFlexGrid1.Rows = 0
        frmVhr.MSHFlexGrid1.Clear()

        ' The design is applied to the default form instance, not to frmVhr.
        SK_GetVchTypeDesign(My.Forms.SK_FrmMultiVoucher)
        ' DAO Seek needs the table's Index set first, so the indexes are assigned before mytable11
        ' is positioned on the key Mno.
        Mytable3.Index = "party1"

        mytable11.Index = "Mjournal1"

        Mytable13.Index = "Mjournaldetail1"

        Mytable20.Index = "groupaccount1"
        Mytable52.Index = "district1"

        mytable11.Seek("=", Mno)


        PMS.Menu7 = 8012


        frmVhr.Text = "Multi Journal Edit"
        frmVhr.Command3.Text = "&Modify"
        ' These reverse-charge labels start at zero so the header values read below, or zero if
        ' there is no header row, are what remain.
        pmsFrmRevChargeVHR.lblexcisecs.text = 0
        pmsFrmRevChargeVHR.lblproddisc.text = 0
        pmsFrmRevChargeVHR.lbldiscounton.text = 0
        pmsFrmRevChargeVHR.lbldiscpercent.text = 0
        pmsFrmRevChargeVHR.lblcashdiscamt.text = 0
        pmsFrmRevChargeVHR.lblotherAdj.text = 0
        pmsFrmRevChargeVHR.lblfrieght.text = 0

        Dim AmtRe As Double
        ' Single quotes in the number are doubled so it stays inside the SQL string literal.
        sql = "select * from mjournal where mno='" & Replace(Mno, "'", "''") & "'"
        rst = Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)
        If rst.RecordCount > 0 Then
            rst.MoveFirst()
            pmsFrmRevChargeVHR.lbltotAmt.text = Format(Val(rst.Fields("RevTotalAmt").Value.ToString), "########0.00")
            pmsFrmRevChargeVHR.lbltaxamt.text = Format(Val(rst.Fields("Revprodtax").Value.ToString), "########0.00")
            pmsFrmRevChargeVHR.lblproddisc.text = Format(Val(rst.Fields("Revproddis").Value.ToString), "########0.00")
            pmsFrmRevChargeVHR.lblroundedoff.text = Format(Val(rst.Fields("revroundedoff").Value.ToString), "########0.00")
            pmsFrmRevChargeVHR.lbqltotAmt.Text = pmsFrmRevChargeVHR.lbltotAmt.text
            pmsFrmRevChargeVHR.lbqproddisc.Text = pmsFrmRevChargeVHR.lblproddisc.text
            ' Round-off is the rounded net minus the raw net. If RoundT returns 100.00 for a net
            ' of 100.40, the round-off shows -0.40 and the voucher amount shows 100.00.
            AmtRe = (Val(pmsFrmRevChargeVHR.lbqltotAmt.text) - Val(pmsFrmRevChargeVHR.lbqproddisc.text))
            pmsFrmRevChargeVHR.lbqroundedoff.Text = Format(Val(pms.RoundT(AmtRe, "RoundedValuePur") - AmtRe), "########0.00")
            pmsFrmRevChargeVHR.lbvoucheramt.Text = Format(Val(pms.RoundT(AmtRe, "RoundedValuePur")), "########0.00")
            Dim CheckRev As Integer = 0
            Dim blAdv As Integer = 0
            ' Null, empty or any value other than 1 counts as off. The checkbox is only ever set
            ' here, never cleared.
            If IsDBNull(rst.Fields("ReverseChargeBasis").Value) = True Then
                CheckRev = 0
            Else
                If rst.Fields("ReverseChargeBasis").Value.ToString = "" Then
                    CheckRev = 0
                Else
                    If rst.Fields("ReverseChargeBasis").Value = 1 Then
                        CheckRev = 1
                    Else
                        CheckRev = 0

                    End If
                End If
            End If
            If CheckRev = 1 Then
                frmVhr.cbReverserChargeBasis.Checked = True
            End If

            ' Same rule as the reverse-charge flag: only a stored 1 ticks the advance-payment box.
            If IsDBNull(rst.Fields("isAdvancePayment").Value) = True Then
                blAdv = 0
            Else
                If rst.Fields("isAdvancePayment").Value.ToString = "" Then
                    blAdv = 0
                Else
                    If rst.Fields("isAdvancePayment").Value = 1 Then
                        blAdv = 1
                    Else
                        blAdv = 0

                    End If
                End If
            End If

            If blAdv = 1 Then
                frmVhr.cbAdvancePayment.Checked = True
            End If
        End If
        Dim rsttt As Recordset
        With pmsFrmRevChargeVHR

            .lblCallerForm.text = "MJRL"
            ' These totals are zeroed again because the detail loop below rebuilds them from the
            ' grid rows. The lbq and voucher-amount labels keep the header-based values unless
            ' detail rows exist.
            .lbltotAmt.text = 0
            .lbltaxamt.text = 0
            .lblproddisc.text = 0
            .lblGross.text = 0

            sql1 = ""
            rCount = 0
            rcountTax = 0
            'Shows Records in Reverse Charge
            sql1 = "select * from mjournalrevchargedetail where sno='" & Replace(Mno, "'", "''") & "' and invtype='MJRL'"
            rsttt = Db.OpenRecordset(sql1, RecordsetTypeEnum.dbOpenDynaset)
            rcountTax = rsttt.RecordCount
            If rcountTax > 0 Then
                ' UID comes from the first detail row only.
                .Label24.text = rsttt.Fields("UID").Value
                Do While Not rsttt.EOF
                    If rsttt.Fields("sno").Value = Mno Then
                        ' Each record adds a row and is written into row D-1, the row that was
                        ' last before the add. If the grid starts with two rows and holds three
                        ' records, Rows goes 3, 4, 5, the records land in rows 1 to 3, and the
                        ' trim after the loop leaves 4.
                        D = .RKFlexGrid.Rows
                        .RKFlexGrid.Rows = D + 1
                        rPno = rsttt.Fields("pno1").Value
                        ' Val turns pno1 into a number for the numeric itemno match; non-numeric
                        ' text becomes 0. If no product is found, the item name is left blank.
                        SQl2 = "select * from productServe where itemno=" & Val(rPno) & "" & ""
                        rst = Db.OpenRecordset(SQl2, RecordsetTypeEnum.dbOpenDynaset)
                        rCount = rst.RecordCount
                        If rCount > 0 Then
                            ItemName = rst.Fields("itemname").Value
                        Else
                            ItemName = ""
                        End If
                        .RKFlexGrid.set_TextMatrix(D - 1, 0, ItemName)
                        .RKFlexGrid.set_TextMatrix(D - 1, 13, rsttt.Fields("invtype").Value)
                        .RKFlexGrid.set_TextMatrix(D - 1, 12, rsttt.Fields("pno1").Value)
                        .RKFlexGrid.set_TextMatrix(D - 1, 7, rsttt.Fields("taxplan").Value)
                        .RKFlexGrid.set_TextMatrix(D - 1, 10, Format(Val(rsttt.Fields("taxamt").Value.ToString), "########0.00"))
                        .RKFlexGrid.set_TextMatrix(D - 1, 1, rsttt.Fields("batchno").Value)
                        .RKFlexGrid.set_TextMatrix(D - 1, 4, Format(Val(rsttt.Fields("quantity").Value.ToString), "########0.00"))
                        .RKFlexGrid.set_TextMatrix(D - 1, 5, Format(Val(rsttt.Fields("freequantity").Value.ToString), "########0.00"))
                        .RKFlexGrid.set_TextMatrix(D - 1, 3, Format(Val(rsttt.Fields("purchaserate").Value.ToString), "########0.00"))
                        .RKFlexGrid.set_TextMatrix(D - 1, 2, rsttt.Fields("ProdPack").Value)
                        .RKFlexGrid.set_TextMatrix(D - 1, 6, Format(Val(rsttt.Fields("discountper").Value.ToString), "########0.00"))
                        .RKFlexGrid.set_TextMatrix(D - 1, 8, rsttt.Fields("scheme").Value)
                        .RKFlexGrid.set_TextMatrix(D - 1, 11, Format(Val(rsttt.Fields("total").Value.ToString), "########0.00"))

                        .RKFlexGrid.set_TextMatrix(D - 1, 9, Format(Val(rsttt.Fields("discountamount").Value.ToString), "########0.00"))

                        .RKFlexGrid.set_TextMatrix(D - 1, 14, rsttt.Fields("mrp").Value)
                        .RKFlexGrid.set_TextMatrix(D - 1, 15, rsttt.Fields("UIDNO").Value)
                        .RKFlexGrid.set_TextMatrix(D - 1, 16, rsttt.Fields("gstProdCategory").Value)
                        .RKFlexGrid.set_TextMatrix(D - 1, 17, rsttt.Fields("onamt").Value)
                        ' Running totals are read back from grid columns 11, 10 and 9, so they add
                        ' the already formatted two-decimal values.
                        .lbltotAmt.text = (Val(.lbltotAmt.text) + Val(.RKFlexGrid.get_TextMatrix(D - 1, 11)))
                        .lbltaxamt.text = (Val(.lbltaxamt.text) + Val(.RKFlexGrid.get_TextMatrix(D - 1, 10)))
                        .lblproddisc.text = (Val(.lblproddisc.text) + Val(.RKFlexGrid.get_TextMatrix(D - 1, 9)))
                    End If
                    rsttt.MoveNext()
                    If rsttt.EOF Then Exit Do
                Loop

                ' Removes the surplus row left by adding one row per record ahead of writing it.
                .RKFlexGrid.Rows = .RKFlexGrid.Rows - 1
                tgrid = .RKFlexGrid.Rows - 1
                ' tgrid is the row count minus one after the trim, shown as the line count.
                .Label13.text = Val(tgrid)
                .lbltotAmt.text = Format(Val(.lbltotAmt.text), "###0.00")
                .lbltaxamt.text = Format(Val(.lbltaxamt.text), "###0.00")
                .lblproddisc.text = Format(Val(.lblproddisc.text), "###0.00")
                ' Gross includes tax, but the round-off below uses total minus discount only. With
                ' a total of 1000, tax 50 and discount 20, gross rounds 1030 while the voucher
                ' amount rounds 980.
                Tamt = (Val(.lbltotAmt.text) + Val(.lbltaxamt.text) - Val(.lblproddisc.text))
                .lblGross.text = Format(pms.RoundT(Tamt, "RoundedValuePur"), "########0.00")
                .lbqltotAmt.Text = .lbltotAmt.text
                .lbqproddisc.Text = .lblproddisc.text
                Dim AmtRev As Double
                AmtRev = (Val(.lbqltotAmt.text) - Val(.lbqproddisc.text))
                .lbqroundedoff.Text = Format(Val(pms.RoundT(AmtRev, "RoundedValuePur") - AmtRev), "########0.00")
                .lbvoucheramt.Text = Format(Val(pms.RoundT(AmtRev, "RoundedValuePur")), "########0.00")

            End If
            ' The detail recordset is closed here whether or not it returned rows; the product
            ' lookup recordset in rst is not.
            If Not rsttt Is Nothing Then rsttt.Close()

            'to read account group heads 
            mdlAcGroupHeadSelection.pmsReadAcGroupHeadData(frmAcGroupHeadJRL, Mno, "MJRL")

            ' Excise, freight, cash discount and other-adjustment fields are hidden because this
            ' voucher type loads none of them.
            .Label5.Visible = False
            .lbldiscounton.Visible = False
            .Line4.Visible = False
            .Label7.Visible = False
            .lbldiscpercent.Visible = False
            .lblcashdiscamt.Visible = False
            .lblcashdiscounton.Visible = False
            .Label8.Visible = False
            .lblexcisecs.Visible = False
            .Label9.Visible = False
            .lblfrieght.Visible = False
            .Label10.Visible = False
            .lblotherAdj.Visible = False
        End With

        ' Locals are reset before return; none of these values leave the routine.
        Tamt = 0
        tgrid = 0

        rPno = Nothing
        Mno = Nothing
        sql1 = Nothing
        rst = Nothing
        SQl2 = Nothing
        rCount = Nothing
        ItemName = Nothing
        rcountTax = Nothing
        D = Nothing
        rsttt = Nothing
    End Sub

End Module
