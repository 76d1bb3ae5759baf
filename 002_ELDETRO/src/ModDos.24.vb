Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports pmsCommonNet4v2.pmsCommonNet4v2Functions
Imports PMSWNET.modNew
Imports PMSWNET.ModUser1
Imports PmsGstValidationDll
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Partial Module ModDos

    Public Function RG_ToutMrpTotal(ByVal InvNo As String, ByVal constr As String) As Object
        Dim Rs1 As New ADODB.Recordset
        Dim Mrptotal As Object
        Dim con As New ADODB.Connection
        con.Open(constr)
        ' Single quotes in the invoice number are doubled so they cannot end the SQL literal, and
        ' leading spaces are trimmed; cursor type 3 is static, which gives a usable RecordCount.
        Rs1.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "' order by recpos", pms.G_Con, 3, -1)
        If Rs1.RecordCount > 0 Then
            Rs1.MoveFirst()
            Mrptotal = 0
            Do Until Rs1.EOF = True
                ' Each line adds mrp × quantity, so mrp 12.50 with quantity 4 adds 50 to the
                ' running total.
                Mrptotal = Mrptotal + Rs1.Fields!mrp.Value * Rs1.Fields!quantity.Value
                Rs1.MoveNext()
            Loop
        End If
        ' The total is returned as text with exactly two decimals, for example 50 becomes "50.00".
        RG_ToutMrpTotal = Format(Mrptotal, "######0.00")
        Return RG_ToutMrpTotal
    End Function

    Public Function SaleTotalCases(ByVal stype As String, ByVal constr As String, ByVal s_t_invno As String) As Object
        Dim Rs1 As New ADODB.Recordset
        Dim saletotal, totalpacking, noofcase, rembagqty, casess As Object
        Select Case stype
            Case Is = "SALE"
                saletotal = s_t_invno
                ' The product join supplies noofcase, the pack size each line's quantity is
                ' divided by.
                Rs1.Open("select saledetail.pno1,saledetail.quantity,saledetail.freequantity,saledetail.repqty, product.noofcase from saledetail left join product on saledetail.pno1=product.pno1 where saledetail.invno = '" & Replace(saletotal, "'", "''") & "' order by recpos", pms.G_Con, 3, -1)
            Case Is = "TOUT"
                saletotal = s_t_invno
                Rs1.Open("select transferoutdetail.pno1,transferoutdetail.quantity,transferoutdetail.freequantity,transferoutdetail.repqty, product.noofcase from transferoutdetail left join product on transferoutdetail.pno1=product.pno1 where transferoutdetail.invno = '" & Replace(saletotal, "'", "''") & "' order by recpos", pms.G_Con, 3, -1)
        End Select
        Dim recordnos As Object
        Dim totqty, tot1 As Object
        recordnos = 0
        recordnos = Rs1.RecordCount
        If Val(recordnos) > 0 Then
            Rs1.MoveFirst()
            totqty = 0
            Do Until Rs1.EOF = True
                ' Billed, free and replacement quantities together count as the line's physical
                ' units.
                totqty = totqty + (Rs1.Fields!quantity.Value + Rs1.Fields!freequantity.Value + Rs1.Fields!repqty.Value)
                noofcase = 0
                noofcase = Rs1.Fields!noofcase.Value
                If pms.Mytable900.Fields.Item("casecalculation").Value = False Then
                    If Val(noofcase) >= 0 Then
                        ' When the units divide evenly into packs, the exact quotient is added, so
                        ' 24 units with noofcase 12 adds 2 cases.
                        If (Rs1.Fields!quantity.Value + Rs1.Fields!freequantity.Value + Rs1.Fields!repqty.Value) / noofcase = Int((Rs1.Fields!quantity.Value + Rs1.Fields!freequantity.Value + Rs1.Fields!repqty.Value) / noofcase) Then
                            totalpacking = totalpacking + Val(LTrim(RTrim(Str(Format(((Rs1.Fields!quantity.Value + Rs1.Fields!freequantity.Value + Rs1.Fields!repqty.Value) / noofcase), "########0")))))
                        Else
                            ' Otherwise whole cases and leftover units are kept apart: 30 units
                            ' with noofcase 12 adds 2 to totalpacking and 6 to tot1.
                            casess = Int((Rs1.Fields!quantity.Value + Rs1.Fields!freequantity.Value + Rs1.Fields!repqty.Value) / noofcase)
                            rembagqty = (Rs1.Fields!quantity.Value + Rs1.Fields!freequantity.Value + Rs1.Fields!repqty.Value) Mod noofcase
                            totalpacking = totalpacking + Val(casess)
                            tot1 = tot1 + Val(rembagqty)
                        End If
                    Else
                        ' A negative noofcase multiplies instead, so 5 units with noofcase -2
                        ' gives "10.00"; this assigns totalpacking rather than adding to it.
                        totalpacking = LTrim(RTrim(Str(Format((((Rs1.Fields!quantity.Value + Rs1.Fields!freequantity.Value + Rs1.Fields!repqty.Value)) * ((noofcase) * (-1))), "########0.00"))))
                    End If
                ElseIf pms.Mytable900.Fields.Item("casecalculation").Value = True Then
                    ' With casecalculation set, every line is split into whole cases and
                    ' remainder, whatever the sign of noofcase.
                    casess = Int((Rs1.Fields!quantity.Value + Rs1.Fields!freequantity.Value + Rs1.Fields!repqty.Value) / noofcase)
                    rembagqty = (Rs1.Fields!quantity.Value + Rs1.Fields!freequantity.Value + Rs1.Fields!repqty.Value) Mod noofcase
                    totalpacking = totalpacking + Val(casess)
                    tot1 = tot1 + Val(rembagqty)
                End If
                Rs1.MoveNext()
            Loop
            ' ActualCases returns only the case count; otherwise loose units are appended, so 2
            ' cases and 6 units give "2-6".
            If pms.Mytable900.Fields.Item("ActualCases").Value = True Then
                SaleTotalCases = totalpacking
            Else
                If (Val(tot1)) > 0 Then
                    SaleTotalCases = totalpacking & "-" & tot1
                Else
                    SaleTotalCases = totalpacking
                End If
            End If
        End If
        Return SaleTotalCases
    End Function

End Module
