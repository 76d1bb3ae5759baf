' Picks the editor to offer for the parameter row that is current in Rk_FlexGrid1, keyed on the
' parameter name in column 0 of that row. The name is trimmed and upper-cased, then checked
' against a long fixed chain of names. Each match passes Rk_SetComboBoxLocation a comma-separated
' list of numeric codes as a string, and some matches also or instead call Rk_ShowTextlocation or
' rKShowTxtLocation with a number. Any name not in the chain falls through to
' Rk_ShowTextlocation(2). The outcome depends only on which grid row is current when the routine
' is called.
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters and returns nothing. Its input is Rk_FlexGrid1's current row, and its
    ''' whole effect is the call or calls chosen for that row's name. Nothing is called when the
    ''' grid has one row or fewer.
    ''' </summary>
    Public Sub Rk_ComboAddItem()
        ' Resume Next skips any failing statement silently. If reading the cell fails, LtxtStr
        ' keeps its empty start value, no name matches, and the Else branch still calls
        ' Rk_ShowTextlocation(2). An error raised inside a called routine also resumes here at the
        ' next statement instead of stopping the method.
        On Error Resume Next
        Dim I As Int32, J As Int32
        ' Holds the normalised parameter name. Its empty start value is what the comparisons see
        ' if the cell read below fails.
        Dim LtxtStr As String = String.Empty
        ' At least two rows are required. With Rows at 0 or 1, the whole chain is skipped and no
        ' editor call is made.
        If Rk_FlexGrid1.Rows > 1 Then
            ' Only the current row is examined, and column 0 of that row supplies the key.
            I = Rk_FlexGrid1.Row
            ' Trim and ToUpper make the match ignore surrounding spaces and letter case. For
            ' example, a cell reading " dlNoChecking " becomes "DLNOCHECKING" and selects the
            ' "0,1,2" list.
            LtxtStr = Rk_FlexGrid1.TextMatrix(I, 0).Trim.ToUpper
            ' Branches are tested from top to bottom and the first equal name wins. The order of
            ' this chain therefore decides the outcome for any name that appears in it more than
            ' once.
            If LtxtStr = "NETRATE" Then
                ' NETRATE, PURCHASERATE, SCHEME, EXPTOPRINT and MFG all pass "-1,0". Apart from
                ' CHECKCREDITQTY's "-1,2", these are the only lists that start with a negative
                ' code.
                Rk_SetComboBoxLocation("-1,0")
            ElseIf LtxtStr = "PURCHASERATE" Then
                Rk_SetComboBoxLocation("-1,0")
            ElseIf LtxtStr = "SCHEME" Then
                Rk_SetComboBoxLocation("-1,0")
            ElseIf LtxtStr = "EXPTOPRINT" Then
                Rk_SetComboBoxLocation("-1,0")
            ElseIf LtxtStr = "MFG" Then
                Rk_SetComboBoxLocation("-1,0")
            ElseIf LtxtStr = "OPENINGSCHEMECHECK" Then
                ' OPENINGSCHEMECHECK is the only name whose list holds a single code, "1", with no
                ' comma.
                Rk_SetComboBoxLocation("1")
            ElseIf LtxtStr = "NOFREEIFSCHEMEDELETE" Then
                ' Most names from here on pass the two-code list "0,1". Longer lists appear only
                ' where a branch spells them out.
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "DLNOCHECKING" Then
                ' DLNOCHECKING, like USEMONTHLYGROSS and the three MRPLOCK names below, offers
                ' three codes, 0 to 2.
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "SHOWREALTIMESTOCK" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SALEMRPSTOP" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "STOPONRATE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "TOUTMRPSTOP" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "TSTOPONRATE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "PACKMRPSTOP" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "QTYDETAILONF2" Then
                Rk_SetComboBoxLocation("1,2,3")
            ElseIf LtxtStr = "TOUTSTOPONDATE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "VATREPORTSTATE" Then
                ' VATREPORTSTATE passes the longest list in the chain: six codes from 1 to 6, with
                ' no 0.
                Rk_SetComboBoxLocation("1,2,3,4,5,6")
            ElseIf LtxtStr = "CHECKAPPCHAR" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "STOPONSALEAMOUNT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "STOPONDISCOUNT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "USEMONTHLYGROSS" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "SALEAUTOUPDATERATE" Then
                Rk_SetComboBoxLocation("0,1,2,3")
            ElseIf LtxtStr = "STOPONRSDISINTOUT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWALLORDERINSALE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "BATCHTOPRINTMDISC" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "LESSEXCISEFORDIS" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "USETAXBREAK" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SALESHOWPARTYMESSAGE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "TOUTSHOWPARTYMESSAGE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "PURSHOWPARTYMESSAGE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "TINSHOWPARTYMESSAGE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "CREDITSHOWPARTYMESSAGE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "DEBITSHOWPARTYMESSAGE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "PACKSHOWPARTYMESSAGE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "AUTOVERIFYSTOCK" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "USEMULTIWINDOW" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "UPDATEPACKCONVERSION" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "PRODUCTPNOSTYLE" Then
                ' PRODUCTPNOSTYLE makes two calls in order, the four-code list first and then
                ' rKShowTxtLocation(8). rKShowTxtLocation and Rk_ShowTextlocation are separate
                ' members whose spellings differ beyond letter case, so one cannot stand in for
                ' the other.
                Rk_SetComboBoxLocation("0,1,2,3")
                rKShowTxtLocation(8)
            ElseIf LtxtStr = "SHOWSUPPLIEROPTION" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "QUOTATIONWITHOUTBATCH" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "CHECKCREDITQTY" Then
                ' CHECKCREDITQTY passes "-1,2", which leaves out both 0 and 1.
                Rk_SetComboBoxLocation("-1,2")
            ElseIf LtxtStr = "DEFAULTBATCHSIZE" Then
                ' DEFAULTBATCHSIZE, DEFAULTPRINTSET and PRODUCTCOLUMNSIZE make the same
                ' Rk_ShowTextlocation(2) call as the Else branch. Each of these three names
                ' therefore gets the same handling it would get if it were not listed.
                Rk_ShowTextlocation(2)
            ElseIf LtxtStr = "PARTYNAMELENGTH" Then
                ' PARTYNAMELENGTH pairs the "0,1" list with rKShowTxtLocation(1), called after the
                ' list.
                Rk_SetComboBoxLocation("0,1")
                rKShowTxtLocation(1)
            ElseIf LtxtStr = "DEFAULTPRINTSET" Then
                Rk_ShowTextlocation(2)
            ElseIf LtxtStr = "PRODUCTCOLUMNSIZE" Then
                Rk_ShowTextlocation(2)
            ElseIf LtxtStr = "MARGINEONSALEVALUE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SALEMRPLOCK" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "TOUTMRPLOCK" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "PACKMRPLOCK" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "NOSTOPCURTINTOUTTAXPROD" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "DEFAULTCASHCREDITPUR" Then
                ' DEFAULTCASHCREDITPUR and DEFAULTCASHCREDITTIN offer "1,2" and do not include 0.
                Rk_SetComboBoxLocation("1,2")
            ElseIf LtxtStr = "DEFAULTCASHCREDITTIN" Then
                Rk_SetComboBoxLocation("1,2")
            ElseIf LtxtStr = "SHOWMFGDATEPUR" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "USESERIESINOPENING" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "USEMAIL" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "USEIEMAIL" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "ALLOWAPP" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWPARTYDETAIL" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "BLOCKINVOICEIFNOVATFOUND" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "PRODUCTWTCAPTION" Then
                Rk_SetComboBoxLocation("0,1")
                ' PRODUCTWTCAPTION follows the same two-call pattern as PRODUCTPNOSTYLE, but
                ' passes 10 to rKShowTxtLocation.
                rKShowTxtLocation(10)
            ElseIf LtxtStr = "SHOWCREDITPROD" Then
                ' SHOWCREDITPROD offers five codes, 0 to 4, the second-longest list here.
                Rk_SetComboBoxLocation("0,1,2,3,4")
            ElseIf LtxtStr = "LASTINVGROSS" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "CPANELCHART" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWPENDINGORDER" Then
                Rk_SetComboBoxLocation("0,1,2,3")
            ElseIf LtxtStr = "PRODUCTWTFORMAT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "PRODUCTCSFORMAT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWSTOCKFLDFORECOM" Then
                Rk_SetComboBoxLocation("0,1")
                ' For SHOWSTOCKFLDFORECOM this branch also calls rKShowTxtLocation(16). It is the
                ' first match for that name, so it is the branch that runs.
                rKShowTxtLocation(16)
            ElseIf LtxtStr = "UPDATEEXISTBATCH" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "USEBALANCEQTY" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "CSWISERPLINOUT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWQUOTATIONSERIES" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "DELETEALLSTOCKENTRY" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "LOCKINVNOPUR" Then
                Rk_SetComboBoxLocation("0,1,2,3")
            ElseIf LtxtStr = "AUTOOLDCOLLECTION" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "PURDISFORMAT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "TINDISFORMAT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "DISSTOCK" Then
                ' DISSTOCK's list "0,2" leaves out 1.
                Rk_SetComboBoxLocation("0,2")
            ElseIf LtxtStr = "LESSQTYONBKGEXP" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "ALLOWADMINAPP" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "LOOSEPRODUCT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SALEFORMSTYLE" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "ALLOWDUPBREAKEPROD" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "BATCHANDQTYLOCK" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWSTOCKFLDFORECOM" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "NOMISSINGINVONCLIENT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWCOMPANYWISEPRODUCT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "QUOTSOMEOPTIONHIDE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SALEORDERBATCH" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "ORDTOSALEFREESEP" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "CHECKMAXINVOFPARTY" Then
                Rk_SetComboBoxLocation("0,1,2")
                ' CHECKMAXINVOFPARTY passes three codes and then rKShowTxtLocation(8), the same
                ' number PRODUCTPNOSTYLE uses.
                rKShowTxtLocation(8)
            ElseIf LtxtStr = "CHECKBATCHPURDATE" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "CHECKSALEFREEQTY" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "USEPOLDARI" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SALEFROMSHOP" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "RAISEJOURNALINSALE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "RAISEJOURNALINTOUT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "BASERATEONTAXCHANGE" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "STOCKUPDATEPREVYEAR" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "BATCHWISETAXPLAN" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "GROUPWISEGROSS" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "MONTHWISEQTY" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "FINALSTOCKDELETE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "NOTSTOPONINVDATE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "COMPAREMRPNETRATE" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "OPRPARTY" Then
                ' OPRPARTY uses no code list. It calls Rk_ShowTextlocation(9) and then
                ' rKShowTxtLocation(0).
                Rk_ShowTextlocation(9)
                rKShowTxtLocation(0)
            ElseIf LtxtStr = "OPENORDERIFSTOCKNILL" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWPENDINGQUOTATION" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWPACKINSALECTRLE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "CREATEPRODIFNOTEXIST" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "HIDEINVTIME" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "PRINTERSETTING" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SALEORDERFVNAME" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "BILLWISECOLAMTZERO" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "CLEARDUESINBILLCOL" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "AUTOSHOWPRDDETAILSONRATE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWSALEOTHERINFO" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "COMPANYORDERBATCH" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "COMPANYORDERFORMSTYLE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWPRODUCTDETAIL" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SAVERECIPTWITHOUTADJ" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "ASKFOREMPTYHSN" Then
                Rk_SetComboBoxLocation("0,1,2,3")
            ElseIf LtxtStr = "ALLOWSPLCHARINSERIES" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "USESIMPLEDISCOUNT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWORDSHIFT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "TAXPLANSTYLE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "MENUALENTSALEORDNO" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWADJBILLSALESWISE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "RESTRICTMONEYWITHOUTADJ" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "USETIMEMRT" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SENDMAILSTYLE" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "SHOWADJ" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "MANUALORDERSTYLE" Then
                Rk_SetComboBoxLocation("0,1,2")
            ElseIf LtxtStr = "COMPOSITIONTAXRATE" Then
                ' COMPOSITIONTAXRATE calls only rKShowTxtLocation(8). It makes no list call and no
                ' Rk_ShowTextlocation call.
                rKShowTxtLocation(8)
            ElseIf LtxtStr = "SHOWPREVADJJOURNAL" Then
                Rk_SetComboBoxLocation("0,1")
            ElseIf LtxtStr = "DIRECTORINDIRECTLBCHARGE" Then
                ' DIRECTORINDIRECTLBCHARGE passes 8 to both text routines, in the reverse order
                ' from OPRPARTY: rKShowTxtLocation first, then Rk_ShowTextlocation.
                rKShowTxtLocation(8)
                Rk_ShowTextlocation(8)
            Else
                ' Every name not matched above ends here, including an empty name left by a failed
                ' read. A new parameter that needs a code list must get its own ElseIf placed
                ' before this Else.
                Rk_ShowTextlocation(2)
            End If
        End If
        ' These locals are reset whether or not the row check passed. The assignments have no
        ' effect outside the method.
        I = 0
        J = 0
        LtxtStr = Nothing
    End Sub

End Class
