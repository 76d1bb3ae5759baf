' Sets up the sample form for one of three modes chosen by pms.Menu305: 201 shows Accept, 202
' shows Modify and 203 shows Delete. SampleLoad clears the form, builds the detail grid, sets
' controls from parameters and shows the form. It then reserves a sample number in Text5 and calls
' SampleEnsureFullInvoiceLock, which claims that number in table XXX for this machine and window.
' Text91 remembers the reserved number so the next load can release it first. CheckFieldExistDao
' lets the code read or write columns that a given database may not have, and
' SamplePaymentListAddUp moves a picked payment entry back into the edit fields.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Reflection
Partial Module Module1400
    Sub SampleLoad(Optional ByVal MyForm As Form305 = Nothing)
        Dim i As Integer
        Dim MyselectedBatchNo As String = String.Empty
        ' With no form passed, the default Form305 instance is used, so callers may omit the
        ' argument.
        If MyForm Is Nothing Then MyForm = Form305
        pms.Mytable305.Index = "sale1"
        MyForm.Frame1.Visible = False
        MyForm.Frame8.Visible = False
        If pms.Menu305 = 201 Then MyForm.Text = "Sample Entry"
        ' Clearing happens before any mode-specific setup, so later steps can rely on empty
        ' fields.
        SampleClear(MyForm, True)
        If pms.Menu305 = 201 Then
            Form305.Text6.Text = Format(Today, "dd/MM/yyyy")
            Form305.Text17.Text = Format(Today, "dd/MM/yyyy")
            Form305.Text22.Text = Format(Today, "dd/MM/yyyy")
        End If
        MyForm.Label15.Text = batchName()
        MyselectedBatchNo = HideExpirywithOutList(MyForm.Label21, MyForm.Text21)
        dmResizeSampleDetailGrid(MyForm.MSHFlexList)
        MyForm.Label47.Text = BatchToPrintName()
        pmsessgballSample.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        If pms.Menu305 = 201 Then
            MyForm.Command2.Text = "&Accept"
            MyForm.Combo5.Visible = False
            MyForm.Text5.Visible = True
            ' Remarks come from the current record of Mytable327 only when the column exists and
            ' the table has rows; a missing column, no rows or a null value all give a blank box.
            If CheckFieldExistDao(pms.Mytable327, "sampleremarks") = 0 Then
                MyForm.Text37.Text = ""
            Else
                If pms.Mytable327.RecordCount > 0 Then
                    If IsDBNull(pms.Mytable327.Fields("sampleremarks").Value) Then
                        MyForm.Text37.Text = ""
                    Else
                        MyForm.Text37.Text = pms.Mytable327.Fields("sampleremarks").Value.ToString.Trim
                    End If
                Else
                    MyForm.Text37.Text = ""
                End If
            End If
            MyForm.Text5.Focus()
        ElseIf pms.Menu305 = 202 Then
            MyForm.Command2.Text = "&Modify"
            MyForm.Command4.Text = "Modify && &Print"
        ElseIf pms.Menu305 = 203 Then
            MyForm.Command2.Text = "&Delete"
            MyForm.Command4.Visible = False
            MyForm.Frame1.Enabled = False
            MyForm.Frame2.Enabled = False
            MyForm.Frame3.Enabled = False
            MyForm.Frame4.Enabled = False
            MyForm.Frame5.Enabled = False
            MyForm.Frame7.Enabled = False
            MyForm.Frame8.Enabled = False
            MyForm.Combo5.Visible = True
            MyForm.Text5.Visible = False
            MyForm.Combo5.Focus()
        End If
        P_ComboAddSample(MyForm)

        ' The godown label, combo and button are shown only when the "godown" parameter is on.
        If (GetParameterDataTable("godown", False, 0) = False) Then
            MyForm.Label43.Visible = False
            MyForm.Combo8.Visible = False
            MyForm.Command12.Visible = False
        ElseIf (GetParameterDataTable("godown", False, 0) = True) Then
            MyForm.Label43.Visible = True
            MyForm.Combo8.Visible = True
            MyForm.Command12.Visible = True
        End If
        ' TabStop is only ever turned off here; when the parameter is on, the designer setting
        ' stays.
        If GetParameterDataTable("stoponBillingOn", False, 0) = False Then
            MyForm.Combo25.TabStop = False
        End If
        ' These are the rate bases offered for pricing lines, with SaleRate as the default.
        MyForm.Combo25.Items.Clear()
        MyForm.Combo25.Items.Add("SaleRate")
        MyForm.Combo25.Items.Add("TradeRate")
        MyForm.Combo25.Items.Add("InstRate")
        MyForm.Combo25.Items.Add("Mrp")
        MyForm.Combo25.Items.Add("PurchaseRate")
        MyForm.Combo25.Text = "SaleRate"
        Dim arprsRfmpara As DataRow() = GetParameter2DataTable("FieldName1='SHOWSALEOTHERINFO'", False, 0, False)
        If arprsRfmpara.Length > 0 Then
            ' With Option Strict Off the text is compared as a number, so a stored "1" shows the
            ' extra-info button; a missing parameter row hides it.
            If arprsRfmpara(0).Item("FieldValue1").ToString = 1 Then
                MyForm.cmdAddlInfo.Visible = True
            Else
                MyForm.cmdAddlInfo.Visible = False
            End If
        Else
            MyForm.cmdAddlInfo.Visible = False
        End If
        If MyForm.Visible = False Then
            MyForm.Show()
        End If
        pmsessgballSample.Main(ADOStrcnn, ADOStrcnn3,
                pms.LoginOperator, Sk_ModGlobalForDAO.asLoginDate, Sk_ModGlobalForDAO.asLoginTime,
                RunFromNode, pms.NOMISSINGINVONCLIENT)
        ' In new-entry mode, a number reserved by an earlier load, held in Text91, is handed back
        ' through JK_RejectAll before another is requested, and Text91 is then emptied.
        If pms.Menu305 = 201 Then
            If (MyForm.Text91.Text.Trim.Length > 0) Then
                pmsessgballSample.JK_RejectAll(MyForm.Text91.Text, "sample", MyForm.Handle.ToInt32, 1, Nothing)
                MyForm.Text91.Text = ""
            End If

        End If
        ' The request targets the invno/invdate columns of the sample series, using the date in
        ' Text6 and this window's handle.
        pmsessgballSample.JK_NewMultiSeriesNo_All(MyForm.Text5, "", MyForm.Text6.Text, MyForm.Text91.Text, "sample", "invno", "invdate", False, 0, MyForm.Handle.ToInt32, 0)

        ' This must run after Text5 holds the new number: with an empty Text5 the lock function
        ' returns False and writes nothing.
        SampleEnsureFullInvoiceLock(MyForm)

        ' Saving the number here is what lets step 101 release it on the next load.
        MyForm.Text91.Text = MyForm.Text5.Text.Trim
        System.Windows.Forms.Application.DoEvents()

        MyForm.Text5.Focus()
        i = 0
        MyselectedBatchNo = Nothing
    End Sub

    ''' <summary>
    ''' Returns True after adding a lock row for the number in Text5. It returns False when there is
    ''' no number, when another machine's row already holds it, or when any error occurs.
    ''' </summary>
    Function SampleEnsureFullInvoiceLock(ByVal frm As Form305) As Boolean
        On Error GoTo ErrHandler
        If frm Is Nothing Then Return False
        Dim invNo As String
        Dim snoVal As String
        Dim clVal As String
        Dim widVal As String
        Dim rsLock As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim sql As String

        invNo = frm.Text5.Text.Trim
        If invNo = "" Then Return False

        ' The lock key joins the series name and the number, e.g. number 45 gives "sample45".
        snoVal = "sample" & invNo
        clVal = My.Computer.Name.Trim
        ' The window handle tells apart several sample windows open on the same machine.
        widVal = frm.Handle.ToInt32.ToString()

        sql = ""
        ' This removes this machine's earlier rows for the same key, so locking twice does not
        ' stack duplicates. Quotes are doubled to keep the SQL literal valid, and UCASE makes the
        ' match ignore case.
        sql = "DELETE FROM XXX WHERE UCASE(Sno)='" & UCase(Replace(snoVal, "'", "''")) & "' " &
              "AND UCASE(CL)='" & UCase(Replace(clVal, "'", "''")) & "'"
        db.Execute(sql, Reflection.Missing.Value)

        ' This drops any other sample number held by this same window on this machine, so after
        ' the insert the window holds only the current number.
        sql = "DELETE FROM XXX WHERE UCASE(Name)='SAMPLE' " &
              "AND UCASE(CL)='" & UCase(Replace(clVal, "'", "''")) & "' " &
              "AND UCASE(windowid)='" & UCase(Replace(widVal, "'", "''")) & "' " &
              "AND UCASE(Sno)<>'" & UCase(Replace(snoVal, "'", "''")) & "'"
        db.Execute(sql, Reflection.Missing.Value)

        ' After both deletes, any row left for this key belongs to another machine or has no
        ' machine name.
        rsLock = db.OpenRecordset("Select * from XXX Where Sno='" & Replace(snoVal, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset, Reflection.Missing.Value, Reflection.Missing.Value)
        If rsLock.EOF = False Then
            rsLock.MoveFirst()

            ' Only the first remaining row is checked; a null or blank CL does not block, but any
            ' other machine name makes the lock fail.
            If CheckFieldExistDao(rsLock, "CL") = 1 Then
                If Not IsDBNull(rsLock.Fields("CL").Value) Then
                    If rsLock.Fields("CL").Value.ToString.Trim <> "" Then
                        If UCase(rsLock.Fields("CL").Value.ToString.Trim) <> UCase(clVal) Then
                            rsLock.Close()
                            Return False
                        End If
                    End If
                End If
            End If
        End If

        rsLock.AddNew()
        rsLock.Fields("Sno").Value = snoVal
        rsLock.Fields("No").Value = invNo
        rsLock.Fields("Name").Value = "sample"
        rsLock.Fields("CL").Value = clVal
        ' Optional audit columns are filled only where the table has them, so older table layouts
        ' still accept the row.
        If CheckFieldExistDao(rsLock, "Date") = 1 Then rsLock.Fields("Date").Value = Date.Now
        If CheckFieldExistDao(rsLock, "Time") = 1 Then rsLock.Fields("Time").Value = Now()
        If CheckFieldExistDao(rsLock, "loggedinuser") = 1 Then rsLock.Fields("loggedinuser").Value = LoginOperator
        If CheckFieldExistDao(rsLock, "loggedindatetime") = 1 Then rsLock.Fields("loggedindatetime").Value = Now()
        If CheckFieldExistDao(rsLock, "windowid") = 1 Then rsLock.Fields("windowid").Value = widVal
        If CheckFieldExistDao(rsLock, "exeprocid") = 1 Then rsLock.Fields("exeprocid").Value = pmsApplicationId
        rsLock.Update(1, False)
        rsLock.Close()
        Return True

' Any runtime error lands here; the recordset is closed if it was opened, and errors while closing
' are ignored.
ErrHandler:
        On Error Resume Next
        If rsLock IsNot Nothing Then rsLock.Close()
        Return False
    End Function

    ''' <summary>
    ''' Returns 1 when the recordset's Fields collection yields the named column and its name
    ''' matches ignoring case; otherwise the result keeps its starting value of 0. Callers test for
    ''' 1 before touching optional columns.
    ''' </summary>
    Public Function CheckFieldExistDao(ByVal rstochec As Microsoft.Office.Interop.Access.Dao.Recordset, ByVal fieldname As String) As Integer
        On Error Resume Next
        Dim lnkval, lnkcnt As Integer
        lnkval = 0
        ' Each pass repeats the same lookup by name; the loop counter is never used inside it.
        For lnkcnt = 0 To rstochec.Fields.Count - 1
            If rstochec.Fields(fieldname).Name.ToUpper = fieldname.ToUpper Then
                lnkval = 1
                Exit For
            End If
        Next
        CheckFieldExistDao = lnkval
    End Function
    Sub SamplePaymentListAddUp(ByVal Form305 As Object)
        On Error Resume Next
        Dim rs10kalu As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim I As Integer
        Dim r As Integer
        Dim s As String = String.Empty
        Dim mnokalu As String = String.Empty
        Dim mainsql As String = String.Empty
        pms.Mytable10.Index = "moneydetail1"
        ' The selected index is kept as text and serves both as the list position and as the mno
        ' value in the query.
        mnokalu = Form305.List14.SelectedIndex
        Form305.List13.SelectedIndex = mnokalu
        ' The rest runs only when the selected List14 entry has blank text.
        If Form305.List14.Text.Trim.Length > 0 Then
            Exit Sub
        End If
        s = Form305.Combo2.Text
        If s = "" Then
            MsgBox("Party Not Found")
            Exit Sub
        Else
            ' The party code is the last space-separated word of Combo2, e.g. "ABC Traders 125"
            ' gives r = 12 and I = 125.
            r = s.LastIndexOf(" ") + 1
            I = s.Substring(r)
        End If
        ' The query selects the moneydetail rows for that mno and party code.
        mainsql = "select moneydetail.* from moneydetail where " _
                & "(mno='" & mnokalu.Trim & "' and (pcode =" & I.ToString.Trim & ")) " _
                & "order by val(mno)"
        rs10kalu = pms.Db.OpenRecordset(mainsql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset, Reflection.Missing.Value, Reflection.Missing.Value)
        If rs10kalu.RecordCount > 0 Then
            If Not IsDBNull(rs10kalu.Fields("mdate").Value) Then
                Form305.Text50.Text = Format(CDate(rs10kalu.Fields("mdate").Value), "dd/MM/yyyy")
            Else
                Form305.Text50.Text = "  /  /    "
            End If
            ' For example, cramount 500 and a List13 value of "120" give Text27 "500.00", Text34
            ' 380 and Text46 "120.00".
            Form305.Text27.Text = Format(Val(rs10kalu.Fields("cramount").Value.ToString), "########0.00")
            Form305.Text34.Text = Val(rs10kalu.Fields("cramount").Value.ToString) - Val(Form305.List13.Text)
            Form305.Text46.Text = Format(Val(Form305.List13.Text), "########0.00")
        End If
        Form305.Combo6.Text = Form305.List14.Text
        Form305.Text36.Text = Form305.List13.Text
        ' The picked amount is taken off the running total in Text28, e.g. 1000 - 120 gives
        ' "880.00".
        Form305.Text28.Text = Format(Val(Form305.Text28.Text) - Val(Form305.List13.Text), "########0.00")
        Form305.List13.SelectedIndex = mnokalu
        Form305.List14.Items.Remove(mnokalu)
        Form305.List13.Items.Remove(mnokalu)
        Form305.Combo6.Focus()
        rs10kalu = Nothing
        I = 0
        r = 0
        s = Nothing
        mnokalu = Nothing
        mainsql = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the sample detail grid as 20 columns: one fixed header row and one empty data row.
    ''' </summary>
    Sub dmResizeSampleDetailGrid(ByVal MSHFLEX As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)

        On Error Resume Next

        ' ClearStructure and Clear together drop any earlier layout and contents, so each load
        ' starts from the same grid shape.
        MSHFLEX.ClearStructure()
        MSHFLEX.Clear()

        ' Cols and Rows must be set before the widths and headers below, which write to those
        ' columns and row 0.
        MSHFLEX.Cols = 20
        MSHFLEX.Rows = 2
        MSHFLEX.FixedRows = 1


        MSHFLEX.set_ColWidth(0, 3000)
        MSHFLEX.set_ColWidth(1, 990)
        MSHFLEX.set_ColWidth(2, 1075)
        MSHFLEX.set_ColWidth(3, 1075)
        MSHFLEX.set_ColWidth(4, 1210)
        MSHFLEX.set_ColWidth(5, 775)
        MSHFLEX.set_ColWidth(6, 775)
        MSHFLEX.set_ColWidth(7, 1210)
        MSHFLEX.set_ColWidth(8, 880)
        MSHFLEX.set_ColWidth(9, 1280)
        MSHFLEX.set_ColWidth(10, 1400)

        MSHFLEX.set_ColWidth(11, 1200)
        MSHFLEX.set_ColWidth(12, 1200)
        MSHFLEX.set_ColWidth(13, 1200)
        MSHFLEX.set_ColWidth(14, 1000)
        MSHFLEX.set_ColWidth(15, 1000)
        MSHFLEX.set_ColWidth(16, 1200)
        MSHFLEX.set_ColWidth(17, 1500)
        MSHFLEX.set_ColWidth(18, 500)
        MSHFLEX.set_ColWidth(19, 2500)

        MSHFLEX.set_TextMatrix(0, 0, "Product Name")
        MSHFLEX.set_TextMatrix(0, 1, "Packing")
        MSHFLEX.set_TextMatrix(0, 2, "Batch No")
        MSHFLEX.set_TextMatrix(0, 3, "MRP")
        MSHFLEX.set_TextMatrix(0, 4, "Quantity")
        MSHFLEX.set_TextMatrix(0, 5, "Free")
        MSHFLEX.set_TextMatrix(0, 6, "Rpl")
        MSHFLEX.set_TextMatrix(0, 7, "Rate")
        MSHFLEX.set_TextMatrix(0, 8, "Disc%")
        MSHFLEX.set_TextMatrix(0, 9, "Amount")
        MSHFLEX.set_TextMatrix(0, 10, "Exp Date")
        MSHFLEX.set_TextMatrix(0, 11, "Disc.")
        MSHFLEX.set_TextMatrix(0, 12, "Tax")
        MSHFLEX.set_TextMatrix(0, 13, "Tax Amt.")
        MSHFLEX.set_TextMatrix(0, 14, "Scheme")
        MSHFLEX.set_TextMatrix(0, 15, "Actual Rate")
        MSHFLEX.set_TextMatrix(0, 16, "Batch Print")
        MSHFLEX.set_TextMatrix(0, 17, "Godown")
        ' The pno column is kept narrow, at 500, compared with the other columns.
        MSHFLEX.set_TextMatrix(0, 18, "pno")
        MSHFLEX.set_TextMatrix(0, 19, "Prod.Detail")
        ' Alignment 1 sets left-centre for the fixed product column and for the packing, batch,
        ' tax, batch print and godown columns; the others keep the grid default.
        MSHFLEX.set_ColAlignmentFixed(0, 1)
        MSHFLEX.set_ColAlignment(1, 1)
        MSHFLEX.set_ColAlignment(2, 1)
        MSHFLEX.set_ColAlignment(12, 1)
        MSHFLEX.set_ColAlignment(16, 1)
        MSHFLEX.set_ColAlignment(17, 1)

    End Sub


End Module
