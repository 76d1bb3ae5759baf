Option Strict Off
Option Explicit On

Partial Module Sk_Mod_Req_Globalfunction

    ''' <summary>
    ''' Keeps the other information (Text1 of a JK_FrmSaleOtherInfo) of one document in
    ''' SaleOtherInfo, keyed by the document number and its type (SALE, TOUT, PUR …). Mode 1 stores
    ''' the text in place of any earlier one; mode 2, used when the document is deleted, removes it.
    ''' </summary>
    Public Sub asSaveOtherInfoForm(ByVal frmOtherInfo As Object, ByVal InvNo As String, ByVal InvType As String, ByVal Mode As Integer)
        On Error Resume Next
        ' A form never opened has no text to keep, and what was kept stays.
        If Mode = 1 AndAlso frmOtherInfo Is Nothing Then Exit Sub
        ParamTextCommand("delete from SaleOtherInfo where Invno = ? and invtype = ?", InvNo, InvType).Execute()
        If Mode = 1 Then
            ParamTextCommand("insert into SaleOtherInfo (Invno, invtype, otherinfo) values (?, ?, ?)", InvNo, InvType, CStr(frmOtherInfo.Text1.Text)).Execute()
        End If
    End Sub

    ''' <summary>
    ''' Fills Text1 of the other-information form with the text kept for the document, or blanks
    ''' it when there is none (a new or deleted document).
    ''' </summary>
    Public Sub asReadOtherInfoForm(ByVal frmOtherInfo As Object, ByVal InvNo As String, ByVal InvType As String, ByVal Mode As Integer)
        On Error Resume Next
        frmOtherInfo.Text1.Text = ""
        Dim rs As New ADODB.Recordset
        rs.Open(ParamTextCommand("select otherinfo from SaleOtherInfo where Invno = ? and invtype = ?", InvNo, InvType), , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        If rs.RecordCount > 0 Then
            If Not IsDBNull(rs.Fields("otherinfo").Value) Then frmOtherInfo.Text1.Text = rs.Fields("otherinfo").Value
        End If
        rs.Close()
    End Sub

    Private Function ParamTextCommand(ByVal sql As String, ByVal ParamArray values() As String) As ADODB.Command
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = pms.G_Con
        cmd.CommandText = sql
        For Each v As String In values
            cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(v)), If(v, "")))
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' The GST nature of an invoice from its value, the party's GSTIN and state code and the bill
    ''' series, by the rules of the transfer-out screen (asCheckInvNatureTout): no value gives "";
    ''' a series of invoicetype 2 gives BOS; a party with a GSTIN gives B2B; otherwise an
    ''' out-of-state invoice above the B2CSLIMIT parameter (250000 when not set) is B2CL and any
    ''' other B2CS.
    ''' </summary>
    Public Function asCheckInvNatureCommon(ByVal InvAmount As Double, ByVal PartyGSTIN As String, ByVal PartyStateCode As String, ByVal SeriesName As String) As String
        On Error Resume Next
        If InvAmount <= 0 Then Return ""

        If Trim(SeriesName) <> "" Then
            Dim rsSeries As New ADODB.Recordset
            rsSeries.Open(ParamTextCommand("Select invoicetype from billseries where seriesname = ?", SeriesName), , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            If rsSeries.RecordCount > 0 Then
                If Val(rsSeries.Fields("invoicetype").Value) = 2 Then rsSeries.Close() : Return "BOS"
            End If
            rsSeries.Close()
        End If

        If Trim(PartyGSTIN) <> "" Then Return "B2B"

        Dim dblB2CSLimit As Double = 0
        Dim dr1() As DataRow = GetParameter2DataTable("fieldname1='B2CSLIMIT'", False, 0, False)
        If dr1.Length > 0 Then
            If IsDBNull(dr1(0).Item("fieldvalue1")) = False Then dblB2CSLimit = Val(dr1(0).Item("fieldvalue1"))
        End If
        If dblB2CSLimit = 0 Then dblB2CSLimit = 250000

        If PartyStateCode <> mytable1000.Fields("statecode").Value And InvAmount > dblB2CSLimit Then Return "B2CL"
        Return "B2CS"
    End Function

    ''' <summary>
    ''' The invoice nature as it is kept in the invnature field and as it is shown: Mode 1 turns
    ''' the name (B2B, B2CL, B2CS, BOS) into its number 1 to 4; Mode 2 turns the number back into
    ''' the name. Anything else is 0 or "".
    ''' </summary>
    Public Function asConvertInvoiceNatureInNumberCommon(ByVal InvNature As Object, ByVal Mode As Integer) As Object
        Dim names() As String = {"", "B2B", "B2CL", "B2CS", "BOS"}
        If Mode = 1 Then
            Dim n As Integer = Array.IndexOf(names, UCase(Trim(CStr(If(IsDBNull(InvNature), "", InvNature)))))
            Return If(n < 0, 0, n)
        End If
        Dim i As Integer = CInt(Val(CStr(If(IsDBNull(InvNature) OrElse InvNature Is Nothing, "", InvNature))))
        If i < 1 OrElse i >= names.Length Then Return ""
        Return names(i)
    End Function

    Public Function asConvertInvoiceNatureInNumber(ByVal InvNature As Object, ByVal Mode As Integer) As Object
        Return asConvertInvoiceNatureInNumberCommon(InvNature, Mode)
    End Function

End Module
