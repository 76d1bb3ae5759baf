' Reads party data from the Footerdetail table through ADODB for a type list and an inclusive date
' range, and checks through an ADOX catalog whether a named table exists. Each function opens its
' own connection from the given connection string and closes it before returning.
' Sk_AccountInFooterdetail counts the distinct party codes, and Sk_AcNameInFooterdetail loads the
' matching party names into two-column arrays, sorted by name.
Imports ADODB
Imports System.Math
Imports CrystalDecisions.Shared
Imports Dorlelio.HeadCoding
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module2


    Public Function Sk_AccountInFooterdetail(P_Type As Object, P_Dt1 As Date, P_Dt2 As Date, constring As String) As Long

        ' Any failing step is passed over, so if the connection or query fails, the count stays 0
        ' and 0 is returned.
        On Error Resume Next

        Dim DB As New ADODB.Connection
        Dim MRs As ADODB.Recordset
        Dim P_Count As Integer
        Dim mystart As String, myend As String
        DB.Open(constring)

        mystart = String.Empty
        myend = String.Empty

        ' Dates are written month first because the query wraps them in # delimiters as date
        ' literals, and Between includes both end dates.
        mystart = Format(P_Dt1, "MM/dd/yyyy")
        myend = Format(P_Dt2, "MM/dd/yyyy")

        MRs = New ADODB.Recordset
        ' P_Type is placed straight into the In list, so it must already be a comma-separated list
        ' of type values.
        MRs.Open("Select Distinct Footerdetail.Pcode  From Footerdetail " &
                        " Where Footerdetail.type In (" & P_Type & ") And Footerdetail.mdate Between #" & mystart & "# And #" & myend & "#", DB, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Dim P_Recs As Integer = MRs.RecordCount

        P_Count = 0
        If P_Recs > 0 Then
            ' The result is the number of rows walked, one for each distinct Pcode that matches.
            Do While Not MRs.EOF
                P_Count = P_Count + 1
                MRs.MoveNext()
            Loop
        End If

        Sk_AccountInFooterdetail = P_Count

        MRs.Close()
        DB.Close()

    End Function

    Public Function Sk_AcNameInFooterdetail(P_Type As Object, P_Date1 As Date, P_Date2 As Date, constring As String, ByRef P_Marray(,) As Object, Optional P_Marray_SMan As Object(,) = Nothing, Optional P_Marray_GTot As Object(,) = Nothing, Optional P_Marray_Day As Object(,) = Nothing, Optional P_Marray_Tot As Object(,) = Nothing)

        On Error Resume Next
        Dim DB As New ADODB.Connection
        Dim MRs As ADODB.Recordset
        Dim P_Count, C_Rec As Integer
        Dim mystart As String, myend As String

        DB.Open(constring)

        mystart = String.Empty
        myend = String.Empty

        mystart = Format(P_Date1, "MM/dd/yyyy")
        myend = Format(P_Date2, "MM/dd/yyyy")


        MRs = New ADODB.Recordset

        MRs.Open("Select Distinct Party.Pname As Party  From Footerdetail " &
                        "INNER JOIN Party On Footerdetail.Pcode = Party.Pcode Where Footerdetail.type In (" & P_Type & ") And Footerdetail.mdate Between #" & mystart & "# And #" & myend & "# Order By Party.Pname ASC", DB, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        C_Rec = MRs.RecordCount
        ' The count becomes the highest index. For example, 3 parties give arrays sized (2,1),
        ' which is three rows of two columns. With no rows it is clamped to 0, so the arrays still
        ' have a single empty row.
        P_Count = C_Rec - 1

        If P_Count < 0 Then P_Count = 0
        ReDim P_Marray(P_Count, 1)

        ReDim P_Marray_SMan(P_Count, 1)
        ReDim P_Marray_GTot(P_Count, 1)
        ReDim P_Marray_Day(P_Count, 1)
        ReDim P_Marray_Tot(P_Count, 1)

        If C_Rec > 0 Then
            Dim i As Integer = 0
            While (Not MRs.EOF)

                ' Column 0 of each array gets the party name in row order, and column 1 is left
                ' empty here.
                P_Marray(i, 0) = MRs("Party").Value
                P_Marray_SMan(i, 0) = MRs("Party").Value
                P_Marray_GTot(i, 0) = MRs("Party").Value
                P_Marray_Day(i, 0) = MRs("Party").Value
                P_Marray_Tot(i, 0) = MRs("Party").Value
                i = i + 1
                MRs.MoveNext()
            End While
        End If
        MRs.Close()
        DB.Close()

    End Function

    Public Function MR_PMSCheckTable(ByRef tblName As String, ByRef constring As String, Optional ByRef ClearIfTableFound As Boolean = True) As Boolean

        On Error Resume Next

        Dim f, cat, con

        MR_PMSCheckTable = False

        ' The late-bound ADOX catalog lists the tables of the connected database, and names are
        ' compared without regard to case.
        cat = CreateObject("ADOX.Catalog")
        con = CreateObject("ADODB.Connection")
        con.open(constring)
        cat.activeconnection = con
        For Each f In cat.tables
            If LCase(f.Name) = LCase(tblName) Then
                ' Returns True at the first matching table name. If no table matches, the result
                ' stays False.
                MR_PMSCheckTable = True
                Exit Function

            End If

        Next
        cat = Nothing
        con = Nothing

    End Function

End Module
