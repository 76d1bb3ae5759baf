Option Strict Off
Option Explicit On
Imports ADODB
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports VB = Microsoft.VisualBasic
Partial Module Module1101
	''' <summary>
	''' Fills the invoice footer boxes from the grid: the row count, the sums of columns 8, 16 and
	''' 14, and an excise total of each filled row's column 27 times column 4. For example, rows
	''' 2×10 and 3×5 give 35.00. Any runtime error resumes at the next statement, so a failed step
	''' leaves that box unchanged.
	''' </summary>
	Public Sub asCalculateListGridItemForTout(ByRef myform As Object)
		On Error GoTo ERR1
		Dim asRate As Double
		Dim vRow As Integer
		Dim Headercap As Double
		Dim Headernew As Double
		Dim Headervalue As Double
		Dim sVatRate() As String

		myform.Text20.Text = asCountValidRowForInvoice(myform.ListGrid)
		myform.Text12.Text = Format(asSumColumnValueForInvoice(myform.ListGrid, 8), "########0.00")
		myform.Text40.Text = Format(asSumColumnValueForInvoice(myform.ListGrid, 16), "########0.00")
		Headercap = Val(Format(asSumColumnValueForInvoice(myform.ListGrid, 14), "########0.00"))
		myform.Text4.Text = Format(Headercap, "########0.00") ''Based on Excise Control Flag
		For vRow = 0 To myform.ListGrid.Rows - 1
			If Trim(myform.ListGrid.TextMatrix(vRow, 0)) <> "" Then
				' Rows with a blank column 0 are skipped, so empty trailing grid rows add nothing.
				asRate = asRate + (Val(myform.ListGrid.TextMatrix(vRow, 27)) * Val(myform.ListGrid.TextMatrix(vRow, 4)))
			End If
		Next
		myform.txtExciseValue.Text = Format(asRate, "#######0.00")
		Headervalue = 0
		Headernew = 0
		Headervalue = Val(myform.Text23.Text) + Val(myform.Text19.Text)
		' The common header amount is txtCommon(0) times (Text23 + Text19); for example, 0.5 ×
		' (100 + 20) gives 60.00.
		Headernew = Val(myform.txtCommon(0).Text) * Headervalue
		myform.txtCommon(1).Text = Format(Headernew, "#######0.00")
		' asRate is reused as the tax accumulator, so it must be reset after the excise total is
		' written.
		asRate = 0
		' Tax totals are only computed while txtCommon(0) is visible.
		If (myform.txtCommon(0).Visible = True) Then
			For vRow = 0 To myform.ListGrid.Rows - 1
				If Trim(myform.ListGrid.TextMatrix(vRow, 42)) <> "" Then
					' Column 42 holds "label:amount" and only the part after the first colon is
					' summed; "X:12.5" adds 12.5. A cell without a colon fails at the index, and
					' the handler skips that row's addition.
					sVatRate = Split(myform.ListGrid.TextMatrix(vRow, 42), ":")
					asRate = asRate + Val(sVatRate(1))
				End If
			Next
			myform.txtCommon(3).Text = Format(asRate, "########0.00")
		End If
		Exit Sub
ERR1:
		Resume Next
	End Sub
	''' <summary>
	''' Looks up the xxx row for the built sno and returns True unless one exists whose CL value
	''' differs from asTmpCL, with a null CL treated as blank. The static cursor is used so that
	''' RecordCount holds the real row count.
	''' </summary>
	Private Function asCheckMNOINXXXforTOUT(ByRef P_Cl As Object) As Boolean

		On Error Resume Next
		Dim asTempSno As ADODB.Recordset

		Dim asTempCheck As String
		Dim asTmpCL As String
		Dim asSNO As String
		Dim asCL As String
		Dim asLocation As String
		asSNO = String.Empty
		asTmpCL = String.Empty
		asCL = String.Empty
		asSNO = "[money]" & Trim(asCL)
		asTempCheck = "select * from xxx where sno='" & asSNO & "'"
		asTempSno = New ADODB.Recordset
		asTempSno.Open(asTempCheck, G_Con, ADODB.CursorTypeEnum.adOpenStatic, , )
		Dim WSHOBJ As New IWshRuntimeLibrary.WshNetwork
		Dim oMachine As String
		oMachine = String.Empty
		Dim vMachine As String
		vMachine = String.Empty
		oMachine = WSHOBJ.ComputerName
		asCheckMNOINXXXforTOUT = True
		If asTempSno.RecordCount > 0 Then
			If Not IsDBNull(asTempSno.Fields("CL").Value) Then
				If asTempSno.Fields("CL").Value.ToString <> "" Then
					vMachine = asTempSno.Fields("cl").Value
				Else
					vMachine = ""
				End If
			Else
				vMachine = ""
			End If
			If vMachine <> asTmpCL Then
				asLocation = asTmpCL
				asCheckMNOINXXXforTOUT = False
			End If
		End If

		' The recordset is closed whether or not a row was found.
		If Not asTempSno Is Nothing Then
			asTempSno.Close()
		End If
		asTempCheck = Nothing : asSNO = Nothing : asLocation = Nothing : asTempSno = Nothing
		vMachine = Nothing : asTmpCL = Nothing
	End Function
End Module
