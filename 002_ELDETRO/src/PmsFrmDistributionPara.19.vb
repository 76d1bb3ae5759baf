' Maintains window-print report settings held in the distributionparameter table, with one row per
' record name, plus the keyboard and focus behaviour of the form's entry boxes. Pressing F2 in the
' record-name box lists the rows whose RemarksStyle matches the chosen invoice type's bill code
' and copies the picked row into the controls. It also switches BtnWinRptAccept's caption to
' "&Modify". That caption is the shared state: Accept inserts while it reads "&Accept" and updates
' otherwise, and Delete sets it back. Both write paths reuse the lazily opened G_con1 connection.
' Most boxes route KeyPress to KeyF and KeyDown to Keyb, and turn lime while focused.
Option Strict Off
Option Explicit On

Imports ADODB
Imports PmsEngToHinConverterNet4v2.EngHindiConverter
Imports System.Data.OleDb
Imports DateFormatDll.Module1
Imports MinhasKamas
Imports ELDETRO.Sk_Mod_Req_Globalfunction
Imports ELDETRO.SK_ModLedger
Imports ELDETRO.ClsINVOICE_GST
Imports ELDETRO.KbModCommonForAll
Imports ELDETRO.PmsMarkettingRateDepClass
Imports ELDETRO.SK_ModReports

Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the box back to white on leaving it, the same lime-on-focus, white-on-leave scheme
    ''' used by the other boxes below.
    ''' </summary>
    Private Sub TxtProdGroupPrintsize_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtProdGroupPrintsize.LostFocus
        On Error Resume Next
        TxtProdGroupPrintsize.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Typed characters on each control go to KeyF and key codes go to Keyb, so keyboard movement
    ''' through the panel is handled in one shared place.
    ''' </summary>
    Private Sub ChkRack_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ChkRack.KeyPress
        On Error Resume Next
        Call KeyF(e)
    End Sub

    Private Sub ChkRack_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ChkRack.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    ''' <summary>
    ''' KeyF sees the original key first. Only then is the character swapped for the code
    ''' KeyValidate returns, so KeyF's handling is not affected by that filtering.
    ''' </summary>
    Private Sub TxtRackCol_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtRackCol.KeyPress

        On Error Resume Next
        Call KeyF(e)
        ' The Asc/ChrW round trip converts the character to an integer code for KeyValidate and
        ' back. Whatever code comes back becomes the character the box actually receives.
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))

    End Sub

    Private Sub TxtRackCol_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtRackCol.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    ''' <summary>
    ''' SelectAll makes the next keystroke replace the whole value instead of appending to it. The
    ''' lime background marks the field being edited until LostFocus restores white.
    ''' </summary>
    Private Sub TxtRackCol_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtRackCol.GotFocus
        On Error Resume Next
        TxtRackCol.SelectAll()
        TxtRackCol.BackColor = Color.Lime
    End Sub

    Private Sub TxtRackCol_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtRackCol.LostFocus
        On Error Resume Next
        TxtRackCol.BackColor = Color.White
    End Sub

    Private Sub TxtRackPrintName_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtRackPrintName.KeyPress
        On Error Resume Next
        Call KeyF(e)
    End Sub

    Private Sub TxtRackPrintName_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtRackPrintName.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub TxtRackPrintName_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtRackPrintName.GotFocus
        On Error Resume Next
        TxtRackPrintName.SelectAll()
        TxtRackPrintName.BackColor = Color.Lime
    End Sub

    Private Sub TxtRackPrintName_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtRackPrintName.LostFocus
        On Error Resume Next
        TxtRackPrintName.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' Asks for confirmation before closing the form; any answer other than Yes leaves it open.
    ''' </summary>
    Private Sub BtnWinRptClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnWinRptClose.Click
        On Error Resume Next
        Dim YY As MsgBoxResult
        YY = MsgBox("Close ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If YY = MsgBoxResult.Yes Then
            ' With AutoValidate disabled, closing does not trigger the implicit validation of the
            ' focused control, so a half-filled field cannot hold the form open.
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
        YY = Nothing
    End Sub

    ''' <summary>
    ''' On Enter, an empty or unrecognised invoice type opens a pick list of distinct report names;
    ''' a valid one lets KeyF move on. The L0 handler resumes at the next statement, so a failing
    ''' call is skipped instead of raising.
    ''' </summary>
    Private Sub TxtWinRptInvoiceType_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtWinRptInvoiceType.KeyPress

        On Error GoTo L0
        Dim mSearchStr As String = String.Empty

        Dim mTitle As String = String.Empty

        If Asc(e.KeyChar) = Keys.Enter Then
            ' Or does not short-circuit, so SK_SNamevalidate is called even when the box is blank.
            If LTrim(RTrim(TxtWinRptInvoiceType.Text)) = "" Or SK_SNamevalidate(TxtWinRptInvoiceType, "report_name", "reportname", G_Con) = False Then
                mSearchStr = "Select distinct report_name As B From reportname Order By report_name"
                mTitle = "INVOICE TYPE LIST"
                ' The list is built from reportname, and TxtWinRptRecordName is passed as the
                ' follow-on control for after a pick.
                Sk_Selectionwindow(TxtWinRptInvoiceType, mSearchStr, mTitle, G_Con, TxtWinRptRecordName, 0)
                ' Re-checks the box after the selection window closes; its result is not used
                ' here.
                SK_SNamevalidate(TxtWinRptInvoiceType, "report_name", "reportname", G_Con)
            Else
                Call KeyF(e)
            End If
        End If

        Exit Sub
L0:
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves the settings in the order: check the file name, check that invoice type and record
    ''' name are present, ask for confirmation, encode the control states, then run one INSERT or
    ''' UPDATE inside a transaction. Validation failures show a message and return focus to the
    ''' offending box before anything is written.
    ''' </summary>
    Private Sub BtnWinRptAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnWinRptAccept.Click

        Dim mCriMsg As String = String.Empty
        Dim mAccept As String = String.Empty
        Dim mStr As String = String.Empty
        Dim mComand As OleDbCommand
        Dim mTrans As OleDbTransaction
        Dim mRow As Integer = 0
        Dim mHeadLine10 As String = String.Empty
        Dim mStr1 As String = String.Empty
        Dim mSearchStr As String = String.Empty

        Dim ttlCustomFooter As Integer = 0
        Dim ttlPheadertype As Integer = 0
        Dim ttlbottomline As Integer = 0
        mHeadLine10 = TxtWinRptFileName.Text.Trim

        ' All three checks work on the upper-cased text. ".RPT" may appear anywhere, so "a.rpt" (5
        ' chars) passes while ".rpt" (4 chars) fails the length check. The text may not contain
        ' "..".
        If TxtWinRptFileName.Text.ToUpper.Contains(".RPT") = False Then
            MsgBox("Invaid Rpt File Name")
            TxtWinRptFileName.Focus()
            Exit Sub
        End If

        If TxtWinRptFileName.Text.ToUpper.Contains("..") = True Then
            MsgBox("Invaid Rpt File Name")
            TxtWinRptFileName.Focus()
            Exit Sub
        End If

        If TxtWinRptFileName.Text.Length <= 4 Then
            MsgBox("Invaid Rpt File Name")
            TxtWinRptFileName.Focus()
            Exit Sub
        End If

        ' The record name is only checked once an invoice type is present, so both are required
        ' and the invoice type is reported first.
        If TxtWinRptInvoiceType.Text = "" Then
            MsgBox("Please Select Invoce Type.")
            TxtWinRptInvoiceType.Focus()
            Exit Sub

        Else
            If TxtWinRptRecordName.Text = "" Then
                MsgBox("Please Enter Record Name")
                TxtWinRptRecordName.Focus()
                Exit Sub

            End If
        End If

        ' G_con1 is created on first use and reopened if it was closed. Delete uses the same
        ' pattern, so both share one connection.
        If G_con1 Is Nothing = True Then
            G_con1 = New OleDbConnection
            G_con1.ConnectionString = ADOStrcnn
        End If
        If G_con1.State = ConnectionState.Closed Then G_con1.Open()
        ' The value is stored in a String but MsgBox reads it back as its style: 36 is Yes/No (4)
        ' plus the question icon (32).
        mAccept = 36

        mStr = BtnAccept.Text.Trim
        ' Mid from position 2 drops the caption's first character. A caption of "&Accept" becomes
        ' "    Accept !!!", followed by a new line and "Are You Sure ?".
        mStr1 = (Space(4)) & Mid((mStr), 2, mStr.Length) & " !!! " & vbCr & "Are You Sure ?"
        If MsgBox((mStr1), mAccept) = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim cmdd As New OleDbCommand
        Dim sqlstr As String = String.Empty

        Dim mPheadertype As Integer = 0
        Dim mBottomlinestyle As Integer = 0
        Dim mRemarksStyle As String = String.Empty

        ' Encodes the controls as the numbers the F2 loader decodes: customfooter is 1 or 0,
        ' pheadertype is 1 for portrait and 2 otherwise, bottomlinestyle is 256 when custom paper
        ' size is checked and 0 otherwise.
        If ChkWinRptCustomFooter.Checked = True Then
            ttlCustomFooter = 1
        Else
            ttlCustomFooter = 0
        End If

        If RdbWinRptPortrait.Checked Then
            ttlPheadertype = 1
        Else
            ttlPheadertype = 2
        End If

        If ChkWinRptCustomPaperSizeAndPageMargin.Checked Then
            ttlbottomline = 256
        Else
            ttlbottomline = 0
        End If

        ' RemarksStyle comes from the bill code of the selected invoice type. The F2 lookup
        ' filters on this same value, so a row is only listed under the invoice type it was saved
        ' with.
        mRemarksStyle = Rk_GetBillcodeForReport(TxtWinRptInvoiceType.Text)

        ' The caption chooses the statement. Numeric fields are inlined through Val, so an empty
        ' box is stored as 0, e.g. a blank height gives line10 = 0. Record name and file name go
        ' in as ? parameters.
        If BtnWinRptAccept.Text = "&Accept" Then
            sqlstr = "Insert into distributionparameter(RemarksStyle,recordname,HeadLine10,customfooter,pheadertype,bottomlinestyle,line10,line11,line12,line13,Line14,line15) values(" & Val(mRemarksStyle) & ",? ,?, " & ttlCustomFooter.ToString & ", " & ttlPheadertype.ToString & ", " & ttlbottomline.ToString & ", " & Val(TxtWinRptHeight.Text) & ", " & Val(TxtWinRptWidth.Text) & ", " & Val(TxtWinRptTop.Text) & ", " & Val(TxtWinRptBottom.Text) & ", " & Val(TxtWinRptLeft.Text) & ", " & Val(TxtWinRptRight.Text) & ")"
        Else
            sqlstr = "Update distributionparameter Set  RemarksStyle=" & Val(mRemarksStyle) & ",HeadLine10=?,customfooter=" & ttlCustomFooter.ToString & ",pheadertype=" & ttlPheadertype.ToString & ",bottomlinestyle=" & ttlbottomline.ToString & ", line10=" & Val(TxtWinRptHeight.Text) & ",line11=" & Val(TxtWinRptWidth.Text) & ",line12=" & Val(TxtWinRptTop.Text) & ",line13=" & Val(TxtWinRptBottom.Text) & ",Line14=" & Val(TxtWinRptLeft.Text) & ",line15=" & Val(TxtWinRptRight.Text) & " where recordname=?"
        End If

        ' The single statement runs inside a read-uncommitted transaction that is committed as
        ' soon as the statement returns.
        mTrans = G_con1.BeginTransaction(IsolationLevel.ReadUncommitted)
        mRow = 0
        mComand = New OleDbCommand(sqlstr, G_con1)
        mComand.Transaction = mTrans
        ' OleDb binds ? placeholders by position, not by name, so the order of AddWithValue calls
        ' must match the SQL. INSERT lists recordname before HeadLine10, while UPDATE sets
        ' HeadLine10 first and uses recordname in the WHERE clause.
        If BtnWinRptAccept.Text = "&Accept" Then
            mComand.Parameters.AddWithValue("@recordname", TxtWinRptRecordName.Text.Trim)
            mComand.Parameters.AddWithValue("@HeadLine10", TxtWinRptFileName.Text.Trim)
        Else
            mComand.Parameters.AddWithValue("@HeadLine10", TxtWinRptFileName.Text.Trim)
            mComand.Parameters.AddWithValue("@recordname", TxtWinRptRecordName.Text.Trim)
        End If
        mRow = mComand.ExecuteNonQuery()
        mTrans.Commit()
        mComand.Dispose()
        mTrans.Dispose()

        ' After an insert every field is cleared for the next entry. After a modify the values
        ' stay on screen and focus returns to the record name.
        If BtnWinRptAccept.Text = "&Accept" Then
            TxtWinRptInvoiceType.Text = ""
            TxtWinRptRecordName.Text = ""
            TxtWinRptFileName.Text = ""
            ChkWinRptCustomFooter.Checked = False
            RdbWinRptPortrait.Checked = True
            RdbWinRptLandScape.Checked = False
            ChkWinRptCustomPaperSizeAndPageMargin.Checked = False
            TxtWinRptHeight.Text = ""
            TxtWinRptWidth.Text = ""
            TxtWinRptTop.Text = ""
            TxtWinRptBottom.Text = ""
            TxtWinRptLeft.Text = ""
            TxtWinRptRight.Text = ""
            TxtWinRptInvoiceType.Focus()
        Else
            TxtWinRptRecordName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' F2 opens the list of saved settings for the current invoice type. The invoice type must be
    ''' chosen first because its bill code is what filters the rows.
    ''' </summary>
    Private Sub TxtWinRptRecordName_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtWinRptRecordName.KeyUp

        On Error Resume Next
        If e.KeyCode = Keys.F2 Then
            If TxtWinRptInvoiceType.Text.Trim = "" Then
                MsgBox("Please Select Invoce Type")
                TxtWinRptInvoiceType.Focus()
                Exit Sub
            End If
            Dim Str As String = String.Empty
            Dim mySearchStr As String = String.Empty
            Dim myTitle As String = String.Empty

            Dim myhead As String = String.Empty
            Dim mycolsize As String = String.Empty
            Dim mycolColorIndex As String = String.Empty
            Dim mytable As New DataTable
            Dim mInvType As String = String.Empty
            Dim mRecordName As String = String.Empty
            Dim mFileName As String = String.Empty
            Dim mSubTypeCount As Integer = 0
            Dim mcolGrupcode As String = String.Empty
            Dim mDialog As pmsDialog
            Dim Str1 As String = String.Empty
            Dim Strlist() As String
            Dim cnt As Integer = 0
            Dim mbottomline As String = String.Empty

            Dim mpheadertype As String = String.Empty
            Dim customfooter As String = String.Empty
            Dim mBillCode As String = String.Empty

            mBillCode = Rk_GetBillcodeForReport(TxtWinRptInvoiceType.Text)

            ' Heading, width and colour lists are comma-separated with one entry per column shown:
            ' invoice type, record name and file name.
            myhead = "INVOICE TYPE" & "," & "RECORD NAME" & "," & "FILE NAME"
            mycolsize = "150" & "," & "200" & "," & "200"
            mycolColorIndex = "16" & "," & "16" & "," & "16"

            ' The invoice type is selected as a literal first column with single quotes doubled.
            ' The column order fixes the Strlist indexes used below: 1 record name, 2 file name, 3
            ' customfooter, 4 pheadertype, 5 bottomlinestyle, 6 to 11 line10 to line15.
            Str = "SELECT '" & Replace(TxtWinRptInvoiceType.Text, "'", "''") & "' AS " & "INVTYPE ,distributionparameter.recordname,distributionparameter.HeadLine10,distributionparameter.customfooter,distributionparameter.pheadertype,distributionparameter.bottomlinestyle, distributionparameter.line10,distributionparameter.line11,distributionparameter.line12,distributionparameter.line13,distributionparameter.Line14,distributionparameter.line15,distributionparameter.RemarksStyle" & " FROM " & "distributionparameter" & " WHERE distributionparameter.RemarksStyle=" & Val(mBillCode).ToString & ""
            mytable.Dispose()
            mytable = Nothing
            mytable = New DataTable
            ' The table created just above is replaced by the one pmsFillDataTable returns.
            mytable = pmsFillDataTable(Str, ADOStrcnn)

            mDialog = New pmsDialog
            Str1 = String.Empty
            ' The dialog returns the chosen row as one string with "::" between fields. When it
            ' returns nothing, the handler exits without changing the form.
            Str1 = mDialog.asShowDialog(Me, pmsNewFormDeligate(frmPartyList, "frmDISTRIBUTIONPARAlist"), "WINDOW PRINT REPORT SETTING LIST", mytable, myhead, mycolsize, mycolColorIndex, 1, "0,1,2,3,4,5,6,7,8,9,10,11,12", pmsObjectClientLocation(TxtWinRptRecordName), True, 600, 300, -1, 0, 2)
            mytable.Dispose()
            mytable = Nothing
            If Str1 = "" Then Exit Sub
            Strlist = Split(Str1, "::")
            TxtWinRptRecordName.Text = (Strlist(1))
            TxtWinRptFileName.Text = (Strlist(2))

            ' These two calls run before any field is filled from the chosen row.
            rK_WindowReportReadClear()

            Call rKReadWindowPrintControlPanelForReport()
            ' From here on Accept updates this record name instead of inserting a new one.
            BtnWinRptAccept.Text = "&Modify"

            myhead = String.Empty
            mycolsize = String.Empty
            mycolColorIndex = String.Empty
            cnt = 0
            mSubTypeCount = 0
            mInvType = String.Empty
            mFileName = String.Empty

            ' Custom footer is applied before orientation and sizes. Unchecking it fires
            ' ChkWinRptCustomFooter_CheckedChanged, which blanks the size boxes and forces
            ' portrait, and setting those values afterwards keeps that reset from wiping them.
            customfooter = Strlist(3)

            ' The stored 1 or 0 comes back as text and is compared with True through the loose
            ' conversion Option Strict Off allows.
            If customfooter = True Then
                ChkWinRptCustomFooter.Checked = True
            Else
                ChkWinRptCustomFooter.Checked = False
            End If

            mpheadertype = Strlist(4) 'portrait Or landscape

            ' 1 selects portrait and 2 selects landscape. Any other value leaves the radio buttons
            ' as they were.
            If Val(mpheadertype) = 1 Then
                RdbWinRptPortrait.Checked = True
            ElseIf Val(mpheadertype) = 2 Then
                RdbWinRptLandScape.Checked = True
            End If

            mbottomline = Strlist(5)

            ' 256 and 0 mirror the bottomlinestyle codes written by Accept. Any other value leaves
            ' the check box unchanged.
            If Val(mbottomline) = 256 Then
                ChkWinRptCustomPaperSizeAndPageMargin.Checked = True
            ElseIf Val(mbottomline) = 0 Then
                ChkWinRptCustomPaperSizeAndPageMargin.Checked = False
            End If

            ' A stored 0 is shown as a blank box, reversing the Val("") = 0 conversion on save. An
            ' empty box saved as 0 therefore reloads empty, while "12" reloads as "12". The same
            ' holds for the five fields below.
            If Strlist(6) = "0" Then
                TxtWinRptHeight.Text = ""
            Else
                TxtWinRptHeight.Text = (Strlist(6))
            End If

            If Strlist(7) = "0" Then
                TxtWinRptWidth.Text = ""
            Else
                TxtWinRptWidth.Text = (Strlist(7))
            End If
            If Strlist(8) = "0" Then
                TxtWinRptTop.Text = ""
            Else
                TxtWinRptTop.Text = (Strlist(8))
            End If
            If Strlist(9) = "0" Then
                TxtWinRptBottom.Text = ""
            Else
                TxtWinRptBottom.Text = (Strlist(9))
            End If


            If Strlist(10) = "0" Then
                TxtWinRptLeft.Text = ""
            Else
                TxtWinRptLeft.Text = (Strlist(10))
            End If

            If Strlist(11) = "0" Then
                TxtWinRptRight.Text = ""
            Else
                TxtWinRptRight.Text = (Strlist(11))
            End If
            TxtWinRptFileName.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Also fires when code changes Checked, including the F2 load, Delete and the clear after
    ''' Accept. When checked, Panel28 is shown and focus moves to the orientation choice.
    ''' </summary>
    Private Sub ChkWinRptCustomFooter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChkWinRptCustomFooter.CheckedChanged
        On Error Resume Next
        If ChkWinRptCustomFooter.Checked = True Then
            Panel28.Visible = True
            RdbWinRptPortrait.Focus()
        Else
            ' Unchecking resets everything Panel28 holds, so a setting saved without a custom
            ' footer carries zero sizes, no custom paper flag and portrait orientation.
            Panel28.Visible = False
            ChkWinRptCustomPaperSizeAndPageMargin.Checked = False
            TxtWinRptHeight.Text = ""
            TxtWinRptWidth.Text = ""
            TxtWinRptTop.Text = ""
            TxtWinRptBottom.Text = ""
            TxtWinRptLeft.Text = ""
            TxtWinRptRight.Text = ""
            RdbWinRptPortrait.Checked = True
            RdbWinRptLandScape.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes the row whose record name matches the trimmed box text, after a Yes/No confirmation.
    ''' On Error Resume Next means a failed open or delete still resets the form.
    ''' </summary>
    Private Sub BtnWinRptDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnWinRptDelete.Click
        On Error Resume Next
        Dim myAns As String = String.Empty
        Dim mStr As String = String.Empty
        Dim mComand As New OleDbCommand
        Dim mRow As Integer = 0
        If G_con1 Is Nothing = True Then
            G_con1 = New OleDbConnection
            G_con1.ConnectionString = ADOStrcnn
        End If
        If G_con1.State = ConnectionState.Closed Then G_con1.Open()
        ' The single ? is filled by position from the record-name parameter added below.
        mStr = "Delete * from distributionparameter where recordname= ?"
        myAns = MsgBox("Delete ???" & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        ' MsgBox returns 6 for Yes; the result has been converted to text and is compared as a
        ' number here.
        If myAns = 6 Then
            mComand = New OleDbCommand(mStr, G_con1)
            mComand.Parameters.AddWithValue("@recordname", TxtWinRptRecordName.Text.Trim)
            mComand.ExecuteNonQuery()
            mComand.Dispose()
            ' Resets the stored settings controls but keeps the invoice type and record name text.
            ' Setting the caption back to "&Accept" makes the next save an insert.
            ChkWinRptCustomFooter.Checked = False
            RdbWinRptPortrait.Checked = True
            RdbWinRptLandScape.Checked = False
            ChkWinRptCustomPaperSizeAndPageMargin.Checked = False
            TxtWinRptHeight.Text = ""
            TxtWinRptWidth.Text = ""
            TxtWinRptTop.Text = ""
            TxtWinRptBottom.Text = ""
            TxtWinRptLeft.Text = ""
            TxtWinRptRight.Text = ""
            TxtWinRptRecordName.Focus()
            BtnWinRptAccept.Text = "&Accept"
        End If
    End Sub

    ''' <summary>
    ''' The record-name box uses the lime-on-focus colouring without selecting its text, unlike the
    ''' rack boxes.
    ''' </summary>
    Private Sub TxtWinRptRecordName_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptRecordName.GotFocus
        On Error Resume Next
        TxtWinRptRecordName.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptRecordName_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptRecordName.LostFocus
        On Error Resume Next
        TxtWinRptRecordName.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Record-name keys go to KeyF and Keyb only. F2 is handled separately in the KeyUp event.
    ''' </summary>
    Private Sub TxtWinRptRecordName_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtWinRptRecordName.KeyPress
        On Error Resume Next
        Call KeyF(e)
    End Sub

    Private Sub TxtWinRptRecordName_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtWinRptRecordName.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    ''' <summary>
    ''' The file-name box has no KeyValidate filter, so it accepts the full path text that Accept
    ''' then checks for ".RPT" and "..".
    ''' </summary>
    Private Sub TxtWinRptFileName_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtWinRptFileName.KeyPress
        On Error Resume Next
        Call KeyF(e)
    End Sub

    Private Sub TxtWinRptFileName_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtWinRptFileName.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub TxtWinRptFileName_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptFileName.GotFocus
        On Error Resume Next
        TxtWinRptFileName.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptFileName_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptFileName.LostFocus
        On Error Resume Next
        TxtWinRptFileName.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' The check boxes and radio buttons share the same KeyF and Keyb routing so keyboard movement
    ''' continues through the panel.
    ''' </summary>
    Private Sub ChkWinRptCustomFooter_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ChkWinRptCustomFooter.KeyPress
        On Error Resume Next
        Call KeyF(e)
    End Sub

    Private Sub ChkWinRptCustomFooter_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ChkWinRptCustomFooter.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub RdbWinRptPortrait_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles RdbWinRptPortrait.KeyPress
        On Error Resume Next
        Call KeyF(e)
    End Sub

    Private Sub RdbWinRptLandScape_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles RdbWinRptLandScape.KeyPress
        On Error Resume Next
        Call KeyF(e)
    End Sub

    Private Sub ChkWinRptCustomPaperSizeAndPageMargin_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ChkWinRptCustomPaperSizeAndPageMargin.KeyPress
        On Error Resume Next
        Call KeyF(e)
    End Sub

    Private Sub ChkWinRptCustomPaperSizeAndPageMargin_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ChkWinRptCustomPaperSizeAndPageMargin.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    ''' <summary>
    ''' The height, width and four margin boxes pass each character through KeyValidate after KeyF,
    ''' like the rack column. Their text is later turned into numbers with Val when saving.
    ''' </summary>
    Private Sub TxtWinRptHeight_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtWinRptHeight.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtWinRptHeight_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtWinRptHeight.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub TxtWinRptHeight_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptHeight.GotFocus
        On Error Resume Next
        TxtWinRptHeight.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptHeight_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptHeight.LostFocus
        On Error Resume Next
        TxtWinRptHeight.BackColor = Color.White
    End Sub

    Private Sub TxtWinRptWidth_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtWinRptWidth.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtWinRptWidth_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtWinRptWidth.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub TxtWinRptWidth_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptWidth.GotFocus
        On Error Resume Next
        TxtWinRptWidth.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptWidth_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptWidth.LostFocus
        On Error Resume Next
        TxtWinRptWidth.BackColor = Color.White
    End Sub

    Private Sub TxtWinRptTop_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtWinRptTop.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtWinRptTop_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtWinRptTop.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub TxtWinRptBottom_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtWinRptBottom.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtWinRptBottom_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtWinRptBottom.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub TxtWinRptLeft_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtWinRptLeft.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtWinRptLeft_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtWinRptLeft.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub

    Private Sub TxtWinRptRight_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtWinRptRight.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtWinRptRight_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtWinRptRight.KeyDown
        On Error Resume Next
        Call Keyb(e)
    End Sub


    ''' <summary>
    ''' The margin boxes turn lime while focused and white on leaving, the same scheme as the other
    ''' entry boxes.
    ''' </summary>
    Private Sub TxtWinRptTop_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptTop.GotFocus
        On Error Resume Next
        TxtWinRptTop.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptTop_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptTop.LostFocus
        On Error Resume Next
        TxtWinRptTop.BackColor = Color.White
    End Sub

    Private Sub TxtWinRptBottom_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptBottom.GotFocus
        On Error Resume Next
        TxtWinRptBottom.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptBottom_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptBottom.LostFocus
        On Error Resume Next
        TxtWinRptBottom.BackColor = Color.White
    End Sub

    Private Sub TxtWinRptLeft_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptLeft.GotFocus
        On Error Resume Next
        TxtWinRptLeft.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Restores white for the left margin box when focus leaves it.
    ''' </summary>
    Private Sub TxtWinRptLeft_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtWinRptLeft.LostFocus
        On Error Resume Next
        TxtWinRptLeft.BackColor = Color.White
    End Sub

End Class
