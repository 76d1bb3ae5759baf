' Builds, caches and shows lists of missing and long-held sale invoices, and keeps per-computer
' activity rows and patch settings. asGetMissingInvList scans the sale table for gaps in each
' series' csno numbers and writes them to a dated XML file under OPERATION\PMSLOG\INVMISSING
' beside the data location. asCopyMissingFileInfoToClient copies that file under the same name to
' the application's own folder, and asShowMissingInvoice reads the local copy into a tray form
' placed by asSetFormPosition. asDelayedInvoiceOnForm queries invoices opened in FORM3 windows and
' lists those held over 15 minutes in a second tray, placed left of any other tray. File names
' depend on the last path segment of the location and today's date, so the writer and reader must
' run on the same day.
Imports System.Globalization

Partial Public Class clsPmsFormInformations

    Sub asGetMissingInvList(ByVal loc As String, Optional ByVal refresh As Boolean = False)
        Dim pth As String = String.Empty
        Dim dbf As String = String.Empty
        Dim s() As String

        ' The last backslash-separated segment becomes dbf and the part before it becomes pth; for
        ' "D:\data\co1" that gives dbf "co1" and pth "D:\data". A location with no backslash is
        ' taken whole as dbf, and the folder tree is built under the startup path instead.
        s = Split(loc, "\")
        dbf = CStr(s(s.Length - 1))

        If loc.Contains("\") = True Then
            pth = loc.Substring(0, loc.LastIndexOf("\"))
        Else
            pth = Application.StartupPath
        End If

        Dim oleDdbconN As New OleDb.OleDbConnection
        Dim oleDdbDa As New OleDb.OleDbDataAdapter
        Dim SIRF As String = String.Empty

        ' Each level is created in turn, so the target folder exists before the file listing
        ' below.
        SIRF = String.Concat(pth, "\OPERATION")
        If System.IO.Directory.Exists(SIRF) = False Then
            System.IO.Directory.CreateDirectory(SIRF)
        End If

        SIRF = String.Concat(pth, "\OPERATION\PMSLOG")
        If System.IO.Directory.Exists(SIRF) = False Then
            System.IO.Directory.CreateDirectory(SIRF)
        End If

        SIRF = String.Concat(pth, "\OPERATION\PMSLOG\INVMISSING")
        If System.IO.Directory.Exists(SIRF) = False Then
            System.IO.Directory.CreateDirectory(SIRF)
        End If

        Dim files() As Object = System.IO.Directory.GetFiles(SIRF)

        ' A refresh clears every cached file so today's list is rebuilt; otherwise only files last
        ' written before today are removed, which keeps today's result as a cache.
        If refresh = True Then
            For Each fls As String In files
                System.IO.File.Delete(fls)
            Next
        Else
            For Each fls As String In files
                If System.IO.File.GetLastWriteTime(fls).Date < Now.Date Then
                    System.IO.File.Delete(fls)
                End If
            Next
        End If

        For Each fls As String In files
            If System.IO.File.GetLastWriteTime(fls).Date < Now.Date Then
                System.IO.File.Delete(fls)
            End If
        Next

        ' Final name is sale_<dbf>_<ddMMyy>.xml; if today's file already exists the scan is
        ' skipped entirely.
        SIRF = String.Concat(SIRF, "\sale_", dbf, "_", Format(Now.Date, "ddMMyy"), ".xml")
        If System.IO.File.Exists(SIRF) = True Then
            Exit Sub
        End If

        Try
            Dim com As String = String.Empty
            Dim dt As New DataTable

            ' Only the 300 most recent sales are examined, ordered newest date first and then by
            ' descending csno, so neighbouring rows of one series are expected to step down in
            ' csno.
            com = "select top 300 invno, invdate, seriesname, csno   from sale  order by invdate desc ,seriesname, csno desc"
            oleDdbconN.ConnectionString = ADOStrcnn
            oleDdbconN.Open()

            oleDdbDa = New OleDb.OleDbDataAdapter(com, oleDdbconN)
            oleDdbDa.Fill(dt)

            Dim dv As DataTable
            Dim ds As DataTable

            dv = New DataTable

            ' One row per distinct series drives the outer loop.
            dv = dt.DefaultView.ToTable(True, "seriesname")

            dv.Columns.Add(New DataColumn("invdate", GetType(DateTime)))

            ' Result table; its column names are the ones asShowMissingInvoice reads back from the
            ' XML.
            ds = New DataTable
            ds.TableName = "tableMissing"

            ds.Columns.Add(New DataColumn("mSeries", GetType(String)))
            ds.Columns.Add(New DataColumn("mCsno", GetType(String)))
            ds.Columns.Add(New DataColumn("mInvno", GetType(String)))
            ds.Columns.Add(New DataColumn("mInvDate", GetType(DateTime)))


            Dim dr As DataRow
            Dim incDateInspect As DateTime

            For Each row As DataRow In dv.Rows
                Dim serNO As String
                Dim maxInvDD
                serNO = String.Empty

                ' The series' latest invoice date is stored on the series row; the gap logic below
                ' does not read it.
                maxInvDD = dt.Compute("max(invdate)", "seriesname='" & row("seriesname").ToString & "'")
                row("invdate") = maxInvDD
                maxInvDD = Nothing

                serNO = row("seriesname").ToString
                Dim incInv As Long = 0
                Dim nxtInv As Long = 0
                Dim invdated As DateTime

                Dim valueInv As Integer = 0

                Dim tempTable As New DataTable
                Dim tempView As DataView
                tempView = New DataView

                tempView = dt.DefaultView
                ' Filtering the shared default view and copying it to tempTable2 isolates the rows
                ' of one series for the pairwise comparison.
                tempView.RowFilter = "seriesname='" & serNO & "'"

                Dim tempTable2 As New DataTable

                tempTable2.Clear()
                tempTable2.Dispose()

                tempTable2 = New DataTable


                tempTable2 = tempView.ToTable

                tempTable = dt

                ' Each row after the first is compared with the previous one: incInv holds the
                ' previous csno and nxtInv the current csno.
                For incTable As Integer = 0 To tempTable2.Rows.Count - 1
                    If (incTable > 0) Then

                        nxtInv = Val(tempTable2.Rows(incTable)("csno").ToString)

                        ' Rows without a date are skipped and do not update incInv, so the next
                        ' dated row is compared against the last dated one.
                        If (IsDBNull(tempTable2.Rows(incTable)("invdate"))) Then
                            Continue For
                        Else
                            invdated = CDate(tempTable2.Rows(incTable)("invdate"))
                        End If

                        ' While the date is the same as the previous row's, scanning continues. At
                        ' the first change of date, a gap larger than one is still recorded for
                        ' this row and then the loop stops through valueInv; with no gap it stops
                        ' at once. So only gaps within the newest date, plus the one crossing into
                        ' the next date, are reported.
                        If incDateInspect.Date = invdated.Date Then

                        Else
                            If incInv - nxtInv > 1 Then
                                valueInv = 1


                            Else
                                Exit For
                            End If
                        End If
                    End If

                    If serNO = tempTable2.Rows(incTable)("seriesname") Then
                        If incTable > 0 Then
                            ' A difference of 1 is consecutive numbering; zero or negative
                            ' differences fall through both cases and record nothing.
                            Select Case CInt(incInv - nxtInv)

                                Case 1
                                Case Is > 1
                                    ' Gaps of up to 10 list each missing number separately; larger
                                    ' gaps are summarised as one range row.
                                    If incInv - nxtInv <= 10 Then
                                        Dim dataDv As DataView
                                        dataDv = tempTable.DefaultView
                                        ' Sorting by invno lets Find look up a candidate number;
                                        ' one that already exists as an invoice number in the view
                                        ' is not reported.
                                        dataDv.Sort = "invno"

                                        Dim foundRows As Integer
                                        ' Example: previous csno 105 and current 101 give a
                                        ' difference of 4, so 102, 103 and 104 are checked, and
                                        ' each one not found becomes a row with mInvno series plus
                                        ' number, such as "A103".
                                        For incr As Integer = nxtInv + 1 To incInv - 1
                                            foundRows = -1
                                            foundRows = dataDv.Find("invno='" & serNO & incr.ToString & "'")
                                            If foundRows > -1 Then
                                                Continue For
                                            End If

                                            dr = ds.NewRow


                                            ds.Rows.Add(dr)
                                            dr(0) = serNO
                                            dr(1) = incr
                                            dr(2) = serNO & incr.ToString
                                            dr(3) = tempTable2.Rows(incTable)("invdate")

                                        Next
                                    Else
                                        ' Example: previous 130 and current 105 in series "A" give
                                        ' one row whose csno and invno columns both read "A106 To
                                        ' A129".
                                        dr = ds.NewRow
                                        ds.Rows.Add(dr)
                                        dr(0) = serNO
                                        dr(1) = serNO & Val(nxtInv + 1).ToString & " To " & Val(incInv - 1).ToString
                                        dr(2) = serNO & Val(nxtInv + 1).ToString & " To " & Val(incInv - 1).ToString
                                        dr(3) = tempTable2.Rows(incTable)("invdate")

                                    End If
                            End Select
                        End If

                        ' The current row becomes the reference for the next comparison.
                        incInv = CLng(tempTable2.Rows(incTable)("csno"))
                        incDateInspect = CDate(tempTable2.Rows(incTable)("invdate"))

                    End If

                    If valueInv = 1 Then
                        Exit For
                    End If
                Next
            Next

            If ds.Rows.Count > 0 Then
                ' The schema is written with the data so the reader gets typed columns; when
                ' nothing is missing no file is written, so the scan runs again on the next call
                ' the same day.
                ds.WriteXml(SIRF, XmlWriteMode.WriteSchema, True)
                oleDdbDa.Dispose()
                oleDdbconN.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            oleDdbDa.Dispose()
            oleDdbconN.Close()
        End Try

    End Sub

    Sub asCopyMissingFileInfoToClient(ByVal ServerPath As String)

        ' Errors are skipped, so a missing server file or failed copy simply leaves no client
        ' file.
        On Error Resume Next

        Dim pth As String
        pth = String.Empty

        Dim dbf As String
        dbf = String.Empty

        Dim s() As String
        s = Split(ServerPath, "\")

        dbf = CStr(s(s.Length - 1))

        If ServerPath.Contains("\") = True Then
            pth = ServerPath.Substring(0, ServerPath.LastIndexOf("\"))
        Else
            pth = Application.StartupPath
        End If

        Dim SERIFILE As String

        ' Builds the same sale_<dbf>_<ddMMyy>.xml name that asGetMissingInvList writes on the
        ' server side.
        SERIFILE = String.Concat(pth, "\OPERATION\PMSLOG\INVMISSING")
        SERIFILE = String.Concat(SERIFILE, "\sale_", dbf, "_", Format(Now.Date, "ddMMyy"), ".xml")

        Dim CLIFILE As String
        CLIFILE = String.Empty

        CLIFILE = String.Concat(Application.StartupPath, "\OPERATION")
        If System.IO.Directory.Exists(CLIFILE) = False Then
            System.IO.Directory.CreateDirectory(CLIFILE)
        End If

        CLIFILE = String.Concat(Application.StartupPath, "\OPERATION\PMSLOG")
        If System.IO.Directory.Exists(CLIFILE) = False Then
            System.IO.Directory.CreateDirectory(CLIFILE)
        End If

        CLIFILE = String.Concat(Application.StartupPath, "\OPERATION\PMSLOG\INVMISSING")
        If System.IO.Directory.Exists(CLIFILE) = False Then
            System.IO.Directory.CreateDirectory(CLIFILE)
        End If

        CLIFILE = String.Concat(CLIFILE, "\sale_", dbf, "_", Format(Now.Date, "ddMMyy"), ".xml")

        ' An existing client copy for today is kept as is; the copy happens at most once per day
        ' per location.
        If System.IO.File.Exists(CLIFILE) = True Then
            Exit Sub
        End If

        Application.DoEvents()

        System.IO.File.Copy(SERIFILE, CLIFILE)

    End Sub

    Sub asShowMissingInvoice(ByVal loc As String)

        ' Any failure while reading or building the list is ignored and no tray appears.
        On Error Resume Next

        Dim pth As String = String.Empty
        Dim dbf As String = String.Empty
        Dim s() As String

        s = Split(loc, "\")
        dbf = CStr(s(s.Length - 1))

        ' A same-day file whose name ends in "x.xml" suppresses the tray for this location.
        pth = String.Concat(Application.StartupPath, "\OPERATION\PMSLOG\INVMISSING\sale_", dbf, "_", Format(Now.Date, "ddMMyy"), "x.xml")
        If System.IO.File.Exists(pth) = True Then
            Exit Sub
        End If


        ' Reads the client copy made by asCopyMissingFileInfoToClient; without it, or with no
        ' rows, nothing is shown.
        pth = String.Concat(Application.StartupPath, "\OPERATION\PMSLOG\INVMISSING\sale_", dbf, "_", Format(Now.Date, "ddMMyy"), ".xml")
        If System.IO.File.Exists(pth) = False Then
            Exit Sub
        End If

        Dim dt As New DataTable
        dt.ReadXml(pth)

        If dt.Rows.Count = 0 Then
            Exit Sub
        End If


        Dim flp As New FlowLayoutPanel

        flp.Name = "flp1"
        flp.Dock = DockStyle.Fill

        flp.AutoScroll = True
        Dim fsSale As New Font("Courier New", 9, FontStyle.Regular)
        flp.Font = fsSale


        ' One link label per missing entry, carrying the invoice text, or range text, in both Text
        ' and Tag.
        For incr As Integer = 0 To dt.Rows.Count - 1
            Application.DoEvents()

            Dim lkL As New LinkLabel


            lkL.LinkBehavior = Windows.Forms.LinkBehavior.HoverUnderline


            lkL.Name = "lLbl" & incr.ToString

            lkL.Tag = dt.Rows(incr)("mInvno")

            lkL.Text = CStr(dt.Rows(incr)("mInvno"))

            lkL.AutoSize = True
            lkL.Visible = True

            flp.Controls.Add(lkL)

        Next

        Dim hg As Integer
        hg = flp.Height


        Dim tray As New pmsFrmTrayInfo
        tray.TopMost = True
        tray.ShowInTaskbar = False
        tray.pnlContainer.Controls.Add(flp)

        tray.lblTitle.Text = "Missing Invoice List"
        tray.Owner = pms.MDIForm1

        ' The Tag marks this tray as the missing-invoice list, separate from the delayed-invoice
        ' tray that asDelayedInvoiceOnForm identifies by AccessibleDescription.
        tray.Tag = "SALEMISSINGINVOICE"

        tray.ToolTip1.SetToolTip(tray.lblTitle, "Last Day Missing Invoice Details")

        asSetFormPosition(tray)

        tray.WindowState = FormWindowState.Normal
        tray.Show()

        ' The tray is top-most but should not keep focus, so focus goes back to the owner form.
        If tray.Focused = True Then
            tray.Owner.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Places a form at the bottom of the working area, 2 pixels in from the edges. With r given, r
    ''' acts as the right boundary: r 1200 and width 300 give x 898. Otherwise the screen's
    ''' working-area right edge is used, for example 1920 − 2 − 300 = 1618.
    ''' </summary>
    Sub asSetFormPosition(ByVal frm As Form, Optional ByVal r As Integer = 0)

        On Error Resume Next

        Dim x As Integer
        If r > 0 Then
            x = r - 2 - frm.Width
        Else
            x = My.Computer.Screen.WorkingArea.Right - 2 - frm.Width
        End If

        Dim y As Integer
        y = My.Computer.Screen.WorkingArea.Bottom - 2 - frm.Height

        frm.Location = New Point(x, y)

    End Sub

    Sub asDelayedInvoiceOnForm()
        Dim concatSale As String = String.Empty

        Try

            Dim invn As String

            ' delayedinv.txt holding today's date as ddMMyyyy turns the check off for the rest of
            ' the day.
            invn = String.Concat(Application.StartupPath, "\operation\delayedinv.txt")
            If System.IO.File.Exists(invn) = True Then
                Dim rtDatq As String = String.Empty
                rtDatq = My.Computer.FileSystem.ReadAllText(invn)

                If rtDatq = Format(Now.Date, "ddMMyyyy") Then
                    Exit Sub
                End If
            End If


            Dim com As String

            Dim dt As New DataTable

            com = String.Empty
            Dim CompName As String = String.Empty
            CompName = My.Computer.Name

            Dim sv As New ArrayList

            ' Collects the left X of every other tray form so the new tray can sit beside them
            ' instead of on top.
            For Each frm As Form In My.Application.OpenForms
                Dim frmn As String
                frmn = String.Empty
                Dim frmd As String
                frmd = String.Empty


                frmn = frm.Name.ToUpper

                If frm.AccessibleDescription IsNot Nothing Then
                    frmd = frm.AccessibleDescription.ToString.ToUpper
                End If

                If frmn = "PMSFRMTRAYINFO" And frmd <> "SALEDELAYEDNVOICE" Then
                    sv.Add(frm.Location.X)
                End If
            Next

            ' Any existing delayed-invoice tray is closed before a fresh one is built, so only one
            ' is on screen.
            For Each frm As Form In My.Application.OpenForms
                If frm.AccessibleDescription = "SALEDELAYEDNVOICE" Then
                    frm.Close()
                    Exit For
                End If

            Next

            ' The invoice number to check comes from the Text5 control of each open FORM3 form;
            ' the numbers are joined with commas.
            For Each frm As Form In My.Application.OpenForms
                If frm.Name.ToUpper = "FORM3" Then
                    Dim fnd() As Control
                    fnd = frm.Controls.Find("Text5", True)

                    If concatSale = "" Then
                        concatSale = fnd(0).Text
                    Else
                        concatSale = concatSale & "," & fnd(0).Text
                    End If
                End If
            Next


            If concatSale = "" Then
                Exit Sub
            End If

            Dim saleNos() As String = concatSale.Split(","c)
            ' One ? placeholder per number; OleDb binds by position, so the computer name is added
            ' first and then the numbers in order.
            Dim saleMarks As String = String.Join(",", Enumerable.Repeat("?", saleNos.Length))

            com = "Select [No], [Date], [Time] from xxx where cl=? and [NAME]='sale' and [no] in (" & saleMarks & ")"

            Dim da As New OleDb.OleDbDataAdapter()
            da = New OleDb.OleDbDataAdapter(com, ADOStrcnn)
            da.SelectCommand.Parameters.AddWithValue("cl", CompName)
            For Each saleNo As String In saleNos
                da.SelectCommand.Parameters.AddWithValue("no", saleNo)
            Next

            da.Fill(dt)

            da.Dispose()

            Dim str As New System.Text.StringBuilder

            Dim flp As New FlowLayoutPanel

            flp.Name = "flp1"

            flp.FlowDirection = FlowDirection.LeftToRight
            flp.AutoScroll = True
            Dim fsSale As New Font("Courier New", 9, FontStyle.Regular)
            flp.Font = fsSale

            Dim material As Boolean = False
            Dim invcalled As Integer = 0

            If dt.Rows.Count > 0 Then
                For incr As Integer = 0 To dt.Rows.Count - 1
                    Dim d As DateTime
                    d = Nothing
                    Dim dt1 As DateTime

                    ' The date column can arrive typed or as text; text is parsed as MM/dd/yyyy in
                    ' the invariant culture before the time column is appended.
                    If TypeOf (dt.Rows(incr)("date")) Is DateTime Then
                        dt1 = CDate(dt.Rows(incr)("date"))
                    Else
                        dt1 = DateTime.ParseExact(dt.Rows(incr)("date").ToString(), "MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                    End If

                    d = CDate(CStr(dt1) & " " & dt.Rows(incr)("time"))

                    ' Both times are rebuilt to whole seconds so the minute difference ignores
                    ' sub-second parts.
                    Dim d1 As DateTime = New DateTime(d.Year, d.Month, d.Day, d.Hour, d.Minute, d.Second)
                    Dim d2 As DateTime = New DateTime(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, Now.Second)

                    Dim ld As Integer
                    ld = DateDiff(DateInterval.Minute, d1, d2)

                    ' Only invoices held for more than 15 minutes are listed and counted in
                    ' invcalled.
                    If ld > 15 Then
                        invcalled += 1

                        If material = False Then
                            material = True
                        End If

                        Dim pl As New Panel
                        pl.Name = "pnl_" & dt.Rows(incr)("no")
                        pl.Height = 20

                        pl.Dock = DockStyle.Top


                        Dim lb As New Label
                        Dim invno As String
                        invno = String.Empty

                        Dim ldl As String
                        ldl = String.Empty

                        invno = CStr(dt.Rows(incr)("no"))
                        ' The number is padded to 7 characters and the minutes right-aligned in 4,
                        ' so "A12" held 23 minutes reads "A12     23m", followed by "|" unless it
                        ' is the last query row.
                        invno = LSet(invno, 7)

                        ldl = ld.ToString & "m"
                        ldl = RSet(ldl, 4)

                        If incr <> dt.Rows.Count - 1 Then
                            ldl = ldl & "|"
                        End If
                        lb.Name = "lbl" & dt.Rows(incr)("no")
                        lb.Text = invno & ldl

                        lb.AutoSize = True

                        flp.Controls.Add(lb)

                    End If

                Next
            End If

            If material = True Then

                Dim maxP As Integer

                maxP = 0

                ' maxP becomes the largest X among the other trays, or stays 0 when there are
                ' none, in which case the tray goes against the screen's right edge.
                For icr As Integer = 0 To sv.Count - 1
                    If maxP < Val(sv(icr)) Then
                        maxP = CInt(Val(sv(icr)))
                    End If
                Next

                sv.Sort()

                flp.Dock = DockStyle.Fill

                Dim tray As New pmsFrmTrayInfo

                ' More than 12 entries widen the tray by half, for example 400 to 600 pixels.
                If invcalled > 12 Then
                    tray.Width = CInt(tray.Width + (tray.Width / 2))
                End If

                tray.TopMost = True
                tray.ShowInTaskbar = False
                tray.pnlContainer.Controls.Add(flp)

                tray.lblTitle.Text = "Un-Used Sale Invoice(s) List For " & CompName & " (Total: " & invcalled.ToString & ")"
                tray.Owner = pms.MDIForm1

                ' This description is the marker that the close loop above and the X collection
                ' loop look for.
                tray.AccessibleDescription = "SALEDELAYEDNVOICE"

                tray.ToolTip1.SetToolTip(tray.lblTitle, "List of Invoice(s) which is/are holded since" & vbNewLine & "15 minuts or more in Computer: " & CompName & ".")

                ' With another tray present, this one sits just to the left of the rightmost of
                ' them.
                asSetFormPosition(tray, maxP)

                tray.WindowState = FormWindowState.Normal
                tray.Show()

                If tray.Focused = True Then
                    tray.Owner.Focus()
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of rows affected; because errors are skipped, a failed open or execute
    ''' leaves the result at 0.
    ''' </summary>
    Public Function pmsSetApplicationDetails(ByVal ApplicationId As Integer, ByVal OperatorName As String, Optional ByVal Action As Integer = 0) As Integer

        'Action=0 - Insert
        'Action=1 -Delete
        'Action=2 -Update

        On Error Resume Next
        Dim strsql As String = String.Empty

        Dim cn As New OleDb.OleDbConnection
        Dim CompName As String = String.Empty
        CompName = My.Computer.Name
        ' Runs against the database in ADOStrcnn3, not the sale database used above.
        cn.ConnectionString = ADOStrcnn3
        cn.Open()

        Dim LoginDateTime As DateTime

        ' Combines the date part of asLoginDate with the time part of asLoginTime.
        LoginDateTime = New DateTime(asLoginDate.Year, asLoginDate.Month, asLoginDate.Day, asLoginTime.Hour, asLoginTime.Minute, asLoginTime.Second)


        If Action = 0 Then
            ' On insert, the login time is written to both LoginDateTime and RefreshDateTime as
            ' #MM/dd/yyyy hh:mm:ss tt# literals; the two ? take CompName and then LoginName,
            ' matching the order the parameters are added below.
            strsql = "INSERT INTO appActivities(exeprocid,CompName,LoginName,LoginDateTime,RefreshDateTime)" & "VALUES(" & ApplicationId & ",?,?,#" & Format(LoginDateTime, "MM/dd/yyyy hh:mm:ss tt") & "#,#" & Format(LoginDateTime, "MM/dd/yyyy hh:mm:ss tt") & "#)"
        ElseIf Action = 1 Then
            strsql = "DELETE FROM appActivities WHERE exeprocid=" & ApplicationId & " AND COMPNAME=?"
        ElseIf Action = 2 Then
            ' Update moves only RefreshDateTime to now for this application id and computer.
            ' Action values other than 0, 1 and 2 leave the SQL empty, so nothing changes.
            strsql = "UPDATE appActivities SET RefreshDateTime=#" & Format(Now, "MM/dd/yyyy hh:mm:ss tt") & "#  WHERE exeprocid=" & ApplicationId & " AND COMPNAME=?"
        End If


        Dim cm As New OleDb.OleDbCommand
        cm = New OleDb.OleDbCommand(strsql, cn)
        cm.Parameters.AddWithValue("CompName", CompName)
        If Action = 0 Then
            cm.Parameters.AddWithValue("LoginName", OperatorName)
        End If

        Dim i As Integer

        i = cm.ExecuteNonQuery
        cm.Dispose()

        cn.Close()

        Return i

    End Function

    ''' <summary>
    ''' Starts from fixed defaults and overwrites a key only when spSetting.txt has a line beginning
    ''' with that key, a colon and a space. Unknown lines are ignored, a later line for the same key
    ''' wins, and with no file the defaults are returned unchanged.
    ''' </summary>
    Public Function pmsReadZalveviaPatchSettings() As Dictionary(Of String, String)
        Dim settings As New Dictionary(Of String, String)()
        settings.Add("PATH", "")
        settings.Add("ESCH", "0")
        settings.Add("DATE", "N")
        settings.Add("OPFO", "Y")
        settings.Add("STOCK", "Y")
        settings.Add("AUTODATE", "")
        settings.Add("AUTOINTERVAL", "")

        Dim pathstr As String = String.Empty


        pathstr = Application.StartupPath & "\OPERATION\DailyTransPatch\Settings\spSetting.txt"


        If IO.File.Exists(pathstr) Then
            Dim filer As New IO.StreamReader(pathstr)


            Do While filer.Peek >= 0
                Dim filerdata As String = String.Empty
                filerdata = filer.ReadLine

                ' The prefix match is exact and case-sensitive, so "PATH:value" without the space
                ' keeps the default.
                If filerdata.StartsWith("PATH: ") Then
                    settings("PATH") = filerdata.Replace("PATH: ", "").Trim
                ElseIf filerdata.StartsWith("ESCH: ") Then
                    settings("ESCH") = filerdata.Replace("ESCH: ", "").Trim
                ElseIf filerdata.StartsWith("DATE: ") Then
                    settings("DATE") = filerdata.Replace("DATE: ", "").Trim
                ElseIf filerdata.StartsWith("OPFO: ") Then
                    settings("OPFO") = filerdata.Replace("OPFO: ", "").Trim
                ElseIf filerdata.StartsWith("STOCK: ") Then
                    settings("STOCK") = filerdata.Replace("STOCK: ", "").Trim
                ElseIf filerdata.StartsWith("AUTODATE: ") Then
                    settings("AUTODATE") = filerdata.Replace("AUTODATE: ", "").Trim
                ElseIf filerdata.StartsWith("AUTOINTERVAL: ") Then
                    settings("AUTOINTERVAL") = filerdata.Replace("AUTOINTERVAL: ", "").Trim
                End If
            Loop

            filer.Close()

            Return settings
        End If

        Return settings

    End Function

End Class
