' Turns selected payment, journal and receipt records into an XML import envelope, and starts
' electronic-invoice generation for a sale. pmsCreateXmlForVoucher passes the selected numbers to
' pmsBindInList, which turns them into positional parameters. It then loads joined header, detail
' and party rows, groups them by mno, and writes one envelope file under the application's startup
' folder. dmGetTaxName and fnGetPostingInAccountName look up party names from the shared party
' table or the tax plan. MRV_EInvoicingSystemFormB opens the shared connection, checks three
' tables, hands off to MRV_FormBEInvoiceSystem_20042021, and returns the class's json field
' through its ByRef argument.
#Region "Imports"
Option Explicit On

Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
#End Region

Partial Public Class clsPmsToTallyExport

    ''' <summary>
    ''' Returns the number of joined detail rows exported, not the number of vouchers; early exits
    ''' return the Integer default of 0. isInventory is never read here.
    ''' </summary>
    Public Function pmsCreateXmlForVoucher(ByVal VCHTYPE As String, ByVal snoList As String,
                                        Optional ByVal isInventory As Boolean = False,
                                        Optional ShowSuccessAlert As Boolean = True,
                                        Optional ByVal ProgBar As System.Windows.Forms.ToolStripProgressBar = Nothing,
                                        Optional ByVal tssProPer As System.Windows.Forms.ToolStripStatusLabel = Nothing) As Integer
        '28-09-2018
        Dim dt As New DataTable, NewDt As New DataTable, dtPname As New DataTable, dt1 As New DataTable
        Dim da As New OleDb.OleDbDataAdapter
        Dim Selectstr As String = String.Empty, ComName As String = String.Empty
        Dim SbValue As New Text.StringBuilder
        ' The first company row's name becomes SVCURRENTCOMPANY in the envelope header; with no
        ' company row it stays empty.
        da = New OleDb.OleDbDataAdapter("select name from company ", ADOStrcnn)
        da.Fill(dtPname)
        If dtPname.Rows.Count > 0 Then
            ComName = dtPname.Rows(0).Item("name").ToString
        End If
        Dim txtfilename As String = String.Empty
        Dim dtVoucherNew, dtVoucher As DataTable
        Dim dr As DataRow
        Dim dt3, dt4 As Double
        Dim lpj As New OleDb.OleDbConnection
        lpj.ConnectionString = ADOStrcnn
        ' With valid dates the one-day shift is undone by the clamps below, so the shared cdt1 and
        ' cdt2 end equal to yearfrom and yearto.
        cdt1 = CDate(Mytable1000.Fields("yearfrom").Value).AddDays(-1)
        cdt2 = CDate(Mytable1000.Fields("yearto").Value).AddDays(1)
        If cdt1 < Mytable1000.Fields("yearfrom").Value Then cdt1 = Mytable1000.Fields("yearfrom").Value
        If cdt2 > Mytable1000.Fields("yearto").Value Then cdt2 = Mytable1000.Fields("yearto").Value
        Dim vType As String
        Dim selectCmd As New OleDb.OleDbCommand()
        selectCmd.Connection = lpj
        ' This must run before the command executes: it adds one OleDb parameter per selected
        ' number and returns matching "?" marks, and OleDb binds them by position.
        Dim inList As String = pmsBindInList(selectCmd, snoList)
        ' vType is the voucher type name used for REPORTNAME, the VCHTYPE attribute and
        ' VOUCHERTYPENAME: VOUCHER maps to Payment, JOURNAL to journal, MONEY to Receipt.
        If VCHTYPE = "VOUCHER" Then
            ' The left joins keep a header with no detail or party row. Its pname and amounts then
            ' come back as DBNull and print as empty text below.
            Selectstr = "select A.mno,A.mdate,P.pname,B.dramount,B.cramount,A.narration from ((voucher as A left join voucherDetail as B on A.mno = B.mno)  left join party as P on B.pcode=P.pcode) where A.mno in (" & inList & ")"
            vType = "Payment"
        ElseIf VCHTYPE = "JOURNAL" Then
            Selectstr = "select A.mno,A.mdate,P.pname,B.dramount,B.cramount,A.narration from ((Journal as A left join JournalDetail as B on A.mno = B.mno)  left join party as P on B.pcode=P.pcode) where A.mno in (" & inList & ")"
            vType = "journal"
        ElseIf VCHTYPE = "MONEY" Then
            Selectstr = "select A.mno,A.mdate,P.pname,B.dramount,B.cramount,A.narration from (([Money] as A left join MoneyDetail as B on A.mno = B.mno)  left join party as P on B.pcode=P.pcode) where A.mno in (" & inList & ")"
            vType = "Receipt"
        End If
        selectCmd.CommandText = Selectstr
        da = New OleDb.OleDbDataAdapter(selectCmd)
        da.Fill(dt)

        ' No matching rows means no message, no file, and a return value of 0.
        If dt.Rows.Count = 0 Then
            Exit Function
        End If

        If dt.Rows.Count > 8000 Then
            Call ShowCustomeMsgBoxJK("" & VCHTYPE & " Selection Limit is 3000." & vbCr & "Please Select Less Than 3000 " & VCHTYPE & ".", " &OK", "Limit Reached.", "", "1", enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
            Exit Function
        Else
            If dt.Rows.Count = 0 Then
                MessageBox.Show("Record Not Exist.") : Exit Function
            Else

                If VCHTYPE = "VOUCHER" Then
                    ' The file is named after the mno of the last fetched row, and the query has
                    ' no ORDER BY. Writing a later batch whose last row has the same mno replaces
                    ' the earlier file.
                    txtfilename = "Payment_Voucher_" & dt.Rows(dt.Rows.Count - 1)("MNO").ToString & ".xml"
                ElseIf VCHTYPE = "JOURNAL" Then
                    txtfilename = "journal_" & dt.Rows(dt.Rows.Count - 1)("MNO").ToString & ".xml"
                ElseIf VCHTYPE = "MONEY" Then
                    txtfilename = "Receipt_" & dt.Rows(dt.Rows.Count - 1)("MNO").ToString & ".xml"
                End If


                ' Envelope header and request description are written once; each voucher is added
                ' as its own TALLYMESSAGE inside REQUESTDATA.
                SbValue.Append("<ENVELOPE> " & vbCrLf)
                SbValue.Append("<HEADER> " & vbCrLf)
                SbValue.Append("<TALLYREQUEST>Import Data</TALLYREQUEST> " & vbCrLf)
                SbValue.Append("</HEADER> " & vbCrLf)
                SbValue.Append("<BODY> " & vbCrLf)
                SbValue.Append("<IMPORTDATA> " & vbCrLf)
                SbValue.Append("<REQUESTDESC> " & vbCrLf)
                SbValue.Append("<REPORTNAME>" & vType & "</REPORTNAME> " & vbCrLf)
                SbValue.Append("<STATICVARIABLES> " & vbCrLf)
                SbValue.Append("<SVCURRENTCOMPANY>" & ComName & "</SVCURRENTCOMPANY> " & vbCrLf)
                SbValue.Append("</STATICVARIABLES> " & vbCrLf)
                SbValue.Append("</REQUESTDESC> " & vbCrLf)
                SbValue.Append("<REQUESTDATA> " & vbCrLf)

                Dim dtVouch1 As New DataTable
                Dim dvMno As New DataView
                dvMno = dt.DefaultView
                ' Distinct mno values in first-seen order, so each voucher is written once however
                ' many detail lines it has.
                dtVouch1 = dvMno.ToTable(True, "mno")
                For kj = 0 To dtVouch1.Rows.Count - 1
                    Dim lnIn As DataRow()
                    ' The quoted literal is converted to the mno column's type by the DataTable
                    ' expression, so mno 15 matches "mno='15'".
                    lnIn = dt.Select("mno='" & dtVouch1.Rows(kj).Item("mno").ToString & "'")
                    SbValue.Append("<TALLYMESSAGE xmlns:UDF =""TallyUDF"">" & vbCrLf)
                    ' REMOTEID and GUID are both VCHTYPE plus mno, for example JOURNAL-15, so
                    ' exporting the same voucher again produces the same identifiers. Header
                    ' values come from the group's first row.
                    SbValue.Append("<VOUCHER REMOTEID=""" & VCHTYPE & "-" & lnIn(0).Item("mno") & """ VCHTYPE=""" & vType & """ ACTION=""Create"">" & vbCrLf)
                    SbValue.Append("<DATE>" & Format(lnIn(0)("mdate"), "yyyyMMdd") & "</DATE> " & vbCrLf)
                    SbValue.Append("<GUID>" & VCHTYPE & "-" & lnIn(0).Item("mno") & "</GUID> " & vbCrLf)
                    ' "&" is escaped before "<" and ">" are removed, so the inserted "&amp;" is
                    ' not touched again. Quotes are left here and handled when the file is
                    ' written.
                    SbValue.Append("<NARRATION>" & Replace(Replace(Replace(lnIn(0).Item("narration").ToString, "&", "&amp;"), "<", ""), ">", "") & "</NARRATION> " & vbCrLf)
                    SbValue.Append("<VOUCHERTYPENAME>" & vType & "</VOUCHERTYPENAME> " & vbCrLf)
                    SbValue.Append("<VOUCHERNUMBER>" & lnIn(0).Item("mno").ToString & "</VOUCHERNUMBER> " & vbCrLf)
                    ' The party ledger is the pname of the voucher's first detail row, which may
                    ' equal any ledger line below.
                    SbValue.Append("<PARTYLEDGERNAME>" & Replace(Replace(Replace(lnIn(0).Item("pname").ToString, "&", "&amp;"), "<", ""), ">", "") & "</PARTYLEDGERNAME> " & vbCrLf)
                    SbValue.Append("<CSTFORMISSUETYPE/> " & vbCrLf)
                    SbValue.Append("<CSTFORMRECVTYPE/> " & vbCrLf)
                    SbValue.Append("<FBTPAYMENTTYPE>Default</FBTPAYMENTTYPE> " & vbCrLf)
                    SbValue.Append("<VCHGSTCLASS/> " & vbCrLf)
                    SbValue.Append("<DIFFACTUALQTY>No</DIFFACTUALQTY> " & vbCrLf)
                    SbValue.Append("<AUDITED>No</AUDITED> " & vbCrLf)
                    SbValue.Append("<FORJOBCOSTING>No</FORJOBCOSTING> " & vbCrLf)
                    SbValue.Append("<ISOPTIONAL>No</ISOPTIONAL> " & vbCrLf)
                    SbValue.Append("<EFFECTIVEDATE>" & Format(lnIn(0)("mdate"), "yyyyMMdd") & "</EFFECTIVEDATE> " & vbCrLf)
                    SbValue.Append("<USEFORINTEREST>No</USEFORINTEREST> " & vbCrLf)
                    SbValue.Append("<USEFORGAINLOSS>No</USEFORGAINLOSS> " & vbCrLf)
                    SbValue.Append("<USEFORGODOWNTRANSFER>No</USEFORGODOWNTRANSFER> " & vbCrLf)
                    SbValue.Append("<USEFORCOMPOUND>No</USEFORCOMPOUND> " & vbCrLf)
                    SbValue.Append("<ALTERID>21</ALTERID> " & vbCrLf)
                    SbValue.Append("<EXCISEOPENING>No</EXCISEOPENING> " & vbCrLf)
                    SbValue.Append("<USEFORFINALPRODUCTION>No</USEFORFINALPRODUCTION> " & vbCrLf)
                    SbValue.Append("<ISCANCELLED>No</ISCANCELLED> " & vbCrLf)
                    SbValue.Append("<HASCASHFLOW>No</HASCASHFLOW> " & vbCrLf)
                    SbValue.Append("<ISPOSTDATED>No</ISPOSTDATED> " & vbCrLf)
                    SbValue.Append("<USETRACKINGNUMBER>No</USETRACKINGNUMBER> " & vbCrLf)
                    SbValue.Append("<ISINVOICE>No</ISINVOICE> " & vbCrLf)
                    SbValue.Append("<MFGJOURNAL>No</MFGJOURNAL> " & vbCrLf)
                    SbValue.Append("<HASDISCOUNTS>No</HASDISCOUNTS> " & vbCrLf)
                    SbValue.Append("<ASPAYSLIP>No</ASPAYSLIP> " & vbCrLf)
                    SbValue.Append("<ISCOSTCENTRE>No</ISCOSTCENTRE> " & vbCrLf)
                    SbValue.Append("<ISDELETED>No</ISDELETED> " & vbCrLf)
                    SbValue.Append("<ASORIGINAL>No</ASORIGINAL> " & vbCrLf)
                    ' Each detail row becomes one ledger entry under the voucher.
                    For Each row As DataRow In lnIn
                        SbValue.Append("<ALLLEDGERENTRIES.LIST> " & vbCrLf)
                        SbValue.Append("<LEDGERNAME>" & Replace(Replace(Replace(row.Item("pname").ToString, "&", "&amp;"), "<", ""), ">", "") & "</LEDGERNAME> " & vbCrLf)
                        SbValue.Append("<GSTCLASS/> " & vbCrLf)
                        ' Credit is tested first, so a row with both amounts positive counts as
                        ' credit. A row with neither positive writes neither ISDEEMEDPOSITIVE nor
                        ' AMOUNT.
                        If Val(row.Item("cramount").ToString) > 0 Then
                            SbValue.Append("<ISDEEMEDPOSITIVE>No</ISDEEMEDPOSITIVE> " & vbCrLf)
                        ElseIf Val(row.Item("dramount").ToString) > 0 Then
                            SbValue.Append("<ISDEEMEDPOSITIVE>Yes</ISDEEMEDPOSITIVE> " & vbCrLf)
                        End If
                        SbValue.Append("<LEDGERFROMITEM>No</LEDGERFROMITEM> " & vbCrLf)
                        SbValue.Append("<REMOVEZEROENTRIES>No</REMOVEZEROENTRIES> " & vbCrLf)
                        SbValue.Append("<ISPARTYLEDGER>Yes</ISPARTYLEDGER> " & vbCrLf)
                        If Val(row.Item("cramount").ToString) > 0 Then
                            ' Amounts are written from the raw field text, not from Val: cramount
                            ' 500 gives AMOUNT 500 and ISDEEMEDPOSITIVE No, while dramount 500
                            ' gives AMOUNT -500 and Yes.
                            SbValue.Append("<AMOUNT>" & row.Item("cramount").ToString & "</AMOUNT> " & vbCrLf)
                        ElseIf Val(row.Item("dramount").ToString) > 0 Then
                            SbValue.Append("<AMOUNT>-" & row.Item("dramount").ToString & "</AMOUNT> " & vbCrLf)
                        End If
                        SbValue.Append("</ALLLEDGERENTRIES.LIST> " & vbCrLf)
                    Next

                    SbValue.Append("</VOUCHER> " & vbCrLf)
                    SbValue.Append("</TALLYMESSAGE> " & vbCrLf)
                Next

                SbValue.Append("</REQUESTDATA> " & vbCrLf)
                SbValue.Append("</IMPORTDATA> " & vbCrLf)
                SbValue.Append("</BODY> " & vbCrLf)
                SbValue.Append("</ENVELOPE> " & vbCrLf)

                ' The export folder is created on first use so the write below has a target.
                If Not (System.IO.Directory.Exists(Application.StartupPath & "\OPERATION\TALLYXML")) Then
                    System.IO.Directory.CreateDirectory(Application.StartupPath & "\OPERATION\TALLYXML")
                End If
                ' Append is False, so an existing file with this name is overwritten. Every single
                ' quote in the document becomes a double quote, so a name such as O'Neil is
                ' written as O"Neil.
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\OPERATION\TALLYXML\" & txtfilename, SbValue.ToString.Replace("'", """"), False)
                If ShowSuccessAlert Then
                    Dim msx As DialogResult
                    ' No is the default button, so pressing Enter leaves Explorer closed.
                    msx = MessageBox.Show("XML Created Successfully at location" & vbCr & ":-" & Application.StartupPath & "\OPERATION\TALLYXML\" & txtfilename & vbCr & vbCr & "Do you want to open file location?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                    If msx = DialogResult.Yes Then
                        Process.Start(Application.StartupPath & "\OPERATION\TALLYXML")
                    End If
                End If

                ' Only ProgBar is tested, yet tssProPer is also touched, so callers pass both or
                ' neither.
                If ProgBar IsNot Nothing Then
                    tssProPer.Text = ""
                    tssProPer.Visible = False
                    ProgBar.Value = 0
                    ProgBar.Visible = False
                End If
                ' For example, 3 vouchers with 2 detail lines each return 6.
                pmsCreateXmlForVoucher = dt.Rows.Count
            End If
        End If
    End Function
    ''' <summary>
    ''' Splits on commas, trims, and skips blank items. A quoted item becomes a string with doubled
    ''' quotes undone; other items become a Long, then an invariant-culture Double, else the raw
    ''' text. "12, 'A''B', 3.5" adds 12, "A'B" and 3.5 and returns "?,?,?". Nothing or "" adds no
    ''' parameters and returns "".
    ''' </summary>
    Private Shared Function pmsBindInList(ByVal cmd As OleDb.OleDbCommand, ByVal valueList As String) As String
        Dim marks As New System.Collections.Generic.List(Of String)
        For Each part As String In If(valueList, "").Split(","c)
            Dim item As String = part.Trim()
            If item.Length = 0 Then Continue For
            Dim value As Object
            Dim numL As Long, numD As Double
            If item.Length >= 2 AndAlso item.StartsWith("'") AndAlso item.EndsWith("'") Then
                value = item.Substring(1, item.Length - 2).Replace("''", "'")
            ElseIf Long.TryParse(item, numL) Then
                value = numL
            ElseIf Double.TryParse(item, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, numD) Then
                value = numD
            Else
                value = item
            End If
            cmd.Parameters.AddWithValue("?", value)
            marks.Add("?")
        Next
        Return String.Join(",", marks)
    End Function

    ''' <summary>
    ''' Fills the shared party table when it is Nothing or empty, then returns the pname for pcode,
    ''' or "" when no row matches.
    ''' </summary>
    Private Function dmGetTaxName(ByVal pcode As Long) As String
        Dim dr() As DataRow
        If KbModCommonForAll.PartyTableAll Is Nothing Then
            KbModCommonForAll.KbPartyThreadTsk(Nothing, "", 1, "", 0)
        Else
            If KbModCommonForAll.PartyTableAll.Rows.Count = 0 Then
                KbModCommonForAll.KbPartyThreadTsk(Nothing, "", 1, "", 0)
            End If
        End If
        ' If the table is still Nothing after the load call, no branch assigns the result, so the
        ' caller gets Nothing rather than "".
        If KbModCommonForAll.PartyTableAll IsNot Nothing Then
            If KbModCommonForAll.PartyTableAll.Rows.Count > 0 Then
                dr = KbModCommonForAll.PartyTableAll.Select("pcode=" & pcode)
                If dr.Length > 0 Then
                    dmGetTaxName = dr(0).Item("pname").ToString
                Else
                    dmGetTaxName = ""
                End If
            Else
                dmGetTaxName = ""
            End If
        End If
    End Function


    ''' <summary>
    ''' Reads the party name linked to a tax account for one applicablefor value from the first
    ''' row's first column.
    ''' </summary>
    Private Function fnGetPostingInAccountName(ByVal TaxAccountNo As Long, ByVal ApplicableFor As Integer) As String
        Dim Str As String = "", dt As DataTable
        Str = "Select party.pname From taxplan  left join party on taxplan.taxplanaccount=party.pcode where taxplan.account =" & TaxAccountNo & " and applicablefor =" & ApplicableFor
        Try
            dt = KbModCommonForAll.pmsFillDataTable(Str, ADOStrcnn)
            fnGetPostingInAccountName = dt.Rows(0).Item(0)
        Catch ex As Exception
            ' Any failure gives "": no rows, a DBNull name from the left join, or a query error.
            fnGetPostingInAccountName = ""
        End Try
    End Function

    Public Function pmsCreateXmlForMoneyReceipt(ByVal snoList As String,
                                        Optional ByVal isInventory As Boolean = False,
                                        Optional ShowSuccessAlert As Boolean = True,
                                        Optional ByVal ProgBar As System.Windows.Forms.ToolStripProgressBar = Nothing,
                                        Optional ByVal tssProPer As System.Windows.Forms.ToolStripStatusLabel = Nothing) As Integer

    End Function

    ''' <summary>
    ''' Sets up the shared connection and three table flags, then delegates to
    ''' MRV_FormBEInvoiceSystem_20042021 in mode 2 with source "PMS". The class's json field is
    ''' copied into the ByRef json argument.
    ''' </summary>
    Public Sub MRV_EInvoicingSystemFormB(ByRef frm As Object, ByVal inv As String, ByRef json As String, Optional ByVal InvType As String = "Sale")
        Dim janu_Query_small As String

        ' Errors jump to L0, which logs and shows the error and then resumes after the failing
        ' statement, so later steps, including the json copy, still run.
        On Error GoTo L0

        Call pmsOpenConnection()

        Application.DoEvents()

        Dim from_Date As Date = Nothing
        Dim to_Date As Date = Nothing
        Dim statuspr As Boolean = False
        Dim burl As Integer = 0

        Dim checkTaxableAValue As Integer = 0
        Dim checkIGSTValue As Integer = 0
        Dim checkCGSTValue As Integer = 0
        Dim checkSGSTValue As Integer = 0


        ' A False result from MR_PMSCheckTable sets the matching check flag to 1.
        statuspr = MR_PMSCheckTable("Sale_TaxAc", pmsCon.ConnectionString.ToString, True)
        If Not (statuspr) Then
            checkTaxableAValue = 1
        End If

        statuspr = MR_PMSCheckTable("Tout_TaxAc", pmsCon.ConnectionString.ToString, True)
        If Not (statuspr) Then
            checkIGSTValue = 1
        End If


        statuspr = MR_PMSCheckTable("Credit_TaxAc", pmsCon.ConnectionString.ToString, True)
        If Not (statuspr) Then
            checkCGSTValue = 1
        End If


        ' checkSGSTValue is set only when all three checks above returned False.
        If checkTaxableAValue = 1 And checkIGSTValue = 1 And checkCGSTValue = 1 Then
            checkSGSTValue = 1
        End If


        Dim fontRegular As New Font("Consolas", 15, FontStyle.Regular)
        Dim style As New TextStylejk()

        Dim font_B As New Font("Consolas", 13, FontStyle.Bold)
        Dim style_B As New TextStylejk()

        Dim font_headings As New Font("Consolas", 12, FontStyle.Regular)
        Dim style_headings As New TextStylejk()

        Dim strHeader As String


        Dim inv_inv As String


        inv_inv = ""
        ' burl is fixed at 2, so only the Else branch runs.
        burl = 2
        If burl = 1 Then
        Else

            ' A new grid and label are passed in, and the from and to dates are default Date
            ' values.
            MRV_FormBEInvoiceSystem_20042021(inv, pmsCon, frm, New DataGridView, New System.Windows.Forms.Label, from_Date, to_Date, 2, "PMS", InvType)

        End If
        ' Copies the json produced by the call above out through the ByRef argument.
        json = Me.json

        ' Returning here keeps the normal path from falling into the error handler.
        Return

L0:

        Call objErrt.pmsRuntimeExceptionTracker(Err, "MRV_EInvoicingSystemFormB", True)

        MessageBox.Show(Err.Description)

        ' Resume Next continues with the statement after the one that failed, so one failure does
        ' not stop the rest of the routine.
        Resume Next

    End Sub

End Class
