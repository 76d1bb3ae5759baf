' Drives a form's lookup fields: a supplier picker backed by the party table, eight tax-name combo
' boxes backed by taxplan, and a product-group picker backed by the group table. Each field
' accepts typed text, checks it against its table, and opens a selection list when the text is
' blank or unknown. Enter on an accepted value moves focus along a fixed chain: Combo5, Combo7,
' Combo11, Combo14, Combo19, Combo16, Combo20, Combo21, then Text38. Every handler uses On Error
' Resume Next, so a failing statement is skipped and the handler carries on with the next
' statement.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Friend Class Form4
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens a multi-column picker of active parties for txtCompany, then re-validates the picked
    ''' code so TextBox1 gets the matching party key.
    ''' </summary>
    Private Sub dmLoadCompanyListForProduct()
	    On Error Resume Next

	    Dim mProcName, mSqlStr, mHeading, mWidth, mAlign, mHidden, mCnt As String
	    mSqlStr = String.Empty
	    mHeading = String.Empty
	    mWidth = String.Empty
	    mAlign = String.Empty
	    mHidden = String.Empty

	    ' Headings, widths and alignments are comma-separated and must each hold 19 entries, in
	    ' the same order as the 19 columns the query selects. A heading containing a comma would
	    ' shift every later column.
	    mHeading = "P.CODE,PARTY NAME,CITY,DL NO,ADDRESS1,ADDRESS2,DISTRICT,STATE,PINCODE,LST NO,CST NO,REF BY,PHONE1,PHONE2,PHONE3,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
	    mWidth = "1000,3500,1500,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,2000,3000"
        mAlign = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"


        ' Lists only parties with accounttype = 2 and status 'Continue', sorted by name. The
        ' district name comes through an outer join on Party.Partydistrict, and the group name
        ' through a left join on accounttype, so a party with no matching group still appears.
        mSqlStr = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.city As City,Party.dlno As dlno,Party.Address1 As Ad1 , Party.Address2 As Ad2 ,District.Districtname As Dist,Party.state As State ,Party.Pincode As Pin,Party.bstno as Bstno,Party.cstno As Cstno,Party.prefby As prefby, Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson " & "From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno " & " where accounttype = 2 and status ='Continue' Order By Party.Pname"

	    ' The picker is given txtCompany and Text31 as targets, and the same query string a second
	    ' time.
	    Call Sk_MultiColSelectionWindow(txtCompany, mSqlStr, G_Con, Text31, mHeading, mWidth, mAlign, 1, 0, Nothing, "COMPANY SELECTION WINDOW", 0, 1, mSqlStr, 0, Nothing, "^w,%c", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")


        ' Same validation the Validating handler uses: pcode and pname looked up in party, with
        ' the result written to TextBox1.
        Call SK_Strvalidate(txtCompany, TextBox1, "pcode", "pname", "party", G_Con, "")

        mSqlStr = vbNullString
	    mHeading = vbNullString
	    mWidth = vbNullString
	    mAlign = vbNullString
	    mHidden = vbNullString
	End Sub

	''' <summary>
	''' A Tag of 1 is a one-shot bypass: the tag is cleared and this single validation is skipped.
	''' The next validation runs normally.
	''' </summary>
	Private Sub txtCompany_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCompany.Validating
	    On Error Resume Next

	    Dim mProcName, mCode As String
	    Dim mVal As Integer

	    mCode = String.Empty

	    If Not txtCompany.Tag Is Nothing Then
	        If Val(txtCompany.Tag) = 1 Then
	            txtCompany.Tag = ""
	            Exit Sub
	        End If
	    End If

	    ' Trimmed text decides the path. A blank value clears TextBox1 and is accepted without a
	    ' lookup.
	    mCode = txtCompany.Text.Trim()

	    If mCode = "" Then
	        TextBox1.Text = ""
	    Else
	        ' An unknown code sets Cancel, which keeps focus in txtCompany. The Text31 fill below
	        ' still runs afterwards.
	        If Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtCompany, TextBox1, "pcode", "pname", "party", G_Con, "") = False Then
	            MsgBox("Invalid Entry.")
	            eventArgs.Cancel = True
	        End If

	        ' Mytable3 is searched through its party1 index. Text31 is filled only when it is
	        ' still empty, so a name the user already entered is kept.
	        Mytable3.Index = "party1"

	        If Not Text31.Text.Trim.Length > 0 Then
	            ' Val turns the key in TextBox1 into a number. For example, "17" seeks key 17, and
	            ' non-numeric or empty text gives 0.
	            mVal = Val(TextBox1.Text)
	            Mytable3.Seek("=", mVal)
	            If Not Mytable3.NoMatch Then
	                ' A null pname is written as an empty string rather than assigned as DBNull.
	                If IsDBNull(Mytable3.Fields("pname").Value) Then
	                    Text31.Text = ""
	                Else
	                    Text31.Text = Mytable3.Fields("pname").Value
	                End If
	            End If
	        End If
	    End If

        eventArgs.Cancel = eventArgs.Cancel
	    mCode = vbNullString


	End Sub

	''' <summary>
	''' Enter on this combo checks or lists taxplan rows with applicablefor = 2 and orderby = 1.
	''' After a choice, dmAutoFillTaxFromPurchaseTax runs and focus goes on to Combo7.
	''' </summary>
	Private Sub Combo5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo5.KeyPress

		On Error Resume Next
		On Error Resume Next
		Dim mSqlStr As String
		Dim rsTemp As New ADODB.Recordset
		Dim Sqltext As Object

        mSqlStr = String.Empty

		rsTemp = New ADODB.Recordset


		' Single quotes in the typed text are doubled, so a name containing an apostrophe stays
		' inside the SQL literal.
		Sqltext = "select taxname from taxplan where applicablefor=2 and taxname = '" & Combo5.Text.Replace("'", "''") & "' and orderby = 1"

		' A static cursor is used because it gives a real RecordCount, which the branch below
		' relies on.
		rsTemp.Open(Sqltext, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
		' KeyPress fires before the pressed key is added to Text, so this exact-match test checks
		' the text as it was before the current keystroke.
		If rsTemp.RecordCount > 0 Then
			If Asc(eventArgs.KeyChar) = 13 Then

				' Inside the matched branch the text already exists in taxplan, so this check
				' fails only if SK_SNamevalidate applies different rules than the query above.
				If Combo5.Text.Trim() = "" Or SK_SNamevalidate(Combo5, "taxname", "taxplan", G_Con) = False Then
                    mSqlStr = "select taxname from taxplan where applicablefor=2 and orderby = 1"
                    Call Sk_Selectionwindow(Combo5, mSqlStr, "Purchase Tax", G_Con, Combo7, 0)
                    Call dmAutoFillTaxFromPurchaseTax()

                    mSqlStr = vbNullString
				Else
                    Call dmAutoFillTaxFromPurchaseTax()
                    Combo7.Focus()

				End If
			End If
		Else
			' No matching row: empty text behaves like the matched branch on Enter. Non-empty text
			' gives the message on any key, not only on Enter.
			If Combo5.Text = "" Then
				If Asc(eventArgs.KeyChar) = 13 Then

					If Combo5.Text.Trim() = "" Or SK_SNamevalidate(Combo5, "taxname", "taxplan", G_Con) = False Then
                        mSqlStr = "select taxname from taxplan where applicablefor=2 and orderby = 1"
                        Call Sk_Selectionwindow(Combo5, mSqlStr, "Purchase Tax", G_Con, Combo7, 0)
                        Call dmAutoFillTaxFromPurchaseTax()

                        mSqlStr = vbNullString
					Else
                        Call dmAutoFillTaxFromPurchaseTax()
                        Combo7.Focus()

					End If
				End If
			Else
				MsgBox("Invalid Entry")
				Combo5.Focus()
			End If
		End If
		' The recordset is closed on every path through the handler.
		If Not rsTemp Is Nothing Then
			rsTemp.Close()
		End If


	End Sub

	''' <summary>
	''' Double-click opens the list only when the current text is blank or fails validation. A valid
	''' name is left as it is and nothing is auto-filled.
	''' </summary>
	Private Sub Combo5_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo5.DoubleClick
		On Error Resume Next

        If Combo5.Text.Trim() = "" Or SK_SNamevalidate(Combo5, "taxname", "taxplan", G_Con) = False Then
            Dim mSqlStr As String
            mSqlStr = String.Empty
            mSqlStr = "select taxname from taxplan where applicablefor=2 and orderby = 1"
            Call Sk_Selectionwindow(Combo5, mSqlStr, "Purchase Tax", G_Con, Combo7, 0)
            Call dmAutoFillTaxFromPurchaseTax()

            mSqlStr = vbNullString
        End If
	End Sub
	
	''' <summary>
	''' Enter on this combo works like Combo5 but with no exact-match query and no auto-fill. A
	''' blank or unknown value opens the applicablefor = 2 list, and otherwise focus moves to
	''' Combo16.
	''' </summary>
	Private Sub Combo19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo19.KeyPress

        On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			If Combo19.Text.Trim() = "" Or SK_SNamevalidate(Combo19, "taxname", "taxplan", G_Con) = False Then
                Dim mSqlStr As String
                mSqlStr = String.Empty
                mSqlStr = "select taxname from taxplan where applicablefor=2 and orderby = 1"
                Call Sk_Selectionwindow(Combo19, mSqlStr, "Purchase Tax(I)", G_Con, Combo16, 0)
                mSqlStr = vbNullString
			Else
                Combo16.Focus()

			End If
		End If

	End Sub

	''' <summary>
	''' Same list as the Enter path, opened only for blank or unknown text.
	''' </summary>
	Private Sub Combo19_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo19.DoubleClick
        On Error Resume Next


        If Combo19.Text.Trim() = "" Or SK_SNamevalidate(Combo19, "taxname", "taxplan", G_Con) = False Then
            Dim mSqlStr As String
            mSqlStr = String.Empty
            mSqlStr = "select taxname from taxplan where applicablefor=2 and orderby = 1"
            Call Sk_Selectionwindow(Combo19, mSqlStr, "Purchase Tax(I)", G_Con, Combo16, 0)
            mSqlStr = vbNullString
        End If
	End Sub

	''' <summary>
	''' An existing valid company code suppresses the picker. Blank or unknown text opens the full
	''' company list.
	''' </summary>
	Private Sub txtCompany_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCompany.DoubleClick
	    On Error Resume Next

	    If txtCompany.Text.Trim() = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtCompany, TextBox1, "pcode", "pname", "party", G_Con, "") = False Then
	        dmLoadCompanyListForProduct()
	    End If
	End Sub

	''' <summary>
	''' Works like the Combo5 handler but uses taxplan rows with applicablefor = 1, sends focus on
	''' to Combo11, and does no auto-fill.
	''' </summary>
	Private Sub Combo7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo7.KeyPress
        On Error Resume Next

		Dim rsTemp As New ADODB.Recordset
		Dim Sqltext As Object
		Dim mSqlStr As String

        mSqlStr = String.Empty


		rsTemp = New ADODB.Recordset


		' Quotes are doubled before concatenation, as in the Combo5 lookup.
		Sqltext = "select taxname from taxplan where applicablefor=1 and taxname = '" & Combo7.Text.Replace("'", "''") & "' and orderby = 1"

		rsTemp.Open(Sqltext, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
		If rsTemp.RecordCount > 0 Then
			If Asc(eventArgs.KeyChar) = 13 Then

				If Combo7.Text.Trim() = "" Or SK_SNamevalidate(Combo7, "taxname", "taxplan", G_Con) = False Then

                    mSqlStr = "select taxname from taxplan where applicablefor=1 and orderby = 1"
                    Call Sk_Selectionwindow(Combo7, mSqlStr, "Sale Tax", G_Con, Combo11, 0)

                    mSqlStr = vbNullString
				Else
                    Combo11.Focus()

				End If
			End If
		Else
			' Only an empty box can reach the list from the no-match branch. Any other unmatched
			' text gives "Invalid Entry" on each key pressed.
			If Combo7.Text = "" Then
				If Asc(eventArgs.KeyChar) = 13 Then

					If Combo7.Text.Trim() = "" Or SK_SNamevalidate(Combo7, "taxname", "taxplan", G_Con) = False Then
                        mSqlStr = "select taxname from taxplan where applicablefor=1 and orderby = 1"
                        Call Sk_Selectionwindow(Combo7, mSqlStr, "Sale Tax", G_Con, Combo11, 0)
                        mSqlStr = vbNullString
					Else
                        Combo11.Focus()

					End If
				End If
			Else
				MsgBox("Invalid Entry")
				Combo7.Focus()
			End If
		End If
		If Not rsTemp Is Nothing Then
			rsTemp.Close()
		End If

	End Sub

	''' <summary>
	''' Opens the applicablefor = 1 list when the text is blank or unknown. Combo11 is the control
	''' passed along with it.
	''' </summary>
	Private Sub Combo7_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo7.DoubleClick
        On Error Resume Next


		If Combo7.Text.Trim() = "" Or SK_SNamevalidate(Combo7, "taxname", "taxplan", G_Con) = False Then
			Dim mSqlStr As String
			mSqlStr = String.Empty
			mSqlStr = "select taxname from taxplan where applicablefor=1 and orderby = 1"
			Call Sk_Selectionwindow(Combo7, mSqlStr, "Sale Tax", G_Con, Combo11, 0)

			mSqlStr = vbNullString
		End If

	End Sub

	''' <summary>
	''' Enter with blank or unknown text opens the applicablefor = 1 list. A valid name moves focus
	''' to Combo20.
	''' </summary>
	Private Sub Combo16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo16.KeyPress
        On Error Resume Next

		If Asc(eventArgs.KeyChar) = 13 Then

			If Combo16.Text.Trim() = "" Or SK_SNamevalidate(Combo16, "taxname", "taxplan", G_Con) = False Then
                Dim mSqlStr As String
                mSqlStr = String.Empty
                mSqlStr = "select taxname from taxplan where applicablefor=1 and orderby = 1"
                Call Sk_Selectionwindow(Combo16, mSqlStr, "Sale Tax(I)", G_Con, Combo20, 0)

                mSqlStr = vbNullString
			Else
                Combo20.Focus()

			End If
		End If

	End Sub

	''' <summary>
	''' Double-click counterpart of the Combo16 Enter path, using the same query and target.
	''' </summary>
	Private Sub Combo16_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo16.DoubleClick
        On Error Resume Next


		If Combo16.Text.Trim() = "" Or SK_SNamevalidate(Combo16, "taxname", "taxplan", G_Con) = False Then

            Dim mSqlStr As String = String.Empty
            mSqlStr = "select taxname from taxplan where applicablefor=1 and orderby = 1"
            Call Sk_Selectionwindow(Combo16, mSqlStr, "Sale Tax(I)", G_Con, Combo20, 0)
            mSqlStr = vbNullString
		End If
	End Sub

	''' <summary>
	''' Unlike Combo5 and Combo7, a blank value here is allowed: Enter just moves on to Combo14
	''' without opening the list.
	''' </summary>
	Private Sub combo11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo11.KeyPress
        On Error Resume Next

		If Asc(eventArgs.KeyChar) = 13 Then

			If Combo11.Text.Trim() = "" Then
                Combo14.Focus()
			Else
                Dim mSqlStr As String = String.Empty
                ' Non-blank text that fails validation opens the applicablefor = 1 list. Valid
                ' text moves focus to Combo14.
                If SK_SNamevalidate(Combo11, "taxname", "taxplan", G_Con) = False Then
                    mSqlStr = "select taxname from taxplan where applicablefor=1 and orderby = 1"
                    Call Sk_Selectionwindow(Combo11, mSqlStr, "Tout Tax", G_Con, Combo14, 0)
                Else
                    Combo14.Focus()
                    mSqlStr = vbNullString
                End If
			End If
		End If

	End Sub

	''' <summary>
	''' Double-click still opens the list for blank text, even though Enter skips past a blank
	''' value.
	''' </summary>
	Private Sub combo11_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo11.DoubleClick
        On Error Resume Next

        If Combo11.Text.Trim() = "" Or SK_SNamevalidate(Combo11, "taxname", "taxplan", G_Con) = False Then
            Dim mSqlStr As String = String.Empty
            mSqlStr = "select taxname from taxplan where applicablefor=1 and orderby = 1"
            Call Sk_Selectionwindow(Combo11, mSqlStr, "Tout Tax", G_Con, Combo14, 0)

            mSqlStr = vbNullString
        End If

    End Sub

    ''' <summary>
    ''' Blank Enter skips to Combo21. Unknown text opens the applicablefor = 1 list, and valid text
    ''' moves focus on.
    ''' </summary>
    Private Sub Combo20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo20.KeyPress
        On Error Resume Next

		If Asc(eventArgs.KeyChar) = 13 Then

			If Combo20.Text.Trim() = "" Then
				Call Combo21.Focus()
			Else
                Dim mSqlStr As String = String.Empty
                If SK_SNamevalidate(Combo20, "taxname", "taxplan", G_Con) = False Then
                    mSqlStr = "select taxname from taxplan where applicablefor=1 and orderby = 1"
                    Call Sk_Selectionwindow(Combo20, mSqlStr, "Tout Tax(I)", G_Con, Combo21, 0)
                Else
                    Combo21.Focus()
                    mSqlStr = vbNullString
                End If
			End If
		End If

	End Sub

	''' <summary>
	''' Opens the applicablefor = 1 list for blank or unknown text, with Combo21 passed as the next
	''' control.
	''' </summary>
	Private Sub Combo20_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo20.DoubleClick
        On Error Resume Next


        If Combo20.Text.Trim() = "" Or SK_SNamevalidate(Combo20, "taxname", "taxplan", G_Con) = False Then
            Dim mSqlStr As String = String.Empty
            mSqlStr = "select taxname from taxplan where applicablefor=1 and orderby = 1"
            Call Sk_Selectionwindow(Combo20, mSqlStr, "Tout Tax(I)", G_Con, Combo21, 0)
            mSqlStr = vbNullString
        End If

    End Sub

    ''' <summary>
    ''' Blank is allowed and Enter skips to Combo19. Non-blank text is checked against taxplan and
    ''' listed from the applicablefor = 2 rows.
    ''' </summary>
    Private Sub Combo14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo14.KeyPress
        On Error Resume Next

		If Asc(eventArgs.KeyChar) = 13 Then

			If Combo14.Text.Trim() = "" Then
				Call Combo19.Focus()
			Else

                Dim mSqlStr As String = String.Empty
                If SK_SNamevalidate(Combo14, "taxname", "taxplan", G_Con) = False Then
                    mSqlStr = "select taxname from taxplan where applicablefor=2 and orderby = 1"
                    Call Sk_Selectionwindow(Combo14, mSqlStr, "Tin Tax", G_Con, Combo19, 0)
                Else
                    Combo19.Focus()
                    mSqlStr = vbNullString
                End If
			End If
		End If

	End Sub

	''' <summary>
	''' Double-click opens the applicablefor = 2 list for blank or unknown text, with Combo19 passed
	''' along.
	''' </summary>
	Private Sub Combo14_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo14.DoubleClick
        On Error Resume Next


		If Combo14.Text.Trim() = "" Or SK_SNamevalidate(Combo14, "taxname", "taxplan", G_Con) = False Then

            Dim mSqlStr As String = String.Empty
            mSqlStr = "select taxname from taxplan where applicablefor=2 and orderby = 1"
            Call Sk_Selectionwindow(Combo14, mSqlStr, "Tin Tax", G_Con, Combo19, 0)
            mSqlStr = vbNullString
		End If

	End Sub

	''' <summary>
	''' Last combo in the chain. A blank or valid value on Enter moves focus to Text38, and unknown
	''' text opens the applicablefor = 2 list.
	''' </summary>
	Private Sub Combo21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo21.KeyPress
        On Error Resume Next

		If Asc(eventArgs.KeyChar) = 13 Then
			If Combo21.Text.Trim() = "" Then
                Text38.Focus()
			Else
                Dim mSqlStr As String = String.Empty
                If SK_SNamevalidate(Combo21, "taxname", "taxplan", G_Con) = False Then
                    mSqlStr = "select taxname from taxplan where applicablefor=2 and orderby = 1"
                    Call Sk_Selectionwindow(Combo21, mSqlStr, "Tin Tax", G_Con, Text38, 0)
                Else

                    Text38.Focus()
                    mSqlStr = vbNullString
                End If
			End If
		End If


	End Sub

	Private Sub Combo21_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo21.DoubleClick
        On Error Resume Next


        If Combo21.Text.Trim() = "" Or SK_SNamevalidate(Combo21, "taxname", "taxplan", G_Con) = False Then
            Dim mSqlStr As String = String.Empty
            mSqlStr = "select taxname from taxplan where applicablefor=2 and orderby = 1"
            ' This path passes txtProdCategory, while the Enter path above passes Text38.
            Call Sk_Selectionwindow(Combo21, mSqlStr, "Tin Tax", G_Con, txtProdCategory, 0)
            mSqlStr = vbNullString
        End If
    End Sub

    ''' <summary>
    ''' Opens the product-group list when the group name is blank or unknown, then re-validates the
    ''' choice so txtgno receives the group's gno.
    ''' </summary>
    Private Sub txtGroupName_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGroupName.DoubleClick

        On Error Resume Next

	    If txtGroupName.Text.Trim() = "" Or Sk_Mod_Req_Globalfunction.SK_Strvalidate(txtGroupName, txtgno, "gno", "groupname", "[group]", G_Con, "") = False Then

            Dim mstrSql As String = String.Empty
            ' GROUP is a reserved SQL word, so the table name is bracketed.
            mstrSql = "Select p.groupname from [group] as p Order By p.groupname"

            Call Sk_Selectionwindow(txtGroupName, mstrSql, "PRODUCT GROUP", G_Con, txtUnit, 0)

            ' Runs after the list closes, so whatever name the list left in txtGroupName is turned
            ' into its gno in txtgno.
            Call SK_Strvalidate(txtGroupName, txtgno, "gno", "groupname", "[group]", G_Con, "")
            mstrSql = vbNullString
	    End If
    End Sub

End Class
