' Keeps invoice bookkeeping tables in step through the shared connection G_Con: a per-invoice row
' in a temp invoice table, and the Invmaxno rows holding the highest invoice number and date for
' each invoice type and series. Invoice numbers arrive as the series text followed by digits, and
' the routines strip the series and take Val of the rest as the counter. SK_SaveInvMaxNoForSale
' raises a stored maximum when a larger number is saved. Sk_TypeMaxnoForSale raises it too, but
' rebuilds it from the source table when the number equals the stored maximum.
' SK_NewMultiIntSNoSALEMONEY claims the next free [money] serial by inserting a claim row into
' XXX, retrying higher numbers on collision; every routine runs under On Error Resume Next.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports ADODB
Partial Module Sk_Mod_Req_Globalfunction
    ''' <summary>
    ''' With WhatToDo "ADD", inserts a row for invno unless one already exists for the same invno
    ''' and type; any other WhatToDo value deletes that row instead.
    ''' </summary>
    Public Sub asPrepairTempInvoice(ByVal InvType As String, ByVal invno As String, ByVal BillSeries As String, ByVal invDate As String, Optional ByVal WhatToDo As String = "ADD")
        On Error Resume Next
        Dim SVAR As Object
        Dim strsql As String = String.Empty
        Dim rssup As New ADODB.Recordset
        Dim asTable As String

        Dim invdatec As Date
        Dim aInvNo As Integer

        invno = LTrim(RTrim(invno))
        BillSeries = LTrim(RTrim(BillSeries))
        ' The counter is the invoice number with the series removed: invno "A105" with series "A"
        ' gives "105" and then 105. Replace removes every occurrence of the series, and Val stops
        ' at the first non-digit.
        aInvNo = Val(Replace(invno, BillSeries, ""))
        ' Implicit string-to-Date conversion; if the text does not parse, the error is skipped and
        ' invdatec keeps its default value.
        invdatec = invDate

        asTable = " tempinvoice "
        ' Any type other than "TOUT" uses tempinvoice.
        If InvType = "SALE" Then
            asTable = " tempinvoice "
        ElseIf InvType = "TOUT" Then
            asTable = " tempinvoicetout "
        End If

        If WhatToDo = "ADD" Then
' The insert is re-verified by a second read below, and control returns here until that read finds
' the row.
ReCall:
            strsql = "select * from " & asTable & " where invno='" & Replace(invno, "'", "''") & "' and itype='" & Replace(InvType, "'", "''") & "'"
            SVAR = 0
            G_Con.BeginTrans()
            ' A static cursor (3) gives a real RecordCount, which the existence test below depends
            ' on.
            rssup.Open(strsql, G_Con, 3, 3)
            SVAR = rssup.RecordCount
            ' Adds a row only when none exists, so repeated ADD calls for one invoice leave a
            ' single row.
            If SVAR = 0 Then
                rssup.AddNew()
                rssup("itype").Value = InvType
                rssup("invno").Value = invno
                rssup("seriesname").Value = BillSeries
                rssup("csno").Value = aInvNo
                rssup("invdate").Value = invdatec
                rssup.UpdateBatch()
                rssup.UpdateBatch()
            End If
            G_Con.CommitTrans()
            rssup.Close()
            ' A fresh recordset re-reads the table after the commit to confirm the row is really
            ' there.
            rssup = New ADODB.Recordset
            With rssup
                strsql = "select * from " & asTable & " where invno='" & Replace(invno, "'", "''") & "' and itype='" & Replace(InvType, "'", "''") & "'"
                rssup.Open(strsql, G_Con)
            End With
            SVAR = 0
            SVAR = rssup.RecordCount
            rssup.Close()
            If SVAR = 0 Then GoTo ReCall
        Else
            ' Jet/Access delete syntax, scoped to this invoice number and type.
            strsql = "DELETE * FROM " & asTable & " WHERE INVNO='" & Replace(invno, "'", "''") & "' AND ITYPE='" & Replace(InvType, "'", "''") & "'"
            G_Con.BeginTrans()
            G_Con.Execute(strsql)
            G_Con.CommitTrans()
        End If

    End Sub


    ''' <summary>
    ''' Records P_Sno in Invmaxno for the type, and also the series when one is given. Returns True
    ''' only when a row is inserted or raised. P_Sno is ByRef and is rewritten with the series
    ''' removed once an existing row has a smaller stored number.
    ''' </summary>
    Public Function SK_SaveInvMaxNoForSale(ByVal P_Type As String, ByVal P_Series As String, ByRef P_Sno As Object, ByVal P_Cnn As ADODB.Connection, ByVal invDate As Object) As Boolean
        On Error Resume Next
        SK_SaveInvMaxNoForSale = False
        Dim rssk As New ADODB.Recordset
        Dim SL As Object
        Dim TL As Object
        Dim SV As Object
        Dim SV1 As Object
        Dim LTCM As Object
        Dim LTCN As Object

        Dim ASR As String = String.Empty

        G_Con.BeginTrans()
        If P_Series <> "" Then
            rssk.Open("Select * From Invmaxno Where Itype = '" & Replace(P_Type, "'", "''") & "' And SeriesN = '" & Replace(P_Series, "'", "''") & "'", G_Con, 3, 2)
            ' Digits after the series prefix: series "B" and P_Sno "B42" give Mid from position 2,
            ' which is "42".
            ASR = Mid(P_Sno, Len(P_Series) + 1)
        Else
            ' Without a series the row is matched on type alone, and the first matching row is the
            ' one compared and updated.
            rssk.Open("Select * From Invmaxno Where Itype = '" & Replace(P_Type, "'", "''") & "'", G_Con, 3, 2)
            ASR = P_Sno
        End If

        ' LTCN first holds the match count; it is reused below as a string length.
        LTCN = rssk.RecordCount
        If LTCN = 0 Then
            rssk.AddNew()

            If LTrim(RTrim(P_Type)) <> "" Then
                rssk.Fields("Itype").Value = P_Type
            End If
            If LTrim(RTrim(P_Series)) <> "" Then
                rssk.Fields("SeriesN").Value = P_Series
            End If
            If LTrim(RTrim(P_Sno)) <> "" Then
                rssk.Fields("Sno").Value = LTrim(RTrim(ASR))

            End If
            rssk.Fields("maxinvdate").Value = CDate(invDate)
            rssk.UpdateBatch()
            SK_SaveInvMaxNoForSale = True
        Else

            ' Goes further only when the stored SNO is below the new number; an equal or larger
            ' stored value leaves the row untouched and the result False.
            If rssk.Fields("SNO").Value < Val(ASR) Then
                SL = rssk.Fields("SeriesN")
                TL = rssk.Fields("Sno")
                ' SV1 is the rightmost part of P_Sno after dropping as many characters as the
                ' series has: "B42" with series "B" gives length 3 minus 1, so "42".
                LTCM = Len(Trim(P_Series))
                LTCN = Len(LTrim(RTrim(P_Sno)))
                If LTCN >= LTCM Then
                    SV1 = Right(LTrim(RTrim(P_Sno)), LTCN - LTCM)
                Else
                    SV1 = 0

                End If

                ' TL is the Field object itself, so this tests the field reference, not its value.
                If TL Is Nothing Then

                Else
                    LTCM = Len(Trim(TL.Value))
                End If
                If Not (TL Is Nothing) Then
                    If LTCM >= Len(Trim(P_Series)) Then
                        ' SV takes the stored Sno with as many characters dropped as the series
                        ' has: stored "140" with series "B" gives "40".
                        SV = Right(TL.Value, LTCM - Len(Trim(P_Series)))
                    Else
                        SV = 0
                    End If
                End If

                ' The caller sees this stripped P_Sno even when the SV1 > SV check below blocks
                ' the update.
                P_Sno = Trim(Replace(P_Sno, P_Series, ""))
                ' A second gate: the row is written only when the new numeric part exceeds the
                ' stored one.
                If Val(SV1) > Val(SV) Then
                    If LTrim(RTrim(P_Type)) <> "" Then
                        rssk.Fields("Itype").Value = P_Type
                    End If
                    If LTrim(RTrim(P_Series)) <> "" Then
                        rssk.Fields("SeriesN").Value = P_Series
                    End If
                    If LTrim(RTrim(P_Sno)) <> "" Then
                        rssk.Fields("Sno").Value = LTrim(RTrim(ASR))

                    End If
                    ' maxinvdate only moves forward: it is filled when null and replaced only by a
                    ' later date.
                    If IsDBNull(rssk.Fields("maxinvdate").Value) Then
                        rssk.Fields("maxinvdate").Value = CDate(invDate)
                    Else
                        If rssk.Fields("maxinvdate").Value < CDate(invDate) Then
                            rssk.Fields("maxinvdate").Value = CDate(invDate)

                        End If
                    End If
                    rssk.UpdateBatch()
                    SK_SaveInvMaxNoForSale = True
                End If
            End If

        End If
        rssk.Close()
        ' The commit runs on every path, including when nothing was written.
        G_Con.CommitTrans()
    End Function


    ''' <summary>
    ''' Brings the Invmaxno row for asInvType and BillSeries in line with invno. A stored sno below
    ''' the number is raised, together with the invoice date.
    ''' </summary>
    Public Function Sk_TypeMaxnoForSale(ByVal invno As Object, ByVal BillSeries As Object, ByVal invDate As Object, Optional ByVal asInvType As String = "SALE")
        On Error Resume Next
        Dim strsql As String
        Dim rssup As New ADODB.Recordset

        Dim SVAR As Object

        Dim aInvNo As Integer
        Dim asTable As String

        strsql = String.Empty
        BillSeries = Trim(BillSeries)
        aInvNo = Val(Replace(invno, BillSeries, ""))
        asTable = ""
        If asInvType = "SALE" Then
            asTable = "sale"
        ElseIf asInvType = "TOUT" Then
            asTable = " transferout "
        End If
        ' The iif maps a null SERIESN to '', so an empty BillSeries matches rows stored without a
        ' series.
        strsql = "select * from invmaxno where itype='" & Replace(asInvType, "'", "''") & "' AND iif(SERIESN is null,'',seriesn)='" & Replace(Trim(BillSeries), "'", "''") & "'"

        G_Con.BeginTrans()
        rssup.Open(strsql, G_Con, 3, 2)
        If rssup.RecordCount > 0 Then
            If Not rssup.EOF Then
                If rssup.Fields("sno").Value < aInvNo Then
                    ' The date is written month-first inside # delimiters, the Access literal
                    ' form, whatever the locale.
                    strsql = "Update invmaxno set sno=" & aInvNo & ",maxinvdate=#" & Format(CDate(invDate), "MM/dd/yyyy") & "# where itype='" & Replace(asInvType, "'", "''") & "' AND iif(SERIESN is null,'',seriesn)='" & Replace(BillSeries, "'", "''") & "' "
                    Db.Execute(strsql)
                ElseIf rssup.Fields("sno").Value = aInvNo Then
                    ' MAX(CSNO) and MAX(invdate) come from the table chosen above ("sale" for
                    ' SALE, transferout for TOUT), filtered by series.
                    strsql = "select '" & Replace(asInvType, "'", "''") & "' AS ITYPE, MAX(CSNO) as INVNO, MAX(invdate) as idate FROM " & asTable & " where seriesname='" & Replace(BillSeries, "'", "''") & "'"
                    Dim ab As Microsoft.Office.Interop.Access.Dao.Recordset = Db.OpenRecordset(strsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                    If ab.RecordCount > 0 Then
                        ' The aggregate returns one row even when nothing matches, with a null
                        ' INVNO. In that case no invoice is left for the series, and the Invmaxno
                        ' row is deleted.
                        If Not IsDBNull(ab.Fields("invno").Value) Then
                            ' The two maxima are taken independently, so the stored date may
                            ' belong to a different invoice than the stored number.
                            strsql = "Update invmaxno set sno=" & ab.Fields("invno").Value & ",maxinvdate=#" & Format(ab.Fields("idate").Value, "MM/dd/yyyy") & "# where iif(SERIESN is null,'',seriesn)='" & Replace(BillSeries, "'", "''") & "' and itype='" & Replace(asInvType, "'", "''") & "'"
                        Else
                            strsql = "delete * from invmaxno where iif(SERIESN is null,'',seriesn)='" & Replace(BillSeries, "'", "''") & "' and itype='" & Replace(asInvType, "'", "''") & "'"
                        End If
                        G_Con.Execute(strsql)
                    End If

                End If
            End If
        End If
        G_Con.CommitTrans()
        rssup.Close()

        Return SVAR
    End Function

    ''' <summary>
    ''' Reserves and returns the next serial for [money] by inserting a claim row "[money]N" into
    ''' XXX. The first guess is mytable9's last csno plus 1, with later guesses taken from [money]
    ''' itself.
    ''' </summary>
    Public Function SK_NewMultiIntSNoSALEMONEY() As Object
        On Error Resume Next
        Dim bCnt As Object
        Dim sv As Object
        Dim RecCnt As Integer
        Dim SN As Integer = 0

        Dim SysName As String = String.Empty

        Dim objWsh As New IWshRuntimeLibrary.WshNetwork
        ' The workstation name goes into CL on the claim row.
        SysName = objWsh.ComputerName

        Dim rsM As New ADODB.Recordset
        Dim strsql As String = String.Empty

        Dim sv2 As Object

        Dim XTab As String = String.Empty
        Dim InslName As String = String.Empty
        XTab = "[money]"
        Dim AX As Object

        Dim OIlsl As Integer = 0

        ' Index money2 is used only to read the last csno, and money1 is set again afterwards.
        mytable9.Index = "money2"
        mytable9.MoveLast()


        SN = mytable9.Fields("csno").Value

        OIlsl = SN + 1

        mytable9.Index = "money1"


        ' For example, last csno 57 gives OIlsl 58 and the claim key "[money]58".
        InslName = XTab & CStr(OIlsl)
        strsql = "Select * from XXX Where " & _
                     "Sno = '" & InslName & "'"


        rsM.Open(strsql, G_Con, 3, 2)

        RecCnt = rsM.RecordCount


        If RecCnt = 0 Then
            rsM.AddNew()

            rsM.Fields("Sno").Value = InslName
            rsM.Fields("No").Value = OIlsl
            rsM.Fields("Name").Value = XTab


            rsM.Fields("CL").Value = SysName

            sv2 = ""


            ' Reading the Date field's name fails silently when the field is absent, leaving sv2
            ' "", so Date and Time are written only when the field exists.
            sv2 = rsM.Fields("Date").Name

            If LTrim(RTrim(sv2)) <> "" Then


                rsM.Fields("Date").Value = Format(Today, "dd/MM/yyyy")

                rsM.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
            End If

            ' Checked again just before Update, so a key claimed by another station since the open
            ' is not overwritten.
            If SK_StrSnoExist(InslName, "Sno", "XXX", G_Con) = False Then

                ' From here a failed Update jumps to the handler below instead of being ignored.
                On Error GoTo SK_NewMultiIntSNo

                rsM.Update()
                SK_NewMultiIntSNoSALEMONEY = OIlsl
                rsM.Close()
                Exit Function
            Else
                rsM.CancelUpdate()
                rsM.Close()
            End If
        Else
            rsM.Close()
        End If
' On the first pass (sv empty, Val 0) the number restarts from max(val(mno)) in [money] plus 1.
' Later passes step upward until SK_StrSnoExist reports the key free.
StrUpRecordMax:
        If Val(sv) = 0 Then
            strsql = "Select max(val(mno)) as sv From " & XTab & " "
            rsM.Open(strsql, G_Con, 3, -1)
            ' An empty table yields a null MAX whose text is "", so numbering starts at 1.
            If ((rsM(0).Value).ToString()) <> "" Then
                OIlsl = rsM(0).Value
            Else
                OIlsl = 0
            End If

            OIlsl = OIlsl + 1
            rsM.Close()
            sv = 1
        Else
            bCnt = 5
            ' Incremented before probing so the number just rejected is not tried again.
            OIlsl = OIlsl + 1

            While Not (bCnt = 0)
                InslName = XTab & CStr(OIlsl)

                If SK_StrSnoExist(InslName, "Sno", "XXX", G_Con) = False Then

                    bCnt = 0
                Else
                    OIlsl = OIlsl + 1
                End If
            End While
        End If
        InslName = XTab & _
             CStr(OIlsl)
        rsM.Open("Select * from XXX Where " & _
            "Sno = '" & InslName & "'", G_Con, 3, 2)

        RecCnt = rsM.RecordCount


        If RecCnt = 0 Then
            rsM.AddNew()

            rsM.Fields("Sno").Value = InslName
            rsM.Fields("No").Value = OIlsl
            rsM.Fields("Name").Value = XTab


            rsM.Fields("CL").Value = SysName


            sv2 = ""

            sv2 = rsM.Fields("Date").Name

            If LTrim(RTrim(sv2)) <> "" Then


                rsM.Fields("Date").Value = Format(Today, "dd/MM/yyyy")


                rsM.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
            End If

            If SK_StrSnoExist(InslName, "Sno", "XXX", G_Con) = False Then

                On Error GoTo SK_NewMultiIntSNo

                rsM.Update()
                SK_NewMultiIntSNoSALEMONEY = OIlsl
                rsM.Close()
                Exit Function
            Else
                rsM.CancelUpdate()
                rsM.Close()
                ' The key was taken in the meantime, so a new number is chosen.
                GoTo StrUpRecordMax
            End If
        Else
            rsM.Close()
            GoTo StrUpRecordMax
        End If


' Only the error number tested here is retried: the pending row is cancelled and a new number is
' chosen the same way as above. This branch starts probing at the current OIlsl without first
' adding 1.
SK_NewMultiIntSNo:
        If Err.Number = -2147217887 Then
            rsM.CancelUpdate()
            rsM.Close()
            If Val(sv) = 0 Then
                strsql = "Select max(val(mno)) as sv From " & XTab & " "
                rsM.Open(strsql, G_Con, 3, -1)
                If ((rsM(0).Value).ToString()) <> "" Then
                    OIlsl = (rsM(0).Value)
                Else
                    OIlsl = 0
                End If

                OIlsl = OIlsl + 1
                rsM.Close()
                sv = 1
            Else
                bCnt = 5
                While Not (bCnt = 0)
                    InslName = XTab & CStr(OIlsl)

                    If SK_StrSnoExist(InslName, "Sno", "XXX", G_Con) = False Then

                        bCnt = 0
                    Else
                        OIlsl = OIlsl + 1
                    End If
                End While
            End If
            InslName = XTab & _
                 CStr(OIlsl)
            rsM.Open("Select * from XXX Where " & _
                "Sno = '" & InslName & "'", G_Con, 3, 2)

            RecCnt = rsM.RecordCount


            If RecCnt = 0 Then
                rsM.AddNew()

                rsM.Fields("Sno").Value = InslName
                rsM.Fields("No").Value = OIlsl
                rsM.Fields("Name").Value = XTab


                rsM.Fields("CL").Value = SysName

                AX = ""
                AX = rsM.Fields("Date").Name

                If LTrim(RTrim(AX)) <> "" Then


                    rsM.Fields("Date").Value = Format(Today, "dd/MM/yyyy")


                    rsM.Fields("Time").Value = Format(TimeOfDay, "hh:mm:ss tt")
                End If

                If SK_StrSnoExist(InslName, "Sno", "XXX", G_Con) = False Then

                    On Error GoTo SK_NewMultiIntSNo

                    rsM.Update()
                    SK_NewMultiIntSNoSALEMONEY = OIlsl
                    rsM.Close()
                    Exit Function
                Else
                    rsM.CancelUpdate()
                    rsM.Close()
                    GoTo StrUpRecordMax
                End If

            Else

                rsM.Close()
                GoTo StrUpRecordMax

            End If

        End If
        ' Any other error continues after the statement that failed.
        Resume Next

    End Function



End Module
