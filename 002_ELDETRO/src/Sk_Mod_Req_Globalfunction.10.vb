' Helpers for form input and layout: database-backed lookup of typed text, date checking in masked
' boxes, keystroke filters, expansion of payment-mode abbreviations, a licence-validity check on a
' party, a table-existence test, and scaling a form to its screen. Resizing flows from
' JK_ResizeFormWithResolution into the recursive ResizeControls, which hands flex grids to
' ResizeGrid, and the result is remembered per window handle in _orgListResizeProfiles. Most
' routines use On Error Resume Next, so a failing statement is skipped and execution continues
' rather than raising.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms
Imports AxMSHierarchicalFlexGridLib

Partial Module Sk_Mod_Req_Globalfunction

	''' <summary>
	''' Looks up the typed text in P_Tbl against the numeric value of P_Intfield, against
	''' P_Strfield, and against P_OField when given. On a hit, P_Tbox receives the P_Strfield value
	''' (column 0) and P_Nbox the P_Intfield value (column 1), and the result is True. Blank input
	''' returns True without querying. Field and table names are joined into the SQL exactly as
	''' passed.
	''' </summary>
	Function SK_StrvalidateProd_1(ByRef P_Tbox As System.Windows.Forms.TextBox, ByRef P_Nbox As System.Windows.Forms.TextBox, ByVal P_Intfield As Object, ByVal P_Strfield As Object, ByVal P_Tbl As Object, ByVal ConS As ADODB.Connection, Optional ByVal P_OField As String = "") As Boolean
		On Error Resume Next
		Dim Sk_Rs As ADODB.Recordset
		Dim Sk_Strval As String
		Dim Sk_Matchrec As Short
		If LTrim(RTrim(P_Tbox.Text)) <> "" Then
			Sk_Rs = New ADODB.Recordset
			' False is set only on the non-blank path, so a query that finds nothing leaves the
			' result False.
			SK_StrvalidateProd_1 = False
			' Doubling apostrophes keeps typed text inside the SQL literal, e.g. O'Neil becomes
			' O''Neil.
			Sk_Strval = Replace(P_Tbox.Text, "'", "''")
			If LTrim(RTrim(P_OField)) <> "" Then
				Sk_Rs.Open("Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where val(" & P_Intfield & ") = '" & Sk_Strval & "' Or " & P_Strfield & " = '" & Sk_Strval & "' or " & P_OField & " = '" & Sk_Strval & "'", ConS, ADODB.CursorTypeEnum.adOpenDynamic)
			Else
				Sk_Rs.Open("Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where val(" & P_Intfield & ") = '" & Sk_Strval & "' Or " & P_Strfield & " = '" & Sk_Strval & "'", ConS, ADODB.CursorTypeEnum.adOpenDynamic)
			End If
			Sk_Matchrec = Sk_Rs.RecordCount()
			If Sk_Matchrec > 0 Then
				' Replaces what was typed with the stored value, so typing a code shows the
				' matching name here and the code in P_Nbox.
				P_Tbox.Text = Sk_Rs.Fields(0).Value
				P_Nbox.Text = Sk_Rs.Fields(1).Value
				SK_StrvalidateProd_1 = True
			End If
			Sk_Rs.Close()
		Else
			SK_StrvalidateProd_1 = True
		End If
	End Function
	
	
	''' <summary>
	''' Checks a dd/mm/yy or dd/mm/yyyy entry by length (8 or 10), range-checks day 1..31, month
	''' 1..12 and a positive year, then rebuilds it with DateSerial and writes it back as
	''' dd/MM/yyyy. Any failing check returns False.
	''' </summary>
	Function Sk_MaskValidateMMYY(ByRef P_Nbox As System.Windows.Forms.MaskedTextBox) As Boolean
		On Error Resume Next
		Dim Sk_str As Object
		Dim Sk_len As Object
		Dim Sk_day As Object
		Dim Sk_mont As Object
		Dim Sk_Year As Object
        ' This literal is the empty mask, meaning nothing was typed; that counts as valid.
        If P_Nbox.Text <> "  /  /    " Then
            Dim Sk_Org As Object
            Sk_Org = P_Nbox.Text
            Sk_str = LTrim(RTrim(Sk_Org))
            Sk_len = Len(Trim(Sk_str))

            If Val(Sk_len) = 8 Or Val(Sk_len) = 10 Then
                Sk_MaskValidateMMYY = True
                Sk_day = Left(Sk_str, 2)
                Sk_mont = Mid(Sk_str, 4, 2)

                ' Length picks the year width: "05/03/24" yields year "24", "05/03/2024" yields
                ' "2024".
                If Sk_len = 8 Then
                    Sk_Year = Right(Sk_str, 2)
                Else
                    Sk_Year = Right(Sk_str, 4)
                End If

                ' The day is checked only against 31, not the month's length; DateSerial then
                ' carries the excess, so 31/04/2024 is written back as 01/05/2024.
                If Sk_day <= 0 Or Sk_day > 31 Then
                    Sk_MaskValidateMMYY = False
                    P_Nbox.Text = Sk_Org
                    Exit Function
                End If

                If Sk_mont <= 0 Or Sk_mont > 12 Then
                    Sk_MaskValidateMMYY = False
                    P_Nbox.Text = Sk_Org
                    Exit Function
                End If

                If Val(Sk_Year) <= 0 Then
                    Sk_MaskValidateMMYY = False
                    P_Nbox.Text = Sk_Org
                    Exit Function
                End If

                Sk_str = DateSerial(Sk_Year, Sk_mont, Sk_day)
                P_Nbox.Text = Format(Sk_str, "dd/MM/yyyy")
            Else
                Sk_MaskValidateMMYY = False
                P_Nbox.Text = Sk_Org
                Exit Function
            End If
        Else
            Sk_MaskValidateMMYY = True
        End If
	End Function
	
	''' <summary>
	''' Zeroes the key code when it is an apostrophe, so a caller that assigns the result back to
	''' its key value drops the keystroke; the ByRef argument is changed as well.
	''' </summary>
	Function KeyValidateSpecialChar(ByRef Intkeyvalue As Short) As Short
		On Error Resume Next
        Dim Sk_Sp_Char As String = String.Empty
        Sk_Sp_Char = "'"
        If InStr(Sk_Sp_Char, Chr(Intkeyvalue)) > 0 Then
			Intkeyvalue = 0
		End If
		KeyValidateSpecialChar = Intkeyvalue
	End Function
	
    ''' <summary>
    ''' Stretches the form and every nested control to the working area of the screen showing it,
    ''' scaling fonts too unless P_NoFont is non-zero.
    ''' </summary>
    Function JK_ResizeFormWithResolution(ByRef P_Frm As Sk_FrmOrglist, Optional ByRef P_NoFont As Integer = 0) As Object
        On Error Resume Next
        Dim workingArea As Rectangle = Screen.FromControl(P_Frm).WorkingArea
        Dim ActiveScreenHeight As Double = workingArea.Height
        Dim ActiveScreenWidth As Double = workingArea.Width

        Dim frmHandle As IntPtr = P_Frm.Handle
        Dim cached As OrgListResizeProfile
        ' A call with the same screen size, font flag and form size as the last resize of this
        ' window returns at once; because the stored form size is the post-resize size, a repeated
        ' call does not grow the form again.
        If frmHandle <> IntPtr.Zero AndAlso _orgListResizeProfiles.TryGetValue(frmHandle, cached) Then
            If cached.ScreenWidth = CInt(Math.Round(ActiveScreenWidth)) AndAlso
               cached.ScreenHeight = CInt(Math.Round(ActiveScreenHeight)) AndAlso
               cached.NoFont = P_NoFont AndAlso
               cached.FormWidth = P_Frm.Width AndAlso
               cached.FormHeight = P_Frm.Height Then
                Return Nothing
            End If
        End If

        ' Ratios of screen to form, e.g. a 960x520 form on a 1920x1040 working area gives 2 and 2,
        ' and a font factor of their average, 2. A zero form dimension yields ratio 0, which
        ' ResizeControls treats as "leave that axis alone".
        Dim HINCPER As Double = IIf(P_Frm.Height > 0, ActiveScreenHeight / P_Frm.Height, 0)
        Dim WINCPER As Double = IIf(P_Frm.Width > 0, ActiveScreenWidth / P_Frm.Width, 0)
        Dim SFFONT As Double = (HINCPER + WINCPER) / 2

        ' Layout is suspended so anchoring and docking do not reflow controls while they are being
        ' scaled one by one.
        P_Frm.SuspendLayout()

        P_Frm.Location = workingArea.Location
        P_Frm.Height = P_Frm.Height * HINCPER
        P_Frm.Width = P_Frm.Width * WINCPER

        ResizeControls(P_Frm.Controls, HINCPER, WINCPER, SFFONT, P_NoFont)

        P_Frm.ResumeLayout(False)

        ' The profile is saved after scaling so it records the new form size.
        If frmHandle <> IntPtr.Zero Then
            Dim profile As OrgListResizeProfile
            profile.ScreenWidth = CInt(Math.Round(ActiveScreenWidth))
            profile.ScreenHeight = CInt(Math.Round(ActiveScreenHeight))
            profile.NoFont = P_NoFont
            profile.FormWidth = P_Frm.Width
            profile.FormHeight = P_Frm.Height
            _orgListResizeProfiles(frmHandle) = profile
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Scales each control's top and height by the height ratio and left and width by the width
    ''' ratio, then recurses into child controls; since child coordinates are relative to their
    ''' parent, applying the same ratios keeps proportions.
    ''' </summary>
    Private Sub ResizeControls(ByVal Controls As Control.ControlCollection, ByVal P_HINCPER As Double, ByVal P_WINCPER As Double, ByVal SFFONT As Double, ByVal P_NoFont As Integer)
        On Error Resume Next

        If Controls Is Nothing Then Exit Sub

        Dim owner As Control = Controls.Owner
        If Not owner Is Nothing Then owner.SuspendLayout()

        Dim enu As System.Collections.IEnumerator = Controls.GetEnumerator()
        Do While enu.MoveNext
            Dim ctl As Control = CType(enu.Current, Control)

            ' A ratio of zero or less skips that axis.
            If P_HINCPER > 0 Then
                With ctl
                    .Height = .Height * P_HINCPER
                    .Top = .Top * P_HINCPER
                End With
            End If

            If P_WINCPER > 0 Then
                With ctl
                    .Width = .Width * P_WINCPER
                    .Left = .Left * P_WINCPER
                    ' Fonts are only scaled inside the width branch, so a zero width ratio also
                    ' leaves fonts unchanged; ActiveX-hosted controls keep their fonts.
                    If P_NoFont = 0 AndAlso Not ctl.Font Is Nothing Then
                        If Not GetType(AxHost).IsAssignableFrom(ctl.GetType()) AndAlso ctl.Font IsNot Nothing Then
                            Dim newFontSize As Single = CType(ctl.Font.Size * SFFONT, Single)
                            If newFontSize > 0 Then
                                ctl.Font = New Font(ctl.Font.FontFamily, newFontSize, ctl.Font.Style)
                            End If
                        End If
                    End If
                End With
            End If

            ' Flex grids also get their column widths and row heights scaled, since those do not
            ' follow the control's own size.
            If TypeOf ctl Is AxMSHFlexGrid Then
                ResizeGrid(CType(ctl, AxMSHierarchicalFlexGridLib.AxMSHFlexGrid), P_HINCPER, P_WINCPER)
            End If

            If ctl.HasChildren Then ResizeControls(ctl.Controls, P_HINCPER, P_WINCPER, SFFONT, P_NoFont)
        Loop

        ' The enumerator is disposed when it supports it, and the owner's layout resumes without
        ' forcing an immediate layout pass.
        If TypeOf enu Is IDisposable Then CType(enu, IDisposable).Dispose()
        If owner IsNot Nothing Then owner.ResumeLayout(False)
    End Sub


    ''' <summary>
    ''' Multiplies every column width by the width ratio and every row height by the height ratio;
    ''' zero-sized columns and rows stay zero, so hidden ones remain hidden.
    ''' </summary>
    Private Sub ResizeGrid(ByRef jkmsh As AxMSHFlexGrid, ByVal P_HINCPER As Double, ByVal P_WINCPER As Double)
        On Error Resume Next
        Dim J As Integer
        Dim jwidth As Double
        For J = 0 To jkmsh.Cols - 1
            jwidth = jkmsh.get_ColWidth(J)
            If jwidth > 0 Then
                jkmsh.set_ColWidth(J, jwidth * P_WINCPER)
            End If
        Next

        For J = 0 To jkmsh.Rows - 1
            Dim jheight As Double
            jheight = jkmsh.get_RowHeight(J)
            If jheight > 0 Then
                jkmsh.set_RowHeight(J, jheight * P_HINCPER)
            End If
        Next J
    End Sub

	
	''' <summary>
	''' Expands a typed payment-mode abbreviation to its full word and returns True; blank input is
	''' also True, and unrecognised text returns False with the box unchanged.
	''' </summary>
	Public Function Sk_MOPValidate(ByRef P_Nbox As System.Windows.Forms.TextBox) As Boolean
		On Error Resume Next
        Dim Sk_Mop As String = String.Empty
		Sk_MOPValidate = False
		If LTrim(RTrim(P_Nbox.Text)) <> "" Then
			Sk_Mop = LTrim(RTrim(P_Nbox.Text))
			' Every test compares the original trimmed text, not the rewritten box, and the lists
			' do not overlap, so at most one branch fires: "C" and "CA" give CASH, "CH" gives
			' CHEQUE, and "CAR" gives CARD.
			If Sk_Mop = "CASH/" Or Sk_Mop = "CASH/C" Or Sk_Mop = "CASH/CH" Or Sk_Mop = "CASH/CHE" Or Sk_Mop = "CASH/CHEQ" Or Sk_Mop = "CASH/CHEQU" Or Sk_Mop = "CASH/CHEQUE" Then
				P_Nbox.Text = "CASH/CHEQUE"
				Sk_MOPValidate = True
			End If
			If Sk_Mop = "C" Or Sk_Mop = "CA" Or Sk_Mop = "CAS" Or Sk_Mop = "CASH" Then
				P_Nbox.Text = "CASH"
				Sk_MOPValidate = True
			End If
			If Sk_Mop = "H" Or Sk_Mop = "CH" Or Sk_Mop = "CHE" Or Sk_Mop = "CHEQ" Or Sk_Mop = "CHEQU" Or Sk_Mop = "CHEQUE" Then
				P_Nbox.Text = "CHEQUE"
				Sk_MOPValidate = True
			End If
			If Sk_Mop = "D" Or Sk_Mop = "DD" Or Sk_Mop = "DR" Or Sk_Mop = "DRA" Or Sk_Mop = "DRAF" Or Sk_Mop = "DRAFT" Then
				P_Nbox.Text = "DRAFT"
				Sk_MOPValidate = True
			End If
            If Sk_Mop = "E" Or Sk_Mop = "EC" Or Sk_Mop = "ECS" Then
                P_Nbox.Text = "ECS"
                Sk_MOPValidate = True
            End If
            If Sk_Mop = "CARD" Or Sk_Mop = "CAR" Then
                P_Nbox.Text = "CARD"
                Sk_MOPValidate = True
            End If
            If Sk_Mop = "WALLET" Or Sk_Mop = "WALLE" Or Sk_Mop = "WALL" Or Sk_Mop = "WAL" Or Sk_Mop = "WA" Or Sk_Mop = "W" Then
                P_Nbox.Text = "WALLET"
                Sk_MOPValidate = True
            End If
            If Sk_Mop = "UPI" Or Sk_Mop = "UP" Or Sk_Mop = "U" Then
                P_Nbox.Text = "UPI"
                Sk_MOPValidate = True
            End If
        Else
			Sk_MOPValidate = True
		End If
    End Function
	
	''' <summary>
	''' Returns an empty string for any arguments.
	''' </summary>
	Function asSmallPendingPacking(ByRef pcode As Integer, ByRef invDate As Date) As String
        On Error Resume Next
        Return ""
    End Function

    Function asSmallPendingOrders(ByRef pcode As Integer, ByRef invDate As Date) As String
        Return ""
        On Error Resume Next
    End Function

	''' <summary>
	''' Allows only digits, the decimal point, backspace and Enter; any other key code is turned
	''' into 0, both in the return value and in the ByRef argument.
	''' </summary>
	Function KeyValidate(ByRef Intkeyvalue As Short) As Short
		On Error Resume Next
        Dim Sk_VbActual As String = String.Empty
		Sk_VbActual = "0123456789." & vbBack & vbCr
		If InStr(Sk_VbActual, Chr(Intkeyvalue)) = 0 Then
			Intkeyvalue = 0
		End If
		KeyValidate = Intkeyvalue
	End Function
	
	''' <summary>
	''' Returns 0 when licence checking is off (the dlnochecking parameter is 0, null or absent).
	''' Otherwise it returns the setting value (1 or 2) when either of the party's two validity
	''' dates is earlier than invDate, and 0 when neither is. An error, or any other setting value,
	''' also gives 0.
	''' </summary>
	Public Function asValidateDLNo(ByRef PartyCode As Integer, ByRef invDate As String) As Short
		On Error GoTo L0
		Dim SSql As String = String.Empty
		Dim rs As ADODB.Recordset
		Dim drs() As DataRow
		Dim dlationSetting As Short
		
		drs = KbModCommonForAll.GetParameter2DataTable("fieldname1='dlnochecking'", False)
		dlationSetting = 0
		If drs.Length > 0 Then
			If Not IsDBNull(drs(0).Item("fieldvalue1")) Then
				dlationSetting = drs(0).Item("fieldvalue1")
			Else
				dlationSetting = 0
			End If
		End If
		
		If dlationSetting = 0 Then
			Return 0
		End If
		
		Dim dlExpired As Boolean
		dlExpired = False
		rs = New ADODB.Recordset
		SSql = ""
        ' When the cached PartyTableAll holds rows, the party is read from it instead of querying
        ' the database. A null date counts as not expired, so a party with both dates null always
        ' passes.
        If PartyTableAll.Rows.Count = 0 Then

            SSql = "select Validupto1,Validupto2 from party where pcode=" & PartyCode.ToString
            rs.Open(SSql, G_Con, ADODB.CursorTypeEnum.adOpenForwardOnly)
            If rs.RecordCount > 0 Then

                If Not IsDBNull(rs.Fields("validupto1").Value) Then
                    If rs.Fields("validupto1").Value < CDate(invDate) Then dlExpired = True
                End If

                If Not IsDBNull(rs.Fields("Validupto2").Value) Then
                    If rs.Fields("Validupto2").Value < CDate(invDate) Then dlExpired = True
                End If
            End If
            rs.Close()
        Else
            Dim DTNEW As New DataTable
            DTNEW = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & PartyCode.ToString, "")
            If DTNEW.Rows.Count > 0 Then

                If Not IsDBNull(DTNEW.Rows(0).Item("validupto1")) Then
                    If DTNEW.Rows(0).Item("validupto1") < CDate(invDate) Then dlExpired = True
                End If

                If Not IsDBNull(DTNEW.Rows(0).Item("Validupto2")) Then
                    If DTNEW.Rows(0).Item("Validupto2") < CDate(invDate) Then dlExpired = True
                End If
            End If

        End If
		
		If dlationSetting = 0 Then
            asValidateDLNo = 0 'OKEN
		ElseIf dlationSetting = 1 Then
			If dlExpired = False Then
                asValidateDLNo = 0 'OKEN
            Else
                asValidateDLNo = 1
            End If
		ElseIf dlationSetting = 2 Then
			' E.g. setting 2 with validupto2 one day before the invoice date returns 2.
			If dlExpired = False Then
                asValidateDLNo = 0 'OKEN
            Else
                asValidateDLNo = 2
            End If
		End If
		
		Exit Function
L0: 
		asValidateDLNo = 0
		Exit Function 'OKEN
	End Function
	
	''' <summary>
	''' Lists the tables through an ADOX catalog on G_Con and compares names case-insensitively; it
	''' returns False when no name matches or the catalog cannot be read.
	''' </summary>
	Function as_CheckTableExisting(ByVal tblName As String) As Boolean
		On Error Resume Next
		Dim catlog As New ADOX.Catalog
		as_CheckTableExisting = False
		catlog.ActiveConnection = G_Con
		
		Dim tbls As ADOX.Table
		For	Each tbls In catlog.Tables
			If UCase(tblName) = UCase(tbls.Name) Then
				as_CheckTableExisting = True
				Exit For
			End If
		Next 
		
		catlog = Nothing
	End Function
	
End Module
