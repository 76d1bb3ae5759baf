' Helper routines that record a default discount for a party and product, drop arithmetic operator
' characters, adjust or choose a stock quantity column based on the ShowRealTimeStock parameter,
' scale forms to the screen, and load the product list into a flex grid. The batch-history
' functions work as a chain. asGetLazyPurchaseHistoryForBatch first queries the current database
' through ADOStrcnn. Only when that finds nothing does it walk the linked company databases
' breadth-first, reading each one with asReadPurchaseHistoryAndLinks, which both returns a history
' line and collects further links. Most work uses the shared G_Con connection, while the stock
' update and the history lookups open their own connections.
Imports System.Data.OleDb
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports MSHierarchicalFlexGridLib

Partial Module Sk_Mod_Req_Globalfunction

    ''' <summary>
    ''' Inserts a discount row only when no product-level row (blank group, company 0) for this
    ''' party and product already passes the non-zero check; the shown code never updates an
    ''' existing row. In single mode, the value goes into the cash column when asInvType is "CASH"
    ''' in any letter case, and into credit for anything else. In multi mode, credit and credit2 are
    ''' written together. On Error Resume Next suppresses errors, so execution carries on past a
    ''' failed open or insert.
    ''' </summary>
    Public Sub asSaveDiscountFromInvoice(ByVal asPartyCode As Integer, ByVal asProductCode As Integer, ByVal asDisc1 As Double, ByVal asInvType As String, Optional ByVal asDisc2 As Double = 0, Optional ByVal isMultiDisc As Boolean = False)
        On Error Resume Next
        Dim SqlQuery As String = String.Empty
        Dim RsCheck As New ADODB.Recordset
        Dim fieldCashCreditName As String = String.Empty
        Dim checkfieldCashCreditName As String = String.Empty
        Dim ValueToSave As String = String.Empty
        If isMultiDisc = False Then
            If UCase(asInvType) = "CASH" Then
                fieldCashCreditName = " cash "
                checkfieldCashCreditName = " cash "
                ValueToSave = asDisc1
            Else
                fieldCashCreditName = " credit "
                checkfieldCashCreditName = " credit "
                ValueToSave = asDisc1
            End If
        Else
            ' The existence test adds the credit column to itself, so in multi mode credit2 plays
            ' no part in deciding whether a row already exists.
            checkfieldCashCreditName = " credit+credit "
            fieldCashCreditName = " credit, credit2 "
            ' Example: asDisc1 = 5 and asDisc2 = 2.5 give "5,2.5", which fills the two VALUES
            ' slots matching "credit, credit2".
            ValueToSave = asDisc1 & "," & asDisc2
        End If

        ' A row counts as existing only if its chosen discount column plus fromAmt, toAmt, fromqty
        ' and toqty sums above zero; iif turns null quantities into 0. A matching row whose values
        ' all sum to zero is ignored, and another row is inserted.
        SqlQuery = "Select * from discount where partycode=" & asPartyCode & " and  prodcode=" & asProductCode & " and len(trim(groupname))=0 and companycode=0 and (" & checkfieldCashCreditName & "+fromAmt+toAmt+iif(fromqty is null ,0,fromqty)+iif(toqty is null,0,toqty))>0"
        ' Cursor type 3 (static) is used so that RecordCount returns the actual number of rows.
        RsCheck.Open(SqlQuery, G_Con, 3, -1)
        If RsCheck.RecordCount = 0 Then
            ' groupname is stored as '' and companycode as 0, matching the filter above, so a
            ' later call sees this row once its values sum above zero.
            SqlQuery = "Insert into discount (partycode,prodcode,groupname,companycode," & fieldCashCreditName & ")values(" & asPartyCode & "," & asProductCode & ",'',0," & ValueToSave & ")"
            G_Con.Execute(SqlQuery)
        End If
        RsCheck.Close()
    End Sub
    '************* DESCRIPTION BEGIN FOR BLOCKING CREDIT NOTE OR PURCHASE ****************
    Public Sub asBlockCalcSign(ByRef asParaCalc As Short)
        ' The caller's character code is changed in place: any of - + * / becomes 0, and any other
        ' value is left as it was.
        If asParaCalc = Asc("-") Then asParaCalc = 0
        If asParaCalc = Asc("+") Then asParaCalc = 0
        If asParaCalc = Asc("*") Then asParaCalc = 0
        If asParaCalc = Asc("/") Then asParaCalc = 0
    End Sub

    ''' <summary>
    ''' Adds to or subtracts from fQuantity on stock rows that match the product and batch. It does
    ''' this only when a ShowRealTimeStock parameter row with value 1 exists; otherwise it returns
    ''' before any database work. WhatToDo 1 adds, and any other value subtracts. For example,
    ''' quantity 3 with WhatToDo 2 yields fQuantity=fquantity-3.
    ''' </summary>
    Public Sub asUpdateFakeStockQuantity(ByVal ProductCode As Integer, ByVal BatchNo As String, ByVal quantity As Double, ByVal WhatToDo As Short)
        Dim dr() As DataRow = GetParameter2DataTable("fieldname1='ShowRealTimeStock' and fieldvalue1 =1", False, 0, False)
        If dr.Length = 0 Then
            Exit Sub
        End If
        ' Errors are suppressed only from this point on, so a failure inside the parameter lookup
        ' above is not swallowed here.
        On Error Resume Next
        ' The update runs on a separate connection opened from G_Con's connection string rather
        ' than on G_Con itself, and that connection is closed right after.
        Dim newCon As New ADODB.Connection
        newCon.ConnectionString = G_Con.ConnectionString
        newCon.Open()
        Dim sqlQ As String = String.Empty
        If WhatToDo = 1 Then
            ' Apostrophes in the batch number are doubled so it stays inside the quoted SQL
            ' literal.
            sqlQ = "Update stock set fQuantity=fquantity+" & Trim(quantity) & " where pno1=" & Trim(ProductCode) & " and batchno='" & Replace(BatchNo, "'", "''") & "'"
        Else
            sqlQ = "Update stock set fQuantity=fquantity-" & Trim(quantity) & " where pno1=" & Trim(ProductCode) & " and batchno='" & Replace(BatchNo, "'", "''") & "'"
        End If
        newCon.Execute(sqlQ)
        newCon.Close()
    End Sub

    ''' <summary>
    ''' Returns the stock column name for queries to read. The result is "fquantity" when the first
    ''' ShowRealTimeStock row has Fieldvalue1 equal to 1, and "quantity" otherwise, including when
    ''' no such row exists.
    ''' </summary>
    Public Function asStockQuantityBasis() As String
        On Error GoTo err_Renamed
        On Error Resume Next
        Dim basis As String = String.Empty
        basis = "quantity"
        Dim dr() As DataRow = GetParameter2DataTable("FieldName1='ShowRealTimeStock'", False, 0, False)
        If dr.Length > 0 Then
            If CDbl(dr(0)("Fieldvalue1").ToString) = 1 Then
                basis = "fquantity"
            End If
        End If
        asStockQuantityBasis = basis
err_Renamed:
        Resume Next
        Exit Function
    End Function
    ''' <summary>
    ''' Scales the form only when PMSFullScreen is set and the primary screen either is wider than
    ''' 1024 or differs from 1024x768 in both width and height. Each scale factor is screen size
    ''' divided by a design size. In fill mode the design size is 1024x740 minus
    ''' PmsDesignX/PmsDesignY plus lessW/lessH; otherwise it is a fixed 970x740. Example: a
    ''' 1920x1080 screen without fill gives regw = 1920/970 ≈ 1.98 and regh = 1080/740 ≈ 1.46.
    ''' </summary>
    Public Sub asResizeForm(ByRef asFrm As Form, Optional ByVal onlyGrid As Boolean = False, Optional ByVal lessW As Integer = 0, Optional ByVal lessH As Integer = 0)
        On Error Resume Next
        Dim tempctr As Object
        Dim tempint As Integer
        Dim regh, regw As Double
        Dim ig, ih, defX As Double
        Dim w, h, wx As Double
        Dim Form_Rsized As Boolean
        tempctr = 0
        If PMSFullScreen = True Then
            If Not Screen.PrimaryScreen.Bounds.Width = 1024 And Not Screen.PrimaryScreen.Bounds.Height = 768 Or Screen.PrimaryScreen.Bounds.Width > 1024 Then
                wx = 1024
                h = 740
                If PMSFullScreenFill = True Then
                    wx = wx - PmsDesignX
                    h = h - PmsDesignY
                    wx += lessW
                    h += lessH
                Else
                    wx = 970
                    h = 740
                End If
                ' Reposition and the screen size are stored on KFullBackup before the resize call
                ' is made.
                KFullBackup.Reposition = True
                Form_Rsized = False
                w = TwipsPerPixelX()
                defX = TwipsPerPixelY()
                ih = Screen.PrimaryScreen.Bounds.Height
                ig = Screen.PrimaryScreen.Bounds.Width
                KFullBackup.KScreenX = ig
                KFullBackup.KScreenY = ih
                regw = ig / wx
                regh = ih / h
                tempint = 1
                ' onlyGrid is passed through unchanged as the final argument of the resize call,
                ' with tempctr set to 0.
                If onlyGrid = False Then
                    KFullBackup.Resize_For_ResolutionFull(regw, regh, asFrm, tempctr, False)
                Else
                    KFullBackup.Resize_For_ResolutionFull(regw, regh, asFrm, tempctr, True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same scaling scheme as asResizeForm but against a 1366x786 design size. The
    ''' condition reduces to the screen being wider than 1366, since the width test alone decides
    ''' it. Fill mode subtracts PmsDesignX/PmsDesignY and calls Resize_For_Resolution; otherwise the
    ''' plain 1366x786 base goes to Resize_For_ResolutionFull. Example: 1920x1080 without fill gives
    ''' regw ≈ 1.41 and regh ≈ 1.37.
    ''' </summary>
    Public Sub ResizeSelectionFormjk(ByRef asFrm As Form, Optional ByVal onlyGrid As Boolean = False, Optional ByVal lessW As Integer = 0, Optional ByVal lessH As Integer = 0)
        On Error Resume Next
        Dim tempctr As Object
        Dim tempint As Object
        Dim regh, regw As Double
        Dim ig, ih, defX As Double
        Dim w, h As Double
        Dim wx As Double
        Dim Form_Rsized As Boolean
        tempctr = 0
        If PMSFullScreen = True Then
            If Screen.PrimaryScreen.Bounds.Width > 1366 And Screen.PrimaryScreen.Bounds.Height > 786 Or Screen.PrimaryScreen.Bounds.Width > 1366 Then
                wx = 1366
                h = 786
                If PMSFullScreenFill = True Then
                    wx = wx - PmsDesignX
                    h = h - PmsDesignY
                    wx += lessW
                    h += lessH
                End If
                KFullBackup.Reposition = True
                Form_Rsized = False
                w = TwipsPerPixelX()
                defX = TwipsPerPixelY()
                ih = Screen.PrimaryScreen.Bounds.Height
                ig = Screen.PrimaryScreen.Bounds.Width
                KFullBackup.KScreenX = ig
                KFullBackup.KScreenY = ih
                regw = ig / wx
                regh = ih / h
                tempint = 1
                If onlyGrid = False Then
                    If PMSFullScreenFill = True Then
                        KFullBackup.Resize_For_Resolution(regw, regh, asFrm, tempctr, False)
                    Else
                        KFullBackup.Resize_For_ResolutionFull(regw, regh, asFrm, tempctr, False)
                    End If
                Else
                    If PMSFullScreenFill = True Then
                        KFullBackup.Resize_For_Resolution(regw, regh, asFrm, tempctr, True)
                    Else
                        KFullBackup.Resize_For_ResolutionFull(regw, regh, asFrm, tempctr, True)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Scales like ResizeSelectionFormjk but does not check PMSFullScreen, and it remembers per
    ''' window handle the inputs it last applied. A call returns at once when the screen size,
    ''' onlyGrid, lessW, lessH, fill flag and the form's current Width and Height all equal the
    ''' stored profile, so repeated calls do not rescale an already scaled form.
    ''' </summary>
    Public Sub ResizeLoginFormjk(ByRef asFrm As Form, Optional ByVal onlyGrid As Boolean = False, Optional ByVal lessW As Integer = 0, Optional ByVal lessH As Integer = 0)
        On Error Resume Next
        Dim tempctr As Object
        Dim tempint As Object
        Dim regh, regw As Double
        Dim ig, ih, defX As Double
        Dim w, h As Double
        Dim wx As Double
        Dim Form_Rsized As Boolean
        Dim screenWidth As Integer
        Dim screenHeight As Integer
        Dim profile As FormResizeProfile
        Dim formKey As IntPtr

        tempctr = 0
        screenWidth = Screen.PrimaryScreen.Bounds.Width
        screenHeight = Screen.PrimaryScreen.Bounds.Height
        ' Reading Handle creates the window handle if the form does not have one yet; a zero
        ' handle turns off both the cache lookup and the cache store.
        formKey = asFrm.Handle
        If formKey <> IntPtr.Zero AndAlso _loginResizeProfiles.TryGetValue(formKey, profile) Then
            If profile.ScreenWidth = screenWidth AndAlso
               profile.ScreenHeight = screenHeight AndAlso
               profile.OnlyGrid = onlyGrid AndAlso
               profile.LessW = lessW AndAlso
               profile.LessH = lessH AndAlso
               profile.FullScreenFill = PMSFullScreenFill AndAlso
               profile.FormWidth = asFrm.Width AndAlso
               profile.FormHeight = asFrm.Height Then
                Exit Sub
            End If
        End If
        ' At 1366 pixels wide or less nothing is scaled and no profile is stored, so every call on
        ' such a screen repeats the checks above.
        If screenWidth > 1366 And screenHeight > 786 Or screenWidth > 1366 Then
            wx = 1366
            h = 786
            If PMSFullScreenFill = True Then
                wx = wx - PmsDesignX
                h = h - PmsDesignY
                wx += lessW
                h += lessH
            End If
            KFullBackup.Reposition = True
            Form_Rsized = False
            w = TwipsPerPixelX()
            defX = TwipsPerPixelY()
            ih = screenHeight
            ig = screenWidth
            KFullBackup.KScreenX = ig
            KFullBackup.KScreenY = ih
            regw = ig / wx
            regh = ih / h
            tempint = 1
            ' Layout is suspended while the controls are moved and resized. ResumeLayout(False)
            ' then resumes without forcing an immediate layout pass.
            asFrm.SuspendLayout()
            If onlyGrid = False Then
                If PMSFullScreenFill = True Then
                    KFullBackup.Resize_For_Resolution(regw, regh, asFrm, tempctr, False)
                Else
                    KFullBackup.Resize_For_ResolutionFull(regw, regh, asFrm, tempctr, False)
                End If
            Else
                If PMSFullScreenFill = True Then
                    KFullBackup.Resize_For_Resolution(regw, regh, asFrm, tempctr, True)
                Else
                    KFullBackup.Resize_For_ResolutionFull(regw, regh, asFrm, tempctr, True)
                End If
            End If
            asFrm.ResumeLayout(False)
            ' The profile keeps the form's size after scaling. If anything later changes the
            ' form's size, the next call no longer matches and scales the form again.
            If formKey <> IntPtr.Zero Then
                profile = New FormResizeProfile()
                profile.ScreenWidth = screenWidth
                profile.ScreenHeight = screenHeight
                profile.OnlyGrid = onlyGrid
                profile.LessW = lessW
                profile.LessH = lessH
                profile.FullScreenFill = PMSFullScreenFill
                profile.FormWidth = asFrm.Width
                profile.FormHeight = asFrm.Height
                _loginResizeProfiles(formKey) = profile
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the grid with every product, sorted by name, along with packing text, the company name
    ''' from party (left join, so products without a company still appear), group, taxes and case
    ''' count. When an ADO data control is passed, it is bound through RecordSource. Otherwise a
    ''' recordset is opened on G_Con and assigned only when it has at least one row.
    ''' </summary>
    Public Sub asSetProductToFlex(ByRef grid As MSHFlexGrid, Optional ByRef Adod As Object = Nothing)
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Dim chkStr As String = String.Empty
        ' Packing reads as "Pack1 X Pack2", so Pack1 10 and Pack2 15 show as "10 X 15";
        ' LTrim/RTrim remove the padding that Str adds.
        chkStr = "LTrim(RTrim(Str(a.Pack1))) +' X ' + LTrim(RTrim(Str(a.Pack2))) AS PACKING"
        SqlStr = "SELECT a.Pno1,a.pname," & _
                                   "a.Pno," & _
                                   chkStr & _
                                   ",b.pname as companyname,a.groupname, a.purchasetax as Ptax,a.saletax as Stax,a.noofcase,'' AS COMPOSISTION FROM product as a left join party as b on a.company =b.pcode order by a.pname "
        If IsNothing(Adod) = False Then
            Adod.ConnectionString = G_Con.ConnectionString
            Adod.RecordSource = SqlStr
            Adod.Refresh()
            grid.DataSource = Adod
            grid.Refresh()
        Else
            Dim rsCheck As New ADODB.Recordset
            rsCheck.Open(SqlStr, G_Con, 2, -1)
            If rsCheck.EOF = False Then
                grid.Recordset = rsCheck
                grid.Refresh()
            End If
            rsCheck.Close()
        End If
    End Sub

    ''' <summary>
    ''' Turns a companylist datafile entry into an absolute .accdb path in the owner database's
    ''' folder. Leading slashes and backslashes are stripped so that Path.Combine treats the entry
    ''' as relative, and .accdb is appended when missing. Example: owner C:\Data\A.accdb with entry
    ''' "\B" gives C:\Data\B.accdb. A blank entry or any path error returns "", which callers skip.
    ''' </summary>
    Private Function asResolveLinkedCompanyPath(ByVal ownerCompanyPath As String, ByVal linkedDataFile As String) As String
        Try
            Dim linkedFilePath As String = linkedDataFile.Trim()
            Do While linkedFilePath.StartsWith("\") OrElse linkedFilePath.StartsWith("/")
                linkedFilePath = linkedFilePath.Substring(1)
            Loop
            If linkedFilePath = "" Then Return ""
            If Not String.Equals(System.IO.Path.GetExtension(linkedFilePath), ".accdb", StringComparison.OrdinalIgnoreCase) Then
                linkedFilePath &= ".accdb"
            End If
            Return System.IO.Path.GetFullPath(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(ownerCompanyPath), linkedFilePath))
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Opens one company database and appends every resolvable companylist datafile to
    ''' linkedCompanyPaths, highest companyno first. When readPurchaseHistory is True, it also
    ''' returns the newest purchase or transfer-in that carried the product and batch. The link read
    ''' and the history query fail independently, so a broken companylist still lets history be
    ''' read. Any failure leaves the result as "".
    ''' </summary>
    Private Function asReadPurchaseHistoryAndLinks(ByVal companyPath As String, ByVal Pno1 As Integer, ByVal BatchNo As String, ByRef linkedCompanyPaths As List(Of String), ByVal readPurchaseHistory As Boolean) As String
        Dim displayString As String = String.Empty
        Try
            Dim runtimePassword As String = JK_GetRuntimeAccdbPassword(companyPath, D_pwd)
            Using openConAcc As New OleDbConnection(JK_BuildAccdbConnectionString(companyPath, runtimePassword, ""))
                openConAcc.Open()
                Try
                    Using sqlCmdCmplist As New OleDbCommand("select datafile from companylist order by companyno desc", openConAcc)
                        Using readerCmplist As OleDbDataReader = sqlCmdCmplist.ExecuteReader()
                            Do While readerCmplist.Read
                                If readerCmplist.IsDBNull(0) = True Then
                                Else
                                    Dim linkedPath As String = asResolveLinkedCompanyPath(companyPath, readerCmplist.GetValue(0).ToString())
                                    If linkedPath <> "" Then linkedCompanyPaths.Add(linkedPath)
                                End If
                            Loop
                        End Using
                    End Using
                Catch
                End Try
                ' When only links are wanted the function returns here, and the Using block still
                ' closes the connection.
                If readPurchaseHistory = False Then Return ""
                Dim escapedBatchNo As String = BatchNo.Replace("'", "''")
                ' Purchases and transfer-ins are combined and sorted by receipt date, newest
                ' first, so the single row read below is the most recent. The sno values carry a
                ' PUR or TIN- prefix showing which table they came from.
                Dim SqlQueryBatch As String = "select 'PUR'+Purchase.sno as sno, purchase.invno, purchase.invdate, purchase.sdate as recdate, party.pname from purchase inner join party on purchase.pcode=party.pcode where purchase.sno in (select purchasedetail.sno from purchasedetail where pno1=" & Pno1.ToString() & " and batchno='" & escapedBatchNo & "') union select 'TIN-'+transferin.sno as sno, transferin.invno, transferin.invdate, transferin.sdate as recdate, party.pname from transferin inner join party on transferin.pcode=party.pcode where transferin.sno in (select transferindetail.sno from transferindetail where pno1=" & Pno1.ToString() & " and batchno='" & escapedBatchNo & "') order by recdate desc"
                Try
                    Using sqlcmdBatch As New OleDbCommand(SqlQueryBatch, openConAcc)
                        Using rdrBatch As OleDbDataReader = sqlcmdBatch.ExecuteReader()
                            If rdrBatch.Read Then
                                ' The text has three parts joined by "||": party name; prefixed
                                ' sno and invoice number; then received date and invoice date,
                                ' both as dd/MM/yy.
                                displayString = rdrBatch.Item("pname").ToString().Trim() & "||" & rdrBatch.Item("sno").ToString().Trim() & "  -  " & rdrBatch.Item("invno").ToString().Trim() & "||" & Format(rdrBatch.Item("recdate"), "dd/MM/yy") & "  -  " & Format(rdrBatch.Item("invdate"), "dd/MM/yy")
                            End If
                        End Using
                    End Using
                Catch
                End Try
            End Using
        Catch
        End Try
        Return displayString
    End Function

    ''' <summary>
    ''' Searches the owner company's linked databases breadth-first and returns the first non-empty
    ''' batch history found. The owner is read only for its links, never for history, and is marked
    ''' visited so that a link pointing back to it is not searched. The case-insensitive visited set
    ''' stops companies that list each other from looping. Paths missing on disk are dropped without
    ''' their links being read.
    ''' </summary>
    Public Function asGetDataFromCompanyListForBatch(ByVal Pno1 As Integer, ByVal BatchNo As String) As String
        ' fileName gets .accdb appended when missing and is made absolute, so that it compares
        ' equal to link paths built by asResolveLinkedCompanyPath.
        Dim ownerCompanyPath As String = fileName
        If Not String.Equals(System.IO.Path.GetExtension(ownerCompanyPath), ".accdb", StringComparison.OrdinalIgnoreCase) Then
            ownerCompanyPath &= ".accdb"
        End If
        ownerCompanyPath = System.IO.Path.GetFullPath(ownerCompanyPath)

        Dim companyQueue As New Queue(Of String)
        Dim visitedCompanies As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        visitedCompanies.Add(ownerCompanyPath)

        Dim ownerLinks As New List(Of String)
        asReadPurchaseHistoryAndLinks(ownerCompanyPath, Pno1, BatchNo, ownerLinks, False)
        For Each linkedPath As String In ownerLinks
            If visitedCompanies.Add(linkedPath) Then companyQueue.Enqueue(linkedPath)
        Next

        Do While companyQueue.Count > 0
            Dim currentCompany As String = companyQueue.Dequeue()
            If Not IO.File.Exists(currentCompany) Then Continue Do
            Dim nestedLinks As New List(Of String)
            Dim historyDisplay As String = asReadPurchaseHistoryAndLinks(currentCompany, Pno1, BatchNo, nestedLinks, True)
            For Each linkedPath As String In nestedLinks
                If visitedCompanies.Add(linkedPath) Then companyQueue.Enqueue(linkedPath)
            Next
            ' The search stops at the first company that returns history, so shallower links win
            ' over deeper ones and the remaining queue is never opened.
            If historyDisplay <> "" Then Return historyDisplay
        Loop

        Return ""
    End Function

    ''' <summary>
    ''' Looks up the newest purchase or transfer-in for the product and batch in the current
    ''' database through ADOStrcnn. It uses joins rather than subqueries and builds the same "||"
    ''' format as asReadPurchaseHistoryAndLinks, but with 'Pur' and 'Tin-' prefixes. No matching
    ''' row, or any error, returns "".
    ''' </summary>
    Public Function asGetCurrentPurchaseHistoryForBatch(ByVal Pno1 As Integer, ByVal BatchNo As String) As String
        Try
            Dim escapedBatchNo As String = BatchNo.Replace("'", "''")
            Dim SqlQueryBatch As String = "select 'Pur'+Purchase.sno as sno, Purchase.invno, Purchase.invdate, Purchase.sdate as recdate, party.pname from ((purchase inner join party on purchase.pcode=party.pcode) inner join purchasedetail on purchase.sno=purchasedetail.sno) where purchasedetail.pno1=" & Pno1.ToString() & " and purchasedetail.batchno='" & escapedBatchNo & "' union select 'Tin-'+transferin.sno as sno, transferin.invno, transferin.invdate, transferin.sdate as recdate, party.pname from ((transferin inner join party on transferin.pcode=party.pcode) inner join transferindetail on transferin.sno=transferindetail.sno) where transferindetail.pno1=" & Pno1.ToString() & " and transferindetail.batchno='" & escapedBatchNo & "' order by recdate desc"
            Dim historyData As New DataTable()
            ' Fill opens and closes the adapter's connection itself, so no explicit Open is
            ' needed.
            Using daBatch As New OleDbDataAdapter(SqlQueryBatch, ADOStrcnn)
                daBatch.Fill(historyData)
            End Using
            If historyData.Rows.Count > 0 Then
                Dim historyRow As DataRow = historyData.Rows(0)
                Return historyRow.Item("pname").ToString().Trim() & "||" & historyRow.Item("sno").ToString().Trim() & "  -  " & historyRow.Item("invno").ToString().Trim() & "||" & Format(historyRow.Item("recdate"), "dd/MM/yy") & "  -  " & Format(historyRow.Item("invdate"), "dd/MM/yy")
            End If
        Catch
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The multi-database search runs only as a fallback, when the current database returns a blank
    ''' or whitespace-only result.
    ''' </summary>
    Public Function asGetLazyPurchaseHistoryForBatch(ByVal Pno1 As Integer, ByVal BatchNo As String) As String
        Dim currentResult As String = asGetCurrentPurchaseHistoryForBatch(Pno1, BatchNo)
        If currentResult.Trim() <> "" Then Return currentResult
        Return asGetDataFromCompanyListForBatch(Pno1, BatchNo)
    End Function

End Module
