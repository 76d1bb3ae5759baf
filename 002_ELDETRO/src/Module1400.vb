' Works out sample (free quantity) and discount values for a product on a sales form, which each
' routine receives as a late-bound Object and reads or writes through named controls.
' SampleSchemeChange finds the scheme row valid on the form's date and either writes a
' "scheme1+scheme2" text and a derived quantity, or shows another product's name and marks a label
' red. DiscountMasterSample searches the discount table from the most specific key to a catch-all
' row and returns a cash or credit percent, leaving lessby in pms.less. FreeCalSample builds and
' opens the same date-range scheme query. All three use shared pms state (pms.Db, pms.Mytable8)
' and suppress errors with On Error Resume Next.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports DateFormatDll.DateFome
Imports BrightIdeasSoftware.DataListView
Imports Newtonsoft.Json
Partial Module Module1400
    ''' <summary>
    ''' Module-level field, so one instance is shared by every caller of this module.
    ''' </summary>
    Public pmsessgballSample As New pmsEssGbNetAll

#Region "SampleSchemeChange"
    ''' <summary>
    ''' Form305 is typed Object, so every control access below is late-bound and resolved at run
    ''' time by control name.
    ''' </summary>
    Sub SampleSchemeChange(ByVal Form305 As Object)

        ' Any failing statement (missing control, null field, bad conversion) is skipped and
        ' execution continues, so callers get no error signal.
        On Error Resume Next
        'START CODING FOR SAMPLE FROM SCHEME ID(KINGJOB) 
        Dim i As Integer
        Dim pudhaprice, bhavdhara As Double
        Dim bhavdharascheme, partyscheme As Double
        Dim tranrat As Double
        Dim partycode, pno As String
        partycode = String.Empty
        ' DAO Seek on a table-type recordset uses the current index, so this must be set before
        ' the Seek in the non-matching branch below.
        pms.Mytable8.Index = "product1"

        Dim rs309 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim partygrp As Integer
        Dim tranDate As Date
        Dim sql As String = String.Empty

        ' The whole lookup is skipped while pms.flag is 100; only the local reset at the end runs.
        If pms.flag <> 100 Then

            rs309 = Nothing

            partycode = Form305.TextPrd.Text.Trim
            If partycode = "" Then Exit Sub
            ' The value from Text80 is the key matched against the scheme table's pnoon column.
            partygrp = Val(Form305.Text80.Text) ' PARTY GROUP FROM SCHEME SCREEN

            ' Checked before converting Text6 to a Date, so an empty mask never reaches the
            ' conversion.
            If DateFormatDll.Module1.IsMaskDateBlank(Form305.Text6) Then
                Exit Sub
            End If

            ' Implicit text-to-Date conversion, so parsing follows the current culture.
            tranDate = Form305.Text6.Text
            rs309 = Nothing
            ' Picks scheme rows whose from/to range covers the transaction date. Access # date
            ' literals are read month-first, hence the MM/dd/yyyy format. Descending orderby puts
            ' the highest-priority row first, and only that first row is used.
            sql = "select scheme.* from scheme where ((#" & Format(tranDate, "MM/dd/yyyy") & "# between from and to) or (#" & Format(tranDate, "MM/dd/yyyy") & "# <= to and from=null) or (#" & Format(tranDate, "MM/dd/yyyy") & "# >= from and to=null)) and pnoon=" & partygrp.ToString.Trim & " order by orderby desc "
            rs309 = pms.Db.OpenRecordset(sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            ' If no scheme row matches, the method ends without touching the form.
            If rs309.RecordCount > 0 Then
                rs309.MoveFirst()
            Else
                Exit Sub
            End If
            pudhaprice = Val(rs309.Fields("scheme1").Value.ToString)
            bhavdhara = Val(rs309.Fields("scheme2").Value.ToString)
            tranrat = Val(Form305.Text23.Text)
            ' The derived quantity scales scheme2 per scheme1 by Text23. For example, scheme1 10,
            ' scheme2 1 and Text23 25 give (1/10)*25 = 2.5. A zero scheme1 makes this Double
            ' division Infinity or NaN rather than raising an error.
            bhavdharascheme = (bhavdhara / pudhaprice) * tranrat
            '===21/11/18===
            If rs309.Fields("pnoon").Value = rs309.Fields("pnofrom").Value Then 'THIS IS KING JOB
                ' Taken when the scheme's pnoon and pnofrom are equal: the form shows
                ' "scheme1+scheme2" in Text42 and the derived quantity in Text19.
                i = 1
                Form305.Text42.Text = pudhaprice.ToString.Trim & "+" & bhavdhara.ToString.Trim
                ' Fractional results are shown with one decimal, so 2.5 stays "2.5" and 2.56
                ' becomes "2.6". Whole results such as 3 are assigned as they are.
                If Int(bhavdharascheme) < bhavdharascheme Then
                    Form305.Text19.Text = Format(bhavdharascheme, "#####0.0")
                Else
                    Form305.Text19.Text = bhavdharascheme
                End If
            Else
                ' When pnofrom differs, the product with that pnofrom is looked up in Mytable8 and
                ' its name and pno1 go to Label44, with the quantity in Label46. Label14 turns red
                ' even if the Seek finds nothing.
                i = 2
                pms.Mytable8.Seek("=", rs309.Fields("pnofrom").Value)
                If pms.Mytable8.NoMatch = False Then
                    Form305.Label44.Text = pms.Mytable8.Fields("pname").Value + "   " + pms.Mytable8.Fields("pno1").Value.ToString.Trim
                    Form305.Label46.Text = bhavdharascheme.ToString.Trim
                End If
                Form305.Label14.BackColor = Color.Red
            End If
        End If

        i = 0
        pudhaprice = 0.0
        bhavdhara = 0.0
        bhavdharascheme = 0.0
        tranrat = 0.0
        partycode = Nothing
        rs309 = Nothing
        partygrp = 0
        tranDate = Nothing
        sql = Nothing
        'END CODING FOR SAMPLE FROM SCHEME ID(KINGJOB,22/12/16)

    End Sub
#End Region

#Region "DiscountMasterSample"
    ''' <summary>
    ''' No return type is declared, so the result is Object. It is the cash or credit percent of the
    ''' first matching tier, or Nothing when the function exits early or no tier matches.
    ''' </summary>
    Function DiscountMasterSample(ByVal Form305 As Object)
        On Error Resume Next

        'SECTION START CODING FOR SAMPLE FROM DISCOUNT DEFINITION 
        'THIS BLOCK USED IN CREDIT/CASH SALES, DIRECT SAMPLES DISTRIBUTION, RETURN, SERVICE

        Dim rs309 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim I, fgroup As Integer
        Dim partyno As String = String.Empty
        Dim strSo527 As String = String.Empty
        Dim strsosq9 As String = String.Empty
        Dim sq As String = String.Empty
        Dim sq1 As String = String.Empty
        Dim sq2 As String = String.Empty
        Dim sq3 As String = String.Empty
        Dim sq4 As String = String.Empty
        Dim srsq9 As String = String.Empty

        pms.Mytable8.Index = "product1"
        Dim lesspercent As Double
        Dim prodcode, partycode, compcode As Integer
        ' Fixed-length value padded or cut to 20 characters, which is why every query trims it
        ' before use.
        Dim groupname As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(20)

        ' Reset first, so pms.less stays 0 on every path that finds no discount row.
        pms.less = 0

        ' I = 2 reads the "cash" column and I = 1 reads the "credit" column in every tier below.
        If Form305.Combo9.Text = "Cash" Then
            I = 2
        Else
            I = 1
        End If

        partyno = CType(Form305.Combo2.Text, String)
        If partyno = "" Then Exit Function

        ' The party code is the text after the last space in Combo2. For "Name 105", LastIndexOf
        ' gives the index of the space, plus one starts at "105". With no space, -1 + 1 = 0 and
        ' the whole text is used.
        fgroup = partyno.LastIndexOf(" ") + 1
        partycode = partyno.Substring(fgroup)

        partyno = CType(Form305.TextPrd.Text, String)
        If partyno = "" Then Exit Function
        ' Text80 supplies the product code here, the same control SampleSchemeChange reads as
        ' pnoon.
        prodcode = Form305.Text80.Text

        ' Company code and group name come from the product record. If the product is missing, no
        ' tier is searched.
        pms.Mytable8.Seek("=", prodcode)
        If pms.Mytable8.NoMatch = False Then
            compcode = Val(pms.Mytable8.Fields("company").Value.ToString)
            groupname.Value = pms.Mytable8.Fields("groupname").Value
        Else
            Exit Function
        End If

NEWSOSQ9:

        'CODING FOR PRODUCT+PARTY DISCOUNT
        strsosq9 = "select discount.* from discount where partycode = " & partycode.ToString.Trim & " and prodcode=" & prodcode.ToString.Trim & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0"

        ' First of eight tiers, tried in order: party+product, party+group, party+company,
        ' product, group, company, party, then the default row. Each tier requires the keys it
        ' does not use to be 0 or a blank group name, so a row belongs to one tier kind only. The
        ' first tier with any row returns immediately.
        rs309 = pms.Db.OpenRecordset(strsosq9, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs309.RecordCount > 0 Then
            If I = 2 Then
                lesspercent = rs309.Fields("cash").Value
            End If
            If I = 1 Then
                lesspercent = rs309.Fields("credit").Value
            End If
            pms.less = rs309.Fields("lessby").Value
            DiscountMasterSample = lesspercent
            Exit Function
        End If
        ' END CODING FOR PRODUCT+PARTY DISCOUNT 

SEMIFINALSOSQ:
        'CODING FOR PARTY + GROUP
        strsosq9 = "select discount.* from discount where partycode = " & partycode.ToString.Trim & " and groupname='" & Replace(groupname.Value.Trim, "'", "''") & "' and prodcode=0 and companycode=0"
        ' Single quotes in the group name are doubled so the value cannot end the SQL string
        ' literal early.
        rs309 = pms.Db.OpenRecordset(strsosq9, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs309.RecordCount > 0 Then
            If I = 2 Then
                lesspercent = rs309.Fields("cash").Value
            End If
            If I = 1 Then
                lesspercent = rs309.Fields("credit").Value
            End If
            pms.less = rs309.Fields("lessby").Value
            DiscountMasterSample = lesspercent
            Exit Function
        End If
        'END CODING FOR PARTY + GROUP


        'CODING FOR PARTY + COMPANY
        strSo527 = "select discount.* from discount where partycode = " & partycode.ToString.Trim & " and companycode=" & compcode.ToString.Trim & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0"

        ' Party+company tier, tried only after product- and group-specific party rows fail.
        rs309 = pms.Db.OpenRecordset(strSo527, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If rs309.RecordCount > 0 Then
            If I = 2 Then
                lesspercent = rs309.Fields("cash").Value
            End If
            If I = 1 Then
                lesspercent = rs309.Fields("credit").Value
            End If
            pms.less = rs309.Fields("lessby").Value
            DiscountMasterSample = lesspercent
            Exit Function
        End If

FINALSOSQ:

        'PRODUCT ONLY
        sq3 = "select discount.* from discount where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode =" & prodcode.ToString.Trim
        ' From here on, rows with partycode 0 apply to any party.
        rs309 = pms.Db.OpenRecordset(sq3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs309.RecordCount > 0 Then
            If I = 2 Then
                lesspercent = rs309.Fields("cash").Value
            End If
            If I = 1 Then
                lesspercent = rs309.Fields("credit").Value
            End If
            pms.less = rs309.Fields("lessby").Value
            DiscountMasterSample = lesspercent
            Exit Function
        End If
        'END OF PRODUCT ONLY

        'GROUP ONLY
        sq3 = "select discount.* from discount where partycode = 0 and groupname ='" & Replace(groupname.Value.Trim, "'", "''") & "' and prodcode=0 and companycode=0"
        ' Group-only tier. It uses the same quote-doubling as the party+group tier.
        rs309 = pms.Db.OpenRecordset(sq3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs309.RecordCount > 0 Then
            If I = 2 Then
                lesspercent = rs309.Fields("cash").Value
            End If
            If I = 1 Then
                lesspercent = rs309.Fields("credit").Value
            End If
            pms.less = rs309.Fields("lessby").Value
            DiscountMasterSample = lesspercent
            Exit Function
        End If
        'END OF GROUP ONLY

        'COMPANY ONLY
        sq3 = "select discount.* from discount where partycode = 0 and companycode =" & compcode.ToString.Trim & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        ' Company-only tier, keyed on the company code read from the product record.
        rs309 = pms.Db.OpenRecordset(sq3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs309.RecordCount > 0 Then
            If I = 2 Then
                lesspercent = rs309.Fields("cash").Value
            End If
            If I = 1 Then
                lesspercent = rs309.Fields("credit").Value
            End If
            pms.less = rs309.Fields("lessby").Value
            DiscountMasterSample = lesspercent
            Exit Function
        End If
        'END OF COMPANY ONLY

        'PARTY ONLY
        sq3 = "select discount.* from discount where partycode =" & partycode.ToString.Trim & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        ' Party-only tier, which applies to any product of this party.
        rs309 = pms.Db.OpenRecordset(sq3, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs309.RecordCount > 0 Then
            If I = 2 Then
                lesspercent = rs309.Fields("cash").Value
            End If
            If I = 1 Then
                lesspercent = rs309.Fields("credit").Value
            End If
            pms.less = rs309.Fields("lessby").Value
            DiscountMasterSample = lesspercent
            Exit Function
        End If
        'END OF PARTY ONLY

        'DEFAULT FOR ALL
        srsq9 = "select discount.* from discount where partycode=0 and companycode=0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0"
        ' Catch-all row with every key 0 and a blank group name. It applies when nothing more
        ' specific exists.
        rs309 = pms.Db.OpenRecordset(srsq9, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If rs309.RecordCount > 0 Then
            If I = 2 Then
                lesspercent = rs309.Fields("cash").Value
            End If
            If I = 1 Then
                lesspercent = rs309.Fields("credit").Value
            End If
            pms.less = rs309.Fields("lessby").Value
            DiscountMasterSample = lesspercent
            Exit Function
        End If
        'END OF DEFAULT FOR ALL

EXITSOSQ:
        ' Reached only when no tier returned. The function result was never assigned, so the
        ' caller receives Nothing.
        rs309 = Nothing
        fgroup = 0
        partyno = Nothing
        lesspercent = 0.0
        prodcode = 0
        partycode = 0
        compcode = 0
        groupname = Nothing
        I = 0
        partyno = Nothing
        strSo527 = Nothing
        strsosq9 = Nothing
        sq = Nothing
        sq1 = Nothing
        sq2 = Nothing
        sq3 = Nothing
        sq4 = Nothing
        srsq9 = Nothing

        'CODING FOR SAMPLE FROM DISCOUNT DEFINITION OR SCHEME
    End Function
#End Region

#Region "FreeCalSample"
    ''' <summary>
    ''' Reads the same form controls as SampleSchemeChange: product text, Text80 as the pnoon key
    ''' and Text6 as the date. Returns without assigning a result.
    ''' </summary>
    Function FreeCalSample(ByVal Form305 As Object)

        On Error Resume Next
        Dim rs309 As Microsoft.Office.Interop.Access.Dao.Recordset

        Dim pno, sql As String
        pno = String.Empty
        sql = String.Empty

        pno = CType(Form305.TextPrd.Text, String)
        If pno = "" Then Exit Function

        ' Val yields 0 for non-numeric text, so such input queries schemes with pnoon 0.
        Dim pcode As Integer = Val(Form305.Text80.Text)

        If DateFormatDll.Module1.IsMaskDateBlank(Form305.Text6) Then
            Exit Function
        End If

        Dim tranD As Date = CType(Form305.Text6.Text, Date)
        rs309 = Nothing

        ' The date literal is built from character positions of the date's culture-dependent
        ' string: characters 4-5, then 1-2, then 7-10, joined with hyphens. A "dd/MM/yyyy" string
        ' therefore becomes "MM-dd-yyyy", the month-first order Access expects.
        sql = "select scheme.* from scheme where ((#" & Mid(tranD.ToString, 4, 2) + "-" & Mid(tranD.ToString, 1, 2) & "-" & Mid(tranD.ToString, 7, 4) & "# between from and to) or (#" & Mid(tranD.ToString, 4, 2) + "-" & Mid(tranD.ToString, 1, 2) & "-" & Mid(tranD.ToString, 7, 4) & "# <= to and from=null) or (#" & Mid(tranD.ToString, 4, 2) + "-" & Mid(tranD.ToString, 1, 2) & "-" & Mid(tranD.ToString, 7, 4) & "# >= from and to=null)) and pnoon=" & pcode.ToString.Trim & " order by orderby desc "
        rs309 = pms.Db.OpenRecordset(sql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        rs309 = Nothing
        pno = Nothing
        pcode = 0
        tranD = Nothing
        sql = Nothing

    End Function
#End Region

End Module
