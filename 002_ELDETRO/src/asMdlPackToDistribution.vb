' Converts rows of the pack and packdetail tables into sale invoices, transfer-out invoices, or
' both. asConvertPackingToSaleAndTout drives the process: it takes a date range, lets the user
' pick a party and a target (SALE, TOUT or AUTO), reads a bill series and an invoice date from a
' custom instance, and then lets the user pick challans, whose quoted numbers go to one of four
' converters. The MultipleToMultiple converters create one invoice per challan, while the
' MultipleToSingle converters merge every picked challan into one invoice. The sale pair writes
' Mytable6 and Mytable5, and the transfer-out pair writes Mytable1102 and Mytable1101. Each
' converter draws and accepts a number from a numbering object, flags its source challans as
' converted, and may call asRaiseMoneyAndAdjustment to post a balancing money entry. Index choices
' and record positions on the shared pms tables carry over between these calls, so the caller sets
' them before converting.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb

Module asMdlPackToDistribution
    ''' <summary>
    ''' Module-level numbering object used by both transfer-out converters. Each use first calls
    ''' Main with the login context, then draws a transferout number through JK_NewMultiSeriesNo_All
    ''' and takes it with JK_AcceptAll before any line is written.
    ''' </summary>
    Dim pmsessgballTransferoutMenu As New pmsEssGbNetAll
    ''' <summary>
    ''' Entry point for the whole conversion, and its steps must run in order. The date range
    ''' narrows the party list, and the chosen party and target decide the default series. The
    ''' series and date are read from the custom instance only after ShowDialog, and only then is
    ''' the challan list loaded for that party. retval adds up the converters' results, and each
    ''' converter sets its result to 1 when it finishes.
    ''' </summary>
    Sub asConvertPackingToSaleAndTout()
        ' A failing statement is skipped and the next one runs. A missing record or a failed query
        ' therefore does not stop the flow, and later steps work with whatever value the affected
        ' variable last held.
        On Error Resume Next
        Dim xx As New custom


        Dim strSql As String = String.Empty
        Dim asCashParty As String = String.Empty
        Dim strCashPartycode As String = String.Empty
        Dim rsPartyCash As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim strCashPartyName As String = String.Empty
        Dim ColFormat As String = String.Empty
        Dim ColAlign As String = String.Empty
        Dim ColvisibleArary As String = String.Empty
        ' Mytable341 gets the BillSeries1 index, and the code below walks it from first to last to
        ' list series for the chosen bill type.
        pms.Mytable341.index = "BillSeries1"
        Dim retval As Integer
        retval = 0
        xx.Combo1.Items.Clear()
        ' These index choices are relied on further down: Mytable301 is searched by challan number
        ' in every converter, and Mytable3 is searched by party code here.
        pms.Mytable301.index = "sale1"
        pms.Mytable3.index = "party1"
        pms.Mytable5.index = "sale1"

        ' The default range runs from one day before yearfrom to one day after yearto. Whatever
        ' cdt1 and cdt2 hold after Get_Dialog is then clamped to the year bounds in Mytable1000,
        ' so an untouched range ends up exactly yearfrom to yearto.
        pms.cdt1 = CDate(pms.Mytable1000.Fields("yearfrom").Value).AddDays(-1)
        pms.cdt2 = CDate(pms.Mytable1000.Fields("yearto").Value).AddDays(1)

        Call Get_Dialog(0, 0, 0, 0, "report.date-range")

        ' A start earlier than yearfrom is pulled forward to yearfrom. For example, the untouched
        ' default of yearfrom minus one day moves forward by that one day.
        If pms.cdt1 < pms.Mytable1000.Fields("yearfrom").Value Then
            pms.cdt1 = pms.Mytable1000.Fields("yearfrom").Value
        End If

        ' An end later than yearto is pulled back to yearto, so neither query below can reach
        ' outside the stored year.
        If pms.cdt2 > pms.Mytable1000.Fields("yearto").Value Then
            pms.cdt2 = pms.Mytable1000.Fields("yearto").Value
        End If

        ' Column settings for the party list give two visible columns with widths 1000 and 5000.
        ' They are passed as comma lists whose items line up position by position.
        ColvisibleArary = "CODE,PARTY NAME"
        ColFormat = "1000,5000"
        ColAlign = "0"
        ' The list shows only parties that have at least one pack row in the range that is still
        ' unconverted on both flags. DISTINCT keeps one row per party even when that party has
        ' many challans. Dates go in as #MM/dd/yyyy# because Access SQL reads date literals month
        ' first.
        strSql = "SELECT DISTINCT party.pcode,party.pname FROM pack inner join party on pack.pcode=party.pcode  where pack.invdate between #" & VB.Format(pms.cdt1, "MM/dd/yyyy") & "# and #" & VB.Format(pms.cdt2, "MM/dd/yyyy") & "# and (pack.convert_tout=false and pack.convert=false) order by party.pname"

        ' The option text after |SL| offers SALE, TRANSFEROUT and AUTO. The code below reads the
        ' choice back from MSHFlexGrid3 rows 1 and 2 and the party from MSHFlexGrid1, so those row
        ' and column positions must stay in step with this call.
        Call Sk_ModCusparty.Sk_LoadCusparty(strSql, 0, ColvisibleArary, ColFormat, ColAlign, 2, pms.G_Con, 1, , , , , , , , , , "|SL|SALE,TRANSFEROUT,AUTO", 1, "", "3600", "1", 2, pms.G_Con)

        ' A 1 in column 1 marks a checked row, and column 2 holds the party code. The first
        ' checked row wins, so when several parties are checked only the topmost is kept. When
        ' none is checked, strCashPartycode stays empty and the sub stops further down.
        For n As Integer = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(n, 1) = 1 Then
                strCashPartycode = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(n, 2)
                Exit For
            End If
        Next

        Dim pForm As String = String.Empty
        Dim retType As Integer
        ' Row 1 checked gives SALE with retType 1. Otherwise row 2 checked gives TOUT with retType
        ' 2. With neither checked the result is AUTO with retType 3, which later runs both
        ' conversions. pForm is also the BillType value matched against the series table.
        If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(1, 1) = 1 Then
            retType = 1
            pForm = "SALE"
        ElseIf SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(2, 1) = 1 Then
            retType = 2
            pForm = "TOUT"
        Else
            retType = 3
            pForm = "AUTO"
        End If

        ' For a single target, Combo1 is filled with every series whose BillType equals pForm. A
        ' null series name is added as an empty entry, so the no-series choice can still be
        ' picked. AUTO skips this step because each side gets its series later from the party row.
        If pForm <> "AUTO" Then
            If pms.Mytable341.RecordCount > 0 Then
                pms.Mytable341.MoveFirst()
                Do While pms.Mytable341.EOF = False
                    If pms.Mytable341.Fields("BillType").Value = pForm Then
                        If Not IsDBNull(pms.Mytable341.Fields("seriesname").Value) Then
                            xx.Combo1.Items.Add(pms.Mytable341.Fields("seriesname").Value)
                        Else
                            xx.Combo1.Items.Add("")
                        End If

                    End If
                    pms.Mytable341.MoveNext()
                Loop
            End If
        End If

        ' Cancelling the party picker closes both forms and stops before any data is written. The
        ' grids were read above, before this Close.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            SK_FrmCusparty.Close()
            xx.Close()
            MsgBox("User has aborted the operation!", MsgBoxStyle.Information, "Aborted by User")
            Exit Sub
        End If


        SK_FrmCusparty.Close()
        ' With no party checked there is nothing to convert, so the sub stops here with a message.
        If strCashPartycode = "" Then
            xx.Close()
            MsgBox("Please select Party Name first!", MsgBoxStyle.Information, "Invalid Party!")
            Exit Sub
        End If
        Dim retcode As String
        retcode = String.Empty
        ' retcode keeps the party code for the AUTO series lookups, because strCashPartycode is
        ' later overwritten with the chosen challan numbers.
        retcode = strCashPartycode

        Dim strsql3 As String
        strsql3 = String.Empty
        ' Pre-selects a default series for a single target from the party row. A non-blank bstno
        ' picks the billseries rows with invoicetype 1 for this billtype, and a blank bstno picks
        ' those with invoicetype 2. A null bstno, a party that is not found, or an empty
        ' Mytable341 leaves the Combo1 text unchanged. AUTO repeats the same rule later, once for
        ' SALE and once for TOUT.
        If pForm <> "AUTO" Then
            If pms.Mytable341.RecordCount > 0 Then
                pms.Mytable3.Seek("=", strCashPartycode)
                If pms.Mytable3.NoMatch = False Then
                    If IsDBNull(pms.Mytable3.Fields("bstno").Value) = False Then
                        If pms.Mytable3.Fields("bstno").Value.ToString.Trim <> "" Then
                            strsql3 = "select billseries.* from billseries where invoicetype=1 and billtype='" & pForm & "'"
                            ' Only the first row of the matching billseries query is used, and its
                            ' seriesname becomes the text shown in Combo1.
                            rsPartyCash = pms.Db.OpenRecordset(strsql3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rsPartyCash.RecordCount > 0 Then
                                rsPartyCash.MoveFirst()
                            End If
                            If IsDBNull(rsPartyCash.Fields("seriesname").Value) = False Then
                                xx.Combo1.Text = rsPartyCash.Fields("seriesname").Value
                            Else
                                xx.Combo1.Text = ""
                            End If
                        Else
                            strsql3 = "select billseries.* from billseries where invoicetype=2 and billtype='" & pForm & "'"
                            rsPartyCash = pms.Db.OpenRecordset(strsql3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rsPartyCash.RecordCount > 0 Then
                                rsPartyCash.MoveFirst()
                            End If
                            If IsDBNull(rsPartyCash.Fields("seriesname").Value) = False Then
                                xx.Combo1.Text = rsPartyCash.Fields("seriesname").Value
                            Else
                                xx.Combo1.Text = ""
                            End If
                        End If
                    End If
                End If
            End If
            ' Resets the entry fields. Text1 is blanked, the date mask is removed while Text is
            ' cleared and then restored as ##/##/####, and today's date is filled in as the
            ' default invoice date.
            xx.Text1.Text = ""
            xx.MaskEdBox1.Mask = ""
            xx.MaskEdBox1.Text = ""
            xx.MaskEdBox1.Mask = "##/##/####"
            xx.MaskEdBox1.Text = VB.Today

            ' The label follows the target: retType 1 shows DISTRIBUTION and retType 2 shows
            ' TRANSFEROUT. pForm is not AUTO in this branch, so retType is 1 or 2 here.
            If retType = 1 Or retType = 3 Then
                xx.Label5.Text = "DISTRIBUTION"
                If pms.Mytable341.RecordCount > 0 Then
                End If
            ElseIf retType = 2 Or retType = 3 Then
                xx.Label5.Text = "TRANSFEROUT"
            End If

        Else
            ' AUTO offers no series list: Combo1 is emptied and hidden together with Label6. The
            ' series for each side is looked up from the party row after the dialog closes.
            xx.Text1.Text = ""
            xx.MaskEdBox1.Mask = ""
            xx.MaskEdBox1.Text = ""
            xx.MaskEdBox1.Mask = "##/##/####"
            xx.MaskEdBox1.Text = VB.Today
            xx.Label5.Text = "Sale/Transferout"
            xx.Combo1.Items.Clear()
            xx.Combo1.Visible = False
            xx.Label6.Visible = False
        End If

        ' The series and date are read from the custom instance after ShowDialog returns. A blank
        ' date ends the sub without converting anything.
        xx.ShowDialog()
        If DateFormatDll.Module1.IsMaskDateBlank(xx.MaskEdBox1) = True Then Exit Sub
        '------------------INVOICE NO DATE------------------------
        asCashParty = ""

        Dim iMaxValue As Date
        ' MaskEdBox1 holds dd/MM/yyyy text, so Right 4 gives the year, Mid from position 4 for 2
        ' characters gives the month, and Left 2 gives the day. Text in the form DD/MM/YYYY is
        ' reassembled as YYYY-MM-DD, which converts to a Date whatever the machine's day-month
        ' order is.
        iMaxValue = Right(VB.Trim(xx.MaskEdBox1.Text), 4) & "-" & Mid(VB.Trim(xx.MaskEdBox1.Text), 4, 2) & "-" & Left(VB.Trim(xx.MaskEdBox1.Text), 2)

        '--------------------------------------------------------
        strCashPartyName = strCashPartycode
        ' Layout for the challan list: six columns whose widths and alignments are matched by
        ' position, with the gross column aligned differently from the rest.
        ColvisibleArary = "INVNO,INVDATE,PARTY NAME,ITM,GROSS,INVTYPE"
        ColFormat = "800,1200,3000,500,1000,1000"
        ColAlign = "1,1,1,1,7,1"

        ' Lists the challans that can be converted: this party only, at least one item, neither
        ' convert flag set, and inside the clamped range. Rows are ordered by date and then by the
        ' numeric value of invno, so 9 sorts before 10. invoicetype 1 is shown as CASH and any
        ' other value as CREDIT.
        strSql = "SELECT pack.invno,pack.invdate,party.PNAME,pack.noitem,FORMAT(pack.gross,'#######.00') AS GrossAmt, iif(pack.invoicetype=1,'CASH','CREDIT') AS InvType  from pack left join party on party.pcode=pack.pcode where pack.noitem>0  and pack.convert=false and pack.convert_tout=false and pack.pcode=" & strCashPartycode & " and pack.invdate between #" & VB.Format(pms.cdt1, "MM/dd/yyyy") & "# and #" & VB.Format(pms.cdt2, "MM/dd/yyyy") & "# order by pack.invdate,val(pack.invno)"
        ' The same picker is opened again, this time with the multiple-challan title.
        ' cbCheckReject and Check1 are read from it afterwards, before it is closed.
        Call Sk_ModCusparty.Sk_LoadCusparty(strSql, 0, ColvisibleArary, ColFormat, ColAlign, 1, pms.G_Con, 1, , "Multiple Challan To Multiple Invoice")
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            SK_FrmCusparty.Close()
            xx.Close()
            MsgBox("User Has Aborted The Operation!", MsgBoxStyle.Information, "Aborted By User")
            Exit Sub
        End If
        Dim asSrSeries As String = String.Empty
        ' The series picked in Combo1 is captured here. For AUTO it is replaced by a separate
        ' lookup for each side below.
        asSrSeries = xx.Combo1.Text

        ' From this point strCashPartycode holds the picked challan numbers separated by commas,
        ' and no longer holds the party code.
        strCashPartycode = ModFunctions.AS_GetItemFromGridCustomeDelimetion_060311(SK_FrmCusparty.MSHFlexGrid1, 2, ",")
        '--------------------
        Dim ColHeadings As String = String.Empty
        ColHeadings = ""
        ' Builds the quoted list that every converter receives. If the helper yields 12 and 15
        ' with ',' placed between them, ColHeadings becomes '12','15'. The merged converters place
        ' it inside IN (...), and the per-challan converters split it on commas and use each
        ' quoted item on its own.
        ColHeadings = "'" & ModFunctions.AS_GetItemFromGridCustomeDelimetion_060311(SK_FrmCusparty.MSHFlexGrid1, 2, "','") & "'"
        ColHeadings = ColHeadings
        '---------------------
        Dim ls_seriesPartyNeed As Boolean
        ' Check1 sets the conversion shape. Checked gives one invoice per challan
        ' (MultipleToMultiple), and unchecked merges all picked challans into one invoice
        ' (MultipleToSingle).
        If SK_FrmCusparty.Check1.Checked = True Then
            ls_seriesPartyNeed = True
        Else
            ls_seriesPartyNeed = False
        End If
        SK_FrmCusparty.Close()
        Dim strPcode As String
        strPcode = String.Empty
        ' AUTO sale side. The series comes from the party row found by retcode, using the same
        ' bstno rule with billtype SALE. When nothing matches, asSrSeries stays empty and the
        ' converter draws a number without a series.
        If pForm = "AUTO" Then
            asSrSeries = ""
            pms.Mytable3.index = "party2"
            pms.Mytable3.index = "party1"
            pms.Mytable3.Seek("=", retcode)
            If pms.Mytable341.RecordCount > 0 Then
                If pms.Mytable3.NoMatch = False Then
                    If IsDBNull(pms.Mytable3.Fields("bstno").Value) = False Then
                        If pms.Mytable3.Fields("bstno").Value.ToString.Trim <> "" Then
                            strsql3 = "select billseries.* from billseries where invoicetype=1 and billtype='SALE'"
                            rsPartyCash = pms.Db.OpenRecordset(strsql3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rsPartyCash.RecordCount > 0 Then
                                rsPartyCash.MoveFirst()
                            End If
                            If IsDBNull(rsPartyCash.Fields("seriesname").Value) = False Then
                                asSrSeries = rsPartyCash.Fields("seriesname").Value
                            Else
                                asSrSeries = ""
                            End If
                        Else
                            strsql3 = "select billseries.* from billseries where invoicetype=2 and billtype='SALE'"
                            rsPartyCash = pms.Db.OpenRecordset(strsql3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rsPartyCash.RecordCount > 0 Then
                                rsPartyCash.MoveFirst()
                            End If
                            If IsDBNull(rsPartyCash.Fields("seriesname").Value) = False Then
                                asSrSeries = rsPartyCash.Fields("seriesname").Value
                            Else
                                asSrSeries = ""
                            End If

                        End If
                    End If
                End If
            End If

        End If

        ' The sale conversion runs for SALE and for AUTO. For AUTO the converters receive 3, which
        ' limits them to packdetail rows with entrytype -1, and in the merged case limits the pack
        ' flags through the same filter.
        If retType = 1 Or retType = 3 Then

            If ls_seriesPartyNeed = False Then
                retval = asPackToSale_MultipleToSingle(ColHeadings, asSrSeries, iMaxValue, strCashPartyName, retType)
            Else
                retval = asPackToSale_MultipleToMultiple(ColHeadings, asSrSeries, iMaxValue, retType)
            End If
            strPcode = "Sale"
        End If

        ' AUTO transfer-out side. asSrSeries is reset and looked up again with billtype TOUT, so
        ' the two halves of an AUTO run can use different series.
        If pForm = "AUTO" Then
            asSrSeries = ""
            If pms.Mytable341.RecordCount > 0 Then
                pms.Mytable3.index = "party1"
                pms.Mytable3.Seek("=", retcode)
                pms.Mytable3.Seek("=", retcode)
                If pms.Mytable3.NoMatch = False Then
                    If IsDBNull(pms.Mytable3.Fields("bstno").Value) = False Then
                        If pms.Mytable3.Fields("bstno").Value.ToString.Trim <> "" Then
                            strsql3 = "select billseries.* from billseries where invoicetype=1 and billtype='TOUT'"
                            rsPartyCash = pms.Db.OpenRecordset(strsql3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rsPartyCash.RecordCount > 0 Then
                                rsPartyCash.MoveFirst()
                            End If
                            If IsDBNull(rsPartyCash.Fields("seriesname").Value) = False Then
                                asSrSeries = rsPartyCash.Fields("seriesname").Value
                            Else
                                asSrSeries = ""
                            End If
                        Else
                            strsql3 = "select billseries.* from billseries where invoicetype=2 and billtype='TOUT'"
                            rsPartyCash = pms.Db.OpenRecordset(strsql3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rsPartyCash.RecordCount > 0 Then
                                rsPartyCash.MoveFirst()
                            End If
                            If IsDBNull(rsPartyCash.Fields("seriesname").Value) = False Then
                                asSrSeries = rsPartyCash.Fields("seriesname").Value
                            Else
                                asSrSeries = ""
                            End If
                        End If
                    End If
                End If
            End If
        End If


        ' Transfer-out runs for TOUT and for AUTO, and with 3 the converters keep only entrytype 0
        ' rows. The result is added to retval, so a full AUTO run gives 1 plus 1 = 2, and strPcode
        ' names both invoice kinds in the message.
        If retType = 2 Or retType = 3 Then

            If ls_seriesPartyNeed = False Then
                retval = CInt(Val(retval) + asPackToTOUT_MultipleToSingle(ColHeadings, asSrSeries, iMaxValue, strCashPartyName, retType))
            Else
                retval = CInt(Val(retval) + asPackToTOUT_MultipleToMultiple(ColHeadings, asSrSeries, iMaxValue, retType))
            End If
            If retType = 2 Then
                strPcode = "Transferout"
            Else
                strPcode = "Sale/Transferout"
            End If
        End If
        xx.Close()
        ' Any positive retval is reported as success. The wording says Multiple To Single or
        ' Multiple To Multiple according to Check1.
        If retval > 0 Then
            If ls_seriesPartyNeed = False Then
                MsgBox("Packing Slip To " & strPcode & " Invoice (Multiple To Single) Conversion Has Been Completed Successfully!", MsgBoxStyle.Information, "Conversion Succeed")
            Else
                MsgBox("Packing Slip To " & strPcode & " Invoice (Multiple To Multiple) Conversion Has Been Completed Successfully!", MsgBoxStyle.Information, "Conversion Succeed")
            End If
        Else
            MsgBox("Packing Slip To " & strPcode & " Invoice Conversion Has Not Been Completed!", MsgBoxStyle.Information, "Conversion Failed")
        End If
        ' The converters switch Mytable3 to the party2 index. This line sets it back to party1,
        ' the index this sub seeks on by party code.
        pms.Mytable3.index = "party1"

        xx = Nothing
        strSql = Nothing
        asCashParty = Nothing
        strCashPartycode = Nothing
        rsPartyCash = Nothing
        strCashPartyName = Nothing
        ColFormat = Nothing
        ColAlign = Nothing
        ColvisibleArary = Nothing
        retval = Nothing
        retType = Nothing
        pForm = Nothing
        retcode = Nothing
        strsql3 = Nothing
        iMaxValue = Nothing
        asSrSeries = Nothing
        ColHeadings = Nothing
        ls_seriesPartyNeed = Nothing
        strPcode = Nothing
    End Sub

    ''' <summary>
    ''' Creates one sale invoice per picked challan. invno is the quoted comma list, so each array
    ''' item keeps its quotes, for example '12'. With xtp 1 every packdetail row is copied, and with
    ''' any other value only entrytype -1 rows are copied. An empty BillSeries means the number is
    ''' drawn without a series. The result is set to 1 after the loop.
    ''' </summary>
    Private Function asPackToSale_MultipleToMultiple(ByRef invno As String, ByRef BillSeries As String, ByRef dateOfInvoice As Date, ByRef xtp As Short) As Short
        On Error Resume Next
        Dim maxid As Integer
        Dim strinvno As String = String.Empty
        Dim invoiceno As String = String.Empty
        Dim strSql As String = String.Empty
        Dim BookNo As String = String.Empty
        Dim SrNo As Integer
        Dim asFinder As Integer
        Dim asGetChallanno As String = String.Empty
        Dim str As String = String.Empty
        str = ""
        ' Splitting '12','15' on commas gives '12' and '15' with their quotes still in place. They
        ' fit straight into invno = ... in SQL, but need Replace to strip the quotes before a Seek
        ' or before being stored as challanno.
        Dim asChallanNo() As String = VB.Split(invno, ",")
        pms.Mytable3.index = "party2"
        Dim asCashparty As String = String.Empty
        asCashparty = ""
        Dim ctr As Integer
        Dim rst As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim objSalesdet As pmsEssGbNet = New pmsEssGbNet
        Dim xInvNo As String = String.Empty
        Dim xRem As String = String.Empty
        Dim asNumberOfTransaction As Integer
        Dim asInvNoList As String = String.Empty
        Dim dtSql As String = String.Empty
        Dim sql3 As String = String.Empty
        Dim dblAmount As Double
        Dim userlog As New List(Of PmsUtl.UserLogModel)
        Dim desc As String = String.Empty
        Dim descRefund As String = String.Empty
        Dim dblAmtReceived As Double
        Dim dblAmtRefund As Double
        Dim strTransactionDetail As String = String.Empty
        Dim rs4 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rs3 As Microsoft.Office.Interop.Access.Dao.Recordset


        For ctr = 0 To UBound(asChallanNo)
            asFinder = 0
            userlog.Clear()
            xInvNo = ""
            ' The numbering object is initialised again for every challan. A new TextBox receives
            ' the next sale number, which JK_AcceptSale then takes. The date is passed as
            ' dd/MM/yyyy, unlike the month-first SQL literals.
            Call pmsessgb.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
            Dim YY As New TextBox

            If Trim(BillSeries) = "" Then
                Call pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(YY, "", VB.Format(dateOfInvoice, "dd/MM/yyyy"), "", , MDIForm1.Handle.ToInt32)
            Else
                Call pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(YY, BillSeries, VB.Format(dateOfInvoice, "dd/MM/yyyy"), "", , MDIForm1.Handle.ToInt32)
            End If

            xInvNo = YY.Text
            Call pmsessgb.JK_AcceptSale(xInvNo, MDIForm1.Handle.ToInt32)

            asNumberOfTransaction = 0

            If xtp = 1 Then
                str = "select * from packdetail where invno =" & asChallanNo(ctr)
            Else
                str = "select * from packdetail where invno =" & asChallanNo(ctr) & " and entrytype=-1"
            End If

            ' Reads the source lines of this challan. Each one becomes a detail row in Mytable6
            ' under the new invoice number, and packno keeps the challan number so the line can be
            ' traced back.
            rst = pms.Db.OpenRecordset(str, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            userlog = New List(Of PmsUtl.UserLogModel)
            Dim tmpFrmTaxDetails As New pmsFrmTaxDetails
            Do While rst.EOF = False
                ' Adds one user-log entry per copied line, holding product, batch, rate, discount
                ' and stored position. The list is rebuilt for every challan and written together
                ' with that challan's invoice.
                userlog.Add(New PmsUtl.UserLogModel(CLng(rst.Fields("pno1").Value), CStr(rst.Fields("batchno").Value), CDbl(rst.Fields("rate").Value), CDbl(rst.Fields("discount").Value), "N", CInt(rst.Fields("ProductPos").Value)))
                ' Each line is one AddNew and Update pair on Mytable6. The field assignments in
                ' between fill the pending row, which is saved by the Update further down.
                pms.Mytable6.AddNew()
                asGetChallanno = rst.Fields("invno").Value
                pms.Mytable6.Fields("invno").Value = xInvNo
                pms.Mytable6.Fields("pno1").Value = rst.Fields("pno1").Value
                pms.Mytable6.Fields("pno2").Value = rst.Fields("pno2").Value
                pms.Mytable6.Fields("quantity").Value = rst.Fields("quantity").Value
                pms.Mytable6.Fields("amount").Value = rst.Fields("amount").Value
                pms.Mytable6.Fields("freequantity").Value = rst.Fields("freequantity").Value
                pms.Mytable6.Fields("tax").Value = rst.Fields("tax").Value
                pms.Mytable6.Fields("discount").Value = rst.Fields("discount").Value
                pms.Mytable6.Fields("discountper").Value = rst.Fields("discountper").Value
                pms.Mytable6.Fields("rate").Value = rst.Fields("rate").Value
                pms.Mytable6.Fields("scheme").Value = rst.Fields("scheme").Value
                pms.Mytable6.Fields("orgrate").Value = rst.Fields("orgrate").Value
                pms.Mytable6.Fields("batchno").Value = rst.Fields("batchno").Value
                pms.Mytable6.Fields("expdate").Value = rst.Fields("expdate").Value
                pms.Mytable6.Fields("mrp").Value = rst.Fields("mrp").Value
                pms.Mytable6.Fields("repqty").Value = rst.Fields("repqty").Value
                pms.Mytable6.Fields("taxper").Value = rst.Fields("taxper").Value
                pms.Mytable6.Fields("batchtoprint").Value = rst.Fields("batchtoprint").Value
                pms.Mytable6.Fields("batchtoprint2").Value = rst.Fields("batchtoprint2").Value
                pms.Mytable6.Fields("packing").Value = rst.Fields("packing").Value
                pms.Mytable6.Fields("orderqty").Value = rst.Fields("orderqty").Value
                pms.Mytable6.Fields("godownname").Value = rst.Fields("godownname").Value
                pms.Mytable6.Fields("discount1").Value = rst.Fields("discount1").Value
                pms.Mytable6.Fields("discount2").Value = rst.Fields("discount2").Value
                pms.Mytable6.Fields("discount3").Value = rst.Fields("discount3").Value
                pms.Mytable6.Fields("discount4").Value = rst.Fields("discount4").Value
                pms.Mytable6.Fields("discount1Amt").Value = rst.Fields("discount1Amt").Value
                pms.Mytable6.Fields("discount2Amt").Value = rst.Fields("discount2Amt").Value
                pms.Mytable6.Fields("discount3Amt").Value = rst.Fields("discount3Amt").Value
                pms.Mytable6.Fields("discount4Amt").Value = rst.Fields("discount4Amt").Value
                pms.Mytable6.Fields("Dis1Conv").Value = rst.Fields("Dis1Conv").Value
                pms.Mytable6.Fields("Dis2Conv").Value = rst.Fields("Dis2Conv").Value
                pms.Mytable6.Fields("Dis3Conv").Value = rst.Fields("Dis3Conv").Value
                pms.Mytable6.Fields("Dis4Conv").Value = rst.Fields("Dis4Conv").Value
                pms.Mytable6.Fields("HSNCODE").Value = rst.Fields("HSNCODE").Value
                pms.Mytable6.Fields("TYPEOFHSNCODE").Value = rst.Fields("TYPEOFHSNCODE").Value
                pms.Mytable6.Fields("PRODUCTNAME").Value = rst.Fields("PRODUCTNAME").Value
                pms.Mytable6.Fields("packno").Value = rst.Fields("invno").Value
                pms.Mytable6.Fields("excise").Value = rst.Fields("excise").Value
                pms.Mytable6.Fields("NetRate").Value = rst.Fields("NetRate").Value
                pms.Mytable6.Fields("NetAmount").Value = rst.Fields("NetAmount").Value
                pms.Mytable6.Fields("ProductPos").Value = rst.Fields("ProductPos").Value
                Dim TaxDetailsLine As String = String.Empty
                ' add tax details record while packingtosale
                Call pms.TaxCal_NET(rst.Fields("rate").Value, rst.Fields("mrp").Value, rst.Fields("quantity").Value, rst.Fields("freequantity").Value, rst.Fields("discountper").Value, rst.Fields("taxper").Value, 0, 0, 0, 0, 0, 0, 0, TaxDetailsLine, True)
                Call pmsSetTaxDetails(tmpFrmTaxDetails, "SALE", xInvNo, "", CStr(rst.Fields("PRODUCTNAME").Value), CInt(Val(rst.Fields("pno1").Value)), rst.Fields("batchno").Value, CInt(Val(rst.Fields("ProductPos").Value)), TaxDetailsLine)
                If Val(asFinder) > 0 Then
                End If
                ' asFinder counts the copied lines. A count of zero means the challan had no
                ' matching rows, so no header, flags or money entry are written for it.
                asFinder = asFinder + 1
                pms.Mytable6.Update()
                rst.MoveNext()
            Loop
            If asFinder > 0 Then
                ' Mytable301 is searched on its current index with the quotes removed, so '12'
                ' becomes 12. Every header value below comes from that pack row.
                pms.Mytable301.Seek("=", Replace(asChallanNo(ctr), CChar("'"), ""))
                If pms.Mytable301.NoMatch = False Then
                    pms.Mytable5.AddNew()
                    SrNo = 1
                    asNumberOfTransaction = 0
                    If BillSeries <> "" Then
                        ' csno is the numeric part after the series prefix. With series AB and
                        ' number AB105, Mid starts at position 3 and gives 105. Without a series
                        ' the whole number is converted, so 105 stays 105. Val stops at the first
                        ' character that is not part of a number.
                        asNumberOfTransaction = CInt(Val(Mid(xInvNo, BillSeries.Length + 1, xInvNo.Length)))
                    Else
                        asNumberOfTransaction = CInt(Val(xInvNo))
                    End If
                    pms.Mytable5.Fields("invno").Value = xInvNo
                    pms.Mytable5.Fields("invdate").Value = dateOfInvoice
                    ' invtime stores the time of the conversion, formatted and converted back so
                    ' that only the time of day remains. invdate is the date the user entered.
                    pms.Mytable5.Fields("invtime").Value = CDate(VB.Format(TimeOfDay, "medium time"))
                    pms.Mytable5.Fields("pcode").Value = pms.Mytable301.Fields("pcode").Value
                    pms.Mytable5.Fields("amount").Value = pms.Mytable301.Fields("amount").Value
                    pms.Mytable5.Fields("noitem").Value = pms.Mytable301.Fields("noitem").Value
                    pms.Mytable5.Fields("total").Value = pms.Mytable301.Fields("total").Value
                    ' challanno stores the source challan number without quotes, and challandate
                    ' stores the challan's original date. Together they link the invoice back to
                    ' its challan.
                    pms.Mytable5.Fields("challanno").Value = Replace(asChallanNo(ctr), CChar("'"), "").Trim
                    pms.Mytable5.Fields("prodwisetax").Value = pms.Mytable301.Fields("prodwisetax").Value
                    pms.Mytable5.Fields("prodwisediscount").Value = pms.Mytable301.Fields("prodwisediscount").Value
                    pms.Mytable5.Fields("gross").Value = pms.Mytable301.Fields("gross").Value
                    pms.Mytable5.Fields("roundedoff").Value = pms.Mytable301.Fields("roundedoff").Value
                    pms.Mytable5.Fields("transport").Value = pms.Mytable301.Fields("transport").Value
                    pms.Mytable5.Fields("bank").Value = pms.Mytable301.Fields("bank").Value
                    pms.Mytable5.Fields("rdpermit").Value = pms.Mytable301.Fields("rdpermit").Value
                    pms.Mytable5.Fields("privatemark").Value = pms.Mytable301.Fields("privatemark").Value
                    pms.Mytable5.Fields("challandate").Value = pms.Mytable301.Fields("invdate").Value
                    pms.Mytable5.Fields("lrno").Value = pms.Mytable301.Fields("lrno").Value
                    pms.Mytable5.Fields("lrdate").Value = pms.Mytable301.Fields("lrdate").Value
                    pms.Mytable5.Fields("nofcases").Value = pms.Mytable301.Fields("nofcases").Value
                    pms.Mytable5.Fields("remarks").Value = pms.Mytable301.Fields("remarks").Value
                    ' HName, Ward, RefbyName and Doctorno are copied when present. Nulls become an
                    ' empty string, or 0 for Doctorno, instead of being copied as null.
                    If Not IsDBNull(pms.Mytable301.Fields("HName").Value) Then
                        pms.Mytable5.Fields("HName").Value = pms.Mytable301.Fields("HName").Value
                    Else
                        pms.Mytable5.Fields("HName").Value = ""
                    End If
                    If Not IsDBNull(pms.Mytable301.Fields("Ward").Value) Then
                        pms.Mytable5.Fields("Ward").Value = pms.Mytable301.Fields("Ward").Value
                    Else
                        pms.Mytable5.Fields("Ward").Value = ""
                    End If
                    If Not IsDBNull(pms.Mytable301.Fields("RefbyName").Value) Then
                        pms.Mytable5.Fields("refbyname").Value = pms.Mytable301.Fields("RefbyName").Value
                    Else
                        pms.Mytable5.Fields("refbyname").Value = ""
                    End If
                    If Not IsDBNull(pms.Mytable301.Fields("Doctorno").Value) Then
                        pms.Mytable5.Fields("Doctorno").Value = pms.Mytable301.Fields("Doctorno").Value
                    Else
                        pms.Mytable5.Fields("Doctorno").Value = 0
                    End If
                    pms.Mytable5.Fields("address1").Value = pms.Mytable301.Fields("address1").Value
                    pms.Mytable5.Fields("address2").Value = pms.Mytable301.Fields("address2").Value
                    pms.Mytable5.Fields("frieght").Value = pms.Mytable301.Fields("frieght").Value
                    pms.Mytable5.Fields("STATECODE").Value = pms.Mytable301.Fields("STATECODE").Value

                    pms.Mytable5.Fields("cashdiscounton").Value = pms.Mytable301.Fields("cashdiscounton").Value
                    pms.Mytable5.Fields("cashdiscount").Value = pms.Mytable301.Fields("cashdiscount").Value
                    pms.Mytable5.Fields("cashdiscountper").Value = pms.Mytable301.Fields("cashdiscountper").Value
                    ' bookno is taken from Sk_CheckDtBSize, given the new number and the
                    ' billseriessize parameter.
                    BookNo = Sk_CheckDtBSize(xInvNo, GetParameterDataTable("billseriessize", False, 0))
                    pms.Mytable5.Fields("bookno").Value = BookNo
                    pms.Mytable5.Fields("billingon").Value = pms.Mytable301.Fields("billingon").Value
                    pms.Mytable5.Fields("InvoiceType").Value = pms.Mytable301.Fields("InvoiceType").Value
                    ' A challan with invoicetype 1, shown as CASH in the picker, is marked as
                    ' fully paid at its gross. Other types leave paid as the new row has it.
                    If pms.Mytable301.Fields("InvoiceType").Value = 1 Then
                        pms.Mytable5.Fields("paid").Value = pms.Mytable301.Fields("gross").Value
                    End If
                    pms.Mytable5.Fields("SeriesName").Value = BillSeries
                    pms.Mytable5.Fields("csno").Value = Val(asNumberOfTransaction)
                    pms.Mytable5.Fields("salespersonno").Value = pms.Mytable301.Fields("salespersonno").Value
                    pms.Mytable5.Update()

                    ' Logs the conversion under the new number with the pack row's gross, tax,
                    ' discount and freight figures and this challan's line list.
                    Call WriteUserlog_Thread("Convert Sale Challan To Sale Invoice", xInvNo, "SALE", pms.Mytable301.Fields("gross").Value, pms.Mytable301.Fields("prodwisetax").Value, pms.Mytable301.Fields("prodwisediscount").Value, pms.Mytable301.Fields("frieght").Value, "", userlog)

                    asInvNoList = xInvNo

                    ' After the header is saved, the series maximum and the temporary invoice are
                    ' updated for this number, with the date passed as dd/MM/yyyy.
                    BookNo = Sk_Mod_Req_Globalfunction.SK_SaveInvMaxNoForSale("SALE", BillSeries, xInvNo, pms.G_Con, VB.Format(dateOfInvoice, "dd/MM/yyyy"))

                    Call Sk_Mod_Req_Globalfunction.asPrepairTempInvoice("SALE", asInvNoList, BillSeries, VB.Format(dateOfInvoice, "dd/MM/yyyy"), "ADD")

                    ' Marks the challan as consumed. convqty becomes the full quantity including
                    ' free and replacement units, convert is set, and con_inv and Con_InvType
                    ' point to the new sale invoice. Together with convert, these flags keep the
                    ' challan out of the picker query next time.
                    strSql = "update packdetail set convqty=quantity+freequantity+repqty where invno =" & asChallanNo(ctr)
                    pms.Db.Execute(strSql)
                    strSql = "update pack set convert=true where invno  =" & asChallanNo(ctr)
                    pms.Db.Execute(strSql)
                    strSql = "update pack set con_inv='" & asInvNoList & "', Con_InvType='SALE' where invno  =" & asChallanNo(ctr)
                    pms.Db.Execute(strSql)
                    dtSql = "SALE"
                    invoiceno = "SALE"
                    strinvno = "InvNo"
                    maxid = GetParameterDataTable("billseriessize", False, 0) - 1
                    ' Removes the XXX rows tied to this sale number, here by name and number and
                    ' further down by the SALE-prefixed SNO key.
                    str = "DELETE FROM XXX WHERE  ucase([name])= 'SALE' AND [NO]='" & xInvNo & "'"
                    pms.G_Con.Execute(str)
                    ' Cash-type challans carry their collection record forward. The first
                    ' rscollectiondetail row for the challan under Invtype PACK is read, with
                    ' nulls turned into 0 or an empty string.
                    If pms.Mytable301.Fields("InvoiceType").Value = 1 Then
                        sql3 = ""
                        dblAmount = 0
                        dblAmtReceived = 0
                        dblAmtRefund = 0
                        sql3 = "select rscollectiondetail.* from rscollectiondetail where invno=" & asChallanNo(ctr) & " and Invtype='PACK'"
                        rs3 = pms.Db.OpenRecordset(sql3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rs3.RecordCount > 0 Then
                            rs3.MoveFirst()
                            If IsDBNull(rs3.Fields("CAmount").Value) = False Then
                                dblAmount = rs3.Fields("CAmount").Value
                            Else
                                dblAmount = 0
                            End If

                            If IsDBNull(rs3.Fields("Detail").Value) = False Then
                                desc = rs3.Fields("Detail").Value
                            Else
                                desc = ""
                            End If
                            If IsDBNull(rs3.Fields("DetailRefund").Value) = False Then
                                descRefund = rs3.Fields("DetailRefund").Value
                            Else
                                descRefund = ""
                            End If
                            If IsDBNull(rs3.Fields("amtReceived").Value) = False Then
                                dblAmtReceived = rs3.Fields("amtReceived").Value
                            Else
                                dblAmtReceived = 0
                            End If
                            If IsDBNull(rs3.Fields("amtrefund").Value) = False Then
                                dblAmtRefund = rs3.Fields("amtrefund").Value
                            Else
                                dblAmtRefund = 0
                            End If
                            If IsDBNull(rs3.Fields("transdetail").Value) = False Then
                                strTransactionDetail = rs3.Fields("transdetail").Value
                            Else
                                strTransactionDetail = ""
                            End If
                        End If

                        ' The PACK collection recordset is closed before the SALE row is opened
                        ' for the new invoice.
                        If rs3 IsNot Nothing Then
                            rs3.Close()
                        End If

                        ' When money was collected on the challan, the SALE collection row for the
                        ' new invoice is updated, or created if missing, with the same figures.
                        ' The money entry is then raised for the rounded collected amount, for
                        ' example CAmount 499.6 posts 500. Without a collected amount, the entry
                        ' is raised for the full gross.
                        If dblAmount > 0 Then
                            sql3 = ""
                            sql3 = "select rscollectiondetail.* from rscollectiondetail where invno='" & asInvNoList & "' and Invtype='SALE'"
                            rs4 = pms.Db.OpenRecordset(sql3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rs4.RecordCount > 0 Then

                                rs4.Edit()
                                rs4.Fields("CAmount").Value = dblAmount
                                rs4.Fields("Detail").Value = desc
                                rs4.Fields("DetailRefund").Value = descRefund
                                rs4.Fields("amtReceived").Value = dblAmtReceived
                                rs4.Fields("amtrefund").Value = dblAmtRefund
                                rs4.Fields("transdetail").Value = strTransactionDetail
                                rs4.Update()

                            Else
                                rs4.AddNew()
                                rs4.Fields("Invno").Value = asInvNoList
                                rs4.Fields("Invtype").Value = "SALE"
                                rs4.Fields("CAmount").Value = dblAmount
                                rs4.Fields("Detail").Value = desc
                                rs4.Fields("DetailRefund").Value = descRefund
                                rs4.Fields("amtReceived").Value = dblAmtReceived
                                rs4.Fields("amtrefund").Value = dblAmtRefund
                                rs4.Fields("transdetail").Value = strTransactionDetail
                                rs4.Update()
                            End If

                            If rs4 IsNot Nothing Then
                                rs4.Close()
                            End If
                            Call asRaiseMoneyAndAdjustment(1, asInvNoList, dateOfInvoice, CInt(pms.Mytable301.Fields("pcode").Value), Math.Round(dblAmount), CInt(pms.Mytable301.Fields("salespersonno").Value))
                        Else
                            Call asRaiseMoneyAndAdjustment(1, xInvNo, dateOfInvoice, CInt(pms.Mytable301.Fields("pcode").Value), pms.Mytable301.Fields("gross").Value, CInt(pms.Mytable301.Fields("salespersonno").Value))
                        End If

                    End If

                End If
                ' Runs whenever lines were copied, whether or not the pack row was found. It
                ' clears the SNO-keyed XXX row and calls JK_RejectSale for the drawn number.
                str = "DELETE * FROM XXX WHERE SNO='SALE" & xInvNo & "'"
                pms.G_Con.Execute(str)
                objSalesdet.JK_RejectSale(xInvNo)
            End If

            ' Commits the tax lines collected for this challan under the new number, then closes
            ' the tax form and replaces it with a new one.
            Call pmsSaveModifyTaxDetails(tmpFrmTaxDetails, "Accept", "SALE", xInvNo, 0)
            tmpFrmTaxDetails.Close()
            tmpFrmTaxDetails = Nothing
            tmpFrmTaxDetails = New pmsFrmTaxDetails
            ' When sectorId is 5, the challan's multi-unit rows are loaded from the 1201
            ' OutDetailVariety source and accepted against asInvNoList, which holds the new
            ' invoice number once a header was written.
            If pms.sectorId = 5 Then
                Dim clsMultiClass As New pmsClsMultiUnit_UC
                Dim dttable As DataTable
                clsMultiClass.dmFillMultiUnitDatatableFromExistingBill(dttable, asChallanNo(ctr), "1201", "OutDetailVariety")
                clsMultiClass.dmAcceptMultiUnit(dttable, asInvNoList, 0, pmsMultiUnitTransactionType.Packing_Sale, pmsMultiUnitSeries.DayBooksSale, True)
            End If
        Next
        objSalesdet.DisposeOleCon()
        ' The result is set to 1 after the loop, whatever happened to individual challans, so the
        ' caller's success message depends on reaching this point.
        asPackToSale_MultipleToMultiple = 1

        '------------------
        maxid = Nothing
        strinvno = Nothing
        invoiceno = Nothing
        strSql = Nothing
        BookNo = Nothing
        SrNo = Nothing
        asFinder = Nothing
        asGetChallanno = Nothing
        str = Nothing
        asChallanNo = Nothing
        asCashparty = Nothing
        ctr = Nothing
        rst = Nothing
        objSalesdet = Nothing
        xInvNo = Nothing
        xRem = Nothing
        asNumberOfTransaction = Nothing
        asInvNoList = Nothing
        dtSql = Nothing
        sql3 = Nothing
        dblAmount = Nothing
        desc = Nothing
        descRefund = Nothing
        dblAmtReceived = Nothing
        dblAmtRefund = Nothing
        strTransactionDetail = Nothing
        rs4 = Nothing
        rs3 = Nothing
    End Function
    ''' <summary>
    ''' Creates one transfer-out invoice per picked challan, with lines in Mytable1102 and the
    ''' header in Mytable1101. With xtp 2 every packdetail row is copied, and with any other value
    ''' only entrytype 0 rows are copied. Unlike the sale version, no collection record is carried
    ''' over, and a money entry is raised for the challan's gross only when its invoicetype is 1.
    ''' </summary>
    Private Function asPackToTOUT_MultipleToMultiple(ByRef invno As String, ByRef BillSeries As String, ByRef dateOfInvoice As Date, ByRef xtp As Integer) As Integer

        On Error Resume Next

        Dim strmaxID As String = String.Empty
        Dim maxid As Integer
        Dim strinvno As String = String.Empty
        Dim invoiceno As String = String.Empty
        Dim strSql As String = String.Empty
        Dim BookNo As Integer
        Dim SrNo As Integer
        Dim asFinder As Integer
        Dim asGetChallanno As String
        Dim xDateInvoice As Date
        Dim sqry As String = String.Empty
        Dim asChallanNo() As String = VB.Split(invno, ",")
        pms.Mytable3.index = "party2"
        Dim asCashparty As String = String.Empty
        Dim ctr As Integer
        Dim rst As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim asInvNoList As String = String.Empty
        Dim asNumberOfTransaction As Integer
        Dim dtSql As String = String.Empty
        Dim userlog As New List(Of PmsUtl.UserLogModel)

        xDateInvoice = dateOfInvoice
        For ctr = 0 To UBound(asChallanNo)
            'add record on tout invoice master table
            asFinder = 0
            asInvNoList = ""
            ' Draws the transfer-out number. Without a series, invno and invdate are passed as the
            ' columns with the flag False. With a series, csno and invdate are passed with the
            ' flag True. The number lands in Y and is accepted before any line is written.
            Call pmsessgballTransferoutMenu.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
            Dim Y As New TextBox
            If Trim(BillSeries) = "" Then
                Call pmsessgballTransferoutMenu.JK_NewMultiSeriesNo_All(Y, "", VB.Format(xDateInvoice, "dd/MM/yyyy"), "", "transferout", "invno", "invdate", False, 0, MDIForm1.Handle.ToInt32)
            Else
                Call pmsessgballTransferoutMenu.JK_NewMultiSeriesNo_All(Y, BillSeries, VB.Format(xDateInvoice, "dd/MM/yyyy"), "", "transferout", "csno", "invdate", True, 0, MDIForm1.Handle.ToInt32)
            End If
            asInvNoList = Y.Text
            Call pmsessgballTransferoutMenu.JK_AcceptAll(asInvNoList, "transferout", MDIForm1.Handle.ToInt32)

            asNumberOfTransaction = 0

            ' xtp 2 copies every line of the challan. AUTO passes 3 and keeps only entrytype 0
            ' lines, the ones the sale side left behind.
            If xtp = 2 Then
                sqry = "select * from packdetail where invno =" & asChallanNo(ctr)
            Else
                sqry = "select * from packdetail where invno =" & asChallanNo(ctr) & " and entrytype=0"
            End If

            rst = pms.Db.OpenRecordset(sqry, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Dim tmpFrmTaxDetails As New pmsFrmTaxDetails
            userlog = New List(Of PmsUtl.UserLogModel)
            Do While rst.EOF = False

                userlog.Add(New PmsUtl.UserLogModel(CLng(rst.Fields("pno1").Value), CStr(rst.Fields("batchno").Value), CDbl(rst.Fields("rate").Value), CDbl(rst.Fields("discount").Value), "N", CInt(rst.Fields("ProductPos").Value)))

                pms.Mytable1102.AddNew()
                asGetChallanno = rst.Fields("invno").Value


                ' Lines are stored under the new transfer-out number, and packno keeps the source
                ' challan.
                pms.Mytable1102.Fields("invno").Value = asInvNoList
                pms.Mytable1102.Fields("pno1").Value = rst.Fields("pno1").Value
                pms.Mytable1102.Fields("pno2").Value = rst.Fields("pno2").Value
                pms.Mytable1102.Fields("quantity").Value = rst.Fields("quantity").Value
                pms.Mytable1102.Fields("amount").Value = rst.Fields("amount").Value
                pms.Mytable1102.Fields("freequantity").Value = rst.Fields("freequantity").Value
                pms.Mytable1102.Fields("tax").Value = rst.Fields("tax").Value
                pms.Mytable1102.Fields("discount").Value = rst.Fields("discount").Value
                pms.Mytable1102.Fields("discountper").Value = rst.Fields("discountper").Value
                pms.Mytable1102.Fields("rate").Value = rst.Fields("rate").Value
                pms.Mytable1102.Fields("scheme").Value = rst.Fields("scheme").Value
                pms.Mytable1102.Fields("orgrate").Value = rst.Fields("orgrate").Value
                pms.Mytable1102.Fields("batchno").Value = rst.Fields("batchno").Value
                pms.Mytable1102.Fields("expdate").Value = rst.Fields("expdate").Value
                pms.Mytable1102.Fields("mrp").Value = rst.Fields("mrp").Value
                pms.Mytable1102.Fields("repqty").Value = rst.Fields("repqty").Value
                pms.Mytable1102.Fields("taxper").Value = rst.Fields("taxper").Value
                pms.Mytable1102.Fields("batchtoprint").Value = rst.Fields("batchtoprint").Value
                pms.Mytable1102.Fields("batchtoprint2").Value = rst.Fields("batchtoprint2").Value
                pms.Mytable1102.Fields("packing").Value = rst.Fields("packing").Value
                pms.Mytable1102.Fields("godownname").Value = rst.Fields("godownname").Value
                pms.Mytable1102.Fields("HSNCODE").Value = rst.Fields("HSNCODE").Value
                pms.Mytable1102.Fields("TYPEOFHSNCODE").Value = rst.Fields("TYPEOFHSNCODE").Value
                pms.Mytable1102.Fields("PRODUCTNAME").Value = rst.Fields("PRODUCTNAME").Value
                pms.Mytable1102.Fields("discount1").Value = rst.Fields("discount1").Value
                pms.Mytable1102.Fields("discount2").Value = rst.Fields("discount2").Value
                pms.Mytable1102.Fields("discount3").Value = rst.Fields("discount3").Value
                pms.Mytable1102.Fields("discount4").Value = rst.Fields("discount4").Value
                pms.Mytable1102.Fields("discount1Amt").Value = rst.Fields("discount1Amt").Value
                pms.Mytable1102.Fields("discount2Amt").Value = rst.Fields("discount2Amt").Value
                pms.Mytable1102.Fields("discount3Amt").Value = rst.Fields("discount3Amt").Value
                pms.Mytable1102.Fields("discount4Amt").Value = rst.Fields("discount4Amt").Value
                pms.Mytable1102.Fields("Dis1Conv").Value = rst.Fields("Dis1Conv").Value
                pms.Mytable1102.Fields("Dis2Conv").Value = rst.Fields("Dis2Conv").Value
                pms.Mytable1102.Fields("Dis3Conv").Value = rst.Fields("Dis3Conv").Value
                pms.Mytable1102.Fields("Dis4Conv").Value = rst.Fields("Dis4Conv").Value

                pms.Mytable1102.Fields("packno").Value = rst.Fields("invno").Value
                pms.Mytable1102.Fields("NetRate").Value = rst.Fields("NetRate").Value
                pms.Mytable1102.Fields("NetAmount").Value = rst.Fields("NetAmount").Value
                pms.Mytable1102.Fields("ProductPos").Value = rst.Fields("ProductPos").Value

                Dim TaxDetailsLine As String = String.Empty
                ' As on the sale side, the tax breakdown of each line is gathered on
                ' tmpFrmTaxDetails, here under TOUT, and committed after the loop.
                Call pms.TaxCal_NET(rst.Fields("rate").Value, rst.Fields("mrp").Value, rst.Fields("quantity").Value, rst.Fields("freequantity").Value, rst.Fields("discountper").Value, rst.Fields("taxper").Value, 0, 0, 0, 0, 0, 0, 0, TaxDetailsLine, True)

                Call pmsSetTaxDetails(tmpFrmTaxDetails, "TOUT", asInvNoList, "", CStr(rst.Fields("PRODUCTNAME").Value), CInt(Val(rst.Fields("pno1").Value)), rst.Fields("batchno").Value, CInt(Val(rst.Fields("ProductPos").Value)), TaxDetailsLine)
                If Val(asFinder) > 0 Then
                End If
                asFinder = asFinder + 1
                pms.Mytable1102.Update()
                rst.MoveNext()
            Loop
            'add record in invoicemaster
            If asFinder > 0 Then
                ' The pack header is found by the challan number with its quotes stripped. Every
                ' header value below is copied from it.
                pms.Mytable301.Seek("=", Replace(asChallanNo(ctr), CChar("'"), ""))
                If pms.Mytable301.NoMatch = False Then
                    pms.Mytable1101.AddNew()
                    SrNo = 1
                    asNumberOfTransaction = 0
                    ' csno is Val of the whole number, so 105 gives 105. Val stops at the first
                    ' character that is not part of a number, so a number starting with letters
                    ' gives 0.
                    asNumberOfTransaction = CInt(Val(asInvNoList))
                    pms.Mytable1101.Fields("invno").Value = asInvNoList
                    pms.Mytable1101.Fields("invdate").Value = dateOfInvoice
                    pms.Mytable1101.Fields("pcode").Value = pms.Mytable301.Fields("pcode").Value
                    pms.Mytable1101.Fields("amount").Value = pms.Mytable301.Fields("amount").Value
                    pms.Mytable1101.Fields("noitem").Value = pms.Mytable301.Fields("noitem").Value
                    pms.Mytable1101.Fields("total").Value = pms.Mytable301.Fields("total").Value
                    pms.Mytable1101.Fields("challanno").Value = Replace(asChallanNo(ctr), CChar("'"), "").Trim
                    pms.Mytable1101.Fields("prodwisetax").Value = pms.Mytable301.Fields("prodwisetax").Value
                    pms.Mytable1101.Fields("prodwisediscount").Value = pms.Mytable301.Fields("prodwisediscount").Value
                    pms.Mytable1101.Fields("gross").Value = pms.Mytable301.Fields("gross").Value
                    pms.Mytable1101.Fields("roundedoff").Value = pms.Mytable301.Fields("roundedoff").Value
                    pms.Mytable1101.Fields("transport").Value = pms.Mytable301.Fields("transport").Value
                    pms.Mytable1101.Fields("bank").Value = pms.Mytable301.Fields("bank").Value
                    pms.Mytable1101.Fields("rdpermit").Value = pms.Mytable301.Fields("rdpermit").Value
                    pms.Mytable1101.Fields("privatemark").Value = pms.Mytable301.Fields("privatemark").Value
                    pms.Mytable1101.Fields("challandate").Value = pms.Mytable301.Fields("invdate").Value
                    pms.Mytable1101.Fields("lrno").Value = pms.Mytable301.Fields("lrno").Value
                    pms.Mytable1101.Fields("lrdate").Value = pms.Mytable301.Fields("lrdate").Value
                    pms.Mytable1101.Fields("nofcases").Value = pms.Mytable301.Fields("nofcases").Value
                    pms.Mytable1101.Fields("remarks").Value = pms.Mytable301.Fields("remarks").Value
                    pms.Mytable1101.Fields("address1").Value = pms.Mytable301.Fields("address1").Value
                    pms.Mytable1101.Fields("address2").Value = pms.Mytable301.Fields("address2").Value
                    pms.Mytable1101.Fields("frieght").Value = pms.Mytable301.Fields("frieght").Value
                    pms.Mytable1101.Fields("cashdiscount").Value = pms.Mytable301.Fields("cashdiscount").Value
                    pms.Mytable1101.Fields("cashdiscountper").Value = pms.Mytable301.Fields("cashdiscountper").Value
                    pms.Mytable1101.Fields("STATECODE").Value = pms.Mytable301.Fields("STATECODE").Value

                    BookNo = Sk_CheckDtBSize(asInvNoList, GetParameterDataTable("billseriessize", False, 0))

                    pms.Mytable1101.Fields("billingon").Value = pms.Mytable301.Fields("billingon").Value
                    pms.Mytable1101.Fields("InvoiceType").Value = pms.Mytable301.Fields("InvoiceType").Value
                    ' A challan with invoicetype 1 is marked as paid at its gross, matching the
                    ' sale path.
                    If pms.Mytable301.Fields("InvoiceType").Value = 1 Then
                        pms.Mytable1101.Fields("paid").Value = pms.Mytable301.Fields("gross").Value
                    End If
                    pms.Mytable1101.Fields("SeriesName").Value = BillSeries
                    pms.Mytable1101.Fields("csno").Value = Val(asNumberOfTransaction)
                    pms.Mytable1101.Fields("salespersonno").Value = pms.Mytable301.Fields("salespersonno").Value
                    pms.Mytable1101.Update()

                    ' Marks the challan as consumed for transfer-out: convqty is set to the full
                    ' quantity, convert_tout is set, and Con_InvTout and Con_InvType point to the
                    ' new invoice.
                    strSql = "update packdetail set convqty=quantity+freequantity+repqty where invno =" & asChallanNo(ctr)
                    pms.Db.Execute(strSql)
                    strSql = "update pack set convert_tout=true where invno  =" & asChallanNo(ctr)
                    pms.Db.Execute(strSql)
                    strSql = "update pack set Con_InvTout='" & asInvNoList.Trim & "', Con_InvType='TOUT' where invno  =" & asChallanNo(ctr)
                    pms.Db.Execute(strSql)

                    dtSql = "TOUT"
                    invoiceno = "transferout"
                    strinvno = "InvNo"

                    ' maxid is billseriessize minus 1 when a series is used, and 0 otherwise. For
                    ' example, a size of 3 gives 2. The TOUT rows of invmaxno are deleted and then
                    ' rebuilt by Sk_TypeMaxno from the transferout table.
                    If BillSeries <> "" Then
                        maxid = GetParameterDataTable("billseriessize", False, 0) - 1
                    Else
                        maxid = 0
                    End If

                    strmaxID = "delete * from invmaxno where UCASE(itype)='TOUT'"
                    pms.Db.Execute(strmaxID)
                    Call Sk_TypeMaxno(dtSql, invoiceno, strinvno, maxid, pms.G_Con)

                    ' Removes the XXX row recorded for this transfer-out number under the name
                    ' TRANSFEROUT.
                    sqry = "DELETE FROM XXX WHERE UCASE([name])='TRANSFEROUT' and [no]='" & asInvNoList & "'"
                    pms.G_Con.Execute(sqry)

                    ' A money entry is raised only for challans with invoicetype 1, using the
                    ' challan's gross and salesperson.
                    If pms.Mytable301.Fields("InvoiceType").Value = 1 Then
                        Call asRaiseMoneyAndAdjustment(2, asInvNoList, dateOfInvoice, CInt(pms.Mytable301.Fields("pcode").Value), pms.Mytable301.Fields("gross").Value, CInt(pms.Mytable301.Fields("salespersonno").Value))
                    End If
                End If

                ' Moves the drawn number in transferoutinvnoList from usingstatus 2 to 1 and
                ' stores the window handle. OleDb binds ? placeholders by position, so parameters
                ' must be added in the order windowid, invno, then seriesname, and seriesname only
                ' when the statement has that third placeholder.
                Dim sqlinv As New OleDb.OleDbCommand
                Dim sqlinv_str As String = String.Empty

                If BillSeries = "" Then
                    sqlinv_str = "update transferoutinvnoList set usingstatus=1 , [windowid]=? where invno=? and usingstatus=2"
                Else
                    sqlinv_str = "update transferoutinvnoList set usingstatus=1 , [windowid]=? where  invno=? and SeriesName = ? and usingstatus=2"
                End If
                'update the final invoice for status and windowid
                sqlinv = New OleDb.OleDbCommand(sqlinv_str, G_OleCon2)
                sqlinv.Parameters.AddWithValue("@windowid", CStr(MDIForm1.Handle.ToInt32))
                sqlinv.Parameters.AddWithValue("@invno", asInvNoList.Trim)
                If BillSeries <> "" Then sqlinv.Parameters.AddWithValue("@seriesname", BillSeries)
                sqlinv.ExecuteNonQuery()
                sqlinv.Dispose()
            End If

            ' Commits this challan's tax lines under its transfer-out number, then replaces the
            ' tax form with a new one.
            Call pmsSaveModifyTaxDetails(tmpFrmTaxDetails, "Accept", "TOUT", asInvNoList, 0)
            tmpFrmTaxDetails.Close()
            tmpFrmTaxDetails = Nothing
            tmpFrmTaxDetails = New pmsFrmTaxDetails
            ' When sectorId is 5, the challan's multi-unit rows are accepted against the new
            ' transfer-out number as a Packing_Tout transaction.
            If pms.sectorId = 5 Then
                Dim clsMultiClass As New pmsClsMultiUnit_UC
                Dim dttable As New DataTable
                clsMultiClass.dmFillMultiUnitDatatableFromExistingBill(dttable, asChallanNo(ctr), "1201", "OutDetailVariety")
                clsMultiClass.dmAcceptMultiUnit(dttable, asInvNoList, 0, pmsMultiUnitTransactionType.Packing_Tout, pmsMultiUnitSeries.DayBooksSale, False)
            End If
        Next

        asPackToTOUT_MultipleToMultiple = 1
        ' Written once after the loop, so it carries only the last number, the last challan's line
        ' list, and the figures of the pack row Mytable301 last pointed to.
        Call WriteUserlog_Thread("PACK TO SALE CONVERSION", asInvNoList, "SALE", pms.Mytable301.Fields("gross").Value, pms.Mytable301.Fields("prodwisetax").Value, pms.Mytable301.Fields("prodwisediscount").Value, pms.Mytable301.Fields("frieght").Value, "", userlog)

        '------------------

        strmaxID = Nothing
        maxid = Nothing
        strinvno = Nothing
        invoiceno = Nothing
        strSql = Nothing
        BookNo = Nothing
        SrNo = Nothing
        asFinder = Nothing
        asGetChallanno = Nothing
        xDateInvoice = Nothing
        sqry = Nothing
        asChallanNo = Nothing
        asCashparty = Nothing
        ctr = Nothing
        rst = Nothing
        asInvNoList = Nothing
        asNumberOfTransaction = Nothing
        dtSql = Nothing
    End Function
    ''' <summary>
    ''' Builds a next sale number from a series prefix and the highest csno in the sale table. The
    ''' typed number is read from Text1 of a new custom instance and searched in Mytable341. Only
    ''' when that search finds nothing is a number built: the series plus max csno plus 1, or the
    ''' series followed by 1 when sale has no csno yet. When the first search matches, the result
    ''' stays an empty string.
    ''' </summary>
    Private Function asCreateInvoiceNoForPackToSale(ByRef asParamBillSeries As String) As String
        On Error Resume Next
        Dim xx As New custom
        Dim oRs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim QRY2 As String = String.Empty
        Dim asStLimit As Integer
        Dim asParamSeries As String = String.Empty
        Dim asNewInvoiceNo As String = String.Empty
        Dim asSeriesLength As Integer
        Dim asParamNewInvoiceNo As String = String.Empty
        Dim asParamBillSeriesOriginal As String = String.Empty
        Dim asStartLimit As Integer = 0
        If pms.Mytable341.RecordCount > 0 Then
            If IsDBNull(GetParameterDataTable("billseriessize", False, 0)) = False Then
                asSeriesLength = GetParameterDataTable("billseriessize", False, 0)
            Else
                asSeriesLength = 0
            End If
            asNewInvoiceNo = xx.Text1.Text.Trim
            ' With series rows present, the prefix is the first billseriessize minus 1 characters
            ' of the typed number. For example, size 3 and text AB105 give AB.
            asParamSeries = Mid(asNewInvoiceNo, 1, asSeriesLength - 1)
            pms.Mytable341.Seek("=", asParamSeries)
            If IsDBNull(GetParameterDataTable("billseriessize", False, 0)) = False Then
                asStartLimit = GetParameterDataTable("billseriessize", False, 0)
            Else
                asStartLimit = 0
            End If
        Else
            asNewInvoiceNo = xx.Text1.Text.Trim
            pms.Mytable341.Seek("=", asNewInvoiceNo)
            asStartLimit = 0
        End If

        If pms.Mytable341.NoMatch = True Then
            asParamBillSeriesOriginal = asParamBillSeries.Trim
            asNewInvoiceNo = asParamBillSeries.Trim
            pms.Mytable341.Seek("=", asNewInvoiceNo)
            If pms.Mytable341.NoMatch = False Then
                If IsDBNull(pms.Mytable341.Fields("SeriesSize").Value) = False Then
                    asStLimit = pms.Mytable341.Fields("SeriesSize").Value - 1
                Else
                    asStLimit = 0
                End If
            Else
                ' asStLimit is SeriesSize minus 1 for a known series, 0 when SeriesSize is null,
                ' and 1 when the series is not found.
                asStLimit = 1
            End If

            If asNewInvoiceNo <> "" Then
                ' Quotes in the series name are doubled, so a name containing an apostrophe stays
                ' inside the SQL literal.
                QRY2 = "select max(csno) as aa1 from sale where seriesname ='" & Replace(asNewInvoiceNo, "'", "''") & "'"
            Else
                QRY2 = "select max(csno) as aa1 from sale"
            End If
            oRs = pms.Db.OpenRecordset(QRY2, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If IsDBNull(oRs.Fields("aa1").Value) = False Then
                ' The highest csno is appended to the prefix as text, and the result is converted
                ' to a number before adding 1. This works only when the combined text is numeric:
                ' an empty prefix with max 41 gives 42, and a null maximum gives the prefix
                ' followed by 1.
                asParamNewInvoiceNo = CStr(CDbl(asNewInvoiceNo & oRs.Fields("aa1").Value.ToString.Trim) + 1)
            Else
                asParamNewInvoiceNo = asNewInvoiceNo & "1"
            End If
        End If
        asCreateInvoiceNoForPackToSale = asParamNewInvoiceNo
        xx = Nothing
        oRs = Nothing
        QRY2 = Nothing
        asStLimit = Nothing
        asParamSeries = Nothing
        asNewInvoiceNo = Nothing
        asSeriesLength = Nothing
        asParamNewInvoiceNo = Nothing
        asParamBillSeriesOriginal = Nothing
        asStartLimit = Nothing

    End Function
    ''' <summary>
    ''' Merges every picked challan into one sale invoice for party code Extra1val. invno is the
    ''' quoted list used inside IN (...). Line totals, tax and discounts are summed while lines are
    ''' copied, and paid amount, cash discount and collection breakdowns come from the pack rows and
    ''' their PACK collection records. xtp arrives as a string and is compared with numbers, so "1"
    ''' behaves as 1 and "3" as 3.
    ''' </summary>
    Private Function asPackToSale_MultipleToSingle(ByVal invno As String, ByVal BillSeries As String, ByVal DateOfInv As Date, ByVal Extra1val As String, ByVal xtp As String) As String
        On Error Resume Next
        Dim sqry As String = String.Empty
        Dim BookNo As String = String.Empty
        Dim SrNo As Integer
        Dim getinvnumber As Integer
        Dim asCproddiscount As Double
        Dim asCprodtax As Double
        Dim Camount As Double
        Dim asFinder As Integer
        Dim asTotalDiscount As Double
        Dim asTotalTax As Double
        Dim asTotalValue As Double
        Dim challanList As String = String.Empty
        Dim challanInfo As String = String.Empty
        Dim challanno As String = String.Empty
        Dim asGetChallanno As String = String.Empty
        Dim rspck As Microsoft.Office.Interop.Access.Dao.Recordset

        Dim qrypack As String = String.Empty
        qrypack = ""

        ' With xtp 1 every line of every picked challan is taken. Otherwise only entrytype -1
        ' lines are taken, leaving entrytype 0 lines to the transfer-out side of AUTO.
        If xtp = 1 Then
            qrypack = "select * from packdetail where invno in (" & invno & ")"
        Else
            qrypack = "select * from packdetail where invno in (" & invno & ") and entrytype=-1"
        End If
        rspck = pms.Db.OpenRecordset(qrypack, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim asSalePartyNoStr As String = String.Empty
        Dim objSalesdet1 As pmsEssGbNet = New pmsEssGbNet
        ' A single number is drawn and accepted for the whole merged invoice. asSalePartyNoStr
        ' then holds it for every line and for the header.
        Call pmsessgb.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        Dim Y As New TextBox

        If Trim(BillSeries) = "" Then
            Call pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(Y, "", VB.Format(DateOfInv, "dd/MM/yyyy"), "", , MDIForm1.Handle.ToInt32)

        Else
            Call pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(Y, BillSeries, VB.Format(DateOfInv, "dd/MM/yyyy"), "", , MDIForm1.Handle.ToInt32)

        End If

        asSalePartyNoStr = Y.Text
        Call pmsessgb.JK_AcceptSale(asSalePartyNoStr, MDIForm1.Handle.ToInt32)

        pms.Mytable3.index = "party2"
        Dim i As Integer = 0
        Dim Amountdd As Double
        Dim amount4 As Double
        Dim rsGetBillingon As ADODB.Recordset
        rsGetBillingon = New ADODB.Recordset
        Dim asGetBillingon As String = String.Empty

        ' billingon is taken from the first pack row returned. A null value gives an empty string,
        ' and no rows gives SaleRate. A static cursor is used so RecordCount is a real count.
        qrypack = "select billingon from pack where invno in (" & invno & ")"
        rsGetBillingon.Open(qrypack, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsGetBillingon.RecordCount > 0 Then
            rsGetBillingon.MoveFirst()
            If IsDBNull(rsGetBillingon.Fields("billingon").Value) = False Then
                asGetBillingon = rsGetBillingon.Fields("billingon").Value
            Else
                asGetBillingon = ""
            End If
        Else
            asGetBillingon = "SaleRate"
        End If

        If rsGetBillingon IsNot Nothing Then
            rsGetBillingon.Close()
        End If
        '---------------------------------------------
        Dim asNumberOfTransaction As Integer
        Dim asInvNoList As String = String.Empty
        Dim AmountCash As Double
        Dim amountDisCash As Double
        Dim chlnno As String = String.Empty
        Dim strRCRefDetailID As String = String.Empty
        Dim rs4 As ADODB.Recordset
        rs4 = New ADODB.Recordset
        Dim npk2 As Integer
        Dim desc As String = String.Empty
        Dim desc2 As String = String.Empty
        Dim AmtReceive As Double
        Dim AmtRefund As Double
        Dim acmTransDetail As String = String.Empty
        Dim str4 As String = String.Empty
        Dim strResult4() As String
        Dim strResult5A() As String
        Dim strResult3() As String

        Dim Salesamt11 As String = String.Empty
        Dim Salesamt12 As String = String.Empty
        Dim Salesamt13 As Double
        Dim Salesamt14 As Double
        Dim Salesamt15 As Double
        Dim Salesamt16 As Double
        Dim Salesamt17 As Double
        Dim Salesamt18 As Double
        Dim Salesamt19 As Double
        Dim Salesamt20 As Double

        Dim Salesamt21 As Double
        Dim Salesamt22 As Double
        Dim Salesamt23 As Double
        Dim Salesamt24 As Double
        Dim Salesamt25 As Double
        Dim Salesamt26 As Double
        Dim Salesamt27 As Double
        Dim Salesamt28 As Double
        Dim Salesamt29 As Double
        Dim Salesamt210 As Double
        Dim percamount As Double
        '-----------Rescollection Detail entry------------
        Dim rs5 As ADODB.Recordset
        rs5 = New ADODB.Recordset
        '----------Rescollection Detail entry-------------

        Dim userlog As New List(Of PmsUtl.UserLogModel)
        userlog = New List(Of PmsUtl.UserLogModel)
        Dim objMultiClass As pmsClsMultiUnit_UC
        ' Nothing is written unless at least one detail row exists. The Else branch only clears
        ' the XXX row for the drawn number.
        If rspck.RecordCount > 0 Then
            Dim tmpFrmTaxDetails As New pmsFrmTaxDetails
            rspck.MoveFirst()
            asNumberOfTransaction = 0
            Do While Not rspck.EOF

                ' ProductPos is numbered from 0 across all challans by i instead of being copied,
                ' so positions stay unique in the merged invoice. The user log and the tax details
                ' use the same position.
                userlog.Add(New PmsUtl.UserLogModel(CLng(rspck.Fields("pno1").Value), CStr(rspck.Fields("batchno").Value), CDbl(rspck.Fields("rate").Value), Val(rspck.Fields("discount").Value.ToString), "N", i))
                pms.Mytable6.AddNew()
                asGetChallanno = rspck.Fields("invno").Value

                ' A challan number is appended to challanList, and in quoted form to challanInfo,
                ' whenever it differs from the previous row's number. Rows from challans 12, 12
                ' and 15 give the list 12,15, and the list follows row order.
                If challanno <> rspck.Fields("invno").Value Then
                    challanno = rspck.Fields("invno").Value
                    If challanInfo = "" Then
                        challanInfo = "'" & rspck.Fields("invno").Value
                    Else
                        challanInfo = challanInfo & "','" & rspck.Fields("invno").Value
                    End If

                    If challanList = "" Then
                        challanList = rspck.Fields("invno").Value
                    Else
                        challanList = challanList & "," & rspck.Fields("invno").Value
                    End If
                End If

                pms.Mytable6.Fields("invno").Value = asSalePartyNoStr
                pms.Mytable6.Fields("pno1").Value = rspck.Fields("pno1").Value
                pms.Mytable6.Fields("pno2").Value = rspck.Fields("pno2").Value
                pms.Mytable6.Fields("quantity").Value = Val(rspck.Fields("quantity").Value.ToString)
                pms.Mytable6.Fields("amount").Value = Val(rspck.Fields("amount").Value.ToString)
                ' Running totals for the header. Amount, tax and discount are summed as Val of the
                ' field text, so a null field counts as 0. For example, amounts 600 and 400 give
                ' asTotalValue 1000.
                asTotalValue += Val(rspck.Fields("amount").Value.ToString)
                pms.Mytable6.Fields("freequantity").Value = rspck.Fields("freequantity").Value
                pms.Mytable6.Fields("tax").Value = Val(rspck.Fields("tax").Value.ToString)
                asTotalTax = asTotalTax + Val(rspck.Fields("tax").Value.ToString)
                pms.Mytable6.Fields("discount").Value = Val(rspck.Fields("discount").Value.ToString)
                asTotalDiscount = asTotalDiscount + Val(rspck.Fields("discount").Value.ToString)
                pms.Mytable6.Fields("discountper").Value = rspck.Fields("discountper").Value
                pms.Mytable6.Fields("rate").Value = rspck.Fields("rate").Value
                pms.Mytable6.Fields("scheme").Value = rspck.Fields("scheme").Value
                pms.Mytable6.Fields("orgrate").Value = rspck.Fields("orgrate").Value
                pms.Mytable6.Fields("batchno").Value = rspck.Fields("batchno").Value
                pms.Mytable6.Fields("expdate").Value = rspck.Fields("expdate").Value
                pms.Mytable6.Fields("mrp").Value = rspck.Fields("mrp").Value
                pms.Mytable6.Fields("repqty").Value = rspck.Fields("repqty").Value
                pms.Mytable6.Fields("taxper").Value = rspck.Fields("taxper").Value
                pms.Mytable6.Fields("batchtoprint").Value = rspck.Fields("batchtoprint").Value
                pms.Mytable6.Fields("batchtoprint2").Value = rspck.Fields("batchtoprint2").Value
                pms.Mytable6.Fields("packing").Value = rspck.Fields("packing").Value
                pms.Mytable6.Fields("orderqty").Value = rspck.Fields("orderqty").Value
                pms.Mytable6.Fields("godownname").Value = rspck.Fields("godownname").Value
                pms.Mytable6.Fields("discount1").Value = rspck.Fields("discount1").Value
                pms.Mytable6.Fields("discount2").Value = rspck.Fields("discount2").Value
                pms.Mytable6.Fields("discount3").Value = rspck.Fields("discount3").Value
                pms.Mytable6.Fields("discount4").Value = rspck.Fields("discount4").Value
                pms.Mytable6.Fields("discount1Amt").Value = rspck.Fields("discount1Amt").Value
                pms.Mytable6.Fields("discount2Amt").Value = rspck.Fields("discount2Amt").Value
                pms.Mytable6.Fields("discount3Amt").Value = rspck.Fields("discount3Amt").Value
                pms.Mytable6.Fields("discount4Amt").Value = rspck.Fields("discount4Amt").Value
                pms.Mytable6.Fields("Dis1Conv").Value = rspck.Fields("Dis1Conv").Value
                pms.Mytable6.Fields("Dis2Conv").Value = rspck.Fields("Dis2Conv").Value
                pms.Mytable6.Fields("Dis3Conv").Value = rspck.Fields("Dis3Conv").Value
                pms.Mytable6.Fields("Dis4Conv").Value = rspck.Fields("Dis4Conv").Value
                pms.Mytable6.Fields("HSNCODE").Value = rspck.Fields("HSNCODE").Value
                pms.Mytable6.Fields("TYPEOFHSNCODE").Value = rspck.Fields("TYPEOFHSNCODE").Value
                pms.Mytable6.Fields("PRODUCTNAME").Value = rspck.Fields("PRODUCTNAME").Value
                pms.Mytable6.Fields("packno").Value = rspck.Fields("invno").Value
                pms.Mytable6.Fields("excise").Value = rspck.Fields("excise").Value

                pms.Mytable6.Fields("NetRate").Value = Val(rspck.Fields("NetRate").Value.ToString)
                pms.Mytable6.Fields("NetAmount").Value = Val(rspck.Fields("NetAmount").Value.ToString)
                pms.Mytable6.Fields("ProductPos").Value = i
                Dim TaxDetailsLine As String = String.Empty
                Call pms.TaxCal_NET(rspck.Fields("rate").Value, rspck.Fields("mrp").Value, rspck.Fields("quantity").Value, rspck.Fields("freequantity").Value, rspck.Fields("discountper").Value, rspck.Fields("taxper").Value, 0, 0, 0, 0, 0, 0, 0, TaxDetailsLine, True)
                Call pmsSetTaxDetails(tmpFrmTaxDetails, "SALE", asSalePartyNoStr, "", CStr(rspck.Fields("PRODUCTNAME").Value), CInt(Val(rspck.Fields("pno1").Value)), rspck.Fields("batchno").Value, CInt(Val(i)), TaxDetailsLine)

                If Val(asFinder) > 0 Then
                End If

                i = i + 1
                asFinder = asFinder + 1
                pms.Mytable6.Update()
                rspck.MoveNext()
            Loop
            Camount = 0
            asCprodtax = 0
            asCproddiscount = 0
            getinvnumber = 0
            If asFinder > 0 Then
                pms.Mytable5.AddNew()
                SrNo = 1
                asNumberOfTransaction = 0
                If BillSeries <> "" Then
                    ' csno drops the series prefix before converting: series AB with number AB105
                    ' gives 105, and with no series the whole number is converted.
                    asNumberOfTransaction = CInt(Val(Mid(asSalePartyNoStr, BillSeries.Length + 1, asSalePartyNoStr.Length)))
                Else
                    asNumberOfTransaction = CInt(Val(asSalePartyNoStr))
                End If

                pms.Mytable5.Fields("invno").Value = asSalePartyNoStr
                pms.Mytable5.Fields("invdate").Value = DateOfInv

                pms.Mytable5.Fields("invtime").Value = CDate(VB.Format(TimeOfDay, "medium time"))
                pms.Mytable5.Fields("pcode").Value = Extra1val
                pms.Mytable5.Fields("amount").Value = asTotalValue
                ' noitem is the count of copied lines across all challans, not the sum of the pack
                ' rows' own noitem values.
                pms.Mytable5.Fields("noitem").Value = asFinder
                pms.Mytable5.Fields("total").Value = asTotalValue
                pms.Mytable5.Fields("challanno").Value = challanList
                pms.Mytable5.Fields("prodwisetax").Value = asTotalTax
                pms.Mytable5.Fields("prodwisediscount").Value = asTotalDiscount

                qrypack = ""
                ' Second pass over the picked pack rows. For each challan it gathers the
                ' collection record, the cash and credit totals, and the cash-discount base.
                qrypack = "select invoicetype, gross as Tot,cashdiscounton,cashdiscount,invno   from pack where invno in (" & invno & ") "

                rsGetBillingon.Open(qrypack, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                AmountCash = 0
                amountDisCash = 0

                If rsGetBillingon.RecordCount > 0 Then

                    strRCRefDetailID = ""
                    npk2 = 0
                    AmtReceive = 0
                    AmtRefund = 0

                    Salesamt11 = 0
                    Salesamt12 = 0
                    Salesamt13 = 0
                    Salesamt14 = 0
                    Salesamt15 = 0
                    Salesamt16 = 0
                    Salesamt17 = 0
                    Salesamt18 = 0
                    Salesamt19 = 0
                    Salesamt20 = 0
                    Salesamt21 = 0
                    Salesamt22 = 0
                    Salesamt23 = 0
                    Salesamt24 = 0
                    Salesamt25 = 0
                    Salesamt26 = 0
                    Salesamt27 = 0
                    Salesamt28 = 0
                    Salesamt29 = 0
                    Salesamt210 = 0


                    Do While rsGetBillingon.EOF = False
                        chlnno = rsGetBillingon.Fields("invno").Value
                        strRCRefDetailID = "select rscollectiondetail.* from rscollectiondetail where  invno='" & chlnno & "' And Invtype='PACK' "


                        ' Only the first PACK collection row of each challan is read. Its CAmount
                        ' is added to Amountdd whatever the challan's invoicetype is.
                        rs4.Open(strRCRefDetailID, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

                        npk2 = rs4.RecordCount

                        If npk2 > 0 Then
                            Amountdd = Amountdd + Val(rs4.Fields("CAmount").Value.ToString)

                            If IsDBNull(rs4.Fields("transdetail").Value) = False Then
                                acmTransDetail = rs4.Fields("transdetail").Value
                            Else
                                acmTransDetail = ""
                            End If

                            ' transdetail is split on |. When its first token is CASH, Detail and
                            ' DetailRefund hold ten space-separated figures, and positive ones are
                            ' added position by position. For example, Detail 100 0 50 0 0 0 0 0 0
                            ' 0 plus 20 0 0 0 0 0 0 0 0 0 gives totals 120, 0 and 50 in the first
                            ' three places.
                            strResult3 = Strings.Split(acmTransDetail, "|")
                            If strResult3(0) = "CASH" Then
                                str4 = acmTransDetail
                                If IsDBNull(rs4.Fields("Detail").Value) = False Then
                                    desc = rs4.Fields("Detail").Value
                                Else
                                    desc = ""
                                End If

                                If desc <> "" Then
                                    strResult4 = Strings.Split(desc, " ")
                                    If Val(strResult4(0)) > 0 Then
                                        Salesamt11 = Salesamt11 + Val(strResult4(0))
                                    End If
                                    If Val(strResult4(1)) > 0 Then
                                        Salesamt12 = Salesamt12 + Val(strResult4(1))
                                    End If
                                    If Val(strResult4(2)) > 0 Then
                                        Salesamt13 = Salesamt13 + Val(strResult4(2))
                                    End If
                                    If Val(strResult4(3)) > 0 Then
                                        Salesamt14 = Salesamt14 + Val(strResult4(3))
                                    End If
                                    If Val(strResult4(4)) > 0 Then
                                        Salesamt15 = Salesamt15 + Val(strResult4(4))
                                    End If
                                    If Val(strResult4(5)) > 0 Then
                                        Salesamt16 = Salesamt16 + Val(strResult4(5))
                                    End If
                                    If Val(strResult4(6)) > 0 Then
                                        Salesamt17 = Salesamt17 + Val(strResult4(6))
                                    End If
                                    If Val(strResult4(7)) > 0 Then
                                        Salesamt18 = Salesamt18 + Val(strResult4(7))
                                    End If
                                    If Val(strResult4(8)) > 0 Then
                                        Salesamt19 = Salesamt19 + Val(strResult4(8))
                                    End If
                                    If Val(strResult4(9)) > 0 Then
                                        Salesamt20 = Salesamt20 + Val(strResult4(9))
                                    End If

                                End If


                                If IsDBNull(rs4.Fields("DetailRefund").Value) = False Then
                                    desc2 = rs4.Fields("DetailRefund").Value
                                Else
                                    desc2 = ""
                                End If
                                If desc2 <> "" Then
                                    strResult5A = Strings.Split(desc2, " ")
                                    If Val(strResult5A(0)) > 0 Then
                                        Salesamt21 = Salesamt21 + Val(strResult5A(0))
                                    End If
                                    If Val(strResult5A(1)) > 0 Then
                                        Salesamt22 = Salesamt22 + Val(strResult5A(1))
                                    End If
                                    If Val(strResult5A(2)) > 0 Then
                                        Salesamt23 = Salesamt23 + Val(strResult5A(2))
                                    End If
                                    If Val(strResult5A(3)) > 0 Then
                                        Salesamt24 = Salesamt24 + Val(strResult5A(3))
                                    End If
                                    If Val(strResult5A(4)) > 0 Then
                                        Salesamt25 = Salesamt25 + Val(strResult5A(4))
                                    End If
                                    If Val(strResult5A(5)) > 0 Then
                                        Salesamt26 = Salesamt26 + Val(strResult5A(5))
                                    End If
                                    If Val(strResult5A(6)) > 0 Then
                                        Salesamt27 = Salesamt27 + Val(strResult5A(6))
                                    End If
                                    If Val(strResult5A(7)) > 0 Then
                                        Salesamt28 = Salesamt28 + Val(strResult5A(7))
                                    End If
                                    If Val(strResult5A(8)) > 0 Then
                                        Salesamt29 = Salesamt29 + Val(strResult5A(8))
                                    End If
                                    If Val(strResult5A(9)) > 0 Then
                                        Salesamt210 = Salesamt210 + Val(strResult5A(9))
                                    End If
                                End If
                            Else

                                ' A transdetail whose first token is not CASH is appended, after a
                                ' comma, to the last CASH transdetail seen.
                                acmTransDetail = str4 & "," & rs4.Fields("transdetail").Value
                            End If
                            ' Received and refunded amounts are summed over all challans that have
                            ' a collection row, whatever their transdetail type.
                            AmtReceive = AmtReceive + Val(rs4.Fields("amtReceived").Value.ToString)
                            AmtRefund = AmtRefund + Val(rs4.Fields("amtrefund").Value.ToString)
                            acmTransDetail = acmTransDetail
                        Else
                            ' Without a collection record, a challan with invoicetype 1 adds its
                            ' gross to Amountdd, which is later written as paid. Any other challan
                            ' adds its gross to amount4, which decides the header's invoicetype.
                            If Val(rsGetBillingon.Fields("invoicetype").Value.ToString) = 1 Then
                                Amountdd = Amountdd + Val(rsGetBillingon.Fields("tot").Value.ToString)

                            Else
                                amount4 = amount4 + Val(rsGetBillingon.Fields("tot").Value.ToString)
                            End If
                        End If

                        If rs4 IsNot Nothing Then
                            rs4.Close()
                        End If
                        ' The cash-discount base and the cash-discount amount are summed over all
                        ' challans. Both feed the header's cashdiscounton and cashdiscountper.
                        If rsGetBillingon.Fields("cashdiscounton").Value > 0 Then
                            If rsGetBillingon.Fields("cashdiscounton").Value > 0 Then
                                AmountCash = AmountCash + rsGetBillingon.Fields("cashdiscounton").Value
                            Else
                                AmountCash = AmountCash + rsGetBillingon.Fields("total").Value
                            End If

                        End If
                        amountDisCash = amountDisCash + rsGetBillingon.Fields("cashdiscount").Value
                        rsGetBillingon.MoveNext()
                    Loop
                End If

                If rsGetBillingon IsNot Nothing Then
                    rsGetBillingon.Close()
                End If
                ' The ten totals are written back as space-separated text only when desc still
                ' holds a value, that is, when the last CASH record read had a Detail. desc2
                ' follows the same rule for DetailRefund.
                If desc <> "" Then
                    desc = Salesamt11 & " " & Salesamt12 & " " & Salesamt13 & " " & Salesamt14 & " " & Salesamt15 & " " & Salesamt16 & " " & Salesamt17 & " " & Salesamt18 & " " & Salesamt19 & " " & Salesamt20
                End If

                If desc2 <> "" Then
                    desc2 = Salesamt21 & " " & Salesamt22 & " " & Salesamt23 & " " & Salesamt24 & " " & Salesamt25 & " " & Salesamt26 & " " & Salesamt27 & " " & Salesamt28 & " " & Salesamt29 & " " & Salesamt210

                End If
                ' Cash discounts are added to the line discounts before gross is rounded. For
                ' example, value 1000, tax 120, line discounts 30 and cash discount 20 give a
                ' gross of 1070.
                asTotalDiscount = asTotalDiscount + amountDisCash

                pms.Mytable5.Fields("gross").Value = Math.Round(asTotalValue + asTotalTax - asTotalDiscount)
                pms.Mytable5.Fields("paid").Value = Amountdd

                ' amount4 above 0, meaning any challan fell on the non-cash side without a
                ' collection record, makes the merged invoice invoicetype 2. Otherwise it is 1.
                If amount4 > 0 Then
                    pms.Mytable5.Fields("invoicetype").Value = 2
                Else
                    pms.Mytable5.Fields("invoicetype").Value = 1
                End If

                '-------------------------------
                pms.Mytable301.Seek("=", asGetChallanno)
                If pms.Mytable301.NoMatch = False Then

                    pms.Mytable5.Fields("transport").Value = pms.Mytable301.Fields("transport").Value
                    pms.Mytable5.Fields("bank").Value = pms.Mytable301.Fields("bank").Value
                    pms.Mytable5.Fields("rdpermit").Value = pms.Mytable301.Fields("rdpermit").Value
                    pms.Mytable5.Fields("privatemark").Value = pms.Mytable301.Fields("privatemark").Value
                    pms.Mytable5.Fields("challandate").Value = pms.Mytable301.Fields("invdate").Value
                    pms.Mytable5.Fields("lrno").Value = pms.Mytable301.Fields("lrno").Value
                    pms.Mytable5.Fields("lrdate").Value = pms.Mytable301.Fields("lrdate").Value
                    pms.Mytable5.Fields("nofcases").Value = pms.Mytable301.Fields("nofcases").Value
                    pms.Mytable5.Fields("remarks").Value = pms.Mytable301.Fields("remarks").Value
                    If Not IsDBNull(pms.Mytable301.Fields("HName").Value) Then
                        pms.Mytable5.Fields("HName").Value = pms.Mytable301.Fields("HName").Value
                    Else
                        pms.Mytable5.Fields("HName").Value = ""
                    End If
                    If Not IsDBNull(pms.Mytable301.Fields("Ward").Value) Then
                        pms.Mytable5.Fields("Ward").Value = pms.Mytable301.Fields("Ward").Value
                    Else
                        pms.Mytable5.Fields("Ward").Value = ""
                    End If
                    If Not IsDBNull(pms.Mytable301.Fields("RefbyName").Value) Then
                        pms.Mytable5.Fields("refbyname").Value = pms.Mytable301.Fields("RefbyName").Value
                    Else
                        pms.Mytable5.Fields("refbyname").Value = ""
                    End If
                    If Not IsDBNull(pms.Mytable301.Fields("Doctorno").Value) Then
                        pms.Mytable5.Fields("Doctorno").Value = pms.Mytable301.Fields("Doctorno").Value
                    Else
                        pms.Mytable5.Fields("Doctorno").Value = 0
                    End If


                End If


                ' Camount, asCprodtax and asCproddiscount were set to 0 above and not changed, so
                ' all four of these fields are written as 0.00.
                pms.Mytable5.Fields("camount").Value = Format(Camount, "########0.00")
                pms.Mytable5.Fields("cprodtax").Value = Format(asCprodtax, "########0.00")
                pms.Mytable5.Fields("cproddiscount").Value = Format(asCproddiscount, "########0.00")
                pms.Mytable5.Fields("cgross").Value = Format(Camount + asCprodtax - asCproddiscount, "########0.00")
                pms.Mytable5.Fields("STATECODE").Value = pms.Mytable301.Fields("STATECODE").Value
                pms.Mytable5.Fields("frieght").Value = pms.Mytable301.Fields("frieght").Value
                ' The percentage is the cash discount over its base. When it exceeds 100, the base
                ' is raised to asTotalValue and the percentage is recomputed. For example,
                ' discount 50 on base 40 gives 125, and raising the base to 500 gives 10.
                If amountDisCash > 0 Then
                    percamount = (amountDisCash * 100) / AmountCash
                    If percamount > 100 Then
                        AmountCash = AmountCash + (asTotalValue - AmountCash)
                        percamount = (amountDisCash * 100) / AmountCash
                    End If
                End If
                pms.Mytable5.Fields("cashdiscounton").Value = AmountCash
                pms.Mytable5.Fields("cashdiscount").Value = Math.Round(amountDisCash)
                pms.Mytable5.Fields("cashdiscountper").Value = Val(Format(percamount, "#######0.00"))

                BookNo = Sk_CheckDtBSize(asSalePartyNoStr, GetParameterDataTable("billseriessize", False, 0))
                pms.Mytable5.Fields("bookno").Value = Val(BookNo)

                pms.Mytable5.Fields("billingon").Value = asGetBillingon
                pms.Mytable5.Fields("SeriesName").Value = BillSeries
                pms.Mytable5.Fields("csno").Value = Val(asNumberOfTransaction)
                pms.Mytable5.Fields("salespersonno").Value = pms.Mytable301.Fields("salespersonno").Value

                pms.Mytable5.Update()

                'write userlog
                Call WriteUserlog_Thread("Convert Sale Challan To Sale Invoice", asSalePartyNoStr, "SALE", Math.Round(asTotalValue + asTotalTax - asTotalDiscount), asTotalTax, asTotalDiscount, pms.Mytable301.Fields("frieght").Value, "", userlog)

                'RsCollectionDetail entry
                If Amountdd > 0 Then

                    strRCRefDetailID = ""
                    strRCRefDetailID = "select rscollectiondetail.* from rscollectiondetail where invno='" & asSalePartyNoStr & "' and Invtype='SALE'"

                    ' Opened with pessimistic locking so the row can be edited. When no SALE row
                    ' exists yet, one is added with Invno and Invtype set; otherwise the existing
                    ' row is overwritten through UpdateBatch on the current record.
                    rs5.Open(strRCRefDetailID, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)


                    npk2 = rs5.RecordCount
                    If npk2 = 0 Then
                        rs5.AddNew()
                    End If
                    '-----------------------------

                    If npk2 = 0 Then
                        rs5.Fields("Invno").Value = asSalePartyNoStr
                    End If
                    If npk2 = 0 Then
                        rs5.Fields("Invtype").Value = "SALE"
                    End If
                    rs5.Fields("CAmount").Value = Amountdd
                    rs5.Fields("Detail").Value = desc
                    rs5.Fields("DetailRefund").Value = desc2
                    rs5.Fields("amtReceived").Value = AmtReceive
                    rs5.Fields("amtrefund").Value = AmtRefund
                    rs5.Fields("transdetail").Value = acmTransDetail

                    If npk2 = 0 Then
                        rs5.Update()
                    Else
                        rs5.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    End If


                    If npk2 = 0 Then
                        rs5.Update()
                    Else
                        rs5.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                    End If

                    If rs5 IsNot Nothing Then
                        rs5.Close()
                    End If

                    ' Raises the money entry for the whole Amountdd under the merged invoice
                    ' number and the party code.
                    Call asRaiseMoneyAndAdjustment(1, asSalePartyNoStr, DateOfInv, CInt(Extra1val), Amountdd, pms.Mytable301.Fields("salespersonno").Value)

                End If
                asInvNoList = asSalePartyNoStr
                ' Updates the series maximum and the temporary invoice once for the merged number,
                ' after the header exists.
                BookNo = Sk_Mod_Req_Globalfunction.SK_SaveInvMaxNoForSale("SALE", BillSeries, asSalePartyNoStr, pms.G_Con, VB.Format(DateOfInv, "dd/MM/yyyy"))
                Call Sk_Mod_Req_Globalfunction.asPrepairTempInvoice("SALE", asInvNoList, BillSeries, VB.Format(DateOfInv, "dd/MM/yyyy"), "ADD")
            End If
            '-------

            If pms.sectorId = 5 Then
                objMultiClass = New pmsClsMultiUnit_UC

                Dim dttable As New DataTable
                objMultiClass.dmFillMultiUnitDatatableFromExistingBill(dttable, challanno, "1201", "OutDetailVariety")
                objMultiClass.dmAcceptMultiUnit(dttable, asInvNoList, 0, pmsMultiUnitTransactionType.Packing_Sale, pmsMultiUnitSeries.DayBooksSale, True)

            End If

            ' Marks the lines of every picked challan as fully converted. Pack-return lines whose
            ' creditno is in the same list get convqty set as well.
            sqry = "update packdetail set convqty=quantity+freequantity+repqty where invno in (" & invno & ")"
            pms.Db.Execute(sqry)
            sqry = "update packreturndetail set convqty=quantity+quantityfree where creditno in (" & invno & ")"
            pms.Db.Execute(sqry)

            ' xtp 1 sets convert on every picked challan. xtp 3 limits it, through the join, to
            ' challans that have entrytype -1 lines. In Access, -1 is the True value.
            If xtp = 1 Then
                sqry = "update pack set convert=-1 where invno in (" & invno & ")"
            ElseIf xtp = 3 Then
                sqry = "update pack left join packdetail on pack.invno=packdetail.invno set pack.convert=-1 where pack.invno in (" & invno & ") and packdetail.entrytype=-1"
            End If
            pms.Db.Execute(sqry)

            ' Links the pack rows to the merged invoice through con_inv and Con_InvType, and tags
            ' their lines with Conv_InvType SALE, using the same xtp split as the convert flag.
            If xtp = 1 Then
                sqry = "update pack set con_inv='" & asInvNoList & "', Con_InvType='SALE' where invno in (" & invno & ")"
                pms.Db.Execute(sqry)
                sqry = "update packdetail set Conv_InvType='SALE' where invno in (" & invno & ")"
                pms.Db.Execute(sqry)
            ElseIf xtp = 3 Then
                sqry = "update pack left join packdetail on pack.invno=packdetail.invno set pack.con_inv='" & asInvNoList & "', pack.Con_InvType='SALE'  where pack.invno in (" & invno & ") and packdetail.entrytype=-1"
                pms.Db.Execute(sqry)
                sqry = "update packdetail set Conv_InvType='SALE' where invno in (" & invno & ")"
                pms.Db.Execute(sqry)
            End If

            qrypack = "DELETE * FROM XXX WHERE SNO='SALE" & asSalePartyNoStr & "'"
            pms.G_Con.Execute(qrypack)

            Call pmsSaveModifyTaxDetails(tmpFrmTaxDetails, "Accept", "SALE", asSalePartyNoStr, 0)
            tmpFrmTaxDetails.Close()
            tmpFrmTaxDetails = Nothing
            tmpFrmTaxDetails = New pmsFrmTaxDetails
        Else
            qrypack = "DELETE * FROM XXX WHERE SNO='SALE" & asSalePartyNoStr & "'"
            pms.G_Con.Execute(qrypack)
        End If
        ' JK_RejectSale and DisposeOleCon run on every path through this function, after the
        ' number was drawn and accepted at the start.
        objSalesdet1.JK_RejectSale(asSalePartyNoStr)

        objSalesdet1.DisposeOleCon()

        asPackToSale_MultipleToSingle = 1

        '------------------
        sqry = Nothing
        BookNo = Nothing
        SrNo = Nothing
        getinvnumber = Nothing
        asCproddiscount = Nothing
        asCprodtax = Nothing
        Camount = Nothing
        asFinder = Nothing
        asTotalDiscount = Nothing
        asTotalTax = Nothing
        asTotalValue = Nothing
        challanList = Nothing
        challanInfo = Nothing
        challanno = Nothing
        asGetChallanno = Nothing
        rspck = Nothing
        qrypack = Nothing
        asSalePartyNoStr = Nothing
        objSalesdet1 = Nothing
        i = Nothing
        Amountdd = Nothing
        amount4 = Nothing
        rsGetBillingon = Nothing
        asGetBillingon = Nothing
        asNumberOfTransaction = Nothing
        asInvNoList = Nothing
        AmountCash = Nothing
        amountDisCash = Nothing
        chlnno = Nothing
        strRCRefDetailID = Nothing
        rs4 = Nothing
        npk2 = Nothing
        desc = Nothing
        desc2 = Nothing
        AmtReceive = Nothing
        AmtRefund = Nothing
        acmTransDetail = Nothing
        str4 = Nothing
        strResult4 = Nothing
        strResult5A = Nothing
        strResult3 = Nothing
        Salesamt11 = Nothing
        Salesamt12 = Nothing
        Salesamt13 = Nothing
        Salesamt14 = Nothing
        Salesamt15 = Nothing
        Salesamt16 = Nothing
        Salesamt17 = Nothing
        Salesamt18 = Nothing
        Salesamt19 = Nothing
        Salesamt20 = Nothing
        Salesamt21 = Nothing
        Salesamt22 = Nothing
        Salesamt23 = Nothing
        Salesamt24 = Nothing
        Salesamt25 = Nothing
        Salesamt26 = Nothing
        Salesamt27 = Nothing
        Salesamt28 = Nothing
        Salesamt29 = Nothing
        Salesamt210 = Nothing
        percamount = Nothing
        rs5 = Nothing
    End Function
    ''' <summary>
    ''' Merges every picked challan into one transfer-out invoice in Mytable1102 and Mytable1101.
    ''' With xtp 2 all lines are taken, and otherwise only entrytype 0 lines. Paid comes from the
    ''' gross of challans with invoicetype 1, and no collection records are read. The
    ''' transferoutinvnoList status update at the end runs even when no lines were copied.
    ''' </summary>
    Private Function asPackToTOUT_MultipleToSingle(ByRef invno As String, ByRef BillSeries As String, ByRef DateOfInv As Date, ByRef Extra1val As String, ByRef xtp As Short) As Short

        On Error Resume Next

        Dim xx As New custom
        Dim strmaxID As String = String.Empty
        Dim maxid As Integer
        Dim strinvno As String = String.Empty
        Dim invoiceno As String = String.Empty
        Dim sqry As String = String.Empty
        Dim userlog As New List(Of PmsUtl.UserLogModel)
        Dim BookNo As String = String.Empty
        Dim SrNo As Integer
        Dim amount1 As Double
        Dim asCproddiscount As Double
        Dim asCprodtax As Double
        Dim Camount As Double
        Dim asFinder As Integer
        Dim asTotalDiscount As Double
        Dim asTotalTax As Double
        Dim asTotalValue As Double
        Dim challanList As String = String.Empty
        Dim challanInfo As String = String.Empty
        Dim challanno As String = String.Empty
        Dim asGetChallanno As String = String.Empty
        Dim rspck As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim qrypack As String = String.Empty
        qrypack = ""

        If xtp = 2 Then
            qrypack = "select * from packdetail where invno in (" & invno & ")"
        Else
            qrypack = "select * from packdetail where invno in (" & invno & ") AND ENTRYTYPE=0"
        End If

        rspck = pms.Db.OpenRecordset(qrypack, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim strSalePartyNo As String = String.Empty
        Dim rsGetBillingon As ADODB.Recordset
        rsGetBillingon = New ADODB.Recordset
        strSalePartyNo = ""

        Call pmsessgballTransferoutMenu.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        Dim dblTotal As Double
        Dim dblTot2 As Double
        Dim Y1 As New TextBox

        If Trim(BillSeries) = "" Then
            ' Without a series the number is drawn through Module1101.pmsessgballTransferout, and
            ' with a series through this module's pmsessgballTransferoutMenu. In both cases the
            ' number in Y1 is accepted through the module field.
            Call Module1101.pmsessgballTransferout.JK_NewMultiSeriesNo_All(Y1, "", VB.Format(DateOfInv, "dd/MM/yyyy"), "", "transferout", "invno", "invdate", False, 0, MDIForm1.Handle.ToInt32)
        Else
            Call pmsessgballTransferoutMenu.JK_NewMultiSeriesNo_All(Y1, BillSeries, VB.Format(DateOfInv, "dd/MM/yyyy"), "", "transferout", "csno", "invdate", True, 0, MDIForm1.Handle.ToInt32)
        End If

        strSalePartyNo = Y1.Text

        Call pmsessgballTransferoutMenu.JK_AcceptAll(strSalePartyNo, "transferout", MDIForm1.Handle.ToInt32)

        pms.Mytable3.index = "party2"
        Dim i As Integer = 0
        Dim asGetBillingon As String = String.Empty

        ' For xtp other than 2, the billingon query also filters the pack rows on entrytype 0.
        If xtp = 2 Then
            qrypack = "select billingon from pack where invno in (" & invno & ")"
        Else
            qrypack = "select billingon from pack where invno in (" & invno & ") and entrytype=0"
        End If

        rsGetBillingon.Open(qrypack, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rsGetBillingon.RecordCount > 0 Then
            rsGetBillingon.MoveFirst()
            If IsDBNull(rsGetBillingon.Fields("billingon").Value) = False Then
                asGetBillingon = rsGetBillingon.Fields("billingon").Value
            Else
                asGetBillingon = ""
            End If
        Else
            asGetBillingon = "SaleRate"
        End If

        If rsGetBillingon IsNot Nothing Then
            rsGetBillingon.Close()
        End If
        '---------------------------------------------
        Dim asNumberOfTransaction As Integer
        Dim camountcash As Double
        Dim cashdiscount As Double
        Dim percamount As Double
        Dim dtSql As String = String.Empty
        Dim tmpFrmTaxDetails As pmsFrmTaxDetails
        Dim clsMultiClass As pmsClsMultiUnit_UC
        Dim dttable As DataTable


        If rspck.RecordCount > 0 Then
            tmpFrmTaxDetails = New pmsFrmTaxDetails
            rspck.MoveFirst()
            asNumberOfTransaction = 0
            userlog = New List(Of PmsUtl.UserLogModel)
            Do While rspck.EOF = False

                ' Lines are numbered by i from 0 across all challans, as on the sale merge, and
                ' the user log records the same position.
                userlog.Add(New PmsUtl.UserLogModel(CLng(rspck.Fields("pno1").Value), CStr(rspck.Fields("batchno").Value), CDbl(rspck.Fields("rate").Value), Val(rspck.Fields("discount").Value.ToString), "N", i))
                pms.Mytable1102.AddNew()
                asGetChallanno = rspck.Fields("invno").Value

                If challanno <> rspck.Fields("invno").Value Then
                    challanno = rspck.Fields("invno").Value
                    If challanInfo = "" Then
                        challanInfo = "'" & rspck.Fields("invno").Value
                    Else
                        challanInfo = challanInfo & "','" & rspck.Fields("invno").Value
                    End If

                    If challanList = "" Then
                        challanList = rspck.Fields("invno").Value
                    Else
                        challanList = challanList & "," & rspck.Fields("invno").Value
                    End If
                End If

                pms.Mytable1102.Fields("invno").Value = strSalePartyNo
                pms.Mytable1102.Fields("pno1").Value = rspck.Fields("pno1").Value
                pms.Mytable1102.Fields("pno2").Value = rspck.Fields("pno2").Value
                pms.Mytable1102.Fields("quantity").Value = Val(rspck.Fields("quantity").Value.ToString)
                pms.Mytable1102.Fields("amount").Value = Val(rspck.Fields("amount").Value.ToString)
                ' Running totals for the header, with nulls counted as 0 through Val. Lines from
                ' all challans add into one amount, tax and discount.
                asTotalValue += Val(rspck.Fields("amount").Value.ToString)
                pms.Mytable1102.Fields("freequantity").Value = Val(rspck.Fields("freequantity").Value.ToString)
                pms.Mytable1102.Fields("tax").Value = Val(rspck.Fields("tax").Value.ToString)
                asTotalTax = asTotalTax + Val(rspck.Fields("tax").Value.ToString)
                pms.Mytable1102.Fields("discount").Value = Val(rspck.Fields("discount").Value.ToString)
                asTotalDiscount = asTotalDiscount + Val(rspck.Fields("discount").Value.ToString)
                pms.Mytable1102.Fields("discountper").Value = Val(rspck.Fields("discountper").Value.ToString)
                pms.Mytable1102.Fields("rate").Value = rspck.Fields("rate").Value
                pms.Mytable1102.Fields("scheme").Value = rspck.Fields("scheme").Value
                pms.Mytable1102.Fields("orgrate").Value = rspck.Fields("orgrate").Value
                pms.Mytable1102.Fields("batchno").Value = rspck.Fields("batchno").Value
                pms.Mytable1102.Fields("expdate").Value = rspck.Fields("expdate").Value
                pms.Mytable1102.Fields("mrp").Value = Val(rspck.Fields("mrp").Value.ToString)
                pms.Mytable1102.Fields("repqty").Value = Val(rspck.Fields("repqty").Value.ToString)
                pms.Mytable1102.Fields("taxper").Value = Val(rspck.Fields("taxper").Value.ToString)
                pms.Mytable1102.Fields("batchtoprint").Value = rspck.Fields("batchtoprint").Value
                pms.Mytable1102.Fields("batchtoprint2").Value = rspck.Fields("batchtoprint2").Value
                pms.Mytable1102.Fields("packing").Value = rspck.Fields("packing").Value
                pms.Mytable1102.Fields("discount1").Value = rspck.Fields("discount1").Value
                pms.Mytable1102.Fields("discount2").Value = rspck.Fields("discount2").Value
                pms.Mytable1102.Fields("discount3").Value = rspck.Fields("discount3").Value
                pms.Mytable1102.Fields("discount4").Value = rspck.Fields("discount4").Value
                pms.Mytable1102.Fields("discount1Amt").Value = rspck.Fields("discount1Amt").Value
                pms.Mytable1102.Fields("discount2Amt").Value = rspck.Fields("discount2Amt").Value
                pms.Mytable1102.Fields("discount3Amt").Value = rspck.Fields("discount3Amt").Value
                pms.Mytable1102.Fields("discount4Amt").Value = rspck.Fields("discount4Amt").Value
                pms.Mytable1102.Fields("Dis1Conv").Value = rspck.Fields("Dis1Conv").Value
                pms.Mytable1102.Fields("Dis2Conv").Value = rspck.Fields("Dis2Conv").Value
                pms.Mytable1102.Fields("Dis3Conv").Value = rspck.Fields("Dis3Conv").Value
                pms.Mytable1102.Fields("Dis4Conv").Value = rspck.Fields("Dis4Conv").Value
                pms.Mytable1102.Fields("godownname").Value = rspck.Fields("godownname").Value
                pms.Mytable1102.Fields("HSNCODE").Value = rspck.Fields("HSNCODE").Value
                pms.Mytable1102.Fields("TYPEOFHSNCODE").Value = rspck.Fields("TYPEOFHSNCODE").Value
                pms.Mytable1102.Fields("PRODUCTNAME").Value = rspck.Fields("PRODUCTNAME").Value
                pms.Mytable1102.Fields("packno").Value = rspck.Fields("invno").Value
                pms.Mytable1102.Fields("NetRate").Value = Val(rspck.Fields("NetRate").Value.ToString)
                pms.Mytable1102.Fields("NetAmount").Value = Val(rspck.Fields("NetAmount").Value.ToString)
                pms.Mytable1102.Fields("ProductPos").Value = i
                i = i + 1

                Dim TaxDetailsLine As String = String.Empty
                Call pms.TaxCal_NET(rspck.Fields("rate").Value, rspck.Fields("mrp").Value, rspck.Fields("quantity").Value, rspck.Fields("freequantity").Value, rspck.Fields("discountper").Value, rspck.Fields("taxper").Value, 0, 0, 0, 0, 0, 0, 0, TaxDetailsLine, True)

                Call pmsSetTaxDetails(tmpFrmTaxDetails, "TOUT", strSalePartyNo, "", CStr(rspck.Fields("PRODUCTNAME").Value), CInt(Val(rspck.Fields("pno1").Value)), rspck.Fields("batchno").Value, CInt(Val(i)), TaxDetailsLine)

                If Val(asFinder) > 0 Then
                End If

                asFinder = asFinder + 1
                pms.Mytable1102.Update()
                rspck.MoveNext()
            Loop
            Camount = 0
            asCprodtax = 0
            asCproddiscount = 0
            amount1 = 0
            If asFinder > 0 Then
                pms.Mytable1101.AddNew()
                SrNo = 1
                asNumberOfTransaction = 0
                ' csno is Val of the whole number, with no series prefix removed.
                asNumberOfTransaction = CInt(Val(strSalePartyNo))

                pms.Mytable1101.Fields("invno").Value = strSalePartyNo
                pms.Mytable1101.Fields("invdate").Value = DateOfInv
                pms.Mytable1101.Fields("pcode").Value = Extra1val
                pms.Mytable1101.Fields("amount").Value = asTotalValue
                pms.Mytable1101.Fields("noitem").Value = asFinder
                pms.Mytable1101.Fields("total").Value = asTotalValue
                pms.Mytable1101.Fields("challanno").Value = challanList
                pms.Mytable1101.Fields("prodwisetax").Value = asTotalTax
                pms.Mytable1101.Fields("prodwisediscount").Value = asTotalDiscount

                qrypack = ""
                qrypack = "select invoicetype, gross as Tot,cashdiscounton,cashdiscount   from pack where invno in (" & invno & ") "

                rsGetBillingon.Open(qrypack, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                camountcash = 0
                cashdiscount = 0
                If rsGetBillingon.RecordCount > 0 Then
                    Do While Not rsGetBillingon.EOF

                        ' Challans with invoicetype 1 add their gross to dblTotal, which becomes
                        ' paid and the money amount. Other challans add to dblTot2, which only
                        ' decides the invoicetype.
                        If Val(rsGetBillingon.Fields("invoicetype").Value.ToString) = 1 Then
                            dblTotal = dblTotal + Val(rsGetBillingon.Fields("tot").Value.ToString)
                        Else
                            dblTot2 = dblTot2 + Val(rsGetBillingon.Fields("tot").Value.ToString)
                        End If
                        If Val(rsGetBillingon.Fields("cashdiscounton").Value.ToString) > 0 Then
                            If Val(rsGetBillingon.Fields("cashdiscounton").Value.ToString) > 0 Then
                                camountcash = camountcash + Val(rsGetBillingon.Fields("cashdiscounton").Value.ToString)
                            Else
                                camountcash = camountcash + Val(rsGetBillingon.Fields("total").Value.ToString)
                            End If

                        End If
                        cashdiscount = cashdiscount + Val(rsGetBillingon.Fields("cashdiscount").Value.ToString)
                        rsGetBillingon.MoveNext()
                    Loop
                End If

                If rsGetBillingon IsNot Nothing Then
                    rsGetBillingon.Close()
                End If
                ' Cash discounts join the line discounts before gross is rounded, as in the sale
                ' merge: 1000 + 120 - (30 + 20) gives 1070.
                asTotalDiscount = asTotalDiscount + cashdiscount
                pms.Mytable1101.Fields("gross").Value = Math.Round(asTotalValue + asTotalTax - asTotalDiscount)
                pms.Mytable1101.Fields("paid").Value = dblTotal
                If dblTot2 > 0 Then
                    pms.Mytable1101.Fields("invoicetype").Value = 2
                Else
                    pms.Mytable1101.Fields("invoicetype").Value = 1
                End If


                ' Transport, bank and LR fields are copied from the pack row of the last copied
                ' line's challan.
                pms.Mytable301.Seek("=", asGetChallanno)
                If pms.Mytable301.NoMatch = False Then

                    pms.Mytable1101.Fields("transport").Value = pms.Mytable301.Fields("transport").Value
                    pms.Mytable1101.Fields("bank").Value = pms.Mytable301.Fields("bank").Value
                    pms.Mytable1101.Fields("rdpermit").Value = pms.Mytable301.Fields("rdpermit").Value
                    pms.Mytable1101.Fields("privatemark").Value = pms.Mytable301.Fields("privatemark").Value
                    pms.Mytable1101.Fields("challandate").Value = pms.Mytable301.Fields("invdate").Value
                    pms.Mytable1101.Fields("lrno").Value = pms.Mytable301.Fields("lrno").Value
                    pms.Mytable1101.Fields("lrdate").Value = pms.Mytable301.Fields("lrdate").Value
                    pms.Mytable1101.Fields("nofcases").Value = pms.Mytable301.Fields("nofcases").Value
                    pms.Mytable1101.Fields("remarks").Value = pms.Mytable301.Fields("remarks").Value

                End If
                pms.Mytable1101.Fields("STATECODE").Value = pms.Mytable301.Fields("STATECODE").Value

                pms.Mytable1101.Fields("camount").Value = Format(Camount, "########0.00")
                pms.Mytable1101.Fields("cprodtax").Value = Format(asCprodtax, "########0.00")
                pms.Mytable1101.Fields("cproddiscount").Value = Format(asCproddiscount, "########0.00")
                pms.Mytable1101.Fields("cgross").Value = Format(Camount + asCprodtax - asCproddiscount, "########0.00")

                pms.Mytable1101.Fields("frieght").Value = Val(pms.Mytable301.Fields("frieght").Value.ToString)

                ' Same percentage rule as on the sale side: a cash discount above 100 percent of
                ' its base moves the base up to the total line value.
                If cashdiscount > 0 Then
                    percamount = (cashdiscount * 100) / camountcash
                    If percamount > 100 Then
                        camountcash = camountcash + (asTotalValue - camountcash)
                        percamount = (cashdiscount * 100) / camountcash
                    End If
                End If
                pms.Mytable1101.Fields("cashdiscounton").Value = camountcash
                pms.Mytable1101.Fields("cashdiscount").Value = Math.Round(cashdiscount)
                pms.Mytable1101.Fields("cashdiscountper").Value = Val(Format(percamount, "#######0.00"))

                BookNo = Sk_CheckDtBSize(strSalePartyNo, GetParameterDataTable("billseriessize", False, 0))

                pms.Mytable1101.Fields("SeriesName").Value = BillSeries
                pms.Mytable1101.Fields("csno").Value = Val(asNumberOfTransaction)
                pms.Mytable1101.Fields("salespersonno").Value = Val(pms.Mytable301.Fields("salespersonno").Value.ToString)
                pms.Mytable1101.Fields("billingon").Value = asGetBillingon

                pms.Mytable1101.Update()
                ' A money entry is raised only when some challan had invoicetype 1, for their
                ' combined gross.
                If dblTotal > 0 Then
                    Call asRaiseMoneyAndAdjustment(2, strSalePartyNo, DateOfInv, CInt(Extra1val), dblTotal, CInt(Val(pms.Mytable301.Fields("salespersonno").Value.ToString)))
                End If

            End If

            ' When sectorId is 5, the multi-unit rows of the last challan seen are accepted
            ' against the new transfer-out number.
            If pms.sectorId = 5 Then
                clsMultiClass = New pmsClsMultiUnit_UC
                clsMultiClass.dmFillMultiUnitDatatableFromExistingBill(dttable, challanno, "1201", "OutDetailVariety")
                clsMultiClass.dmAcceptMultiUnit(dttable, strSalePartyNo, 0, pmsMultiUnitTransactionType.Packing_Tout, pmsMultiUnitSeries.DayBooksSale, False)

            End If


            sqry = "update packdetail set convqty=quantity+freequantity+repqty where invno in (" & invno & ")"
            pms.Db.Execute(sqry)
            sqry = "update packreturndetail set convqty=quantity+quantityfree where creditno in (" & invno & ")"
            pms.Db.Execute(sqry)

            ' xtp 2 flags every picked challan with convert_tout. xtp 3 limits the flag, through
            ' the join, to challans with entrytype 0 lines, and Con_InvTout follows the same rule.
            If xtp = 2 Then
                sqry = "update pack set convert_tout=true where invno in (" & invno & ")"
            ElseIf xtp = 3 Then
                sqry = "update pack left join packdetail on pack.invno=packdetail.invno set pack.convert_tout=true where pack.invno in (" & invno & ") and packdetail.entrytype=0"
            End If
            pms.Db.Execute(sqry)

            If xtp = 2 Then
                sqry = "update pack set con_invTout='" & LTrim(RTrim(strSalePartyNo)) & "', Con_InvType='TOUT' where invno in (" & invno & ")"

            ElseIf xtp = 3 Then
                sqry = "update pack left join packdetail on pack.invno=packdetail.invno set pack.con_invTout='" & strSalePartyNo.Trim & "', pack.Con_InvType='TOUT' where pack.invno in (" & invno & ") and packdetail.entrytype=0"
            End If
            pms.Db.Execute(sqry)

            dtSql = "TOUT"
            invoiceno = "Transferout"
            strinvno = "InvNo"

            If BillSeries <> "" Then
                maxid = Val(GetParameterDataTable("billseriessize", False, 0)) - 1
            Else
                maxid = 0
            End If

            ' The TOUT rows of invmaxno are deleted and rebuilt by Sk_TypeMaxno from the
            ' Transferout table, with maxid set as in the per-challan converter.
            strmaxID = "delete * from invmaxno where UCASE(itype)='TOUT'"
            pms.Db.Execute(strmaxID)
            Call Sk_TypeMaxno(dtSql, invoiceno, strinvno, maxid, pms.G_Con)
            Call pmsSaveModifyTaxDetails(tmpFrmTaxDetails, "Accept", "TOUT", strSalePartyNo, 0)
            tmpFrmTaxDetails.Close()
            tmpFrmTaxDetails = Nothing
            tmpFrmTaxDetails = New pmsFrmTaxDetails
        End If

        ' The status update runs twice with the same statement and parameters, first on G_OleCon2
        ' and then on G_OleCon. G_OleCon is created from ADOStrcnn when it is missing and reopened
        ' when it is closed.
        Dim sqlinv As New OleDb.OleDbCommand
        Dim sqlinv_str As String = String.Empty

        If BillSeries = "" Then
            sqlinv_str = "update transferoutinvnoList set usingstatus=1 , [windowid]=? where invno=? and usingstatus=2"
        Else
            sqlinv_str = "update transferoutinvnoList set usingstatus=1 , [windowid]=? where  invno=? and SeriesName = ? and usingstatus=2"
        End If

        'update the final invoice for status and windowid
        sqlinv = New OleDb.OleDbCommand(sqlinv_str, G_OleCon2)
        sqlinv.Parameters.AddWithValue("@windowid", CStr(MDIForm1.Handle.ToInt32))
        sqlinv.Parameters.AddWithValue("@invno", strSalePartyNo.Trim)
        If BillSeries <> "" Then sqlinv.Parameters.AddWithValue("@seriesname", BillSeries)
        sqlinv.ExecuteNonQuery()
        sqlinv.Dispose()
        If G_OleCon Is Nothing Then
            G_OleCon = New OleDb.OleDbConnection
            G_OleCon.ConnectionString = ADOStrcnn
            G_OleCon.Open()
        Else
            If G_OleCon.State = ConnectionState.Closed Then
                G_OleCon.Open()
            End If
        End If

        sqlinv = New OleDb.OleDbCommand(sqlinv_str, G_OleCon)
        sqlinv.Parameters.AddWithValue("@windowid", CStr(MDIForm1.Handle.ToInt32))
        sqlinv.Parameters.AddWithValue("@invno", strSalePartyNo.Trim)
        If BillSeries <> "" Then sqlinv.Parameters.AddWithValue("@seriesname", BillSeries)
        sqlinv.ExecuteNonQuery()
        sqlinv.Dispose()

        asPackToTOUT_MultipleToSingle = 1

        ' The log entry is written with a gross of 0, together with the summed tax and discount
        ' and the freight of the last pack row found.
        Call WriteUserlog_Thread("PACK TO SALE CONVERSION", strSalePartyNo, "SALE", 0, asTotalTax, asTotalDiscount, Val(pms.Mytable301.Fields("frieght").Value.ToString), "", userlog)
        '------------------

        xx = Nothing
        strmaxID = Nothing
        maxid = Nothing
        strinvno = Nothing
        invoiceno = Nothing
        sqry = Nothing
        BookNo = Nothing
        SrNo = Nothing
        amount1 = Nothing
        asCproddiscount = Nothing
        asCprodtax = Nothing
        Camount = Nothing
        asFinder = Nothing
        asTotalDiscount = Nothing
        asTotalTax = Nothing
        asTotalValue = Nothing
        challanList = Nothing
        challanInfo = Nothing
        challanno = Nothing
        asGetChallanno = Nothing
        rspck = Nothing
        qrypack = Nothing
        strSalePartyNo = Nothing
        rsGetBillingon = Nothing
        dblTotal = Nothing
        dblTot2 = Nothing
        Y1 = Nothing
        i = Nothing
        asGetBillingon = Nothing
        asNumberOfTransaction = Nothing
        camountcash = Nothing
        cashdiscount = Nothing
        percamount = Nothing
        dtSql = Nothing

        ' Exit Function keeps the normal path from falling into the err_Renamed block below.
        Exit Function
err_Renamed:
        MsgBox(Err.Description)
        Resume Next

    End Function
    ''' <summary>
    ''' Posts a balancing money entry for an invoice amount. It draws and accepts a [money] number,
    ''' inserts a header and two detail lines, links the money number to the invoice through
    ''' adjustvalue, and moves the party's credit and the debit of pcode 1 by the same amount.
    ''' InvType 1 is labelled Distribution and any other value TransferOut. The order matters: the
    ''' number must exist before any row refers to it.
    ''' </summary>
    Private Function asRaiseMoneyAndAdjustment(ByRef InvType As Short, ByRef InvoiceNo As String, ByRef InvoiceDate As Date, ByRef pcode As Integer, ByRef amount As Double, Optional ByRef SalesMan As Integer = 0) As Object

        On Error Resume Next
        Dim xx As New custom
        Dim retmoneyno As String = String.Empty
        Dim retmno As Integer
        Dim qry As String = String.Empty


        Dim rst As ADODB.Recordset
        rst = New ADODB.Recordset

        Dim objmoneyno As pmsEssGbNetAll = New pmsEssGbNetAll
        Call objmoneyno.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        Dim ZZ As New TextBox

        ' The money number is drawn for today's date, while the rows below are dated with
        ' InvoiceDate.
        Call objmoneyno.JK_NewMultiSeriesNo_All(ZZ, "", VB.Format(VB.Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, , MDIForm1.Handle.ToInt32)


        retmoneyno = ZZ.Text
        Call objmoneyno.JK_AcceptAll(ZZ.Text, "[money]", MDIForm1.Handle.ToInt32)

        ' numberd is the highest existing value plus 1. On an empty table, max returns null, Val
        ' of the empty text gives 0, and so the first value is 1.
        qry = "select max(numberd) as numd from [money]"
        rst.Open(qry, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If rst.RecordCount > 0 Then
            retmno = Val(rst.Fields("numd").Value.ToString)
        Else
            retmno = 0
        End If
        rst.Close()
        retmno = retmno + 1

        Dim cwhich As String = String.Empty
        Dim CNarration As String = String.Empty
        Dim csno As String = String.Empty

        ' InvType 1 gives Distribution with fromwhere 1. Any other value gives TransferOut with
        ' fromwhere 2. cwhich is also written as totype in adjustvalue.
        If InvType = 1 Then
            cwhich = "Distribution"
            CNarration = "ADJSUTMENT WHILE PACK TO SALE CONVERTION"
            csno = "1"
        Else
            cwhich = "TransferOut"
            CNarration = "ADJSUTMENT WHILE PACK TO TOUT CONVERTION"
            csno = "2"
        End If

        'insert into money table
        qry = "insert into [money](mno,mdate,mop,narration,noofitem,numberd,SalesPersonNo,CSNO,fromwhere)values('" & retmoneyno & "',#" & VB.Format(InvoiceDate, "MM/dd/yyyy") & "#,'C','" & CNarration & "',2," & retmno.ToString.Trim & "," & SalesMan.ToString.Trim & "," & retmoneyno & "," & csno & ")"
        pms.G_Con.Execute(qry)

        ' The two detail lines balance each other. A Cr line for the party has cramount, paid and
        ' padjustment all equal to amount, and a Dr line of the same amount goes to pcode 1. For
        ' example, an amount of 1070 gives Cr 1070 to the party and Dr 1070 to pcode 1.
        qry = "insert into [moneydetail](mno,mdate,acctype,pcode,dramount,cramount,paid,padjustment)values('" & retmoneyno & "',#" & VB.Format(InvoiceDate, "MM/dd/yyyy") & "#,'Cr'," & pcode.ToString.Trim & ",0," & amount.ToString.Trim & "," & amount.ToString.Trim & "," & amount.ToString.Trim & ")"
        pms.G_Con.Execute(qry)
        qry = "insert into [moneydetail](mno,mdate,acctype,pcode,dramount,cramount)values('" & retmoneyno & "',#" & VB.Format(InvoiceDate, "MM/dd/yyyy") & "#,'Dr',1," & amount.ToString.Trim & ",0)"
        pms.G_Con.Execute(qry)

        ' The adjustvalue row ties the money number to the invoice number with type 15, orderby 1,
        ' and cwhich as the target kind.
        qry = "insert into [adjustvalue](fromno,tono,amount,[type],orderby,totype)values('" & retmoneyno & "','" & InvoiceNo & "'," & amount.ToString.Trim & ",15,1,'" & cwhich & "')"
        pms.G_Con.Execute(qry)


        'update party balances
        qry = "Update party set credit=credit+" & amount.ToString.Trim & " where pcode=" & pcode
        pms.G_Con.Execute(qry)

        qry = "Update party set debit=debit+" & amount.ToString.Trim & " where pcode=1"
        pms.G_Con.Execute(qry)

        ' Stamps the new money number on the SALE collection row of the invoice. Only rows with
        ' invtype SALE and this invno are touched.
        qry = "update RsCollectionDetail set mno='" & retmoneyno & "' where invno='" & InvoiceNo & "' and invtype='SALE'"
        G_Con.Execute(qry)
        ' After the number has been checked by SK_CheckMultiStrSno_No, its XXX row, keyed by
        ' [Money] followed by the number, is removed.
        Call SK_CheckMultiStrSno_No(retmoneyno, retmoneyno, "mno", "", "[money]", pms.G_Con)
        qry = "delete from xxx where sno='[Money]" & retmoneyno & "'"
        pms.G_Con.Execute(qry)

        xx = Nothing
        retmoneyno = Nothing
        retmno = Nothing
        qry = Nothing

        rst = Nothing
        ZZ = Nothing
        cwhich = Nothing
        CNarration = Nothing
        csno = Nothing


    End Function
End Module
