' Posts a two-line journal for a stock transfer's amount, debiting the unloading account held in
' the parameter table and crediting the party entered on the form, then records the journal number
' in StockTransfer.lbJrlNo. The caption of Command2 and the asTag argument choose the mode: accept
' creates a new journal, modify reverses and rewrites the existing one, and modify with "DELETE"
' reverses and removes it. The module-level recordsets are shared across these steps: mytable888
' holds the journal header, Mytable889 the detail lines, and Mytable3 the party balances. db holds
' the StockTransfer and journaldetail tables that are read and changed with SQL.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.IO.Compression
Imports System.Web.Script.Serialization
Imports System.Net.NetworkInformation
Imports System.Linq

Partial Module Stra

    ''' <summary>
    ''' The header buffer is opened by AddNew or Edit in the mode branches and stays open until
    ''' mytable888.Update near the end, so the detail lines and balance changes are written first.
    ''' </summary>
    Public Sub JournalReceiptStockTransferFormAddDAOTOLB(ByRef myform As strans, Optional ByRef asTag As String = "", Optional ByRef frm As Object = Nothing)
        ' Because On Error Resume Next is set, any failing statement is skipped and the routine
        ' carries on, so a partial posting can remain.
        On Error Resume Next

        'UPDATE DAO OF STOCKTRANSFER TABLE (FOR FIELD "LBJRLNO")
        'DEBIT IN UNLOADING ACCOUNT
        'CREDIT IN GODOWN PARTY'S ACCOUNT
        '*************************** DECLARATION ***************************
        Dim lJrlNo As String = String.Empty
        Dim lMultiNo As String = String.Empty
        Dim lPcode As Integer
        Dim lTransactionAmount As Double
        Dim lstrStartDate As String = String.Empty
        Dim lstrEndDate As String = String.Empty
        Dim i, lLastPCode As Integer
        Dim lKbMid As Object
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim lstrUpdate As String = String.Empty
        Dim lSrchKbMid As String = String.Empty
        Dim lJrlNoDetail As Integer
        Dim rs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim lTransferNo As Integer = 0
        Dim lUser As Object = My.Computer.Name
        Dim lTranAmt As Double = 0
        Dim lstrDelete As String = String.Empty
        'IF UNLOADING ACCOUNT IS ZERO THEN JOURNAL SHOULD NOT BE GENERATED
        Dim lUnloadingAc As Object
        ' Only the first parameter row with FieldName1 'UNLOADINGAC' and a positive FieldValue1 is
        ' used. With no such row the account is 0 and the routine posts nothing.
        Dim tdsPcodeParam As DataRow() = KbModCommonForAll.GetParameter2DataTable("FieldName1='UNLOADINGAC' AND FieldValue1>0", False, 0, False)
        If tdsPcodeParam.Length > 0 Then lUnloadingAc = Val(tdsPcodeParam(0)("FieldValue1").ToString()) Else lUnloadingAc = 0

        If Val(lUnloadingAc) = 0 Then Exit Sub
        '*************************** ASSIGN VALUES ***************************
        lPcode = Val(myform.txtpcode.Text)
        lTranAmt = Val(myform.txtlbamt.Text)
        ' A zero or negative amount or party code stops the routine before any record is touched.
        If (lTranAmt <= 0) Then Exit Sub
        If lPcode <= 0 Then Exit Sub
        Dim lAmount As Double
        Dim rsTransfer As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim lCount As Integer = 0
        Dim lDeleteMode As Integer = 0
        ' The party1 index lets each Mytable3.Seek below find a balance row by party code.
        Mytable3.Index = "party1"
        Dim rs2, rs3 As Microsoft.Office.Interop.Access.Dao.Recordset

        ' Any other caption or tag leaves lCount at 0, so the lookup block below is skipped.
        If myform.Command2.Text = "&Accept" And asTag = "" Then '------ ACCEPTING ----------
            mytable888.Index = "journal1"
            Dim obj As New pmsEssGbNetAll

            ' Main receives the connection and login values before the numbering calls are made on
            ' the same object.
            obj.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)

            Dim lTextField As New TextBox
            ' The new number is written into a throwaway TextBox, then read back and passed to
            ' JK_AcceptAll.
            obj.JK_NewMultiSeriesNo_All(lTextField, "", Format(Now, "dd/MM/yyyy"), 0, "[journal]", "mno", "mdate", False, 0, myform.Handle.ToInt32, 1)
            lMultiNo = lTextField.Text
            obj.JK_AcceptAll(lTextField.Text, "[journal]", myform.Handle.ToInt32)

            lJrlNo = lMultiNo

            ' lTransferNo is an Integer, so the trimmed text is converted implicitly because
            ' Option Strict is Off.
            lTransferNo = myform.txttno.Text.Trim
            lJrlNoDetail = 0
            mytable888.AddNew()
            mytable888.Fields("mno").Value = lJrlNo
            ' csno keeps the numeric form of the journal number; for example, "125" gives 125.
            mytable888.Fields("csno").Value = Val(lJrlNo)
            mytable888.Fields("numberd").Value = lJrlNoDetail
            lCount = 0 ' INSERTING MODE
            lDeleteMode = 0
            lSrchKbMid = myform.txttno.Text.Trim
        Else
            If myform.Command2.Text = "&Modify" And asTag = "" Then '------ MODIFY ----------
                lSrchKbMid = myform.txttno.Text.Trim
                lTransferNo = myform.txttno.Text.Trim
                lCount = 1 'UPDATING MODE
                lDeleteMode = 0
            ElseIf myform.Command2.Text = "&Modify" And asTag = "DELETE" Then '------ MODIFY (DELETE) ----------
                lSrchKbMid = myform.txttno.Text.Trim
                lTransferNo = myform.txttno.Text.Trim
                lCount = 1
                lDeleteMode = 1 'UPDATING MODE
            End If
        End If
        ' The modify modes find the journal through the number stored on the transfer row. If no
        ' row is found, lJrlNo becomes "0".
        If lCount <> 0 Then
            '*************************** PROCESS RECORDS ***************************
            rsTransfer = db.OpenRecordset("select lbJrlNo from [" & _
                                  "StockTransfer" & "] " & _
                                  "where TransferNo =" & Val(lSrchKbMid) & "", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsTransfer.RecordCount > 0 Then
                rsTransfer.MoveFirst()
                lJrlNo = rsTransfer.Fields("lbJrlNo").Value
            Else
                lJrlNo = 0
            End If
            mytable888.Index = "journal1"
            mytable888.Seek("=", lJrlNo)
            'UPDATE MODE
            If mytable888.NoMatch = False Then
                mytable888.Edit()
                'DELETE ITEM FILE
                rs = db.OpenRecordset("select journaldetail.* from journaldetail " & _
                                      "where mno ='" & Replace(lJrlNo.Trim, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If rs.RecordCount > 0 Then
                    rs.MoveFirst()
                    Do While rs.EOF = False
                        ' This loop undoes the old posting before rewriting it. A detail row with
                        ' dramount 500 for party 12 lowers party 12's debit by 500, and the row is
                        ' then deleted.
                        Mytable3.Seek("=", Val(rs.Fields("pcode").Value))
                        If Mytable3.NoMatch = False Then
                            Mytable3.Edit()
                            Mytable3.Fields("debit").Value = Mytable3.Fields("debit").Value - rs.Fields("dramount").Value
                            Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value - rs.Fields("cramount").Value

                            Mytable3.Update(, False)
                        End If
                        rs.Delete()
                        rs.MoveNext()
                    Loop

                    ' In delete mode, the header edit is committed, the header is removed by SQL
                    ' and the numbering helpers are told of the deletion. The routine then exits,
                    ' so the StockTransfer update at the end is not reached on this path.
                    If lCount = 1 Then
                        If lDeleteMode = 1 Then
                            mytable888.Update(, False)
                            lstrDelete = "delete * from journal where mno='" & Replace(lJrlNo, "'", "''") & "'"
                            db.Execute(lstrDelete)
                            Dim objDelete As New pmsEssGbNetAll
                            objDelete.JK_DeleteAll(lJrlNo, "[journal]", myform.Handle.ToInt32)
                            objDelete.JK_RejectAll(lJrlNo, "[journal]", myform.Handle.ToInt32, 0, Nothing)
                            Sk_Mod_Req_Globalfunction.SK_CheckMultiStrSno_No(lJrlNo, lJrlNo, "mno", "", "journal", G_Con)
                            Exit Sub
                        End If
                    End If
                End If
            Else
                ' If the stored number has no header, a fresh journal number is issued in the same
                ' way as in the accept path.
                mytable888.Index = "journal1"
                Dim objNew As New pmsEssGbNetAll
                objNew.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                Dim lNewTextField As New TextBox
                objNew.JK_NewMultiSeriesNo_All(lNewTextField, "", Format(Now, "dd/MM/yyyy"), 0, "[journal]", "mno", "mdate", False, 0, myform.Handle.ToInt32, 1)
                lMultiNo = lNewTextField.Text
                objNew.JK_AcceptAll(lNewTextField.Text, "[journal]", myform.Handle.ToInt32)
                lJrlNo = lMultiNo
                lJrlNoDetail = 0
                lTransferNo = myform.txttno.Text.Trim
                mytable888.AddNew()
                mytable888.Fields("mno").Value = lJrlNo
                mytable888.Fields("csno").Value = Val(lJrlNo)
                mytable888.Fields("numberd").Value = lJrlNoDetail
            End If
        End If
        '*************************** UPDATE MASTER FILE ***************************
        mytable888.Fields("mdate").Value = CDate(myform.MaskEdBox1.Text)
        ' noofitem is 2, which matches the debit line and the credit line written below. The
        ' narration carries the transfer number, for example "FROM GODOWN TRANSFER NO : 42".
        mytable888.Fields("noofitem").Value = 2
        mytable888.Fields("narration").Value = "FROM GODOWN TRANSFER NO : " & lTransferNo
        mytable888.Fields("fromwhere").Value = 0
        mytable888.Fields("mop").Value = "C"

        If lPcode <= 0 Then Exit Sub
        'DEBIT ENTRIES
        lLastPCode = lPcode
        ' The debit line and the debit balance change are written only when the unloading account
        ' exists in the party table. The credit line below is written in every case.
        Mytable3.Seek("=", Val(lUnloadingAc))
        If Mytable3.NoMatch = False Then
            Mytable889.AddNew()
            Mytable889.Fields("mno").Value = lJrlNo
            Mytable889.Fields("acctype").Value = "Dr"
            Mytable889.Fields("pcode").Value = Val(lUnloadingAc)
            Mytable889.Fields("Dramount").Value = Val(lTranAmt)
            Mytable889.Fields("mdate").Value = CDate(myform.MaskEdBox1.Text)
            Mytable889.Update(, False)

            Mytable3.Edit()

            ' For an amount of 1000, unloading account 7 and party 15, the entries are Dr 7 1000
            ' and Cr 15 1000. Party 7's debit rises by 1000, and party 15's credit rises by the
            ' same amount.
            Mytable3.Fields("debit").Value = Mytable3.Fields("debit").Value + Val(lTranAmt)

            Mytable3.Update(, False)
        End If

        'CREDIT ENTRIES

        Mytable889.AddNew()
        Mytable889.Fields("mno").Value = lJrlNo
        Mytable889.Fields("acctype").Value = "Cr"
        Mytable889.Fields("pcode").Value = Val(lPcode)
        Mytable889.Fields("cramount").Value = Val(lTranAmt)
        Mytable889.Fields("mdate").Value = CDate(myform.MaskEdBox1.Text)
        Mytable889.Update(, False)

        Mytable3.Seek("=", Val(lPcode))
        If Mytable3.NoMatch = False Then
            Mytable3.Edit()
            Mytable3.Fields("credit").Value = Mytable3.Fields("credit").Value + Val(lTranAmt)
            Mytable3.Update(, False)
        End If


        ' This commits the header opened by AddNew or Edit earlier, after both detail lines are in
        ' place.
        mytable888.Update(, False)
        'UPDATE IN STOCKTRANSFER TABLE FOR FIELD LBJRLNO
        If lDeleteMode = 0 Then
            lstrUpdate = "update [" & _
                              "StockTransfer" & "] " & _
                              "set lbJrlNo='" & Replace(lJrlNo, "'", "''") & "' " & _
                              "where TransferNo=" & Val(lSrchKbMid)

            db.Execute(lstrUpdate)
        Else
            lstrUpdate = "update [" & _
                  "StockTransfer" & "] " & _
                  "set lbJrlNo='' " & _
                  "where TransferNo=" & Val(lSrchKbMid)

            db.Execute(lstrUpdate)
        End If
        ' The journal number is passed as both the start and the end value, along with the "mno"
        ' field and the "journal" table.
        Sk_Mod_Req_Globalfunction.SK_CheckMultiStrSno_No(lJrlNo, lJrlNo, "mno", "", "journal", G_Con)


        '*************************** CLEAR VARIABLES ***************************
        lJrlNo = Nothing
        lMultiNo = Nothing
        lPcode = 0
        lTransactionAmount = 0.0
        lstrStartDate = Nothing
        lstrEndDate = Nothing
        i = Nothing
        lLastPCode = Nothing
        lKbMid = Nothing
        rs = Nothing
        lstrUpdate = Nothing
        lSrchKbMid = Nothing
        lJrlNoDetail = Nothing
        rs1 = Nothing
        lTransferNo = Nothing
        lUser = Nothing
        lTranAmt = Nothing
        lstrDelete = Nothing
        lUnloadingAc = Nothing
        lAmount = 0.0
        rsTransfer = Nothing
        lCount = Nothing
        lDeleteMode = Nothing
        rs2 = Nothing
        rs3 = Nothing

    End Sub

End Module
