' Copies purchase orders and incoming orders dated within a range from the con1 source into the
' target database file P_Tdb, together with the parties and products they reference. Both
' functions walk the source header rows and skip any Sno that P_Db already holds. For each missing
' order they call Sk_CheckExportParty and Sk_CheckExportProduct, then insert the header and detail
' rows through P_Db1 and advance the progress window. Column lists come from Sk_TablesSameField,
' so only columns both sides share are copied. A cancel from the progress window deletes the Snos
' exported so far from P_Db's tables and sets P_Cancel, while runtime errors are logged to a text
' file and either retried or skipped.
Imports ADODB
Imports System.Reflection
Imports System.Security.Cryptography
Partial Module SK_ModExportData
	''' <summary>
	''' Returns M, the number of orders newly exported. Header, detail and bill-detail rows of one
	''' order are linked by Sno.
	''' </summary>
	Function Sk_ExportPurchaseOrder(ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_StockFld As Object, ByRef P_Cancel As Boolean) As Object
		On Error GoTo ERR1
		Dim i As Integer, J As Integer, K As Integer, L As Integer, X As Integer, M As Integer
		Dim Qry1, N1, C1, S1 As String
		Dim mcount, C, T1, Ret As Integer

		Dim Rs1 As New ADODB.Recordset
		Dim P_Rs As New ADODB.Recordset

		Dim TblPur As String = "Companyorder"
        Dim TBLPurdet As String = "Companyorderdetail"
        Dim TBLPurbilldet As String = "Companyorderbilldetails"
        Dim Fld1, ST1 As String
        ' Passing the same table name twice yields the field list used in the INSERT ... SELECT
        ' statements below, so the source and target columns line up.
        Fld1 = Sk_TablesSameField(TblPur, TblPur, Con, con1, "")
        ST1 = Sk_TablesSameField(TBLPurdet, TBLPurdet, Con, con1, "")
        Dim Fld2 As String
		Fld2 = Sk_TablesSameField(TBLPurbilldet, TBLPurbilldet, Con, con1, "")
        ' The # delimiters make Access read the bounds as date literals. The static cursor gives a
        ' real RecordCount for sizing the progress bar.
        P_Rs.Open("Select * From " & TblPur & " Where date Between #" & p_Dt1 & "# And #" & p_Dt2 & "#", con1, Global.ADODB.CursorTypeEnum.adOpenStatic, Global.ADODB.LockTypeEnum.adLockUnspecified, -1)
		mcount = P_Rs.RecordCount
		If mcount > 0 Then
			' The progress range is the record count plus two, starting at 1, so 10 orders give a
			' range of 12.
			T1 = mcount + 2
			C = 1
			C1 = "Date Wise Export From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
            Call Sk_ShowProgressWnd(T1, C, "Please Wait !!! Exporting Data - PUR-ORDER", C1, Nothing, True, 1, 6, "&H8000000F")
			Do While Not P_Rs.EOF

				K = P_Rs.Fields("Sno").Value
				' Setting sno to itself changes nothing. The statement only exists so
				' RecordsAffected shows whether P_Db already has this order, and X = 0 means the
				' order is missing and must be exported.
				P_Db.Execute("Update " & TblPur & " Set sno = sno Where Sno = (" & Val(K) & ")")
				X = P_Db.RecordsAffected
				If X = 0 Then
					' A null party code becomes 0, which the Val check below skips.
					If IsDBNull(P_Rs.Fields("Pcode").Value) Then
						i = 0
					Else
						i = P_Rs.Fields("Pcode").Value
					End If
					If Val(i) > 0 Then
                        ' The referenced party is exported before the order so the target holds it
                        ' when the order row arrives.
                        Call Sk_CheckExportParty(i, P_Db, P_Db1, Con, con1, P_Tdb)
					End If

					' The salesperson number goes through the same party routine as the party
					' code.
					i = P_Rs.Fields("salespersonno").Value
					If Val(i) > 0 Then
                        Call Sk_CheckExportParty(i, P_Db, P_Db1, Con, con1, P_Tdb)
					End If

					' The join limits detail lines to the current order. Each line's Pno1 product
					' is exported before the lines themselves are copied.
					N1 = "Select " & TBLPurdet & ".* From " & TblPur & " INNER JOIN " & TBLPurdet & " On " & TblPur & ".sno = " & TBLPurdet & ".sno" & " Where " & TblPur & ".sno = (" & Val(K) & ")"
					Rs1.Open(N1, con1, Global.ADODB.CursorTypeEnum.adOpenStatic, Global.ADODB.LockTypeEnum.adLockUnspecified, -1)
					L = Rs1.RecordCount
					If L > 0 Then
						Do While Not Rs1.EOF
							If IsDBNull(Rs1.Fields("Pno1").Value) Then
								J = 0
							Else
								J = Rs1.Fields("Pno1").Value
							End If
							If Val(J) > 0 Then
                                Call Sk_CheckExportProduct(J, P_Db, P_Db1, Con, con1, P_Tdb)
							End If
							Rs1.MoveNext()
						Loop
					End If
					' Rs1 is reused for every order, so it must be closed before the next Open.
					If Not Rs1 Is Nothing Then
						Rs1.Close()
					End If

                    ' INSERT ... IN 'path' lets P_Db1 write into the external file P_Tdb while
                    ' selecting from its own tables. Rows go in the order header, detail, bill
                    ' detail.
                    P_Db1.Execute("INSERT Into " & TblPur & " In '" & P_Tdb & "' Select " & Fld1 & " From " & TblPur & " Where Sno = (" & Val(K) & ")")
					P_Db1.Execute("INSERT Into " & TBLPurdet & " In '" & P_Tdb & "' Select " & ST1 & " From " & TBLPurdet & " Where Sno = (" & Val(K) & ")")
					P_Db1.Execute("INSERT Into " & TBLPurbilldet & " In '" & P_Tdb & "' Select " & Fld2 & " From " & TBLPurbilldet & " Where Sno = (" & Val(K) & ")")

					' S1 collects the exported Snos as a comma list for the cancel cleanup, so
					' orders 5 then 9 give "5,9".
					If S1 = "" Then
						S1 = Val(K)
					Else
						S1 = S1 & "," & Val(K)
					End If

					M = M + 1
				End If

				' Progress advances for every source row, whether it was exported or skipped.
				Qry1 = "PUR-ORDER : " & P_Rs.Fields("Sno").Value
                Ret = Sk_SetProgress(Qry1, T1, C, True)
				' A positive return from Sk_SetProgress is handled as a cancel.
				If Val(Ret) > 0 Then
					If LTrim(RTrim(S1)) <> "" Then
						' On cancel, each Sno exported in this run is deleted from P_Db's three
						' tables. The function then leaves without assigning M as its result.
						P_Db.Execute("Delete * From " & TblPur & " Where Sno In (" & S1 & ")")
						P_Db.Execute("Delete * From " & TBLPurdet & " Where Sno In (" & S1 & ")")
						P_Db.Execute("Delete * From " & TBLPurbilldet & " Where Sno In (" & S1 & ")")
					End If

					If Not P_Rs Is Nothing Then
						P_Rs.Close()
					End If
                    Call Sk_HideProgressWnd()
					P_Cancel = True
					Exit Function
				End If
				P_Rs.MoveNext()
			Loop
            Call Sk_HideProgressWnd()
		End If


		If Not P_Rs Is Nothing Then
			P_Rs.Close()
		End If


		' Orders that P_Db already held are not counted.
		Sk_ExportPurchaseOrder = M
		M = 0
		S1 = Nothing
		i = Nothing
		J = Nothing
		K = Nothing
		L = Nothing
		X = Nothing
		C1 = Nothing
		mcount = Nothing
		Qry1 = Nothing
		Fld1 = Nothing
		Fld2 = Nothing
		ST1 = Nothing
		TblPur = Nothing
		TBLPurdet = Nothing
		TBLPurbilldet = Nothing
		T1 = Nothing
		C = Nothing
		P_Rs = Nothing
		Rs1 = Nothing
		Exit Function
ERR1:
        ' Trc keeps the last eight characters of the stack trace text. The loop overwrites trace
        ' on each pass, so it ends up holding only the last frame's method name.
        Dim st As Object = New StackTrace(Err.GetException, True)
        Dim Trc As String = Microsoft.VisualBasic.Right(st.ToString, 8)
        Dim trace As String = ""
        For Each fra As StackFrame In st.GetFrames
            trace = fra.GetMethod.Name + vbCrLf
        Next
		' For "currently locked" and "Could not update" errors, the handler logs, waits two
		' seconds, and Resume re-runs the failing statement, so the export keeps retrying until
		' that statement succeeds. Any other error is logged and execution continues at the next
		' statement.
		If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: " & "-" & Trc & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & trace & vbCrLf, True)
            Threading.Thread.Sleep(2000)
            Resume
        Else
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: " & "-" & Trc & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & trace & vbCrLf, True)
            Resume Next

        End If
	End Function
	''' <summary>
	''' Follows the same flow as Sk_ExportPurchaseOrder for OrderIn and OrderIndetail, without a
	''' bill-detail table, and returns the number of orders newly exported.
	''' </summary>
	Function Sk_ExportOrderIn(ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_StockFld As Object, ByRef P_Cancel As Boolean) As Object
		On Error GoTo ERR1
		Dim Qry1, N1, C1, S1 As String
		Dim i As Integer, J As Integer, K As Integer, L As Integer, X As Integer, M As Integer, mCount As Integer, ret As Integer, TBalMin As Double, tBalmax As Double

		Dim Rs1 As New ADODB.Recordset
		Dim P_Rs As New ADODB.Recordset

		Dim TblPurRet As String = "OrderIn"
        Dim TBLPurdet As String = "OrderIndetail"
        Dim Fld1, ST1 As String

        Fld1 = Sk_TablesSameField(TblPurRet, TblPurRet, Con, con1, "")
        ST1 = Sk_TablesSameField(TBLPurdet, TBLPurdet, Con, con1, "")
        P_Rs.Open("Select * From " & TblPurRet & " Where date Between #" & p_Dt1 & "# And #" & p_Dt2 & "#", con1, Global.ADODB.CursorTypeEnum.adOpenStatic, Global.ADODB.LockTypeEnum.adLockUnspecified, -1)
		mCount = P_Rs.RecordCount
		If mCount > 0 Then
			' The range is again the record count plus two, starting at 1.
			TBalMin = mCount + 2
			tBalmax = 1
			C1 = "Date Wise Export From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
            Call Sk_ShowProgressWnd(TBalMin, tBalmax, "Please Wait !!! Exporting Data - ORDER IN", C1, Nothing, True, 1, 6, "&H8000000F")
			Do While Not P_Rs.EOF
				' A null Sno becomes 0 before the existence probe.
				If IsDBNull(P_Rs.Fields("Sno").Value) Then
					K = 0
				Else
					K = P_Rs.Fields("Sno").Value
				End If
				' This no-op update only probes whether P_Db already holds this Sno, and zero
				' affected rows means the order gets exported.
				P_Db.Execute("Update " & TblPurRet & " Set sno = sno Where Sno = (" & Val(K) & ")")
				X = P_Db.RecordsAffected
				If X = 0 Then
					If IsDBNull(P_Rs.Fields("Pcode").Value) Then
						i = 0
					Else
						i = P_Rs.Fields("Pcode").Value
					End If
					If Val(i) > 0 Then
                        Call Sk_CheckExportParty(i, P_Db, P_Db1, Con, con1, P_Tdb)
					End If

					' As in the purchase-order export, the salesperson is exported as a party.
					i = P_Rs.Fields("salespersonno").Value
					If Val(i) > 0 Then
                        Call Sk_CheckExportParty(i, P_Db, P_Db1, Con, con1, P_Tdb)
					End If

					N1 = "Select " & TBLPurdet & ".* From " & TblPurRet & " INNER JOIN " & TBLPurdet & " On " & TblPurRet & ".sno = " & TBLPurdet & ".sno" & " Where " & TblPurRet & ".sno = (" & Val(K) & ")"
					' Detail products are exported before the detail rows that reference them.
					Rs1.Open(N1, con1, Global.ADODB.CursorTypeEnum.adOpenStatic, Global.ADODB.LockTypeEnum.adLockUnspecified, -1)
					L = Rs1.RecordCount
					If L > 0 Then
						Do While Not Rs1.EOF
							If IsDBNull(Rs1.Fields("Pno1").Value) Then
								J = 0
							Else
								J = Rs1.Fields("Pno1").Value
							End If
							If Val(J) > 0 Then
                                Call Sk_CheckExportProduct(J, P_Db, P_Db1, Con, con1, P_Tdb)
							End If
							Rs1.MoveNext()
						Loop
					End If

					If Not Rs1 Is Nothing Then
						Rs1.Close()
					End If

                    ' The header is copied into P_Tdb first, then its detail lines.
                    P_Db1.Execute("INSERT Into " & TblPurRet & " In '" & P_Tdb & "' Select " & Fld1 & " From " & TblPurRet & " Where Sno = (" & Val(K) & ")")
					P_Db1.Execute("INSERT Into " & TBLPurdet & " In '" & P_Tdb & "' Select " & ST1 & " From " & TBLPurdet & " Where Sno = (" & Val(K) & ")")

					' S1 gathers the exported Snos for the cleanup that runs on cancel.
					If S1 = "" Then
						S1 = Val(K)
					Else
						S1 = S1 & "," & Val(K)
					End If

					M = M + 1
				End If
				Qry1 = "ORDER IN : " & P_Rs.Fields("Sno").Value
                ret = Sk_SetProgress(Qry1, TBalMin, tBalmax, True)
				If Val(ret) > 0 Then
					' On cancel, the exported Snos are removed from both tables in P_Db, P_Cancel
					' is set, and the function returns early.
					If S1.Trim <> "" Then
						P_Db.Execute("Delete * From " & TblPurRet & " Where Sno In (" & S1 & ")")
						P_Db.Execute("Delete * From " & TBLPurdet & " Where Sno In (" & S1 & ")")
					End If

					If Not P_Rs Is Nothing Then
						P_Rs.Close()
					End If
                    Call Sk_HideProgressWnd()
					P_Cancel = True
					Exit Function
				End If
				P_Rs.MoveNext()
			Loop
            Call Sk_HideProgressWnd()
		End If

		If Not P_Rs Is Nothing Then
			P_Rs.Close()
		End If

		' The result counts only orders that were missing from P_Db.
		Sk_ExportOrderIn = M
		ret = Nothing
		M = 0
		S1 = Nothing
		i = Nothing
		J = Nothing
		K = Nothing
		L = Nothing
		X = Nothing
		TBalMin = Nothing
		tBalmax = Nothing
		C1 = Nothing
		mCount = Nothing
		Qry1 = Nothing
		Fld1 = Nothing
		ST1 = Nothing
		TblPurRet = Nothing
		TBLPurdet = Nothing
		P_Rs = Nothing
		Rs1 = Nothing
		Exit Function
ERR1:
        Dim st As Object = New StackTrace(Err.GetException, True)
        Dim Trc As String = Microsoft.VisualBasic.Right(st.ToString, 8)
        Dim trace As String = ""
        For Each fra As StackFrame In st.GetFrames
            trace = fra.GetMethod.Name + vbCrLf
        Next
        ' Lock errors trigger a logged retry after two seconds. Other errors are logged and
        ' skipped.
        If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: " & "-" & Trc & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & trace & vbCrLf, True)
            Threading.Thread.Sleep(2000)
            Resume
        Else
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: " & "-" & Trc & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & trace & vbCrLf, True)
            Resume Next

        End If
	End Function
End Module
