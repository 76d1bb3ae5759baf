' Helpers for voucher entry, working on a passed-in form and on shared connections and tables
' (G_Con, Db, Mytable3). dmLoadCompanyListForVHR builds a main and an alternate party query for a
' DR or CR voucher. It opens a multi-column selection window on them, then validates the chosen
' code against the party table. rKCheckAccount finds grid rows of the requested side and copies
' that party's GSTIN, party type and state details onto form controls. rKChkExistingVCHRCM is a
' one-time step, guarded by a 'VRCM' parameter row, that prefixes every stored reverse-charge
' voucher id with the series name.
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Partial Module P_ModVoucher
    Public Sub dmLoadCompanyListForVHR(ByRef frm As Object)

        ' Any runtime error, such as a setting string with fewer than five "|PMS|" parts, skips to
        ' the next statement and leaves the affected variables empty.
        On Error Resume Next
        Dim strPcode As String
        Dim strMainQry As String
        Dim strQry3 As String
        Dim strCaption As String
        Dim strWidth As String
        Dim strvisible As String
        Dim strGrid As String
        Dim strVoucherType As String
        Dim rsPclist3 As ADODB.Recordset
        Dim m As Integer
        Dim kk As Integer
        Dim strAmtOnScreen As String
        Dim strPfontname As String
        Dim gTb As DataTable
        Dim gdr() As DataRow
        ' Grid layout is read from the parameter row whose fieldname1 is
        ' PartyColumnSettingVOUCHER; with no such row the fixed layout further down is used.
        gdr = GetParameter2DataTable("fieldname1='PartyColumnSettingVOUCHER' ")

        m = gdr.Length

        strVoucherType = frm.Combo3.Text.ToString.ToUpper
        If m > 0 Then
            strGrid = gdr(0)("FieldValue3")

            Dim strarr() As String
            ' FieldValue3 holds "select|PMS|captions|PMS|widths|PMS|visible|PMS|sort[|PMS|font]";
            ' e.g. "Party.Pcode,Party.Pname|PMS|CODE,NAME|PMS|1000,3000|PMS|1,1|PMS|party.pname"
            ' gives the select list in strarr(0) and the sort column in strarr(4).
            strarr = Split(strGrid, "|PMS|")
            strCaption = strarr(1)
            strWidth = strarr(2)
            strvisible = strarr(3)
            strAmtOnScreen = strarr(4)

            ' The sixth part is optional, so a five-part setting falls back to the default font
            ' string.
            If UBound(strarr) > 4 Then
                strPfontname = strarr(5)
            Else
                strPfontname = "MS Sans Serif;10,0,0,0,1"
            End If


            ' Only the text before the first comma is kept as the ORDER BY column, so
            ' "party.pname,party.city" becomes "party.pname"; an empty value sorts by party.pname.
            kk = InStr(strAmtOnScreen, ",")
            If kk > 0 Then
                strAmtOnScreen = Microsoft.VisualBasic.Left(strAmtOnScreen, kk - 1)
            End If
            If strAmtOnScreen = "" Then
                strAmtOnScreen = " party.pname"
            End If
            ' This query applies only when the voucher type is neither DR nor CR; strQry3 is then
            ' left unset.
            strMainQry = "Select " & strarr(0) & " From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and status ='Continue' Order By " & strAmtOnScreen

            ' For DR, the alternate list omits account groups 16 and 17 and groups directly under
            ' them. The main list takes accounts in the groups that dmGetAllSubAccountGroupNo
            ' returns for "30,2,10,11,20".
            If strVoucherType = "DR" Then
                strQry3 = "Select " & strarr(0) & " From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where Accounttype not in (select groupaccount.groupaccno  from groupaccount where ((groupaccno = 16 or groupunder = 16 ) or (groupaccno = 17 or groupunder = 17))) Order By Party.Pname"
                strMainQry = "Select " & strarr(0) & " From ((Party left outer join district on party.Partydistrict = district.districtno) Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where  party.accounttype in (" & dmGetAllSubAccountGroupNo("30,2,10,11,20") & ")  Order By Party.Pname"

            Else
                If strVoucherType = "CR" Then
                    ' For CR, the alternate list keeps groups 11, 16 and 17 and their direct
                    ' subgroups. The main list uses the groups that dmGetAllSubAccountGroupNo
                    ' returns for "11,16,17".
                    strQry3 = "Select " & strarr(0) & " From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where Accounttype in (select groupaccount.groupaccno from groupaccount where ((groupaccno = 11 or groupunder = 11) or (groupaccno = 16 or groupunder = 16) or (groupaccno = 17 or groupunder = 17))) Order By Party.Pname"
                    strMainQry = "Select " & strarr(0) & " From (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where groupaccno  in (" & dmGetAllSubAccountGroupNo("11,16,17") & ") Order By Party.Pname"
                End If
            End If
        Else
            ' Fixed layout used when no setting row exists; captions, widths and visibility flags
            ' are matched to columns by position in these comma lists.
            strCaption = "P.CODE,PARTY NAME,CITY,DL NO,ADDRESS1,ADDRESS2,STATE,PINCODE,LST NO,CST NO,REF BY,PHONE1,PHONE2,PHONE3,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
            strWidth = "1000,3000,1500,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,2000,3000"
            strvisible = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
            If strVoucherType = "DR" Then
                ' The alternate query adds District.Districtname as Dist after City, which the
                ' main query lacks, so the two lists differ in their columns.
                strQry3 = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where Accounttype not in (select groupaccount.groupaccno  from groupaccount where ((groupaccno = 16 or groupunder = 16 ) or (groupaccno = 17 or groupunder = 17))) Order By Party.Pname"
                strMainQry = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where  party.accounttype in (" & dmGetAllSubAccountGroupNo("30,2,10,11,20") & ")  Order By Party.Pname"

            Else
                If strVoucherType = "CR" Then
                    strQry3 = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where Accounttype in (select groupaccount.groupaccno from groupaccount where ((groupaccno = 11 or groupunder = 11) or (groupaccno = 16 or groupunder = 16) or (groupaccno = 17 or groupunder = 17))) Order By Party.Pname"
                    strMainQry = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where groupaccno  in (" & dmGetAllSubAccountGroupNo("11,16,17") & ") Order By Party.Pname"
                End If
            End If
            ' The default branch always uses this font, ignoring any setting.
            strPfontname = "MS Sans Serif;10,0,0,0,1"
        End If

        ' Opens the selection window on the main query with strQry3 as the second list, writing
        ' into frm.Text3 and frm.txtPcode; the key string lists the shortcut keys the window
        ' accepts.
        strPcode = Sk_MultiColSelectionWindow(frm.Text3, strMainQry, G_Con, frm.txtPcode, strCaption, strWidth, strvisible, 1, 0, Nothing, "COMPANY SELECTION WINDOW", 1, 0, strQry3, 1, Nothing, "^d,^e,{f9},{f3},{f12},^w,%c", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' Checks the selection against party.pcode and party.pname so the two text boxes agree
        ' with a stored party.
        SK_Strvalidate(frm.Text3, frm.txtPcode, "pcode", "pname", "party", G_Con, "")
    End Sub
    ''' <summary>
    ''' AType 1 selects rows marked DR in column 0 and 2 selects CR; column 1 of each such row holds
    ''' the key sought in Mytable3.
    ''' </summary>
    Public Function rKCheckAccount(ByRef frm As Object, ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef AType As Object) As Object

        On Error Resume Next
        Dim aa As Object
        Dim bb As Integer
        Dim rr As Integer
        Dim cc As Integer
        Dim dd As Object
        Dim kk As Integer
        Dim k As Integer
        Dim vv As String = String.Empty
        Dim ltype As Object
        ' Seek uses the current index, so "party2" must be set before the loop; it is keyed on the
        ' value taken from grid column 1.
        Mytable3.Index = "party2"

        If AType = 1 Then
            ltype = "DR"
        ElseIf AType = 2 Then
            ltype = "CR"
        End If

        bb = 0
        rr = 0
        ' Every row is scanned, so when several rows match, the labels end up with the details of
        ' the last matching party found.
        For kk = 0 To target.Rows - 1
            ' Trimming and upper-casing let entries such as " dr " match "DR".
            dd = UCase(LTrim(RTrim(target.TextMatrix(kk, 0))))
            If ltype = dd Then
                bb = 1
                aa = LTrim(RTrim(target.TextMatrix(kk, 1)))
                Mytable3.Seek("=", aa)
                ' A missing party leaves the form controls as they were.
                If Mytable3.NoMatch = False Then
                    vv = Mytable3.Fields("bstno").Value
                    frm.txtpartytype.Text = Mytable3.Fields("partytype").Value
                    frm.LblGstinNo.Text = vv
                    frm.LblstateName.Text = Mytable3.Fields("state").Value
                    frm.lblstateCode.Text = Mytable3.Fields("statecode").Value
                End If
            End If
        Next kk

    End Function

    ''' <summary>
    ''' Runs its work only when no 'VRCM' parameter row exists; it then inserts that row, so later
    ''' calls skip the rewrite.
    ''' </summary>
    Public Sub rKChkExistingVCHRCM()
        On Error Resume Next
        Dim rsTemp1 As Dao.Recordset
        Dim dbsuid As String
        Dim newuid As String
        Dim strSeriesname As String = String.Empty
        Dim unitcode As String = String.Empty
        Dim chkgodwonstock As String = String.Empty
        Dim tbname As String
        Dim ChkChequeFinYear As Integer = 0
        Dim gTb As DataTable
        Dim gdr() As DataRow
        Dim m As Integer
        Dim rc As Integer
        Dim strQry As String = String.Empty
        Dim strOldUID As String = String.Empty

        strSeriesname = "VRCM"
        strQry = ""

        gdr = GetParameter2DataTable("fieldname1='VRCM' ")

        m = gdr.Length

        rc = 0

        If m = 0 Then
            ' The flag row is written before the records are rewritten, so the prefix is applied
            ' once even if this routine is called on every start.
            Db.Execute("INSERT INTO PARAMETER2 (FIELDNAME1,FiledValue2)VALUES('VRCM',1)")
            rc = 1
        End If


        If rc = 1 Then
            strQry = "select * from voucherrevchargedetail"
            rsTemp1 = Db.OpenRecordset(strQry, dao.RecordsetTypeEnum.dbOpenDynaset)
            ' For a DAO dynaset, RecordCount is nonzero once any row exists, which is all this
            ' test needs.
            ChkChequeFinYear = rsTemp1.RecordCount
            If ChkChequeFinYear > 0 Then
                While (Not rsTemp1.EOF)
                    rsTemp1.Edit()
                    strOldUID = rsTemp1.Fields("Uidno").Value
                    ' Prefixes the series name, so Uidno "125" becomes "VRCM125" and is stored in
                    ' both Uidno and Uid.
                    strOldUID = strSeriesname & strOldUID

                    rsTemp1.Fields("Uidno").Value = strOldUID
                    rsTemp1.Fields("Uid").Value = strOldUID
                    rsTemp1.Fields("SeriesName").Value = strSeriesname
                    ' CSNO takes the numeric part after the prefix: Mid("VRCM125", 5) is "125",
                    ' and Val gives 125.
                    rsTemp1.Fields("CSNO").Value = Val(Mid(LTrim(RTrim(strOldUID)), Len(Trim(strSeriesname)) + 1))
                    rsTemp1.Update()
                    rsTemp1.MoveNext()
                    If rsTemp1.EOF Then
                        Exit While
                    End If
                End While
            End If
            ' Closed only in this branch because the recordset is opened only when the flag row
            ' was just created.
            rsTemp1.Close()
        End If
    End Sub

End Module
