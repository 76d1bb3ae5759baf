' Fills the sale entry form from stored data, or readies it for a new entry when the number box
' Text5 is empty. A number in Text5 is looked up in the header table Mytable4103. When it is
' found, the header fields go to the text boxes, each detail row in Mytable4104 becomes one item
' in each of the parallel list boxes, product names come from Mytable8 and party details from
' Mytable3. Menu4103 is set to 202 with Modify captions when the record is found, or 201 with
' Accept captions otherwise. Callers presumably branch on that value when the buttons are pressed.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.PowerPacks
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Math
Imports Microsoft.Office.Interop
Imports Microsoft.Vbe.Interop
Imports Microsoft.Vbe.Interop.Forms
Imports System.Reflection
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Office.Interop.Word
Imports System.Runtime.InteropServices.Marshal
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access.Dao

Partial Module Module4103
	Public Sub ReplaceOutEditRead(Form4103 As Object)
		' Any statement that raises an error is skipped and the fill goes on, so a bad field
		' leaves its box unchanged rather than stopping the load. Assigning a null field straight
		' to Text (for example noitem, remarks or orderno) is one such case.
		On Error Resume Next
		Dim id1 As Integer
		Dim id2 As Integer
		Dim Rs As Integer
		Dim Sno1 As Double
		Dim batchtempn As Integer

		' chk is not declared here, so it is shared module state.
		chk = Form4103.Text5.Text
		If chk = "" Then
			Menu4103 = 201
			Form4103.Command2.Text = "&Accept"
			Form4103.Command4.Text = "Accept && &Print"

		Else
			' Val reads only the leading digits, so "125A" seeks 125, and text that does not start
			' with a digit seeks 0.
			id1 = Val(chk)
			Mytable4103.Index = "sale1"
			' Seek moves the current record to the match on index sale1; NoMatch reports whether
			' one was found. All the Fields reads below depend on that position.
			Mytable4103.Seek("=", id1)
			If Not Mytable4103.NoMatch Then
				If IsDBNull(Mytable4103.Fields("invdate").Value) Then
					Form4103.Text6.Text = ""
				Else
					Form4103.Text6.Text = Format(Mytable4103.Fields("invdate").Value, "dd/MM/yyyy")
				End If
				If Not IsDBNull(Mytable4103.Fields("challanno").Value) Then
					Form4103.Text7.Text = Mytable4103.Fields("challanno").Value
				Else
					Form4103.Text7.Text = ""
				End If
				If IsDBNull(Mytable4103.Fields("challandate").Value) Then
					Form4103.Text17.Text = ""
				Else
					Form4103.Text17.Text = Format(Mytable4103.Fields("challandate").Value, "dd/MM/yyyy")
				End If
				Form4103.Text20.Text = Mytable4103.Fields("noitem").Value
				If Not IsDBNull(Mytable4103.Fields("transport").Value) Then
					Form4103.Text29.Text = Mytable4103.Fields("transport").Value
				Else
					Form4103.Text29.Text = ""
				End If
				If IsDBNull(Mytable4103.Fields("lrdate").Value) Then
					Form4103.Text30.Text = ""
				Else
					Form4103.Text30.Text = Format(Mytable4103.Fields("lrdate").Value, "dd/MM/yyyy")
				End If
				' The format pads to two decimals with at least one integer digit, so 1234.5 shows
				' as "1234.50".
				Form4103.Text12.Text = Format(Mytable4103.Fields("total").Value, "########0.00")
				' ToString on a null field gives "", and Val("") is 0, so a null tax shows as
				' "0.00" instead of raising an error.
				Form4103.Text40.Text = Format(Val(Mytable4103.Fields("prodwisetax").Value.ToString), "########0.00")
				Form4103.Text4.Text = Format(Val(Mytable4103.Fields("prodwisediscount").Value.ToString), "########0.00")
				Form4103.Text11.Text = Mytable4103.Fields("cashdiscountper").Value
				Form4103.Text10.Text = Format(Val(Mytable4103.Fields("cashdiscount").Value.ToString), "########0.00")
				If Not IsDBNull(Mytable4103.Fields("lrno").Value) Then
					Form4103.Text26.Text = Mytable4103.Fields("lrno").Value
				Else
					Form4103.Text26.Text = ""
				End If
				If Not IsDBNull(Mytable4103.Fields("nofcases").Value) Then
					Form4103.Text25.Text = Mytable4103.Fields("nofcases").Value
				Else
					Form4103.Text25.Text = ""
				End If

				' RkCheckRemarksMultiline decides which of the two remarks columns fills Text37.
				If RkCheckRemarksMultiline() = 1 Then
					Form4103.Text37.Text = Mytable4103.Fields("remarks2").Value
				Else
					Form4103.Text37.Text = Mytable4103.Fields("remarks").Value
				End If
				If Not IsDBNull(Mytable4103.Fields("frieght").Value) Then
					Form4103.Text31.Text = Mytable4103.Fields("frieght").Value
				Else
					Form4103.Text31.Text = ""
				End If
				Form4103.Text14.Text = Format(Val(Mytable4103.Fields("gross").Value.ToString), "########0.00")
				Form4103.Text24.Text = Mytable4103.Fields("orderno").Value
				If IsDBNull(Mytable4103.Fields("orderdate").Value) Then
					Form4103.Text22.Text = ""
				Else
					Form4103.Text22.Text = Format(Mytable4103.Fields("orderdate").Value, "dd/MM/yyyy")
				End If
				If Not IsDBNull(Mytable4103.Fields("lrno").Value) Then
					Form4103.Text26.Text = Mytable4103.Fields("lrno").Value
				Else
					Form4103.Text26.Text = ""
				End If
				If Not IsDBNull(Mytable4103.Fields("transport").Value) Then
					Form4103.Text29.Text = Mytable4103.Fields("transport").Value
				Else
					Form4103.Text29.Text = ""
				End If
				If Not IsDBNull(Mytable4103.Fields("bank").Value) Then
					Form4103.Text16.Text = Mytable4103.Fields("bank").Value
				Else
					Form4103.Text16.Text = ""
				End If


				If Not IsDBNull(Mytable4103.Fields("rdpermit").Value) Then
					Form4103.Text44.Text = Mytable4103.Fields("rdpermit").Value
				Else
					Form4103.Text44.Text = ""
				End If


				' Check1 and Check2 are both driven by the same postinginaccount field; a null
				' value leaves each of them unchecked.
				If Not IsDBNull(Mytable4103.Fields("postinginaccount").Value) Then
					If Mytable4103.Fields("postinginaccount").Value = True Then
						Form4103.Check1.Checked = True
					Else
						Form4103.Check1.Checked = False
					End If
				Else
					Form4103.Check1.Checked = False
				End If


				If Not IsDBNull(Mytable4103.Fields("postinginaccount").Value) Then
					If Mytable4103.Fields("postinginaccount").Value = True Then
						Form4103.Check2.Checked = True
					Else
						Form4103.Check2.Checked = False
					End If
				Else
					Form4103.Check2.Checked = False
				End If

				Dim Inv_Type As Integer
				Inv_Type = 0
				' IIf evaluates both branches, but the null test picks 0. Only 1 and 2 set Combo9,
				' so any other value leaves its current text.
				Inv_Type = IIf(IsDBNull(Mytable4103.Fields("invoicetype").Value), 0, Mytable4103.Fields("invoicetype").Value)
				If Inv_Type = 1 Then
					Form4103.Combo9.Text = "Cash"
				ElseIf Inv_Type = 2 Then
					Form4103.Combo9.Text = "Credit"
				End If


				If Not IsDBNull(Mytable4103.Fields("roundedoff").Value) Then
					Form4103.Text52.Text = Mytable4103.Fields("roundedoff").Value
				Else
					Form4103.Text52.Text = ""
				End If
				If IsDBNull(Mytable4103.Fields("duedate").Value) Then
					Form4103.Text18.Text = ""
				Else
					Form4103.Text18.Text = Format(Mytable4103.Fields("duedate").Value, "dd/MM/yyyy")
				End If
				' Both the move to the first row and the Seek on saledetail1 put the cursor on the
				' first detail row for this number before the scan below.
				If Mytable4104.RecordCount > 0 Then
					Mytable4104.MoveFirst()
				End If
				Mytable4104.Index = "saledetail1"
				Mytable4104.Seek("=", id1)
				' The scan goes forward to the end of the table, keeping only rows whose invno
				' equals id1. Each kept row adds one entry to each list, so the same index refers
				' to the same line across List2 to List21.
				Do While Not Mytable4104.EOF
					Sno1 = 0
					Dim INVNumber As String = String.Empty
					INVNumber = IIf(IsDBNull(Mytable4104.Fields("invno").Value), "", Mytable4104.Fields("invno").Value)

					If CDbl(INVNumber) = id1 Then
						batchtempn = Mytable4104.Fields("pno1").Value
						Mytable8.Index = "product1"
						Mytable8.Seek("=", batchtempn)
						If Not Mytable8.NoMatch Then
							Form4103.List1.Items.Add(Mytable8.Fields("pname").Value)
							' The product number is stored as item data alongside the displayed
							' name, so a selected line can be traced back to its product.
							VB6.SetItemData(Form4103.List1, Form4103.List1.Items.Count - 1, Mytable8.Fields("pno1").Value.ToString.Trim)
						Else
						End If
						Form4103.List3.Items.Add(Mytable4104.Fields("batchno").Value)
						If IsDBNull(Mytable4104.Fields("expdate").Value) Then
							Form4103.List7.Items.Add("")
						Else
							' The expiry format follows UseDateInDMY, so 31 March 2025 shows as
							' "31/03/2025" in one case and "03/2025" in the other.
							Form4103.List7.Items.Add(Format(Mytable4104.Fields("expdate").Value, If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
						End If
						Form4103.List4.Items.Add(Mytable4104.Fields("quantity").Value)
						Form4103.List6.Items.Add(Format(Mytable4104.Fields("amount").Value, "########0.00"))
						Form4103.List2.Items.Add(Mytable4104.Fields("freequantity").Value)
						Form4103.List5.Items.Add(DecimalUpto24Num(Mytable4104.Fields("rate").Value))
						Form4103.List8.Items.Add(Mytable4104.Fields("discountper").Value)
						Form4103.List9.Items.Add(Format(Mytable4104.Fields("discount").Value, "########0.00"))
						Form4103.List10.Items.Add(Mytable4104.Fields("taxper").Value)

						Form4103.List13.Items.Add(Mytable4104.Fields("godownname").Value)


						Form4103.List11.Items.Add(Format(Mytable4104.Fields("tax").Value, "########0.00"))

						Form4103.List12.Items.Add(Mytable4104.Fields("batchtoprint").Value)
						If IsDBNull(Mytable4104.Fields("orgrate").Value) Then
							Form4103.List15.Items.Add("")
						Else
							' A null original rate adds an empty entry rather than 0, so the list
							' keeps its place in step with the others.
							Form4103.List15.Items.Add(DecimalUpto24Num(Val(Mytable4104.Fields("orgrate").Value.ToString)))
						End If

						Form4103.List16.Items.Add(Mytable4104.Fields("scheme").Value)


						Form4103.List17.Items.Add(Format(Val(Mytable4104.Fields("mrp").Value.ToString), "########0.00"))
						Form4103.List21.Items.Add(Mytable4104.Fields("packing").Value)
						Form4103.listposition.items.Add(Mytable4104.Fields("ProductPos").Value)

					End If

					' The EOF check after MoveNext leaves the loop at once instead of waiting for
					' the next test at Do While.
					Mytable4104.MoveNext()
					If Mytable4104.EOF Then Exit Do
				Loop


				' The header's pcode links to the party table through index party1, which supplies
				' the name, the code and a first address and city.
				id2 = Mytable4103.Fields("pcode").Value
				Mytable3.Index = "party1"
				Mytable3.Seek("=", id2)
				If Not Mytable3.NoMatch Then
					Form4103.txtParty.Text = Mytable3.Fields("pname").Value
					Form4103.txtPcode.Text = Mytable3.Fields("pcode").Value.ToString
					Form4103.Text2.Text = IIf(IsDBNull(Mytable3.Fields("address1").Value), "", Mytable3.Fields("address1").Value)
					Form4103.Text3.Text = IIf(IsDBNull(Mytable3.Fields("city").Value), "", Mytable3.Fields("city").Value)
				End If
				Form4103.Command2.Text = "&Modify"
				Form4103.Command4.Text = "Modify && &Print"

				' Only this branch sets 202, together with the Modify captions.
				Menu4103 = 202
			Else
				Menu4103 = 201
				Form4103.Command2.Text = "&Accept"
				Form4103.Command4.Text = "Accept && &Print"
			End If
			' Text2 and Text3 are overwritten here from the header's own address1 and address2,
			' replacing the party values set above. This happens whenever the table holds any
			' record.
			If Val(Mytable4103.RecordCount) > 0 Then
				Form4103.Text2.Text = Mytable4103.Fields("address1").Value
				Form4103.Text3.Text = Mytable4103.Fields("address2").Value
			Else
				Form4103.Text2.Text = ""
				Form4103.Text3.Text = ""
			End If
			id2 = 0
			batchtempn = 0
			id1 = 0
			Rs = 0
			Sno1 = 0
		End If
	End Sub
End Module
