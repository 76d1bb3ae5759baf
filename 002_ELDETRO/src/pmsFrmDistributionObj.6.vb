' Lets the user pick a delivery party, loads per-caller captions for the distribution fields, and
' handles tooltips, focus colours and Enter-as-Tab for this form's boxes.
' asLoadPartyListForSaleDoc reads a column layout from parameter2 and builds a party query. It
' hands that query to Sk_ModSelection.Sk_MultiColSelectionWindow, splits the chosen text into name
' and code, then calls asDeliveryPartyDetail. The Shown handler splits a "|PMS|"-delimited
' parameter2 value into captions for _txtLabel_0 to _txtLabel_15 and the two lblDsrting boxes,
' which the hover tooltips later quote. DM_SetcursorForOtherDetailEdit overlays an edit box on the
' current flex-grid cell and writes its text back.
Option Strict Off
Option Explicit On

Partial Friend Class pmsFrmDistributionObj
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Captions for txtDstring1/txtDstring2 live in these lblDsrting text boxes; the Shown handler
    ''' fills them from pieces 16 and 17 of the parameter value, and the MouseHover handlers read
    ''' them back.
    ''' </summary>
    Public WithEvents lblDsrting2 As System.Windows.Forms.TextBox
    Public WithEvents txtDstring2 As System.Windows.Forms.TextBox
    Public WithEvents lblDsrting1 As System.Windows.Forms.TextBox
    Public WithEvents txtDstring1 As System.Windows.Forms.TextBox

	''' <summary>
	''' Builds the party list for the selection window. Account type 1 is used for callers SALE,
	''' Label1 and TOUT, and 2 for every other caller. The grid layout comes from the parameter2 row
	''' named PartyColumnSetting, split on "|PMS|". Piece 0 is the select list, 1 the captions, 2
	''' the widths, 3 a district-number list, 4 the order-by, 5 a font spec and 6 the default fill
	''' column. Without that row, or when piece 1 is "P.CODE", built-in defaults are used.
	''' </summary>
	Private Sub asLoadPartyListForSaleDoc()
        ' With Resume Next, a short settings string, such as one lacking piece 6, does not abort
        ' the method; the failing statement is skipped and the defaults already assigned stay in
        ' place.
        On Error Resume Next
        Dim mm As Integer
        Dim mOutPut As String
        Dim mPCdeselect As String = String.Empty
        Dim pmsDeliveryParty_ID As Double
        Dim mRs As ADODB.Recordset
        Dim mQry As String
        Dim mQry1 As String
        Dim mParty As String
        Dim mColname As String
        Dim mcols As String
        Dim mACCTYPE As String
        Dim mPartyAlldist As String
        Dim mTable1 As String
        Dim mTemp As String
        Dim mPartycol, mpcolary() As String
        Dim mFillDefParty As String
        Dim mEx As String
        mParty = "" : mPartyAlldist = "" : Dim mpjoin As String = ""
        mOutPut = ""
        If lblCallerForm.Text = "SALE" Or lblCallerForm.Text = "Label1" Or lblCallerForm.Text = "TOUT" Then
            mACCTYPE = "1"
        Else
            mACCTYPE = "2"
        End If
        ' With GST active the State column comes from StateMaster.statename through the join;
        ' otherwise it comes from the party's own state field.
        If pmsGSTActive Then
            mpjoin = " statemaster.statename AS State "
        Else
            mpjoin = " party.[state] AS State "
        End If

        ' This fixed query always selects the full column set in name order, whatever the saved
        ' layout holds. It is passed to the selection window together with the layout-driven query
        ' in mOutPut.
        mQry1 = "SELECT Party.pcode AS Pcode, Party.pname AS Party, Party.city AS City, Party.dlno AS dlno, Party.address1 AS Ad1, Party.address2 AS Ad2, " &
                " District.districtname AS Dist, " & mpjoin & ", Party.pincode AS Pin, Party.bstno AS Bstno, " &
                " Party.cstno AS Cstno, Party.prefby AS prefby, Party.phone1 AS Ph1, Party.phone2 AS Ph2, Party.phone3 AS Ph3, " &
                " Party.faxno AS fax, Party.email AS Email, groupaccount.groupname AS Acc, Party.contactperson AS Cperson, StateMaster.StateCode " &
                " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " &
                " LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode " &
                "WHERE (((Party.accounttype)=" & mACCTYPE & ") AND ((Party.status)='Continue')) ORDER BY Party.pname"
        mColname = "" : mcols = ""
        mTemp = "select fieldvalue3 from parameter2 where fieldname1='PartyColumnSetting'"
        mPartycol = "" : mpcolary = Nothing
        mEx = ""
        mRs = New ADODB.Recordset
        ' A static cursor is opened so that RecordCount gives a real row count for the test below.
        mRs.Open(mTemp, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        If mRs.RecordCount > 0 Then
            mPartycol = mRs.Fields("FieldValue3").Value
            ' Example: "Party.pcode AS
            ' Pcode|PMS|P.CODE,NAME|PMS|1000,3000|PMS|3,7|PMS|party.pname, party.city" gives
            ' captions "P.CODE,NAME", widths "1000,3000", districts "3,7" and order "party.pname,
            ' party.city".
            mpcolary = Split(mPartycol, "|PMS|")
            mcols = mpcolary(1)
            ' A saved caption list equal to "P.CODE" alone is treated as no saved layout, and
            ' control jumps to the default branch.
            If mcols = "P.CODE" Then GoTo nodata
            mColname = mpcolary(2)
            mTable1 = mpcolary(3)
            mParty = mpcolary(4)
            If UBound(mpcolary) > 4 Then
                mPartyAlldist = mpcolary(5)
            Else
                mPartyAlldist = "MS Sans Serif;10;0;0;0;1"
            End If
            ' Only the first order-by column is kept: "party.pname, party.city" becomes
            ' "party.pname". An empty result falls back to ordering by party name.
            mEx = InStr(mParty, ",")
            If mEx > 0 Then mParty = Strings.Left(mParty, mEx - 1)
            If mParty = "" Then mParty = " party.pname"
            mQry = "SELECT Party.pcode AS Pcode, Party.pname AS Party, Party.city AS City, Party.dlno AS dlno, Party.address1 AS Ad1, Party.address2 AS Ad2, " &
                    " District.districtname AS Dist, " & mpjoin & ", Party.pincode AS Pin, Party.bstno AS Bstno, " &
                    " Party.cstno AS Cstno, Party.prefby AS prefby, Party.phone1 AS Ph1, Party.phone2 AS Ph2, Party.phone3 AS Ph3, " &
                    " Party.faxno AS fax, Party.email AS Email, groupaccount.groupname AS Acc, Party.contactperson AS Cperson, StateMaster.StateCode " &
                    " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno) " &
                    " LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode " &
                    "WHERE (((Party.accounttype)=" & mACCTYPE & ") AND ((Party.status)='Continue')) ORDER BY Party.pname"
            ' Replace uses a case-sensitive compare here, so only an upper-case "PARTY.[STATE]" in
            ' the saved select list is swapped for the StateMaster expression.
            If pmsGSTActive Then
                mpcolary(0) = Replace(mpcolary(0), "PARTY.[STATE]", mpjoin)
            End If
            ' An empty district piece means no district filter. Otherwise the piece goes straight
            ' into an IN list, so "3,7" adds "And District.Districtno in (3,7)". It must therefore
            ' be a valid comma-separated list of numbers.
            If mTable1 = "" Then
                mOutPut = "Select " + mpcolary(0) + " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno)  LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode where accounttype = " & mACCTYPE & " and status ='Continue'  " & IIf(mPCdeselect <> "", "and party.pcode in (" & mPCdeselect & ")", "") & " Order By " + mParty
            Else
                mOutPut = "Select " + mpcolary(0) + " FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno)  LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode where accounttype = " & mACCTYPE & " and status ='Continue'  " & IIf(mPCdeselect <> "", "and party.pcode in (" & mPCdeselect & ")", "") & "  And District.Districtno in (" & mTable1 & ") Order By " + mParty
            End If
            mFillDefParty = "1"
            ' Piece 6 overrides the default fill column only when it is a positive number; a
            ' missing, zero or non-numeric piece leaves it at 1.
            If Val(mpcolary(6)) > 0 Then mFillDefParty = Val(mpcolary(6))

        Else
' The default layout has 19 captions, 19 widths in twips and 19 flags of 1. The tax-number caption
' switches between GSTIN and TIN-VAT with the GST setting. In this branch mTable1 carries
' per-column flags rather than district numbers.
nodata:
            mFillDefParty = "1"
            mcols = "P.CODE,PARTY NAME,CITY,DL NO,ADDRESS1,ADDRESS2,DISTRICT,STATE,PINCODE," & IIf(pmsGSTActive, "GSTIN", "TIN-VAT") & ",CST NO,REF BY,PHONE1,PHONE2,PHONE3,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
            mColname = "1000,3000,1500,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,2000,3000"
            mTable1 = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
            mParty = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 , District.Districtname As Dist," & mpjoin & " ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby,  Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc ,  Party.contactperson As Cperson  FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno)  LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode where accounttype = " & mACCTYPE & " and status ='Continue' Order By Party.Pname"
            mOutPut = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist, Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ," & mpjoin & " , Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1, Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc ,  Party.contactperson As Cperson  FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno)  LEFT JOIN District ON Party.partydistrict = District.districtno) LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode where accounttype = " & mACCTYPE & " and status ='Continue' " & IIf(mPCdeselect <> "", "and party.pcode in (" & mPCdeselect & ")", "") & " Order By Party.Pname"
            mPartyAlldist = "MS Sans Serif;10;0;0;0;1"
        End If
        ' The settings recordset is closed before the modal selection window opens, so the
        ' connection is not holding it while the user chooses.
        mRs.Close()
        Dim Party_temp As String

        ' The selection window gets txtDeliveryParty and txtDeliveryAddress as targets, along with
        ' the captions, widths, third list, default fill column, font spec and both queries built
        ' above.
        Party_temp = Sk_ModSelection.Sk_MultiColSelectionWindow(txtDeliveryParty, mOutPut, pms.G_Con, txtDeliveryAddress, mcols, mColname, mTable1, Val(mFillDefParty), 0, Nothing, "PARTY SELECTION WINDOW", 1, 0, mQry1, 1, Nothing, "", "", 0, "", 0, 0, False, mPartyAlldist, "")
        mEx = pms.PartyShowPcodePNameFindWCity(txtDeliveryParty, 0)
        ' RCutting's result is taken as the party code. Val turns it into the numeric ID, giving 0
        ' when the text holds no leading number.
        Party_temp = RCutting(txtDeliveryParty)
        pmsDeliveryParty_ID = Val(Party_temp)
        ' The code is removed from the end of the shown text by its digit count. For example, "ABC
        ' TRADERS 125" with ID 125 loses three characters and is trimmed to "ABC TRADERS". The
        ' bare code then goes into txtDeliveryPartyCode.
        txtDeliveryParty.Text = Trim(Mid(txtDeliveryParty.Text, 1, Len(txtDeliveryParty.Text) - Len(Trim(pmsDeliveryParty_ID))))
        txtDeliveryPartyCode.Text = Trim(CStr(pmsDeliveryParty_ID))

        ' asDeliveryPartyDetail runs only after txtDeliveryPartyCode holds the new code.
        asDeliveryPartyDetail()
ErrPart:
        mm = 0
    End Sub
    ''' <summary>
    ''' Places P_Nbox over the grid's current cell as an in-place editor. If P_Container is visible,
    ''' the box's current text is first written into that cell, which commits the previous edit.
    ''' Then the cell's text is loaded into the box. A grid with one row or fewer is left untouched.
    ''' Both controls turn lime while editing, and nothing is returned.
    ''' </summary>
    Public Function DM_SetcursorForOtherDetailEdit(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Container As System.Windows.Forms.PictureBox)
        On Error Resume Next
        Dim mTempCol As Integer, mTempRow As Integer

        If P_Tgt.Rows <= 1 Then Exit Function

            ' A MaxLength of 0 removes any length limit left on the shared edit box from earlier
            ' use.
            P_Nbox.MaxLength = 0

            P_Nbox.BackColor = System.Drawing.Color.Lime
            P_Container.BackColor = System.Drawing.Color.Lime

        mTempCol = P_Tgt.Col
        mTempRow = P_Tgt.Row

            If P_Container.Visible = True Then
                P_Tgt.set_TextMatrix(mTempRow, mTempCol, P_Nbox.Text)
            End If

        ' The saved row and column are set again so that the Cell* geometry below refers to the
        ' same cell whose text was just read.
        P_Tgt.Row = mTempRow
        P_Tgt.Col = mTempCol

        P_Nbox.Text = P_Tgt.get_TextMatrix(mTempRow, mTempCol)

        P_Nbox.SelectAll()
        P_Nbox.Width = Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(P_Tgt.CellWidth)
        ' Grid geometry is in twips and control bounds are in pixels. The top is the cell's bottom
        ' edge less 35 twips and the left is shifted 10 twips. For example, CellTop 300 and
        ' CellHeight 255 give 520 twips before conversion.
        P_Nbox.Top = Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.CellHeight - 35)
        P_Nbox.Left = Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(P_Tgt.CellLeft + 10)
        P_Nbox.Height = Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsY(P_Tgt.CellHeight)
        ' Each bound is converted to twips and back again and applied in one SetBounds call, so
        ' all four values pass through the same rounding.
        P_Nbox.SetBounds(Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsX(P_Nbox.Left)), Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsY(Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsY(P_Nbox.Top)), Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsX(Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsX(P_Nbox.Width)), Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsToPixelsY(Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsY(P_Nbox.Height)))


            P_Nbox.Visible = True


        P_Nbox.Focus()

End Function
    Private Sub btnAccept_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccept.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Accept To Invoice."
        ShowToolTip(btnAccept.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    ''' <summary>
    ''' Each MouseHover tooltip quotes the caption box at a fixed index. Text26 uses 1, ChallanNo 2,
    ''' OrderNo 3, CaseIntact 4, PrivateMark 5, Loose 10, Text29 11, Text25 12, Bank 13, OrderBy 14
    ''' and RDPermit 15. Only this handler checks the control-array count first; the others depend
    ''' on Resume Next if the index is missing.
    ''' </summary>
    Private Sub Text25_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text25.MouseHover
        On Error Resume Next
        If txtLabel.Count() > 12 Then
            Dim X As String
            X = "Enter " & txtLabel(12).Text & " "
            ShowToolTip(Text25.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        End If
ErrPart:
    End Sub
    Private Sub Text26_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text26.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(1).Text & " "
        ShowToolTip(Text26.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub Text29_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text29.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(11).Text & " "
        ShowToolTip(Text29.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtAddressOfSupply_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAddressOfSupply.MouseHover
        On Error Resume Next
        ShowToolTip(txtAddressOfSupply.Handle.ToInt32, "Enter Address Of Supply.", "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtBank_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBank.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(13).Text & " "
        ShowToolTip(txtBank.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtCaseIntact_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCaseIntact.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(4).Text & " "
        ShowToolTip(txtCaseIntact.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtChallanNo_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChallanNo.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(2).Text & " "
        ShowToolTip(txtChallanNo.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtDeliveryAddress_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeliveryAddress.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Delivery Address (In Case, If Place Of Supply Is Not Delivery Place)"
        ShowToolTip(txtDeliveryAddress.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtDeliveryState_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeliveryState.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Delivery State Name (In Case, If Place Of Supply Is Not Delivery Place)"
        ShowToolTip(txtDeliveryState.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtLoose_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoose.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(10).Text & " "
        ShowToolTip(txtLoose.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtOrderBy_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOrderBy.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(14).Text & " "
        ShowToolTip(txtOrderBy.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtOrderNo_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOrderNo.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(3).Text & " "
        ShowToolTip(txtOrderNo.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtPlaceOfDeliveryDiff_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlaceOfDeliveryDiff.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Delivery Place (In Case, If Place Of Supply Is Not Delivery Place)"
        ShowToolTip(txtPlaceOfDeliveryDiff.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    ''' <summary>
    ''' Indexes 16 and here 19 lie beyond the 0–15 captions that the Shown handler loads, so these
    ''' tooltips show whatever those caption boxes already hold.
    ''' </summary>
    Private Sub txtPlaceOfSupply_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlaceOfSupply.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(16).Text & "."
        ShowToolTip(txtPlaceOfSupply.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtPrivateMark_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrivateMark.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(5).Text & " "
        ShowToolTip(txtPrivateMark.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtRDPermit_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRDPermit.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(15).Text & " "
        ShowToolTip(txtRDPermit.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    Private Sub txtSupplyState_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSupplyState.MouseHover
        On Error Resume Next
        Dim X As String
        X = "Enter " & txtLabel(19).Text & "."
        ShowToolTip(txtSupplyState.Handle.ToInt32, X, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
ErrPart:
    End Sub
    ''' <summary>
    ''' The supply-state box turns lime with its text selected while focused, and LostFocus restores
    ''' its normal background.
    ''' </summary>
    Private Sub txtSupplyState_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSupplyState.GotFocus
        On Error Resume Next
        txtSupplyState.BackColor = System.Drawing.Color.Lime
        txtSupplyState.SelectAll()
ErrPart:
    End Sub
    Private Sub txtSupplyState_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSupplyState.LostFocus
        On Error Resume Next
        txtSupplyState.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
ErrPart:
    End Sub
    ''' <summary>
    ''' Pressing Enter in any of the sixteen caption boxes sends a Tab, so Enter moves to the next
    ''' control in tab order.
    ''' </summary>
    Private Sub _txtLabel_0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _txtLabel_15.KeyDown, _txtLabel_14.KeyDown, _txtLabel_13.KeyDown, _txtLabel_12.KeyDown, _txtLabel_11.KeyDown, _txtLabel_0.KeyDown, _
        _txtLabel_10.KeyDown, _txtLabel_9.KeyDown, _txtLabel_7.KeyDown, _txtLabel_8.KeyDown, _txtLabel_6.KeyDown, _txtLabel_5.KeyDown, _txtLabel_4.KeyDown, _txtLabel_3.KeyDown, _txtLabel_2.KeyDown, _txtLabel_1.KeyDown
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.Return Then System.Windows.Forms.SendKeys.Send("{TAB}")
ErrPart:
    End Sub
    Private Sub _txtLabel_0_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _txtLabel_15.GotFocus, _txtLabel_14.GotFocus, _txtLabel_13.GotFocus, _txtLabel_12.GotFocus, _txtLabel_11.GotFocus, _txtLabel_0.GotFocus, _
        _txtLabel_10.GotFocus, _txtLabel_9.GotFocus, _txtLabel_7.GotFocus, _txtLabel_8.GotFocus, _txtLabel_6.GotFocus, _txtLabel_5.GotFocus, _txtLabel_4.GotFocus, _txtLabel_3.GotFocus, _txtLabel_2.GotFocus, _txtLabel_1.GotFocus
        On Error Resume Next
        ' The call on sender is late-bound, which compiles only because Option Strict is Off; it
        ' selects the whole caption on entry.
        sender.SELECTALL()
ErrPart:
    End Sub

    Private Sub txtAddressOfSupply_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddressOfSupply.TextChanged
        ' While Check1 is ticked, the delivery address follows the address of supply, trimmed, on
        ' every keystroke; unticking it stops the copying but keeps the last copied text.
        If Check1.Checked = True Then
            txtDeliveryAddress.Text = txtAddressOfSupply.Text.Trim
        End If
    End Sub

    Private Sub Text29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text29.TextChanged
        ' Text made only of spaces is cleared to an empty string; this raises TextChanged once
        ' more, and that second pass changes nothing.
        If Text29.Text.Trim = "" Then
            Text29.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Loads caption overrides from the parameter2 row named after the caller plus
    ''' "_DISTCTRLOBJECT", for example "SALE_DISTCTRLOBJECT". Only a non-empty value is used, cut to
    ''' its first 2000 characters. It is then split on "|PMS|" into captions for _txtLabel_0 to
    ''' _txtLabel_15, found by name in Frame2. A blank piece falls back to that box's Tag.
    ''' </summary>
    Private Sub pmsFrmDistributionObj_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        On Error Resume Next
        InitializePinDistanceBrowserButton()
        Dim pmsctrlobj As Integer
        Dim mTemp As String
        Dim M_ParaTemp As String
        M_ParaTemp = lblCallerForm.Text & "_DISTCTRLOBJECT"
        Dim pmsDistributionControlObject() As String
        Dim M_ControlObjectCaption As String
        Dim M_ControlObjectwithoutDorepeating As String
        Dim Drcount As DataRow()
        ' GetParameter2DataTable is given a filter on fieldname1 and a non-empty fieldvalue3; only
        ' the first matching row is read.
        Drcount = GetParameter2DataTable("fieldname1='" & M_ParaTemp & "' and fieldvalue3 <>''", False, 0, False)
        If Drcount.Length > 0 Then
            ' Values shorter than 2000 characters are kept whole, and anything longer is cut at
            ' 2000 before splitting, so pieces past the cut are lost.
            If Drcount(0)("fieldvalue3").ToString.Length < 2000 Then
                M_ControlObjectwithoutDorepeating = Drcount(0)("fieldvalue3").ToString.Substring(0, Drcount(0)("fieldvalue3").ToString.Length)
            Else
                M_ControlObjectwithoutDorepeating = Drcount(0)("fieldvalue3").ToString.Substring(0, 2000)
            End If
            If Drcount.Length > 0 Then
                pmsDistributionControlObject = Split(M_ControlObjectwithoutDorepeating, "|PMS|")
                For pmsctrlobj = 0 To 15
                    If LTrim(RTrim(pmsDistributionControlObject(pmsctrlobj))) <> "" Then
                        M_ControlObjectCaption = pmsDistributionControlObject(pmsctrlobj)
                    Else
                        M_ControlObjectCaption = txtLabel(pmsctrlobj).Tag
                    End If
                    Dim TextBox As New System.Windows.Forms.TextBox
                    TextBox = Frame2.Controls("_txtLabel_" & pmsctrlobj.ToString)
                    TextBox.Text = M_ControlObjectCaption
                    TextBox.SelectionStart = 0
                Next

                ' Pieces 16 and 17, when present, become the captions that the txtDstring1 and
                ' txtDstring2 tooltips quote.
                If pmsDistributionControlObject.Length > 16 Then
                    lblDsrting1.Text = CStr(pmsDistributionControlObject(16))
                    lblDsrting2.Text = CStr(pmsDistributionControlObject(17))
                End If
            End If
        End If
        ' Focus and Frame1 are set only when fcs is 0. Without GST, Frame1 is hidden. With GST,
        ' focus index "1" sends focus to Place of Supply, or to Check1 if that box is disabled;
        ' any other index focuses txtRMDate.
        If fcs = 0 Then

            If pmsGSTActive = False Then
                Frame1.Visible = False
            Else

                If lblFocusObjIndex.Text = "1" Then
                    If txtPlaceOfSupply.Enabled = True Then
                        txtPlaceOfSupply.Focus()
                    Else
                        Check1.Focus()
                    End If
                Else
                    txtRMDate.Focus()
                End If
            End If
        End If
ErrPart:
    End Sub

    ''' <summary>
    ''' The two extra boxes show lime with their text selected while focused and go back to white on
    ''' Leave.
    ''' </summary>
    Private Sub txtDstring1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDstring1.Enter
        txtDstring1.SelectAll()
        txtDstring1.BackColor = Color.Lime
    End Sub

    Private Sub txtDstring1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDstring1.Leave
        txtDstring1.BackColor = Color.White
    End Sub

    Private Sub txtDstring1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDstring1.MouseHover
        On Error Resume Next

        Dim X As String
        X = "Enter " & lblDsrting1.Text & " "
        ' These two boxes use the form's ToolTip1 component rather than ShowToolTip, and the
        ' tooltip text is rebuilt on each hover so a changed caption is picked up.
        ToolTip1.SetToolTip(txtDstring1, X)
ErrPart:
    End Sub

    Private Sub txtDstring2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDstring2.MouseHover
        On Error Resume Next

        Dim X As String
        X = "Enter " & lblDsrting2.Text & " "
        ToolTip1.SetToolTip(txtDstring2, X)
ErrPart:
    End Sub

    Private Sub txtDstring2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDstring2.Enter
        txtDstring2.SelectAll()
        txtDstring2.BackColor = Color.Lime
    End Sub

    Private Sub txtDstring2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDstring2.Leave
        txtDstring2.BackColor = Color.White
    End Sub

    Private Sub txtDstring1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDstring1.KeyPress
        On Error Resume Next
        ' Enter (code 13) is first passed to DateFormatDll.Module1.KeyF. Every key then goes
        ' through KeyValidateSpecialChar, and the code it returns replaces the typed character.
        If Asc(e.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(e)
        e.KeyChar = ChrW(KeyValidateSpecialChar(Asc(e.KeyChar)))
ErrPart:
    End Sub
End Class
