' Part of a sales entry form: it resolves the party typed into TextParty to a party record, and it
' loads product details whenever TextPrd changes. The party validator checks a lock and can map a
' reference code to a party code through parameter2. It then seeks the party in pms.Mytable3, or
' offers to create one, and rewrites the box as name, city and code, with the code copied into
' Text99. The product handler takes its code from TextPrd.AccessibleDescription and fills stock,
' pack, tax and company fields from the stock table, pms.Mytable8 and pms.Mytable3. Both handlers
' share pms.Mytable3 and set its index to "party1" before seeking.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Color
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Threading
Imports System.Data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports RPT_PmsFontSize
Imports pmsCommonNet4v2
Imports pmsConst
Imports pmsCommon
Imports PermissionNet
Imports StockNet
Imports PmsPartyModificationNet4v2
Imports PmsConversionNet4v2
Imports pmsClosing
Imports DalbedexPhoneExtensionNs
Imports DateFormatDll.Module1

Partial Class Form1101
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public WithEvents Text53 As System.Windows.Forms.TextBox
#End Region

    ''' <summary>
    ''' Setting eventArgs.Cancel keeps focus in TextParty. Because of On Error Resume Next, a
    ''' failing statement is skipped and the handler carries on, so a cancel here does not stop the
    ''' lookup that follows.
    ''' </summary>
    Private Sub TextParty_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextParty.Validating
        On Error Resume Next
        Dim x As Integer
        Dim j As Integer
        Dim main_str As String = String.Empty
        Dim sql As String = String.Empty
        Dim partyCodeFind As Integer
        Dim partyname As String = String.Empty
        Dim partyLocatLock As Integer
        Dim myrs As Object
        Dim lastname As String
        Dim usepartyrefcode As Boolean
        Dim accountType As Integer
        Dim icntrr As Integer

        Dim llNo As Integer

        If VB.Trim(TextParty.Text) <> "" Then
            ' The party lock is checked only while Command2 reads "&Accept". A PartyLock result of
            ' 1 reselects the text and cancels.
            If Command2.Text = "&Accept" Then
                partyLocatLock = PartyLock(Me)

                If partyLocatLock = 1 Then
                    TextParty.Focus()
                    TextSelect(TextParty)
                    eventArgs.Cancel = True
                End If
            End If
        End If

        If Not IsNumeric(TextParty.Text) Then
            ' Text that is not numeric must also pass asCheckDLNOForTOUT, or validation is
            ' cancelled.
            If Not asCheckDLNOForTOUT() Then
                TextParty.Focus()
                eventArgs.Cancel = True
            End If
        End If

        '' select party on ref code
        Dim strPartyRefCode As String = String.Empty
        strPartyRefCode = ""
        myrs = New ADODB.Recordset
        ' One query fetches both settings, and Filter chooses which row is read, first
        ' USEPARTYREFCODE and later SALEALLOWONLYPARTYENTRY.
        sql = "Select ucase(fieldname1)as fldname,fieldvalue1 from parameter2 where ucase(fieldname1) in ('USEPARTYREFCODE','SALEALLOWONLYPARTYENTRY')"
        myrs.Open(sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        myrs.Filter = "fldname = 'USEPARTYREFCODE'"
        usepartyrefcode = False
        icntrr = myrs.RecordCount

        If icntrr > 0 Then
            ' When USEPARTYREFCODE is 1, the typed text is matched against party.prefby, with
            ' quotes doubled for the SQL. The first match's pcode becomes the code to seek, and a
            ' null pcode gives 0.
            If myrs.Fields("fieldvalue1").Value = 1 Then
                main_str = "Select * from party where prefby='" & Replace(TextParty.Text.Trim(), "'", "''") & "'"
                myrs = pms.Db.OpenRecordset(main_str,
                             Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                icntrr = myrs.RecordCount


                If icntrr > 0 Then

                    If Not IsDBNull(myrs.Fields("pcode").Value) Then
                        partyCodeFind = myrs.Fields("pcode").Value
                    Else
                        partyCodeFind = 0
                    End If
                    pms.Mytable3.Seek("=", partyCodeFind)


                End If
            End If
        End If

        myrs.Filter = ""

        Dim lastname1 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(30)
        Dim lastname2 As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(20)

        lastname = String.Empty
        pms.Mytable3.Index = "party1"
        partyname = (TextParty.Text.Trim)
        If partyname = "" Then GoTo EventExitSub
        x = Len(partyname)
        ' Scans back to the last space, so j holds its position, or 0 when there is none. For "RAM
        ' TRADERS 125" the last space is at 12, so the text from 13, "125", becomes code 125. With
        ' no space the whole text goes to Val, and "ABC" gives 0.
        For j = x To 1 Step -1
            If Mid(partyname, j, 1) = " " Then
                Exit For
            End If
        Next j
        ' The code parsed from the text is used only when the reference-code lookup found nothing.
        If Val(partyCodeFind) = 0 Then
            partyCodeFind = Val(Mid(partyname, j + 1, Len(partyname)))
        End If
        pms.Mytable3.Seek("=", partyCodeFind)

        If pms.Mytable3.NoMatch = True Then 'party does not exist


            ' The returned list is read as code in item 0, name in item 1 and state code in item
            ' 2. A first item of "NEW" leaves without cancelling, and Nothing cancels validation.
            Dim stipartyname As List(Of String) = dmCreateNewParty(TextParty.Text.Trim(), 1)
            If stipartyname IsNot Nothing Then
                If stipartyname(0) = "NEW" Then
                    Exit Sub
                Else
                    TextParty.Text = stipartyname(1) & "    " & stipartyname(0)
                    TextParty.AccessibleDescription = stipartyname(0)

                    Text99.Text = stipartyname(0)
                    txtCommon(4).Text = stipartyname(2)
                    ' The state code from the new party is resolved through StateMaster so the
                    ' state fields match it.
                    Call SK_Strvalidate(txtCommon(4), txtCommon(5), "StateCode", "statename", "StateMaster", G_Con, "")
                End If
            Else
                eventArgs.Cancel = True
            End If

        Else
            accountType = pms.Mytable3.Fields("accounttype").Value
            ''sale allow only account entry in party a/c

            myrs.Filter = "fldname = 'SALEALLOWONLYPARTYENTRY'"
            ' llNo stays 0 when the setting row is absent. In that case only parties whose
            ' accounttype is 1 are accepted.
            llNo = myrs.RecordCount
            If llNo > 0 Then
                llNo = 0
                llNo = myrs.Fields("fieldvalue1").Value
            End If

            If llNo = 0 Then
                If accountType <> 1 Then
                    MsgBox("Invalid Party Code!")
                    eventArgs.Cancel = True
                    GoTo EventExitSub
                End If
            End If

            lastname = ""

            ' Fixed-length strings pad the name to 30 characters and the city to 20, so every
            ' party's code starts in the same column. For example, "ABC" becomes "ABC" followed by
            ' 27 spaces, a space, the city padded to 20, a space and the code.
            If Not IsDBNull(pms.Mytable3.Fields("Pname").Value) Then lastname1.Value = pms.Mytable3.Fields("Pname").Value Else lastname1.Value = ""
            lastname = lastname1.Value + " "
            If Not IsDBNull(pms.Mytable3.Fields("city").Value) Then lastname2.Value = pms.Mytable3.Fields("city").Value Else lastname2.Value = ""
            lastname += lastname2.Value
            lastname += " " + pms.Mytable3.Fields("pcode").Value.ToString.Trim()

            TextParty.Text = lastname
            If Not IsDBNull(pms.Mytable3.Fields("pcode").Value) Then
                Text99.Text = pms.Mytable3.Fields("pcode").Value
            Else
                Text99.Text = 0
            End If
        End If
        If Not myrs Is Nothing Then myrs.Close()
' The GoTo jumps land here and skip the recordset Close above. The lines after this only reset
' locals.
EventExitSub:
        icntrr = 0
        lastname = Nothing
        j = 0 : partyname = Nothing : partyCodeFind = 0
        myrs = Nothing : sql = Nothing : main_str = Nothing
        partyLocatLock = 0 : accountType = 0 : llNo = 0
        lastname1 = Nothing : lastname2 = Nothing
        usepartyrefcode = False : strPartyRefCode = Nothing
    End Sub
    ''' <summary>
    ''' Runs on every keystroke in TextPrd. The quantity panel is always hidden first, even when
    ''' NewProductNameFromMasterCalling makes the handler leave at once.
    ''' </summary>
    Private Sub TextPrd_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.TextChanged
        On Error Resume Next

        Dim main_str As String = String.Empty

        Dim sql As String = String.Empty
        PmsSaleQuantityF2F3.AccessibleDescription = ""

        PmsSaleQuantityF2F3.Visible = False
        If NewProductNameFromMasterCalling <> "" Then
            Exit Sub
        End If

        ' Blank product text clears every line-item field. MaskEdBox2's mask is removed before its
        ' text is cleared, then set back to "##/####".
        If VB.Trim(TextPrd.Text) = "" Then
            TextPrd.Text = ""
            TextPrd.AccessibleDescription = 0
            Text13.Text = ""
            Textprddetail.Text = ""

            Text23.Text = ""
            Text8.Text = ""
            Text8.Tag = ""
            Text54.Text = ""
            Text55.Text = ""
            Text9.Text = ""
            Text19.Text = ""
            Text45.Text = ""
            Text28.Text = ""
            MaskEdBox2.Mask = ""
            MaskEdBox2.Text = ""
            MaskEdBox2.Mask = "##/####"
            Text32.Text = less.ToString.Trim
            Text56.Text = ""
            Text33.Text = ""
            Text35.Text = ""
            Text41.Text = ""
            Text57.Text = ""
            Text42.Text = ""
            Text43.Text = ""
            Combo10.Text = ""
            Combo15.Text = ""
            Text32.Text = ""
            Text27.Text = ""
            Text56.Text = ""
            Text51.Text = ""
            Text53.Text = ""
            Text1.Text = ""
            Label10.Text = ""

            Label28.Text = ""
            Label46.Text = "Box(Unit)"
            Label300.Text = ""
        End If
        ' The sixteen discount boxes are cleared on every change, not only when the product is
        ' blank.
        For I As Integer = 0 To 15
            Me.txtDiscCommon(I).Text = ""
        Next

        Dim productcode As Integer
        Dim lastname As String
        Dim lastname3 As String

        Dim stock_qty As Double

        pms.Mytable3.Index = "party1"
        main_str = TextPrd.Text
        ' Empty text shows a zero in Text70 and skips all lookups.
        If main_str = "" Then
            Text70.Text = "0"
            GoTo EventExitSub
        End If

        ' The product code comes from AccessibleDescription, not from the visible text. A
        ' non-numeric value gives 0.
        productcode = CInt(Val(TextPrd.AccessibleDescription))

        ' Only rows with a positive quantity for this product are summed.
        sql = "Select sum(quantity) As qty from stock where (pno1=" + productcode.ToString.Trim + " And quantity>0)"
        pms.mytemp = pms.Db.OpenRecordset(sql,
                           Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        stock_qty = 0
        If Not IsDBNull(pms.mytemp.Fields("Qty").Value) Then stock_qty = pms.mytemp.Fields("Qty").Value
        ' A null or non-positive total shows "0". A whole total shows as is, and any other total
        ' is rounded to one decimal, so 7.46 shows "7.5".
        If stock_qty <= 0 Then
            Text53.Text = "0"
        Else
            If Int(Val(stock_qty)) = stock_qty Then
                Text53.Text = stock_qty
            Else
                Text53.Text = Format(Val(stock_qty), "########0.0")
            End If
        End If

        pms.Mytable8.Seek("=", productcode)

        If pms.Mytable8.NoMatch = False Then 'product Exists

            Text51.Text = pms.Mytable8.Fields("pack1").Value.ToString.Trim + " X " + pms.Mytable8.Fields("pack2").Value.ToString.Trim

            txtCommon(6).Text = pms.Mytable8.Fields("prodpack").Value
            txtCommon(6).Tag = pms.Mytable8.Fields("producttype").Value
            lblUnitNo.Text = pms.Mytable8.Fields("unit").Value
            main_str = ""

            main_str = txtCommon(5).Text

            ' The tax rate is chosen by comparing the party's state code in txtCommon(5) with the
            ' state code in pms.Mytable1000. The same state uses touttax, or saletax if that is
            ' blank. A different state uses the first non-blank of TOUTTAXRETAIL, saletaxRetail,
            ' touttax and saletax. A blank state code uses the same rule as the same state.
            If main_str <> "" Then
                If main_str = (pms.Mytable1000.Fields("statecode").Value) Then
                    If pms.Mytable8.Fields("touttax").Value.ToString.Trim.Length > 0 Then
                        Combo10.Text = pms.Mytable8.Fields("touttax").Value
                    Else
                        Combo10.Text = pms.Mytable8.Fields("saletax").Value
                    End If
                Else
                    If pms.Mytable8.Fields("TOUTTAXRETAIL").Value.ToString.Trim.Length > 0 Then
                        Combo10.Text = pms.Mytable8.Fields("TOUTTAXRETAIL").Value
                    Else
                        If pms.Mytable8.Fields("saletaxRetail").Value.ToString.Trim.Length > 0 Then
                            Combo10.Text = pms.Mytable8.Fields("saletaxRetail").Value
                        Else
                            If pms.Mytable8.Fields("touttax").Value.ToString.Trim.Length > 0 Then
                                Combo10.Text = pms.Mytable8.Fields("touttax").Value
                            Else
                                Combo10.Text = pms.Mytable8.Fields("saletax").Value
                            End If
                        End If
                    End If
                End If
            Else
                If pms.Mytable8.Fields("touttax").Value.ToString.Trim.Length > 0 Then
                    Combo10.Text = pms.Mytable8.Fields("touttax").Value
                Else
                    Combo10.Text = pms.Mytable8.Fields("saletax").Value
                End If
            End If
            Label46.Text = "Box(Unit) : " & pms.Mytable8.Fields("noofcase").Value
            If pms.Mytable8.Fields("rack").Value.ToString.Trim.Length > 0 Then
                Label10.Text = "Rack: " & pms.Mytable8.Fields("rack").Value
            Else
                Label10.Text = " "
            End If

            lastname3 = ""
            lastname = ""

            ' When the NonPharma setting is above 0, the label shows only the company name.
            ' Otherwise it shows name, company and group with pno in brackets, for example " ABC +
            ' XYZ + GRP [101]".
            If GetParameterDataTable("NonPharma", False, 0) > 0 Then

                pms.Mytable3.Seek("=", pms.Mytable8.Fields("company").Value)


                If pms.Mytable3.NoMatch = False Then
                    Label18.Text = "Company"

                    lastname = pms.Mytable3.Fields("pname").Value.ToString.Trim
                Else
                    lastname = ""
                End If
            Else
                Label18.Text = "Company"
                lastname3 = pms.Mytable8.Fields("pno").Value.ToString.Trim
                lastname = pms.Mytable8.Fields("pname").Value.ToString.Trim

                pms.Mytable3.Seek("=", pms.Mytable8.Fields("company").Value)


                If pms.Mytable3.NoMatch = False Then
                    lastname += " + " + pms.Mytable3.Fields("pname").Value.ToString.Trim
                End If
                lastname += " + " + pms.Mytable8.Fields("groupname").Value.ToString.Trim
                lastname = " " + lastname + " [" + lastname3 + "]"
            End If
            Label28.Text = lastname

            ' When saleautoshowqtyf2 is on, dmRunF2Function runs on a new thread, and this handler
            ' returns without waiting for it.
            If GetParameterDataTable("saleautoshowqtyf2", False, 0) = True Then
                Dim tdtemp As System.Threading.Thread = New System.Threading.Thread(AddressOf dmRunF2Function)
                tdtemp.Start()
            End If
        End If
        lastname3 = Nothing : lastname = Nothing : stock_qty = Nothing : productcode = Nothing
        main_str = Nothing : sql = Nothing
' Only the empty-text branch above jumps to this label.
EventExitSub:
    End Sub
End Class
