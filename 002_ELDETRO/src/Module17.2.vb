' Copies customer records from a dBase IV folder into the party table held by mytable3, giving
' each new row the next party code. ImportCustomer asks for confirmation, a source folder, a
' prefix and a customer number. It reads the matching rows through an ADODB connection, and finds
' the highest existing code through the DAO database. While it runs, the index of mytable7 is
' switched to "group2", and it is set back to "group1" at the end.
Imports ADODB
Imports ELDETRO.Common
Imports System.Data.OleDb
Imports DAO = Microsoft.Office.Interop.Access.Dao
Partial Module Module17


    Public Sub ImportCustomer()
        On Error Resume Next
        Dim mchk As String = String.Empty
        Dim vRetPCode As Integer
        Dim vProdCode As String = String.Empty
        Dim vBatchCode As String = String.Empty
        Dim vCusCode As String = String.Empty
        Dim vGroupCode As String = String.Empty
        Dim mPath As String = String.Empty
        Dim mCvalue As MsgBoxResult
        Dim mStrSql As String = String.Empty
        Dim vSourceDb As String = String.Empty
        Dim Mrs4 As ADODB.Recordset = New ADODB.Recordset
        Dim Pname As String = String.Empty

        ' DefaultButton2 makes No the default answer, so pressing Enter cancels the import.
        mCvalue = MsgBox("Convert Customer ? ", MsgBoxStyle.Information + vbYesNo + MsgBoxStyle.DefaultButton2)
        If mCvalue = vbNo Then Exit Sub
        '###sales customer code
        mytable7.Index = "group2"
        Dim FB As New FolderBrowserDialog
        FB.ShowDialog()
        mPath = FB.SelectedPath
        If mPath = "" Then Exit Sub

        Dim ddb As New ADODB.Connection
        ' The Jet provider with dBase IV properties treats the chosen folder as the database, and
        ' each .dbf file in it as a table.
        vSourceDb = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mPath & ";Extended Properties=dBase IV"
        ddb = New ADODB.Connection
        ddb.Open(vSourceDb)

        pname = InputBox("Enter Prefix", "", "")
        vProdCode = pname & "product"
        vBatchCode = pname & "batch"
        vCusCode = "customer"
        vGroupCode = pname & "group"

        vRetPCode = 11       'This will be ptot

        ' Numbering continues from the highest existing party code; for example, a maximum of 57
        ' gives the new rows 58, 59 and so on. An empty table or a null maximum leaves the start
        ' at 11, so the first row gets 12.
        If mytable3.RecordCount > 0 Then
            mchk = "select max(party.pcode) as ptot from party"
            Dim vrs As DAO.Recordset
            vrs = db.OpenRecordset(mchk, DAO.RecordsetTypeEnum.dbOpenDynaset)

            If IsDBNull(vrs.Fields("pTot").Value) = False Then
                vRetPCode = vrs.Fields("pTot").Value
            Else
                vRetPCode = 11
            End If
        End If

        Dim mCusno As String = InputBox("Enter Customer No.", "", "")
        ' Only a numeric entry runs the query, because the value is placed into the SQL unquoted
        ' as a number.
        If mCusno <> "" AndAlso IsNumeric(mCusno.Trim()) Then

            mStrSql = "select " & vCusCode & ".* from " & vCusCode & " where cuscisno = " & mCusno.Trim() & " order by cuname"
            ' 3 and 2 are a static cursor and pessimistic locking; with a static cursor,
            ' RecordCount returns the real row count.
            Mrs4.Open(mStrSql, ddb, 3, 2)
            If Mrs4.RecordCount > 0 Then
                Mrs4.MoveFirst()

                Do While Mrs4.EOF <> True

                    mytable3.AddNew()

                    ' The code is raised before each insert, so every imported row gets a distinct
                    ' code above the earlier maximum.
                    vRetPCode = vRetPCode + 1
                    mytable3.Fields("pcode").Value = vRetPCode
                    mytable3.Fields("accounttype").Value = 1
                    mytable3.Fields("pname").Value = Mrs4.Fields("cuname").Value
                    mytable3.Fields("status").Value = "Continue"

                    mytable3.Fields("address1").Value = Mrs4.Fields("cuaddress1").Value
                    mytable3.Fields("address2").Value = Mrs4.Fields("cuaddress2").Value
                    ' ToString turns a null station into an empty string before it is trimmed.
                    mytable3.Fields("city").Value = Mrs4.Fields("custation").Value.ToString.Trim()
                    mytable3.Fields("contactperson").Value = Mrs4.Fields("cuperson").Value
                    mytable3.Fields("pincode").Value = Mrs4.Fields("cupincode").Value
                    mytable3.Fields("phone1").Value = Mrs4.Fields("cuphone").Value
                    mytable3.Fields("dlno").Value = Mrs4.Fields("cudlno").Value
                    mytable3.Fields("cstno").Value = Mrs4.Fields("cucstno").Value
                    mytable3.Fields("bstno").Value = Mrs4.Fields("custno").Value
                    mytable3.Fields("bname").Value = Mrs4.Fields("cubank").Value
                    mytable3.Fields("transport").Value = Mrs4.Fields("cutrans").Value
                    mytable3.Fields("creditdays").Value = Mrs4.Fields("cucreditdy").Value
                    mytable3.Fields("creditlimit").Value = Mrs4.Fields("cucrlimit").Value
                    mytable3.Fields("billingon").Value = "salerate"
                    mytable3.Update()

                    Mrs4.MoveNext()
                Loop
            End If

            MsgBox("Party Completed")
        End If

        mytable7.Index = "group1"
        Exit Sub
Err_Handler:
        MsgBox(Err.Description)
        Resume Next
    End Sub
End Module
