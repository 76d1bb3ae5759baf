' Module-level routines for Form6001 that read party and order data through pmsFillDataTable on
' G_Con's connection string. One routine lists a party's earlier order-in lines, optionally
' limited to a date range, in a grid inside a popup frame. The other two look up single values for
' a party code: its billing basis and a sales-person name with code. Each routine runs under On
' Error Resume Next, so a failing statement is skipped rather than raised. Each returns an empty
' result when no row is found.
Imports System.Data.SqlClient
Imports System.Security
Imports System.Runtime.InteropServices
Imports PmsCommonNet4v2
Imports ADODB
Imports System.Web
Imports Newtonsoft.Json
Imports System.Net.Http


Partial Module Module6001


    ''' <summary>
    ''' Takes the form late-bound, so every control it touches must exist on the passed object under
    ''' these names. It builds a query from the party number, plus the date boxes when fltrTag is
    ''' True, and fills MSHFlexGrid3 with one row per order-in detail line, newest date first.
    ''' </summary>
    Public Sub dmShowPreviousProductTransacted_OrderIn(Form6001 As Object, ByRef fltrTag As Boolean)

        ' Any runtime error, such as bad date text or a missing control, skips that statement and
        ' carries on.
        On Error Resume Next
        Dim cnt As Integer
        Dim sSQL As String = String.Empty
        Dim dtAcc As DataTable

        ' Val turns the party box into a number, so "12abc" gives 12 and an empty box gives 0.
        If fltrTag = False Then
            sSQL = "SELECT OrderIn.sno, OrderIn.date, OrderIndetail.pno1, product.pname, product.groupname, " _
                 & "product.pack1 + 'X' + product.pack2 as packing, OrderIndetail.quantity, OrderIndetail.free, " _
                 & "OrderIndetail.rate, OrderIndetail.amount " _
                 & "FROM (OrderIndetail LEFT JOIN OrderIn ON OrderIndetail.sno = OrderIn.sno) " _
                 & "LEFT JOIN product ON OrderIndetail.pno1 = product.pno1 " _
                    & "WHERE OrderIn.pcode = " & Val(Form6001.txtPartyNo.Text) _
                    & " ORDER BY OrderIn.date DESC"
        Else
            ' Dates go out as MM/dd/yyyy between # marks. If either date box cannot be converted
            ' by CDate, this assignment is skipped and sSQL stays empty.
            sSQL = "SELECT OrderIn.sno, OrderIn.date, OrderIndetail.pno1, product.pname, product.groupname, " _
                 & "product.pack1 + 'X' + product.pack2 as packing, OrderIndetail.quantity, OrderIndetail.free, " _
                 & "OrderIndetail.rate, OrderIndetail.amount " _
                 & "FROM (OrderIndetail LEFT JOIN OrderIn ON OrderIndetail.sno = OrderIn.sno) " _
                 & "LEFT JOIN product ON OrderIndetail.pno1 = product.pno1 " _
                    & "WHERE OrderIn.pcode = " & Val(Form6001.txtPartyNo.Text) _
                    & " AND OrderIn.date BETWEEN #" & Format(CDate(Form6001.txtFromDt.Text), "MM/dd/yyyy") & "# AND #" & Format(CDate(Form6001.txtToDt.Text), "MM/dd/yyyy") & "# ORDER BY date DESC"
        End If

        dtAcc = pmsFillDataTable(sSQL, G_Con.ConnectionString)

        ' The frame is hidden and the grid cleared before the result is checked, so an earlier
        ' listing never stays on screen after a search that finds nothing.
        Form6001.FramePrvPrd.Visible = False

        Form6001.MSHFlexGrid3.ClearStructure

        Form6001.lblPrdName(0).Text = Form6001.txtParty.Text

        If dtAcc Is Nothing OrElse dtAcc.Rows.Count = 0 Then
            MsgBox("Not Found.")
        Else

            With Form6001

                .FramePrvPrd.Visible = True

                .FramePrvPrd.Top = 107
                .FramePrvPrd.Left = 66
                .FramePrvPrd.Width = 568
                .FramePrvPrd.Height = 353

                ' Starting at 2 rows and adding one per record leaves one blank row at the end.
                ' For example, 3 records give 5 rows: the header in row 0, data in rows 1 to 3,
                ' and row 4 empty.
                .MSHFlexGrid3.Rows = 2
                .MSHFlexGrid3.set_Cols(10)
                ' The first four columns (SNo, date, product number, product name) stay fixed when
                ' the grid scrolls sideways.
                .MSHFlexGrid3.FixedCols = 4

                With .MSHFlexGrid3
                    .FixedRows = 1

                    .set_ColWidth(0, 1000)
                    .set_ColWidth(1, 1000)
                    .set_ColWidth(2, 1000)
                    .set_ColWidth(3, 2500)
                    .set_ColWidth(4, 1500)
                    .set_ColWidth(5, 800)
                    .set_ColWidth(6, 800)
                    .set_ColWidth(7, 700)
                    .set_ColWidth(8, 1000)
                    .set_ColWidth(9, 1200)

                    .set_ColAlignmentFixed(3, 1)
                    .set_ColAlignment(4, 1)
                    .set_ColAlignment(5, 1)

                    .set_TextMatrix(0, 0, "SNo")
                    .set_TextMatrix(0, 1, "S Date")
                    .set_TextMatrix(0, 2, "Prd. No")
                    .set_TextMatrix(0, 3, "Product")
                    .set_TextMatrix(0, 4, "Group")
                    .set_TextMatrix(0, 5, "Pack")
                    .set_TextMatrix(0, 6, "Quantity")
                    .set_TextMatrix(0, 7, "Free")
                    .set_TextMatrix(0, 8, "Rate")
                    .set_TextMatrix(0, 9, "Amount")

                    ' Data rows start at index 1, under the fixed header row.
                    cnt = 1
                    For Each drAcc As DataRow In dtAcc.Rows
                        .Rows = .Rows + 1

                        .set_TextMatrix(cnt, 0, drAcc("sno").ToString)
                        .set_TextMatrix(cnt, 1, drAcc("date").ToString)
                        .set_TextMatrix(cnt, 2, drAcc("pno1").ToString)
                        .set_TextMatrix(cnt, 3, drAcc("pname").ToString)
                        .set_TextMatrix(cnt, 4, drAcc("groupname").ToString)
                        .set_TextMatrix(cnt, 5, drAcc("packing").ToString)
                        .set_TextMatrix(cnt, 6, drAcc("quantity").ToString)
                        .set_TextMatrix(cnt, 7, drAcc("free").ToString)
                        .set_TextMatrix(cnt, 8, drAcc("rate").ToString)
                        .set_TextMatrix(cnt, 9, drAcc("amount").ToString)

                        cnt = cnt + 1

                    Next
                End With
                .txtFromDt.Focus()

            End With
        End If

    End Sub

    ''' <summary>
    ''' Returns the billingon value of the first matching party row. It gives an empty string when
    ''' the party is absent, the value is NULL, or the query fails.
    ''' </summary>
    Public Function dmGetCalculationOn(pcode As Long) As String

        On Error Resume Next

        Dim sSQL As String = String.Empty
        Dim dtCalcOn As DataTable

        dmGetCalculationOn = ""
        sSQL = "select billingon from party where pcode =" & Val(pcode.ToString)
        dtCalcOn = pmsFillDataTable(sSQL, G_Con.ConnectionString)
        If Not dtCalcOn Is Nothing AndAlso dtCalcOn.Rows.Count > 0 Then
            dmGetCalculationOn = If(IsDBNull(dtCalcOn.Rows(0)("billingon")), "", dtCalcOn.Rows(0)("billingon").ToString)
        End If

    End Function

    ''' <summary>
    ''' Returns "name  code" of the party whose pcode equals the given party's msrno, with two
    ''' spaces between. Otherwise it returns an empty string.
    ''' </summary>
    Public Function dmGetSalesPerson(pcode As Long) As String

        On Error Resume Next

        Dim sSQL As String = String.Empty
        Dim dtSalesPerson As DataTable

        dmGetSalesPerson = ""
        ' Whenever the msr table holds at least one row, the function returns an empty string here
        ' and the party lookup below is not run.
        sSQL = "select count(msrno) as cnt from msr"
        dtSalesPerson = pmsFillDataTable(sSQL, G_Con.ConnectionString)
        If Not dtSalesPerson Is Nothing AndAlso dtSalesPerson.Rows.Count > 0 Then
            If Val(dtSalesPerson.Rows(0)("cnt")) > 0 Then
                dmGetSalesPerson = ""
                Exit Function
            End If
        End If

        ' The subquery must yield a single msrno. Only the first matching row is used.
        sSQL = "select pcode,pname from party where party.pcode=(select msrno from party where party.pcode = " & pcode.ToString.Trim & ")"
        dtSalesPerson = pmsFillDataTable(sSQL, G_Con.ConnectionString)
        If Not dtSalesPerson Is Nothing AndAlso dtSalesPerson.Rows.Count > 0 Then
            dmGetSalesPerson = dtSalesPerson.Rows(0)("pname").ToString & "  " & dtSalesPerson.Rows(0)("pcode").ToString
        End If
    End Function

End Module
