' Shows the shared SK_FrmRNPD dialog beside a quantity text box so the user can enter three
' counts, then writes the total units back into that box and returns the counts as a
' "count1-count2-count3" string. SKP_ReturnCpack takes the units for each level from the product's
' noofcase, Packing and DPack columns, and stores the per-level rates it settles on back to the
' Product table. When the RateCaseDozen parameter is set, it also prefills those rates and derives
' a unit rate from them. SKP_ReturnCpack_Prod does the same entry with multipliers read from a
' passed form, with no database work. Both reset the dialog before showing it modally and continue
' only when its Text4 box holds a positive number after it closes.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module PmsUtl

    Public Function SKP_ReturnCpack(ByRef P_Pno As Object, ByRef P_Nbox As System.Windows.Forms.TextBox, Optional ByRef P_PackingQty As Object = Nothing, Optional ByRef B_Prate As Object = Nothing, Optional ByRef currentrates As Object = Nothing, Optional UseFor As String = "SALE") As Object
        ' Any failing statement is skipped, not raised. A missing B_Prate leaves drate at 0, and
        ' an unmatched product leaves the counts and rates at 0.
        On Error Resume Next
        Dim i, j, Hcpack, cpackval, Pcpack, DCcpackval, casesqty, packingqty, dpackingQty, rcase, rperpack, rperdpack, TQTY As Double
        Dim K, mstage, nstage As Integer


        Dim aaa, acpack, Ppack, Dpack, DDpack As String
        Dim Rppack, RDpack, nodisppnt, Msg, nd1, nd2, nd3 As String
        Dim Ax, Ay, Ar3, Ar4, Bx, By, crate As Integer
        Dim drate, drate2 As Double
        Dim calculateratesalesrate As Boolean = False
        ' drate keeps the caller's unit rate as typed. It is the fallback when a level's rate box
        ' is empty and the test for overwriting B_Prate.
        SK_FrmRNPD.txtProductCode.Text = P_Pno
        drate = Val(B_Prate.Text)
        ' Any matching row turns on rate mode. This shows the three rate boxes, prefills them from
        ' the product, and lets a rate derived from them replace B_Prate.
        Dim GetParaData() As DataRow = ELDETRO.KbModCommonForAll.GetParameter2DataTable("FieldName1='RateCaseDozen' and FieldValue1=-1", False, 0, False)
        If GetParaData.Length > 0 Then
            SK_FrmRNPD.Height = SK_FrmRNPD.Height
            SK_FrmRNPD.Label4.Visible = True
            SK_FrmRNPD.Text5.Visible = True
            SK_FrmRNPD.Text6.Visible = True
            SK_FrmRNPD.Text7.Visible = True
            calculateratesalesrate = True
        Else
            SK_FrmRNPD.Label4.Visible = False
            SK_FrmRNPD.Text5.Visible = False
            SK_FrmRNPD.Text6.Visible = False
            SK_FrmRNPD.Text7.Visible = False
        End If
        Dim Rt As RECT
        Dim ADOcn As ADODB.Connection
        Dim ADORs As ADODB.Recordset
        Dim mqry As String = String.Empty
        Dim caserate, packrate, dpackrate As Double
        ' The dialog opens only for a product number with a positive numeric value. Otherwise
        ' nothing is shown and the result is Nothing.
        If (Val(P_Pno) > 0) Then
            SK_FrmRNPD.Text1.Text = ""
            SK_FrmRNPD.Text2.Text = ""
            SK_FrmRNPD.Text3.Text = ""
            ' Text4 is preset to "5". The work after the dialog runs only if it is still positive
            ' when the dialog closes.
            SK_FrmRNPD.Text4.Text = "5"
            ' GetWindowRect gives the box's screen rectangle. The dialog goes above the box when
            ' its top is larger than the dialog height, otherwise just below its bottom.
            Call GetWindowRect(P_Nbox.Handle.ToInt32, Rt)
            Ar4 = Rt.Top
            Ar3 = Rt.Left_Renamed
            Ay = Rt.bottom
            If Ar4 > SK_FrmRNPD.Height Then
                SK_FrmRNPD.Top = Ar4 - SK_FrmRNPD.Height
            Else
                SK_FrmRNPD.Top = Ay
            End If
            ' Bx centres the dialog on the box, crate lines up the right edges, and By lines up
            ' the left edges. Example: box left 1000, box width 200, dialog width 600 gives Bx 800
            ' and crate 600. The centred spot is used unless it passes the screen-width bound, and
            ' left alignment is used when Bx is not positive.
            Bx = Ar3 + ((P_Nbox.Width - SK_FrmRNPD.Width) / 2)
            By = Ar3
            crate = Ar3 + (P_Nbox.Width - SK_FrmRNPD.Width)
            If Bx > 0 Then
                If Bx + SK_FrmRNPD.Width > VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) Then
                    SK_FrmRNPD.Left = crate
                Else
                    SK_FrmRNPD.Left = Bx
                End If
            Else
                SK_FrmRNPD.Left = By
            End If

            DDpack = ""
            Dpack = ""
            Ppack = ""
            ' Splits the packing text on dashes: "2-3-4" gives DDpack "2", Dpack "3", Ppack "4".
            ' With one dash, as in "2-3", only DDpack is set. With no dash, all three stay empty.
            If P_PackingQty <> "" Then
                mstage = InStr(1, P_PackingQty, "-")

                If mstage > 0 Then
                    DDpack = Mid(P_PackingQty, 1, mstage - 1)

                    nstage = InStr(mstage + 1, P_PackingQty, "-")

                    If nstage > 0 Then
                        Dpack = Mid(P_PackingQty, mstage + 1, nstage - 1 - mstage)
                        Ppack = Mid(P_PackingQty, nstage + 1)
                    End If
                End If

                SK_FrmRNPD.Text1.Text = DDpack
                SK_FrmRNPD.Text2.Text = Dpack
                SK_FrmRNPD.Text3.Text = Ppack
            End If
            ADOcn = New ADODB.Connection
            ADOcn.Open(pms.ADOStrcnn)
            ADORs = New ADODB.Recordset
            ' Any UseFor other than "SALE" (case-insensitive) reads the purchase rate columns; the
            ' unit counts are the same either way. The iif calls turn nulls into 0. The product is
            ' matched on the numeric value of Pno1, with quotes in P_Pno doubled.
            If UseFor.ToUpper = "SALE" Then
                mqry = "Select noofcase, Packing ,DPack, iif(noofcase is null,0,noofcase) as nocases, iif(Packing is null,0,Packing) as ppack,iif(DPack is null,0,DPack) as dDPack,iif(caserate is null,0,caserate) as cRate, iif(packrate is null,0,packrate) as pRate,iif(dpackrate Is null,0,dpackrate) as dRate, iif(currentcaserate Is null,0,currentcaserate) as ccRate, iif(currentpackrate Is null,0,currentpackrate) as pcRate,iif(currentdpackrate Is null,0,currentdpackrate) as dcRate  from Product Where Val(Pno1) = '" & Replace(CStr(P_Pno), "'", "''") & "'"
            Else
                mqry = "Select noofcase, Packing ,DPack, iif(noofcase is null,0,noofcase) as nocases, iif(Packing is null,0,Packing) as ppack,iif(DPack is null,0,DPack) as dDPack,iif(caseratePur is null,0,caseratePur) as cRate, iif(packratePur is null,0,packratePur) as pRate,iif(dpackratePur Is null,0,dpackratePur) as dRate, iif(currentcaseratePur Is null,0,currentcaseratePur) as ccRate, iif(currentpackratePur Is null,0,currentpackratePur) as pcRate,iif(currentdpackratePur Is null,0,currentdpackratePur) as dcRate  from Product Where Val(Pno1) = '" & Replace(CStr(P_Pno), "'", "''") & "'"
            End If
            ' A static cursor makes RecordCount the real row count. rcnt later gates all quantity
            ' work.
            ADORs.Open(mqry, ADOcn, ADODB.CursorTypeEnum.adOpenStatic)
            Dim rcnt As Integer = ADORs.RecordCount
            ' These hold the units in one case, one pack and one smaller pack, the multipliers for
            ' the three counts.
            Dim nocases, ppacknum, dpacknum As Double
            If IsDBNull(ADORs.Fields("nocases").Value) = False Then
                nocases = ADORs.Fields("nocases").Value
            Else
                nocases = 0
            End If
            If IsDBNull(ADORs.Fields("ppack").Value) = False Then
                ppacknum = ADORs.Fields("ppack").Value
            Else
                ppacknum = 0
            End If
            If IsDBNull(ADORs.Fields("dDPack").Value) = False Then
                dpacknum = ADORs.Fields("dDPack").Value
            Else
                dpacknum = 0
            End If
            caserate = 0
            packrate = 0
            dpackrate = 0
            ' In rate mode, each rate box gets a prefill: first the caller's rate times that
            ' level's units when the passed packing had a positive count there, else the stored
            ' current rate, else the stored default rate. Example: rate 2.5, 12 per case and
            ' DDpack "1" give Text7 = 30. Text7, Text6 and Text5 belong to the counts in Text1,
            ' Text2 and Text3.
            If (GetParaData.Length > 0) Then
                caserate = ADORs.Fields("ccRate").Value
                packrate = ADORs.Fields("pcRate").Value
                dpackrate = ADORs.Fields("dcRate").Value
                i = Val(P_Nbox.Text)
                If GetParaData.Length > 0 Then
                    If Val(DDpack) > 0 Then
                        SK_FrmRNPD.Text7.Text = Val(B_Prate.Text) * Val(nocases)
                    End If
                    If Val(Dpack) > 0 Then
                        SK_FrmRNPD.Text6.Text = Val(B_Prate.Text) * Val(ppacknum)
                    End If
                    If Val(Ppack) > 0 Then
                        SK_FrmRNPD.Text5.Text = Val(B_Prate.Text) * Val(dpacknum)
                    End If
                    ' The stored rates are used only when the first prefill left the box empty or
                    ' zero.
                    If Val(SK_FrmRNPD.Text7.Text) = 0 Then
                        If caserate > 0 Then
                            SK_FrmRNPD.Text7.Text = Format(caserate, "#######0.00")
                        Else
                            If ADORs.Fields("crate").Value > 0 Then
                                SK_FrmRNPD.Text7.Text = Format(ADORs.Fields("crate").Value, "#######0.00")
                            End If
                        End If
                    End If
                    If Val(SK_FrmRNPD.Text6.Text) = 0 Then
                        If packrate > 0 Then
                            SK_FrmRNPD.Text6.Text = Format(packrate, "#######0.00")
                        Else
                            If ADORs.Fields("prate").Value > 0 Then
                                SK_FrmRNPD.Text6.Text = Format(ADORs.Fields("prate").Value, "#######0.00")
                            End If
                        End If
                    End If
                    If Val(SK_FrmRNPD.Text5.Text) = 0 Then
                        If dpackrate > 0 Then
                            SK_FrmRNPD.Text5.Text = Format(dpackrate, "#######0.00")
                        Else
                            If ADORs.Fields("drate").Value > 0 Then
                                SK_FrmRNPD.Text5.Text = Format(ADORs.Fields("drate").Value, "#######0.00")
                            End If
                        End If
                    End If
                End If
            End If
            ' Shown modally, so the code below reads whatever the user left in the boxes.
            SK_FrmRNPD.ShowDialog()

            If Val(SK_FrmRNPD.Text4.Text) > 0 Then
                If rcnt > 0 Then
                    ' Each count is multiplied by its level's units. Example: counts 2-3-4 with
                    ' 12, 6 and 1 units give 24 + 18 + 4 = 46.
                    If SK_FrmRNPD.Text1.Text <> "" Then
                        rcase = Val(SK_FrmRNPD.Text1.Text) * Val(nocases)
                    Else
                        rcase = 0
                    End If
                    If SK_FrmRNPD.Text2.Text <> "" Then
                        rperpack = Val(SK_FrmRNPD.Text2.Text) * Val(ppacknum)
                    Else
                        rperpack = 0
                    End If
                    If SK_FrmRNPD.Text3.Text <> "" Then
                        rperdpack = Val(SK_FrmRNPD.Text3.Text) * Val(dpacknum)
                    Else
                        rperdpack = 0
                    End If
                    TQTY = Val(rcase) + Val(rperpack) + Val(rperdpack)
                    ' Each level rate divided by its units gives a unit rate. Later non-empty
                    ' boxes replace earlier ones, so Text5 wins over Text6 and Text6 over Text7.
                    ' Example: Text7 "30" over 12 units gives 2.5, but a non-empty Text5 "4" over
                    ' 1 unit makes it 4. Outside rate mode brate stays 0.
                    Dim brate As Double = 0
                    If GetParaData.Length > 0 Then
                        If SK_FrmRNPD.Text7.Text <> "" Then
                            If Val(nocases) > 0 Then
                                brate = Val(SK_FrmRNPD.Text7.Text) / Val(nocases)
                            End If
                        End If
                        If SK_FrmRNPD.Text6.Text <> "" Then
                            If Val(ppacknum) > 0 Then
                                brate = Val(SK_FrmRNPD.Text6.Text) / Val(ppacknum)
                            End If
                        End If
                        If SK_FrmRNPD.Text5.Text <> "" Then
                            If Val(dpacknum) > 0 Then
                                brate = Val(SK_FrmRNPD.Text5.Text) / Val(dpacknum)
                            End If
                        End If
                    End If
                    ' A zero total returns an empty string and leaves the quantity box, the rate
                    ' box and the table unchanged.
                    If Val(TQTY) = 0 Or brate = -1 Then
                        SKP_ReturnCpack = ""
                    Else
                        ' A zero derived rate only overwrites B_Prate when the caller's rate was
                        ' already zero.
                        If GetParaData.Length > 0 And (Val(brate) > 0 Or drate = 0) Then
                            B_Prate.Text = pms.DecimalUpto24Num(brate)
                        End If

                        P_Nbox.Text = TQTY

                        ' Val turns blank counts into 0, so counts "", "3", "" return "0-3-0".
                        SKP_ReturnCpack = Val(SK_FrmRNPD.Text1.Text) & "-" & Val(SK_FrmRNPD.Text2.Text) & "-" & Val(SK_FrmRNPD.Text3.Text)
                        ' Each level rate is the dialog's box if positive, else the caller's rate
                        ' times that level's units. Example: rate 2.5 with 12 per case and an
                        ' empty Text7 gives 30. Any level whose count is zero then gets rate 0.
                        If Val(SK_FrmRNPD.Text7.Text) > 0 Then
                            caserate = Val(SK_FrmRNPD.Text7.Text)
                        Else
                            caserate = Val(drate) * Val(nocases)
                        End If
                        If Val(SK_FrmRNPD.Text6.Text) > 0 Then
                            packrate = Val(SK_FrmRNPD.Text6.Text)
                        Else
                            packrate = Val(drate) * Val(ppacknum)
                        End If
                        If Val(SK_FrmRNPD.Text5.Text) > 0 Then
                            dpackrate = Val(SK_FrmRNPD.Text5.Text)
                        Else
                            dpackrate = Val(drate) * Val(dpacknum)
                        End If
                        If Val(SK_FrmRNPD.Text1.Text) = 0 Then
                            caserate = 0
                        End If
                        If Val(SK_FrmRNPD.Text2.Text) = 0 Then
                            packrate = 0
                        End If
                        If Val(SK_FrmRNPD.Text3.Text) = 0 Then
                            dpackrate = 0
                        End If
                        ' Passed back through the ByRef argument with two decimals each, such as
                        ' "30.00-0.00-4.00".
                        currentrates = Format(caserate, "#######0.00") & "-" & Format(packrate, "#######0.00") & "-" & Format(dpackrate, "#######0.00")
                        If UseFor.ToUpper = "SALE" Then
                            ' Saves the rates to the current sale or purchase columns through
                            ' pms.G_Con, not the local connection. The next call reads them back
                            ' as ccRate, pcRate and dcRate.
                            mqry = "update product set currentcaserate=" & caserate & ", currentpackrate=" & packrate & ",currentdpackrate=" & dpackrate & " where pno1=" & Val(P_Pno)
                        Else
                            mqry = "update product set currentcaseratePur=" & caserate & ", currentpackratePur=" & packrate & ",currentdpackratePur=" & dpackrate & " where pno1=" & Val(P_Pno)
                        End If
                        pms.G_Con.Execute((mqry))
                    End If

                End If
                ' The recordset, the connection and the dialog are closed only when Text4 was
                ' positive.
                If Not ADORs Is Nothing Then
                    ADORs.Close()
                End If
                ADOcn.Close()
                SK_FrmRNPD.Close()
            End If
        End If
        ' Resets the locals to their defaults. This changes neither the result nor the ByRef
        ' arguments.
        i = Nothing
        j = Nothing
        Hcpack = Nothing
        cpackval = Nothing
        Pcpack = Nothing
        DCcpackval = Nothing
        casesqty = Nothing
        packingqty = Nothing
        dpackingQty = Nothing
        rcase = Nothing
        rperpack = Nothing
        rperdpack = Nothing
        TQTY = Nothing
        K = Nothing
        mstage = Nothing
        nstage = Nothing
        aaa = Nothing
        acpack = Nothing
        Ppack = Nothing
        Dpack = Nothing
        DDpack = Nothing
        Rppack = Nothing
        RDpack = Nothing
        nodisppnt = Nothing
        Msg = Nothing
        nd1 = Nothing
        nd2 = Nothing
        nd3 = Nothing
        Ax = Nothing
        Ay = Nothing
        Ar3 = Nothing
        Ar4 = Nothing
        Bx = Nothing
        By = Nothing
        crate = Nothing
        drate = Nothing
        drate2 = Nothing
        Rt = Nothing
        ADOcn = Nothing
        ADORs = Nothing
        mqry = Nothing
        caserate = Nothing
        packrate = Nothing
        dpackrate = Nothing
    End Function
    ''' <summary>
    ''' Uses the same dialog placement and count entry without the database or rates. Form4 is
    ''' late-bound, and its Text32, Text52 and Text36 boxes supply the multipliers for the counts in
    ''' Text1, Text2 and Text3. The dialog is always opened with empty counts.
    ''' </summary>
    Public Function SKP_ReturnCpack_Prod(ByVal Form4 As Object, ByRef P_Pno As Object, ByRef P_Nbox As System.Windows.Forms.TextBox) As Object
        On Error Resume Next
        SK_FrmRNPD.txtProductCode.Text = P_Pno
        SK_FrmRNPD.Text1.Text = ""
        SK_FrmRNPD.Text2.Text = ""
        SK_FrmRNPD.Text3.Text = ""
        ' As in SKP_ReturnCpack, the code after the dialog runs only if Text4 is still positive
        ' when it closes.
        SK_FrmRNPD.Text4.Text = "5"
        Dim Rt As RECT
        Call GetWindowRect(P_Nbox.Handle.ToInt32, Rt)
        Dim Ar4 As Integer = Rt.Top
        Dim Ar3 As Integer = Rt.Left_Renamed
        Dim Ay As Integer = Rt.bottom
        If Ar4 > SK_FrmRNPD.Height Then
            SK_FrmRNPD.Top = Ar4 - SK_FrmRNPD.Height
        Else
            SK_FrmRNPD.Top = Ay
        End If
        Dim Bx As Integer = Ar3 + ((P_Nbox.Width - SK_FrmRNPD.Width) / 2)
        Dim By As Integer = Ar3
        Dim crate As Integer = Ar3 + (P_Nbox.Width - SK_FrmRNPD.Width)
        If Bx > 0 Then
            If Bx + SK_FrmRNPD.Width > VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) Then
                SK_FrmRNPD.Left = crate
            Else
                SK_FrmRNPD.Left = Bx
            End If
        Else
            SK_FrmRNPD.Left = By
        End If
        SK_FrmRNPD.ShowDialog()
        Dim frate As Object
        Dim drate As Object
        Dim irate As Object
        ' The multipliers are read after the dialog closes. Example: Text32 "10", Text52 "5",
        ' Text36 "1" with counts 1-2-3 give a total of 10 + 10 + 3 = 23.
        If Val(SK_FrmRNPD.Text4.Text) > 0 Then
            irate = Form4.Text32.Text
            drate = Form4.Text52.Text
            frate = Form4.Text36.Text

            Dim rcase As Double
            Dim rperpack As Double
            Dim rperdpack As Double
            Dim TQTY As Double
            If SK_FrmRNPD.Text1.Text <> "" Then
                rcase = Val(SK_FrmRNPD.Text1.Text) * Val(irate)
            Else
                rcase = 0
            End If
            If SK_FrmRNPD.Text2.Text <> "" Then
                rperpack = Val(SK_FrmRNPD.Text2.Text) * Val(drate)
            Else
                rperpack = 0
            End If
            If SK_FrmRNPD.Text3.Text <> "" Then
                rperdpack = Val(SK_FrmRNPD.Text3.Text) * Val(frate)
            Else
                rperdpack = 0
            End If
            TQTY = Val(rcase) + Val(rperpack) + Val(rperdpack)

            ' A zero total returns an empty string and leaves P_Nbox unchanged. Otherwise the box
            ' gets the total and the counts come back with blanks as 0.
            If Val(TQTY) = 0 Then
                SKP_ReturnCpack_Prod = ""
            Else

                P_Nbox.Text = TQTY

                SKP_ReturnCpack_Prod = Val(SK_FrmRNPD.Text1.Text) & "-" & Val(SK_FrmRNPD.Text2.Text) & "-" & Val(SK_FrmRNPD.Text3.Text)

            End If
            ' The dialog is closed only on this path. When Text4 is not positive the result stays
            ' Nothing.
            SK_FrmRNPD.Close()
        End If
        frate = Nothing
        drate = Nothing
        irate = Nothing
        Rt = Nothing
    End Function

End Module
