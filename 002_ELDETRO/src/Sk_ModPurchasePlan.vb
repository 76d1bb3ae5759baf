' Saves a purchase plan edited on a late-bound form. The plan's header row in Purchaseplan is
' inserted or updated from the form's check boxes, text boxes and the order of captions in List1.
' A user-log entry then records whether the plan was new or edited. Next, its company rows in
' PurchasePlanCompany are replaced from List2, and dmSavePurchasePlanDetail saves further detail
' from the same form. The trimmed plan name in Text1 is the key tying these writes together, and
' the Command2 caption decides whether the form is cleared afterwards.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports ADODB

Partial Module Sk_ModPurchasePlan

    ''' <summary>
    ''' Mform is used late-bound, so the Text, Check, Option, List, chkdisc and Command2 controls
    ''' named below must exist on it. Disc1 to Disc4 are copied unchanged into the header columns of
    ''' the same names.
    ''' </summary>
    Public Sub Sk_AcceptPurchasePlan(ByRef Mform As Object, ByVal Disc1 As Short, ByVal Disc2 As Short, ByVal Disc3 As Short, ByVal Disc4 As String)
        ' Any runtime error jumps to ERR1, which resumes at the statement after the failing one,
        ' so a failed write or missing field does not stop the later steps from running.
        On Error GoTo ERR1
        Dim K As Integer
        Dim S As String = String.Empty
        Dim QueryStr As String = String.Empty
        Dim G_REC As String = String.Empty
        Dim pos As Integer
        Dim rate As Integer
        Dim mrp As Integer
        Dim Qty As Integer
        Dim Free As Integer
        Dim Disc As Integer
        Dim Disc2p As Integer
        Dim ExpDate As Integer
        Dim Tplan As Integer
        Dim Excise As Integer
        Dim Cst As Integer
        Dim Mfgdate As Integer
        Dim Instrate As Integer
        Dim Rpl As Integer
        Dim Falsescm As Integer
        Dim Trate As Integer
        Dim Srate As Integer
        Dim Amnt As Integer
        Dim Fexc As Integer
        Dim Sdis As Integer
        Dim Kotmaster As Integer
        Dim kot As Integer
        Dim rs As ADODB.Recordset
        Dim msgAns As MsgBoxResult
        Dim msgTitle As String = String.Empty
        Dim showmsg As String = String.Empty
        Dim msgStyle As MsgBoxStyle
        With Mform
            ' An empty or all-blank name ends the routine before any database access, since the
            ' name is the only key for both the header and the company rows.
            If .Text1.Text.ToString.Trim = "" Then
                MsgBox("Please Enter Purchase Plan Name ???", vbInformation)
                .Text1.Focus()
                Exit Sub
            End If
            rs = New ADODB.Recordset
            ' Doubling single quotes keeps a name like A'B inside the SQL literal as 'A''B'.
            ' Trimming on the SQL side lets a stored name with stray spaces still match.
            G_REC = "Select * From Purchaseplan Where Ltrim(Rtrim(Name)) = '" & .Text1.Text.ToString.Trim.Replace("'", "''") & "'"
            rs.Open(G_REC, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            ' A static cursor gives a usable RecordCount. rec = 0 marks a new plan and later
            ' chooses between Update and UpdateBatch and between Entry and Edit in the log.
            Dim rec As Integer = rs.RecordCount
            ' A new plan gets a blank row and only then its name. An existing plan keeps its
            ' stored name, so saving an edit never renames it.
            If rec = 0 Then rs.AddNew()
            If rec = 0 Then
                rs.Fields("Name").Value = .Text1.Text.ToString.Trim
            End If
            ' calactualpurrate is 1 for Option1 and 2 for Option2. If neither is checked, the
            ' column is not assigned here.
            If .Option1.Checked = True Then rs.Fields("calactualpurrate").Value = 1
            If .Option2.Checked = True Then rs.Fields("calactualpurrate").Value = 2
            ' Each Stopon column mirrors one check box as a Boolean, while the cal columns further
            ' down store the same kind of on/off choice as 1 or 0.
            If .Check2.Checked = True Then
                rs.Fields("Stoponextrafields").Value = True
            Else
                rs.Fields("Stoponextrafields").Value = False
            End If

            If .Check3.Checked = True Then
                rs.Fields("Stoponremarks").Value = True
            Else
                rs.Fields("Stoponremarks").Value = False
            End If

            If .Check4.Checked = True Then
                rs.Fields("StoponRpl").Value = True
            Else
                rs.Fields("StoponRpl").Value = False
            End If

            If .Check5.Checked = True Then
                rs.Fields("Stoponexcise").Value = True
            Else
                rs.Fields("Stoponexcise").Value = False
            End If
            If .Check6.Checked = True Then
                rs.Fields("Stoponfalsescheme").Value = True
            Else
                rs.Fields("Stoponfalsescheme").Value = False
            End If
            If .Check7.Checked = True Then
                rs.Fields("Stoponexpdate").Value = True
            Else
                rs.Fields("Stoponexpdate").Value = False
            End If
            If .Check8.Checked = True Then
                rs.Fields("Stopontaxplan").Value = True
            Else
                rs.Fields("Stopontaxplan").Value = False
            End If
            If .Check9.Checked = True Then
                rs.Fields("Stopontrate").Value = True
            Else
                rs.Fields("Stopontrate").Value = False
            End If

            If .Check10.Checked = True Then
                rs.Fields("StoponSrate").Value = True
            Else
                rs.Fields("StoponSrate").Value = False
            End If
            If .Check11.Checked = True Then
                rs.Fields("StoponInstrate").Value = True
            Else
                rs.Fields("StoponInstrate").Value = False
            End If
            If .Check15.Checked = True Then
                rs.Fields("StoponFExcise").Value = True
            Else
                rs.Fields("StoponFexcise").Value = False
            End If

            If .Check12.Checked = True Then
                rs.Fields("calsales").Value = 1
            Else
                rs.Fields("calsales").Value = 0
            End If
            If .Check13.Checked = True Then
                rs.Fields("caltrade").Value = 1
            Else
                rs.Fields("caltrade").Value = 0
            End If

            If .Check14.Checked = True Then
                rs.Fields("calInst").Value = 1
            Else
                rs.Fields("calInst").Value = 0
            End If
            If .Check19.Checked = True Then
                rs.Fields("calMrp").Value = 1
            Else
                rs.Fields("calMrp").Value = 0
            End If


            ' Each rate-type text is saved trimmed. A blank box writes DBNull rather than an empty
            ' string, so an unused rate type is stored as null.
            If .Text2.Text.ToString.Trim <> "" Then
                rs.Fields("Saleratetype").Value = .Text2.Text.ToString.Trim
            Else
                rs.Fields("Saleratetype").Value = DBNull.Value
            End If

            If .Text3.Text.ToString.Trim <> "" Then
                rs.Fields("Saleratetypecal").Value = .Text3.Text.ToString.Trim
            Else
                rs.Fields("Saleratetypecal").Value = DBNull.Value
            End If
            ' Val reads the leading number of the text and gives 0 for blank or non-numeric text.
            ' For example, "12.5%" gives 12.5 and "abc" gives 0.
            rs.Fields("saleratetypeper").Value = Val(.Text4.Text)


            If .Text7.Text.ToString.Trim <> "" Then
                rs.Fields("Traderatetype").Value = .Text7.Text.ToString.Trim
            Else
                rs.Fields("Traderatetype").Value = DBNull.Value
            End If
            If .Text6.Text.ToString.Trim <> "" Then
                rs.Fields("Traderatetypecal").Value = .Text6.Text.ToString.Trim
            Else
                rs.Fields("Traderatetypecal").Value = DBNull.Value
            End If
            rs.Fields("Traderatetypeper").Value = Val(.Text5.Text)

            If .Text10.Text.ToString.Trim <> "" Then
                rs.Fields("Instratetype").Value = .Text10.Text.ToString.Trim
            Else
                rs.Fields("Instratetype").Value = DBNull.Value
            End If
            If .Text9.Text.ToString.Trim <> "" Then
                rs.Fields("Instratetypecal").Value = .Text9.Text.ToString.Trim
            Else
                rs.Fields("Instratetypecal").Value = DBNull.Value
            End If
            rs.Fields("Instratetypeper").Value = Val(.Text8.Text)
            If .Text18.Text.ToString.Trim <> "" Then
                rs.Fields("Mrpratetype").Value = .Text18.Text.ToString.Trim
            Else
                rs.Fields("Mrpratetype").Value = DBNull.Value
            End If
            If .Text19.Text.ToString.Trim <> "" Then
                rs.Fields("MrpRateTypeCal").Value = .Text19.Text.ToString.Trim
            Else
                rs.Fields("MrpRateTypeCal").Value = DBNull.Value
            End If
            rs.Fields("MrpRateTypePer").Value = Val(.Text20.Text)

            If .Check16.Checked = True Then
                rs.Fields("StoponSdis").Value = True
            Else
                rs.Fields("StoponSdis").Value = False
            End If

            If .Check17.Checked = True Then
                rs.Fields("Stopondis").Value = True
            Else
                rs.Fields("Stopondis").Value = False
            End If
            ' Kot takes the numeric value of Text11 in the same way, 0 when blank.
            rs.Fields("Kot").Value = Val(.Text11.Text)
            ' Every position starts at 0, which is the value saved for any caption that does not
            ' appear in List1.
            pos = 0 : mrp = 0 : rate = 0 : Qty = 0 : Free = 0 : Disc = 0 : Disc2p = 0 : ExpDate = 0 : Tplan = 0 : Cst = 0 : Instrate = 0 : Rpl = 0 : Falsescm = 0 : Excise = 0 : Srate = 0 : Trate = 0 : Amnt = 0 : Fexc = 0 : Sdis = 0 : Kotmaster = 0 : kot = 0 : Mfgdate = 0
            ' Positions are 1-based: a caption at list index K is stored as K + 1. If List1 holds
            ' MRP, QUANTITY, BATCH NO in that order, then mrp = 1, Qty = 2 and pos = 3. Each item
            ' is compared against the whole caption text, and a caption occurring twice keeps its
            ' later index.
            For K = 0 To .List1.Items.Count - 1
                If .List1.Items(K) = "BATCH NO" Then
                    pos = K + 1
                End If
                If .List1.Items(K) = "MRP" Then
                    mrp = K + 1
                End If
                If .List1.Items(K) = "PURCHASE RATE" Then
                    rate = K + 1
                End If
                If .List1.Items(K) = "QUANTITY" Then
                    Qty = K + 1
                End If
                If .List1.Items(K) = "FREE" Then
                    Free = K + 1
                End If
                If .List1.Items(K) = "DISCOUNTPER" Then
                    Disc = K + 1
                End If
                If .List1.Items(K) = "DISCOUNT2" Then
                    Disc2p = K + 1
                End If
                If .List1.Items(K) = "EXP DATE" Then
                    ExpDate = K + 1
                End If
                If .List1.Items(K) = "TAXPLAN" Then
                    Tplan = K + 1
                End If
                If .List1.Items(K) = "EXCISE" Then
                    Excise = K + 1
                End If
                If .List1.Items(K) = "CSTSUFF" Then
                    Cst = K + 1
                End If
                If .List1.Items(K) = "INSTRATE" Then
                    Instrate = K + 1
                End If
                If .List1.Items(K) = "RPL" Then
                    Rpl = K + 1
                End If
                If .List1.Items(K) = "FALSE SCHEME" Then
                    Falsescm = K + 1
                End If
                If .List1.Items(K) = "TRADERATE" Then
                    Trate = K + 1
                End If
                If .List1.Items(K) = "SALERATE" Then
                    Srate = K + 1
                End If
                If .List1.Items(K) = "AMOUNT" Then
                    Amnt = K + 1
                End If
                If .List1.Items(K) = "FEXCISE" Then
                    Fexc = K + 1
                End If
                If .List1.Items(K) = "SDIS" Then
                    Sdis = K + 1
                End If
                If .List1.Items(K) = "KOTMASTER" Then
                    Kotmaster = K + 1
                End If
                If .List1.Items(K) = "KOT" Then
                    kot = K + 1
                End If
                If .List1.Items(K) = "MFG DATE" Then
                    Mfgdate = K + 1
                End If
            Next K
            ' These columns record where each caption sits in List1. Val turns each Integer
            ' position into a number for the field.
            rs.Fields("Batchpos").Value = Val(pos)
            rs.Fields("MRPpos").Value = Val(mrp)
            rs.Fields("Pratepos").Value = Val(rate)
            rs.Fields("Qtypos").Value = Val(Qty)
            rs.Fields("Freepos").Value = Val(Free)
            rs.Fields("Disperpos").Value = Val(Disc)
            rs.Fields("Disper2pos").Value = Val(Disc2p)
            rs.Fields("Expdatepos").Value = Val(ExpDate)
            rs.Fields("Mfgdatepos").Value = Val(Mfgdate)
            rs.Fields("Taxplanpos").Value = Val(Tplan)
            rs.Fields("Excisepos").Value = Val(Excise)
            rs.Fields("Cstsuffpos").Value = Val(Cst)
            rs.Fields("Instratepos").Value = Val(Instrate)
            rs.Fields("Rplpos").Value = Val(Rpl)
            rs.Fields("Falseschemepos").Value = Val(Falsescm)
            rs.Fields("SRatepos").Value = Val(Srate)
            rs.Fields("TRatepos").Value = Val(Trate)
            rs.Fields("AmountPos").Value = Val(Amnt)
            rs.Fields("Fexcisepos").Value = Val(Fexc)
            rs.Fields("SdisPos").Value = Val(Sdis)
            rs.Fields("Kotmasterpos").Value = Val(Kotmaster)
            rs.Fields("kotpos").Value = Val(kot)

            ' The discount settings come from the caller's arguments, not from controls on the
            ' form.
            rs.Fields("Disc1").Value = Disc1
            rs.Fields("Disc2").Value = Disc2
            rs.Fields("Disc3").Value = Disc3
            rs.Fields("Disc4").Value = Disc4
            ' Discplan is 1 when chkdisc is checked and 0 otherwise.
            If .chkdisc.Checked = True Then
                rs.Fields("Discplan").Value = 1
            Else
                rs.Fields("Discplan").Value = 0
            End If

            ' A newly added row is committed with Update. For an existing row, UpdateBatch with
            ' adAffectCurrent writes back the pending changes of the current record.
            If rec = 0 Then
                rs.Update()
            Else
                rs.UpdateBatch(AffectEnum.adAffectCurrent)
            End If

            If rec = 0 Then
                rs.Update()
            Else
                rs.UpdateBatch(AffectEnum.adAffectCurrent)
            End If
            ' The log entry carries the plan name, with action code 1 and the Entry text for a new
            ' plan, or 2 and the Edit text for an existing one.
            PmsUtl.WriteUserlog(IIf(rec = 0, "Cursor Movement Plan (Purchase) Entry", "Cursor Movement Plan (Purchase) Edit"), .Text1.Text.ToString.Trim, "PURCHASE", "", "", "", "", "", Nothing, IIf(rec = 0, 1, 2), 0)

            ' The header recordset is closed here so the same variable can be reused to run the
            ' delete statement.
            If rs IsNot Nothing Then rs.Close()
            ' All existing company rows for the plan are removed first, so List2 becomes the
            ' complete set. Opening a recordset on a Delete statement executes it.
            S = "Delete * From PurchasePlanCompany Where Ltrim(Rtrim(PlanName)) = '" & .Text1.Text.ToString.Trim.Replace("'", "''") & "'"
            rs.Open(S, pms.G_Con, CursorTypeEnum.adOpenDynamic)
            ' With an empty List2, the plan is left with no company rows at all.
            For K = 0 To .List2.Items.Count - 1
                QueryStr = "Select * From PurchasePlanCompany Where Ltrim(Rtrim(PlanName)) = '" & .Text1.Text.ToString.Trim.Replace("'", "''") & "'"
                ' Each item gets a fresh pessimistic static recordset on the plan's company rows
                ' so that AddNew has an updatable cursor. The previous recordset is closed and
                ' released first.
                If rs IsNot Nothing Then
                    If rs.State = 1 Then rs.Close()
                    rs = Nothing
                End If
                rs = New ADODB.Recordset
                rs.Open(QueryStr, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                rs.AddNew()
                rs.Fields("PlanName").Value = .Text1.Text.ToString.Trim
                ' Pcode is the numeric item data attached to the K-th List2 entry, not its
                ' displayed text. The same code listed twice produces two rows.
                rs.Fields("Pcode").Value = Val(VB6.GetItemData(.List2, K))
                rs.Update()
                If rs IsNot Nothing Then rs.Close()
            Next K
            ' Detail saving runs after the header and company rows have been written, and it
            ' receives the whole form.
            dmSavePurchasePlanDetail(Mform)
            ' The caption decides the follow-up. After Accept, the form is cleared for the next
            ' plan. After Modify, focus simply returns to the name box.
            If .Command2.Text = "&Accept" Then
                msgStyle = MsgBoxStyle.Question + MsgBoxStyle.YesNo
                msgTitle = .Command2.Text.ToString.Trim
                ' Mid from position 2 drops the leading ampersand, so "&Accept" is shown as "
                ' Accept !!! " with "Are You Sure ?" on the next line.
                showmsg = Space(4) & VB.Mid(msgTitle, 2, Len(msgTitle)) & " !!! " & vbCr & "Are You Sure ?"
                msgAns = MsgBox(showmsg, msgStyle)
                If msgAns = vbYes Then
                End If
                ' The clearing below runs whatever answer is given. It acts on Sk_FrmPurchasePlan
                ' by name rather than through Mform.
                .Text1.Text = ""
                dmClearPurPlanForm(Sk_FrmPurchasePlan)
                .Text1.Focus()
            Else
                If .Command2.Text = "&Modify" Then
                    msgStyle = MsgBoxStyle.Question + MsgBoxStyle.YesNo
                    msgTitle = .Command2.Text.ToString.Trim
                    showmsg = Space(4) & VB.Mid(msgTitle, 2, Len(msgTitle)) & " !!! " & vbCr & "Are You Sure ?"
                    msgAns = MsgBox(showmsg, msgStyle)
                    If msgAns = vbYes Then
                    End If
                End If
                .Text1.Focus()
            End If
        End With
        ' Exit Sub keeps normal completion from falling through into the error handler.
        Exit Sub
ERR1:
        Resume Next
    End Sub

End Module
