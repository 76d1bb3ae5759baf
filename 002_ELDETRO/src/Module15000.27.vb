' Fills the labour-detail grid on the second form from the first form's item grid, or from saved
' PurchaseLabourDetail rows. The Type argument sets how rows in the item grid line up with rows in
' the target grid. When the first form's button reads "&Accept", rows are copied straight from the
' item grid. Otherwise saved records fill the grid in prodpos order, and item rows they leave
' empty are filled from the item grid. On Error Resume Next means any failing call is skipped and
' the next line runs.
Option Strict Off
Option Explicit On
Imports AxMSHierarchicalFlexGridLib
Imports Microsoft.Office.Interop.Access
Partial Module Module15000
    Public Sub dmAddProductListInDocInfo(ByVal purFrm As Object, ByVal frm As Object, Optional ByVal Type As String = "PUR")
        On Error Resume Next
        Dim rsname As String = String.Empty
        Dim i As Integer
        Dim cntSS As Integer = 0
        Dim fst As Integer = 0
        Dim cntTot As Integer = 0
        Dim fg As AxMSHFlexGrid = New AxMSHFlexGrid
        ' For a source grid of 5 rows, "PUR" copies source rows 1..4 into target rows 1..4 and
        ' sizes the target to 5 rows. Any other type copies source rows 0..4 into target rows 1..5
        ' and sizes the target to 6 rows.
        If Type = "PUR" Then
            fg = purFrm.MSHFlexItemList
            cntSS = fg.Rows - 1
            fst = 0
            cntTot = fg.Rows
        Else
            fg = purFrm.MSHFlexItemList
            cntSS = fg.Rows
            fst = 1
            cntTot = fg.Rows + 1
        End If
        ' The check comes before the target grid is touched, so with labour detail off the second
        ' form is left unchanged.
        If pms.useLabourDetail = False Then
            Exit Sub
        End If
        Dim ck As Boolean = False
        ' Row 0 of the target is kept as a fixed header, so data always starts at row 1.
        frm.MSHFlexGrid1.Rows = cntTot
        frm.MSHFlexGrid1.FixedRows = 1
        Dim rs1 As Dao.Recordset
        ' This branch builds rows only from the item grid and never reads the database.
        If purFrm.Command2.Text = "&Accept" Then
            ' Target columns 2, 3 and 4 take source columns 0, 1 and 4, and column 10 takes source
            ' column 38. Rate, amount, labour, loading type and position (5–9) start blank.
            For i = 1 To cntSS
                frm.MSHFlexGrid1.set_TextMatrix(i, 0, Type)
                frm.MSHFlexGrid1.set_TextMatrix(i, 1, LTrim(RTrim(purFrm.Text26.Text)))
                frm.MSHFlexGrid1.set_TextMatrix(i, 2, fg.get_TextMatrix(i - fst, 0))
                frm.MSHFlexGrid1.set_TextMatrix(i, 3, fg.get_TextMatrix(i - fst, 1))
                frm.MSHFlexGrid1.set_TextMatrix(i, 4, fg.get_TextMatrix(i - fst, 4))
                frm.MSHFlexGrid1.set_TextMatrix(i, 5, "")
                frm.MSHFlexGrid1.set_TextMatrix(i, 6, "")
                frm.MSHFlexGrid1.set_TextMatrix(i, 7, "")
                frm.MSHFlexGrid1.set_TextMatrix(i, 8, "")
                frm.MSHFlexGrid1.set_TextMatrix(i, 9, "")
                frm.MSHFlexGrid1.set_TextMatrix(i, 10, fg.get_TextMatrix(i - fst, 38))
            Next
        Else
            ' Single quotes are doubled so the serial and type stay inside the SQL literals. The
            ' prodpos ordering keeps the records in the item grid's order.
            rsname = "select product.pname,PurchaseLabourDetail.* from PurchaseLabourDetail left outer join product on PurchaseLabourDetail.pno1 = product.pno1 where sno='" & Replace(purFrm.Text26.Text, "'", "''") & "' and type='" & Replace(Type, "'", "''") & "' order by prodpos"
            rs1 = pms.Db.OpenRecordset(rsname, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rs1.RecordCount > 0 Then
                frm.MSHFlexGrid1.Rows = cntTot
                ' Set when the item grid has more rows than there are saved records, so the gaps
                ' are filled after the record loop.
                If cntSS > rs1.RecordCount Then
                    ck = True
                End If
                frm.MSHFlexGrid1.FixedRows = 1
                i = 1
                rs1.MoveFirst()
                ' Records fill consecutive target rows starting at 1, whatever their prodPos
                ' value.
                While Not rs1.EOF
                    frm.MSHFlexGrid1.set_TextMatrix(i, 0, Type)
                    frm.MSHFlexGrid1.set_TextMatrix(i, 1, rs1.Fields("sno").Value.ToString.Trim)
                    frm.MSHFlexGrid1.set_TextMatrix(i, 2, rs1.Fields("pname").Value)
                    frm.MSHFlexGrid1.set_TextMatrix(i, 3, rs1.Fields("batchno").Value)
                    frm.MSHFlexGrid1.set_TextMatrix(i, 4, rs1.Fields("qty").Value)
                    ' Val turns an empty value into 0, so it shows as "0.00". For example, "12.5"
                    ' becomes "12.50".
                    frm.MSHFlexGrid1.set_TextMatrix(i, 5, Format(Val(rs1.Fields("unloadingRate").Value.ToString), "########0.00"))
                    frm.MSHFlexGrid1.set_TextMatrix(i, 6, Format(Val(rs1.Fields("unloadingToPay").Value.ToString), "########0.00"))
                    frm.MSHFlexGrid1.set_TextMatrix(i, 7, rs1.Fields("labourName").Value)
                    frm.MSHFlexGrid1.set_TextMatrix(i, 8, rs1.Fields("loadingType").Value)
                    frm.MSHFlexGrid1.set_TextMatrix(i, 9, rs1.Fields("prodPos").Value)
                    frm.MSHFlexGrid1.set_TextMatrix(i, 10, rs1.Fields("pno1").Value)
                    i = i + 1
                    rs1.MoveNext()
                End While
                ' With 4 item rows and 2 records, rows 3 and 4 still have a blank column 9 after
                ' the loop, so they get item-grid values. Any record row with an empty prodPos
                ' would also be overwritten here.
                If ck = True Then
                    For i = 1 To cntSS
                        If frm.MSHFlexGrid1.get_TextMatrix(i, 9).ToString.Trim = "" Then
                            frm.MSHFlexGrid1.set_TextMatrix(i, 0, Type)
                            frm.MSHFlexGrid1.set_TextMatrix(i, 1, purFrm.Text26.Text.Trim)
                            frm.MSHFlexGrid1.set_TextMatrix(i, 2, fg.get_TextMatrix(i - fst, 0))
                            frm.MSHFlexGrid1.set_TextMatrix(i, 3, fg.get_TextMatrix(i - fst, 1))
                            frm.MSHFlexGrid1.set_TextMatrix(i, 4, fg.get_TextMatrix(i - fst, 4))
                            frm.MSHFlexGrid1.set_TextMatrix(i, 5, "")
                            frm.MSHFlexGrid1.set_TextMatrix(i, 6, "")
                            frm.MSHFlexGrid1.set_TextMatrix(i, 7, "")
                            frm.MSHFlexGrid1.set_TextMatrix(i, 8, "")
                            frm.MSHFlexGrid1.set_TextMatrix(i, 9, "")
                            frm.MSHFlexGrid1.set_TextMatrix(i, 10, fg.get_TextMatrix(i - fst, 38))
                        End If
                    Next
                End If
            Else
                ' With no saved records, the grid is built the same way as in the "&Accept"
                ' branch.
                For i = 1 To cntSS
                    frm.MSHFlexGrid1.set_TextMatrix(i, 0, Type)
                    frm.MSHFlexGrid1.set_TextMatrix(i, 1, purFrm.Text26.Text.Trim)
                    frm.MSHFlexGrid1.set_TextMatrix(i, 2, fg.get_TextMatrix(i - fst, 0))
                    frm.MSHFlexGrid1.set_TextMatrix(i, 3, fg.get_TextMatrix(i - fst, 1))
                    frm.MSHFlexGrid1.set_TextMatrix(i, 4, fg.get_TextMatrix(i - fst, 4))
                    frm.MSHFlexGrid1.set_TextMatrix(i, 5, "")
                    frm.MSHFlexGrid1.set_TextMatrix(i, 6, "")
                    frm.MSHFlexGrid1.set_TextMatrix(i, 7, "")
                    frm.MSHFlexGrid1.set_TextMatrix(i, 8, "")
                    frm.MSHFlexGrid1.set_TextMatrix(i, 9, "")
                    frm.MSHFlexGrid1.set_TextMatrix(i, 10, fg.get_TextMatrix(i - fst, 38))
                Next
            End If
        End If
    End Sub
End Module
