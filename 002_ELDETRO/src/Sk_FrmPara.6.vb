' Picks which editing control the parameter grid offers for its selected row, based on the setting
' key in that row's first column. Rk_ComboAddItem normalises the key and walks one long ElseIf
' chain. A matching key passes Rk_SetComboBoxLocation a comma-separated list of allowed values,
' and some keys also, or instead, pass a number to Rk_ShowTextlocation or rKShowTxtLocation. Keys
' outside the chain fall through to Rk_ShowTextlocation(2). The method keeps no state of its own
' between calls and reads only Rk_FlexGrid1's current Row and TextMatrix, so the grid must be
' filled and a row selected before it runs.
Imports BL = BusinessLayer
Imports DatenrV2

Partial Friend Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments; everything it needs comes from the grid's selected row. Each branch
    ''' compares against an uppercase literal, so a newly added key must be written in capitals and
    ''' placed before the Else, or it will get the default Rk_ShowTextlocation(2) call.
    ''' </summary>
    Sub Rk_ComboAddItem()
        ' Any runtime error, such as a bad row index or a failure inside one of the called
        ' placement methods, is skipped and execution continues at the next statement. The method
        ' therefore never raises to its caller, and in a two-call branch a failing first call
        ' still lets the second call run.
        On Error Resume Next
        Dim Indx As Integer
        Dim I As Integer
        Dim STR As String = String.Empty

        ' Row 0 is treated as the header, so with one row or fewer there is no setting row to act
        ' on and nothing is shown.
        If Rk_FlexGrid1.Rows <= 1 Then Exit Sub
        ' The grid's current selection decides which setting is handled; column 0 of that row
        ' holds the key.
        Indx = Rk_FlexGrid1.Row
        ' Trim and ToUpper make the lookup tolerant of padding and letter case: a cell reading "
        ' saleMrpLock " becomes SALEMRPLOCK and takes the "0,1,2" branch below.
        STR = Rk_FlexGrid1.TextMatrix(Indx, 0).Trim.ToUpper

        ' Branches are tested in order and only the first match runs. Each Rk_SetComboBoxLocation
        ' argument is one string of comma-separated values, not a count. The lists here run from
        ' one value ("1") up to six ("1,2,3,4,5,6"), and some begin at -1.
        If STR = "NETRATE" Then
            Rk_SetComboBoxLocation("-1,0")
        ElseIf STR = "PURCHASERATE" Then
            Rk_SetComboBoxLocation("-1,0")
        ElseIf STR = "SCHEME" Then
            Rk_SetComboBoxLocation("-1,0")
        ElseIf STR = "EXPTOPRINT" Then
            Rk_SetComboBoxLocation("-1,0")
        ElseIf STR = "MFG" Then
            Rk_SetComboBoxLocation("-1,0")
        ElseIf STR = "OPENINGSCHEMECHECK" Then
            ' One of the few keys whose list holds a single value.
            Rk_SetComboBoxLocation("1")
        ElseIf STR = "NOFREEIFSCHEMEDELETE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "DLNOCHECKING" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "SHOWREALTIMESTOCK" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SALEMRPSTOP" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "STOPONRATE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "TOUTMRPSTOP" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "TSTOPONRATE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "PACKMRPSTOP" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "QTYDETAILONF2" Then
            ' Lists do not always start at 0: this one starts at 1, and DEFAULTCASHCREDITPUR and
            ' DEFAULTCASHCREDITTIN pass "1,2". The first offered value therefore depends on the
            ' key, not on a shared rule.
            Rk_SetComboBoxLocation("1,2,3")
        ElseIf STR = "TOUTSTOPONDATE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "VATREPORTSTATE" Then
            Rk_SetComboBoxLocation("1,2,3,4,5,6")
        ElseIf STR = "CHECKAPPCHAR" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "STOPONSALEAMOUNT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "STOPONDISCOUNT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "USEMONTHLYGROSS" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "SALEAUTOUPDATERATE" Then
            Rk_SetComboBoxLocation("0,1,2,3")
        ElseIf STR = "STOPONRSDISINTOUT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWALLORDERINSALE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "BATCHTOPRINTMDISC" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "LESSEXCISEFORDIS" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "USETAXBREAK" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SALESHOWPARTYMESSAGE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "TOUTSHOWPARTYMESSAGE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "PURSHOWPARTYMESSAGE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "TINSHOWPARTYMESSAGE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "CREDITSHOWPARTYMESSAGE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "DEBITSHOWPARTYMESSAGE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "PACKSHOWPARTYMESSAGE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "AUTOVERIFYSTOCK" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "USEMULTIWINDOW" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "UPDATEPACKCONVERSION" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "PRODUCTPNOSTYLE" Then
            Rk_SetComboBoxLocation("0,1,2,3")
            ' Keys such as this one call Rk_SetComboBoxLocation first and then rKShowTxtLocation
            ' with a number. That number differs per key (8, 1, 10, 16) and is passed through
            ' unchanged.
            rKShowTxtLocation(8)
        ElseIf STR = "SHOWSUPPLIEROPTION" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "QUOTATIONWITHOUTBATCH" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "CHECKCREDITQTY" Then
            ' The values need not be consecutive: this list pairs -1 with 2, and DISSTOCK further
            ' down passes "0,2".
            Rk_SetComboBoxLocation("-1,2")
        ElseIf STR = "DEFAULTBATCHSIZE" Then
            ' Keys with no fixed value list call Rk_ShowTextlocation alone. Because 2 is the same
            ' argument the Else branch uses, these keys behave exactly as an unlisted key would.
            Rk_ShowTextlocation(2)
        ElseIf STR = "PARTYNAMELENGTH" Then
            Rk_SetComboBoxLocation("0,1")
            ' rKShowTxtLocation is a separate method from Rk_ShowTextlocation despite the similar
            ' name; this branch combines a two-value list with rKShowTxtLocation(1).
            rKShowTxtLocation(1)
        ElseIf STR = "DEFAULTPRINTSET" Then
            Rk_ShowTextlocation(2)
        ElseIf STR = "PRODUCTCOLUMNSIZE" Then
            Rk_ShowTextlocation(2)
        ElseIf STR = "MARGINEONSALEVALUE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SALEMRPLOCK" Then
            ' The three MRP lock keys share the "0,1,2" list, while the matching MRP stop keys
            ' above use "0,1". Each key is matched on its own, so changing one branch leaves the
            ' others as they are.
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "TOUTMRPLOCK" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "PACKMRPLOCK" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "NOSTOPCURTINTOUTTAXPROD" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "DEFAULTCASHCREDITPUR" Then
            Rk_SetComboBoxLocation("1,2")
        ElseIf STR = "DEFAULTCASHCREDITTIN" Then
            Rk_SetComboBoxLocation("1,2")
        ElseIf STR = "SHOWMFGDATEPUR" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "USESERIESINOPENING" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "USEMAIL" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "USEIEMAIL" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "ALLOWAPP" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWPARTYDETAIL" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "BLOCKINVOICEIFNOVATFOUND" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "PRODUCTWTCAPTION" Then
            Rk_SetComboBoxLocation("0,1")
            rKShowTxtLocation(10)
        ElseIf STR = "SHOWCREDITPROD" Then
            Rk_SetComboBoxLocation("0,1,2,3,4")
        ElseIf STR = "LASTINVGROSS" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "CPANELCHART" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWPENDINGORDER" Then
            Rk_SetComboBoxLocation("0,1,2,3")
        ElseIf STR = "PRODUCTWTFORMAT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "PRODUCTCSFORMAT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWSTOCKFLDFORECOM" Then
            Rk_SetComboBoxLocation("0,1")
            rKShowTxtLocation(16)
        ElseIf STR = "UPDATEEXISTBATCH" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "USEBALANCEQTY" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "CSWISERPLINOUT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWQUOTATIONSERIES" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "DELETEALLSTOCKENTRY" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "LOCKINVNOPUR" Then
            Rk_SetComboBoxLocation("0,1,2,3")
        ElseIf STR = "AUTOOLDCOLLECTION" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "PURDISFORMAT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "TINDISFORMAT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "DISSTOCK" Then
            Rk_SetComboBoxLocation("0,2")
        ElseIf STR = "LESSQTYONBKGEXP" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "ALLOWADMINAPP" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "LOOSEPRODUCT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SALEFORMSTYLE" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "ALLOWDUPBREAKEPROD" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "BATCHANDQTYLOCK" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWSTOCKFLDFORECOM" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "NOMISSINGINVONCLIENT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWCOMPANYWISEPRODUCT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "QUOTSOMEOPTIONHIDE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SALEORDERBATCH" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "ORDTOSALEFREESEP" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "CHECKMAXINVOFPARTY" Then
            Rk_SetComboBoxLocation("0,1,2")
            rKShowTxtLocation(8)
        ElseIf STR = "CHECKBATCHPURDATE" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "CHECKSALEFREEQTY" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "USEPOLDARI" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SALEFROMSHOP" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "RAISEJOURNALINSALE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "RAISEJOURNALINTOUT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "BASERATEONTAXCHANGE" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "STOCKUPDATEPREVYEAR" Then
            Rk_SetComboBoxLocation("0,1")

        ElseIf STR = "BATCHWISETAXPLAN" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "GROUPWISEGROSS" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "MONTHWISEQTY" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "FINALSTOCKDELETE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "NOTSTOPONINVDATE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "COMPAREMRPNETRATE" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "OPRPARTY" Then
            ' One of the few branches that never calls Rk_SetComboBoxLocation. It is the only
            ' place that passes 9 to Rk_ShowTextlocation and 0 to rKShowTxtLocation.
            Rk_ShowTextlocation(9)
            rKShowTxtLocation(0)

        ElseIf STR = "OPENORDERIFSTOCKNILL" Then
            Rk_SetComboBoxLocation("0,1")

        ElseIf STR = "SHOWPENDINGQUOTATION" Then
            Rk_SetComboBoxLocation("0,1")

        ElseIf STR = "SHOWPACKINSALECTRLE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "CREATEPRODIFNOTEXIST" Then
            Rk_SetComboBoxLocation("0,1")

        ElseIf STR = "HIDEINVTIME" Then
            Rk_SetComboBoxLocation("0,1")

        ElseIf STR = "PRINTERSETTING" Then
            Rk_SetComboBoxLocation("0,1")


        ElseIf STR = "SALEORDERFVNAME" Then
            Rk_SetComboBoxLocation("0,1")

        ElseIf STR = "BILLWISECOLAMTZERO" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "CLEARDUESINBILLCOL" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "AUTOSHOWPRDDETAILSONRATE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWSALEOTHERINFO" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "COMPANYORDERBATCH" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "COMPANYORDERFORMSTYLE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWPRODUCTDETAIL" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SAVERECIPTWITHOUTADJ" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "ASKFOREMPTYHSN" Then
            Rk_SetComboBoxLocation("0,1,2,3")
        ElseIf STR = "ALLOWSPLCHARINSERIES" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "USESIMPLEDISCOUNT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWORDSHIFT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "TAXPLANSTYLE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "MENUALENTSALEORDNO" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWADJBILLSALESWISE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "RESTRICTMONEYWITHOUTADJ" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "USETIMEMRT" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SENDMAILSTYLE" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "SHOWADJ" Then
            Rk_SetComboBoxLocation("0,1")
        ElseIf STR = "MANUALORDERSTYLE" Then
            Rk_SetComboBoxLocation("0,1,2")
        ElseIf STR = "COMPOSITIONTAXRATE" Then
            ' The only key that calls rKShowTxtLocation without any other placement call.
            rKShowTxtLocation(8)

        ElseIf STR = "SHOWPREVADJJOURNAL" Then
            Rk_SetComboBoxLocation("0,1")

        ElseIf STR = "DIRECTORINDIRECTLBCHARGE" Then
            ' Both text methods receive 8 here, rKShowTxtLocation first. 8 is also the value
            ' passed to rKShowTxtLocation for PRODUCTPNOSTYLE, CHECKMAXINVOFPARTY and
            ' COMPOSITIONTAXRATE.
            rKShowTxtLocation(8)
            Rk_ShowTextlocation(8)

        Else
            ' Default for any key not matched above, including an empty first cell. It gets the
            ' same Rk_ShowTextlocation(2) call as DEFAULTBATCHSIZE, DEFAULTPRINTSET and
            ' PRODUCTCOLUMNSIZE.
            Rk_ShowTextlocation(2)
        End If


        Indx = 0
        I = 0
        STR = Nothing


    End Sub

End Class
