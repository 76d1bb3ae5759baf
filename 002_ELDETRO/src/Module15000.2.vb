' Fills a purchase form's rate boxes for the chosen product and prepares its cash/credit selector.
' MrpToOtherRatePurFirst reads the product id from the product box's AccessibleDescription and
' takes rates from the newest stock row that has any positive rate. It fills rates that are still
' zero by scaling them by MRP from later stock rows or from the product table Mytable8, then
' writes the formatted values into the form. P_CompAdd clears two boxes and fills Combo9 with Cash
' and Credit, choosing the default from a parameter. Both take the form late-bound and run under
' On Error Resume Next, so a failing line is skipped and the lines after it still run.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json
Imports System.Net.Http
Partial Module Module15000
    Public Sub MrpToOtherRatePurFirst(ByVal frmpur)
        On Error Resume Next
        ' Seek needs an active index, so this makes the later lookup by product id search
        ' PRODUCT1.
        Mytable8.Index = "PRODUCT1"
        Dim mymrp As Double
        Dim mysprd As String = String.Empty
        Dim mysale As Double
        Dim myfrate As Double
        Dim mytrade As Double
        Dim myinstrate As Double
        Dim mypid As Integer
        Dim myactualrate As Double
        myactualrate = 0
        Dim mypurrate As Double
        mypurrate = 0
        mysprd = frmpur.TextPrd.Text
        ' An empty product box leaves the form untouched.
        If mysprd = "" Then Exit Sub
        ' Val gives 0 for a blank or non-numeric description, so the query then asks for pno1 = 0.
        mypid = CInt(Val(frmpur.TextPrd.AccessibleDescription))
        Dim myrec As Microsoft.Office.Interop.Access.Dao.Recordset
        ' Sorting by entdate descending makes the first qualifying row the most recent stock
        ' entry.
        myrec = Db.OpenRecordset("select mrp,purchaserate,salerate,traderate,instrate,ActualRate,excise,PRateWExcise  from stock where pno1 = " & mypid.ToString.Trim & " order by entdate desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        Dim myexc As Double
        myexc = 0
        If myrec.RecordCount > 0 Then
            myrec.MoveFirst()
            While myrec.EOF = False
                ' A row counts only if at least one of its five rates is positive, so rows with
                ' all rates at zero are passed over.
                If Val(myrec.Fields("mrp").Value.ToString) > 0 Or Val(myrec.Fields("purchaserate").Value.ToString) > 0 Or Val(myrec.Fields("salerate").Value.ToString) > 0 Or Val(myrec.Fields("traderate").Value.ToString) > 0 Or Val(myrec.Fields("instrate").Value.ToString) > 0 Then
                    mymrp = Val(myrec.Fields("mrp").Value.ToString)
                    ' Styles 2 and 3 prefer a positive ActualRate and otherwise fall back to the
                    ' same excise logic as the other styles.
                    If Val(GetParameterDataTable("PurRateStyle", False, 0)) = 2 Or Val(GetParameterDataTable("PurRateStyle", False, 0)) = 3 Then
                        If Val(myrec.Fields("ActualRate").Value.ToString) > 0 Then
                            mypurrate = Val(myrec.Fields("ActualRate").Value.ToString)
                        Else
                            ' With excise, the rate is PRateWExcise if positive, else purchaserate
                            ' plus excise. For example, 100 + 12 with PRateWExcise 0 gives 112,
                            ' and myactualrate stays 0, so Text8 later shows 112 unchanged.
                            If Val(myrec.Fields("excise").Value.ToString) > 0 Then
                                If Val(myrec.Fields("PRateWExcise").Value.ToString) > 0 Then
                                    mypurrate = Val(myrec.Fields("PRateWExcise").Value.ToString)
                                Else
                                    mypurrate = Val(myrec.Fields("purchaseRate").Value.ToString) + Val(myrec.Fields("excise").Value.ToString)
                                End If
                                myactualrate = Val(myrec.Fields("PRateWExcise").Value.ToString)
                            Else
                                mypurrate = Val(myrec.Fields("purchaseRate").Value.ToString)
                            End If
                        End If
                    Else
                        If Val(myrec.Fields("excise").Value.ToString) > 0 Then
                            If Val(myrec.Fields("PRateWExcise").Value.ToString) > 0 Then
                                mypurrate = Val(myrec.Fields("PRateWExcise").Value.ToString)
                            Else
                                mypurrate = Val(myrec.Fields("purchaseRate").Value.ToString) + Val(myrec.Fields("excise").Value.ToString)
                            End If
                            myactualrate = Val(myrec.Fields("PRateWExcise").Value.ToString)
                        Else
                            mypurrate = Val(myrec.Fields("purchaserate").Value.ToString)
                        End If
                    End If
                    myfrate = Val(myrec.Fields("traderate").Value.ToString)
                    mysale = Val(myrec.Fields("salerate").Value.ToString)
                    myinstrate = Val(myrec.Fields("instrate").Value.ToString)
                    myexc = Val(myrec.Fields("excise").Value.ToString)
                    ' Leaving the loop here keeps the cursor on the chosen row, so the next loop
                    ' starts from that row rather than from the first one.
                    Exit While
                End If
                myrec.MoveNext()
            End While
        Else
            ' When there are no stock rows, only the MRP comes from the product table.
            Mytable8.Seek("=", mypid)
            If Mytable8.NoMatch = False Then
                mymrp = Val(Format(Val(Mytable8.Fields("mrp").Value.ToString), "########0.00"))
            End If
        End If

        ' Each remaining row with a positive mrp fills any rate still zero by the ratio of MRPs.
        ' For example, row mrp 50, purchaserate 40 and mymrp 60 give 40*60/50 = 48. With no rows,
        ' EOF is already true and this loop does nothing.
        Do Until myrec.EOF = True
            If Val(myrec.Fields("mrp").Value.ToString) > 0 Then
                If Val(myrec.Fields("purchaserate").Value.ToString) > 0 And mypurrate = 0 Then
                    mypurrate = Val(myrec.Fields("purchaserate").Value.ToString) * mymrp / Val(myrec.Fields("mrp").Value.ToString)
                End If
                If Val(myrec.Fields("traderate").Value.ToString) > 0 And myfrate = 0 Then
                    myfrate = Val(CDbl(myrec.Fields("traderate").Value.ToString) * mymrp) / Val(myrec.Fields("mrp").Value.ToString)
                End If
                If Val(myrec.Fields("salerate").Value.ToString) > 0 And mysale = 0 Then
                    mysale = Val(myrec.Fields("salerate").Value.ToString) * mymrp / Val(myrec.Fields("mrp").Value.ToString)
                End If
                If Val(myrec.Fields("instrate").Value.ToString) > 0 And myinstrate = 0 Then
                    myinstrate = Val(myrec.Fields("instrate").Value.ToString) * mymrp / Val(myrec.Fields("mrp").Value.ToString)
                End If
            End If
            myrec.MoveNext()
        Loop


        ' Tag holds a copy of the shown value next to the text.
        frmpur.Text23.Text = Format(mymrp, "########0.00")
        frmpur.Text23.Tag = frmpur.Text23.Text
        ' While NoMatch is False, the product table's rates fill anything still zero by the same
        ' MRP ratio. A zero mrp there can give 0/0, which is reset below.
        If Mytable8.NoMatch = False Then
            If mypurrate = 0 Then
                mypurrate = Val(Mytable8.Fields("purchaserate").Value.ToString) * mymrp / Val(Mytable8.Fields("mrp").Value.ToString)
            End If

            If myfrate = 0 Then
                myfrate = Val(Mytable8.Fields("traderate").Value.ToString) * mymrp / Val(Mytable8.Fields("mrp").Value.ToString)
            End If

            If mysale = 0 Then
                mysale = Val(Mytable8.Fields("salerate").Value.ToString) * mymrp / Val(Mytable8.Fields("mrp").Value.ToString)
            End If

            If myinstrate = 0 Then
                myinstrate = Val(Mytable8.Fields("instrate").Value.ToString) * mymrp / Val(Mytable8.Fields("mrp").Value.ToString)
            End If
        End If

        ' NaN is detected through its text form and replaced with 0 before display.
        If myexc.ToString.ToUpper = "NAN" Then myexc = 0
        If mypurrate.ToString.ToUpper = "NAN" Then mypurrate = 0
        If myfrate.ToString.ToUpper = "NAN" Then myfrate = 0
        If mysale.ToString.ToUpper = "NAN" Then mysale = 0
        If myinstrate.ToString.ToUpper = "NAN" Then myinstrate = 0
        ' A positive PRateWExcise from an excise branch splits the display. For example, 115 with
        ' excise 15 puts 100 in Text8, 115 in Text88 and 15 in Text60.
        If Not myactualrate = 0 Then
            frmpur.Text8.Text = DecimalUpto24Num(mypurrate - myexc)
            frmpur.Text8.Tag = frmpur.Text8.Text
            frmpur.Text88.Text = DecimalUpto24Num(mypurrate)
            frmpur.Text60.Text = myexc
        Else
            frmpur.Text8.Text = DecimalUpto24Num(mypurrate)
            frmpur.Text8.Tag = frmpur.Text8.Text
        End If
        frmpur.Text4.Text = DecimalUpto24Num(myfrate)
        frmpur.Text18.Text = DecimalUpto24Num(mysale)
        frmpur.Text18.Tag = frmpur.Text18.Text
        frmpur.Text16.Text = DecimalUpto24Num(myinstrate)
    End Sub
    Public Sub P_CompAdd(ByVal frmpur)
        On Error Resume Next
        frmpur.Text52.Text = ""
        frmpur.Text51.Text = ""
        ' Clearing first stops repeated calls from adding Cash and Credit twice.
        frmpur.Combo9.Items.Clear()
        frmpur.Combo9.Items.Add("Cash")
        frmpur.Combo9.Items.Add("Credit")
        ' Only the first matching parameter row is read, and with no row the combo text is left as
        ' it was.
        Dim myretstrparameteradvrec() As DataRow = GetParameter2DataTable("FieldName1 = 'DEFAULTCASHCREDITPUR'", False, 0, False)
        Dim mydefaultcashcredit As Integer
        If myretstrparameteradvrec.Length > 0 Then
            ' FieldValue1 is converted implicitly to Integer. A non-numeric value raises an error
            ' that is skipped, leaving 0, so Credit is chosen, as it is for any value other than
            ' 1.
            mydefaultcashcredit = myretstrparameteradvrec(0)("FieldValue1").ToString
            If mydefaultcashcredit = 1 Then
                frmpur.Combo9.Text = "Cash"
            Else
                frmpur.Combo9.Text = "Credit"
            End If
        End If
    End Sub

End Module
