' Loads a saved record, looked up by the number in Form305.Text5, into Form305 so it can be
' edited. The header row comes from Mytable305 through its "sale1" index and fills the text boxes.
' Matching detail rows from Mytable306 fill the MSHFlexList grid. The party is looked up in
' Mytable3, and the district comes from a DataTable query against G_Con. The method works on
' shared module-level recordsets and globals (Mytable305, Mytable306, Mytable3, chk, Menu305), so
' their Index must be set before each Seek. Callers can read Menu305 afterwards to tell a new
' entry (201) from an existing one (202).
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Data

Partial Module Module1400
    ''' <summary>
    ''' Fills Form305 from the stored record whose key is in Text5, using Tinv as the key for both
    ''' the header and the detail seeks. The extra-info form, dorlelioFrmOInfoSamDist, is refreshed
    ''' under the "SAMDIST" tag whenever cmdAddlInfo is visible, whether or not a record was found.
    ''' </summary>
    Public Sub SampleEditRead(ByVal Form305 As Form305, ByRef dorlelioFrmOInfoSamDist As Form)
        Dim Mytable53 As Access.Dao.Recordset
        Dim Tcode, TPcode, Tdist As Integer
        Dim Tinv As String = String.Empty
        Dim Tcount, i, j As Integer
        Dim Tchk1 As String = String.Empty
        Dim Tchk2 As String = String.Empty

        Mytable52.Index = "district1"
        chk = Form305.Text5.Text
        ' With an empty key there is no lookup at all: Menu305, the button captions and Command9
        ' keep whatever state they had, and only the extra-info form is refreshed.
        If chk = "" Then
            If Form305.cmdAddlInfo.Visible = True Then
                asReadOtherInfoForm(dorlelioFrmOInfoSamDist, Form305.Text5.Text, "SAMDIST", 1)
            End If
            Exit Sub
        End If
        Tinv = chk
        ' DAO Seek uses the index current at the time of the call, so "sale1" must be set first;
        ' the result is read later through NoMatch.
        Mytable305.Index = "sale1"
        Mytable305.Seek("=", Tinv)

        ' These defaults describe a new entry: Accept captions, Command9 disabled and Menu305 =
        ' 201. The block below overrides all four only when the seek finds the record.
        Form305.Command2.Text = "&Accept"
        Form305.Command4.Text = "Accept && &Print"
        Form305.Command9.Enabled = False
        Menu305 = 201
        If Mytable305.NoMatch = False Then
            Menu305 = 202
            Form305.Command2.Text = "&Modify"
            Form305.Command4.Text = "Modify && &Print"
            Form305.Command9.Enabled = True
            Form305.Text = "Sample Edit"

            ' Stored dates are shown as dd/MM/yyyy. A null date clears the box, except the challan
            ' and LR dates, which get the "  /  /    " mask text instead.
            If IsDBNull(Mytable305.Fields("invdate").Value) Then
                Form305.Text6.Text = ""
            Else
                Form305.Text6.Text = VB.Format(CDate(Mytable305.Fields("invdate").Value), "dd/MM/yyyy")
            End If

            If Not IsDBNull(Mytable305.Fields("challanno").Value) Then
                Form305.Text7.Text = Mytable305.Fields("challanno").Value
            Else : Form305.Text7.Text = ""
            End If
            If Not IsDBNull(Mytable305.Fields("challandate").Value) Then
                Form305.Text17.Text = VB.Format(CDate(Mytable305.Fields("challandate").Value), "dd/MM/yyyy")
            Else : Form305.Text17.Text = "  /  /    "

            End If
            ' Val on .ToString turns a DBNull into 0, because DBNull converts to an empty string
            ' and Val("") is 0. The same pattern is used for the numeric fields below:
            ' "########0.00" then shows 1234.5 as "1234.50" and a null as "0.00".
            Form305.Text20.Text = Val(Mytable305.Fields("noitem").Value.ToString)
            If Not IsDBNull(Mytable305.Fields("transport").Value) Then
                Form305.Text29.Text = Mytable305.Fields("transport").Value
            Else : Form305.Text29.Text = ""

            End If
            If Not IsDBNull(Mytable305.Fields("lrdate").Value) Then
                Form305.Text30.Text = VB.Format(CDate(Mytable305.Fields("lrdate").Value), "dd/MM/yyyy")
            Else : Form305.Text30.Text = "  /  /    "

            End If
            Form305.Text12.Text = Format(Val(Mytable305.Fields("total").Value.ToString), "########0.00")

            Form305.Text11.Text = Val(Mytable305.Fields("cashdiscountper").Value.ToString)
            Form305.Text10.Text = Format(Val(Mytable305.Fields("cashdiscount").Value.ToString), "########0.00")

            If Not IsDBNull(Mytable305.Fields("lrno").Value) Then
                Form305.Text26.Text = Mytable305.Fields("lrno").Value
            Else : Form305.Text26.Text = ""
            End If
            If Not IsDBNull(Mytable305.Fields("nofcases").Value) Then
                Form305.Text25.Text = Mytable305.Fields("nofcases").Value
            Else : Form305.Text25.Text = ""
            End If

            ' When RkCheckRemarksMultiline returns 1, both remark boxes are read from the memo
            ' columns; any other value reads the plain remarks and remarks2 columns.
            If RkCheckRemarksMultiline() = 1 Then
                If Not IsDBNull(Mytable305.Fields("remarksMemo").Value) Then
                    Form305.Text37.Text = Mytable305.Fields("remarksMemo").Value
                Else : Form305.Text37.Text = ""
                End If

                If Not IsDBNull(Mytable305.Fields("remarks2Memo").Value) Then
                    Form305.Text52.Text = Mytable305.Fields("remarks2Memo").Value
                Else : Form305.Text52.Text = ""
                End If

            Else
                If Not IsDBNull(Mytable305.Fields("remarks").Value) Then
                    Form305.Text37.Text = Mytable305.Fields("remarks").Value
                Else : Form305.Text37.Text = ""
                End If

                If Not IsDBNull(Mytable305.Fields("remarks2").Value) Then
                    Form305.Text52.Text = Mytable305.Fields("remarks2").Value
                Else : Form305.Text52.Text = ""
                End If

            End If

            If Not IsDBNull(Mytable305.Fields("promocycle").Value) Then
                Form305.Text53.Text = Mytable305.Fields("promocycle").Value
            Else : Form305.Text53.Text = ""
            End If

            If Not IsDBNull(Mytable305.Fields("frieght").Value) Then
                Form305.Text31.Text = Mytable305.Fields("frieght").Value
            Else : Form305.Text31.Text = ""
            End If
            Form305.Text14.Text = Format(Val(Mytable305.Fields("gross").Value.ToString), "########0.00")
            If Not IsDBNull(Mytable305.Fields("orderno").Value) Then
                Form305.Text24.Text = Mytable305.Fields("orderno").Value
            Else : Form305.Text24.Text = ""
            End If
            If Not IsDBNull(Mytable305.Fields("orderdate").Value) Then
                Form305.Text22.Text = VB.Format(CDate(Mytable305.Fields("orderdate").Value), "dd/MM/yyyy")
            Else : Form305.Text22.Text = ""
            End If
            If Not IsDBNull(Mytable305.Fields("lrno").Value) Then
                Form305.Text26.Text = Mytable305.Fields("lrno").Value
            Else : Form305.Text26.Text = ""
            End If
            If Not IsDBNull(Mytable305.Fields("bank").Value) Then
                Form305.Text16.Text = Mytable305.Fields("bank").Value
            Else : Form305.Text16.Text = ""
            End If
            If Not IsDBNull(Mytable305.Fields("rdpermit").Value) Then
                Form305.Text44.Text = Mytable305.Fields("rdpermit").Value
            Else : Form305.Text44.Text = ""
            End If
            If Not IsDBNull(Mytable305.Fields("privatemark").Value) Then
                Form305.Text54.Text = Mytable305.Fields("privatemark").Value
            Else : Form305.Text54.Text = ""
            End If
            ' Tdist holds the district number and is used only by the district combo lookup near
            ' the end; a null value becomes 0.
            If Not IsDBNull(Mytable305.Fields("headqtr").Value) Then
                Tdist = Mytable305.Fields("headqtr").Value
            Else : Tdist = 0
            End If
            Form305.Text40.Text = Format(Val(Mytable305.Fields("prodwisetax").Value.ToString), "########0.00")
            Form305.Text4.Text = Format(Val(Mytable305.Fields("prodwisediscount").Value.ToString), "########0.00")
            ' Check1 and Check2 are both set from the same postinginaccount column, so they always
            ' show the same state after loading.
            If Mytable305.Fields("postinginaccount").Value = True Then
                Form305.Check1.Checked = True
            Else : Form305.Check1.Checked = False

            End If

            If Mytable305.Fields("postinginaccount").Value = True Then
                Form305.Check2.Checked = True
            Else : Form305.Check2.Checked = False

            End If

            ' Only invoicetype values 1 (Cash) and 2 (Credit) are mapped; any other value leaves
            ' Combo9 showing its previous text.
            If Mytable305.Fields("invoicetype").Value = 1 Then
                Form305.Combo9.Text = "Cash"
            ElseIf Mytable305.Fields("invoicetype").Value = 2 Then
                Form305.Combo9.Text = "Credit"
            End If


            If Not IsDBNull(Mytable305.Fields("duedate").Value) Then
                Form305.Text18.Text = VB.Format(CDate(Mytable305.Fields("duedate").Value), "dd/MM/yyyy")
            Else : Form305.Text18.Text = ""
            End If

            ' Seek on "saledetail1" places the cursor on the first detail row for Tinv. The loop
            ' then walks forward and copies only rows whose invno equals Tinv, so rows after that
            ' block are read and skipped until EOF.
            If Mytable306.RecordCount > 0 Then Mytable306.MoveFirst()
            Mytable306.Index = "saledetail1"
            Mytable306.Seek("=", Tinv)
            ' The grid is resized before any rows are added, so the row arithmetic below starts
            ' from the grid's state after this call.
            dmResizeSampleDetailGrid(Form305.MSHFlexList)

            Do While Not Mytable306.EOF
                j = 0
                If Mytable306.Fields("invno").Value = Tinv Then
                    ' Tcount is the index of the current last row. Adding one row makes the data
                    ' go into that row and leaves the new row empty at the bottom. For example,
                    ' with Rows = 2, Tcount = 1 and Rows becomes 3: row 1 is filled and row 2
                    ' stays blank.
                    Tcount = Form305.MSHFlexList.Rows - 1
                    Form305.MSHFlexList.Rows = Form305.MSHFlexList.Rows + 1
                    ' Column 0 shows the product name that SK_CodeStr looks up in the product
                    ' table from pno1; the raw pno1 is also kept in column 18.
                    Form305.MSHFlexList.set_TextMatrix(Tcount, 0, SK_CodeStr("pname", "Pno1", Mytable306.Fields("pno1").Value, "product", G_Con))

                    If Not IsDBNull(Mytable306.Fields("packing").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 1, Mytable306.Fields("packing").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 1, "")

                    End If
                    If Not IsDBNull(Mytable306.Fields("batchno").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 2, Mytable306.Fields("batchno").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 2, "")

                    End If
                    Form305.MSHFlexList.set_TextMatrix(Tcount, 3, Format(Val(Mytable306.Fields("mrp").Value.ToString), "########0.00"))
                    If Not IsDBNull(Mytable306.Fields("quantity").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 4, Mytable306.Fields("quantity").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 4, "")

                    End If
                    If Not IsDBNull(Mytable306.Fields("freequantity").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 5, Mytable306.Fields("freequantity").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 5, "")

                    End If
                    If Not IsDBNull(Mytable306.Fields("repqty").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 6, Mytable306.Fields("repqty").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 6, "")

                    End If

                    If Not IsDBNull(Mytable306.Fields("rate").Value) Then
                        ' Rate and original rate go through DecimalUpto24Num rather than the fixed
                        ' two-decimal format used for mrp, amount, discount and tax.
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 7, DecimalUpto24Num(Mytable306.Fields("rate").Value))
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 7, "")

                    End If
                    If Not IsDBNull(Mytable306.Fields("discountper").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 8, Mytable306.Fields("discountper").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 8, "")

                    End If
                    If Not IsDBNull(Mytable306.Fields("amount").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 9, Format(Val(Mytable306.Fields("amount").Value), "########0.00"))
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 9, "")

                    End If
                    If Not IsDBNull(Mytable306.Fields("expdate").Value) Then
                        ' Expiry is shown as a full dd/MM/yyyy date when UseDateInDMY is set,
                        ' otherwise as month and year only (MM/yyyy).
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 10, Format(Mytable306.Fields("expdate").Value, If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 10, "")

                    End If
                    Form305.MSHFlexList.set_TextMatrix(Tcount, 11, Format(Val(Mytable306.Fields("discount").Value.ToString), "########0.00"))
                    If Not IsDBNull(Mytable306.Fields("taxper").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 12, Mytable306.Fields("taxper").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 12, "")

                    End If
                    Form305.MSHFlexList.set_TextMatrix(Tcount, 13, Format(Val(Mytable306.Fields("tax").Value.ToString), "########0.00"))
                    If Not IsDBNull(Mytable306.Fields("scheme").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 14, Mytable306.Fields("scheme").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 14, "")

                    End If
                    If Not IsDBNull(Mytable306.Fields("orgrate").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 15, DecimalUpto24Num(Mytable306.Fields("orgrate").Value))
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 15, "")

                    End If
                    If Not IsDBNull(Mytable306.Fields("batchtoprint").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 16, Mytable306.Fields("batchtoprint").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 16, "")

                    End If
                    If Not IsDBNull(Mytable306.Fields("godownname").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 17, Mytable306.Fields("godownname").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 17, "")
                    End If
                    If Not IsDBNull(Mytable306.Fields("pno1").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 18, Mytable306.Fields("pno1").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 18, "")
                    End If
                    If Not IsDBNull(Mytable306.Fields("ProdDetail").Value) Then
                        Form305.MSHFlexList.set_TextMatrix(Tcount, 19, Mytable306.Fields("ProdDetail").Value)
                    Else : Form305.MSHFlexList.set_TextMatrix(Tcount, 19, "")
                    End If
                End If
                Mytable306.MoveNext()
                If Mytable306.EOF = True Then Exit Do
            Loop

            ' A null party code becomes 0, and 0 is then used as the key for the party seek.
            If Not IsDBNull(Mytable305.Fields("pcode").Value) Then
                TPcode = Mytable305.Fields("pcode").Value
            Else : TPcode = 0
            End If

            ' Combo2 text is built as the party name, three spaces and the trimmed code. The
            ' district combo below is matched with the same "name   code" pattern.
            Mytable3.Index = "party1"
            Mytable3.Seek("=", TPcode)
            If Mytable3.NoMatch = False Then
                Form305.Combo2.Text = Mytable3.Fields("pname").Value & "   " & Mytable3.Fields("pcode").Value.ToString().Trim()
                If Not IsDBNull(Mytable3.Fields("address1").Value) Then
                    Form305.Text2.Text = Mytable3.Fields("address1").Value
                Else : Form305.Text2.Text = ""
                End If
                If Not IsDBNull(Mytable3.Fields("city").Value) Then
                    Form305.Text3.Text = Mytable3.Fields("city").Value
                Else : Form305.Text3.Text = ""
                End If
            End If

            ' billingon is taken from the saved record first. If it is blank, it falls back to the
            ' billingon of the current Mytable3 row, which the party seek just above tried to
            ' position.
            If Not IsDBNull(Mytable305.Fields("billingon").Value) Then
                Form305.Combo25.Text = Mytable305.Fields("billingon").Value
            Else : Form305.Combo25.Text = ""
            End If
            If Form305.Combo25.Text.Trim = "" Then
                Form305.Combo25.Text = Mytable3.Fields("billingon").Value
            End If

            ' The record's own address1 and address2 overwrite the party address and city written
            ' above, so the saved values win, even when they are null and the boxes end up empty.
            If Not IsDBNull(Mytable305.Fields("address1").Value) Then
                Form305.Text2.Text = Mytable305.Fields("address1").Value
            Else : Form305.Text2.Text = ""
            End If
            If Not IsDBNull(Mytable305.Fields("address2").Value) Then
                Form305.Text3.Text = Mytable305.Fields("address2").Value
            Else : Form305.Text3.Text = ""
            End If

            ' Every district row is loaded and then filtered in memory. Tdist is compared as a
            ' quoted string, so Tdist = 7 becomes the filter "districtno = '7'".
            Dim TdtblDist As DataTable = pmsFillDataTable("Select * from district order by districtname Asc", G_Con.ConnectionString)
            Dim TdrDist As DataRow() = TdtblDist.Select("districtno = '" & Tdist & "'")

            ' The "name   number" text is compared to each Combo7 item without regard to case, and
            ' the first match is selected. If no item matches, the current selection stays as it
            ' is.
            If (TdrDist.Length() > 0) Then
                Dim strtDist As String = TdrDist(0).Item("districtname").ToString.Trim & "   " & TdrDist(0).Item("districtno").ToString.Trim
                Dim count As Int32 = 0
                If (Form305.Combo7.Items.Count > 0) Then
                    For count = 0 To Form305.Combo7.Items.Count - 1
                        If UCase(VB6.GetItemString(Form305.Combo7, count)) = UCase(strtDist) Then
                            Form305.Combo7.SelectedIndex = count
                            ' DoEvents processes pending window messages right after the selection
                            ' change, before the loop exits.
                            Application.DoEvents()
                            Exit For
                        End If
                    Next
                End If
            Else
                ' A district number with no district row clears the combo text instead of leaving
                ' the previous district shown.
                Form305.Combo7.Text = ""
            End If
        End If
        ' This runs both after a successful load and after a failed seek, so the extra-info form
        ' is refreshed for every non-empty key.
        If Form305.cmdAddlInfo.Visible = True Then
            asReadOtherInfoForm(dorlelioFrmOInfoSamDist, Form305.Text5.Text, "SAMDIST", 1)
        End If
        Mytable53 = Nothing
        Tcode = 0
        TPcode = 0
        Tdist = 0
        Tinv = Nothing
        Tcount = 0
        i = 0
        j = 0
        Tchk1 = Nothing
        Tchk2 = Nothing
    End Sub

End Module
