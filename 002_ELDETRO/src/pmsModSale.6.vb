' Deletes a sale invoice after a Yes/No confirmation, putting its sold goods back into stock
' before removing its rows. Both routines take the invoice number from the form's Txtno box and
' load its Saledetail rows. Each row's sold and free quantity goes back through Sk_AddtoStock_Sql,
' and its godown stock is raised as well. They then delete the detail rows, the sale header, the
' denomination collection rows when that feature is on, and the money entries, and write a user
' log entry. The grid variant first passes the number to JK_DeleteSale on the shared pmsessgbSaleR
' object.
Option Strict Off
Option Explicit On
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Security.Cryptography
Partial Module pmsModSale
    ''' <summary>
    ''' Shared object used only by SK_DeleteSaleSnoFromGrid; neither routine here creates it, so it
    ''' must already hold an instance when that routine runs.
    ''' </summary>
    Public pmsessgbSaleR As pmsEssGbNet
    Sub SK_DeleteSaleSno(ByVal FRM)
        ' With Resume Next, a failing query or a bad column value skips just that statement, and
        ' the deletion carries on.
        On Error Resume Next

        Dim YN As String = ""

        YN = MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        With FRM
            If YN = vbYes Then
                Dim SQLstring As String

                Dim tx As New Object()
                Dim dt As New DataTable()
                Dim Pno1 As Long = 0
                Dim batchno As String = ""

                Dim Qty As Double = 0
                Dim Quantity As Double = 0
                Dim Freequantity As Double = 0
                Dim TQty As Double = 0

                Dim CurGODOWNNAME As String = ""
                Dim Mrp As Double = 0
                Dim Orgrate As Double = 0
                Dim Purrate As Double = 0

                ' The detail rows are read before they are deleted, because their quantities,
                ' batch and rates are what the stock restoration needs.
                SQLstring = "Select * From Saledetail Where Invno = '" & Replace(FRM.Txtno.Text, "'", "''") & "'"
                dt = pmsReturnDataTable(SQLstring)

                For l = 0 To dt.Rows.Count - 1
                    Pno1 = 0
                    batchno = ""
                    Quantity = 0
                    Freequantity = 0
                    Qty = 0
                    Mrp = 0

                    Purrate = 0
                    Orgrate = 0

                    Pno1 = dt.Rows(l).Item("Pno1")
                    batchno = dt.Rows(l).Item("Batchno")
                    Quantity = dt.Rows(l).Item("quantity")
                    Freequantity = dt.Rows(l).Item("freequantity")
                    ' The free quantity also left stock, so both are returned, e.g. quantity 10
                    ' and freequantity 2 give Qty 12.
                    Qty = Quantity + Freequantity


                    ' The godown figure also adds repqty, so with repqty 1 the example row puts
                    ' back 13 in the godown but 12 in main stock.
                    TQty = Qty + Val(dt.Rows(l).Item("repqty"))
                    CurGODOWNNAME = dt.Rows(l).Item("godownname").ToString.Trim

                    Mrp = dt.Rows(l).Item("Mrp")

                    Purrate = dt.Rows(l).Item("rate")
                    Orgrate = dt.Rows(l).Item("Orgrate")

                    ' Main stock is restored per product and batch with the row's Mrp, original
                    ' rate and sale rate; the text and zero arguments are passed empty.
                    Call Sk_AddtoStock_Sql(Pno1, batchno, Mrp, Orgrate, Purrate, Qty, "", "", "", 0, 0)
                    ' Rows with a blank godown name only touch main stock; the godown row is
                    ' matched on product, trimmed batch and godown name.
                    If CurGODOWNNAME <> "" Then
                        SQLstring = "Update stockgodown set quantity=quantity+" & TQty & " where pno1=" & Pno1 & " and batchno='" & Replace(batchno.Trim, "'", "''") & "' and godownname='" & Replace(CurGODOWNNAME, "'", "''") & "'"
                        pms.Db.Execute(SQLstring)
                    End If
                Next

                ' Details are deleted before the header, and only after every row has been
                ' restored, since the loop needs them.
                SQLstring = "delete From Saledetail Where Invno = '" & Replace(FRM.Txtno.Text, "'", "''") & "'"
                pmsRunQuery(SQLstring)
                dt.Dispose()
                SQLstring = ""
                SQLstring = "Delete  from sale where Invno = '" & Replace(FRM.Txtno.Text, "'", "''") & "'"

                pmsRunQuery(SQLstring)
                ' Collection rows for this invoice exist only when currency denomination tracking
                ' is active, so they are removed only then.
                If isCurrencyDenominationActivated > 0 Then
                    SQLstring = "delete from rscollectiondetail where invno='" & Replace(FRM.txtNO.text, "'", "''") & "' and invtype='SALE'"
                    pmsRunQuery(SQLstring)
                End If
                ' Runs after the sale rows are gone, receiving the form so it can read the invoice
                ' details itself.
                Call asSaleDeleteMoney(FRM)

                WriteUserlog("SALE DELETE " & FRM.TxtPname.TEXT, FRM.TXTNO.TEXT, "DELETED", "SALE", "INVOICE DELETED", "", "", "", Nothing, 1, 0)

                Dim lasnooo As String = ""
                lasnooo = FRM.Txtno.Text
                ' Blanking Txtno and putting back the same number makes the text change twice, so
                ' any handling tied to that box runs again for the deleted invoice.
                .Txtno.Text = ""
                .Txtno.Text = lasnooo
                .Txtno.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same deletion as SK_DeleteSaleSno, but started from a grid and preceded by the JK_DeleteSale
    ''' call.
    ''' </summary>
    Sub SK_DeleteSaleSnoFromGrid(ByVal FRM)
        On Error Resume Next

        Dim YN As String = ""

        YN = MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        With FRM
            If YN = vbYes Then
                Dim SQLstring As String

                Dim tx As New Object()
                Dim dt As New DataTable()
                Dim Pno1 As Long = 0
                Dim batchno As String = ""

                Dim Qty As Double = 0
                Dim Quantity As Double = 0
                Dim Freequantity As Double = 0
                Dim TQty As Double = 0

                Dim CurGODOWNNAME As String = ""
                Dim Mrp As Double = 0
                Dim Orgrate As Double = 0
                Dim Purrate As Double = 0

                ' This call comes before the detail rows are read, so it runs even if the local
                ' stock restoration later fails.
                pmsessgbSaleR.JK_DeleteSale(.Txtno.Text)

                SQLstring = "Select * From Saledetail Where Invno = '" & Replace(FRM.Txtno.Text, "'", "''") & "'"
                dt = pmsReturnDataTable(SQLstring)

                For l = 0 To dt.Rows.Count - 1
                    Pno1 = 0
                    batchno = ""
                    Quantity = 0
                    Freequantity = 0
                    Qty = 0
                    Mrp = 0

                    Purrate = 0
                    Orgrate = 0

                    Pno1 = dt.Rows(l).Item("Pno1")
                    batchno = dt.Rows(l).Item("Batchno")
                    Quantity = dt.Rows(l).Item("quantity")
                    Freequantity = dt.Rows(l).Item("freequantity")
                    Qty = Quantity + Freequantity


                    TQty = Qty + Val(dt.Rows(l).Item("repqty"))
                    CurGODOWNNAME = dt.Rows(l).Item("godownname").ToString.Trim

                    Mrp = dt.Rows(l).Item("Mrp")

                    Purrate = dt.Rows(l).Item("rate")
                    Orgrate = dt.Rows(l).Item("Orgrate")

                    ' Same restoration as the form routine: main stock gets quantity plus free
                    ' quantity, and the godown also gets repqty.
                    Call Sk_AddtoStock_Sql(Pno1, batchno, Mrp, Orgrate, Purrate, Qty, "", "", "", 0, 0)
                    If CurGODOWNNAME <> "" Then
                        SQLstring = "Update stockgodown set quantity=quantity+" & TQty & " where pno1=" & Pno1 & " and batchno='" & Replace(batchno.Trim, "'", "''") & "' and godownname='" & Replace(CurGODOWNNAME, "'", "''") & "'"
                        pms.Db.Execute(SQLstring)
                    End If
                Next

                SQLstring = "delete From Saledetail Where Invno = '" & Replace(FRM.Txtno.Text, "'", "''") & "'"
                pmsRunQuery(SQLstring)
                dt.Dispose()
                SQLstring = ""
                SQLstring = "Delete  from sale where Invno = '" & Replace(FRM.Txtno.Text, "'", "''") & "'"

                pmsRunQuery(SQLstring)
                If isCurrencyDenominationActivated > 0 Then
                    SQLstring = "delete from rscollectiondetail where invno='" & Replace(FRM.txtNO.text, "'", "''") & "' and invtype='SALE'"
                    pmsRunQuery(SQLstring)
                End If
                Call asSaleDeleteMoney(FRM)

                WriteUserlog("SALE DELETE " & FRM.TxtPname.TEXT, FRM.TXTNO.TEXT, "DELETED", "SALE", "INVOICE DELETED", "", "", "", Nothing, 1, 0)

                Dim lasnooo As String = ""
                lasnooo = FRM.Txtno.Text
                .Txtno.Text = ""
                .Txtno.Text = lasnooo
                .Txtno.Focus()
            End If
        End With
    End Sub
End Module
