' Handles keyboard, focus and validation events for a product entry box (Text53) whose product
' number is held in Text69, plus one quantity box (Text54). Enter either accepts a valid product
' or opens a product picker, and leaving the box shows the product's pack size in Text78. Ctrl+D
' or F11 fills the pop-up grid AxMSHFlexGrid1 with the product's purchase history, and Ctrl+E
' fills it with its transfer-in history. Each history search tries the open database Db first,
' then each company database in turn, and stops at the first one that returns rows. The handlers
' share the form's controls and the globals Db, mytemp, G_Con, WArea and D_pwd. Option Strict Off
' lets the late-bound field values be compared and converted implicitly.
Option Strict Off
Option Explicit On
Partial Class SK_FrmReplaceInOut
	Inherits System.Windows.Forms.Form

	Public WithEvents MRP As System.Windows.Forms.Label
	''' <summary>
	''' Grid that Ctrl+A or F9 in the product box moves into, starting at its first data row.
	''' </summary>
	Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	''' <summary>
	''' Pop-up history grid, rebuilt with ten columns and a fresh header row on every Ctrl+D, F11 or
	''' Ctrl+E press in the product box.
	''' </summary>
	Public WithEvents AxMSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    ''' <summary>
    ''' Checks run in a fixed order: grid jump, shared key handling, focus moves, then the two
    ''' history lookups. One key press can therefore both move focus and fill the history grid.
    ''' </summary>
    Private Sub Text53_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text53.KeyDown
        ' Any runtime error skips only the failing statement. A missing or null field leaves that
        ' cell unchanged instead of stopping the fill.
        On Error Resume Next
		Dim StatusForm As Object = (CInt(eventArgs.Shift) And 2) > 0
		If (eventArgs.KeyCode = System.Windows.Forms.Keys.A And CShort(eventArgs.Control) = 2) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F9 And CShort(eventArgs.Shift) = 0) Then
			' Row 0 is the header, so more than one row means at least one data row exists to
			' select.
			If MSHFlexGrid2.Rows > 1 Then
				MSHFlexGrid2.Row = 1
                MSHFlexGrid2.Col = 0
                CType(MSHFlexGrid2, System.Windows.Forms.Control).Focus()
			    ' The colour is set after Row and Col are placed, so it marks the cell at row 1,
			    ' column 0.
			    MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
			End If
		End If
        ' Every key reaches Keyb before the Escape, PageUp and PageDown focus moves below.
        DateFormatDll.Module1.Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text63.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
                Text39.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Command10.Focus()
		End If
		Dim Company As String = String.Empty
		Dim RST As Microsoft.Office.Interop.Access.Dao.Recordset

		Dim WADt As Microsoft.Office.Interop.Access.Dao.Database
		Dim J, CIn, CompNo As Integer
		Dim N1str As String

		Dim K As Integer
		Dim Ctrlb As String = String.Empty
		Dim TQ, TF As Double
						
		Dim ND As Double
		
		' Purchase history: the billed and free totals TQ and TF start at zero on each call
		' because they are locals.
		If (eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D) Or (Not eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F11) Then
			''F11 - Purchase
			Dim pno1 As Integer
			N1str = String.Empty
			Ctrlb = Text53.Text
			' With no product name entered, nothing is queried and the grid is left as it was.
			If Ctrlb = "" Then
				MsgBox("First Select The Product")
				Exit Sub
			End If
			' Val turns a blank or non-numeric product number into 0.
			pno1 = Val(Text69.Text)

			' Sorting by val(sno) gives a numeric order, so purchase 10 comes before purchase 9 in
			' this newest-first list.
			N1str = "select PD.sno,PD.qtybilled,PD.qtyfree,PD.mrp,PD.PRateWExcise,PD.purchaserate,PD.Excise,PD.batchtoprint,PD.discountper,PD.netrate,PD.actualrate,P.sdate,P.invno,P.invdate,P.pcode,PT.pname from ((purchasedetail as PD inner join purchase as P on PD.sno = P.sno) left outer join party as PT on P.pcode =PT.pcode)  where (PD.pno1=" & pno1 & ") order by val(PD.sno) desc"
			mytemp = Db.OpenRecordset(N1str, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
			K = 1
			If mytemp.RecordCount > 0 Then
				mytemp.MoveFirst()
				' The product number is locked once history has been found for it.
				Text69.ReadOnly = True
			Else
				J = 0
				' CompanyListReturn(Nothing) supplies the company count. The loop runs from that
				' number down to 1, so the highest-numbered company is searched first. Each
				' company file is WArea plus the company name plus ".accdb", opened with D_pwd.
				CIn = CompanyListReturn(Nothing)
				For CompNo = CIn To 1 Step -1
					Company = CompanyListReturn(CompNo)
					Company = WArea & Company
					WADt = DAODBEngine_definst.Workspaces(0).OpenDatabase(Company & ".accdb", False, False, ";pwd=" & D_pwd)
					N1str = "select PD.sno,PD.qtybilled,PD.qtyfree,PD.mrp,PD.PRateWExcise,PD.purchaserate,PD.Excise,PD.batchtoprint,PD.discountper,PD.netrate,PD.actualrate,P.sdate,P.invno,P.invdate,P.pcode,PT.pname from ((" & Company & ".purchasedetail as PD inner join purchase as P on PD.sno = P.sno) left outer join party as PT on P.pcode =PT.pcode)  where (PD.pno1=" & LTrim(RTrim(pno1)) & ") order by val(PD.sno) desc"
					mytemp = WADt.OpenRecordset(N1str, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

					If mytemp.RecordCount > 0 Then
						J = 1
						' The first company with matching rows wins, and later companies are not
						' opened.
						Exit For
					End If
				Next 
				' If no database has rows, the handler ends quietly and the grid stays hidden.
				If J = 0 Then Exit Sub
				Text69.ReadOnly = True
			End If
            CType(AxMSHFlexGrid1, System.Windows.Forms.Control).Visible = True
			AxMSHFlexGrid1.Cols = 10
			' Two rows cover the header plus one spare. Each record then adds a row before writing
			' row K, so one empty row always trails the data.
			AxMSHFlexGrid1.Rows = 2
            CType(AxMSHFlexGrid1, System.Windows.Forms.Control).BringToFront()
            CType(AxMSHFlexGrid1, System.Windows.Forms.Control).Focus()
			AxMSHFlexGrid1.set_TextMatrix(0, 0, "S. No.")
			AxMSHFlexGrid1.set_ColWidth(0, 1000)
			AxMSHFlexGrid1.set_TextMatrix(0, 1, "S. Date")
			AxMSHFlexGrid1.set_ColWidth(1, 1500)
			AxMSHFlexGrid1.set_TextMatrix(0, 2, "Quantity")
			AxMSHFlexGrid1.set_ColWidth(2, 1500)
			AxMSHFlexGrid1.set_TextMatrix(0, 3, "Free")
			AxMSHFlexGrid1.set_ColWidth(3, 1500)
			AxMSHFlexGrid1.set_TextMatrix(0, 4, "MRP")
			AxMSHFlexGrid1.set_ColWidth(4, 1200)
			AxMSHFlexGrid1.set_TextMatrix(0, 5, "Rate")
			AxMSHFlexGrid1.set_ColWidth(5, 1200)
			AxMSHFlexGrid1.set_TextMatrix(0, 6, "Disc.%")
			AxMSHFlexGrid1.set_ColWidth(6, 1200)
			AxMSHFlexGrid1.set_TextMatrix(0, 7, "Party Name")
			AxMSHFlexGrid1.set_ColWidth(7, 2500)
			AxMSHFlexGrid1.set_TextMatrix(0, 8, "Net Rate ")
			AxMSHFlexGrid1.set_ColWidth(8, 1200)
			AxMSHFlexGrid1.set_TextMatrix(0, 9, "Net Disc.")
			AxMSHFlexGrid1.set_ColWidth(9, 1200)

			While Not mytemp.EOF
				AxMSHFlexGrid1.Rows = AxMSHFlexGrid1.Rows + 1
                'S.No.
                AxMSHFlexGrid1.set_TextMatrix(K, 0, mytemp.Fields("sno").Value)
				'Date
                AxMSHFlexGrid1.set_TextMatrix(K, 1, Format(mytemp.Fields("sdate").Value, "dd/MM/yyyy"))
                AxMSHFlexGrid1.set_TextMatrix(K, 2, mytemp.Fields("qtybilled").Value)
				' Quantities are summed through Val, so a null or blank field counts as 0.
				TQ = TQ + Val(mytemp.Fields("qtybilled").Value.ToString)
                AxMSHFlexGrid1.set_TextMatrix(K, 3, Format(Val(mytemp.Fields("qtyfree").Value.ToString), "########0.0"))
				TF = TF + Val(mytemp.Fields("qtyfree").Value.ToString)
                AxMSHFlexGrid1.set_TextMatrix(K, 4, Format(Val(mytemp.Fields("mrp").Value.ToString), "########0.00"))
				'PRATE
				If Val(GetParameterDataTable("PurRateStyle", False, 0).ToString) = 2 Or Val(GetParameterDataTable("PurRateStyle", False, 0).ToString) = 3 Then
					If Val(mytemp.Fields("ActualRate").Value.ToString) > 0 Then
                        AxMSHFlexGrid1.set_TextMatrix(K, 5, DecimalUpto24Num(Val(mytemp.Fields("ActualRate").Value.ToString)))
					Else
						If Val(mytemp.Fields("PRateWExcise").Value.ToString) > 0 Then
                            AxMSHFlexGrid1.set_TextMatrix(K, 5, DecimalUpto24Num(Val(mytemp.Fields("PrateWExcise").Value.ToString)))
						Else
                            AxMSHFlexGrid1.set_TextMatrix(K, 5, DecimalUpto24Num(Val(mytemp.Fields("purchaserate").Value.ToString) + Val(mytemp.Fields("Excise").Value.ToString)))
						End If
					End If
				Else
					If mytemp.Fields("PRateWExcise").Value > 0 Then
                        AxMSHFlexGrid1.set_TextMatrix(K, 5, DecimalUpto24Num(Val(mytemp.Fields("PrateWExcise").Value.ToString)))
					Else
                        AxMSHFlexGrid1.set_TextMatrix(K, 5, DecimalUpto24Num(Val(mytemp.Fields("purchaserate").Value.ToString) + Val(mytemp.Fields("Excise").Value.ToString)))
					End If
				End If
				'Disc.%
				Dim s As String = String.Empty
				' When both discount1 and discount2 are positive, they are shown joined, such as
				' "5+2".
				If Val(mytemp.Fields("discount1").Value.ToString) > 0 And Val(mytemp.Fields("discount2").Value.ToString) > 0 Then
					s = mytemp.Fields("discount1").Value.ToString & "+" & mytemp.Fields("discount2").Value.ToString
				Else
					If Val(mytemp.Fields("discount1").Value.ToString) > 0 And Val(mytemp.Fields("discount2").Value.ToString) > 0 And Val(mytemp.Fields("discount3").Value.ToString) > 0 Then
						s = mytemp.Fields("discount1").Value.ToString & "+" & mytemp.Fields("discount2").Value.ToString & "+" & mytemp.Fields("discount3").Value.ToString
					Else
						If Val(mytemp.Fields("discount1").Value.ToString) > 0 And Val(mytemp.Fields("discount2").Value.ToString) > 0 And Val(mytemp.Fields("discount3").Value.ToString) > 0 And Val(mytemp.Fields("discount4").Value.ToString) > 0 Then
							s = mytemp.Fields("discount1").Value.ToString & "+" & mytemp.Fields("discount2").Value.ToString & "+" & mytemp.Fields("discount3").Value.ToString & "+" & mytemp.Fields("discount4").Value.ToString
						End If
					End If
				End If
				' Without a joined discount string, the single discountper value is shown with two
				' decimals.
				If s = "" Then
                    AxMSHFlexGrid1.set_TextMatrix(K, 6, Format(mytemp.Fields("discountper").Value, "########0.00"))
				Else
                    AxMSHFlexGrid1.set_TextMatrix(K, 6, s)
				End If
                'Party
                AxMSHFlexGrid1.set_TextMatrix(K, 7, mytemp.Fields("pname").Value)
                'NET Rate
                AxMSHFlexGrid1.set_TextMatrix(K, 8, Format(Val(mytemp.Fields("netrate").Value.ToString), "########0.00"))
				ND = 0
                ' Net discount is the percentage by which netrate is below purchaserate. For
                ' example, purchaserate 100 and netrate 90 give 100 - 0.9 * 100 = 10.
                ND = (100 - (Val(mytemp.Fields("netrate").Value.ToString) / Val(mytemp.Fields("purchaserate").Value.ToString)) * 100)
				' When both rates are 0, the division gives NaN, which is shown as 0.00.
				If ND.ToString.ToUpper = "NAN" Then ND = ("0.00")
                AxMSHFlexGrid1.set_TextMatrix(K, 9, Format(Val(ND), "########0.00"))

				K = K + 1
				mytemp.MoveNext()
			End While

			' After three records, Rows is 5 and K is 4. The extra row makes Rows 6, and the total
			' lands on row 5, leaving row 4 blank as a separator.
			AxMSHFlexGrid1.Rows = AxMSHFlexGrid1.Rows + 1
			K = K + 1
            AxMSHFlexGrid1.Row = K
            AxMSHFlexGrid1.Col = 1
            AxMSHFlexGrid1.set_TextMatrix(K, 1, "Total")
            AxMSHFlexGrid1.set_TextMatrix(K, 2, Format(TQ, "########0.0"))
            AxMSHFlexGrid1.set_TextMatrix(K, 3, Format(TF, "########0.0"))
		End If
		Dim rs1 As String = String.Empty
        ' Transfer-in history, laid out in the same ten columns as the purchase history.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.E Then
            ''CtrlE
            Dim pno1 As Integer
            ' This branch checks the product number box Text69, not the product name box.
            Ctrlb = Text69.Text
            If Ctrlb = "" Then
                MsgBox("First Select The Product.")
                Exit Sub
            End If
            pno1 = Val(Text69.Text)
            ' Same search order as the purchase lookup, but over transferin and transferindetail.
            ' It has the same newest-first numeric sort on sno.
            rs1 = "select TD.sno,TD.qtybilled,TD.qtyfree,TD.mrp,TD.PRateWExcise,TD.purchaserate,TD.Excise,TD.batchtoprint,TD.discountper,TD.netrate,T.sdate,T.invno,T.invdate,T.pcode,P.pname from ((transferindetail as TD inner join transferin as T on TD.sno = T.sno) left outer join party as P on T.pcode = P.pcode) where (TD.pno1=" & LTrim(RTrim(pno1)) & ") order by val(TD.sno) desc"
            RST = Db.OpenRecordset(rs1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            K = 1
            If RST.RecordCount > 0 Then
                RST.MoveFirst()
                Text69.ReadOnly = True
            Else
                J = 0
                CIn = CompanyListReturn(Nothing)
                For CompNo = CIn To 1 Step -1
                    Company = CompanyListReturn(CompNo)
                    Company = WArea & Company
                    WADt = DAODBEngine_definst.Workspaces(0).OpenDatabase(Company & ".accdb", False, False, ";pwd=" & D_pwd)
                    rs1 = "select TD.sno,TD.qtybilled,TD.qtyfree,TD.mrp,TD.PRateWExcise,TD.purchaserate,TD.Excise,TD.batchtoprint,TD.discountper,TD.netrate,T.sdate,T.invno,T.invdate,T.pcode,P.pname from ((transferindetail as TD inner join transferin as T on TD.sno = T.sno) left outer join party as P on T.pcode = P.pcode) where (TD.pno1=" & LTrim(RTrim(pno1)) & ") order by val(TD.sno) desc"
                    RST = WADt.OpenRecordset(rs1, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If RST.RecordCount > 0 Then
                        J = 1
                        Exit For
                    End If
                Next 
                If J = 0 Then Exit Sub
                Text69.ReadOnly = True
            End If

            CType(AxMSHFlexGrid1, System.Windows.Forms.Control).Visible = True
            AxMSHFlexGrid1.Cols = 10
            AxMSHFlexGrid1.Rows = 2
            CType(AxMSHFlexGrid1, System.Windows.Forms.Control).BringToFront()
            CType(AxMSHFlexGrid1, System.Windows.Forms.Control).Focus()
            AxMSHFlexGrid1.set_TextMatrix(0, 0, "S. No.")
            AxMSHFlexGrid1.set_ColWidth(0, 1000)
            AxMSHFlexGrid1.set_TextMatrix(0, 1, "S. Date")
            AxMSHFlexGrid1.set_ColWidth(1, 1500)
            AxMSHFlexGrid1.set_TextMatrix(0, 2, "Quantity")
            AxMSHFlexGrid1.set_ColWidth(2, 1500)
            AxMSHFlexGrid1.set_TextMatrix(0, 3, "Free")
            AxMSHFlexGrid1.set_ColWidth(3, 1500)
            AxMSHFlexGrid1.set_TextMatrix(0, 4, "MRP")
            AxMSHFlexGrid1.set_ColWidth(4, 1200)
            AxMSHFlexGrid1.set_TextMatrix(0, 5, "Rate")
            AxMSHFlexGrid1.set_ColWidth(5, 1200)
            AxMSHFlexGrid1.set_TextMatrix(0, 6, "Disc.%")
            AxMSHFlexGrid1.set_ColWidth(6, 1200)
            AxMSHFlexGrid1.set_TextMatrix(0, 7, "Party Name")
            AxMSHFlexGrid1.set_ColWidth(7, 2500)
            AxMSHFlexGrid1.set_TextMatrix(0, 8, "Net Rate ")
            AxMSHFlexGrid1.set_ColWidth(8, 1200)
            AxMSHFlexGrid1.set_TextMatrix(0, 9, "Net Disc.")
            AxMSHFlexGrid1.set_ColWidth(9, 1200)

            While Not RST.EOF
                AxMSHFlexGrid1.Rows = AxMSHFlexGrid1.Rows + 1
                'S.No.
                AxMSHFlexGrid1.set_TextMatrix(K, 0, RST.Fields("sno").Value)
				'Date
                AxMSHFlexGrid1.set_TextMatrix(K, 1, Format(RST.Fields("sdate").Value, "dd/MM/yyyy"))
                ' Quantity passes through Val here, so the cell shows a number rather than the raw
                ' field value.
                AxMSHFlexGrid1.set_TextMatrix(K, 2, Val(RST.Fields("qtybilled").Value.ToString))
				TQ = TQ + Val(RST.Fields("qtybilled").Value.ToString)
                AxMSHFlexGrid1.set_TextMatrix(K, 3, Format(Val(RST.Fields("qtyfree").Value.ToString), "########0.0"))
				TF = TF + Val(RST.Fields("qtyfree").Value.ToString)
                AxMSHFlexGrid1.set_TextMatrix(K, 4, Format(Val(RST.Fields("mrp").Value.ToString), "########0.00"))
				'PRATE
				If Val(GetParameterDataTable("PurRateStyle", False, 0).ToString) = 2 Or Val(GetParameterDataTable("PurRateStyle", False, 0).ToString) = 3 Then
					If Val(RST.Fields("ActualRate").Value.ToString) > 0 Then
                        AxMSHFlexGrid1.set_TextMatrix(K, 5, DecimalUpto24Num(Val(RST.Fields("ActualRate").Value).ToString))
					Else
						If RST.Fields("PRateWExcise").Value > 0 Then
                            AxMSHFlexGrid1.set_TextMatrix(K, 5, DecimalUpto24Num(Val(RST.Fields("PrateWExcise").Value.ToString)))
						Else
                            AxMSHFlexGrid1.set_TextMatrix(K, 5, DecimalUpto24Num(Val(RST.Fields("purchaserate").Value.ToString) + Val(RST.Fields("Excise").Value.ToString)))
						End If
					End If
				Else
					If RST.Fields("PRateWExcise").Value > 0 Then
                        AxMSHFlexGrid1.set_TextMatrix(K, 5, DecimalUpto24Num(Val(RST.Fields("PrateWExcise").Value.ToString)))
					Else
                        AxMSHFlexGrid1.set_TextMatrix(K, 5, DecimalUpto24Num(Val(RST.Fields("purchaserate").Value.ToString) + Val(RST.Fields("Excise").Value.ToString)))
					End If
				End If
                'Disc.%
                If RST.Fields("batchtoprint").Value.ToString.Trim.Length = 0 Then
                    AxMSHFlexGrid1.set_TextMatrix(K, 6, Format(Val(RST.Fields("discountper").Value.ToString), "########0.00"))
                Else
                    AxMSHFlexGrid1.set_TextMatrix(K, 6, RST.Fields("batchtoprint").Value)
                End If
                'Party
                AxMSHFlexGrid1.set_TextMatrix(K, 7, RST.Fields("pname").Value)
                'NET Rate
                AxMSHFlexGrid1.set_TextMatrix(K, 8, Format(Val(RST.Fields("netrate").Value.ToString), "########0.00"))
				ND = 0
				' Same net-discount formula as for purchases, applied to the raw field values
				' through late binding instead of Val.
				ND = (100 - (RST.Fields("netrate").Value / RST.Fields("purchaserate").Value) * 100)
				If ND.ToString.ToUpper = "NAN" Then ND = ("0.00")
                AxMSHFlexGrid1.set_TextMatrix(K, 9, Format(Val(ND), "########0.00"))

                K = K + 1
                RST.MoveNext()
            End While
            ' The totals row is placed the same way as in the purchase branch, after one blank
            ' separator row.
            AxMSHFlexGrid1.Rows = AxMSHFlexGrid1.Rows + 1
            K = K + 1
            AxMSHFlexGrid1.Row = K
            AxMSHFlexGrid1.Col = 1
            AxMSHFlexGrid1.set_TextMatrix(K, 1, "Total")
            AxMSHFlexGrid1.set_TextMatrix(K, 2, Format(TQ, "########0.0"))
            AxMSHFlexGrid1.set_TextMatrix(K, 3, Format(TF, "########0.0"))

        End If

	End Sub
	
	
	''' <summary>
	''' Uppercases letters as they are typed, and makes Enter either accept the product or open the
	''' picker.
	''' </summary>
	Private Sub Text53_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text53.KeyPress
		On Error Resume Next
		' Codes 97 to 122 are the ASCII lowercase letters, which are replaced by their uppercase
		' forms.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
		If Asc(eventArgs.KeyChar) = 13 Then
			' A blank name or a failed lookup opens the product selection window for Text53 and
			' Text69. Focus is then not advanced.
			If Text53.Text.Trim = "" Or Not SK_StrvalidateProd(Text53, Text69, "Pno1", "pname", "Product", G_Con, "PNo") Then
				Call Sk_ProdSelectionWindow(Text53, Text69, G_Con, Text56, 0, 1)
				Exit Sub
			End If
			' Only a valid product reaches KeyF, which receives the Enter press.
			Call DateFormatDll.Module1.KeyF(eventArgs)
			Exit Sub
		End If

	End Sub

	
	''' <summary>
	''' On leaving the box, looks up the product by the number in Text69 and shows its pack as
	''' "pack1 X pack2" in Text78.
	''' </summary>
	Private Sub Text53_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text53.Leave
		On Error Resume Next
		Dim Tr1 As String = String.Empty
		Dim vPno As Double
		Dim vPname As String = String.Empty
		Text53.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
		Dim AdoP As New ADODB.Recordset

		vPname = Text53.Text
		' A blank name skips the lookup and leaves Text78 as it was.
		If vPname = "" Then Exit Sub
		vPno = Val(Text69.Text)
		If AdoP.State = ADODB.ObjectStateEnum.adStateOpen Then AdoP.Close()
		Tr1 = "Select * from Product where pno1=" & vPno & ""
		AdoP.Open(Tr1, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
		If Not AdoP.EOF Then
			' For example, pack1 "10" and pack2 "15" show as "10 X 15". If no product row matches,
			' Text78 keeps its old text.
			Text78.Text = AdoP.Fields("pack1").Value.ToString.Trim & " X " & AdoP.Fields("pack2").Value.ToString.Trim
		End If
		Tr1 = vbNullString
		vPno = 0
		vPname = vbNullString
		' The recordset is closed and released on every path that gets past the blank-name check.
		If Not AdoP Is Nothing Then AdoP.Close()
		AdoP = Nothing
	End Sub

	''' <summary>
	''' Blocks focus from leaving the product box while the entered name fails the product lookup.
	''' </summary>
	Private Sub Text53_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text53.Validating
		On Error Resume Next
		If Not SK_StrvalidateProd(Text53, Text69, "Pno1", "pname", "Product", G_Con, "PNo") Then eventArgs.Cancel = True
		eventArgs.Cancel = eventArgs.Cancel
	End Sub

	Private Sub Text54_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text54.TextChanged
        On Error Resume Next
        ' Every edit of Text54 re-runs Sk_RplOutProdTotal on the whole form.
        Call Sk_RplOutProdTotal(Me)
	End Sub
	
	
	
End Class
