' Fills a shared lookup dialog's grid with NMaster dictionary text and returns the row the user
' picks, merged with the text already present. The grid can be filled for a form and control pair,
' for a form alone, or for all low-numbered entries. The same module also checks date-based edit
' rights against an Operator table, sends keystrokes through the Windows script shell, and
' collects payment-mode rows for one instrument number from the current database and from each
' yearly data file listed in companylist. Every routine traps errors and resumes at the next
' statement, so a failing step is skipped instead of reaching the caller.
Imports ADODB
Imports ADODB.Recordset
Imports ModFunctions

Imports pmsCommonNet4v2.Common
Imports pmsCommonNet4v2.ModTrans

Imports Microsoft.Win32

Partial Module Sk_ModGlobalForDAO

#Region "Nmaster Form Procedures"

    ''' <summary>
    ''' The return value depends on Stx, Ttx and the pick. When Val(Stx) &gt; 0 and a row was
    ''' picked, only the picked text is returned. Otherwise it is appended to Ttx with a space: for
    ''' example, Ttx "ABC" with pick "XYZ" gives "ABC XYZ", and an empty Ttx gives just "XYZ".
    ''' </summary>
    Public Function NMasterCallAll_Master(ByRef frm As Object, Ctl As Object, Ttx As Object, Stx As Object) As Object
        On Error GoTo err_Renamed
        Dim Trim As String = String.Empty, Rno As Integer, Dt As String = String.Empty
        ' These module-level names are what SK_NM_NmasterGrid and SK_NM_NmasterGridform later read
        ' to filter their queries, so they must be set before either is called.
        Frmname = frm
        Ctlname = Ctl

        Dim F3 As Sk_FrmNmaster = Sk_FrmNmaster
        Dt = Ttx
        ' The grid is filled before the dialog opens, using the passed form and control names
        ' rather than the module-level copies.
        SK_NM_NmasterGridAll_Master(frm, Ctl)


        PmsUtl.SK_Resetgridtext(Sk_FrmNmaster.MSHFlexGrid1, Dt, 0, 0)
        ' ShowDialog blocks until the dialog closes. The row and TextBox1 read below are whatever
        ' the form still holds after closing.
        F3.ShowDialog()
        F3 = Nothing
        Rno = Sk_FrmNmaster.MSHFlexGrid1.Row
        ' Column 0 of the current row is taken only when TextBox1 is not zero. Otherwise Trim
        ' stays empty, so a non-empty Ttx comes back with only a trailing space added.
        If Sk_FrmNmaster.TextBox1.Text <> 0 Then Trim = Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(Rno, 0)


        ' And evaluates both sides. Val returns 0 for non-numeric Stx, which forces the merge
        ' branch.
        If Val(Stx) > 0 And Trim.Trim.Length > 0 Then
            NMasterCallAll_Master = Trim
        Else
            If Ttx = "" Then
                NMasterCallAll_Master = Trim
            Else
                NMasterCallAll_Master = Ttx & " " & Trim
            End If
        End If

        Trim = Nothing : Rno = Nothing : Dt = Nothing
        Exit Function

err_Renamed:
        Resume Next
    End Function

    ''' <summary>
    ''' Lists NMaster detail text for the form and control names stored in Frmname and Ctlname. The
    ''' recordset is bound straight to the grid instead of copied row by row.
    ''' </summary>
    Public Sub SK_NM_NmasterGrid()

        On Error GoTo err_Renamed

        Dim SQLX As String = String.Empty, FN, LN As String

        FN = Frmname : LN = Ctlname

        With Sk_FrmNmaster
            Dim RSX1 As ADODB.Recordset
            Sk_FrmNmaster.Label1.Text = ""
            SK_NM_Resizenmastergrid("User's Dictionary Detail For Box")


            ' Sorting is switched off while the grid is rebuilt and set again at the end, so the
            ' bound rows are re-sorted after loading.
            Sk_FrmNmaster.MSHFlexGrid1.Sort = 0
            Sk_FrmNmaster.MSHFlexGrid1.Rows = 2
            Sk_FrmNmaster.MSHFlexGrid1.Cols = 1
            Sk_FrmNmaster.MSHFlexGrid1.FixedRows = 1


            RSX1 = New ADODB.Recordset
            SQLX = "Select Ndetail From NMaster Where FName = '" & Replace(FN, "'", "''") & "' and LName = '" & Replace(LN, "'", "''") & "' order by Ndetail"
            ' Cursor type 2 is the ADO dynamic cursor. Binding only needs the rows, not a count.
            RSX1.Open(SQLX, pms.G_Con, 2)
            ' With no matching rows the grid keeps the single blank data row left by
            ' SK_NM_Resizenmastergrid.
            If RSX1.EOF = False Then
                Sk_FrmNmaster.MSHFlexGrid1.Recordset = RSX1
            End If
            If Not RSX1 Is Nothing Then RSX1.Close()
            Sk_FrmNmaster.MSHFlexGrid1.ColWidth(0) = 8300
            Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(0, 0) = "N. Detail"
            Sk_FrmNmaster.MSHFlexGrid1.FixedRows = 1
            Sk_FrmNmaster.MSHFlexGrid1.FixedCols = 0
            Sk_FrmNmaster.MSHFlexGrid1.Sort = 1
            Sk_FrmNmaster.MSHFlexGrid1.Focus()       'VERY IMP
            ' CellBackColor colours only the current cell, not the whole grid.
            Sk_FrmNmaster.MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(&HFF00)
        End With

        FN = Nothing : LN = Nothing : SQLX = Nothing
        Exit Sub
err_Renamed:
        Resume Next
    End Sub

    ''' <summary>
    ''' Resets the grid to one header row plus one empty data row in a single column, with SSS as
    ''' the header text. The fill routines rely on Rows being 2 after this call.
    ''' </summary>
    Public Sub SK_NM_Resizenmastergrid(ByVal SSS)

        On Error GoTo err_Renamed
        With Sk_FrmNmaster
            Sk_FrmNmaster.MSHFlexGrid1.Rows = 2
            Sk_FrmNmaster.MSHFlexGrid1.Cols = 1

            Sk_FrmNmaster.MSHFlexGrid1.ColWidth(0) = 9100
            Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(0, 0) = SSS
            Sk_FrmNmaster.MSHFlexGrid1.FixedRows = 1
            Sk_FrmNmaster.MSHFlexGrid1.FixedCols = 0
        End With
        Exit Sub
err_Renamed:
        Resume Next
    End Sub



    ''' <summary>
    ''' Sends K to whichever window has focus through the WScript.Shell SendKeys method. An empty K
    ''' returns at once, and any failure is ignored. No return value is ever assigned.
    ''' </summary>
    Public Function KeyCommon(ByVal K As String)
        On Error Resume Next
        Dim X As Object
        If K = "" Then Exit Function
        X = CreateObject("WScript.Shell")
        X.Sendkeys(K)
        X = Nothing
    End Function

    ''' <summary>
    ''' Returns True only when P_Date is non-blank and the operator exists. An operator whose
    ''' Lastmodify flag is False may use any date. One whose flag is True may use only the latest
    ''' P_Dfd date found in P_Tbl: the table's maximum date passes, while any other date leaves the
    ''' result False.
    ''' </summary>
    Function Sk_DateWiseRightsDAO(ByVal P_Operator As Object, ByVal P_Tbl As Object, ByVal P_Dfd As Object, ByVal P_Date As Object, ByRef P_Frm As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database) As Boolean
        On Error GoTo err_Renamed
        Dim P_Count As Integer
        Dim RS_LastM As String = String.Empty, RS_DateI As Microsoft.Office.Interop.Access.Dao.Recordset, SQLX As String = String.Empty

        Sk_DateWiseRightsDAO = False
        RS_DateI = P_Db.OpenRecordset("Select Max(" & P_Dfd & ") As Mdt From " & P_Tbl & "")


        ' A null or empty maximum leaves RS_LastM empty, which happens when the table has no dated
        ' rows.
        If IsDBNull(RS_DateI("Mdt").Value) = False Then
            If RS_DateI("Mdt").Value.ToString <> "" Then
                RS_LastM = RS_DateI("Mdt").Value
            Else
                RS_LastM = ""
            End If
        Else
            RS_LastM = ""
        End If

        If RS_DateI IsNot Nothing Then RS_DateI.Close()


        ' A blank P_Date skips the operator lookup entirely, so the function stays False.
        If P_Date.ToString.Trim <> "" Then
            ' The stored username is trimmed on both sides in SQL and the input is trimmed in
            ' code, so padded values still match. Quotes are doubled to keep the literal intact.
            SQLX = "Select * From Operator Where Ltrim(Rtrim(Username)) = '" & Replace(P_Operator.ToString.Trim, "'", "''") & "'"
            RS_DateI = P_Db.OpenRecordset(SQLX)

            ' DAO RecordCount counts only rows accessed so far. It is still nonzero whenever any
            ' row exists, which is all this test needs.
            P_Count = RS_DateI.RecordCount

            If P_Count > 0 Then
                If RS_DateI("Lastmodify").Value = True Then
                    If CDate(P_Date) = CDate(RS_LastM) Then
                        Sk_DateWiseRightsDAO = True
                    End If
                End If
                If RS_DateI("Lastmodify").Value = False Then
                    Sk_DateWiseRightsDAO = True
                End If
            End If
            If RS_DateI IsNot Nothing Then RS_DateI.Close()
        End If

        P_Count = Nothing : RS_LastM = Nothing : RS_DateI = Nothing

        Exit Function
err_Renamed:
        Resume Next
    End Function

    ''' <summary>
    ''' Lists every NMaster entry for the current form, whatever the control, appending the text row
    ''' by row below the header.
    ''' </summary>
    Public Sub SK_NM_NmasterGridform()

        On Error GoTo err_Renamed

        Dim I As Integer, tranrec As Integer, curr As Integer, count As Integer
        Dim SQLX As String = String.Empty

        Dim RSX1 As New ADODB.Recordset
        With Sk_FrmNmaster
            Sk_FrmNmaster.Label1.Text = ""
            SK_NM_Resizenmastergrid("User's Dictionary Detail On Form")

            SQLX = "Select Ndetail From NMaster Where FName = '" & Replace(Frmname, "'", "''") & "' Order by Ndetail"
            ' Cursor type 3 is the ADO static cursor. It makes RecordCount return the real row
            ' count used to size the grid.
            RSX1.Open(SQLX, pms.G_Con, 3)
            count = RSX1.RecordCount
            If count > 0 Then
                ' After the resize Rows is 2, so curr is 1. With 3 records Rows becomes 4, and
                ' rows 1 to 3 receive the text below header row 0.
                curr = Sk_FrmNmaster.MSHFlexGrid1.Rows - 1
                tranrec = RSX1.RecordCount
                Sk_FrmNmaster.MSHFlexGrid1.Rows = curr + tranrec
                I = curr
                Do Until RSX1.EOF
                    Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(I, 0) = RSX1.Fields(0).Value
                    RSX1.MoveNext()
                    I = I + 1
                Loop
            End If
            Sk_FrmNmaster.MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(&HFF00)
        End With


        I = Nothing : tranrec = Nothing : curr = Nothing : count = Nothing
        SQLX = Nothing : RSX1 = Nothing
        Exit Sub
err_Renamed:
        Resume Next
    End Sub

    ''' <summary>
    ''' Same row-by-row fill as SK_NM_NmasterGridform, but over every NMaster row with SNO up to
    ''' 50000, with no form filter.
    ''' </summary>
    Public Sub SK_NM_NmasterGridAll()

        On Error GoTo err_Renamed

        Dim I As Integer, tranrec As Integer, curr As Integer, count As Integer
        Dim SQLXX As String = String.Empty

        Dim RSX1All As New ADODB.Recordset
        With Sk_FrmNmaster
            Sk_FrmNmaster.Label1.Text = ""
            SK_NM_Resizenmastergrid("User's Dictionary Detail All")

            SQLXX = "Select Ndetail From NMaster WHERE SNO <= 50000 Order by Ndetail"

            RSX1All.Open(SQLXX, pms.G_Con, 3)
            count = RSX1All.RecordCount
            If count > 0 Then
                curr = Sk_FrmNmaster.MSHFlexGrid1.Rows - 1
                tranrec = RSX1All.RecordCount
                Sk_FrmNmaster.MSHFlexGrid1.Rows = curr + tranrec
                I = curr

                Do Until RSX1All.EOF
                    Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(I, 0) = RSX1All.Fields(0).Value
                    RSX1All.MoveNext()
                    I = I + 1
                Loop
            End If
            If Not RSX1All Is Nothing Then RSX1All.Close()
            Sk_FrmNmaster.MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(&HFF00)
        End With

        I = Nothing : tranrec = Nothing : curr = Nothing : count = Nothing
        SQLXX = Nothing : RSX1All = Nothing
        Exit Sub
err_Renamed:
        Resume Next
    End Sub


    ''' <summary>
    ''' Fills the grid with entries numbered from 50001 up that match both the given form and
    ''' control. NMasterCallAll_Master calls it before showing the dialog.
    ''' </summary>
    Public Sub SK_NM_NmasterGridAll_Master(ByVal frmnName As String, ByVal CtlName As String)

        On Error GoTo err_Renamed

        Dim I As Integer, tranrec As Integer, curr As Integer, count As Integer
        Dim SQLXXA As String = String.Empty

        Dim RSX1AA As New ADODB.Recordset
        With Sk_FrmNmaster
            Sk_FrmNmaster.Label1.Text = ""
            SK_NM_Resizenmastergrid("User's Dictionary Detail Master")


            SQLXXA = "Select Ndetail From NMaster where sno >=50001 and FName = '" & Replace(frmnName, "'", "''") & "' and LName = '" & Replace(CtlName, "'", "''") & "'  Order by Ndetail"

            RSX1AA.Open(SQLXXA, pms.G_Con, 3)
            count = RSX1AA.RecordCount
            ' MoveFirst on an empty ADO recordset raises an error. The handler resumes at the
            ' count check, which then skips the fill.
            RSX1AA.MoveFirst()
            If count > 0 Then
                curr = Sk_FrmNmaster.MSHFlexGrid1.Rows - 1
                tranrec = RSX1AA.RecordCount
                Sk_FrmNmaster.MSHFlexGrid1.Rows = curr + tranrec
                I = curr

                Do Until RSX1AA.EOF
                    Sk_FrmNmaster.MSHFlexGrid1.TextMatrix(I, 0) = RSX1AA.Fields(0).Value
                    RSX1AA.MoveNext()
                    I = I + 1
                Loop
            End If
            If Not RSX1AA Is Nothing Then RSX1AA.Close()

            Sk_FrmNmaster.MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(&HFF00)
        End With

        I = Nothing : tranrec = Nothing : curr = Nothing : count = Nothing
        RSX1AA = Nothing : SQLXXA = Nothing
        Exit Sub
err_Renamed:
        Resume Next
    End Sub

#End Region

    ''' <summary>
    ''' Shows every JOURNAL, MONEY and VOUCHER row whose mopno equals K_Mno. It first searches
    ''' pms.Db and then each data file named in companylist, appending all hits to target under a
    ''' six-column header.
    ''' </summary>
    Public Sub K_MOPDETAIL_MULTI_YEAR(ByRef K_Mno As Object, ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)

        On Error GoTo err_Renamed

        Dim I As Integer, SRNO As String = String.Empty, Sr As Integer
        Dim F_Year, YR_Count, CNT As Integer, Db() As Microsoft.Office.Interop.Access.Dao.Database, Files() As String, FI_Year As String = String.Empty
        Dim RS_Files As Microsoft.Office.Interop.Access.Dao.Database = pms.Db
        Dim RS_file As Microsoft.Office.Interop.Access.Dao.Recordset

        target.Visible = True : target.BringToFront()

        FI_Year = "Select datafile from companylist order by datafile desc"
        RS_file = RS_Files.OpenRecordset(FI_Year, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If RS_file.RecordCount > 0 Then
            ' MoveLast is needed because DAO RecordCount on a dynaset reports only rows visited.
            ' MoveFirst then rewinds for the path loop.
            RS_file.MoveLast()
            F_Year = RS_file.RecordCount
            RS_file.MoveFirst()
            ' Both arrays hold exactly one slot per companylist row. Files(0) is the first name in
            ' descending order.
            ReDim Files(F_Year - 1)
            ReDim Db(F_Year - 1)
            YR_Count = -1
            Do While RS_file.EOF = False
                YR_Count = YR_Count + 1
                ' Each path is WArea followed by the datafile value and ".mdb". This assumes WArea
                ' already ends with any needed separator.
                Files(YR_Count) = WArea & RS_file.Fields("datafile").Value & ".mdb"
                RS_file.MoveNext()
            Loop
        End If

        If Not RS_file Is Nothing Then RS_file.Close()

        ' With no companylist rows F_Year stays 0, so only pms.Db is searched and no extra files
        ' are opened or closed.
        If F_Year > 0 Then
            For CNT = 0 To UBound(Db)
                Db(CNT) = ModFunctions.DAODBEngine.Workspaces(0).OpenDatabase(Files(CNT), False, False, ";pwd=" & pms.D_pwd)
            Next
        End If

        With target
            ' Setting Rows and Cols to zero clears any earlier contents before the header is
            ' rebuilt.
            .Rows = 0
            .Cols = 0
            .Rows = 1
            .Cols = 6
            .TextMatrix(0, 0) = "MNO"
            .TextMatrix(0, 1) = "M DATE"
            .TextMatrix(0, 2) = "CH NO"
            .TextMatrix(0, 3) = "CH DATE"
            .TextMatrix(0, 4) = "BANK NAME"
            .TextMatrix(0, 5) = "PAYABLE AT"
            For Sr = 0 To .Cols - 1
                target.ColAlignment(Sr) = 1
                target.ColWidth(Sr) = 1500
            Next
            target.ColWidth(0) = 1200
            target.ColWidth(1) = 1200
        End With


        SRNO = ""
        ' Each branch prefixes mno with JR-, MR- or VR-, so the first column shows which table a
        ' row came from. All three branches use the same escaped K_Mno.
        SRNO = "select 'JR-' & JOURNAL.mno,journal.mdate,journal.mopno,journal.mopdate,journal.mopbank,journal.moppay" & _
                " from JOURNAL where mopno='" & Replace(K_Mno, "'", "''") & "'" & _
                " UNION ALL SELECT  'MR-' & [money].mno,[money].mdate,[money].mopno,[money].mopdate,[money].mopbank,[money].moppay from [MONEY]" & _
                " where [MONEY].mopno='" & Replace(K_Mno, "'", "''") & "'" & " UNION ALL SELECT  'VR-' & voucher.mno,voucher.mdate,voucher.mopno,voucher.mopdate,voucher.mopbank,voucher.moppay" & _
                    " from VOUCHER  where VOUCHER.mopno='" & Replace(K_Mno, "'", "''") & "'"

        RS_file = RS_Files.OpenRecordset(SRNO, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        If RS_file.RecordCount > 0 Then
            Do While RS_file.EOF = False
                ' Each record adds one grid row and fills it at the new last index. Null fields
                ' become empty strings.
                target.Rows = target.Rows + 1
                I = target.Rows - 1
                target.TextMatrix(I, 0) = RS_file.Fields(0).Value

                If IsDBNull(RS_file.Fields("mdate").Value) = False Then
                    target.TextMatrix(I, 1) = RS_file.Fields("mdate").Value
                Else
                    target.TextMatrix(I, 1) = ""
                End If
                If IsDBNull(RS_file.Fields("mopno").Value) = False Then target.TextMatrix(I, 2) = RS_file.Fields("mopno").Value Else target.TextMatrix(I, 2) = ""
                If IsDBNull(RS_file.Fields("mopdate").Value) = False Then
                    target.TextMatrix(I, 3) = RS_file.Fields("mopdate").Value
                Else
                    target.TextMatrix(I, 3) = ""
                End If
                If IsDBNull(RS_file.Fields("mopbank").Value) = False Then target.TextMatrix(I, 4) = RS_file.Fields("mopbank").Value Else target.TextMatrix(I, 4) = ""
                If IsDBNull(RS_file.Fields("moppay").Value) = False Then target.TextMatrix(I, 5) = RS_file.Fields("moppay").Value Else target.TextMatrix(I, 5) = ""
                RS_file.MoveNext()
            Loop
        End If

        If F_Year > 0 Then
            For CNT = 0 To UBound(Db)

                ' The previous recordset is closed before the same variable is reopened on the
                ' next yearly database. The same SQL runs against every file.
                If Not RS_file Is Nothing Then RS_file.Close()
                RS_file = Db(CNT).OpenRecordset(SRNO, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If RS_file.RecordCount > 0 Then
                    Do While RS_file.EOF = False
                        target.Rows = target.Rows + 1
                        I = target.Rows - 1
                        target.TextMatrix(I, 0) = RS_file.Fields(0).Value

                        If IsDBNull(RS_file.Fields("mdate").Value) = False Then
                            target.TextMatrix(I, 1) = RS_file.Fields("mdate").Value
                        Else
                            target.TextMatrix(I, 1) = ""
                        End If
                        If IsDBNull(RS_file.Fields("mopno").Value) = False Then target.TextMatrix(I, 2) = RS_file.Fields("mopno").Value Else target.TextMatrix(I, 2) = ""
                        If IsDBNull(RS_file.Fields("mopdate").Value) = False Then
                            target.TextMatrix(I, 3) = RS_file.Fields("mopdate").Value
                        Else
                            target.TextMatrix(I, 3) = ""
                        End If
                        If IsDBNull(RS_file.Fields("mopbank").Value) = False Then target.TextMatrix(I, 4) = RS_file.Fields("mopbank").Value Else target.TextMatrix(I, 4) = ""
                        If IsDBNull(RS_file.Fields("moppay").Value) = False Then target.TextMatrix(I, 5) = RS_file.Fields("moppay").Value Else target.TextMatrix(I, 5) = ""
                        RS_file.MoveNext()
                    Loop
                End If
            Next

            ' The yearly databases are closed only after all searches finish, because each is
            ' queried once inside the loop above.
            For CNT = 0 To UBound(Db)
                If Db(CNT) IsNot Nothing Then Db(CNT).Close()
                Db(CNT) = Nothing
            Next
        End If
        ' An empty result still gets one blank data row, so FixedRows = 1 stays valid.
        If target.Rows = 1 Then
            target.Rows = 2
        End If
        target.FixedRows = 1
        K_CustomDateSort14_08_08(target, 1, 0)

        target.Focus()

        ' This also sets the shared pms.D_pwd to Nothing, so any later code that opens
        ' password-protected files must set it again first.
        I = Nothing : SRNO = Nothing : Sr = Nothing : pms.D_pwd = Nothing : FI_Year = Nothing : CNT = Nothing : YR_Count = Nothing
        RS_Files = Nothing : F_Year = Nothing : Db = Nothing : RS_file = Nothing : Files = Nothing : FI_Year = Nothing
        Exit Sub
err_Renamed:
        Resume Next
    End Sub


End Module
