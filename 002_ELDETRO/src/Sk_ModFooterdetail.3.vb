' Keeps the Footerdetail table for a voucher in step with a form's grid and reads it back for
' reports. Saving first removes the rows stored under the voucher number and type. It then adds
' one row per grid line, turning the signed grid amount into a debit or a credit according to the
' form's type box. Reading either counts distinct Pcode values within a date range, or fills a
' report array with one signed amount per Pname and adds the same amount into four running-total
' arrays. Every routine runs under On Error Resume Next, so a failing statement is skipped rather
' than stopping the routine.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports System.Windows.Forms
Partial Module Sk_ModFooterdetail
    ''' <summary>
    ''' Replaces the stored footer rows for P_Mno and the type read from Text9 with the current grid
    ''' contents. P_Date is written into each new row as dd/MM/yyyy text, and P_PCODE goes to
    ''' Partycode through Val, so non-numeric text becomes 0.
    ''' </summary>
    Public Function Sk_AcceptFooterdetail(ByRef P_Frm As Object, ByRef P_Mno As Object, ByRef P_Date As Object, ByRef P_PCODE As Object)
        On Error Resume Next
        '*****************************************************
        Dim M_Amtper As Double, I As Integer, M_Type As Integer
        Dim M_Rono As String = String.Empty
        Dim mrs As Access.Dao.Recordset

        'row delete
        M_Rono = P_Frm.Text9.Text
        ' Text11 selects the sign convention below: 1 maps a positive grid amount to a debit, and
        ' any other value maps it to a credit.
        M_Type = P_Frm.Text11.Text

        ' Deleting first makes a save repeatable, so saving the same voucher twice leaves one set
        ' of rows, not two.
        Sk_DeleteFooterMno(P_Mno, P_Date, M_Rono)
        ' Row 0 is the header, so a grid with only that row writes nothing after the delete.
        If P_Frm.MSHFlexGrid1.Rows > 1 Then
            For I = 1 To P_Frm.MSHFlexGrid1.Rows - 1
                ' A fresh dynaset is opened for every grid line, used for one AddNew and then
                ' closed.
                mrs = Db.OpenRecordset("Select * From Footerdetail", Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                mrs.AddNew()
                mrs.Fields("mno").Value = P_Mno
                mrs.Fields("mdate").Value = Format(CDate(P_Date), "dd/MM/yyyy")
                mrs.Fields("type").Value = M_Rono
                mrs.Fields("Partycode").Value = Val(P_PCODE)
                ' Blank cells are skipped, so the field keeps its table default instead of
                ' receiving an empty string.
                If P_Frm.MSHFlexGrid1.TextMatrix(I, 5).ToString.Trim <> "" Then
                    mrs.Fields("Pcode").Value = P_Frm.MSHFlexGrid1.TextMatrix(I, 5)
                End If

                If P_Frm.MSHFlexGrid1.TextMatrix(I, 4).ToString.Trim <> "" Then
                    mrs.Fields("Remarks").Value = P_Frm.MSHFlexGrid1.TextMatrix(I, 4)
                End If

                If P_Frm.MSHFlexGrid1.TextMatrix(I, 1) <> "" Then
                    mrs.Fields("OnAmount").Value = Val(P_Frm.MSHFlexGrid1.TextMatrix(I, 1))
                End If

                If P_Frm.MSHFlexGrid1.TextMatrix(I, 2) <> "" Then
                    mrs.Fields("OnAmountPer").Value = Val(P_Frm.MSHFlexGrid1.TextMatrix(I, 2))
                End If

                M_Amtper = P_Frm.MSHFlexGrid1.TextMatrix(I, 3)

                ' Negative amounts are stored as their absolute value on the opposite side.
                ' Example: with type 1, -50 gives acctype Cr, Cramount 50 and Dramount 0; with any
                ' other type, -50 gives Dr and Dramount 50.
                If Val(M_Amtper) < 0 Then
                    M_Amtper = -1 * Val(M_Amtper)
                    If M_Type = 1 Then
                        mrs.Fields("acctype").Value = "Cr"
                    Else
                        mrs.Fields("acctype").Value = "Dr"
                    End If

                    If M_Type = 1 Then
                        mrs.Fields("Cramount").Value = Val(M_Amtper)
                    Else
                        mrs.Fields("Cramount").Value = 0
                    End If

                    If M_Type = 1 Then
                        mrs.Fields("Dramount").Value = 0
                    Else
                        mrs.Fields("Dramount").Value = Val(M_Amtper)
                    End If

                Else
                    ' Example for a non-negative amount: with type 1, 50 gives acctype Dr,
                    ' Dramount 50 and Cramount 0; otherwise it gives Cr with Cramount 50.
                    If M_Type = 1 Then
                        mrs.Fields("acctype").Value = "Dr"
                    Else
                        mrs.Fields("acctype").Value = "Cr"
                    End If

                    If M_Type = 1 Then
                        mrs.Fields("Dramount").Value = Val(P_Frm.MSHFlexGrid1.TextMatrix(I, 3))
                    Else
                        mrs.Fields("Dramount").Value = 0
                    End If

                    If M_Type = 1 Then
                        mrs.Fields("Cramount").Value = 0
                    Else
                        mrs.Fields("Cramount").Value = Val(P_Frm.MSHFlexGrid1.TextMatrix(I, 3))
                    End If

                End If

                ' Update stores the new row before the recordset is closed; closing without it
                ' would discard the pending AddNew.
                mrs.Update()
                If mrs IsNot Nothing Then
                    mrs.Close()
                End If
            Next I
        End If
        Exit Function
        MsgBox(Err.Description & " " & Err.Number)
        Resume Next
        M_Amtper = Nothing
        I = Nothing
        M_Type = Nothing
        M_Rono = Nothing
        mrs = Nothing
    End Function

    ''' <summary>
    ''' Removes every Footerdetail row matching both the voucher number and the type. Quotes in
    ''' either value are doubled so they stay inside the SQL string literals.
    ''' </summary>
    Public Sub Sk_DeleteFooterMno(ByRef P_Mno As Object, ByRef P_Date As Object, ByRef P_Type As Object)
        On Error Resume Next
        '*****************************************************
        Dim K As Integer
        Dim mSql As String = String.Empty, L_RsRecordset As New ADODB.Recordset
        mSql = "Select * From Footerdetail Where mno = '" & Replace(P_Mno & "", "'", "''") & "' And Type = '" & Replace(P_Type & "", "'", "''") & "'"
        ' Cursor type 3 and lock type 2 are the ADO static cursor and pessimistic locking, which
        ' give a usable RecordCount and allow Delete.
        L_RsRecordset.Open(mSql, G_Con, 3, 2)
        K = L_RsRecordset.RecordCount
        If K > 0 Then
            ' The deletes run inside one transaction on G_Con, which is committed only after the
            ' loop reaches EOF.
            G_Con.BeginTrans()
            Do While Not L_RsRecordset.EOF
                L_RsRecordset.Delete()
                L_RsRecordset.MoveNext()
            Loop
            G_Con.CommitTrans()
        End If

        If L_RsRecordset IsNot Nothing Then
            L_RsRecordset.Close()
        End If
        K = Nothing
        L_RsRecordset = Nothing
        mSql = Nothing
    End Sub

    ''' <summary>
    ''' Returns how many distinct Pcode values appear in rows whose type is in P_Type and whose
    ''' mdate falls between the two dates inclusive. P_Type is placed directly into the IN clause as
    ''' a list. The result is 0 when no rows match.
    ''' </summary>
    Public Function Sk_AccountInFooterdetail(ByRef P_Type As Object, ByRef P_Date1 As Object, ByRef P_Date2 As Object) As Integer
        On Error Resume Next
        '**********************************************************************
        Dim mSql As String = String.Empty
        Dim L_Date1 As Date
        Dim L_Date2 As Date, L_Count As Integer, L_Count2 As Integer
        ' The dates go through MM/dd/yyyy text because Access date literals between # signs are
        ' read month first.
        L_Date1 = Format(P_Date1, "MM/dd/yyyy")
        L_Date2 = Format(P_Date2, "MM/dd/yyyy")
        Dim L_RsRecordset As New ADODB.Recordset
        mSql = "Select Distinct Footerdetail.Pcode " & _
                " From Footerdetail " & _
                " Where Footerdetail.type In (" & P_Type & ")" & _
                " And Footerdetail.mdate Between #" & L_Date1 & "# And #" & L_Date2 & "#"
        L_RsRecordset.Open(mSql, G_Con, 3, 2)
        L_Count2 = L_RsRecordset.RecordCount
        L_Count = 0
        If L_Count2 > 0 Then
            ' The result comes from walking the records one by one; RecordCount serves only as the
            ' empty check.
            Do While Not L_RsRecordset.EOF
                L_Count = L_Count + 1
                L_RsRecordset.MoveNext()
            Loop
        End If
        Sk_AccountInFooterdetail = L_Count
        If L_RsRecordset IsNot Nothing Then
            L_RsRecordset.Close()
        End If
        L_Count = Nothing
        L_Count2 = Nothing
        L_Date1 = Nothing
        L_Date2 = Nothing
        L_RsRecordset = Nothing
        mSql = Nothing
        Exit Function
    End Function

    ''' <summary>
    ''' For each row of P_Marray, looks up the footer amount stored for P_Mno and P_Type against a
    ''' Pname. It writes that amount as text into column 1 of P_Marray and adds it into column 1 of
    ''' the four total arrays. P_Drtype 1 gives debits as positive and credits as negative, and any
    ''' other value reverses the signs.
    ''' </summary>
    Public Function Sk_AcValueInFooterdetail(ByRef P_Mno As Object, ByRef P_Type As Object, ByRef P_Drtype As Integer, ByRef P_Marray As Object, Optional ByRef P_Marray_SMan As Object = Nothing, Optional ByRef P_Marray_GTot As Object = Nothing, Optional ByRef P_Marray_Day As Object = Nothing, Optional ByRef P_Marray_Tot As Object = Nothing)
        On Error Resume Next
        '*************************************************************************************
        Dim M_CRAmount As Double, M_DRAmount As Double, L_Count As Integer
        Dim L_Pname As String = String.Empty
        'Drtype = 1 then Dr Formula ether Cr Formula, Else
        Dim L_Amount As Double, L_Pcode As Double
        Dim L_Alen As Double, L_Alenall As Double
        Dim mSql As String = String.Empty
        Dim L_RsRecordset As New ADODB.Recordset
        L_Alen = LBound(P_Marray)
        L_Alenall = UBound(P_Marray)
        For L_Pcode = L_Alen To L_Alenall
            L_Amount = 0
            ' Each read overwrites L_Pname, so the query uses the name from column 0 of
            ' P_Marray_Tot.
            L_Pname = P_Marray(L_Pcode, 0)
            L_Pname = P_Marray_SMan(L_Pcode, 0)
            L_Pname = P_Marray_GTot(L_Pcode, 0)
            L_Pname = P_Marray_Day(L_Pcode, 0)
            L_Pname = P_Marray_Tot(L_Pcode, 0)
            mSql = "Select Footerdetail.Cramount As Cramount, " & _
                    "Footerdetail.Dramount As dramount " & _
                    "From Footerdetail INNER JOIN Party On Footerdetail.Pcode = Party.Pcode " & _
                    "Where Footerdetail.mno = '" & Replace(P_Mno & "", "'", "''") & "' And Footerdetail.Type = '" & Replace(P_Type & "", "'", "''") & "' And Party.Pname = '" & Replace(L_Pname, "'", "''") & "'"

            L_RsRecordset.Open(mSql, G_Con, 3, 2)
            L_Count = L_RsRecordset.RecordCount
            ' Only the first matching record is read. When none match, L_Amount stays 0 and 0.00
            ' is still written.
            If L_Count > 0 Then
                If IsDBNull(L_RsRecordset.Fields("dramount").Value) = False Then
                    If L_RsRecordset.Fields("dramount").Value.ToString <> "" Then
                        M_DRAmount = L_RsRecordset.Fields("dramount").Value
                    Else
                        M_DRAmount = 0
                    End If
                Else
                    M_DRAmount = 0
                End If

                If IsDBNull(L_RsRecordset.Fields("cramount").Value) = False Then
                    If L_RsRecordset.Fields("cramount").Value.ToString <> "" Then
                        M_CRAmount = L_RsRecordset.Fields("cramount").Value
                    Else
                        M_CRAmount = 0
                    End If
                Else
                    M_CRAmount = 0
                End If

                ' When both sides are positive, the debit check runs last and wins. Example with
                ' P_Drtype 1: Cramount 30 and Dramount 0 give -30, while Cramount 30 and Dramount
                ' 20 give 20.
                If P_Drtype = 1 Then
                    If M_CRAmount > 0 Then
                        L_Amount = -1 * Val(M_CRAmount)
                    End If
                    If M_DRAmount > 0 Then
                        L_Amount = Val(M_DRAmount)
                    End If
                Else
                    If M_CRAmount > 0 Then
                        L_Amount = Val(M_CRAmount)
                    End If
                    If M_DRAmount > 0 Then
                        L_Amount = -1 * Val(M_DRAmount)
                    End If
                End If
            End If
            ' The same recordset object is reused, so it is closed on each pass before the next
            ' Open.
            If L_RsRecordset IsNot Nothing Then
                L_RsRecordset.Close()
            End If
            ' Format rounds to two decimals, so 12.5 becomes "12.50". The totals add the Val of
            ' that text, so they accumulate rounded amounts, while column 1 of P_Marray holds
            ' text.
            P_Marray(L_Pcode, 1) = Format(Val(L_Amount), "########0.00")
            P_Marray_SMan(L_Pcode, 1) = Val(P_Marray_SMan(L_Pcode, 1)) + Val(Format(Val(L_Amount), "########0.00"))
            P_Marray_GTot(L_Pcode, 1) = Val(P_Marray_GTot(L_Pcode, 1)) + Val(Format(Val(L_Amount), "########0.00"))
            P_Marray_Day(L_Pcode, 1) = Val(P_Marray_Day(L_Pcode, 1)) + Val(Format(Val(L_Amount), "########0.00"))
            P_Marray_Tot(L_Pcode, 1) = Val(P_Marray_Tot(L_Pcode, 1)) + Val(Format(Val(L_Amount), "########0.00"))
        Next L_Pcode
        M_CRAmount = Nothing
        M_DRAmount = Nothing
        L_Count = Nothing
        L_Pname = Nothing
        L_Amount = Nothing
        L_Pcode = Nothing
        L_RsRecordset = Nothing
        mSql = Nothing
    End Function

End Module
