' Saves a hold document and prepares and totals its entry form. The header goes to table hold and
' each filled grid row goes to holddetail, with stock and godown quantities adjusted to match.
' HoldAdd picks its mode from the caption of Command2: "&Accept" adds a new header, while
' "&Modify" first puts the old detail quantities back into stock and deletes those rows, then
' writes the grid again. HoldCalTotal fills the gross field Text14, which HoldAdd later saves as
' gross. Every method uses On Error Resume Next, so a failing step is skipped and the rest still
' runs.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports ADODB

Imports System.Reflection
Imports System.Data.SqlClient
Imports Newtonsoft.Json

Partial Module Module3107


    ''' <summary>
    ''' Public and created when the module is first used; no method shown here reads it.
    ''' </summary>
    Public pmsessgballHold As New pmsEssGbNetAll

    ''' <summary>
    ''' Sets both date fields to today, takes Text5 and Text6 out of the tab order and puts focus on
    ''' the remarks box Text37. Clearing CausesValidation on Command3 lets it be clicked without
    ''' running validation on the focused control. The grid is resized last.
    ''' </summary>
    Sub SA_Prepare_PmsHold_Form(ByRef myform As Object)
        On Error Resume Next

        myform.Text6.Text = VB.Format(Today, "dd/MM/yyyy")
        myform.DTPicker1.Value = VB.Format(Today, "dd/MM/yyyy")
        myform.Text5.TabStop = False
        myform.Text6.TabStop = False

        myform.Text37.Focus()

        myform.Command3.CausesValidation = False

        Call SA_PmsHold_Grid_Resize(myform)

    End Sub

    ''' <summary>
    ''' The caller gets back, through userLogProduct, a new list holding one log entry for each
    ''' saved grid line; any list passed in is replaced.
    ''' </summary>
    Sub HoldAdd(Form3107 As Form3107, ByRef pmsFrmOInfohold As Object, Optional ByRef userLogProduct As List(Of UserLogModel) = Nothing)
        On Error Resume Next

        Dim Q, QS, QS1, S As String
        Dim Cost, pno1, pno2 As Integer
        Dim rs As Recordset = New Recordset
        Dim rs1 As Recordset = New Recordset
        Dim rs2 As Recordset = New Recordset
        Dim rs3 As Recordset = New Recordset
        Dim invno, OrdNo As String
        Dim time As String
        Dim D, lRCtr, lStartIndex, i As Integer
        Dim rem2, rem1 As String

        ' Val gives the leading number of the text, so "12A" becomes "12" and text with no leading
        ' number becomes "0".
        invno = Val(Form3107.Text5.Text)

        If rs.State = 1 Then rs.Close()
        QS = "Select * from hold where invno=" & invno & ""
        ' The static cursor supplies RecordCount, and the pessimistic lock lets rows be changed
        ' and written back.
        rs.Open(QS, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        If Form3107.Command2.Text = "&Accept" Then
            If rs.RecordCount > 0 Then rs.MoveLast()
            rs.AddNew()
        Else
            ' Modify needs an existing header; if none is found it warns and leaves with nothing
            ' written.
            If Form3107.Command2.Text = "&Modify" Then
                If rs.EOF = False Then
                    OrdNo = rs.Fields("invno").Value
                Else
                    MsgBox("No. Not Found")
                    Exit Sub
                End If
            End If
        End If
        ' The hold number is written only on a new row; in modify the stored number stays.
        If Form3107.Command2.Text = "&Accept" Then rs.Fields("invno").Value = Val(Form3107.Text5.Text)
        If DateFormatDll.Module1.IsMaskDateBlank(Form3107.Text6) Then
            rs.Fields("invdate").Value = True
        Else
            rs.Fields("invdate").Value = CDate(Form3107.Text6.Text)
        End If
        rs.Fields("noitem").Value = Val(Form3107.Text20.Text)
        ' Keeps two decimals, so 1234.5 is stored as "1234.50".
        rs.Fields("total").Value = VB.Format(Val(Form3107.Text12.Text), "########0.00")

        rem2 = ""
        rem1 = ""

        ' The remarks are split on carriage returns, and piece k, counting from 1, is taken from
        ' character k on. For "AB" & vbCrLf & "CD" the pieces are "AB" and vbLf & "CD", which give
        ' "AB" and "CD", so remarks holds "ABCD" cut to 80 characters. remarks2 keeps the full
        ' text.
        If RkCheckRemarksMultiline() = 1 Then
            rem2 = Form3107.Text37.Text.Trim
            Dim ArrRemarks() As String
            ArrRemarks = Split(rem2, Chr(13), , CompareMethod.Binary)
            Dim lRemarksLen As Integer
            lRemarksLen = UBound(ArrRemarks)

            lStartIndex = 0
            While lStartIndex <= lRemarksLen
                lRCtr = lRCtr + 1
                rem1 = rem1 & Mid$(ArrRemarks(lStartIndex), lRCtr)
                lStartIndex = lStartIndex + 1
            End While
            rem2 = Left$(rem1, 80)
            rs.Fields("remarks").Value = rem2
            rs.Fields("remarks2").Value = Form3107.Text37.Text
        Else
            rs.Fields("remarks").Value = Form3107.Text37.Text
        End If
        ' Both check boxes are stored as 1 or 0.
        If Form3107.Check1.Checked = True Then
            rs.Fields("postinginaccount").Value = 1
        Else
            rs.Fields("postinginaccount").Value = 0
        End If
        If Form3107.Check2.Checked = True Then
            rs.Fields("postinginreport").Value = 1
        Else
            rs.Fields("postinginreport").Value = 0
        End If
        rs.Fields("calculationon").Value = Form3107.Text3.Text
        rs.Fields("gross").Value = Val(Form3107.Text14.Text)
        If rs1.State = 1 Then rs1.Close()
        ' The detail rows for this number are opened before the mode test: modify reverses and
        ' deletes them, and new lines are added through this same recordset.
        QS1 = "Select * from holddetail where invno=" & invno & ""
        rs1.Open(QS1, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        If rs1.RecordCount > 0 Then rs1.MoveFirst()

        ' For each old line, quantity plus free quantity is added back to every stock row of that
        ' product whose trimmed batch matches. For example, old 10 + 2 on stock 50 gives 62. The
        ' line's godown stock is then reversed and the row deleted.
        If Form3107.Command2.Text = "&Modify" Then
            Do While rs1.EOF = False
                If rs2.State = 1 Then rs2.Close()
                time = "Select pno1,batchno,quantity from stock where pno1=" & Val(rs1.Fields("pno1").Value) & ""
                rs2.Open(time, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                Do Until rs2.EOF
                    Dim TMPBatch As String = String.Empty '5331 Gst
                    TMPBatch = IIf(IsDBNull(rs2.Fields("batchno").Value), "", rs2.Fields("batchno").Value)
                    Dim TMPBatchNo As String = String.Empty '5331 Gst
                    TMPBatchNo = IIf(IsDBNull(rs1.Fields("batchno").Value), "", rs1.Fields("batchno").Value)
                    If TMPBatch.Trim = TMPBatchNo.Trim Then
                        rs2.Fields("quantity").Value = rs2.Fields("quantity").Value + (rs1.Fields("quantity").Value + rs1.Fields("freequantity").Value)
                        rs2.Update()
                    End If
                    rs2.MoveNext()
                Loop
                ' S is a String here, so 10 + 2 becomes "12" before it is passed on.
                S = Val(rs1.Fields("quantity").Value.ToString) + Val(rs1.Fields("freequantity").Value.ToString)
                ' Called with 3 here and with 2 when new lines are added below.
                asUpdateGodownStockFromInvoice(rs1.Fields("godownname").Value, rs1.Fields("pno1").Value, rs1.Fields("batchno").Value, S, 3, 0, "")
                rs1.Delete()
                rs1.MoveNext()
            Loop
        End If
        userLogProduct = New List(Of UserLogModel)
        i = 1
        ' Starts at grid row 1; a row whose column 0 is empty writes nothing, though pno1 is still
        ' read from it.
        For i = 1 To Form3107.ListGrid.Rows - 1
            pno2 = -1
            If Form3107.ListGrid.TextMatrix(i, 0).Length > 0 Then rs1.AddNew()
            pno1 = Val(Form3107.ListGrid.TextMatrix(i, 10))
            If Form3107.ListGrid.TextMatrix(i, 0).Length > 0 Then
                rs1.Fields("invno").Value = Val(Form3107.Text5.Text)
                rs1.Fields("pno1").Value = Val(Form3107.ListGrid.TextMatrix(i, 10))
                rs1.Fields("freequantity").Value = Val(Form3107.ListGrid.TextMatrix(i, 6))
                rs1.Fields("quantity").Value = Val(Form3107.ListGrid.TextMatrix(i, 5))
                rs1.Fields("godownname").Value = CStr(Form3107.ListGrid.TextMatrix(i, 9))
                rs1.Fields("amount").Value = VB.Format(Val(Form3107.ListGrid.TextMatrix(i, 8)), "########0.00")
                rs1.Fields("rate").Value = Val(Form3107.ListGrid.TextMatrix(i, 7))
                rs1.Fields("batchtoprint").Value = CStr(Form3107.ListGrid.TextMatrix(i, 11))
                'vip16047 start    
                'this problem can occure due to two reasons 1: Form3107.ListGrid.TextMatrix(i, 3) contain Null value 2: Form3107.ListGrid.TextMatrix(i, 3) contains very blank string.
                If IsDate(CStr(Form3107.ListGrid.TextMatrix(i, 3))) Then
                    rs1.Fields("expdate").Value = CStr(Form3107.ListGrid.TextMatrix(i, 3))
                Else
                    rs1.Fields("expdate").Value = System.DBNull.Value
                End If
                'vip16047 end
                rs1.Fields("batchno").Value = CStr(Form3107.ListGrid.TextMatrix(i, 2))
                rs1.Fields("mrp").Value = CStr(Form3107.ListGrid.TextMatrix(i, 4))
                rs1.Fields("packing").Value = CStr(Form3107.ListGrid.TextMatrix(i, 1))
                rs1.Fields("productPos").Value = Val(Form3107.ListGrid.TextMatrix(i, 12))
                ' Godown stock for the new line uses quantity plus free quantity from columns 5
                ' and 6.
                asUpdateGodownStockFromInvoice(Trim(Form3107.ListGrid.TextMatrix(i, 9)), pno1, Trim(Form3107.ListGrid.TextMatrix(i, 2)), Val(Form3107.ListGrid.TextMatrix(i, 5)) + Val(Form3107.ListGrid.TextMatrix(i, 6)), 2, 0, "")

                Cost = 0
                If rs3.State = 1 Then rs3.Close()
                ' Every stock row of this product whose batch equals the trimmed grid batch loses
                ' quantity plus free. Only the grid side is trimmed here, unlike the modify loop.
                ' pno2 takes the value from the last matching row.
                Q = "Select pno1,pno2,batchno,quantity from stock where pno1=" & Val(pno1) & ""
                rs3.Open(Q, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                If rs3.EOF = False Then

                    Do Until rs3.EOF
                        Dim cmp As String = String.Empty '5331 Gst
                        cmp = IIf(IsDBNull(rs3.Fields("batchno").Value), "", rs3.Fields("batchno").Value)
                        If cmp = Form3107.ListGrid.TextMatrix(i, 2).Trim Then
                            rs3.Fields("quantity").Value = Val(rs3.Fields("quantity").Value.ToString) - (Val(Form3107.ListGrid.TextMatrix(i, 5)) + Val(Form3107.ListGrid.TextMatrix(i, 6)))
                            pno2 = rs3.Fields("pno2").Value
                            rs3.Update()
                            rs3.Update()
                            Cost = 1
                        End If
                        rs3.MoveNext()
                        If rs3.EOF Then Exit Do
                    Loop
                End If
                userLogProduct.Add(New UserLogModel(Val(Form3107.ListGrid.TextMatrix(i, 10)), Form3107.ListGrid.TextMatrix(i, 2), Val(Form3107.ListGrid.TextMatrix(i, 7)), 0, "N", Val(Form3107.ListGrid.TextMatrix(i, 12))))
                ' pno2 stays -1 when no stock row matched the batch.
                rs1.Fields("pno2").Value = pno2
                rs1.Update()
                rs1.Update()
            End If
        Next
        i = 1
        ' The header is written only after all detail rows.
        rs.Update()
        rs.Update()
        ' Extra information is saved only while its button is shown.
        If Form3107.cmdAddlInfo.Visible Then
            asSaveOtherInfoForm(pmsFrmOInfohold, Form3107.Text5.Text, "HOLD", 1)
        End If
        Dim objUnitHold As New pmsClsMultiUnit_UC
        ' The third argument is 0 for a new hold and 1 for a modified one.
        If Form3107.Command2.Text = "&Accept" Then
            objUnitHold.dmAcceptMultiUnit(Form3107.dtMUnitHold, Form3107.Text5.Text, 0, pmsEssGbTranType.Hold, 1, False)
        Else
            objUnitHold.dmAcceptMultiUnit(Form3107.dtMUnitHold, Form3107.Text5.Text, 1, pmsEssGbTranType.Hold, 1, False)
        End If

        Q = vbNullString
        Cost = 0
        pno1 = 0
        pno2 = 0
        i = 0
        S = vbNullString
        time = vbNullString
        QS1 = vbNullString
        lRCtr = 0
        lStartIndex = 0
        OrdNo = vbNullString
        QS = vbNullString
        invno = vbNullString
        D = 0
    End Sub


    ''' <summary>
    ''' Text9 gets Text23 × Text8, so 5 × 18 shows "90.00". Text14 gets Text12 unchanged but
    ''' formatted, so "250" shows "250.00".
    ''' </summary>
    Sub HoldCalTotal(ByVal Form3107 As Object)
        On Error Resume Next

        Dim tax, Tax1, Total, AddLess As Double

        Tax1 = Val(Form3107.Text23.Text) * Val(Form3107.Text8.Text)

        AddLess = 0

        Form3107.Text9.Text = VB.Format(Val(Tax1), "########0.00")

        Total = Val(Form3107.Text12.Text)

        tax = Total

        Form3107.Text14.Text = VB.Format(Val(tax), "########0.00")

        tax = 0

        Total = 0

        Tax1 = 0

    End Sub
End Module
