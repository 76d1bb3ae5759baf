' Handles party selection and discount entry for a debit form, working on late-bound form objects
' passed in by the caller. The loader reads a saved column layout from parameter2, or falls back
' to built-in defaults. It then passes the query and column settings to Sk_MultiColSelectionWindow
' and validates the code against the party table. The global multiDiscountdbt decides which
' txtDiscCommon boxes 0 to 7 are shown, while the calculator writes level amounts into boxes 8 to
' 11 and returns their total.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports ADODB
Partial Module Module1300
    '   PURPOSE: TO LOAD THE WINDOW FOR PARTY SELECTION

    '-----------------------------------------------------
    Public Sub dmLoadCompanyListForDebit(ByRef frmdbt As Object)
        ' Because of On Error Resume Next, a failing step is skipped rather than raised. For
        ' example, if the setting splits into only four parts, reading qq(4) fails and ee stays
        ' empty, so the list is sorted by party name.
        On Error Resume Next
        Dim dblData As Object
        Dim CallSp As String = String.Empty
        frmdbt.Label42.Text = "" 'to nullify the names of second and third discount if nd selected in discount form
        frmdbt.Label43.Text = ""

        Dim CallSp1 As String = String.Empty

        CallSp1 = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,District.Districtname As Dist,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and status ='Continue' and supplier=-1 Order By Party.Pname"

        ' Only the first row of the debit party column setting is read.
        CallSp1 = "select fieldvalue3 from parameter2 where fieldname1='PartyColumnSettingDEBIT'"
        Dim rs2 As OleDbDataReader
        Dim cmd2 As New OleDbCommand(CallSp1, pms.G_OleCon)
        rs2 = cmd2.ExecuteReader
        '--------------------

        Dim aa, bb, cc, dd, ee, ff, gg As String
        Dim qq() As String
        Dim pp() As Object
        Dim jjj As Integer
        aa = String.Empty
        bb = String.Empty
        cc = String.Empty
        dd = String.Empty
        ee = String.Empty
        ff = String.Empty
        gg = String.Empty
        '----

        If rs2.HasRows Then
            rs2.Read()
            ff = rs2.Item("FieldValue3")
            ' The setting is a "|PMS|" delimited string: part 0 is the select column list, parts 1
            ' to 4 are titles, widths, prefixes and sort, and part 5 is the optional font. A
            ' five-part string has UBound 4, so the default font is used.
            qq = Split(ff, "|PMS|")
            bb = qq(1)  'Title of the column
            cc = qq(2)  'Width
            dd = qq(3)  'prefix
            ee = qq(4)  'byDefault
            If UBound(qq) > 4 Then
                gg = qq(5) 'font
            Else
                gg = "MS Sans Serif;10;0;0;0;1"
            End If


            'we check if sortby field has a comma if it has, then show the coulumn number if it is 
            'default it means a default column is already selected to sort the List


            jjj = InStr(ee, ",")
            ' Only the text before the first comma is kept as the sort field; for example,
            ' "party.city,2" becomes "party.city".
            If jjj > 0 Then
                ee = Left(ee, jjj - 1)
            End If

            If ee = "" Then ee = " party.pname"
            ' The saved column list goes straight into the select clause. The filter keeps account
            ' type 2, status Continue and supplier -1 in both branches.
            CallSp = "Select " & qq(0) & " From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and status ='Continue' and supplier=-1 Order By " & ee

        Else
            ' Each default list has 19 comma-separated entries, one per column of the default
            ' query. aa is only filled in this branch; when a saved setting exists it stays empty.
            bb = "P.CODE,PARTY NAME,CITY,DL NO,ADDRESS1,ADDRESS2,DISTRICT,STATE,PINCODE,LST NO,CST NO,REF BY,PHONE1,PHONE2,PHONE3,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
            cc = "1000,3000,1500,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,2000,3000"
            dd = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
            aa = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,District.Districtname As Dist,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and status ='Continue' and supplier=-1 Order By Party.Pname"
            CallSp = "Select Party.Pcode As Pcode,Party.Pname As Party,Party.city As City,District.Districtname As Dist, Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,Party.state As State , Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1, Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno  where accounttype = 2 and status ='Continue' and supplier=-1 Order By Party.Pname"

            gg = "MS Sans Serif;10;0;0;0;1"
        End If
        ' The reader on pms.G_OleCon is closed here, because the selection and validation calls
        ' that follow use pms.G_Con instead.
        rs2.Close()

        ' The key string uses SendKeys notation, so it means Ctrl+D, Ctrl+E, F9, F3, F12, Ctrl+W
        ' and Alt+C.
        dblData = Sk_ModSelection.Sk_MultiColSelectionWindow(frmdbt.Text33, CallSp, pms.G_Con, frmdbt.Text22, bb, cc, dd, 1, 0, Nothing, "COMPANY SELECTION WINDOW", 1, 0, aa, 1, Nothing, "^d,^e,{f9},{f3},{f12},^w,%c", "", 0, "", 0, 0, False, gg, "")
        ' Text33 is checked against the pcode and pname columns of the party table, with Text40
        ' passed as the companion control.
        Call Sk_Mod_Req_Globalfunction.SK_Strvalidate(frmdbt.Text33, frmdbt.Text40, "pcode", "pname", "party", pms.G_Con, "") ' function to validate string
        dblData = Nothing

        '------------------------------
        CallSp = Nothing
        CallSp1 = Nothing
        rs2 = Nothing
        cmd2 = Nothing
        aa = Nothing
        bb = Nothing
        cc = Nothing
        dd = Nothing
        ee = Nothing
        ff = Nothing
        gg = Nothing
        qq = Nothing
        pp = Nothing
        jjj = Nothing
        '------------------------------

    End Sub
    ''' <summary>
    ''' Discounts cascade on a base of 100, with each level applied to what the earlier levels left.
    ''' For example, 10, 5, 0, 0 gives 10 then 5% of 90 = 4.5, so boxes 8 to 11 show 10, 4.5, 0, 0
    ''' and the function returns 14.5.
    ''' </summary>
    Public Function pmsCalculateMultiDiscountDebit(ByVal frmpur As Object, ByVal Dis1 As Double, ByVal dis2 As Double, ByVal dis3 As Double, ByVal dis4 As Double) As Double
        On Error Resume Next
        Dim disfac1 As Double
        Dim disfac2 As Double
        Dim disfac3 As Double
        Dim disfac4 As Double
        Dim disfac5 As Double
        Dim tot1 As Double
        Dim noAmt As Double
        Dim noPer As Double
        noPer = 100
        noAmt = 100
        ' A level of zero or less leaves its amount at 0, so it does not reduce the base for later
        ' levels.
        If Dis1 > 0 Then
            disfac1 = (Dis1) / 100 * noAmt
        End If
        If dis2 > 0 Then
            disfac2 = dis2 / 100 * (noAmt - disfac1)
        End If
        If dis3 > 0 Then
            disfac3 = dis3 / 100 * (noAmt - (disfac1 + disfac2))
        End If
        If dis4 > 0 Then
            disfac4 = dis4 / 100 * (noAmt - (disfac1 + disfac2 + disfac3))
        End If

        frmpur.txtDiscCommon(8).Text = disfac1
        frmpur.txtDiscCommon(9).Text = disfac2
        frmpur.txtDiscCommon(10).Text = disfac3
        frmpur.txtDiscCommon(11).Text = disfac4
        tot1 = disfac1 + disfac2 + disfac3 + disfac4 + disfac5
        ' The format keeps between two and five decimals, and Val turns the text back into a
        ' Double; for example, 14.123456 becomes 14.12346.
        Return Val(Format(tot1, "########0.00###"))
    End Function
    ''' <summary>
    ''' Level 0 hides the frame. Levels -1 and 2 show boxes 0, 1, 4 and 5. Level 3 also shows boxes
    ''' 2 and 6. Level 4 shows all of boxes 0 to 7 at the reset width of 215. Any other value leaves
    ''' the frame visible with every box hidden.
    ''' </summary>
    Public Sub pmsUseLevelOfMultiDiscount_debit(ByVal frmdbt As Object)

        On Error Resume Next
        Dim dino As Integer
        Dim levId As Integer
        levId = multiDiscountdbt
        frmdbt._Frame1_3.Width = 215
        ' Every box is hidden first, so each level only needs to switch on its own boxes; boxes 8
        ' to 11 are not touched.
        For dino = 0 To 7 Step 1
            frmdbt.txtDiscCommon(dino).Visible = False
        Next
        If levId = 0 Then
            frmdbt._Frame1_3.Visible = False
        ElseIf levId = -1 Or levId = 2 Then

            frmdbt._Frame1_3.Width = 122

            frmdbt.txtDiscCommon(0).Visible = True
            frmdbt.txtDiscCommon(1).Visible = True

            frmdbt.txtDiscCommon(4).Visible = True
            frmdbt.txtDiscCommon(5).Visible = True
        ElseIf levId = 3 Then
            frmdbt._Frame1_3.Width = 169
            frmdbt.txtDiscCommon(0).Visible = True
            frmdbt.txtDiscCommon(1).Visible = True
            frmdbt.txtDiscCommon(2).Visible = True
            frmdbt.txtDiscCommon(4).Visible = True
            frmdbt.txtDiscCommon(5).Visible = True
            frmdbt.txtDiscCommon(6).Visible = True
        ElseIf levId = 4 Then
            For dino = 0 To 7
                frmdbt.txtDiscCommon(dino).Visible = True
            Next
        End If
        dino = 0
        levId = 0
    End Sub
    ''' <summary>
    ''' Sets every cell to an empty string, including row and column 0. The grid keeps its row and
    ''' column counts.
    ''' </summary>
    Public Sub GridClearDebit(ByRef frmdbt As Object)
        ' *** THIS FUNCTION CLEARS ALL THE COLUMN IN THE GRID ***
        On Error Resume Next
        Dim a, i As Integer
        For i = 0 To frmdbt.MSHFlexGrid2.Rows - 1
            For a = 0 To frmdbt.MSHFlexGrid2.get_Cols - 1
                frmdbt.MSHFlexGrid2.set_TextMatrix(i, a, "")
            Next
        Next

        a = Nothing
        i = Nothing
    End Sub

End Module
