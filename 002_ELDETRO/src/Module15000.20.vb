' Adds each grid row's quantity to the ReleaseQty of matching companyorderdetail records when
' P_Type is 0, and subtracts it otherwise. One command is built once, with a parameter for each
' order number and a final Pno1 parameter that each grid row overwrites before the recordset is
' reopened. Records are updated in place, and the search stops once the row's quantity is fully
' placed.
Imports System.Data.OleDb
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security

Partial Module Module15000
	Public Function Sk_SaveOrderReleseDetail_Grid_PUR(P_OrderNo As Object, ByVal P_ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByVal P_Type As Integer = 0)
		Dim Ch As Integer
		Dim I As Integer
		Dim Rs As New ADODB.Recordset
		Dim OrderQty As Double
		Dim ReleseOrderQty As Double
		Dim GridQty As Double
		Dim Pno1 As Integer
		Dim OTQty As Double
		Dim avaiableqty As Double
		Dim PAmount As Double
		Dim Cmd As New ADODB.Command
		' P_OrderNo may hold several order numbers separated by commas, and each one becomes a
		' placeholder in the In list.
		Dim OrderNoList() As String = CStr(P_OrderNo).Split(","c)
		Dim Placeholders As New List(Of String)

		Cmd.ActiveConnection = pms.G_Con
		For Each OrderNoItem As String In OrderNoList
			Dim OrderNoValue As String = OrderNoItem.Trim()
			Placeholders.Add("?")
			If IsNumeric(OrderNoValue) Then
				Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , CDbl(OrderNoValue)))
			Else
				Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, OrderNoValue.Length), OrderNoValue))
			End If
		Next
		' The last parameter stands for Pno1. It is created with 0 and gets each row's Pno1 inside
		' the loop.
		Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , 0))
		Cmd.CommandText = "Select quantity,ReleaseQty From companyorderdetail Where sno In (" & String.Join(",", Placeholders) & ") And Pno1 = (?)"

		' Row 0 is skipped. Column 38 holds Pno1, and columns 4 and 5 are added together to give
		' the quantity to apply.
		For Ch = 1 To P_ListGrid.Rows - 1
			Pno1 = P_ListGrid.TextMatrix(Ch, 38)
			OrderQty = P_ListGrid.TextMatrix(Ch, 4)
			OTQty = P_ListGrid.TextMatrix(Ch, 5)
			GridQty = Val(OrderQty) + Val(OTQty)
			PAmount = 0
			OrderQty = 0
			ReleseOrderQty = 0
			avaiableqty = 0

			Cmd.Parameters(Cmd.Parameters.Count - 1).Value = Val(Pno1)
			Rs.Open(Cmd, , 3, 2)
			I = Rs.RecordCount
			If I > 0 Then

				Do While Rs.EOF = False

					If P_Type = 0 Then
						OrderQty = Val(Rs.Fields("quantity").Value.ToString)
						ReleseOrderQty = Val(Rs.Fields("ReleaseQty").Value.ToString)
						' With quantity 10, ReleaseQty 4 and a grid quantity of 7, only 6 is
						' available. The else branch then sets ReleaseQty to 10 and PAmount to 6,
						' and the loop moves to the next record.
						avaiableqty = Val(OrderQty) - Val(ReleseOrderQty)
						If Val(GridQty) <= Val(avaiableqty) Then
							ReleseOrderQty = Val(ReleseOrderQty) + Val(GridQty)
							Rs.Fields("ReleaseQty").Value = Val(ReleseOrderQty)
							PAmount = Val(GridQty)
						Else
							ReleseOrderQty = Val(ReleseOrderQty) + Val(avaiableqty)
							Rs.Fields("ReleaseQty").Value = Val(ReleseOrderQty)
							PAmount = Val(PAmount) + Val(avaiableqty)
						End If

					Else
						ReleseOrderQty = Rs.Fields("ReleaseQty").Value

						' For a reversal, ReleaseQty drops by the grid quantity but never goes
						' below 0.
						If Val(GridQty) <= Val(ReleseOrderQty) Then
							ReleseOrderQty = Val(ReleseOrderQty) - Val(GridQty)
							Rs.Fields("ReleaseQty").Value = Val(ReleseOrderQty)
							PAmount = Val(GridQty)
						Else
							ReleseOrderQty = 0
							Rs.Fields("ReleaseQty").Value = Val(ReleseOrderQty)
							PAmount = Val(PAmount) + Val(ReleseOrderQty)
						End If
					End If

					Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
					Rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)

					' Stops reading records once the whole grid quantity has been applied.
					If Val(PAmount) = Val(GridQty) Then
						Exit Do
					End If

					Rs.MoveNext()

				Loop

			End If

			Rs.Close()
		Next

	End Function

End Module
