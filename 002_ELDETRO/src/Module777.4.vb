Option Strict Off
Option Explicit On

Partial Module Module777
    ''' <summary>
    ''' Fills Form33's batch-information frame for the product number in Text36 and the batch in
    ''' Text13. It picks the free-goods scheme from the latest purchase or transfer-in line for that
    ''' batch, then shows stock rates according to the flags in the parameter table. With On Error
    ''' Resume Next, a failing statement is skipped and the method goes on, so a missing row or null
    ''' value can leave a label blank or unchanged.
    ''' </summary>
    Public Sub DistributionHotInformationQ(ByVal Form33 As Object)
        On Error Resume Next
        Dim Mrate As Double
        Dim I As Integer
        Dim Y As Integer
        Dim MQyfr2 As Integer
        Dim Mqyfr1 As Integer
        Dim MIMIM_Renamed As Integer
        Dim MOD_Renamed As Double
        Dim MQtyfree As Double
        Dim Sen As String = String.Empty
        Dim Mpdate As Date
        Dim Msnotrfin As String = String.Empty
        Dim mTdate As Date
        Dim msno1 As Integer
        Dim MSnoPur As String = String.Empty
        Dim mvvi As Integer
        Dim MMERGE As String = String.Empty

        Form33.Frame2.Visible = True

        Dim rs1 As New ADODB.Recordset
        Dim RS2 As New ADODB.Recordset
        Dim RS3 As New ADODB.Recordset
        Dim RS4 As New ADODB.Recordset
        Dim RS7 As New ADODB.Recordset
        Dim Rs5 As New ADODB.Recordset
        Dim RS6666 As New ADODB.Recordset
        Dim McoNum As Short
        Dim MSN1, MSN2, MSN3, MSN4, MSN5, MSN6, MSN7 As String
        Dim MsBatchno1 As String = String.Empty
        mvvi = 0
        MMERGE = Form33.Text27.Text.trim
        msno1 = 0
        If MMERGE <> "" Then
            msno1 = Val(Form33.Text28.Text)
        End If
        MMERGE = Form33.Text34.Text
        ' An empty Text34 ends the method before any query runs, but Frame2 has already been made
        ' visible.
        If MMERGE = "" Then
            Exit Sub
        End If
        McoNum = Val(Form33.Text36.Text)
        MSnoPur = MMERGE.Trim()

        ' Single quotes are doubled so the batch number can sit inside the quoted SQL literals
        ' below.
        MsBatchno1 = Form33.Text13.Text.ToString().Trim().Replace("'", "''")

        MSN2 = "select prodstockopening.* from  prodstockopening where (pno1=" & McoNum.ToString.Trim & " and batchno='" & MsBatchno1.Trim & "')"
        ' Cursor type 3 (adOpenStatic) gives these recordsets a usable RecordCount, and every
        ' RecordCount test below depends on that.
        rs1.Open(MSN2, pms.G_Con, 3, 2)

        MSN1 = "select purchasedetail.* from  purchasedetail where (pno1=" & McoNum.ToString.Trim & " and batchno='" & MsBatchno1.Trim & "') order by sno"
        RS3.Open(MSN1, pms.G_Con, 3, 2)

        MSN3 = "select transferindetail.* from  transferindetail where (pno1=" & McoNum.ToString.Trim & " and batchno='" & MsBatchno1.ToString.Trim & "') order by sno"
        RS2.Open(MSN3, pms.G_Con, 3, 2)

        Mvvi = 0

        ' MoveLast picks the purchase line with the highest sno for this batch. Its header
        ' supplies the purchase date. Mvvi = 1 records that the batch has no purchase lines.
        If RS3.RecordCount > 0 Then
            RS3.MoveLast()
            MSnoPur = RS3("sno").Value
            MSN7 = "select purchase.sdate as pdate from  purchase where sno ='" & MSnoPur.Trim.Replace("'", "''") & "'"
            RS4.Open(MSN7, pms.G_Con, 3, 2)
            If Not IsDBNull(RS4("pdate").Value) Then Mpdate = RS4("pdate").Value
        Else
            Mvvi = 1
        End If
        Y = 0
        ' The transfer-in side works the same way: the date comes from the last transfer line's
        ' header, and Y = 1 means there are no transfer lines.
        If RS2.RecordCount > 0 Then
            RS2.MoveLast()
            Msnotrfin = RS2("sno").Value
            MSN4 = "select transferin.sdate as tdate from transferin where sno ='" & Msnotrfin.Trim.Replace("'", "''") & "'"
            RS7.Open(MSN4, pms.G_Con, 3, 2)
            If Not IsDBNull(RS7("tDate").Value) Then mTdate = RS7("tDate").Value
        Else
            Y = 1
        End If

        ' A date that was never read keeps the default minimum Date. So with only transfers the
        ' transfer branch wins, and with only purchases the purchase branch wins. When the dates
        ' are equal, including when both are missing, the purchase branch is taken.
        If Mpdate >= mTdate Then

            If RS3.RecordCount > 0 Then  '1
                RS3.MoveLast()


                ' A stored scheme text is used as is. Otherwise a positive free quantity becomes a
                ' reduced "billed+free" ratio.
                If RS3("scheme").Value.ToString.Length > 0 Then
                    Sen = RS3("scheme").Value
                Else
                    If RS3("qtyfree").Value > 0 Then
                        MQtyfree = Int(RS3("qtybilled").Value)
                        MOD_Renamed = Int(RS3("qtyfree").Value)
                        If MQtyfree < MOD_Renamed Then
                            MIMIM_Renamed = MQtyfree
                        Else
                            MIMIM_Renamed = MOD_Renamed
                        End If
                        ' If billed is a multiple of free, the ratio collapses directly, for
                        ' example 12 billed and 3 free gives 4 and 1, so the scheme is "4+1".
                        If (MQtyfree Mod MOD_Renamed) = 0 Then
                            MQtyfree = MQtyfree / MOD_Renamed
                            MOD_Renamed = 1
                        End If
                        Mqyfr1 = MQtyfree
                        MQyfr2 = MOD_Renamed
                        I = 2
                        Do While I <= MIMIM_Renamed
                            If (Mqyfr1 Mod I = 0) And (MQyfr2 Mod I = 0) Then
                                Mqyfr1 = Mqyfr1 / I
                                MQyfr2 = MQyfr2 / I
                            Else
                                I = I + 1
                            End If
                        Loop
                        Sen = Mqyfr1.ToString.Trim & "+" & MQyfr2.ToString.Trim
                    End If
                End If
            Else
            End If
        Else
            If RS2.RecordCount > 0 Then
                RS2.MoveLast()
                Dim trimstr As String
                trimstr = RS2("scheme").Value.ToString.Trim
                ' Unlike the purchase branch, the scheme text is compared here as a number. It is
                ' taken directly when it converts to a value above zero.
                If trimstr > 0 Then
                    Sen = RS2("scheme").Value
                Else
                    If RS2("qtyfree").Value > 0 Then
                        MQtyfree = Int(RS2("qtybilled").Value)
                        MOD_Renamed = Int(RS2("qtyfree").Value)
                        If MQtyfree < MOD_Renamed Then
                            MIMIM_Renamed = MQtyfree
                        Else
                            MIMIM_Renamed = MOD_Renamed
                        End If
                        If (MQtyfree Mod MOD_Renamed) = 0 Then
                            MQtyfree = MQtyfree / MOD_Renamed
                            MOD_Renamed = 1
                        End If
                        Mqyfr1 = MQtyfree
                        MQyfr2 = MOD_Renamed
                        I = 2
                        Do While I <= MIMIM_Renamed
                            If (Mqyfr1 Mod I = 0) And (MQyfr2 Mod I = 0) Then
                                Mqyfr1 = Mqyfr1 / I
                                MQyfr2 = MQyfr2 / I
                            Else
                                I = I + 1
                            End If
                        Loop
                        Sen = Mqyfr1.ToString.Trim & "+" & MQyfr2.ToString.Trim
                    End If
                End If
            Else
            End If
        End If
        ' With neither purchase nor transfer lines for the batch, the scheme falls back to the
        ' opening-stock row, and a null scheme becomes an empty string.
        If Mvvi = 1 And Y = 1 Then
            If IsDBNull(rs1("scheme").Value) Then
                Sen = ""
            Else
                Sen = rs1("scheme").Value
            End If
        Else
        End If
        MSN6 = "select * from parameter"
        Rs5.Open(MSN6, pms.G_Con, 3, 2)
        ' Each flag in the first parameter row decides whether a caption and value label pair is
        ' shown. Label16 is made visible by both the scheme flag and the discount flag.
        If Rs5("vvischeme").Value = True Then
            Form33.Label16.Visible = True
            Form33.Label17.Visible = True
            Form33.Label17.Text = Trim(RTrim(Sen))
        End If
        ' The stock row for the same product and batch supplies the rates shown below. Each rate
        ' is formatted through pms.DecimalUpto24Num.
        MSN5 = "select stock.* from  stock where (pno1=" & McoNum.ToString.Trim & " and batchno='" & MsBatchno1.ToString.Trim & "')"
        RS6666.Open(MSN5, pms.G_Con, 3, 2)
        If Rs5("vvipurchasenet").Value = True Then
            Form33.Label7.Visible = True
            Form33.Label13.Visible = True
            Form33.Label13.Text = pms.DecimalUpto24Num(RS6666("netrate").Value)
        End If
        If Rs5("vvipurchaserate").Value = True Then
            Form33.Label14.Visible = True
            Form33.Label15.Visible = True
            Form33.Label15.Text = pms.DecimalUpto24Num(RS6666("purchaserate").Value)
        End If

        If Rs5("vvipurchasediscount").Value = True Then
            Form33.Label16.Visible = True
            Form33.Label18.Visible = True
            Form33.Label18.Text = pms.DecimalUpto24Num(RS6666("discount").Value)
        End If

        If Rs5("vvidiffsaletopurchase").Value = True Then
            Form33.Label61.Visible = True
            Form33.Label60.Visible = True
            Dim MDIFF As Double = 0
            ' The margin is given as a percentage of the purchase rate: a sale rate of 120 with a
            ' purchase rate of 100 gives (20 / 100) * 100, shown as "20.00".
            MDIFF = (((RS6666("salerate").Value - RS6666("purchaserate").Value) / RS6666("purchaserate").Value) * 100)
            Form33.Label60.Text = Format(MDIFF, "########0.00")
        End If

        If Rs5("vvisalefalsescheme").Value = True Then
            Form33.Label20.Visible = True
            Form33.Label36.Visible = True
            Form33.Label36.Text = RS6666("FalseScheme").Value
        End If
        ' Only the parameter recordset is closed explicitly. The remaining locals and recordsets
        ' are then reset to zero or Nothing.
        Rs5.Close()
        Mrate = 0
        I = 0
        Y = 0
        MQyfr2 = 0
        Mqyfr1 = 0
        MIMIM_Renamed = 0
        MOD_Renamed = 0
        MQtyfree = 0
        Sen = Nothing
        Mpdate = Nothing
        Msnotrfin = Nothing
        mTdate = Nothing
        MSnoPur = Nothing
        msno1 = 0
        Mvvi = Nothing
        MMERGE = Nothing
        McoNum = Nothing
        rs1 = Nothing
        RS2 = Nothing
        RS3 = Nothing
        RS4 = Nothing
        RS7 = Nothing
        Rs5 = Nothing
        RS6666 = Nothing
        McoNum = Nothing
        MSN1 = Nothing
        MSN2 = Nothing
        MSN3 = Nothing
        MSN4 = Nothing
        MSN5 = Nothing
        MSN6 = Nothing
        MSN7 = Nothing
        MsBatchno1 = Nothing
    End Sub
End Module
