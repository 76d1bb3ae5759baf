' Computes a tax-inclusive rate and finds gaps in serial numbers stored in an Access database.
' Both public functions use On Error Resume Next, so a failing statement is skipped rather than
' raised. Sk_RateWithTax reads a tax-plan table held in shared module state, reloading it when
' empty, and walks the chosen plan's rows in orderby order while carrying running tax totals from
' row to row. SK_MissingStrSnoDAO narrows a numeric range by halving and then scans what is left
' one number at a time. It sends every query through SK_OpenDaoRecordset, so dates and prefixes
' are passed as DAO parameters.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Data.SqlClient

Imports pmsCommonNet4v2
Imports PmsGuidSourceNet4v2
Imports ELDETRO.pmsMdlTable
Imports Newtonsoft.Json


Imports ADODB

Imports System.Runtime.InteropServices

Imports System.Drawing.Printing

Imports PmsPartyModificationNet4v2
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core


Partial Module ModFunctions

    ''' <summary>
    ''' Returns P_Rate plus the tax from each row of plan P_TaxPlan, rounded to two decimals.
    ''' Example: rate 100 with row 1 (TaxOnRate 1, 10%, TaxSur 1) gives 10, P_Vl=10 and P_Vl1=10.
    ''' Row 2 (TaxSur 2, CalculateOn 2, 5%) then taxes P_Vl1, giving 0.50, so the result is 110.50.
    ''' </summary>
    Public Function Sk_RateWithTax(ByRef P_Rate As Object, ByRef P_TaxPlan As Object, ByRef P_Mrp As Object) As Object
        On Error Resume Next
        Dim P_Rt As Double
        Dim P_Pct As Object
        Dim P_Less As Object
        Dim P_LessAmt As Object
        Dim P_Ror As Object
        Dim P_OnBillAmt As Object
        Dim P_Vl As Object
        Dim P_Vl1 As Object
        Dim Tbl_TaxPlan As New DataTable


        ' P_Vl holds the tax accumulated so far and is added to the next row's base, so later
        ' taxes are charged on earlier ones.
        P_Vl = 0
        P_Rt = 0

        If pms_tbl_TaxPlanTable Is Nothing Then
            pms_tbl_TaxPlanTable.Clear()
            pms_tbl_TaxPlanTable = pmsFillDataTable("select * from taxplan order by taxname, orderby", pms.ADOStrcnn)
        Else
            If pms_tbl_TaxPlanTable.Rows.Count = 0 Then
                pms_tbl_TaxPlanTable.Clear()
                pms_tbl_TaxPlanTable = pmsFillDataTable("select * from taxplan order by taxname, orderby", pms.ADOStrcnn)
            End If
        End If

        ' Quotes inside the plan name are doubled so they fit the filter literal; the rows are
        ' sorted by orderby because each row depends on the totals left by earlier rows.
        Tbl_TaxPlan = pmsReturnDataFromDatatable(pms_tbl_TaxPlanTable, "taxname='" & Replace(CStr(P_TaxPlan), "'", "''") & "'", " orderby")

        For Each currentDataRow As DataRow In Tbl_TaxPlan.Rows

            P_OnBillAmt = 0
            If currentDataRow.Item("Percent").ToString <> "" Then
                P_Pct = currentDataRow.Item("Percent")
            Else
                P_Pct = 0
            End If
            If currentDataRow.Item("LessPerOnAmt").ToString <> "" Then
                P_Less = Format(currentDataRow.Item("LessPerOnAmt"), "########0.00")
            Else
                P_Less = 0
            End If

            ' A row with CalculateOn 2 and TaxSur 1 drops the running total, so its base is the
            ' bare rate with no earlier tax added.
            If currentDataRow.Item("CalculateOn").ToString = "2" And currentDataRow.Item("TaxSur").ToString = "1" Then
                P_Vl = 0
            End If

            If currentDataRow.Item("TaxOnRate").ToString = "1" Then
                P_Ror = P_Rate
            End If

            If currentDataRow.Item("TaxOnRate").ToString = "2" Then
                P_Ror = P_Mrp
            End If

            ' Takes the tax back out of the MRP. Example: MRP 118 at 18% gives 118 / 118 * 100 =
            ' 100. When TaxOnRate is not 1, 2 or 3, P_Ror keeps the previous row's value.
            If currentDataRow.Item("TaxOnRate").ToString = "3" Then
                P_Ror = Val(P_Mrp) / (100 + Val(P_Pct)) * 100
            End If
            ' LessPerOnAmt is a percentage taken off the base before tax, for example 2% of 100
            ' leaves 98.
            If Val(P_Less) > 0 Then
                P_OnBillAmt = Val(P_Ror) * Val(P_Less) / 100
                P_OnBillAmt = Format(Val(P_OnBillAmt), "########0.00")
            End If
            P_Ror = Val(P_Ror) - Val(P_OnBillAmt)

            P_Ror = Val(P_Ror) + Val(P_Vl)
            ' For a TaxSur 2 row, the base becomes the accumulated tax (CalculateOn 1) or the tax
            ' from the orderby 1 row (any other CalculateOn).
            If currentDataRow.Item("TaxSur") = 2 Then
                If currentDataRow.Item("CalculateOn").ToString = "1" Then
                    P_Ror = P_Vl
                Else
                    P_Ror = P_Vl1
                End If
            End If
            P_LessAmt = Val(P_Ror) * Val(P_Pct) / 100
            P_LessAmt = Format(Val(P_LessAmt), "########0.00")

            P_Vl = Val(P_Vl) + Val(P_LessAmt)

            ' Keeps the tax from the first row so that later TaxSur 2 rows can use it as their
            ' base.
            If Val(currentDataRow.Item("orderby").ToString) = 1 Then
                P_Vl1 = Val(P_LessAmt)
            End If

            P_Rt += Val(P_LessAmt)

        Next
        P_Rt += Val(P_Rate)
        P_Rt = CDbl(Format(P_Rt, "########0.00"))
        Sk_RateWithTax = P_Rt
    End Function

    ''' <summary>
    ''' Returns the lowest number, with prefix P_Prf, that is in neither Tbl.Fd on date P_Date nor
    ''' table XXX. It returns no value when the date has no matching rows or the range has no gap.
    ''' P_Date is compared as text with Dfd formatted as dd/MM/yyyy, so it must be passed in that
    ''' form.
    ''' </summary>
    Public Function SK_MissingStrSnoDAO(ByRef P_Date As Object, ByRef Dfd As String, ByRef P_Prf As String, ByRef Fd As String, _
    ByRef Tbl As String, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database) As String
        On Error Resume Next

        Dim P_Cv As Object
        Dim P_Cv1 As Object
        Dim P_Cvb As Object
        Dim P_Cvb1 As Object
        Dim P_St As Object
        Dim P_End As Object
        Dim P_Mfd As Object
        Dim P_Mid As Object
        Dim P_InvNo As Object
        Dim P_NewNo As Object
        Dim P_Gp As Object
        Dim P_GpRc As Object
        Dim P_Len As Object
        Dim P_SvLen As Object
        Dim P_MltplNo As Object
        Dim P_SvvMltplNo As Object
        Dim P_Rs As Microsoft.Office.Interop.Access.Dao.Recordset


        ' P_Len is the character position where the number starts after the prefix. Example:
        ' prefix "INV" gives 4.
        P_MltplNo = LTrim(RTrim(P_Prf)) & "*"
        P_Len = Len(Trim(P_Prf))
        P_Len += 1

        ' For XXX, Sno values are matched on the Tbl prefix, and their number is read from after
        ' both the Tbl name and P_Prf.
        P_SvvMltplNo = LTrim(RTrim(Tbl)) & "*"
        P_SvLen = Len(Trim(Tbl))
        P_SvLen = P_Len + P_SvLen


        P_Rs = SK_OpenDaoRecordset(P_Db, "PARAMETERS prmDate Text, prmLike Text; Select Min(Val(Mid(" & Fd & "," & P_Len & "))) as sv," & _
        "Max(Val(Mid(" & Fd & "," & P_Len & "))) as sv1 From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = prmDate And " & _
                         Fd & " Like prmLike", CStr(P_Date), P_MltplNo)

        If P_Rs.Fields(0).Value <> "" Then
            P_St = P_Rs.Fields(0).Value
            P_End = P_Rs.Fields(1).Value
        Else
            P_Rs.Close()
            Exit Function
        End If
        P_Rs.Close()
        ' When the count of rows equals the span from min to max, every number is taken and the
        ' function returns early.
        P_Cv = Val(P_End) - Val(P_St) + 1

        P_Rs = SK_OpenDaoRecordset(P_Db, "PARAMETERS prmDate Text, prmLike Text; Select Count(" & Dfd & ") As Cvb From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = prmDate And " & _
                                  Fd & " Like prmLike And Val(Mid(" & Fd & ",'" & P_Len & "')) Between (" & P_St & ") And (" & P_End & ")", _
                                  CStr(P_Date), P_MltplNo)

        If P_Rs.Fields("Cvb").Value <> "" Then
            P_Cvb = P_Rs.Fields("Cvb").Value
        Else
            P_Cvb = 0
        End If
        P_Rs.Close()


        If Val(P_Cvb) = Val(P_Cv) Then Exit Function

        ' Halves the range while it is 5 or wider. If both tables together fill the lower half
        ' [St, Mid], the search moves to [Mid, End]; otherwise it narrows to the lower half.
        ' Example: 1..20 checks 1..11. If 1..11 is full it continues with 11..20, otherwise with
        ' 1..11.
        Do Until P_Cv < 5
            P_Mfd = P_St

            P_Mid = P_Cv / 2
            P_Mid = Fix(Val(P_Mid))
            P_Mid = Val(P_St) + Val(P_Mid)
            P_Cv = Val(P_Mid) - Val(P_Mfd) + 1

            P_Rs = SK_OpenDaoRecordset(P_Db, "PARAMETERS prmDate Text, prmLike Text; Select Count(" & Dfd & ") As Cvb From " & Tbl & " Where Format(" & Dfd & ",'dd/MM/yyyy') = prmDate And " & _
                                    Fd & " Like prmLike And Val(Mid(" & Fd & "," & P_Len & "))" & _
                                    " Between " & P_Mfd & " And " & P_Mid & "", _
                                    CStr(P_Date), P_MltplNo)


            If P_Rs.Fields("Cvb").Value <> "" Then
                P_Cvb = P_Rs.Fields("Cvb").Value
            Else
                P_Cvb = 0
            End If

            P_Rs.Close()

            P_Rs = SK_OpenDaoRecordset(P_Db, "PARAMETERS prmLike Text; Select Count(Sno) As Cvb From XXX Where Sno Like prmLike And Val(Mid(Sno," & _
                                P_SvLen & ")) Between " & P_Mfd & " And " & P_Mid & "", _
                                P_SvvMltplNo)

            If P_Rs.Fields("Cvb").Value <> "" Then
                P_Cvb1 = P_Rs.Fields("Cvb").Value
            Else
                P_Cvb1 = 0
            End If
            P_Rs.Close()

            P_Cv1 = Val(P_Cvb) + Val(P_Cvb1)

            If Val(P_Cv1) = Val(P_Cv) Then
                P_St = P_Mid
                P_Cv = Val(P_End) - Val(P_St) + 1
            Else
                P_St = P_Mfd
                P_End = P_Mid
                P_Cv = Val(P_End) - Val(P_St) + 1
            End If
        Loop

        ' Checks each remaining number in turn against both tables and returns the first one that
        ' neither table holds. The record count is only tested against zero.
        Do Until Val(P_St) = Val(P_End) + 1
            P_InvNo = P_Prf & P_St
            P_NewNo = Tbl & P_InvNo
            P_Gp = 0
            P_GpRc = 0
            P_Rs = SK_OpenDaoRecordset(P_Db, "PARAMETERS prmNo Text; Select * From " & Tbl & " Where " & Fd & " = prmNo", _
                                      P_InvNo)
            P_Gp = P_Rs.RecordCount
            P_Rs.Close()
            P_Rs = SK_OpenDaoRecordset(P_Db, "PARAMETERS prmNo Text; Select * From XXX Where Sno = prmNo", _
                                      P_NewNo)
            P_GpRc = P_Rs.RecordCount
            P_Rs.Close()

            If P_Gp = 0 And P_GpRc = 0 Then
                SK_MissingStrSnoDAO = P_InvNo
                Exit Do
            End If
            P_St = P_St + 1
        Loop
    End Function

    ''' <summary>
    ''' Opens a dynaset from a temporary, unnamed QueryDef. Values are assigned as strings, by
    ''' position, in the same order as the PARAMETERS clause, so callers must pass them in that
    ''' order.
    ''' </summary>
    Private Function SK_OpenDaoRecordset(ByVal P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByVal P_Sql As String, _
    ByVal ParamArray P_Values() As Object) As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim P_Qd As Microsoft.Office.Interop.Access.Dao.QueryDef = P_Db.CreateQueryDef("", P_Sql)
        For P_Ix As Integer = 0 To P_Values.Length - 1
            P_Qd.Parameters(P_Ix).Value = CStr(P_Values(P_Ix))
        Next
        Return P_Qd.OpenRecordset(Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
    End Function
End Module
