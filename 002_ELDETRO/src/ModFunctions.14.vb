' Reads stock rates and batch receipt history from DAO Access databases, checks for a file in the
' working folder, joins grid column text, and finds the earliest opening-balance date. RateReturn
' and GetStartDateFrom query the open database pms.Db. asGetDataFromCompanyListForBatch reads
' companylist from pms.Db and then opens each listed data file under WArea, the same folder
' Sk_FileExists scans. Most functions use On Error Resume Next, so they continue past failures and
' return whatever was last assigned.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Security.Cryptography

Partial Module ModFunctions
	Public Function RateReturn(ByRef PCombo As String, ByRef PBatch As String, ByRef PFlag As Short) As Object
        On Error Resume Next
        Dim VRate, VRs, k, Pno1 As Object
		' Empty combo text returns Nothing.
		If PCombo = "" Then Exit Function
		' Scans from the end for the last space, and the text after it is taken as the product
		' number, so "ABC 12 345" gives 345. With no space, k ends at 0 and the whole text is
		' parsed.
		For k = Len(PCombo) To 1 Step - 1
			If Mid(PCombo, k, 1) = " " Then Exit For
		Next 
		Pno1 = Val(Mid(PCombo, k + 1, Len(PCombo)))
		' Single quotes in the batch are doubled so the SQL literal stays intact. Only the first
		' matching row's fields are read.
		VRs = pms.Db.OpenRecordset("select stock.* from  stock where (pno1=" & LTrim(RTrim(Str(Pno1))) & " and batchno='" & Replace(LTrim(RTrim(PBatch)), "'", "''") & "')", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
		If VRs.RecordCount > 0 Then
			' PFlag 1 selects traderate and 2 selects instrate, while 3 and any other value fall
			' to salerate. With no matching row, VRate stays Nothing.
			If PFlag = 1 Then
				VRate = VRs.Fields("traderate").Value
			ElseIf PFlag = 2 Then 
				VRate = VRs.Fields("instrate").Value
			ElseIf PFlag = 3 Then 
				VRate = VRs.Fields("salerate").Value
			Else
				VRate = VRs.Fields("salerate").Value
			End If
		End If
		RateReturn = VRate
	End Function

    ''' <summary>
    ''' Splits a colon-separated list and returns the zero-based position of the first exact match,
    ''' or -1. The final segment is never compared, so searching "b" gives 1 in "a:b:" but -1 in
    ''' "a:b".
    ''' </summary>
    Private Function asSearchValueInArray(ByRef NewColumnIndex As String, ByRef TextToSearch As String) As Short
        Dim Fnd As Short = -1
        Dim I As Short
        Dim st() As String
        st = Split(NewColumnIndex, ":")
        For I = 0 To UBound(st) - 1
            If st(I) = TextToSearch Then
                Fnd = I
                Exit For
            End If
        Next
        asSearchValueInArray = Fnd
    End Function

    Public Function Sk_FileExists(ByRef P_Filename As Object) As Boolean
		On Error Resume Next
        Dim DirName, WrkChkFileName As Object : ' This is the folder you are looking at 

        Dim q As Object, Fsi As Object, FsF As Object, Folder As Object, FileItem As Object

        ' Late-bound FileSystemObject. Names are compared case-insensitively against files
        ' directly in WArea, not in subfolders. If nothing matches, or the folder cannot be
        ' opened, the result stays False.
        Folder = CreateObject("Scripting.FilesystemObject")

        DirName = WArea & "\"

        Fsi = Folder.GetFolder(DirName)

        For Each FileItem In Fsi.Files
            WrkChkFileName = FileItem.Name
            If UCase(WrkChkFileName) = UCase(P_Filename) Then
                Sk_FileExists = True
                Exit Function
            End If

        Next

    End Function
    Public Function AS_GetItemFromGridCustomeDelimetion_060311(ByRef GridName As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef col As Short, ByRef Delimeter As String) As String
		On Error Resume Next
        Dim ImpString As String
        Dim i As Object
		Dim isChkVal As Object
        Dim P_Flag As Object : P_Flag = False

        ImpString = String.Empty
        ' Column 1 acts as a selection flag. If any row holds 1 there, only those rows are joined;
        ' otherwise every row from 1 down is joined, which skips header row 0. Rows "A","B","C"
        ' flagged 0,1,1 with "," give "B,C".
        For i = 1 To GridName.Rows - 1
            If Val(GridName.get_TextMatrix(i, 1)) = 1 Then
                P_Flag = True
                Exit For
            End If
        Next
        If P_Flag = False Then
            For i = 1 To GridName.Rows - 1
             If ImpString = "" Then
                ImpString = Trim(GridName.get_TextMatrix(i, col))
            Else
                    ImpString = ImpString & Delimeter & Trim(GridName.get_TextMatrix(i, col))
            End If
        Next i
        Else
            For i = 1 To GridName.Rows - 1
                If Val(GridName.get_TextMatrix(i, 1)) = 1 Then
                    If ImpString = "" Then
                        ImpString = Trim(GridName.get_TextMatrix(i, col))
                    Else
                   ImpString = ImpString & Delimeter & Trim(GridName.get_TextMatrix(i, col))
                    End If
            End If
        Next i
        End If
        AS_GetItemFromGridCustomeDelimetion_060311 = ImpString

    End Function
    ''' <summary>
    ''' Returns "pname||sno/invno||recdate:invdate" for a receipt carrying the given product number
    ''' and batch, with dates formatted dd/MM/yy.
    ''' </summary>
    Public Function asGetDataFromCompanyListForBatch(ByRef Pno1 As Integer, ByRef BatchNo As String) As String
        Dim PassWord, i As Object
        On Error GoTo L1
        asGetDataFromCompanyListForBatch = String.Empty

        Dim VTmpSt As String : VTmpSt = String.Empty
        Dim RsT4 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim Cn4 As Microsoft.Office.Interop.Access.Dao.Database

        VTmpSt = "select * from companylist order by companyno desc"
        RsT4 = pms.Db.OpenRecordset(VTmpSt, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

        Dim arrComp() As String
        Dim arrParty() As String

        Dim DBLINK As String = String.Empty
        If RsT4.RecordCount > 0 Then
            While Not RsT4.EOF
                If DBLINK = "" Then
                    ' Each datafile value gets ".accdb" and is later prefixed with WArea to form
                    ' the path opened.
                    DBLINK = RsT4.Fields("datafile").Value & ".accdb"
                Else
                    DBLINK = DBLINK & "|" & RsT4.Fields("datafile").Value & ".accdb"
                End If
                RsT4.MoveNext()

            End While
            arrComp = Split(DBLINK, "|")
            Dim RsTmp4 As Microsoft.Office.Interop.Access.Dao.Recordset
            Dim cnTmp4 As Microsoft.Office.Interop.Access.Dao.Database
            Dim VTmpStTmp As String : VTmpStTmp = String.Empty
            Dim VTmp As String = String.Empty
            For i = 0 To UBound(arrComp)
                VTmp = ""
                VTmp = WArea & arrComp(i)
                cnTmp4 = DAODBEngine.Workspaces(0).OpenDatabase(VTmp, False, False, ";pwd=" & PassWord)
                ' Unions purchases tagged "PUR" with transfer-ins tagged "TIN-" whose detail rows
                ' match the product and batch, newest received first.
                VTmpStTmp = "select 'PUR'+Purchase.sno as sno ,purchase.invno,purchase.invdate, purchase.sdate as recdate,party.pname  from purchase inner join party on purchase.pcode = party.pcode  " & "where purchase.sno in ( select purchasedetail.sno from purchasedetail  where pno1 = " & Pno1 & " and batchno = '" & Replace(BatchNo, "'", "''") & "') " & " union  (select 'TIN-'+transferin.sno as sno ,transferin.invno,transferin.invdate, transferin.sdate as recdate,party.pname  from transferin inner join party on transferin.pcode = party.pcode " & "where transferin.sno in ( select transferindetail.sno from transferindetail  where pno1 = " & Pno1 & " and  batchno = '" & Replace(BatchNo, "'", "''") & "')) order by recdate desc"

                RsTmp4 = cnTmp4.OpenRecordset(VTmpStTmp, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If RsTmp4.RecordCount > 0 Then
                    While Not RsTmp4.EOF

                        asGetDataFromCompanyListForBatch = RsTmp4.Fields("pname").Value

                        asGetDataFromCompanyListForBatch = asGetDataFromCompanyListForBatch & "||" & LTrim(RsTmp4.Fields("sno").Value) & "/" + RsTmp4.Fields("invno").Value
                       
                        asGetDataFromCompanyListForBatch = asGetDataFromCompanyListForBatch & "||" & Format(RsTmp4.Fields("recdate").Value, "dd/MM/yy") & ":" & Format(RsTmp4.Fields("invdate").Value, "dd/MM/yy")

                        RsTmp4.MoveNext()
                        ' Leaves the company loop after the first row. The result is therefore the
                        ' latest receipt from the first company, in descending companyno order,
                        ' that has one; later company files are not opened.
                        Exit For
                    End While
                End If
            Next
        End If

        RsT4.Close()
    ' Any error jumps here and returns what was assigned so far, which is an empty string if no
    ' match was found.
    L1:

    End Function
    Public Function GetStartDateFrom(ByRef YearOp As Object) As Date
		On Error Resume Next
		Dim OBdate As Object
		Dim rs_Fill As Microsoft.Office.Interop.Access.Dao.Recordset
		' Only YearOp 1 runs the query, which takes the earliest date in openingbalance. When
		' stdate is null, OBdate stays Nothing and CDate yields the default Date value.
		If YearOp = 1 Then
            rs_Fill = pms.Db.OpenRecordset("select min(date) as StDate from openingbalance", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        End If
        If Not IsDBNull(rs_Fill.Fields("stdate").Value) Then OBdate = rs_Fill.Fields("stdate").Value
		GetStartDateFrom = CDate(OBdate)
	End Function
End Module
