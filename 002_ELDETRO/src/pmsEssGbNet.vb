' Allocates, tracks and releases sale invoice numbers for several workstations sharing one
' database, and builds the product browse query for invoice screens. Numbers live in invnolist,
' reached through G_OleCon2 or a connection on ADOStrcnn3. The xxx table, reached through G_OleCon
' or ADOStrcnn, records which computer (P_Cmp), window and process holds a 'sale' number. Main or
' pmsGenerateInvoiceNoString must run first, because they call LoadMainjk and set the shared
' values the other methods read. Number requests store their inputs in shared fields that
' jkoperation later reads on a worker thread, while the reject and cleanup methods return
' invnolist rows to usingstatus 0 and delete the matching xxx rows.
Imports clsSmEss
Imports pmsCommonDeclarationNet4v2
Imports PmsSmEssNet4v2.pmsEssNet
Imports pmsCommonNet4v2.pmsCommonNet
Imports PmsUserRightsNet4v2.pmsUserRights
Imports PmsGuidSourceNet4v2
Imports pmsCommonNet4v2
Imports pmsCommonNet4v2.pmsCommonFunctionNetV2
Imports System.ComponentModel
Imports System.Threading
Imports ADODB
Imports System.Windows.Forms
Imports MANTRA.MFS100
Imports PmsRmAppNet4V2
Imports PmsConversionNet4v2

Public Class pmsEssGbNet
    Implements INotifyPropertyChanged

    Delegate Sub jkoperationjk(ByRef obj As Object)
    ''' <summary>
    ''' Worker thread that runs jkoperation; the Object passed to Start is the control that receives
    ''' the generated number.
    ''' </summary>
    Dim thr As New System.Threading.Thread(AddressOf jkoperation)

    ''' <summary>
    ''' Watcher thread running dmThrChk, which waits for thr and tries again when no number came
    ''' back.
    ''' </summary>
    Dim thrChk As New System.Threading.Thread(AddressOf dmThrChk)

    Public rsdPrd As Recordset = New Recordset
    ''' <summary>
    ''' Tray icon shown by Main and hidden again by DM_RejectSale.
    ''' </summary>
    Dim pmsNotify As New System.Windows.Forms.NotifyIcon

    Dim SaleInv As String = String.Empty

    ''' <summary>
    ''' Backing store for SaleInvoiceNo; it starts empty, so the first non-empty assignment raises a
    ''' change.
    ''' </summary>
    Private invNo As String = String.Empty
    Private Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Takes the new invoice number rather than a property name. That number travels as
    ''' PropertyName in the event arguments and is also copied into FinalInvNo, so both hold the
    ''' latest value once the setter returns.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        Me.FinalInvNo = info
    End Sub
    Public Property SaleInvoiceNo As String
        Get
            Return invNo
        End Get
        Set(ByVal value As String)
            ' Assigning the same number again exits early, so no event fires and FinalInvNo is
            ' left untouched.
            If value = invNo Then Exit Property
            invNo = value
            NotifyPropertyChanged(invNo)
        End Set
    End Property
    ''' <summary>
    ''' Holds the last number passed through NotifyPropertyChanged; it changes through
    ''' SaleInvoiceNo's setter or when set directly.
    ''' </summary>
    Public Property FinalInvNo As String

    ''' <summary>
    ''' Entry point a host calls before the other methods. It copies the login details into shared
    ''' fields and takes the computer name as P_Cmp, the CL value that tags this machine's xxx and
    ''' invnolist rows. It then runs LoadMainjk and shows the tray icon.
    ''' </summary>
    Public Sub Main(ByVal pmsconstr As String, ByVal pmsvatconstr As String,
                    JK_LoginOperator As String, JK_LoginDate As Date, JK_LoginTime As Date, JK_RunFromNode As Boolean,
                    JK_NOMISSINGINVONCLIENT As Integer)
        ' Resume Next skips a failing step such as LoadMainjk and runs the rest, so the tray icon
        ' still appears when setup fails.
        On Error Resume Next

        P_Cmp = My.Computer.Name
        LoginOperator = JK_LoginOperator
        JKLoginDate = JK_LoginDate
        JKLoginTime = JK_LoginTime
        RunFromNode = JK_RunFromNode
        NOMISSINGINVONCLIENT = JK_NOMISSINGINVONCLIENT
        LoadMainjk()

        pmsNotify.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        pmsNotify.Visible = True
        pmsNotify.Icon = My.Resources.W95MBX04
    End Sub

    ''' <summary>
    ''' Prepares a number request. It reopens G_OleCon2 when that connection is closed or broken,
    ''' stores the inputs in shared fields that jkoperation reads, and fills SNO at once with the
    ''' number JK_MissingStrSnoOnly finds for the date and series. SNO is late bound, so any control
    ''' with Text and AccessibleName works. Every exception is swallowed, leaving SNO as it was at
    ''' the step that failed.
    ''' </summary>
    Public Sub JK_NewMultiSeriesNo_SeriesSALE(ByVal SNO As Object, BillSeries As String,
                                              P_Date As String, OldInvNo As String,
                                              Optional raNoOfRecord As Integer = 0,
                                              Optional rWindowID As String = "", Optional immediateRun As Boolean = False)
        Try
            If G_OleCon2.State = ConnectionState.Closed Or G_OleCon2.State = ConnectionState.Broken Then G_OleCon2.Open()
            rBillSeries = BillSeries
            rP_Date = P_Date
            rOldInvNo = OldInvNo
            rNoOfRecord = raNoOfRecord
            raWindowID = rWindowID
            ' AccessibleName is set to "1" before the text; jkoperation writes the same marker
            ' when it fills a control.
            SNO.AccessibleName = "1"
            ' CDate needs rP_Date in a form the current culture can parse; a bad date throws and
            ' the Catch swallows it.
            SNO.Text = pms.JK_MissingStrSnoOnly(CDate(rP_Date), "invdate", rBillSeries, "invno", "sale", "", rWindowID, "sale")

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Thread body for thr. It builds a number from the shared fields set by the last request, then
    ''' writes it into the control given to Start and into jkinvno, which dmThrChk inspects. Because
    ''' those fields are shared, a second request stored before this runs changes the inputs it
    ''' uses.
    ''' </summary>
    Public Sub jkoperation(ByVal obj As Object)
        ' If the number call fails, Resume Next leaves JK_RetVal empty and still writes it out.
        ' The control and jkinvno then become blank, which is what makes dmThrChk try again.
        On Error Resume Next


        Dim JK_RetVal As String = String.Empty
        JK_RetVal = JK_NewMultiSeriesNo(rBillSeries, rP_Date, rOldInvNo, rNoOfRecord, raWindowID)
        obj.AccessibleName = "1"
        obj.Text = JK_RetVal

        jkinvno = JK_RetVal

        ' DoEvents pumps pending window messages so the new text can be painted.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Body given to thrChk; it receives the same control that thr receives.
    ''' </summary>
    Public Sub dmThrChk(ByVal SNO As Object)
        Try
            ' Join blocks until jkoperation on thr returns, so jkinvno is read only after it has
            ' been written.
            thr.Join()

            ' A blank or all-space jkinvno means no number was produced. A Thread object cannot be
            ' started twice, so new objects bound to the same methods replace thr and thrChk
            ' before Start is called on them with the same control.
            If jkinvno.Trim = "" Then
                thr.Abort()
                thrChk.Abort()
                thr = New System.Threading.Thread(AddressOf jkoperation)
                thrChk = New System.Threading.Thread(AddressOf dmThrChk)
                thr.Start(SNO)
                thrChk.Start(SNO)
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Closes and disposes each shared connection only when it reports Open or Broken; a closed one
    ''' is left as it is. Resume Next keeps a failure on the first connection from stopping work on
    ''' the second.
    ''' </summary>
    Public Sub DisposeOleCon()
        On Error Resume Next
        If G_OleCon IsNot Nothing Then
            If G_OleCon.State = ConnectionState.Open Or G_OleCon.State = ConnectionState.Broken Then
                G_OleCon.Close()
                G_OleCon.Dispose()
            End If
        End If
        If G_OleCon2 IsNot Nothing Then
            If G_OleCon2.State = ConnectionState.Open Or G_OleCon2.State = ConnectionState.Broken Then
                G_OleCon2.Close()
                G_OleCon2.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Releases invoice numbers held by this machine. With currSno given, it first moves that
    ''' number from usingstatus 0 to 2, tags it with rejWndId and P_Cmp, and logs it in xxx; if
    ''' currSno equals P_Sno it stops there. Otherwise it returns this machine's status-2 rows with
    ''' no invdate to status 0, limited to rejWndId unless usewindowid is 0, and deletes its 'SALE'
    ''' rows from xxx. Errors are gathered in ErrorMsg1 but not returned.
    ''' </summary>
    Public Sub JK_RejectSale(ByVal P_Sno As String,
                        Optional ByVal rBillSeries As String = "", Optional ByVal rejWndId As String = "",
                        Optional ByVal usewindowid As Integer = 1, Optional ByRef currSno As String = "")
        Dim Jtr As OleDb.OleDbTransaction
        Dim ErrorMsg1 As String = String.Empty
        ' A blank P_Sno does nothing, even when currSno is set.
        If P_Sno.Trim = "" Then Exit Sub
        Dim JK_RejectSale As String = String.Empty
        Dim errCmdRejSno As New OleDb.OleDbCommand
        If currSno.Trim <> "" Then
            Dim JK_RejectCurrentSno As String = String.Empty
            If rBillSeries = "" Then
                ' The usingstatus=0 condition takes only a number at status 0; a number already at
                ' 1 or 2 updates no row.
                JK_RejectCurrentSno = "update invnolist set usingstatus=2 , [windowid]=?,CL=? where invno=? and usingstatus=0"
            Else
                JK_RejectCurrentSno = "update invnolist set usingstatus=2 , [windowid]=?,CL=? where  invno=? and SeriesName = ? and usingstatus=0"
            End If

            Dim Jtr2 As OleDb.OleDbTransaction
            Try
                Jtr2 = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
            Catch ex As Exception
            End Try
            Dim v1 As Integer = 0
            Dim v11 As Integer = 0


            ' OleDb binds ? by position, so the parameters are added in the order windowid, CL,
            ' invno and then SeriesName, matching the two statements above.
            errCmdRejSno = New OleDb.OleDbCommand(JK_RejectCurrentSno, G_OleCon2)
            AddTextParameter(errCmdRejSno, rejWndId)
            AddTextParameter(errCmdRejSno, P_Cmp)
            AddTextParameter(errCmdRejSno, currSno)
            If rBillSeries <> "" Then AddTextParameter(errCmdRejSno, rBillSeries)
            errCmdRejSno.Transaction = Jtr2

            Try
                v1 = errCmdRejSno.ExecuteNonQuery
            Catch ex As Exception
                ErrorMsg1 = ErrorMsg1 & vbCr & "1." & ex.ToString
            End Try

            ' No changed row means currSno was not at status 0; the transaction is rolled back and
            ' nothing is logged in xxx.
            If v1 = 0 Then
                Jtr2.Rollback()
                errCmdRejSno.Dispose()
            Else
                Jtr2.Commit()

                ' Only exactly one updated row is logged. A larger count keeps the commit but
                ' skips the xxx insert.
                If v1 = 1 Then
                    ' Date, time and login stamp go in as # literals formatted from the clock,
                    ' month first with a 12-hour time. The other values are bound, and exeprocid
                    ' gets pmsApplicationId written into the text.
                    JK_RejectCurrentSno = "insert into xxx (Sno,[No],[Name],[CL],[Date],[Time],loggedinuser,loggedindatetime,[windowid],[exeprocid]) " &
                        "values(?,?,'sale',?,#" & Format(Date.Now, "MM/dd/yyyy") & "#,#" &
                        Format(Date.Now, "hh:mm:ss tt") & "#,?,#" & Format(Now, "MM/dd/yyyy hh:mm:ss tt") &
                        "#,?," & pmsApplicationId & ")"


                    Dim errCmdInsertXXX As New OleDb.OleDbCommand(JK_RejectCurrentSno, G_OleCon)
                    ' Sno is the number with a "sale" prefix, so A15 becomes saleA15, while [No]
                    ' holds the bare number. The later existence check and JK_DeleteSale search
                    ' for the prefixed form.
                    AddTextParameter(errCmdInsertXXX, "sale" & currSno)
                    AddTextParameter(errCmdInsertXXX, currSno)
                    AddTextParameter(errCmdInsertXXX, P_Cmp)
                    AddTextParameter(errCmdInsertXXX, LoginOperator)
                    AddTextParameter(errCmdInsertXXX, rejWndId)

                    Try
                        v11 = errCmdInsertXXX.ExecuteNonQuery
                        ' An insert that reports no row jumps past the rest of the block to L0.
                        If v11 = 0 Then
                            errCmdInsertXXX.Dispose()
                            GoTo L0
                        End If
                    Catch ex As Exception
                        ErrorMsg1 = ErrorMsg1 & vbCr & "2." & ex.ToString
                        errCmdInsertXXX.Dispose()
                    End Try
                    errCmdInsertXXX.Dispose()

                End If
            End If

        End If
L0:

        If currSno.Trim <> "" Then
            If currSno = P_Sno.Trim Then
                Exit Sub ''because currsno already rejected.
            End If
        End If

        ' Resets every status-2 row of this machine and window that has no invdate. The number
        ' marked in the first block also matches when its invdate is null, so when currSno differs
        ' from P_Sno it goes back to status 0 here.
        JK_RejectSale = "update invnolist set usingstatus=0,windowid=null,CL=null where CL=? and usingstatus=2 and [windowid]=? and invdate is null"

        ' usewindowid 0 drops the window condition and releases this machine's status-2 rows from
        ' every window.
        If usewindowid = 0 Then
            JK_RejectSale = "update invnolist set usingstatus=0,windowid=null,CL=null where CL=? and usingstatus=2  and invdate is null"
        End If

        Dim errCmd As OleDb.OleDbCommand
        Try
            Try
                Jtr = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
            Catch ex As Exception
                ErrorMsg1 = ErrorMsg1 & vbCr & "4." & ex.ToString
            End Try
            errCmd = New OleDb.OleDbCommand(JK_RejectSale, G_OleCon2)
            AddTextParameter(errCmd, P_Cmp)
            If usewindowid <> 0 Then AddTextParameter(errCmd, rejWndId)
            errCmd.Transaction = Jtr
            errCmd.ExecuteNonQuery()
            Jtr.Commit()

        Catch ex As Exception
            ErrorMsg1 = ErrorMsg1 & vbCr & "5." & ex.ToString
            errCmd.Dispose()
        End Try
        ' The xxx check uses currSno when given and P_Sno otherwise, so it looks for the row the
        ' first block inserted.
        Dim CurrSnoToDelete As String = String.Empty
        If currSno.Trim <> "" Then
            CurrSnoToDelete = currSno
        Else
            CurrSnoToDelete = P_Sno
        End If

        ' The check matches the prefixed Sno and also the window when rejWndId is not empty; the
        ' deletes below run only when such a row exists.
        If SK_StrSnoExistDAOAll("sale" & CurrSnoToDelete, "sno", "XXX", rejWndId, "windowid") = True Then
            Dim v As Integer = 0
            ' An empty window id widens the delete to every 'SALE' row of this computer.
            If rejWndId.Trim = "" Then
                JK_RejectSale = "Delete from xxx  where CL =? and [name] ='SALE'"
            Else
                JK_RejectSale = "Delete from xxx  where  CL=? and windowid=? and [name]='SALE'"
            End If

            Try
                Try
                    Jtr = G_OleCon.BeginTransaction(IsolationLevel.ReadUncommitted)
                Catch ex As Exception
                    ErrorMsg1 = ErrorMsg1 & vbCr & "6." & ex.ToString
                End Try
                errCmd = New OleDb.OleDbCommand(JK_RejectSale, G_OleCon)
                AddTextParameter(errCmd, P_Cmp)
                If rejWndId.Trim <> "" Then AddTextParameter(errCmd, rejWndId)
                errCmd.Transaction = Jtr
                v = errCmd.ExecuteNonQuery
                Jtr.Commit()


            Catch ex As Exception
                errCmd.Dispose()
            End Try
            Try
                errCmd.Dispose()
            Catch ex As Exception

            End Try

            ' If the window-scoped delete removed rows, the method ends. Otherwise it falls back
            ' to deleting all of this computer's 'SALE' rows in xxx.
            If v > 0 Then Exit Sub
            JK_RejectSale = "Delete  from xxx  where [name]='SALE' and  CL =?"
            Try
                Try
                    Jtr = G_OleCon.BeginTransaction(IsolationLevel.ReadUncommitted)
                Catch ex As Exception

                End Try
                errCmd = New OleDb.OleDbCommand(JK_RejectSale, G_OleCon)
                AddTextParameter(errCmd, P_Cmp)
                errCmd.Transaction = Jtr
                errCmd.ExecuteNonQuery()
                Jtr.Commit()
                While Jtr IsNot Nothing
                    Jtr.Commit()
                End While
            Catch ex As Exception
                ErrorMsg1 = ErrorMsg1 & vbCr & "7." & ex.ToString
                errCmd.Dispose()
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Handles removal of a saved number. The invnolist row of P_Sno at usingstatus 1 goes back to
    ''' status 2 with invdate cleared, tagged with P_Cmp and with raWindowID, the window id stored
    ''' by the last number request. Every xxx row whose upper-cased Sno is SALE plus the upper-cased
    ''' number is then deleted. The On Error handler resumes after each failing line, so later steps
    ''' run even when an earlier one fails.
    ''' </summary>
    Public Sub JK_DeleteSale(ByVal P_Sno As String)
        On Error GoTo L0
        Dim JK_DeleteSale As String = String.Empty
        JK_DeleteSale = "update invnolist set usingstatus=2,invdate=null,[windowid]=?,CL=? where invno=? and usingstatus=1"
        Dim Jtr1 As OleDb.OleDbTransaction = G_OleCon2.BeginTransaction(IsolationLevel.ReadUncommitted)
        Dim JErrCmd As New OleDb.OleDbCommand(JK_DeleteSale, G_OleCon2)
        AddTextParameter(JErrCmd, raWindowID)
        AddTextParameter(JErrCmd, P_Cmp)
        AddTextParameter(JErrCmd, P_Sno)
        JErrCmd.Transaction = Jtr1
        JErrCmd.ExecuteNonQuery()
        Jtr1.Commit()
        JErrCmd.Dispose()


        JK_DeleteSale = "Delete * from xxx  where ucase(sno) =?"
        Dim Jtr As OleDb.OleDbTransaction = G_OleCon.BeginTransaction(IsolationLevel.ReadUncommitted)
        Dim errCmd As New OleDb.OleDbCommand(JK_DeleteSale, G_OleCon)
        ' The match ignores case: P_Sno a12 becomes SALEA12, which equals ucase of a stored
        ' saleA12.
        AddTextParameter(errCmd, "SALE" & UCase(P_Sno))
        errCmd.Transaction = Jtr
        errCmd.ExecuteNonQuery()
        Jtr.Commit()

        errCmd.Dispose()
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Synchronous form of the threaded request. It runs LoadMainjk and stores the series, date and
    ''' window in the shared fields. It then returns JK_NewMultiSeriesNo's result, called with no
    ''' old number and a record count of 0. Through Resume Next, a failing call gives back an empty
    ''' string.
    ''' </summary>
    Public Function pmsGenerateInvoiceNoString(ByVal PmsConstrjk As String, ByVal PmsWtConStrjk As String, ByVal BillSeries As String, ByVal P_Date As String, Optional ByVal WindowIDjk As String = "") As Object
        On Error Resume Next
        Dim JK_RetVal As String = String.Empty
        Call LoadMainjk()
        rBillSeries = BillSeries
        rP_Date = P_Date
        raWindowID = WindowIDjk

        JK_RetVal = JK_NewMultiSeriesNo(rBillSeries, rP_Date, "", 0, raWindowID)
        pmsGenerateInvoiceNoString = JK_RetVal
    End Function
    ''' <summary>
    ''' Tells whether Tbl has any row whose upper-cased Fd equals upper-cased P_No and, when Winid
    ''' is given, whose upper-cased Winidfd equals upper-cased Winid. Table and field names are
    ''' pasted into the SQL text as given while values are bound, so Tbl, Fd and Winidfd must be
    ''' real names. Runs on G_OleCon.
    ''' </summary>
    Public Function SK_StrSnoExistDAOAll(ByVal P_No As String, ByVal Fd As String, ByVal Tbl As String, Optional ByVal Winid As String = "", Optional ByVal Winidfd As String = "") As Boolean
        ' Retuns True When Record exist 
        On Error Resume Next
        Dim cmd As New OleDb.OleDbCommand
        If Winid = "" Then
            cmd = New OleDb.OleDbCommand("Select *  from " & Tbl & " Where UCase(" & Fd & ") = ?", G_OleCon)
            AddTextParameter(cmd, UCase(P_No))
        Else
            cmd = New OleDb.OleDbCommand("Select *  from " & Tbl & " Where UCase(" & Fd & ") = ? and UCase(" & Winidfd & ") = ?", G_OleCon)
            AddTextParameter(cmd, UCase(P_No))
            AddTextParameter(cmd, UCase(Winid))
        End If

        ' HasRows alone decides the answer, so one match is enough and extra matches change
        ' nothing.
        Dim rd As OleDb.OleDbDataReader = cmd.ExecuteReader
        If rd.HasRows Then
            SK_StrSnoExistDAOAll = True
        Else
            SK_StrSnoExistDAOAll = False
        End If
        rd.Close()
        cmd.Dispose()

    End Function
    ''' <summary>
    ''' Builds and opens the product list recordset for a browse screen. A setting row named after
    ''' the invoice type either supplies a custom column layout or lets the default one stand. Bill
    ''' series, party and caller type narrow the products through a where clause. The chosen
    ''' headings, widths and column types go to KbSetColWidthAndColAlign before the query is opened
    ''' on G_Con. Resume Next skips a failing step instead of ending the call.
    ''' </summary>
    Public Function asBrowsProduct(ByRef asInvType As String, Optional ByRef asStatus As Integer = 0, Optional ByRef asShowStockValue As Integer = 0, Optional ByRef asShowProductForm As Boolean = True, Optional ByRef asBillSeries As String = "", Optional ByRef dmCallFrom As String = "", Optional ByRef Composition As String = "", Optional ByRef asPartyCode As Integer = 0) As Recordset
        On Error Resume Next
        WriteLogjk("1. asBrowsProduct Start.", False, "MDIFORM_LOAD")
        Dim asOrdName As String = String.Empty
        Dim asCnt As Integer
        Dim aswhereCnd As String = String.Empty
        Dim asHelpArr As String = String.Empty
        Dim asSqlString As String = String.Empty
        Dim asDBStr As String = ""
        Dim asDBStr1 As String = ""
        asDBStr1 = "MS Sans Serif;10;0;0;0;1"
        aswhereCnd = "^d,^e"
        Dim strsql As String = String.Empty
        Dim asRSstr As String = String.Empty
        Dim asSQLstr As String = String.Empty
        Dim asPrdType As String = String.Empty

        ' For asInvType sale, the setting looked up is fieldname1 SALEPRODSETTING.
        asPrdType = UCase(asInvType) & "PRODSETTING"

        Dim asRs As New Recordset
        Dim rsPrdctSetting As DataRow()
        Dim recCount As Int16
        rsPrdctSetting = GetParameter2DataTable("fieldname1='" & asPrdType & "'", False, 0, False)
        recCount = rsPrdctSetting.Length
        Dim asPrdSettingRow As DataRow = If(recCount > 0, rsPrdctSetting(0), Nothing)
        ' If a row is found but its fieldvalue3 reads as an empty string, the function returns
        ' Nothing and opens no recordset. ToString turns DBNull into an empty string, so DBNull
        ' counts too.
        If recCount = 0 Then
        Else

            If IsDBNull(rsPrdctSetting(0).Item("fieldvalue3").ToString) Then
                'means apply default setting
            Else
                If rsPrdctSetting(0).Item("fieldvalue3").ToString = "" Then
                    'make no change in custom helpdb setting
                    Exit Function
                End If
            End If
        End If

        Dim asPrdComapny As String = String.Empty
        Dim asPrdcompanyOnBillSeries As String = String.Empty

        If asBillSeries <> "" Then
            asPrdcompanyOnBillSeries = asGetProdComapnyAccordingToBillSeries(Trim(asBillSeries))
            If asPrdcompanyOnBillSeries <> "" Then
                ' The series lookup gives two parts split by a colon, and the part after it is
                ' used only when the part before it is a number above 0. For instance, "2:5,7"
                ' gives the company list 5,7, while "0:5" gives none.
                Dim arrasPrdcomapny As String() = Split(asPrdcompanyOnBillSeries, ":")
                If Val(arrasPrdcomapny(0)) > 0 Then
                    asPrdComapny = arrasPrdcomapny(1)
                End If
            End If
        End If

        ' Callers PUR and TIN skip the party company filter.
        If dmCallFrom = "PUR" Or dmCallFrom = "TIN" Then
        Else
            Dim asPrdcomapnyacordingtoParty As String = String.Empty
            If asShowComapnyWiseProductInInvoice = True Then
                asStatus = 0
                asPrdcomapnyacordingtoParty = ""

                asPrdcomapnyacordingtoParty = asGetProdComapnyAccordingParty(CStr(asPartyCode))
                ' Party companies, taken after the colon, are comma-joined to any from the bill
                ' series; series 5 and party 9 give 5,9.
                Dim arrasPrdcomapnyacordingtoParty As String() = Split(asPrdcomapnyacordingtoParty, ":")
                If asPrdcomapnyacordingtoParty <> "" Then
                    If arrasPrdcomapnyacordingtoParty(1) <> "" Then
                        asStatus = 0
                        If asPrdComapny = "" Then
                            asPrdComapny = arrasPrdcomapnyacordingtoParty(1)
                        Else
                            asPrdComapny = asPrdComapny & "," & arrasPrdcomapnyacordingtoParty(1)
                        End If
                    End If
                End If

            End If
        End If

        Dim asPrdGroup As String = String.Empty
        ' Each caller reads its own group setting row. Only rows whose FiledValue2 is not empty
        ' count, and the first such row supplies the group numbers.
        If dmCallFrom = "SALE" Or dmCallFrom = "PACK" Or dmCallFrom = "QUOTATION" Or dmCallFrom = "PUR" Or dmCallFrom = "PURCHALLAN" Or dmCallFrom = "SHORTAGE" Then
            If dmCallFrom = "SALE" Then
                asSQLstr = "fieldname1='saleproductgroup' and FiledValue2<>''"
            ElseIf dmCallFrom = "PACK" Then
                asSQLstr = "fieldname1='packproductgroup' and FiledValue2<>''"
            ElseIf dmCallFrom = "QUOTATION" Then
                asSQLstr = "fieldname1='quotproductgroup' and FiledValue2<>''"
            ElseIf dmCallFrom = "PUR" Then
                asSQLstr = "fieldname1='purproductgroup' and FiledValue2<>''"
            ElseIf dmCallFrom = "PURCHALLAN" Then
                asSQLstr = "fieldname1='purchlanproductgroup' and FiledValue2<>''"
            ElseIf dmCallFrom = "SHORTAGE" Then
                asSQLstr = "fieldname1='shortageproductgroup' and FiledValue2<>''"
            End If
            rsPrdctSetting = GetParameter2DataTable(asSQLstr, False, 0, False)
            If rsPrdctSetting.Length > 0 Then
                asPrdGroup = rsPrdctSetting(0).Item("FiledValue2").ToString()
            End If
        End If


        Dim asFld As String = String.Empty
        Dim asColmnWidth2 As String = String.Empty
        Dim asColmnWidth As String = String.Empty
        Dim asHelpColType As String = String.Empty
        ' Defaults used when no custom layout applies: sixteen headings, each with one width and
        ' one column type in the same order.
        asFld = "NO,PRODUCT NAME,PNO,PACKING,COMPANY,GROUP,P.TAX,S.TAX,CASES,MANUFACTURER,UNIT,DOZ,RACK,TIN TAX,TOUT TAX,HSN CODE"
        asColmnWidth = "1000,3000,1000,1000,2000,1000,1000,1000,1000,2000,1000,1000,1000,1000,1000,2000"
        asHelpColType = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
        Dim aspackingformat As String = String.Empty
        Dim asPackingFld As String = String.Empty
        Dim asHelpFld As String = String.Empty

        ' Packing is shown as Pack1 X Pack2 with spaces trimmed; values 10 and 2 give 10 X 2.
        asPackingFld = "LTrim(RTrim(Str(a.Pack1))) +' X ' + LTrim(RTrim(Str(a.Pack2))) AS PACKING"
        Dim whereCndpurocprod As String = String.Empty
        If asPrdComapny <> "" Then
            whereCndpurocprod = " where a.company in (" & asPrdComapny & ") "
        Else
            whereCndpurocprod = " "
        End If
        If dmCallFrom <> "PUR" And dmCallFrom <> "TIN" Then
            ' The sold-product filter keeps products this party has bought before. It starts with
            ' where when nothing precedes it and with and after a company list.
            If asShowSoldProductInInvoice = True Then
                If LTrim(RTrim(whereCndpurocprod)) = "" Then
                    whereCndpurocprod = " where a.pno1 in (select  pno1 from sale inner join saledetail on sale.invno=saledetail.invno where sale.pcode=" & asPartyCode & ")"
                Else
                    whereCndpurocprod = " and a.pno1 in (select distinct pno1 from sale inner join saledetail on sale.invno=saledetail.invno where sale.pcode=" & asPartyCode & ")"
                End If
            End If
        End If


        ' A group list replaces the whole where clause, so the company and sold-product conditions
        ' built above no longer apply.
        If asPrdGroup <> "" Then
            whereCndpurocprod = " where a.groupname in (select groupname from [group] where gno in (" & asPrdGroup & ")) "
        End If


        Dim asPassedFldVal As String = String.Empty
        Dim AsSno As String = String.Empty

        ' The loop runs at most twice. A non-blank custom layout in FieldValue3 exits to the
        ' custom path, and a blank one clears recCount so the next pass jumps to L1. With no
        ' setting row, the loop jumps to L1 at once and keeps the default query built here.
        Do While 1
            If Composition = "" Then
                asSQLstr = "SELECT a.pno1,a.pname,a.pno," & asPackingFld & ",b.pname as companyname,a.groupname,a.purchasetax as ptax, " &
                            "a.saletax as STax,a.noofcase,a.mfg,u.unitname,a.dpack,a.rack,a.tintax,a.touttax,a.ProdPack FROM " &
                            "((product as a left join party as b on a.company =b.pcode)  " &
                            " left join [unit] as u on a.[unit]=u.unitno) " & whereCndpurocprod & "  order by a.pname"
            Else
                asSQLstr = "SELECT DISTINCT a.pno1,a.pname,a.pno," & asPackingFld & ",b.pname as companyname,a.groupname,a.purchasetax as ptax, " &
                            "a.saletax as STax,a.noofcase,a.mfg,u.unitname,a.dpack,a.rack,a.tintax,a.touttax,a.ProdPack FROM " &
                            "((product as a left join party as b on a.company =b.pcode)  " &
                            " left join [unit] as u on a.[unit]=u.unitno) " &
                            " LEFT JOIN prodcompdetail C ON a.pno1 = C.pno " &
                            "WHERE C.COMPNO IN (" & Composition & ") " & whereCndpurocprod & "  order by a.pname"
            End If '' composition = ""


            asPassedFldVal = String.Empty
            AsSno = String.Empty

            If recCount > 0 Then
                If IsDBNull(asPrdSettingRow("FieldValue3")) = False Then
                    ' Only the first 2000 characters are checked for content.
                    asPassedFldVal = Trim(Left(asPrdSettingRow("FieldValue3"), 2000))
                End If

                If asPassedFldVal = "" Then
                    recCount = 0
                Else
                    Exit Do
                End If
            Else
                GoTo L1
            End If

        Loop
        asFld = ""
        asColmnWidth = ""
        asHelpColType = ""
        asHelpFld = ""

        ' The custom layout is the full FieldValue3 split by |PMS|. Part 0 holds asFld tokens for
        ' the select list, part 1 the headings, part 2 the widths, part 3 the column types, part 4
        ' the heading to sort by and part 5 a number. Part 6, when present, replaces asDBStr1.
        asPassedFldVal = asPrdSettingRow("FieldValue3")

        Dim astring As String()
        Dim asHelpFld1 As String = String.Empty
        Dim asHelpFld2 As String = String.Empty
        Dim aspackingformat1 As String = String.Empty
        Dim asHelpFld3 As String = String.Empty
        astring = Split(asPassedFldVal, "|PMS|")
        asHelpFld1 = astring(0)
        asHelpFld = astring(0)
        ' asFld10 to asFld15 are replaced before asFld0 to asFld9 because asFld1 is a prefix of
        ' asFld10; the other order would turn asFld10 into a.pname0.
        asHelpFld1 = Replace(asHelpFld1, "asFld10", "u.unitname")
        asHelpFld1 = Replace(asHelpFld1, "asFld11", "a.dpack")
        asHelpFld1 = Replace(asHelpFld1, "asFld12", "a.rack")
        asHelpFld1 = Replace(asHelpFld1, "asFld13", "a.tintax")
        asHelpFld1 = Replace(asHelpFld1, "asFld14", "a.touttax")
        asHelpFld1 = Replace(asHelpFld1, "asFld15", "a.ProdPack")
        asHelpFld1 = Replace(asHelpFld1, "asFld0", "a.pno1")
        asHelpFld1 = Replace(asHelpFld1, "asFld1", "a.pname")
        asHelpFld1 = Replace(asHelpFld1, "asFld2", "a.pno")
        asHelpFld1 = Replace(asHelpFld1, "asFld3", asPackingFld)
        asHelpFld1 = Replace(asHelpFld1, "asFld4", "b.pname as companyname")
        asHelpFld1 = Replace(asHelpFld1, "asFld5", "a.groupname")
        asHelpFld1 = Replace(asHelpFld1, "asFld6", "a.purchasetax as ptax")
        asHelpFld1 = Replace(asHelpFld1, "asFld7", "a.saletax as STax")
        asHelpFld1 = Replace(asHelpFld1, "asFld8", "a.noofcase")
        asHelpFld1 = Replace(asHelpFld1, "asFld9", "a.mfg")

        ' A second copy keeps bare column names, without aliases or the packing expression, and
        ' maps asFld15 to a.kot instead of a.ProdPack. It is used only to find where a.pname sits.
        asHelpFld = Replace(asHelpFld, "asFld10", "u.unitname")
        asHelpFld = Replace(asHelpFld, "asFld11", "a.dpack")
        asHelpFld = Replace(asHelpFld, "asFld12", "a.rack")
        asHelpFld = Replace(asHelpFld, "asFld13", "a.tintax")
        asHelpFld = Replace(asHelpFld, "asFld14", "a.touttax")
        asHelpFld = Replace(asHelpFld, "asFld15", "a.kot")
        asHelpFld = Replace(asHelpFld, "asFld0", "a.pno1")
        asHelpFld = Replace(asHelpFld, "asFld1", "a.pname")
        asHelpFld = Replace(asHelpFld, "asFld2", "a.pno")
        asHelpFld = Replace(asHelpFld, "asFld3", "a.pack1")
        asHelpFld = Replace(asHelpFld, "asFld4", "b.pname")
        asHelpFld = Replace(asHelpFld, "asFld5", "a.groupname")
        asHelpFld = Replace(asHelpFld, "asFld6", "a.purchasetax")
        asHelpFld = Replace(asHelpFld, "asFld7", "a.saletax")
        asHelpFld = Replace(asHelpFld, "asFld8", "a.noofcase")
        asHelpFld = Replace(asHelpFld, "asFld9", "a.mfg")

        Dim asHelpFld1Arr As String() = Split(astring(2), ",")
        Dim asHelpFld1ArrBY As String() = Split(astring(3), ",")
        Dim asCnt1 As Integer

        ' Widths are stored in hundreds, so a part 2 of 10,30 yields 1000,3000; a value Val cannot
        ' read becomes 0.
        For asCnt1 = LBound(asHelpFld1Arr) To UBound(asHelpFld1Arr)
            asCnt = asCnt + 1
            If asColmnWidth = "" Then
                asColmnWidth = Val(asHelpFld1Arr(asCnt1)) * 100
            Else
                asColmnWidth = asColmnWidth & "," & Val(asHelpFld1Arr(asCnt1)) * 100
            End If


        Next asCnt1
        For asCnt1 = LBound(asHelpFld1ArrBY) To UBound(asHelpFld1ArrBY)

            If asHelpColType = "" Then
                asHelpColType = Val(asHelpFld1ArrBY(asCnt1))
            Else
                asHelpColType = asHelpColType & "," & Val(asHelpFld1ArrBY(asCnt1))
            End If

        Next asCnt1
        asFld = astring(1)
        asCnt = CInt(astring(5))
        AsSno = astring(4)
        asCnt1 = CInt(AsSno)

        ' Part 4 names the heading to sort by. An unknown heading, HSN CODE included, falls back
        ' to a.pname.
        If astring(4) = "NO" Then
            asOrdName = "a.pno1"
        End If

        If astring(4) = "PRODUCT NAME" Then
            asOrdName = "a.pname"
        End If

        If astring(4) = "PNO" Then
            asOrdName = "a.pno"
        End If

        If astring(4) = "PACKING" Then
            asOrdName = "a.pack1"
        End If

        If astring(4) = "COMPANY" Then
            asOrdName = "b.pname"
        End If


        If astring(4) = "GROUP" Then
            asOrdName = "a.groupname"
        End If

        If astring(4) = "P.TAX" Then
            asOrdName = "a.purchasetax"
        End If

        If astring(4) = "S.TAX" Then
            asOrdName = "a.saletax"
        End If

        If astring(4) = "CASES" Then
            asOrdName = "a.noofcase"
        End If

        If astring(4) = "MANUFACTURER" Then
            asOrdName = "a.mfg"
        End If

        If astring(4) = "UNIT" Then
            asOrdName = "u.unitname"
        End If


        If astring(4) = "DOZ" Then
            asOrdName = "a.dpack"
        End If

        If astring(4) = "RACK" Then
            asOrdName = "a.rack"
        End If

        If astring(4) = "TIN TAX" Then
            asOrdName = "a.tintax"
        End If

        If astring(4) = "TOUT TAX" Then
            asOrdName = "a.touttax"
        End If

        If asOrdName = "" Then
            asOrdName = " a.pname"
        End If

        If Composition = "" Then
            asSQLstr = "SELECT " & asHelpFld1 & " FROM " &
                       "((product as a left join party as b on a.company =b.pcode) " &
                       " left join [unit] as u on a.[unit]=u.unitno) " & whereCndpurocprod & " order by " & asOrdName
        Else
            asSQLstr = "SELECT DISTINCT " & asHelpFld1 & " FROM " &
                                   "((product as a left join party as b on a.company =b.pcode) " &
                                   " left join [unit] as u on a.[unit]=u.unitno) " &
                                   " LEFT JOIN prodcompdetail C ON a.pno1 = C.pno " &
                                   "WHERE C.COMPNO IN (" & Composition & ") " & whereCndpurocprod &
                                   " order by " & asOrdName
        End If

        ' Without a seventh part, asDBStr1 keeps its default.
        If UBound(astring) < 6 Then ''missing FilterLimit in dash board option
        Else
            asDBStr1 = astring(6)
        End If
        ' The custom path skips L1, so it keeps its own sort column.
        GoTo L0
L1:
        asOrdName = " a.pname"

L0:
        asRs.Close()

        Dim asPrdLstCollist As String() = Split(asHelpFld, ",")
        Dim asLBOundasPrdLstColl As Int16 = LBound(asPrdLstCollist)
        Dim asUBOundasPrdLstColl As Int16 = UBound(asPrdLstCollist)
        Dim asCntyy As Int16
        Dim asPrdSolumn As Int16
        ' Finds where a.pname sits among the bare columns; a match at position 0 and no match both
        ' end as 1, and so does the default path, whose asHelpFld is empty.
        For asCntyy = asLBOundasPrdLstColl To asUBOundasPrdLstColl
            If asPrdLstCollist(asCntyy) = "a.pname" Then
                asPrdSolumn = asCntyy
                Exit For
            End If
        Next asCntyy
        If asPrdSolumn = 0 Then ''defaultly product 
            asPrdSolumn = 1
        End If

        Dim dmTextboxesDT As DataTable = Nothing
        Call KbCreateDataTableForAllQueries(dmTextboxesDT, "PRODUCT", "", 1, "", 0, Nothing, "")


        ' Headings, column types and widths from the default or the custom layout are registered
        ' for the Product grid before the data is read.
        KbSetColWidthAndColAlign("Product", asFld, asHelpColType, asColmnWidth)
        Dim rsPrdct As New ADODB.Recordset
        ' Opened with a dynamic cursor and a read-only lock on G_Con; the caller receives the
        ' recordset open.
        rsPrdct.Open(asSQLstr, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

        WriteLogjk("2. asBrowsProduct End.", False, "MDIFORM_LOAD")
        Return rsPrdct

    End Function
    ''' <summary>
    ''' Reserves currSno for this machine and window and logs it in xxx. It returns "duplicate" when
    ''' the insert fails with a message containing that word, and an empty string otherwise. P_Sno
    ''' only gates the call: a blank value returns an empty string. With a blank currSno nothing
    ''' runs and the function returns Nothing.
    ''' </summary>
    Public Function pmsRejectSale1(ByVal P_Sno As String,
                        Optional ByVal rBillSeries As String = "", Optional ByVal rejWndId As String = "",
                        Optional ByVal usewindowid As Integer = 1, Optional ByRef currSno As String = "") As String
        If P_Sno.Trim = "" Then Return ""
        Dim ErrStr As String = String.Empty
        Dim JK_RejectSale As String = String.Empty
        Dim errCmdRejSno As New OleDb.OleDbCommand
        If currSno.Trim <> "" Then
            Dim JK_RejectCurrentSno As String = String.Empty
            If rBillSeries = "" Then
                JK_RejectCurrentSno = "update invnolist set usingstatus=2 , [windowid]=?,CL=? where invno=? and usingstatus=0"
            Else
                JK_RejectCurrentSno = "update invnolist set usingstatus=2 , [windowid]=?,CL=? where  invno=? and SeriesName = ? and usingstatus=0"
            End If

            Dim v1 As Integer = 0
            Dim v11 As Integer = 0

            errCmdRejSno = New OleDb.OleDbCommand(JK_RejectCurrentSno, G_OleCon2)
            AddTextParameter(errCmdRejSno, rejWndId)
            AddTextParameter(errCmdRejSno, P_Cmp)
            AddTextParameter(errCmdRejSno, currSno)
            If rBillSeries <> "" Then AddTextParameter(errCmdRejSno, rBillSeries)

            With errCmdRejSno
                Dim Jtr1 As OleDb.OleDbTransaction
                Try
                    Jtr1 = G_OleCon2.BeginTransaction(IsolationLevel.ReadCommitted)
                    .Transaction = Jtr1
                    v1 = .ExecuteNonQuery
                    If v1 = 0 Then
                    End If
                    ' The commit runs whether or not a row changed, so a number already held
                    ' elsewhere still goes on to the xxx steps.
                    Jtr1.Commit()

                Catch ex As Exception

                    Jtr1.Rollback()
                End Try
            End With ''errcmd updation
            ' Deletes an earlier xxx row for the same number, computer, window and process before
            ' inserting, so a repeated call replaces this process's row instead of adding a
            ' second. This delete runs outside any transaction.
            JK_RejectCurrentSno = "DELETE FROM XXX WHERE SNO=? AND CL=? AND [windowid]=? " &
                          " and [exeprocid]=" & pmsApplicationId
            Dim errCmdDltXXX As New OleDb.OleDbCommand(JK_RejectCurrentSno, G_OleCon)
            AddTextParameter(errCmdDltXXX, "sale" & currSno)
            AddTextParameter(errCmdDltXXX, P_Cmp)
            AddTextParameter(errCmdDltXXX, rejWndId)
            errCmdDltXXX.ExecuteNonQuery()


            JK_RejectCurrentSno = "insert into xxx (Sno,[No],[Name],[CL],[Date],[Time],loggedinuser,loggedindatetime,[windowid],[exeprocid]) " &
                                   "values(?,?,'sale',?,#" & Format(Now, "MM/dd/yyyy") & "#,#" &
                                   Format(Now, "hh:mm:ss tt") & "#,?,#" & Format(Now, "MM/dd/yyyy hh:mm:ss tt") &
                                   "#,?," & pmsApplicationId & ")"


            Dim errCmdInsertXXX As New OleDb.OleDbCommand(JK_RejectCurrentSno, G_OleCon)
            AddTextParameter(errCmdInsertXXX, "sale" & currSno)
            AddTextParameter(errCmdInsertXXX, currSno)
            AddTextParameter(errCmdInsertXXX, P_Cmp)
            AddTextParameter(errCmdInsertXXX, LoginOperator)
            AddTextParameter(errCmdInsertXXX, rejWndId)

            With errCmdInsertXXX
                Dim Jtr11 As OleDb.OleDbTransaction
                Jtr11 = G_OleCon.BeginTransaction(IsolationLevel.ReadCommitted)
                Try

                    .Transaction = Jtr11
                    v11 = .ExecuteNonQuery
                    Jtr11.Commit()
                Catch ex As Exception
                    Jtr11.Rollback()
                    ' The check is on the provider message, so only a message containing
                    ' lower-case duplicate is reported; any other insert failure still returns an
                    ' empty string.
                    If ex.Message.Contains("duplicate") Then
                        Return "duplicate"
                    End If
                End Try

            End With
            Return ""


        End If

    End Function
    ''' <summary>
    ''' Releases every status-2 row with no invdate held by this computer, limited to rejWndId
    ''' unless usewindowid is 0. It then deletes this computer's 'SALE' rows in xxx, only those of
    ''' rejWndId when one is given, and hides the tray icon. P_Sno only gates the call.
    ''' </summary>
    Public Sub DM_RejectSale(ByVal P_Sno As String,
                        Optional ByVal rBillSeries As String = "", Optional ByVal rejWndId As String = "",
                        Optional ByVal usewindowid As Integer = 1, Optional ByRef currSno As String = "")
        Dim ErrorMsg1 As String = String.Empty
        If P_Sno.Trim = "" Then Exit Sub
        Dim RetVal As Integer = 0
        Dim JK_RejectSale As String = String.Empty
        Dim errCmd As New OleDb.OleDbCommand



        JK_RejectSale = "update invnolist set usingstatus=0,windowid=null,CL=null where CL=? and usingstatus=2 and [windowid]=? and invdate is null"

        If usewindowid = 0 Then
            JK_RejectSale = "update invnolist set usingstatus=0,windowid=null,CL=null where CL=? and usingstatus=2  and invdate is null"
        End If

        errCmd = New OleDb.OleDbCommand(JK_RejectSale, G_OleCon2)
        AddTextParameter(errCmd, P_Cmp)
        If usewindowid <> 0 Then AddTextParameter(errCmd, rejWndId)
        Dim Jtr As OleDb.OleDbTransaction
        ' The invnolist update stays open in Jtr on G_OleCon2 and is committed only after the xxx
        ' delete commits on G_OleCon.
        With errCmd
            Try
                Jtr = G_OleCon2.BeginTransaction(IsolationLevel.ReadCommitted)
                .Transaction = Jtr
                Dim v As Integer = 0
                v = .ExecuteNonQuery
                If v = 0 Then

                End If

            Catch ex As Exception
                Jtr.Rollback()
            End Try
        End With
        RetVal = 0

        Dim JKRetVal As Integer = 0
        If rejWndId.Trim = "" Then
            JK_RejectSale = "Delete  from xxx  where CL =? and [name]='SALE'"
        Else
            JK_RejectSale = "Delete  from xxx  where CL =? and [name]='SALE' and windowid=?"
        End If
        Dim Jtr1 As OleDb.OleDbTransaction
        Jtr1 = G_OleCon.BeginTransaction(IsolationLevel.ReadCommitted)
        errCmd = New OleDb.OleDbCommand(JK_RejectSale, G_OleCon)
        AddTextParameter(errCmd, P_Cmp)
        If rejWndId.Trim <> "" Then AddTextParameter(errCmd, rejWndId)

        With errCmd
            Try

                .Transaction = Jtr1
                .ExecuteNonQuery()
                Jtr1.Commit()
                Jtr.Commit()
            Catch ex As Exception
                Jtr1.Rollback()
            End Try
        End With

        pmsNotify.Visible = False

    End Sub
    ''' <summary>
    ''' Frees numbers this computer holds in xxx for processes that are no longer running. It reads
    ''' the numbers shown in Text5 of every open form3 and lists the running PMSW_GST process ids.
    ''' It then selects this computer's 'sale' rows in xxx whose process id is not among them and
    ''' whose number is not on screen. Those numbers go from status 2 to 0 in invnolist when they
    ''' have no invdate, and their xxx rows are deleted, except any owned by pmsApplicationId.
    ''' </summary>
    Public Sub dmClearLockedInvNoFromXXX()
        Dim sqlInvCmd As New OleDb.OleDbCommand

        Dim ErrorMsg1 As String = String.Empty
        Dim asimpSql As String = String.Empty
        Dim asInvNoDelStr As String = String.Empty

        Dim asInvDT As New DataTable
        Dim asAdp As OleDb.OleDbDataAdapter

        P_Cmp = My.Computer.Name
        Dim sqlCon1 As OleDb.OleDbConnection = New OleDb.OleDbConnection
        sqlCon1.ConnectionString = ADOStrcnn

        sqlCon1.Open()

        Dim TaginvnoUnDoAble As String = String.Empty

        ' Numbers open on screen are kept even when their owning process has ended.
        TaginvnoUnDoAble = asFindActiveInvNo("form3", "Text5")

        Dim strRunningProcessID As String = String.Empty
        Dim asproces As Process
        Dim asproceslist() As Process = Process.GetProcesses()
        For Each asproces In asproceslist
            ' Process names are compared upper-cased, so any casing of PMSW_GST counts. Each id is
            ' added to a comma list used inside NOT IN.
            If asproces.ProcessName.ToUpper = "PMSW_GST" Then
                If strRunningProcessID = "" Then
                    strRunningProcessID = asproces.Id.ToString
                Else
                    strRunningProcessID = strRunningProcessID & "," & asproces.Id.ToString
                End If
            End If
        Next


        Try
            If TaginvnoUnDoAble = "" Then
                asimpSql = "select [No] from XXX where CL='" & P_Cmp & "' and [Name]='sale' and exeprocid NOT IN (" & strRunningProcessID & ")"
            Else
                Dim strTaginvnoUnDoAble As String = String.Empty
                ' Turns A10,B3 into 'A10','B3' for the IN list.
                strTaginvnoUnDoAble = "'" & TaginvnoUnDoAble.Replace(",", "','") & "'"
                asimpSql = "select [No] from XXX where CL='" & P_Cmp & "' and [Name]='sale' and [no] not in (" & strTaginvnoUnDoAble & ") and exeprocid NOT IN (" & strRunningProcessID & ")"
            End If

            asAdp = New OleDb.OleDbDataAdapter(asimpSql, sqlCon1)

            asAdp.Fill(asInvDT)

            If asInvDT.Rows.Count > 0 Then
                Dim asCnt2 As Integer

                For asCnt2 = 0 To asInvDT.Rows.Count - 1
                    If String.IsNullOrEmpty(asInvNoDelStr) Then
                        asInvNoDelStr = "'" & asInvDT.Rows(asCnt2).Item("No").ToString & "'"
                    Else
                        asInvNoDelStr = asInvNoDelStr & ",'" & asInvDT.Rows(asCnt2).Item("No").ToString & "'"
                    End If

                Next
            End If

            If Not String.IsNullOrEmpty(asInvNoDelStr) Then

                ' Only rows still at status 2 with no invdate are reset, so a number already saved
                ' keeps its status.
                asimpSql = "update invnolist set usingstatus=0,windowid=null where invno in (" & asInvNoDelStr & ") " &
                            "and usingstatus=2 and invdate is null"
                Dim errCmd1 As OleDb.OleDbCommand
                Dim sqlCon As OleDb.OleDbConnection = New OleDb.OleDbConnection
                sqlCon.ConnectionString = ADOStrcnn3
                sqlCon.Open()
                errCmd1 = New OleDb.OleDbCommand(asimpSql, sqlCon)
                Dim AsRetVal As Integer
                Try
                    AsRetVal = errCmd1.ExecuteNonQuery

                    ' The xxx delete runs only after the invnolist update succeeds, because it
                    ' follows ExecuteNonQuery inside the same Try.
                    asimpSql = "delete from XXX where CL='" & P_Cmp & "' and [Name]='sale' and [no] in (" & asInvNoDelStr & ") and exeprocid NOT IN (" & pmsApplicationId & ")"
                    Dim sqlInvCmd1 As New OleDb.OleDbCommand
                    sqlInvCmd1 = New OleDb.OleDbCommand(asimpSql, sqlCon1)

                    Try
                        sqlInvCmd1.ExecuteNonQuery()
                        sqlInvCmd1.Dispose()
                    Catch ex As Exception
                        sqlInvCmd1.Dispose()
                    End Try
                    errCmd1.Dispose()
                    sqlCon.Close()
                Catch ex As Exception
                    errCmd1.Dispose()
                    sqlCon.Close()
                End Try


            End If
            If sqlCon1.State = ConnectionState.Open Then sqlCon1.Close()

        Catch ex As Exception
            If sqlCon1.State = ConnectionState.Open Then sqlCon1.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Cleans up numbers held by other computers whose processes are gone. The appActivities rows
    ''' of other computers whose process is not running here are split by RefreshDateTime, and rows
    ''' older than 30 minutes are stale. For stale rows, their 'sale' rows in xxx are deleted, their
    ''' numbers are reset in invnolist and their appActivities rows are removed. A second pass
    ''' deletes 'sale' rows in xxx from any process or computer outside the kept lists and resets
    ''' those numbers too.
    ''' </summary>
    Public Sub asRemoveOtherApplicationFromXXX()
        On Error Resume Next
        Dim errCmd As OleDb.OleDbCommand
        Dim ErrorMsg1 As String = String.Empty
        Dim Jtr As OleDb.OleDbTransaction
        Dim strexpid As String = String.Empty
        Dim strComp As String = String.Empty
        Dim strnullExpid As String = String.Empty
        Dim strnullComp As String = String.Empty

        Dim asimpSql As String = String.Empty
        ''remove older than 30 minutes
        Dim strRunningProcessID As String = String.Empty
        Dim asproces As Process
        Dim asproceslist() As Process = Process.GetProcesses()
        For Each asproces In asproceslist
            If asproces.ProcessName.ToUpper = "PMSW_GST" Then
                If strRunningProcessID = "" Then
                    strRunningProcessID = asproces.Id.ToString
                Else
                    strRunningProcessID = strRunningProcessID & "," & asproces.Id.ToString
                End If
            End If
        Next

        Dim strworkingApp As String = String.Empty
        Dim strDeleteInvoice As String = String.Empty
        Dim strDeleteNodeCompID As String = String.Empty
        Dim asdtAppInfo As DataTable
        ' The process ids here are only those running on this computer, so another computer's live
        ' process stays out of the stale list only through its refresh time.
        asimpSql = "Select * from appActivities where exeprocid not in (" & strRunningProcessID & ")" & " and CompName <> '" & P_Cmp & "'"
        asdtAppInfo = New DataTable
        Dim asAdp As New OleDb.OleDbDataAdapter
        asAdp = New OleDb.OleDbDataAdapter(asimpSql, ADOStrcnn3)
        asAdp.Fill(asdtAppInfo)

        asAdp.Dispose()
        Dim strexpid1 As String = String.Empty
        Dim strComp1 As String = String.Empty

        For Each asdr As DataRow In asdtAppInfo.Rows
            Dim rfrshdatetime As Date = CDate(asdr("RefreshDateTime"))

            ' DateDiff counts minute boundaries crossed, so a row refreshed 45 minutes ago is
            ' stale while one at exactly 30 is not.
            Dim asetter As Integer = DateDiff(DateInterval.Minute, rfrshdatetime, Now)

            If asetter > 30 Then
                If strexpid = "" Then
                    strexpid = asdr("exeprocid").ToString
                    strComp = "'" & asdr("CompName").ToString & "'"
                Else
                    strexpid = strexpid & "," & asdr("exeprocid").ToString

                    strComp = strComp & ",'" & asdr("CompName").ToString & "'"
                End If
            Else
                If strexpid1 = "" Then
                    strexpid1 = asdr("exeprocid").ToString
                    strComp1 = "'" & asdr("CompName").ToString & "'"
                Else
                    strexpid1 = strexpid1 & "," & asdr("exeprocid").ToString

                    strComp1 = strComp1 & ",'" & asdr("CompName").ToString & "'"
                End If
            End If
        Next
        Dim strinvno As String = String.Empty
        If strexpid <> "" Then

            ' Process ids and computer names are tested as two separate IN lists, not as pairs. A
            ' row matches when its id is in one list and its CL is in the other.
            asimpSql = "Select  * from xxx where exeprocid in (" & strexpid & ")" & " and [name]='sale' and CL in (" & strComp & ")"
            Dim asdt2others As New DataTable
            asAdp = New OleDb.OleDbDataAdapter(asimpSql, ADOStrcnn)
            asAdp.Fill(asdt2others)
            asAdp.Dispose()

            For Each asdr As DataRow In asdt2others.Rows
                If strinvno = "" Then
                    strinvno = "'" & asdr("no") & "'"
                Else
                    strinvno = strinvno & ",'" & asdr("no") & "'"
                End If
            Next
        End If

        Dim sqlInvCmd1 As New OleDb.OleDbCommand
        Dim sqlInvCnn1 As New OleDb.OleDbConnection
        If strinvno <> "" Then
            sqlInvCnn1.ConnectionString = ADOStrcnn
            sqlInvCnn1.Open()
            ' The delete matches on number alone, so every 'sale' row for these numbers goes,
            ' whatever its CL or process.
            asimpSql = "Delete from xxx where [name]='sale' and [no] in (" & strinvno & ")"
            sqlInvCmd1 = New OleDb.OleDbCommand(asimpSql, sqlInvCnn1)
            sqlInvCmd1.ExecuteNonQuery()
            sqlInvCmd1.Dispose()
            sqlInvCnn1.Close()


            ' The reset touches only rows still at status 2 with no invdate.
            asimpSql = "update invnolist Set usingstatus=0, windowid = null,CL=null where invno in (" & strinvno & ") And usingstatus=2 And invdate Is null"
            sqlInvCnn1.ConnectionString = ADOStrcnn3
            sqlInvCnn1.Open()
            sqlInvCmd1 = New OleDb.OleDbCommand(asimpSql, sqlInvCnn1)
            sqlInvCmd1.ExecuteNonQuery()
            sqlInvCmd1.Dispose()
            sqlInvCnn1.Close()
        End If


        If strexpid <> "" Then
            asimpSql = "delete *  from appActivities where exeprocid in (" & strexpid & ") and " &
                         " CompName in (" & strComp & ") "

            sqlInvCnn1.ConnectionString = ADOStrcnn3
            sqlInvCnn1.Open()
            sqlInvCmd1 = New OleDb.OleDbCommand(asimpSql, sqlInvCnn1)
            sqlInvCmd1.ExecuteNonQuery()
        End If
        If strRunningProcessID <> "" Or strexpid1 <> "" Then
            ' An empty list becomes 0 so the NOT IN clause below always has an entry.
            If strRunningProcessID = "" Then strRunningProcessID = "0"
            If strexpid1 = "" Then strexpid1 = "0"
            Dim strnullorInValidComp As String = String.Empty
            ' This computer is always added to the kept names, so its own rows survive this pass
            ' whatever their process id.
            If strComp1.Trim <> "" Then
                strComp1 = strComp1 & ",'" & P_Cmp & "'"
            Else
                strComp1 = "'" & P_Cmp & "'"
            End If
            ' The kept ids are the running processes here plus those of other computers refreshed
            ' within 30 minutes.
            strnullorInValidComp = strRunningProcessID & "," & strexpid1
            If sqlInvCnn1.State = ConnectionState.Open Then
                sqlInvCnn1.Close()
            End If
            sqlInvCnn1.ConnectionString = ADOStrcnn
            sqlInvCnn1.Open()

            ' The rows are read before the delete so their numbers can be reset in invnolist
            ' afterwards.
            Dim dttoDeleteXXX As New DataTable
            asimpSql = "Select * from xxx where [name]='sale' and exeprocid not in (" & strnullorInValidComp & ") and CL not in (" & strComp1 & ")"
            asAdp = New OleDb.OleDbDataAdapter(asimpSql, sqlInvCnn1)
            asAdp.Fill(dttoDeleteXXX)
            asAdp.Dispose()

            asimpSql = "Delete * from xxx where [name]='sale' and exeprocid not in (" & strnullorInValidComp & ") and CL not in (" & strComp1 & ")"
            sqlInvCmd1 = New OleDb.OleDbCommand
            sqlInvCmd1 = New OleDb.OleDbCommand(asimpSql, sqlInvCnn1)
            sqlInvCmd1.ExecuteNonQuery()
            sqlInvCnn1.Close()

            Dim strinvnoNotInList As String = String.Empty

            If dttoDeleteXXX.Rows.Count > 0 Then
                Dim asCntcoment As Integer
                For asCntcoment = 0 To dttoDeleteXXX.Rows.Count - 1
                    If strinvnoNotInList = "" Then
                        strinvnoNotInList = dttoDeleteXXX.Rows(asCntcoment).Item("no")
                    Else
                        strinvnoNotInList = strinvnoNotInList & "," & dttoDeleteXXX.Rows(asCntcoment).Item("no")
                    End If
                Next
                If strinvnoNotInList <> "" Then
                    ' Quotes each number, so A7,A9 becomes 'A7','A9'.
                    strinvnoNotInList = "'" & strinvnoNotInList.Replace(",", "','") & "'"
                    sqlInvCnn1.ConnectionString = ADOStrcnn3
                    sqlInvCnn1.Open()
                    asimpSql = "update invnolist Set usingstatus=0, windowid = null,CL=null where invno in (" & strinvnoNotInList & ") And usingstatus=2 And invdate Is null"
                    sqlInvCmd1 = New OleDb.OleDbCommand(asimpSql, sqlInvCnn1)
                    sqlInvCmd1.ExecuteNonQuery()
                    sqlInvCmd1.Dispose()
                    sqlInvCnn1.Close()

                End If
            End If
        End If


        If sqlInvCmd1 IsNot Nothing Then sqlInvCmd1.Dispose()
        If sqlInvCnn1.State = ConnectionState.Open Then
            sqlInvCnn1.Close()
        End If

    End Sub

    ''' <summary>
    ''' Collects the Text of control txtBox from every open form named frmName, comparing names
    ''' without case or surrounding spaces, and joins them with commas; two forms showing A10 and B3
    ''' give A10,B3. Nested containers are searched too, and only the first match in each form is
    ''' read. A form without that control throws inside the loop, and the Catch returns what was
    ''' gathered up to that form.
    ''' </summary>
    Public Function asFindActiveInvNo(ByVal frmName As String, ByVal txtBox As String) As String
        Dim strInvNolock As String = String.Empty
        Try

            For Each fr2 As Form In My.Application.OpenForms
                If fr2.Name.ToUpper = frmName.Trim.ToUpper Then
                    Dim txtsaleno As Control() = fr2.Controls.Find(txtBox, True)
                    If strInvNolock = "" Then
                        strInvNolock = txtsaleno(0).Text
                    Else
                        strInvNolock = strInvNolock & "," & txtsaleno(0).Text
                    End If
                End If
            Next
            Return strInvNolock

        Catch ex As Exception
            Return strInvNolock
        End Try
    End Function
    ''' <summary>
    ''' True when invnolist already has InvNo at usingstatus 2 for window winId; any query error
    ''' gives False.
    ''' </summary>
    Public Function pmsPreventMultiInsertKeyPressForInvoiceNoGeneration(InvNo As String, winId As String) As Boolean
        'write under PreviewKeyDown event of InvoiceNo textbox
        Dim strInvNolock As String = String.Empty
        Dim errCmdRejSno As New OleDb.OleDbCommand
        Dim errCmdRejSnoSr As OleDb.OleDbDataReader

        Dim JK_RejectInvoicesNo As String
        JK_RejectInvoicesNo = "select invno from invnolist where invno=? and usingStatus=2 and windowid=?"

        errCmdRejSno = New OleDb.OleDbCommand(JK_RejectInvoicesNo, G_OleCon2)
        AddTextParameter(errCmdRejSno, InvNo)
        AddTextParameter(errCmdRejSno, winId)
        Try
            errCmdRejSnoSr = errCmdRejSno.ExecuteReader
            If errCmdRejSnoSr.HasRows = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Checks a typed number against the highest csno recorded for its series. When the number lies
    ''' beyond that maximum, the user is asked whether to use it: Yes fills the gap in invnolist and
    ''' returns 0, while No returns 1. Blank input, an unknown series or a number not above the
    ''' maximum all return 0. A connection on ADOStrcnn3 is opened for the call and closed on each
    ''' return.
    ''' </summary>
    Public Function asCheckInvalidInvoices(ByVal SeriesName As String, ByVal InvNo As String) As Integer

        If String.IsNullOrWhiteSpace(SeriesName) Or String.IsNullOrWhiteSpace(InvNo) Then Return 0

        SeriesName = SeriesName.Trim
        InvNo = InvNo.Trim


        Dim sqlMyCon As OleDb.OleDbConnection = New OleDb.OleDbConnection
        sqlMyCon.ConnectionString = ADOStrcnn3
        sqlMyCon.Open()

        Dim asSql As String = String.Empty
        Dim jkcurrNo As Long
        Dim jkActMaxInv As Long

        Dim fooCinsadd As Long

        ' pmsSaleInvMaxNo, a shared dictionary keyed by series name, is filled from the table only
        ' while it is empty. Later calls use the cached maximum, which this method raises after
        ' filling a gap.
        If pmsSaleInvMaxNo.Count = 0 Then
            asSql = "select seriesname, max(csno) as mCsno from invnolist group by seriesname"

            Dim dt As New DataTable
            Dim adp As New OleDb.OleDbDataAdapter
            adp = New OleDb.OleDbDataAdapter(asSql, sqlMyCon)

            adp.Fill(dt)

            pmsSaleInvMaxNo.Clear()
            For bnm As Integer = 0 To dt.Rows.Count - 1
                pmsSaleInvMaxNo.Add(dt.Rows(bnm).Item("seriesname"), CLng(dt.Rows(bnm).Item("mCsno")))
            Next

            adp.Dispose()

            dt.Clear()

            dt.Dispose()
        End If

        ' The series text is removed and the rest is read with Val, so series A with number A125
        ' gives 125. Replace removes every occurrence, and Val stops at the first non-digit, so
        ' A12B gives 12.
        jkcurrNo = Val(InvNo.Replace(SeriesName, ""))
        If Sk_Mod_Req_Globalfunction.pmsSaleInvMaxNo.Count > 0 Then
            ' A series absent from a non-empty cache returns 0 without a prompt; with an empty
            ' cache, the maximum stays 0.
            If Sk_Mod_Req_Globalfunction.pmsSaleInvMaxNo.TryGetValue(SeriesName, jkActMaxInv) = False Then
                If sqlMyCon.State = ConnectionState.Open Then sqlMyCon.Close()
                Return 0
            End If
        End If

        If jkcurrNo > jkActMaxInv Then
            fooCinsadd = jkcurrNo - jkActMaxInv
            If fooCinsadd <= 100 Or True Then
                Dim amsgstr As String = String.Empty
                amsgstr = "Alert!!!" & vbCrLf & "You are going" &
                                    " To make an INVOICE which is far away from your LAST INVOICE. We recomend you to" &
                                    " make INVOICE upto: " & SeriesName & jkActMaxInv.ToString & vbCrLf & "Do you really want" &
                                    " To make Invoice On this No?" & vbCrLf & vbCrLf & "If you select NO," &
                                    " Press Insert Key for new available Invoice NO."

                ' The second button, No, is the default, so pressing Enter declines.
                If MsgBox(amsgstr, vbInformation + vbYesNo + vbDefaultButton2, "PMS") = MsgBoxResult.Yes Then

                    ' Inserts every number from the maximum plus one up to the typed number at
                    ' usingstatus 1. With maximum 120 and A125, rows A121 to A125 are inserted and
                    ' the cache for A becomes 125. The typed number itself is among those rows.
                    Dim jklstno As Long = jkActMaxInv + 1
                    Dim cmdjkmyupto As New OleDb.OleDbCommand
                    Dim jki As Long
                    For jki = jklstno To jkcurrNo
                        Dim jkthiscomb As String = String.Empty
                        jkthiscomb = SeriesName & jki
                        Dim jkcsno = jki
                        ' csno is written into the SQL text as a number, while invno and
                        ' SeriesName are bound.
                        asSql = "insert into invnolist (invno,SeriesName,csno,usingstatus) values(?,?," & jkcsno & ",1)"

                        cmdjkmyupto = New OleDb.OleDbCommand(asSql, sqlMyCon)
                        AddTextParameter(cmdjkmyupto, jkthiscomb)
                        AddTextParameter(cmdjkmyupto, SeriesName)
                        cmdjkmyupto.ExecuteNonQuery()
                        cmdjkmyupto.Dispose()
                        If jki = jkcurrNo Then
                            If Sk_Mod_Req_Globalfunction.pmsSaleInvMaxNo.ContainsKey(SeriesName) Then
                                Sk_Mod_Req_Globalfunction.pmsSaleInvMaxNo.Remove(SeriesName)
                            End If
                            Sk_Mod_Req_Globalfunction.pmsSaleInvMaxNo.Add(SeriesName, jkcsno)
                        End If
                    Next


                    amsgstr = "Alert!!!" & vbCrLf & "Do you want to ignore all invoice number which" &
                     " is less than " & jkcurrNo & "."

                    If MsgBox(amsgstr, vbInformation + vbYesNo + vbDefaultButton2, "PMS") = MsgBoxResult.Yes Then

                        ' Moves every status-0 row of the series to status 1, including any
                        ' numbers above the typed one.
                        asSql = "update invnolist Set usingstatus = 1 WHERE " &
                        "SeriesName =? And  usingstatus = 0"
                        cmdjkmyupto = New OleDb.OleDbCommand(asSql, sqlMyCon)
                        AddTextParameter(cmdjkmyupto, SeriesName)
                        cmdjkmyupto.ExecuteNonQuery()
                        cmdjkmyupto.Dispose()
                    End If
                    If sqlMyCon.State = ConnectionState.Open Then sqlMyCon.Close()
                    Return 0
                Else
                    If sqlMyCon.State = ConnectionState.Open Then sqlMyCon.Close()
                    Return 1
                End If

            Else
                If sqlMyCon.State = ConnectionState.Open Then sqlMyCon.Close()
                MsgBox("Attention!!!" & vbCrLf & "You Are Trying To Make An INVOICE That Is" &
                                    " Extreme Far From Your Last INVOICE. " & vbCrLf & "We Suggest You To Use " &
                                    "INVNO Upto: " & SeriesName & jkActMaxInv.ToString & vbCrLf &
                                    vbCrLf & "Press INSERT Key On Invoice No To Get New Invoice No.", vbInformation,
                                     "Far Extreme Invoice No")
                Return 0
            End If
        Else
            If sqlMyCon.State = ConnectionState.Open Then sqlMyCon.Close()
            Return 0
        End If

    End Function

    Private Sub AddTextParameter(ByVal cmd As OleDb.OleDbCommand, ByVal value As String)
        cmd.Parameters.AddWithValue("@p" & cmd.Parameters.Count, If(value, String.Empty))
    End Sub

End Class
