' Runs an automatic adjustment batch over outstanding documents through DAO, and hosts click
' handlers that open other utility screens and menus. A click on Label10, pnlAutoAdjust or
' PictureBox22 leads to ExecuteAutoAdjustBatch. That function opens pms.Db when needed, reads the
' single union query from GetAutoAdjustPendingSql, and for each row calls RunSingleAutoAdjust with
' the ADJ_TYPE that matches the row's AdjType code. A reused hidden Label is the shared state: the
' DAO routines write into its Text, and nonempty text both triggers the detail save and counts the
' row as adjusted. The remaining handlers set Menu_Renamed and fill a combo before showing Utility
' under the same MDI parent, run a repair or refresh, or open context menus at a chosen point.
Imports Microsoft.Office.Interop.Access.Dao

Partial Public Class FrmMultiUtility
    Inherits System.Windows.Forms.Form

#Region "Auto Adjust"
    'Description: Executes the automatic adjustment batch for outstanding bill types and returns the number of adjusted records.
    Private Function ExecuteAutoAdjustBatch() As Integer
        ' Counts the rows whose adjustment left text in adjLabel. This count is returned and shown
        ' as the number of adjusted records.
        Dim pendingCount As Integer = 0
        Dim docNo As String = String.Empty
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim sql As String = String.Empty
        ' One Label, which is not added to any form here, is reused for every row as the text
        ' channel the DAO adjustment routines write into. It is cleared for each row and disposed
        ' at the end.
        Dim adjLabel As Label = New Label()

        ' Opens the database only when pms.Db is not yet set, so a connection that is already open
        ' is reused.
        If pms.Db Is Nothing Then _
            pms.Dbopen()

        sql = GetAutoAdjustPendingSql()
        ' A DAO snapshot is a static, read-only copy, so the loop reads the pending rows as they
        ' were when the query ran, while the adjustments write through pms.Db.
        rs = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenSnapshot)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            Do While Not rs.EOF
                ' A null or blank DocNo skips the row without any adjustment, but the loop still
                ' moves on to the next record.
                docNo = If(IsDBNull(rs.Fields("DocNo").Value), "", rs.Fields("DocNo").Value.ToString().Trim())
                If docNo <> "" Then
                    lblMessage.Text = "Auto Adjust Is Being Processed. Current Record: " + docNo
                    Application.DoEvents()

                    ' The label is also cleared here because an AdjType with no matching Case
                    ' leaves it untouched. Text left over from the previous row would otherwise
                    ' count this row as adjusted.
                    adjLabel.Text = ""

                    ' Val turns the AdjType column into a number. Codes 1, 5, 7, 9 and 10 are the
                    ' codes GetAutoAdjustPendingSql emits, and each maps to one ADJ_TYPE. Any
                    ' other code runs nothing and is not counted.
                    Select Case Val(rs.Fields("AdjType").Value)
                        Case 1
                            RunSingleAutoAdjust(docNo,
                                                CType(rs.Fields("Pcode").Value, Integer),
                                                CType(rs.Fields("DocDate").Value, DateTime),
                                                CType(rs.Fields("Amount").Value, Double),
                                                adjLabel,
                                                SK_ModAdjustBill.ADJ_TYPE.ADJ_SALE)
                        Case 5
                            RunSingleAutoAdjust(docNo,
                                                CType(rs.Fields("Pcode").Value, Integer),
                                                CType(rs.Fields("DocDate").Value, DateTime),
                                                CType(rs.Fields("Amount").Value, Double),
                                                adjLabel,
                                                SK_ModAdjustBill.ADJ_TYPE.ADJ_CDT)
                        Case 7
                            RunSingleAutoAdjust(docNo,
                                                CType(rs.Fields("Pcode").Value, Integer),
                                                CType(rs.Fields("DocDate").Value, DateTime),
                                                CType(rs.Fields("Amount").Value, Double),
                                                adjLabel,
                                                SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT)
                        Case 9
                            RunSingleAutoAdjust(docNo,
                                                CType(rs.Fields("Pcode").Value, Integer),
                                                CType(rs.Fields("DocDate").Value, DateTime),
                                                CType(rs.Fields("Amount").Value, Double),
                                                adjLabel,
                                                SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNCR)
                        Case 10
                            RunSingleAutoAdjust(docNo,
                                                CType(rs.Fields("Pcode").Value, Integer),
                                                CType(rs.Fields("DocDate").Value, DateTime),
                                                CType(rs.Fields("Amount").Value, Double),
                                                adjLabel,
                                                SK_ModAdjustBill.ADJ_TYPE.ADJ_JRNDR)
                    End Select

                    ' For example, three rows where only the first and the third leave text in
                    ' adjLabel add 2 to pendingCount.
                    If adjLabel.Text.Trim() <> "" Then _
                        pendingCount += 1
                End If

                rs.MoveNext()
            Loop
        End If

        ' Runs whether or not any row was found; an empty result only skips the loop.
        rs.Close()
        rs = Nothing
        adjLabel.Dispose()

        Return pendingCount
    End Function
    'Description: Calls the selected automatic adjustment module for one batch.
    Private Sub RunSingleAutoAdjust(ByVal docNo As String,
                                    ByVal pcode As Integer,
                                    ByVal docDate As DateTime,
                                    ByVal amount As Double,
                                    ByRef adjLabel As Label,
                                    ByVal adjType As SK_ModAdjustBill.ADJ_TYPE)
        ' Clearing the label first ensures that any text found afterwards came from this
        ' Sk_AdjustBillDAO call.
        adjLabel.Text = ""
        ' The same pms.Db connection that ExecuteAutoAdjustBatch opened is passed in, with True, 0
        ' and 0 fixed for every row of the batch.
        SK_ModAdjustBillDAO.Sk_AdjustBillDAO(docNo,
                                             pcode,
                                             docDate,
                                             amount,
                                             adjLabel,
                                             adjType,
                                             pms.Db,
                                             True,
                                             0,
                                             0)

        ' The detail save with "&MODIFY" runs only when the adjustment wrote text into the label.
        ' The caller uses the same text check to count the row.
        If adjLabel.Text.Trim() <> "" Then _
            SK_ModAdjustBillDAO.Sk_SaveBillAdjDetailDAO(docNo,
                                                        adjLabel,
                                                        adjType,
                                                        pms.Db,
                                                        "&MODIFY")
    End Sub
    'Description: Returns one combined SQL of all outstanding documents in date order.
    Private Function GetAutoAdjustPendingSql() As String
        Dim sql As String = String.Empty

        ' Five SELECTs with the same column shape are joined by UNION ALL. Each keeps only parties
        ' with AccountType 2 and documents with a positive unpaid remainder, and tags its rows
        ' with an AdjType code and a SortNo for its source. For example, a sale with Gross 1000
        ' and Paid 400 yields Amount 600 and AdjType 1. A Journaldetail row whose Cramount and
        ' Dramount both exceed Paid appears twice, once as type 9 and once as type 10.
        sql = "SELECT Sale.Invdate AS DocDate, Sale.Invno AS DocNo, Sale.Pcode AS Pcode, " &
              "(Sale.Gross - Sale.Paid) AS Amount, " & (1).ToString() &
              " AS AdjType, 1 AS SortNo " &
              "FROM Sale INNER JOIN Party ON Sale.Pcode = Party.Pcode " &
              "WHERE Party.AccountType = 2 AND Sale.Gross > Sale.Paid " &
              "UNION ALL " &
              "SELECT Credit.Creditdate AS DocDate, Credit.Creditno AS DocNo, Credit.Pcode AS Pcode, " &
              "(Credit.Gross - Credit.Paid) AS Amount, " & (5).ToString() &
              " AS AdjType, 2 AS SortNo " &
              "FROM Credit INNER JOIN Party ON Credit.Pcode = Party.Pcode " &
              "WHERE Party.AccountType = 2 AND Credit.PostingInAccount = True AND Credit.Gross > Credit.Paid " &
              "UNION ALL " &
              "SELECT Moneydetail.Mdate AS DocDate, Moneydetail.Mno AS DocNo, Moneydetail.Pcode AS Pcode, " &
              "(Moneydetail.Cramount - Moneydetail.Paid) AS Amount, " & (7).ToString() &
              " AS AdjType, 3 AS SortNo " &
              "FROM Moneydetail INNER JOIN Party ON Moneydetail.Pcode = Party.Pcode " &
              "WHERE Party.AccountType = 2 AND Moneydetail.Cramount > Moneydetail.Paid AND Moneydetail.Cramount > 0 " &
              "UNION ALL " &
              "SELECT Journaldetail.Mdate AS DocDate, Journaldetail.Mno AS DocNo, Journaldetail.Pcode AS Pcode, " &
              "(Journaldetail.Cramount - Journaldetail.Paid) AS Amount, " & (9).ToString() &
              " AS AdjType, 4 AS SortNo " &
              "FROM Journaldetail INNER JOIN Party ON Journaldetail.Pcode = Party.Pcode " &
              "WHERE Party.AccountType = 2 AND Journaldetail.Cramount > Journaldetail.Paid AND Journaldetail.Cramount > 0 " &
              "UNION ALL " &
              "SELECT Journaldetail.Mdate AS DocDate, Journaldetail.Mno AS DocNo, Journaldetail.Pcode AS Pcode, " &
              "(Journaldetail.Dramount - Journaldetail.Paid) AS Amount, " & (10).ToString() &
              " AS AdjType, 5 AS SortNo " &
              "FROM Journaldetail INNER JOIN Party ON Journaldetail.Pcode = Party.Pcode " &
              "WHERE Party.AccountType = 2 AND Journaldetail.Dramount > Journaldetail.Paid AND Journaldetail.Dramount > 0 " &
              "ORDER BY DocDate, SortNo, DocNo"

        ' The final ORDER BY sorts the whole union: by DocDate, then by SortNo, so that on one
        ' date sales come before credits, money details, journal credits and journal debits, then
        ' by DocNo.
        Return sql
    End Function
    'Description: Paint handler of the auto adjust panel.
    Private Sub pnlAutoAdjust_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlAutoAdjust.Paint
    End Sub
    'Description: Runs the auto adjustment batch from the Auto Adjust label, panel or image.
    Private Sub Label10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label10.Click
        ' With On Error Resume Next, any error, including one raised inside
        ' ExecuteAutoAdjustBatch, resumes at the following statement. The wait panel is then
        ' hidden and the message and user log still run, with adjustedCount left at its default of
        ' 0.
        On Error Resume Next
        Dim adjustedCount As Integer
        lblMessage.Text = "Auto Adjust Is Being Processed..."
        asLoadPNlWait()
        ' DoEvents lets lblMessage and whatever asLoadPNlWait changed repaint before the batch
        ' blocks the UI thread.
        Application.DoEvents()
        adjustedCount = ExecuteAutoAdjustBatch()
        pnlWait.Visible = False
        lblMessage.Text = "Auto Adjust Completed. Adjusted Records: " & adjustedCount
        tmrClear.Enabled = True
        Call WriteUserlog("Auto Adjust", Me.Name, "", "", "", "", "", "", Nothing, 1, 0)
    End Sub
    Private Sub pnlAutoAdjust_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnlAutoAdjust.MouseClick, PictureBox22.MouseClick
        ' Passes the MouseEventArgs on as the EventArgs parameter, so a click on the panel or on
        ' PictureBox22 runs the same batch as Label10.
        Label10_Click(sender, e)
    End Sub
#End Region

#Region "Other Utilities"
    'Description: Repairs the tax account details from the "Tax Account DataBase Repair" label.
    Private Sub Label9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label9.Click
        On Error Resume Next
        ' Errors are skipped by On Error Resume Next, so tmrClear is enabled and the log entry is
        ' written even if the repair raises an error.
        RepairTaxAcDetails_MultiUtility()
        tmrClear.Enabled = True
        Call WriteUserlog("Tax Account DataBase Repair", Me.Name, "", "", "", "", "", "", Nothing, 1, 0)
    End Sub
    'Description: Opens the invoice number change screen, whose Data Maintenance button comes back to this form.
    Private Sub lblChangeNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblChangeNo.Click
        On Error Resume Next
        ' Giving Sk_FrmChangeInvoice the same MdiParent before Show opens it as a sibling of this
        ' form. BringToFront then raises it above the other child windows.
        Sk_FrmChangeInvoice.MdiParent = Me.MdiParent
        Sk_FrmChangeInvoice.Show()
        Sk_FrmChangeInvoice.BringToFront()
    End Sub
    'Description: Change Tax Plan, Change Master Rate and Change Group open the utility screen in the
    'mode the Utility menu's Old choice sets (MDIFormNew mnuservicechangetaxplan, mnuservicechangemasterrate, mnuchangegroup).
    Private Sub Label29_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label29.Click
        On Error Resume Next
        ' The mode value is assigned and the Utility combo is filled before Utility is shown. The
        ' next two handlers follow the same order with -3334 and -3336 and their own combo fill.
        Menu_Renamed = -3333
        UtilityComboAddTaxPlan()
        Utility.MdiParent = Me.MdiParent
        Utility.Show()
        Utility.BringToFront()
    End Sub
    Private Sub Label7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label7.Click
        On Error Resume Next
        Menu_Renamed = -3334
        UtilityComboAddInterChangeRate()
        Utility.MdiParent = Me.MdiParent
        Utility.Show()
        Utility.BringToFront()
    End Sub
    Private Sub lblChngGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblChngGroup.Click
        On Error Resume Next
        Menu_Renamed = -3336
        UtilityComboAddInterChangeProductGroup()
        Utility.MdiParent = Me.MdiParent
        Utility.Show()
        Utility.BringToFront()
    End Sub
    'Description: More utilities > Tax Account Prepairation > All refreshes the tax account database, as
    'the report window's Refresh Tax Account Database does.
    Private Sub AllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AllToolStripMenuItem.Click
        On Error Resume Next
        ' DefaultButton2 makes No the default button, so pressing Enter cancels; only an explicit
        ' Yes starts the refresh.
        If MsgBox("!!! Start Refresh Tax Account Database !!!", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, MsgBoxStyle)) = vbYes Then
            Call JK_CopyDbForTaxAcDetailsTable(True, Me, False, 0)
        End If
    End Sub
    'Description: Shows the more-utilities menu at the clicked point of the label.
    Private Sub lblmoreutlity_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblmoreutlity.MouseClick
        On Error Resume Next
        If e.Button = MouseButtons.Left Then
            ' The menu opens at e.Location, the point inside the label that was clicked. Other
            ' mouse buttons open nothing here.
            cmsmultiutilty.Show(lblmoreutlity, e.Location)
        End If
    End Sub
    'Description: Ends the drag of the borderless form started in Panel1_MouseDown.
    Private Sub Panel1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Panel1.MouseUp, PictureBox1.MouseUp, Label1.MouseUp
        bit = 0
    End Sub
#End Region

#Region "Closing Menu"
    'Description: Shows the closing menu at the clicked point of the year image.
    Private Sub imgCFYear_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles imgCFYear.MouseClick
        On Error Resume Next
        If e.Button = MouseButtons.Left Then
            ' Once cmsClosing is attached here, the image's ContextMenuStrip also opens it on
            ' later right-clicks through the normal WinForms handling.
            imgCFYear.ContextMenuStrip = Nothing
            imgCFYear.ContextMenuStrip = cmsClosing
            cmsClosing.Show(imgCFYear, e.Location)
        End If
    End Sub
    'Description: The Close Financial Year label shows the closing menu under itself, as its image does.
    Private Sub Label11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label11.Click
        On Error Resume Next
        ' Point (0, Height) is the label's bottom-left corner in its own coordinates. For a label
        ' 20 pixels high, the menu opens at (0, 20).
        cmsClosing.Show(Label11, New Point(0, Label11.Height))
    End Sub
#End Region

End Class
