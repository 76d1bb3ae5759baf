' Shared helpers for forms that work through an ADODB connection supplied by the caller. They
' produce the next numeric serial for a table, record claimed serial numbers in a common table,
' resolve codes to names, check text box entries against lookup tables, keep combo box lists in
' step with a table column, flag names already used by another record and filter key presses. Each
' routine builds SQL from the caller's field and table names, opens a static recordset on the
' passed connection, reads or adds rows, then closes it. All routines run under On Error Resume
' Next, so a failed query or cast does not raise and the function returns whatever it had assigned
' before the failure.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module JK_ModUserRightGlobalfunction
	Public pmsuser As Object
	Public pmslic As PmsGuidSourceNet4.main
	Public pmsRmapp As PmsRmAppNet4.Main
	Public pmslol, pmsmarquee As Object
    Public licnoDef As String = String.Empty
    Public Alllicno As String = String.Empty
    Public jk_Rmacheck As String = String.Empty
    ''' <summary>
    ''' Win32 entry points for the machine name; the save routines below read the name through
    ''' WshNetwork.ComputerName instead.
    ''' </summary>
    Public Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByVal nSize As Long) As Long
    Public Declare Function GetComputerNameW Lib "kernel32" (ByVal lpBuffer As Integer, ByVal nSize As Long) As Long
    Public ShowOldStyleMenu As Boolean = True

	''' <summary>
	''' Returns one more than the highest numeric value of Fd in Tbl, for use as the next serial
	''' number; it never returns less than 1.
	''' </summary>
	Public Function RK_NewIntSNo(ByVal Fd As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection) As Object
		On Error Resume Next
		Dim Rs As New ADODB.Recordset
		Dim RSqty As Integer
		Dim strsql As String = String.Empty
		' Val inside the SQL makes the maximum numeric, so stored values "9" and "10" give 10
		' rather than "9".
		strsql = "Select max(val(" & Fd & ")) as sv From " & Tbl & " "
		Rs.Open(strsql, P_Cnn, 3)
		' On an empty table the maximum is Null, the Integer assignment fails and is skipped,
		' RSqty stays 0 and the function returns 1; a maximum of 41 returns 42.
		RSqty = Rs.Fields.Item(0).Value
		RSqty = RSqty + 1
		If RSqty > 0 Then
			RK_NewIntSNo = RSqty
		Else
			RSqty = 1
			RK_NewIntSNo = RSqty
		End If

		If Not Rs Is Nothing Then Rs.Close()
		Rs = Nothing
		RSqty = 0
		strsql = Nothing
	End Function

	''' <summary>
	''' Records that the number in P_Nbox has been taken for Tbl by adding a row keyed on Tbl plus
	''' the number, with the machine name in CL; it adds nothing when that key is already present or
	''' SK_IntSnoExist reports the number in use.
	''' </summary>
	Public Function RK_SavemultiIntSno(ByVal P_Nbox As System.Windows.Forms.TextBox, ByVal Fd1 As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection) As Boolean
		On Error Resume Next
		Dim RScount As Integer
        Dim UserSno As String = String.Empty
		Dim Snop As String = String.Empty
		Dim RsR As New ADODB.Recordset
		Dim strsql As String = String.Empty
		Dim n As New IWshRuntimeLibrary.WshNetwork
        ' The machine name is written with the row so the entry can be tied to the workstation
        ' that claimed it.
        UserSno = n.ComputerName
        ' The key joins table name and entered text, so Tbl "Item" and text "15" give Sno
        ' "Item15", keeping numbers from different tables apart.
        Snop = Tbl & P_Nbox.Text
		' Blank, zero and non-numeric entries skip the database entirely and go straight to a True
		' result.
		If Val(P_Nbox.Text) > "0" Then
			strsql = "Select *  from XXX Where Sno = '" & Replace(Snop, "'", "''") & "'"
            ' Cursor type 3 (static) with lock type 2 (pessimistic) gives an updatable recordset,
            ' which AddNew below needs.
            RsR.Open(strsql, P_Cnn, 3, 2)
			RScount = RsR.RecordCount
			If RScount = 0 Then
				If SK_IntSnoExist(P_Nbox.Text, Fd1, Tbl, P_Cnn) = False Then
					RsR.AddNew()
					RsR.Fields.Item("Sno").Value = Snop
					RsR.Fields.Item("No").Value = P_Nbox.Text
					RsR.Fields.Item("Name").Value = Tbl
					RsR.Fields.Item("CL").Value = UserSno
                    RsR.Update()
                    ' Every branch sets True, so the result cannot tell the caller whether a row
                    ' was actually written.
                    RK_SavemultiIntSno = True
                Else
                    RK_SavemultiIntSno = True
                End If
            Else
                RK_SavemultiIntSno = True
            End If
            If Not RsR Is Nothing Then RsR.Close()
        Else
            RK_SavemultiIntSno = True
        End If
        RScount = 0
        UserSno = Nothing
        Snop = Nothing
        strsql = Nothing
    End Function

    ''' <summary>
    ''' Text-key counterpart of RK_SavemultiIntSno: any non-blank entry is recorded under Tbl plus
    ''' the text, and RK_StrSnoExist decides whether the value is already used; every branch returns
    ''' True.
    ''' </summary>
    Public Function RK_SavemultiStrSno(ByVal P_Nbox As System.Windows.Forms.TextBox, ByVal Fd1 As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection) As Object
        On Error Resume Next
        Dim RScount As Integer
        Dim UserSno As String = String.Empty
        Dim Snop As String = String.Empty
        Dim RsR As New ADODB.Recordset
        Dim n As New IWshRuntimeLibrary.WshNetwork
        Dim strsql As String = String.Empty
        UserSno = n.ComputerName
        ' Whitespace-only input counts as empty and writes nothing.
        If P_Nbox.Text.Trim <> "" Then
            Snop = Tbl & P_Nbox.Text
            strsql = "Select *  from XXX Where Sno = '" & Replace(Snop, "'", "''") & "'"
            RsR.Open(strsql, P_Cnn, 3, 2)
            RScount = RsR.RecordCount
            If RScount = "0" Then
                If RK_StrSnoExist(P_Nbox.Text, Fd1, Tbl, P_Cnn) = False Then
                    RsR.AddNew()
                    RsR.Fields.Item("Sno").Value = Snop
                    RsR.Fields.Item("No").Value = P_Nbox.Text
                    RsR.Fields.Item("Name").Value = Tbl
                    RsR.Fields.Item("CL").Value = UserSno
                    RsR.Update()
                    RK_SavemultiStrSno = True
                Else
                    RK_SavemultiStrSno = True
                End If
            Else
                RK_SavemultiStrSno = True
            End If
            If Not RsR Is Nothing Then RsR.Close()
        Else
            RK_SavemultiStrSno = True
        End If
        RScount = 0
        UserSno = Nothing
        Snop = Nothing
        n = Nothing
        strsql = Nothing
    End Function

    ''' <summary>
    ''' Looks up the row whose P_Intfield equals P_Intvalue numerically and returns its P_Strfield,
    ''' typically the name behind a code.
    ''' </summary>
    Public Function RK_CodeStr(ByVal P_Strfield As String, ByVal P_Intfield As String, ByVal P_Intvalue As String, ByVal P_Tblname As String, ByVal P_Cnn As ADODB.Connection) As Object
		On Error Resume Next
		Dim RsName As New ADODB.Recordset
		Dim RSqty As Integer
		Dim strsql As String = String.Empty
		strsql = "Select " & P_Strfield & " , " & P_Intfield & " from " & P_Tblname & " Where Val( " & P_Intfield & " ) = '" & Replace(P_Intvalue, "'", "''") & "' "
		RsName.Open(strsql, P_Cnn, 3)
        RSqty = RsName.RecordCount
        ' With no matching row the result is never assigned, so the caller receives Nothing.
        If RSqty > 0 Then
            RK_CodeStr = RsName.Fields.Item(0).Value
        End If

		If Not RsName Is Nothing Then RsName.Close()
		RsName = Nothing
		RSqty = 0
		strsql = Nothing
	End Function

    ''' <summary>
    ''' Resolves what the user typed in P_Tbox against P_Tbl, trying a numeric code match, then an
    ''' exact P_Strfield match, then an exact P_OField match when that field is given. The first hit
    ''' writes P_Strfield back into P_Tbox and P_Intfield into P_Nbox and returns True; if nothing
    ''' matches, both boxes stay unchanged and the result is False.
    ''' </summary>
    Public Function RK_Strvalidate(ByVal P_Tbox As System.Windows.Forms.TextBox, ByVal P_Nbox As System.Windows.Forms.TextBox, ByVal P_Intfield As String, ByVal P_Strfield As String, ByVal P_Tbl As String, ByVal ConS As ADODB.Connection, Optional ByVal P_OField As String = "") As Boolean
        On Error Resume Next
        Dim RsName As New ADODB.Recordset
        Dim RSqty As Integer
        Dim strsql As String = String.Empty
        Dim strOsql As String = String.Empty
        Dim strFbFsql As String = String.Empty
        ' An empty box is accepted as valid (True) without any query.
        If P_Tbox.Text.Trim <> "" Then
            ' False is set first so every path that finds no match falls through to it.
            RK_Strvalidate = False
            ' Only numeric input is tried as a code; for example "12" finds the row whose code is
            ' 12, P_Tbox becomes that row's name and P_Nbox becomes "12".
            If IsNumeric(P_Tbox.Text) Then
                strsql = "Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where val(" & P_Intfield & ") = '" & Replace(P_Tbox.Text, "'", "''") & "'"
                RsName.Open(strsql, ConS, 3)
                RSqty = RsName.RecordCount
                If RSqty > 0 Then
                    ' DBNull columns are shown as empty text so the TextBox assignment does not
                    ' fail.
                    If IsDBNull(RsName.Fields.Item(0).Value) = True Then
                        P_Tbox.Text = ""
                    Else
                        P_Tbox.Text = RsName.Fields.Item(0).Value
                    End If
                    If IsDBNull(RsName.Fields.Item(1).Value) = True Then
                        P_Nbox.Text = ""
                    Else
                        P_Nbox.Text = RsName.Fields.Item(1).Value
                    End If
                    RK_Strvalidate = True
                    Exit Function
                Else
                    ' Closing here lets the same recordset object be reopened for the next
                    ' attempt.
                    If Not RsName Is Nothing Then RsName.Close()
                End If
            End If
            RSqty = 0
            ' Second attempt: the entry is taken as the name itself, so typing an existing name
            ' fills in its code.
            strFbFsql = "Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where " & P_Strfield & " = '" & Replace(P_Tbox.Text, "'", "''") & "'"
            RsName.Open(strFbFsql, ConS, 3)
            RSqty = RsName.RecordCount
            If RSqty > 0 Then
                If IsDBNull(RsName.Fields.Item(0).Value) = True Then
                    P_Tbox.Text = ""
                Else
                    P_Tbox.Text = RsName.Fields.Item(0).Value
                End If
                If IsDBNull(RsName.Fields.Item(1).Value) = True Then
                    P_Nbox.Text = ""
                Else
                    P_Nbox.Text = RsName.Fields.Item(1).Value
                End If
                RK_Strvalidate = True
                Exit Function
            Else
                If Not RsName Is Nothing Then RsName.Close()
            End If
            RSqty = 0
            ' Third attempt runs only when the caller names an alternative column to search.
            If P_OField.Trim <> "" Then
                strOsql = "Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where " & P_OField & " = '" & Replace(P_Tbox.Text, "'", "''") & "'"
                RsName.Open("Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where " & P_OField & " = '" & Replace(P_Tbox.Text, "'", "''") & "'", ConS, 3)
                RSqty = RsName.RecordCount
                If RSqty > 0 Then
                    If IsDBNull(RsName.Fields.Item(0).Value) = True Then
                        P_Tbox.Text = ""
                    Else
                        P_Tbox.Text = RsName.Fields.Item(0).Value
                    End If
                    If IsDBNull(RsName.Fields.Item(1).Value) = True Then
                        P_Nbox.Text = ""
                    Else
                        P_Nbox.Text = RsName.Fields.Item(1).Value
                    End If
                    RK_Strvalidate = True
                    Exit Function
                Else
                    If Not RsName Is Nothing Then RsName.Close()
                End If
            End If
        Else
            RK_Strvalidate = True
        End If
        RsName = Nothing
        RSqty = 0
        strsql = Nothing
        strOsql = Nothing
        strFbFsql = Nothing
    End Function

	''' <summary>
	''' Brings P_cmb in line with the non-null values of P_Strfield in P_Tblname, comparing the row
	''' count with the item count. More rows than items adds each missing value; fewer removes the
	''' first item that no longer exists; equal counts change nothing. Returns the last value added,
	''' or the combo's current text if nothing was added.
	''' </summary>
	Public Function RK_UpdateCmbList(ByVal P_cmb As System.Windows.Forms.ComboBox, ByVal P_Strfield As String, ByVal P_Tblname As String, ByVal P_Con As ADODB.Connection, Optional ByVal P_Intfield As String = "", Optional ByVal P_Type As Long = 0) As Object
		On Error Resume Next
        Dim RsName As New ADODB.Recordset
		Dim RsNameRcd As Integer
		Dim strsql As String = String.Empty
        Dim RK_CmbObj As String = String.Empty
        Dim strZsql As String = String.Empty
        Dim strVsql As String = String.Empty
        Dim strNSVVsql As String = String.Empty
        Dim strNSWsql As String = String.Empty
        Dim strCsql As String = String.Empty
		Dim I As Integer
		Dim K As Integer
        Dim Found As Boolean
        strsql = "Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " is not null"
		RsName.Open(strsql, P_Con, 3)
		RsNameRcd = RsName.RecordCount
		K = P_cmb.Items.Count
		' Default result when no item is added.
		RK_UpdateCmbList = P_cmb.Text
		If Val(RsNameRcd) > Val(K) Then
			If P_Intfield = "" Then
                If Not RsName Is Nothing Then RsName.Close()
				RK_CmbObj = "Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " is not null Order By " & P_Strfield
                RK_CmbObj = RK_CmbObj & ""
                RsName.Open(RK_CmbObj, P_Con, 3)
				Do While Not RsName.EOF
					If IsDBNull(RsName.Fields.Item(0).Value) = True Then
						strsql = ""
					Else
						strsql = RsName.Fields.Item(0).Value
					End If
					Found = False
					For K = 0 To P_cmb.Items.Count - 1
						' Comparison ignores case, so "steel" in the table does not add a second
						' entry beside "Steel".
						If UCase(strsql) = UCase(P_cmb.Items(K)) Then
							Found = True
							Exit For
						End If
					Next 
					If Found = False Then
						P_cmb.Items.Add(RsName.Fields.Item(0).Value)
						RK_UpdateCmbList = RsName.Fields.Item(0).Value
					End If
					RsName.MoveNext()
				Loop 
			Else
				' With P_Type above zero, each entry shows the name and the P_Intfield value
				' joined into one string.
				If P_Type > 0 Then
                    If Not RsName Is Nothing Then RsName.Close()
					strZsql = "Select " & P_Strfield & " +  ' ' + Str(" & P_Intfield & ") from " & P_Tblname & " Where " & P_Strfield & " is not null Order By " & P_Strfield
                    strZsql = strZsql & ""
                    RsName.Open(strZsql, P_Con, 3)
					Do While Not RsName.EOF
						If IsDBNull(RsName.Fields.Item(0).Value) = True Then
							strsql = ""
						Else
							strsql = RsName.Fields.Item(0).Value
						End If
						Found = False
						For K = 0 To P_cmb.Items.Count - 1
							If UCase(strsql) = UCase(P_cmb.Items(K)) Then
								Found = True
								Exit For
							End If
						Next 
						If Found = False Then
							P_cmb.Items.Add(RsName.Fields.Item(0).Value)
							RK_UpdateCmbList = RsName.Fields.Item(0).Value
						End If
						RsName.MoveNext()
					Loop 
				Else
                    ' Without P_Type, the name and the P_Intfield value are read as two separate
                    ' columns.
                    If Not RsName Is Nothing Then RsName.Close()
					strVsql = "Select " & P_Strfield & " , " & P_Intfield & " from " & P_Tblname & " Where " & P_Strfield & " is not null Order By " & P_Strfield
                    strVsql = strVsql & ""
					RsName.Open(strVsql, P_Con, 3)
					Do While Not RsName.EOF
						If IsDBNull(RsName.Fields.Item(0).Value) = True Then
							strsql = ""
						Else
							strsql = RsName.Fields.Item(0).Value
						End If
						Found = False
						For K = 0 To P_cmb.Items.Count - 1
							If UCase(strsql) = UCase(P_cmb.Items(K)) Then
								Found = True
								Exit For
							End If
						Next 
						If Found = False Then
							I = P_cmb.Items.Count
                            ' VB6 compatibility helpers set the text and attached item data of the
                            ' new entry at index I, which is the current item count so that the
                            ' entry is appended.
                            SetItemString(P_cmb, I, RsName.Fields.Item(0).Value)
                            SetItemData(P_cmb, I, RsName.Fields.Item(1).Value)
                            ' The entry's text is then replaced by the second column, and the
                            ' result follows the same value.
                            If IsDBNull(RsName.Fields.Item(1).Value) = True Then
								P_cmb.Items.Item(I) = ""
							Else
								P_cmb.Items.Item(I) = RsName.Fields.Item(1).Value
							End If
							RK_UpdateCmbList = RsName.Fields.Item(0).Value
							If IsDBNull(RsName.Fields.Item(1).Value) = True Then
								RK_UpdateCmbList = ""
							Else
								RK_UpdateCmbList = RsName.Fields.Item(1).Value
							End If
						End If
						RsName.MoveNext()
					Loop 
				End If
			End If
		End If
		' Removal stops after the first stale item, so several deleted rows take several calls to
		' clear; stopping also avoids indexing past the end once an item is gone.
		If Val(RsNameRcd) < Val(K) Then
			If P_Intfield = "" Then
				For K = 0 To P_cmb.Items.Count - 1
					Found = True
                    If Not RsName Is Nothing Then RsName.Close()
                    strNSVVsql = "Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " = '" & Replace(P_cmb.Items(K).ToString, "'", "''") & "' Order By " & P_Strfield
                    strNSVVsql = strNSVVsql & ""

                    RsName.Open(strNSVVsql, P_Con, 3)
                    RsNameRcd = RsName.RecordCount
					If RsNameRcd = 0 Then
						P_cmb.Items.Remove((P_cmb.Items.Item(K)))
						Exit For
					End If
				Next 

			Else
				If P_Type > 0 Then
					For K = 0 To P_cmb.Items.Count - 1
						Found = True
                        If Not RsName Is Nothing Then RsName.Close()
                        ' In the combined name-and-number mode the item is matched on P_Intfield,
                        ' using the text RCutting returns for it rather than the whole display
                        ' string.
                        strNSWsql = "Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Intfield & " = '" & Replace(CStr(SK_G_Mod_Globalfunction.RCutting(P_cmb.Items(K))), "'", "''") & "' Order By " & P_Strfield
                        strNSWsql = strNSWsql & ""

                        RsName.Open(strNSWsql, P_Con, 3)
                        RsNameRcd = RsName.RecordCount
                        If RsNameRcd = 0 Then
                            P_cmb.Items.Remove((P_cmb.Items.Item(K)))
                            Exit For
                        End If
                    Next
                Else
                    For K = 0 To P_cmb.Items.Count - 1
                        Found = True
                        If Not RsName Is Nothing Then RsName.Close()
                        strCsql = "Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " = '" & Replace(P_cmb.Items(K).ToString, "'", "''") & "' Order By " & P_Strfield
                        strCsql = strCsql & ""

                        RsName.Open(strCsql, P_Con, 3)
                        RsNameRcd = RsName.RecordCount
                        If RsNameRcd = 0 Then
                            P_cmb.Items.Remove((P_cmb.Items.Item(K)))
                            Exit For
                        End If
                    Next

                End If
            End If
        End If
        If Not RsName Is Nothing Then RsName.Close()
        RsName = Nothing
        Found = New Boolean
        RsNameRcd = Nothing
        strsql = Nothing
        RK_CmbObj = Nothing
        strZsql = Nothing
        strVsql = Nothing
        strNSVVsql = Nothing
        strNSWsql = Nothing
        strCsql = Nothing
        I = Nothing
        K = Nothing
    End Function

    ''' <summary>
    ''' Checks whether the value P_Rvalue in column P_RName already belongs to a different record,
    ''' identified by P_Intfield. Returns True only when a matching row exists and its identifier
    ''' differs from P_Intvalue.
    ''' </summary>
    Public Function RK_DplRecord(ByVal P_Intfield As String, ByVal P_RName As String, ByVal P_Tbl As String, ByVal P_Intvalue As String, ByVal P_Rvalue As String, ByVal P_Cnn1 As ADODB.Connection) As Boolean
		On Error Resume Next
		Dim RK_Dplval As Integer
		Dim Rsd As Integer
        RK_DplRecord = False
        Dim Rsa As New ADODB.Recordset
		Rsa.Open("Select " & P_Intfield & " from " & P_Tbl & " Where " & P_RName & " = '" & Replace(P_Rvalue, "'", "''") & "'", P_Cnn1, 3)
		Rsd = Rsa.RecordCount
		If Rsd > 0 Then
            ' A Null identifier counts as 0, so it differs from any nonzero P_Intvalue.
            If IsDBNull(Rsa.Fields.Item(0).Value) = True Then
                RK_Dplval = 0
            Else
                RK_Dplval = Rsa.Fields.Item(0).Value
            End If

            ' Editing record 5 to name "Bolt": a row for "Bolt" with id 7 returns True, with id 5
            ' returns False, and no row returns False; only the first matching row is checked.
            If Val(RK_Dplval) <> Val(P_Intvalue) Then
                RK_DplRecord = True
            End If

		End If
		If Not Rsa Is Nothing Then Rsa.Close()
		Rsa = Nothing
		Rsd = Nothing
		RK_Dplval = Nothing
	End Function

	''' <summary>
	''' Passes through only the Enter key code (13) and turns every other key code into 0, so a key
	''' handler that writes the result back suppresses typing into a selection box.
	''' </summary>
	Public Function RK_KeyValidateSelBox(ByVal Intkeyvalue As Integer) As Integer
		On Error Resume Next
        Dim RK_Validchar As String = String.Empty
        RK_Validchar = Chr(13)
        ' InStr returns 0 when the character is not in the allowed set, and 0 equals False here;
        ' Enter gives position 1 and is kept.
        If InStr(RK_Validchar, Chr(Intkeyvalue)) = False Then
            Intkeyvalue = 0
        End If
        RK_KeyValidateSelBox = Intkeyvalue
        RK_Validchar = Nothing
    End Function
End Module
