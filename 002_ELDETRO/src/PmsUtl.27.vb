' Recalculates stock batch rates, drives the licence OTP dialog and maintains operator lists.
' as_StockUpdate writes each matching stock batch's instrate, taken from its latest purchase or
' transfer-in line; if there is none, it uses the opening-stock rate and then the batch's own
' purchaserate. asShowOTP collects licence numbers from the company databases listed in the local
' master table, fills asFrmOTP and returns what the form leaves in lblRetVal after its modal
' dialog closes. The operator routines fill combos, clear FrmOperator and compute the next
' operator serial. Every routine uses On Error Resume Next, so a failing step is skipped and the
' routine continues.
Imports ADODB
Imports System.Net.Http
Imports System.Xml
Imports PmsGuidSourceNet4
Imports CrystalDecisions.CrystalReports.Engine
Imports pmsCommonNet4
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports Dao = Microsoft.Office.Interop.Access.Dao

Partial Module PmsUtl
    ''' <summary>
    ''' Returns how many stock rows were visited, each getting a freshly written instrate;
    ''' ProductCode and BatchNo narrow the rows, and an empty value matches all.
    ''' </summary>
    Public Function as_StockUpdate(Optional ByRef ProductCode As String = "", Optional ByRef BatchNo As String = "") As Integer
        On Error Resume Next
        Dim ASscnt As Integer = 0
        Dim Asserr As String = String.Empty
        Dim ASrs As New ADODB.Recordset
        Dim con As New ADODB.Connection
        con.ConnectionString = pms.G_Con.ConnectionString
        con.Open()
        Dim as_FilterPno As String = String.Empty
        Dim as_BatchFilter As String = String.Empty
        ' An empty code becomes a subquery over stock, so the IN clause matches every product;
        ' otherwise the text goes into IN (...) verbatim and must be a valid SQL list.
        If ProductCode = "" Then
            as_FilterPno = "Select pno1 from stock"
        Else
            as_FilterPno = ProductCode
        End If
        If BatchNo = "" Then
            as_BatchFilter = "Select batchno from stock"
        Else
            as_BatchFilter = BatchNo
        End If
        ' Access's Last aggregate keeps one row per product and batch from purchases and from
        ' transfer-ins; the outer query merges both sources so each row can be found by ProductNo
        ' and BatchNo below.
        Asserr = "select last(kk.invno) AS invno, last(kk.invdate) AS invdate,last(kk.ProductNo) AS ProductNo," + _
            " last(kk.batchno) AS BatchNo,  last(kk.qty) AS Qty, last(kk.Free) AS Free, last(kk.rate) AS rate, last(kk.discount) AS discount " + _
            " from ( SELECT     'PUR' AS TYPE1,last(purchase.sno) AS invno, last(purchase.sdate) AS invdate," + _
            " last(pd.pno1) AS ProductNo," + _
            " last(pd.batchno) AS BatchNo,  last(pd.qtybilled) AS Qty, last(pd.qtyFree) AS Free," + _
            " last(pd.purchaserate) AS rate, last(pd.discountamount) AS discount " + _
            " from purchase inner join purchasedetail as pd on purchase.sno=pd.sno" + _
            " WHERE PD.pno1 in (" & as_FilterPno & ") and pd.batchno in (" & as_BatchFilter & ")" + _
            " group by pd.pno1,pd.batchno " + _
            " Union " + _
            " SELECT     'TIN' AS TYPE1,last(T.sno) AS invno, last(T.sdate) AS invdate," + _
            " last(pd.pno1) AS ProductNo," + _
            " last(pd.batchno) AS BatchNo,  last(pd.qtybilled) AS Qty, last(pd.qtyFree) AS Free," + _
            " last(pd.purchaserate) AS rate, last(pd.discountamount) AS discount " + _
            " from transferin as t inner join TRANSFERINDETAIL as pd on t.sno=pd.sno" + _
            " WHERE PD.pno1 in (" & as_FilterPno & ") and pd.batchno in (" & as_BatchFilter & ")" + _
            " group by pd.pno1,pd.batchno) kk " + _
            " group by kk.invno,kk.invdate,kk.productno,kk.batchno"
        ' A static cursor lets Filter and RecordCount work for each batch looked up in the loop.
        ASrs.Open(Asserr, con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Dim asBatchRs As New Recordset
        ' Opened on the shared pms.G_Con with pessimistic locking so instrate can be written back,
        ' while the rate query uses the separate connection con.
        asBatchRs.Open("Select * FROM stock where pno1 in (" & as_FilterPno & ") and batchno in (" & as_BatchFilter & ")", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Dim asUpPurRs As New Recordset
        Dim as_doc As String = String.Empty
        Dim asRate As Double
        Dim asProdOpRs As New ADODB.Recordset
        While asBatchRs.EOF = False
            ASscnt = ASscnt + 1
            asUpPurRs = New Recordset
            ' Quotes in the batch are doubled, so batch O'1 becomes 'O''1' and the filter stays
            ' valid.
            as_doc = " ProductNo=" & asBatchRs.Fields("pno1").Value & " and batchno='" & Replace(asBatchRs.Fields("batchno").Value & "", "'", "''") & "'"
            ASrs.Filter = as_doc

            ' Both variables now refer to the same filtered recordset, so the object created just
            ' above is not used.
            asUpPurRs = ASrs

            If asUpPurRs.RecordCount > 0 Then
                asRate = 0
                ' Effective cost per unit including free goods: qty 10, rate 5, discount 2, free 2
                ' gives (50 - 2) / 12 = 4.00.
                asRate = asUpPurRs.Fields("qty").Value * asUpPurRs.Fields("rate").Value
                asRate = asRate - asUpPurRs.Fields("discount").Value
                asRate = asRate / (asUpPurRs.Fields("qty").Value + asUpPurRs.Fields("free").Value)
                asBatchRs.Fields("instrate").Value = Format(asRate, "#######0.00")
            Else
                ' Without a purchase or transfer-in, the opening-stock line for the batch is
                ' priced by the same formula inside SQL.
                Asserr = "Select ((quantity*purchaserate)-discount)/(quantity+quantityfree) as kk from prodstockopening where pno1=" & asBatchRs.Fields("pno1").Value & " and batchno='" & Replace(asBatchRs.Fields("batchno").Value & "", "'", "''") & "'"
                asProdOpRs.Open(Asserr, con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                If asProdOpRs.RecordCount > 0 Then
                    ' A null or zero opening rate falls back to the batch's own purchaserate.
                    If IsDBNull(asProdOpRs.Fields("kk").Value) = True Then
                        asBatchRs.Fields("instrate").Value = Format(asBatchRs.Fields("purchaserate").Value, "#######0.00")
                    Else
                        If asProdOpRs.Fields("kk").Value = 0 Then
                            asBatchRs.Fields("instrate").Value = Format(asBatchRs.Fields("purchaserate").Value, "#######0.00")
                        Else
                            asBatchRs.Fields("instrate").Value = Format(asProdOpRs.Fields("kk").Value, "#######0.00")
                        End If
                    End If

                Else
                    asBatchRs.Fields("instrate").Value = Format(asBatchRs.Fields("purchaserate").Value, "#######0.00")
                End If
                ' Closing lets the same recordset object be reopened for the next batch.
                If asProdOpRs Is Nothing = False Then
                    asProdOpRs.Close()
                End If
            End If

            ' Writes the new instrate to the current stock row before moving on.
            asBatchRs.UpdateBatch()
            asBatchRs.UpdateBatch()
            asBatchRs.MoveNext()
        End While
        con.Close()
        Return ASscnt
    End Function
    ''' <summary>
    ''' Returns the numeric value of lblRetVal once the OTP dialog closes; a non-zero isDemo shows
    ''' DEMO instead of a licence number and disables the online request.
    ''' </summary>
    Public Function asShowOTP(Optional ByRef asType_Renamed As String = "", Optional ByRef isDemo As Short = 0) As Short
        On Error Resume Next
        Dim asReturn As Short
        Dim as_sysregno As String = String.Empty
        Dim xml As New pmsCommonNet4.xmlUtility
        pms.DotNetVal = "4.0"
        If pms.DotNetVal = "4.0" Then
            pmslic = New PmsGuidSourceNet4.main
        Else
            pmslic = New PmsGuidSourceNet4.main
        End If
        ' The licence object must be initialised with the connection before getLicenceNo or
        ' GetLicNoForCloud are called.
        pmslic.main(pms.G_Con, "")
        as_sysregno = pmslic.getLicenceNo
        Dim asSupRegNo, asDefSupRegNo As Object
        asSupRegNo = ""
        asDefSupRegNo = ""
        Dim asSelMatch As String = String.Empty
        Dim asDefSelMatch As String = String.Empty
        Dim db_Local As Dao.Database = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea & "\pms.accdb", False, False, ";pwd=" & pms.D_pwd)
        ' Mid drops the first character of datafile to form the file name; ordering by companyno
        ' makes the first licensed company the one with the lowest number.
        Dim asSupRs As Dao.Recordset = db_Local.OpenRecordset("Select mid(datafile,2,len(datafile)) as fl,DefaultCompany from master order by companyno", Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim asDefRegNo As String = String.Empty
        asDefRegNo = ""
        Dim asMatchLic As String = String.Empty
        Dim asAcFile As String = String.Empty
        If Val(asSupRs.RecordCount) > 0 Then   'check copanymaster
            Do While asSupRs.EOF = False
                asAcFile = WArea & "\" & asSupRs.Fields(0).Value & ".accdb"
                asMatchLic = pmslic.GetLicNoForCloud(asAcFile, "")
                ' The default company's licence is remembered even when empty; the check below
                ' then falls back to the first company that has one.
                If asSupRs.Fields(1).Value Then 'Default company
                    asDefSupRegNo = asMatchLic
                    asDefSelMatch = asAcFile
                End If
                If asMatchLic = "" Then
                    'do nothing
                Else
                    If asSupRegNo = "" Then
                        asDefRegNo = asMatchLic
                        asSupRegNo = asMatchLic
                        asSelMatch = asAcFile
                    Else
                        asSupRegNo = asSupRegNo & "," & asMatchLic
                    End If
                End If
                asSupRs.MoveNext()
            Loop


            ' For example, if the default company has no licence and companies 2 and 3 do,
            ' RegistrationNo takes company 2's number.
            If asDefSupRegNo <> "" Then
                RegistrationNo = asDefSupRegNo
                pmslic.Proinfo = asDefSelMatch
            Else
                RegistrationNo = asDefRegNo

            End If
        End If

        If asSupRs Is Nothing = False Then
            asSupRs.Close()
        End If
        db_Local.Close()
        ' The displayed number comes from the global RegistrationNo, which keeps its earlier value
        ' when master has no rows.
        as_sysregno = RegistrationNo

        asFrmOTP.Text1.Text = as_sysregno
        If as_sysregno <> "" Then
            asFrmOTP.Text1.Enabled = False
        Else
            asFrmOTP.Text1.Enabled = True
        End If
        ' Outside demo mode, a missing number shows only the registration frame; a known number
        ' shows the OTP frame and its two buttons instead.
        If isDemo = 0 Then
            If as_sysregno = "" Then
                asFrmOTP.Frame1.Visible = False
                asFrmOTP.asFrmReg.Top = 495
                asFrmOTP.asFrmReg.Left = 135
                asFrmOTP.Command1.Visible = False
                asFrmOTP.Command2.Visible = False
                asFrmOTP.asFrmReg.Visible = True
            Else
                asFrmOTP.Frame1.Visible = True
                asFrmOTP.Command1.Visible = True
                asFrmOTP.Command2.Visible = True
                asFrmOTP.asFrmReg.Visible = False
            End If
        Else
            asFrmOTP.Text1.Text = "DEMO"
            asFrmOTP.cmdOnlineRequestOTP.Enabled = False
            asFrmOTP.Text1.Enabled = False
            asFrmOTP.Frame1.Visible = True
            asFrmOTP.Command1.Visible = True
            asFrmOTP.Command2.Visible = True
            asFrmOTP.asFrmReg.Visible = False
        End If
        Dim asMSGString As String = String.Empty
        ' Text2 gets the OTP for the shown number, and lblMatch gets the text decoded from the
        ' number and that OTP.
        asFrmOTP.Text2.Text = xml.asReturnOTP(asFrmOTP.Text1.Text)
        asFrmOTP.lblMatch.Text = xml.asDecryptOTP(asFrmOTP.Text1.Text, asFrmOTP.Text2.Text)
        If Trim(asFrmOTP.Text2.Text) = "" Then
        End If
        Dim asFinalVal As String = String.Empty
        ' Masks the start of the decoded text: for a 6-character number and a 16-character
        ' lblMatch, characters 7 to 12 are kept after six X's, and the last four are dropped.
        asFinalVal = New String("X"c, Len(asFrmOTP.Text1.Text))
        Dim asMsg As String = String.Empty
        asMsg = Mid(asFrmOTP.lblMatch.Text, Len(asFinalVal) + 1, Len(asFrmOTP.lblMatch.Text))
        asMsg = Mid(asMsg, 1, Len(asMsg) - 4)
        asFinalVal = asFinalVal & asMsg
        asFrmOTP.Label6.Text = asFinalVal
        asFrmOTP.Text3.Text = ""

        asFrmOTP.ShowDialog()
        Dim asReturnVal As Short
        ' Val yields 0 if the form left the label empty or non-numeric.
        asReturnVal = Val(asFrmOTP.lblRetVal.Text)
        asReturn = asReturnVal
        asFrmOTP.Close()

        as_sysregno = Nothing
        xml = Nothing
        asSupRegNo = Nothing
        asDefSupRegNo = Nothing
        asDefSelMatch = Nothing
        asSelMatch = Nothing
        db_Local = Nothing
        asSupRs = Nothing
        asDefRegNo = Nothing
        asMatchLic = Nothing
        asAcFile = Nothing
        asMSGString = Nothing
        asFinalVal = Nothing
        asMsg = Nothing
        asReturnVal = 0

        Return asReturn
    End Function
    ''' <summary>
    ''' Fills the operator combo with serial numbers, leaving out serials 4 and 5. If the login is
    ''' not ADMINISTRATOR, the administrator's row is hidden too. Group entries are shown as name,
    ''' two spaces, serial.
    ''' </summary>
    Public Sub K_OperatorComboAdd(ByRef K_Cmb_Operator As System.Windows.Forms.ComboBox, ByRef K_Cmb_Group As System.Windows.Forms.ComboBox)
        On Error Resume Next
        Dim db As Dao.Database
        Dim rs As Dao.Recordset
        rs = pms.Db.OpenRecordset("operator", Dao.RecordsetTypeEnum.dbOpenTable)
        K_Cmb_Operator.Items.Clear()
        K_Cmb_Group.Items.Clear()
        With rs
            .Index = "sno"
            If .RecordCount > 0 Then
                .MoveFirst()
                Do While Not .EOF
                    ' UCase makes the administrator check case-insensitive on both the login and
                    ' the stored username.
                    If UCase(pms.LoginOperator) = "ADMINISTRATOR" Then
                        If .Fields("sno").Value <> 4 And .Fields("sno").Value <> 5 Then
                            K_Cmb_Operator.Items.Add(.Fields("sno").Value)
                        End If
                    Else
                        If UCase(.Fields("username").Value) = "ADMINISTRATOR" Then
                        Else
                            If .Fields("sno").Value <> 4 And .Fields("sno").Value <> 5 Then
                                K_Cmb_Operator.Items.Add(.Fields("sno").Value)
                            End If
                        End If
                    End If
                    .MoveNext()
                Loop
            End If
        End With
        rs = pms.Db.OpenRecordset("operatorgroup", Dao.RecordsetTypeEnum.dbOpenTable)
        With rs
            ' Setting the table index fixes the order in which groups are listed.
            .Index = "operatorgroup1"
            If .RecordCount > 0 Then
                .MoveFirst()
                Do While Not .EOF
                    K_Cmb_Group.Items.Add((.Fields("groupname").Value) & "  " & _
                        .Fields("sno").Value)
                    .MoveNext()
                Loop
            End If
        End With
        db = Nothing
        rs = Nothing

    End Sub
    ''' <summary>
    ''' Resets FrmOperator for a new entry, dating it today as dd/MM/yyyy and emptying the serial,
    ''' user, group and password fields.
    ''' </summary>
    Public Sub K_ClearOperator()
        On Error Resume Next
        With FrmOperator
            .txtDate.Text = Format(Date.Now, "dd/MM/yyyy")
            .TxtSno.Text = ""
            .txtUser.Text = ""
            .cmbSno.Text = ""
            .cmbSno.Clear()
            .Combo1.Clear()
            .Combo1.Text = ""
            .txtpass.Text = ""
            .txtrpass.Text = ""
        End With
    End Sub
    ''' <summary>
    ''' Hands back through K_sno one more than the highest operator serial, or 1 when the table is
    ''' empty; for example a last serial of 7 gives 8.
    ''' </summary>
    Public Sub K_OperatorSnoIncreament(ByRef K_sno As Object)
        On Error Resume Next
        Dim K_NewSno As Short
        Dim rs As Dao.Recordset
        rs = pms.Db.OpenRecordset("operator", Dao.RecordsetTypeEnum.dbOpenTable)
        Dim rsrights As Dao.Recordset
        rsrights = pms.Db.OpenRecordset("operatorright", Dao.RecordsetTypeEnum.dbOpenTable)
        ' With the sno index active, MoveLast lands on the highest serial rather than the last row
        ' stored.
        rs.Index = "sno"
        If rs.RecordCount > 0 Then
            rs.MoveLast()
            K_NewSno = Val(rs.Fields("sno").Value) + 1
        Else
            K_NewSno = 1
        End If
        K_sno = K_NewSno
        K_NewSno = 0
        rs = Nothing
        rsrights = Nothing
    End Sub
End Module
