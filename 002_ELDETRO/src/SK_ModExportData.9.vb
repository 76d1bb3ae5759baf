' Copies reference rows from a source database into a target database file, but only where the
' target lacks them. Sk_CheckExportTaxPlan and Sk_CheckExportParty test for a row with a no-op
' UPDATE on P_Db. When RecordsAffected is zero, they run an Access "INSERT INTO ... IN 'file'
' SELECT" through P_Db1 into the file path P_Tdb. Sk_TablesSameField supplies the column list for
' each insert. A tax plan pulls in its account's party, and a party pulls in its district and
' group account. Every function logs errors to a text file, then retries or skips the failing
' statement.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.Office.Interop.Access.Dao
Partial Module SK_ModExportData
    ''' <summary>
    ''' Builds a comma-separated list of the columns that P_Tbl1 (read through con1) and P_Tbl2
    ''' (read through Con) share by case-insensitive name and identical ADO type. The list follows
    ''' P_Tbl1's column order and leaves out any name in the comma-separated P_WithoutFld, compared
    ''' trimmed and case-insensitive. Both tables are opened with SELECT * only to read their Fields
    ''' collections. Example: P_Tbl1 has Code(int), Name(text), Note(text); P_Tbl2 has CODE(int),
    ''' Name(memo); P_WithoutFld "Note" gives "Code", because the two Name columns differ in type.
    ''' With no matches the result is an empty string.
    ''' </summary>
    Public Function Sk_TablesSameField(ByRef P_Tbl1 As Object, ByRef P_Tbl2 As Object, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_WithoutFld As Object) As Object
10:    On Error GoTo PROC_ERR
20:    Dim mFldDef1 As String
30:    Dim mFldSize1 As Integer
40:    Dim mFldType1 As Integer
50:    Dim mFldDef2 As String
60:    Dim mFldSize2 As Integer
70:    Dim mFldType2 As Integer
80:    Dim mFields As Integer
90:    Dim mEntered As Integer
100:   Dim mFldName1 As String
110:   Dim mDataType As Integer
120:   Dim I As Integer
130:   Dim mWithoutFlds() As String
140:   Dim mCounter As Integer
150:   Dim mFieldNames As String
160:   Dim mSql As String
170:   Dim mSqlT As String
180:   Dim mSqlA As String
190:   Dim rstT As New ADODB.Recordset
200:   Dim rstA As New ADODB.Recordset
210:   mFieldNames = ""
220:   mSqlT = "Select * From " & P_Tbl1 & ""
230:   rstT.Open(mSqlT, con1, ADODB.CursorTypeEnum.adOpenStatic)
240:   mSqlA = "Select * From " & P_Tbl2 & ""
250:   rstA.Open(mSqlA, Con, ADODB.CursorTypeEnum.adOpenStatic)
260:   For mCounter = 0 To rstT.Fields.Count - 1
270:       mFldName1 = rstT.Fields(mCounter).Name
280:       mDataType = rstT.Fields(mCounter).Type
290:       mEntered = 5
300:       mWithoutFlds = Split(P_WithoutFld, ",")
310:       For I = LBound(mWithoutFlds) To UBound(mWithoutFlds)
320:           If mWithoutFlds(I).Trim.ToUpper = mFldName1.Trim.ToUpper Then
330:               mEntered = 0 : Exit For
340:           End If
350:       Next
360:       If mEntered > 0 Then
370:           For mFields = 0 To rstA.Fields.Count - 1
380:               mFldDef2 = rstA.Fields(mFields).Name
390:               mFldType2 = rstA.Fields(mFields).Type
400:               If mFldName1.ToUpper = mFldDef2.ToUpper Then
410:                   If Val(mDataType) = Val(mFldType2) Then
420:                       If mFieldNames = "" Then
430:                           mFieldNames = mFldName1
440:                       Else
450:                           mFieldNames = mFieldNames & "," & mFldName1
460:                       End If
470:                       Exit For
480:                   End If
490:               End If
500:           Next mFields
510:       End If
520:   Next mCounter
530:   Sk_TablesSameField = mFieldNames
' Reached by falling through once the result is set, and closes both recordsets before leaving.
PROC_EXIT:
540:   If Not rstT Is Nothing Then rstT.Close()
550:   If Not rstA Is Nothing Then rstA.Close()
560:   Exit Function
' Appends the error to operation\errorlog\ModExportDataSaveErr.txt under the startup folder, with
' the last eight characters of the stack trace text and a method name from the trace. A "currently
' locked" or "Could not update" error waits two seconds, and Resume re-runs the same statement
' until it succeeds or fails another way. Any other error resumes at the next statement, so the
' function carries on with whatever values it already had.
PROC_ERR:
570:   Dim st As New StackTrace(Err.GetException, True)
580:   Dim line As String = Microsoft.VisualBasic.Right(st.ToString, 8)


590:   Dim CallingMethods As String = ""
600:   For Each sf As StackFrame In st.GetFrames

610:       CallingMethods = sf.GetMethod.Name + vbNewLine
620:   Next

630:   If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then
640:       My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & CallingMethods & vbNewLine, True)
650:       Threading.Thread.Sleep(2000)
660:       Resume
670:   Else
680:       My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & CallingMethods & vbNewLine, True)
690:       Resume Next
700:   End If
End Function
''' <summary>
''' Copies the party whose code matches P_PCODE into the P_Tdb file when P_Db has no such party,
''' together with its district and group account. The "Set Pname = Pname" update changes nothing and
''' only counts matching rows through RecordsAffected. The source row is read through con1 with a
''' static cursor, so RecordCount is a real count; when the source has no such party, nothing is
''' copied. District and account type come from that row, with null becoming an empty string, and
''' each is copied only if a similar no-op update on P_Db matches nothing. No return value is set.
''' </summary>
Public Function Sk_CheckExportParty(ByRef P_PCODE As Object, ByRef P_Db As Database, ByRef P_Db1 As Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object) As Object
10:    On Error GoTo PROC_ERR
20:    Dim mSqlTmp As String
30:    Dim mSqlA As String
40:    Dim mSqlT As String
50:    Dim mDistrictNo As String
60:    Dim mAcctype As String
70:    Dim mFound As Integer
80:    Dim mRcrdAfct As Integer
90:    Dim mRstTmp As New ADODB.Recordset
100:   Dim mFldsNames As String
110:   Dim mRowCnt As Integer
120:   P_Db.Execute("Update Party Set Pname = Pname Where Val(Pcode) = '" & Val(P_PCODE) & "'")
130:   mRcrdAfct = P_Db.RecordsAffected
140:   If mRcrdAfct = 0 Then
150:       mFldsNames = Sk_TablesSameField("Party", "Party", Con, con1, "")
160:       mSqlT = "Select * From Party Where Val(Pcode) = '" & Replace(CStr(P_PCODE), "'", "''") & "'"
170:       mRstTmp.Open(mSqlT, con1, ADODB.CursorTypeEnum.adOpenStatic)
180:       mRowCnt = mRstTmp.RecordCount
190:       If Val(mRowCnt) > 0 Then
200:           mSqlTmp = "INSERT Into Party In '" & P_Tdb & "' Select " & mFldsNames & " From Party Where val(Pcode) = '" & Replace(CStr(P_PCODE), "'", "''") & "'"
210:           P_Db1.Execute(mSqlTmp)
220:           If IsDBNull(mRstTmp.Fields("Partydistrict").Value) Then mDistrictNo = "" Else mDistrictNo = mRstTmp.Fields("Partydistrict").Value
230:           P_Db.Execute("Update district Set districtno = districtno Where Val(districtno) = '" & Replace(mDistrictNo, "'", "''") & "'")
240:           mRcrdAfct = P_Db.RecordsAffected
250:           If mRcrdAfct = 0 Then
260:               mFldsNames = Sk_TablesSameField("district", "district", Con, con1, "")
270:               P_Db1.Execute("INSERT Into district In '" & P_Tdb & "' Select " & mFldsNames & " From district Where val(districtno) = '" & Replace(mDistrictNo, "'", "''") & "'")
280:           End If
290:           If IsDBNull(mRstTmp.Fields("accounttype").Value) Then mAcctype = "" Else mAcctype = mRstTmp.Fields("accounttype").Value
300:           P_Db.Execute("Update groupaccount Set groupaccno = groupaccno Where Val(groupaccno) = '" & Replace(mAcctype, "'", "''") & "'")
310:           mRcrdAfct = P_Db.RecordsAffected
320:           If mRcrdAfct = 0 Then
330:               mFldsNames = Sk_TablesSameField("groupaccount", "groupaccount", Con, con1, "")
340:               P_Db1.Execute("INSERT Into groupaccount In '" & P_Tdb & "' Select " & mFldsNames & " From groupaccount Where val(groupaccno) = '" & Replace(mAcctype, "'", "''") & "'")
350:           End If
360:       End If
370:       If Not mRstTmp Is Nothing Then mRstTmp.Close()
380:   End If
381:   mFldsNames = Nothing
382:   mAcctype = Nothing
383:   mRcrdAfct = Nothing
384:   mDistrictNo = Nothing
385:   mSqlTmp = Nothing
386:   mRowCnt = Nothing
387:   mRstTmp = Nothing
' Reached by falling through after the locals are cleared.
PROC_EXIT:
390:   Exit Function
' Same logging and retry rule as in Sk_TablesSameField. Because other errors resume at the next
' statement, a failed party insert still lets the district and group account checks run.
PROC_ERR:
400:   Dim st As New StackTrace(Err.GetException, True)
410:   Dim line As String = Microsoft.VisualBasic.Right(st.ToString, 8)


420:   Dim CallingMethods As String = ""
430:   For Each sf As StackFrame In st.GetFrames

440:       CallingMethods = sf.GetMethod.Name + vbNewLine
450:   Next

460:   If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then
470:       My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & CallingMethods & vbNewLine, True)
480:       Threading.Thread.Sleep(2000)
490:       Resume
500:   Else
510:       My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & CallingMethods & vbNewLine, True)
520:       Resume Next
530:   End If
End Function
''' <summary>
''' Copies the tax plan whose trimmed Taxname equals the trimmed P_Tax into the P_Tdb file when P_Db
''' has none, then makes sure its account party is there too. The insert runs before the source row
''' is read for its Account value, which is passed to Sk_CheckExportParty as the party code.
''' Example: a missing plan with Account 1042 is inserted, then Sk_CheckExportParty(1042, ...)
''' copies party 1042 and its district and group account if absent. An Account of zero, or no source
''' row, skips the party step.
''' </summary>
Public Function Sk_CheckExportTaxPlan(ByRef P_Tax As Object, ByRef P_Db As Database, ByRef P_Db1 As Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object) As Object
10:    On Error GoTo PROC_ERR
20:    Dim mSqlTmp As String
30:    Dim mAccNo As Integer
40:    Dim mSqlT As String
50:    Dim mFound As Integer
60:    Dim mRcrdAfct As Integer
70:    Dim mRstTmp As New ADODB.Recordset
80:    Dim mFldsNames As String
90:    Dim mRowCnt As Integer
100:   P_Db.Execute("Update Taxplan Set Taxname = Taxname Where Ltrim(Rtrim(Taxname)) = '" & Replace(P_Tax.ToString.Trim, "'", "''") & "'")
110:   mRcrdAfct = P_Db.RecordsAffected
120:   If mRcrdAfct = 0 Then
130:       mFldsNames = Sk_TablesSameField("TaxPlan", "TaxPlan", Con, con1, "")
140:       P_Db1.Execute("INSERT Into Taxplan In '" & P_Tdb & "' Select " & mFldsNames & " From Taxplan Where Ltrim(Rtrim(Taxname)) = '" & Replace(P_Tax.ToString.Trim, "'", "''") & "'")
150:       mSqlT = "Select * From Taxplan Where Ltrim(Rtrim(Taxname)) = '" & Replace(P_Tax.ToString.Trim, "'", "''") & "'"
160:       mRstTmp.Open(mSqlT, con1, ADODB.CursorTypeEnum.adOpenStatic)
170:       mRowCnt = mRstTmp.RecordCount
180:       If Val(mRowCnt) > 0 Then
190:           mAccNo = mRstTmp.Fields("Account").Value
200:       Else
210:           mAccNo = 0
220:       End If
230:       If Not mRstTmp Is Nothing Then mRstTmp.Close()
240:       If Val(mAccNo) > 0 Then
250:           Sk_CheckExportParty(mAccNo, P_Db, P_Db1, Con, con1, P_Tdb)
260:       End If
270:   End If
280:   mAccNo = Nothing
290:   mRowCnt = Nothing
300:   mFldsNames = Nothing
310:   mRcrdAfct = Nothing
320:   mRstTmp = Nothing
' Fall-through exit after the locals are cleared.
PROC_EXIT:
330:   Exit Function
' Logging and retry work as in the other two functions, so a lock error on the tax plan insert
' repeats here every two seconds.
PROC_ERR:
340:   Dim st As New StackTrace(Err.GetException, True)
350:   Dim line As String = Microsoft.VisualBasic.Right(st.ToString, 8)


360:   Dim CallingMethods As String = ""
370:   For Each sf As StackFrame In st.GetFrames

380:       CallingMethods = sf.GetMethod.Name + vbNewLine
390:   Next

400:   If Err.Description.Contains("currently locked") Or Err.Description.Contains("Could not update") Then
410:       My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & CallingMethods & vbNewLine, True)
420:       Threading.Thread.Sleep(2000)
430:       Resume
440:   Else
450:       My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & line & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & CallingMethods & vbNewLine, True)
460:       Resume Next
470:   End If
End Function
End Module
