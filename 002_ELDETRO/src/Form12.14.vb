' Event handlers for a credit entry form's product line and nearby numeric and date boxes. Text44
' holds the product name and Text45 its code, with Text44.AccessibleDescription also carrying the
' code for validation. On focus, double-click or Enter, Text44 either starts the barcode routine,
' opens the product browser, or passes the key to KeyF; the mode comes from the BARCODEACTIVE
' parameter. Ctrl+D in Text44 fills MSHFlexGrid1 with that product's earlier credit lines. Text46,
' Text47, Text48 and Text5 reject non-numeric text, Text49 checks a date against the financial
' year in Mytable1000, and Text50 edits trigger a rate recalculation.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports DateFormatDll
Partial Friend Class Form12
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can bind to it; Text50_TextChanged writes "0"
    ''' here whenever Text50 is blank.
    ''' </summary>
    Public WithEvents Text51 As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Barcode modes 5, -5, 6, 7 and -7 go to the barcode routine; otherwise a blank Text44 opens
    ''' the product browser to fill Text44, Text45 and Text13, and a filled one is passed to KeyF.
    ''' VB's Or does not short-circuit, so GetParameterDataTable is called all five times on each
    ''' double-click.
    ''' </summary>
    Private Sub text44_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles text44.DoubleClick
        'On Error Resume Next
        If GetParameterDataTable("BARCODEACTIVE", False, 0) = 5 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = -5 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = 6 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = 7 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = -7 Then
            asWorkForBarCodeCREDIT_BATCH_PRODUCT_AND_PRODUCT_BATCH()
        ElseIf Text44.Text = "" Then
            Dim SelResult As Integer
            SelResult = asBrowsProduct(CStr("CREDITNOTE"), P_ProdForm, Text44, Text45, Text13, Nothing, P_PrdCount, 1, True, "", "CREDIT", "", 0, JK_ProdForm, "")
        Else
            KeyF(eventArgs)
        End If
    End Sub
    Private Sub Text44_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text44.GotFocus
        'On Error Resume Next
        Dim MasterNo As Integer
        Dim i As Integer
        Text44.SelectAll()
        Text44.BackColor = System.Drawing.Color.Lime


        ' A product handed back from the product master is copied into name, code and
        ' AccessibleDescription, then the globals are cleared so it is applied only once.
        If NewProductNameFromMasterCalling <> "" Then
            Text44.Text = NewProductNameFromMasterCalling
            Text44.AccessibleDescription = CStr(NewProductCodeFromMasterCalling)
            Text45.Text = NewProductCodeFromMasterCalling
            NewProductNameFromMasterCalling = ""
            NewProductCodeFromMasterCalling = 0
            i = 0
            MasterNo = 1
            Call SK_Strvalidate(Text44, Text45, "pno1", "pname", "product", G_Con, "")

        End If


        Dim MaSt As String
        Dim tb As System.Windows.Forms.Control
        Dim SelResult As Integer
        MaSt = String.Empty
        tb = Text13
        With Me
            ' ShowProd is set before the lookup, so the browser can open from focus only while
            ' ShowProd was False; nothing in this file sets it back.
            If .ShowProd = False Then
                .ShowProd = True
                ' Or evaluates both sides, so SK_Strvalidate runs even when Text44 is blank; the
                ' browser opens only when the barcodeactive parameter's Val is 0.
                If Text44.Text.Trim = "" Or Not Sk_Mod_Req_Globalfunction.SK_Strvalidate(Text44, Text45, "pno1", "pname", "product", G_Con, "") Then
                    If Val(GetParameterDataTable("barcodeactive", False, 0)) = 0 Then
                        SelResult = asBrowsProduct(CStr("CREDITNOTE"), P_ProdForm, Text44, Text45, Text13, Nothing, P_PrdCount, 1, True, "", "CREDIT", "", 0, JK_ProdForm, "")
                    End If
                End If
            End If

            MasterNo = 0
            i = 0
        End With
    End Sub

    Private Sub Text44_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text44.KeyDown
        'On Error Resume Next
        Dim NoOfParty As Integer
        Dim ccode As Integer
        Dim Rsview As Access.Dao.Recordset
        Dim RsParty As Access.Dao.Recordset
        Dim CrSql As String
        Dim ptycode As String
        Dim CrNo As String
        Dim Strsql As String
        Dim pp As Integer
        Dim prd As Integer
        Dim Mstr As String
        CrSql = String.Empty
        ptycode = String.Empty
        CrNo = String.Empty
        Strsql = String.Empty
        Mstr = String.Empty
        Call Keyb(eventArgs)
        ' Escape leaves the product box: to Command2 when ListGrid3 has more than its header row,
        ' otherwise to Command3.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
        ' Ctrl+D lists every Creditdetail row for the product code in Text45 whose creditno exists
        ' in Credit, ordered by credit number. Text44 is made read-only before the blank check, so
        ' it stays read-only even when the message is shown.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            Mstr = Text44.Text
            Text44.ReadOnly = True
            If Mstr = "" Then
                MsgBox("First Select The Product", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' Val of non-numeric text is 0, so a bad code queries pno1=0.
            prd = Val(Text45.Text)
            Strsql = "select Creditdetail.* from Creditdetail where (creditno in (select credit.creditno from Credit) and pno1=" & prd.ToString.Trim & ") order by creditno"
            pms.mytemp = pms.Db.OpenRecordset(Strsql, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            pp = 1
            ' With no matching rows the grid is never shown.
            If pms.mytemp.RecordCount > 0 Then
                pms.mytemp.MoveFirst()
            Else
                Exit Sub
            End If
            ' Five columns: credit number, date, rate, discount percent and party name; Rows = 2
            ' gives header row 0 plus data row 1.
            MSHFlexGrid1.Visible = True
            MSHFlexGrid1.Cols = 5
            MSHFlexGrid1.set_ColWidth(4, 2918)
            MSHFlexGrid1.set_ColAlignment(4, 1)
            MSHFlexGrid1.set_ColWidth(0, 1109)
            MSHFlexGrid1.set_ColAlignmentFixed(0, 1)
            MSHFlexGrid1.Rows = 2
            MSHFlexGrid1.BringToFront()
            MSHFlexGrid1.Focus()
            MSHFlexGrid1.Row = 0
            MSHFlexGrid1.set_TextMatrix(0, 0, "Credit No.")
            MSHFlexGrid1.set_TextMatrix(0, 1, "Credit Date")
            MSHFlexGrid1.set_TextMatrix(0, 2, "Rate")
            MSHFlexGrid1.set_TextMatrix(0, 3, "Disc.%")
            MSHFlexGrid1.set_TextMatrix(0, 4, "Party Name")
            ' Each pass adds a row before writing row pp, so n records leave n+2 rows with the
            ' last one blank; for example, 3 records give 5 rows with data in rows 1 to 3.
            Do While pms.mytemp.EOF = False
                MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
                MSHFlexGrid1.Row = pp
                MSHFlexGrid1.Col = 0
                If IsDBNull(pms.mytemp.Fields("creditno").Value) = False Then
                    MSHFlexGrid1.Text = pms.mytemp.Fields("creditno").Value
                Else
                    MSHFlexGrid1.Text = ""
                End If
                If IsDBNull(pms.mytemp.Fields("creditno").Value) = False Then
                    CrNo = pms.mytemp.Fields("creditno").Value
                Else
                    CrNo = ""
                End If
                ' The credit header is read once per detail row to get its date and party code;
                ' quotes in the number are doubled for the SQL literal.
                CrSql = "select * from credit where creditno='" & Replace(CrNo, "'", "''") & "'"
                Rsview = pms.Db.OpenRecordset(CrSql, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                MSHFlexGrid1.Col = 1
                If IsDBNull(Rsview.Fields("creditdate").Value) = False Then
                    MSHFlexGrid1.Text = Format(CDate(Rsview.Fields("creditdate").Value), "dd/MM/yyyy")
                Else
                    MSHFlexGrid1.Text = ""
                End If
                MSHFlexGrid1.Col = 2
                If IsDBNull(pms.mytemp.Fields("rate1").Value) = False Then
                    ' The mask always shows at least one integer digit and two decimals, so 12.5
                    ' becomes "12.50" and 0.3 becomes "0.30".
                    MSHFlexGrid1.Text = Format(Val(pms.mytemp.Fields("rate1").Value), "########0.00")
                Else
                    MSHFlexGrid1.Text = 0
                End If
                MSHFlexGrid1.Col = 3
                If IsDBNull(pms.mytemp.Fields("discountper").Value) = False Then
                    MSHFlexGrid1.Text = Format(Val(pms.mytemp.Fields("discountper").Value), "########0.00")
                Else
                    MSHFlexGrid1.Text = 0
                End If
                ' A null party code becomes 0. When no party row matches, the name cell keeps
                ' whatever text it already had.
                If IsDBNull(Rsview.Fields("pcode").Value) = False Then
                    ccode = Rsview.Fields("pcode").Value
                Else
                    ccode = 0
                End If
                ptycode = "select * from party where pcode=" & ccode & ""
                RsParty = pms.Db.OpenRecordset(ptycode, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                MSHFlexGrid1.Col = 4
                NoOfParty = RsParty.RecordCount
                If NoOfParty > 0 Then
                    If IsDBNull(RsParty.Fields("pname").Value) = False Then
                        MSHFlexGrid1.Text = RsParty.Fields("pname").Value
                    Else
                        MSHFlexGrid1.Text = ""
                    End If
                End If
                ' Both lookup recordsets are opened again on each pass, so they are closed inside
                ' the loop before the next record.
                If RsParty Is Nothing = False Then
                    RsParty.Close()
                End If
                If Rsview Is Nothing = False Then
                    Rsview.Close()
                End If
                pp = pp + 1
                pms.mytemp.MoveNext()
            Loop
            If pms.mytemp Is Nothing = False Then
                pms.mytemp.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Letters a to z are replaced by their upper-case form before the box receives them, so typed
    ''' names are stored in capitals.
    ''' </summary>
    Private Sub Text44_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text44.KeyPress
        'On Error Resume Next
        Dim ProdCode As Integer
        Dim Mstr As String = String.Empty
        Dim StrProd As String = String.Empty
        Dim pcode As Integer
        Dim Rsprd As Access.Dao.Recordset
        Dim NoOfProds As Integer
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar.ToString.ToUpper))
        ' Enter takes the same three-way branch as a double-click: barcode routine, product
        ' browser for a blank box, or KeyF.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return Then
            If GetParameterDataTable("BARCODEACTIVE", False, 0) = 5 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = -5 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = 6 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = 7 Or GetParameterDataTable("BARCODEACTIVE", False, 0) = -7 Then
                asWorkForBarCodeCREDIT_BATCH_PRODUCT_AND_PRODUCT_BATCH()
            ElseIf Text44.Text = "" Then
                Dim SelResult As Integer
                SelResult = asBrowsProduct(CStr("CREDITNOTE"), P_ProdForm, Text44, Text45, Text13, Nothing, P_PrdCount, 1, True, "", "CREDIT", "", 0, JK_ProdForm, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        NoOfProds = 0
        Mstr = Text44.Text.Trim
        If Mstr = "" Then
        Else
            ProdCode = Val(Text45.Text)
            StrProd = "select * from product where pno1=" & ProdCode & " "
            Rsprd = pms.Db.OpenRecordset(StrProd, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            NoOfProds = Rsprd.RecordCount
            If NoOfProds > 0 Then
            Else
            End If
            If NoOfProds > 0 Then
            End If
            If Not Rsprd Is Nothing Then
                Rsprd.Close()
            End If
        End If
        ProdCode = 0
        Mstr = Nothing
        StrProd = Nothing
        NoOfProds = 0
        pcode = 0
    End Sub
    ''' <summary>
    ''' A blank Text44 passes. Otherwise the code in AccessibleDescription is sought in Mytable8 on
    ''' index product1, and a match copies that code to Text45.
    ''' </summary>
    Private Sub Text44_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text44.Validating
        'On Error Resume Next
        Dim ptycode As String = String.Empty
        Dim ptycode1 As String = String.Empty
        Dim tgrtype As Integer
        Dim cancel As Boolean = eventArgs.Cancel
        Dim MasterItemNameShowInsted As String = String.Empty
        MasterItemNameShowInsted = ProductShowPno1PNameFindTxt(Text44, False)
        ptycode1 = Text44.Text.Trim
        If ptycode1 = "" Then
        Else
            ' Val turns an empty or non-numeric description into 0, so "" seeks "0" and "125"
            ' seeks "125".
            ptycode = Val(Text44.AccessibleDescription).ToString
            Mytable8.Index = "product1"
            Mytable8.Seek("=", ptycode)
            If Mytable8.NoMatch Then
                ' With Option Strict Off, a parameter of 0 equals False, so only a non-barcode
                ' setup shows "Invalid Entry" and keeps focus here.
                If GetParameterDataTable("barcodeactive", False, 0) = False Then
                    MsgBox("Invalid Entry")
                    cancel = True
                    eventArgs.Cancel = cancel
                Else
                    If Not IsDBNull(GetParameterDataTable("BARCODEACTIVE", False, 0)) Then
                        tgrtype = CInt(GetParameterDataTable("BARCODEACTIVE", False, 0))
                    Else
                        tgrtype = 0
                    End If
                    ' In barcode modes an unmatched entry is kept only if the barcode routine
                    ' returns True. Any other non-zero mode copies the code to Text45 without a
                    ' match.
                    If tgrtype = 5 Or tgrtype = -5 Or tgrtype = 6 Or tgrtype = 7 Or tgrtype = -7 Then
                        If Not asWorkForBarCodeCREDIT_BATCH_PRODUCT_AND_PRODUCT_BATCH() Then
                            cancel = True
                            eventArgs.Cancel = cancel
                        End If
                    Else
                        Text45.Text = ptycode
                    End If
                End If
            Else
                Text45.Text = ptycode
            End If
        End If
        ' Cancel was already set in each failing branch; this line writes the same final value
        ' once more.
        eventArgs.Cancel = cancel
        ptycode = Nothing
        ptycode1 = Nothing
        tgrtype = Nothing
        MasterItemNameShowInsted = Nothing
    End Sub
    Private Sub Text46_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text46.GotFocus
        'On Error Resume Next
        Text46.SelectAll()
    End Sub
    Private Sub Text46_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text46.KeyPress
        'On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text46_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text46.Validating
        'On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        ' A blank box passes, but non-blank text that is not numeric cancels validation without a
        ' message, so "12a" keeps focus in the box. Text47, Text48 and Text5 use the same rule.
        If Not IsNumeric(Text46.Text) Then
            If Text46.Text.Trim.Length > 0 Then
                cancel = True
            End If
        End If
        eventArgs.Cancel = cancel
    End Sub
    Private Sub Text47_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text47.GotFocus
        'On Error Resume Next
        Text47.SelectAll()
    End Sub
    Private Sub Text47_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text47.KeyPress
        'On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text47_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text47.Validating
        'On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        If Not IsNumeric(Text47.Text) Then
            If Text47.Text.Trim.Length > 0 Then
                cancel = True
            End If
        End If
        eventArgs.Cancel = cancel
    End Sub
    Private Sub Text48_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text48.GotFocus
        'On Error Resume Next
        Dim TxtLen As Integer
        TxtLen = Text48.Text.Length
        ' Selects the whole text on entry; an empty box has nothing to select.
        If TxtLen > 0 Then
            Text48.SelectionStart = 0
            Text48.SelectionLength = TxtLen
        End If
        TxtLen = 0
    End Sub
    Private Sub Text48_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text48.Validating
        'On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        If Not IsNumeric(Text48.Text) Then
            If Text48.Text.Trim.Length > 0 Then
                cancel = True
            End If
        End If
        eventArgs.Cancel = cancel
    End Sub
    Private Sub Text49_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text49.KeyDown
        'On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If ListGrid3.Rows > 1 Then
                ListGrid3.BringToFront()
                ListGrid3.Focus()
                ListGrid3.Row = 1
                ListGrid3.Col = 0
            Else
                If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text43.Focus()
            End If
        End If
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text49_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text49.KeyPress
        'On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' The typed date is first expanded by Sk_MaskDateConversion and then checked against the
    ''' financial year bounds held in Mytable1000.
    ''' </summary>
    Private Sub Text49_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text49.Validating
        'On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        Dim ErrorBack As Integer
        Dim ErrBackDate As Boolean
        Dim mymsg As String
        Dim myval1 As Date
        mymsg = String.Empty
        Dim myS As System.Windows.Forms.MaskedTextBox
        myS = Text49
        '*********************** Date Short Cut ************************
        myS.Text = Sk_MaskDateConversion(Text49.Text)
        '***************************************************************
        mymsg = Format(Text6.Text, "")
        ' Format with an empty pattern returns Text6's text as it is, and that text is passed to
        ' SK_DateHolidayType.
        SK_DateHolidayType(mymsg)
        ' Text that is not a date cancels validation only when IsMaskDateBlank reports the mask is
        ' not blank, so an empty mask passes.
        If IsDate(Text49.Text) = False Then
            ErrBackDate = IsMaskDateBlank(Text49)
            If ErrBackDate = False Then
                cancel = True
                Text49.Focus()
            End If
        End If
        ' The date may fall from one year before yearfrom to one year after yearto. For a
        ' financial year that ends on some day, a date up to the same day a year later is still
        ' accepted.
        myval1 = #12:00:00 AM#
        ' Removing the slashes tells an empty mask apart from one holding a date, so the range
        ' checks are skipped for a blank date.
        If Text49.Text.Replace("/", "").Trim <> "" Then
            myval1 = Convert.ToDateTime(Mytable1000.Fields("yearto").Value).AddYears(1)
            If CDate(Text49.Text) > myval1 Then
                MsgBox("               PLEASE !!!" & Chr(13) & "Date In Range Of Financial Year.")
                cancel = True
                Text49.Focus()
            End If
        End If
        If Text49.Text.Replace("/", "").Trim <> "" Then
            myval1 = Convert.ToDateTime(Mytable1000.Fields("yearfrom").Value).AddYears(-1)
            If CDate(Text49.Text) < myval1 Then
                MsgBox("Can Be Made One Year Behind The FinanCial Only Claim Date")
                cancel = True
                Text49.Focus()
            End If
        End If
        eventArgs.Cancel = cancel
        ErrorBack = 0
        ErrBackDate = False
        mymsg = Nothing
    End Sub
    Private Sub Text5_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.GotFocus
        'On Error Resume Next
        Text5.SelectAll()
        ' Lime marks the focused box; Text5_LostFocus restores white.
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        'On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape from Text5 follows the same rule as in Text44: Command2 when ListGrid3 has
            ' data rows, otherwise Command3.
            If ListGrid3.Rows > 1 Then
                Command2.Focus()
            Else
                Command3.Focus()
            End If
        End If
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        'On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text5_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.LostFocus
        'On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        'On Error Resume Next
        Dim cancel As Boolean = eventArgs.Cancel
        If Not IsNumeric(Text5.Text) Then
            If Text5.Text.Trim.Length > 0 Then
                cancel = True
            End If
        End If
        eventArgs.Cancel = cancel
    End Sub
    Private Sub Text50_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text50.TextChanged
        'On Error Resume Next
        If Text50.Text.Trim = "" Then
            ' Command9 stays in the tab order only while Text50 is blank.
            Command9.TabStop = True
        Else
            Command9.TabStop = False
        End If
        If Text50.Text.Trim = "" Then Text51.Text = "0"
        ' Unless BatchWiseTaxPlan is set, each edit recalculates the rate from Text50, Text10, the
        ' product code in Text45, Text13, Text41 and Val of Text21.
        If Not BatchWiseTaxPlan = True Then Call SaleRateInclusiveRateSale(Text50.Text, Text10, Val(Text45.Text), Text13, Text41, Val(Text21.Text), Nothing, "", 0)
    End Sub
End Class
