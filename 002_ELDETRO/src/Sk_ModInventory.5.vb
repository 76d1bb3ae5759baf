' Saves and deletes inventory records entered on an inventory form, using ADODB over the shared
' connection G_Con. Saving validates the header fields and clears every detail row for the serial
' number. It then reinserts one row per grid line into the three detail tables and inserts or
' updates the matching Inventory header row. Deleting clears the same three detail tables before
' removing the header row. Both routines key every statement on Val of Text1, and their error
' handlers resume at the next statement, so a failing step is skipped silently.
Imports ADODB
Partial Module Sk_ModInventory

    ''' <summary>
    ''' Saves by delete-then-reinsert, so saving an existing number replaces its detail rows instead
    ''' of adding to them. A nonzero P_AType suppresses the Yes/No confirmations.
    ''' </summary>
    Public Function Sk_AcceptInventoryNo(ByVal Sk_FrmInventory As Sk_FrmInventory, Optional ByRef P_AType As Integer = 0)
        On Error GoTo errHandle
        With Sk_FrmInventory
            Dim SRNO As Integer

            ' Each check shows a message, focuses the field and exits before any database
            ' statement runs.
            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter Serial No ???", MsgBoxStyle.Information)
                .Text1.Focus() : Exit Function
            End If
            ' Val compares numerically, so "0", "00" and text with no leading digits such as "abc"
            ' (Val gives 0) are all rejected.
            If Val(.Text1.Text) = Val("0") Then
                MsgBox("Serial No Cannot Be Zero ???", MsgBoxStyle.Information)
                .Text1.Focus() : Exit Function
            End If
            ' Blank characters are stripped first, so a mask holding only spaces counts as empty.
            If Replace(.MaskEdBox1.Text, " ", "") = "" Then
                MsgBox("Please Enter Serial Date ???", MsgBoxStyle.Information)
                .MaskEdBox1.Focus() : Exit Function
            End If

            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Party Name ???", MsgBoxStyle.Information)
                .Text2.Focus() : Exit Function
            End If

            If .Text7.Text.Trim = "" Then
                MsgBox("Please Enter Calculation On ???", MsgBoxStyle.Information)
                .Text7.Focus() : Exit Function
            End If
            Dim Rs As Recordset = New Recordset
            Dim Strs As String

            ' These deletes must run before the inserts below, otherwise a second save of the same
            ' number would leave duplicate detail rows.
            Strs = "Delete * From inventorydetail Where inventoryno = (" & Val(.Text1.Text) & ")"
            Rs.Open(Strs, G_Con, 2, -1)

            Strs = "Delete * From inventorydetailtransitsale Where inventoryno = (" & Val(.Text1.Text) & ")"
            Rs.Open(Strs, G_Con, 2, -1)

            Strs = "Delete * From inventorydetailtransittout Where inventoryno = (" & Val(.Text1.Text) & ")"
            Rs.Open(Strs, G_Con, 2, -1)

            Dim i As Integer
            ' Row 0 of the grid is its header row, so item rows are read from 1 upward.
            If .MSHFlexGrid1.Rows > 1 Then

                For i = 1 To .MSHFlexGrid1.Rows - 1

                    ' A static, pessimistically locked recordset is reopened for each grid row and
                    ' closed after its single AddNew and Update.
                    Strs = "Select * From inventorydetail Where inventoryno = (" & Val(.Text1.Text) & ")"
                    Rs.Open(Strs, G_Con, 3, 2)

                    Rs.AddNew()
                    Rs.Fields("inventoryno").Value = Val(.Text1.Text)
                    ' Grid columns map to fields by position: 11 product number, 5 to 9 closing,
                    ' transit, quantity, rate and amount, and 1/13, 2/14, 4/15 the quantity/amount
                    ' pairs. A row with "12" in column 7 and "2.5" in column 8 stores 12 and 2.5.
                    Rs.Fields("pno").Value = Val(.MSHFlexGrid1.TextMatrix(i, 11))
                    Rs.Fields("closingquantity").Value = Val(.MSHFlexGrid1.TextMatrix(i, 5))
                    Rs.Fields("transitquantity").Value = Val(.MSHFlexGrid1.TextMatrix(i, 6))
                    Rs.Fields("quantity").Value = Val(.MSHFlexGrid1.TextMatrix(i, 7))
                    Rs.Fields("rate").Value = Val(.MSHFlexGrid1.TextMatrix(i, 8))
                    Rs.Fields("amount").Value = Val(.MSHFlexGrid1.TextMatrix(i, 9))
                    Rs.Fields("OpQty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 1))
                    Rs.Fields("OpAmt").Value = Val(.MSHFlexGrid1.TextMatrix(i, 13))

                    Rs.Fields("PryQty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 2))
                    Rs.Fields("PryAmt").Value = Val(.MSHFlexGrid1.TextMatrix(i, 14))

                    Rs.Fields("CdtQty").Value = Val(.MSHFlexGrid1.TextMatrix(i, 4))
                    Rs.Fields("CdtAmt").Value = Val(.MSHFlexGrid1.TextMatrix(i, 15))
                    Rs.Update()

                    If Not Rs Is Nothing Then Rs.Close()
                    ' SRNO starts at 0 and counts the item rows written.
                    SRNO = Val(SRNO) + 1
                Next i
            End If

            ' With no item rows, the details are already deleted but no transit rows or header are
            ' written and no message is shown.
            If Val(SRNO) > 0 Then
                Dim j1 As Integer
                For j1 = 1 To .MSHFlexGrid2.Rows - 1
                    Strs = "Select * From inventorydetailtransitsale Where inventoryno = (" & Val(.Text1.Text) & ")"
                    Rs.Open(Strs, G_Con, 3, 2)

                    Rs.AddNew()
                    Rs.Fields("inventoryno").Value = Val(.Text1.Text)
                    ' Column 0 of the transit grid holds the invoice number, stored as trimmed
                    ' text.
                    Rs.Fields("transitinvno").Value = .MSHFlexGrid2.TextMatrix(j1, 0).Trim
                    Rs.Update()
                    If Not Rs Is Nothing Then Rs.Close()
                Next j1
                For j1 = 1 To .MSHFlexGrid3.Rows - 1
                    Strs = "Select * From inventorydetailtransittout Where inventoryno = (" & Val(.Text1.Text) & ")"
                    Rs.Open(Strs, G_Con, 3, 2)

                    Rs.AddNew()
                    Rs.Fields("inventoryno").Value = Val(.Text1.Text)
                    Rs.Fields("transitinvno").Value = .MSHFlexGrid3.TextMatrix(j1, 0).Trim
                    Rs.Update()

                    If Not Rs Is Nothing Then Rs.Close()
                Next j1
                ' RecordCount of 0 means no header exists yet, so a new row is added and given its
                ' key. Otherwise the first matching row is overwritten.
                Strs = "Select * From Inventory Where inventoryno = (" & Val(.Text1.Text) & ")"
                Rs.Open(Strs, G_Con, 3, 2)

                Dim Addbal As Integer
                Addbal = Rs.RecordCount
                If Addbal = 0 Then
                    Rs.AddNew()
                End If
                If Addbal = 0 Then
                    Rs.Fields("inventoryno").Value = Val(.Text1.Text)
                End If
                Rs.Fields("dateofinventory").Value = .MaskEdBox1.Text
                Rs.Fields("Pcode").Value = Val(.Text3.Text)
                Rs.Fields("quantity").Value = Val(.Label10.Text)
                Rs.Fields("amount").Value = Val(.Label12.Text)
                Rs.Fields("noofitem").Value = Val(.Label8.Text)
                Rs.Fields("calculationon").Value = .Text7.Text.Trim
                ' The checkbox state is stored as a Boolean.
                If .Check5.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Rs.Fields("Seconmasterrate").Value = True
                Else
                    Rs.Fields("Seconmasterrate").Value = False
                End If
                ' A new row is committed with Update, while an existing row is written with
                ' UpdateBatch restricted to the current record.
                If Addbal = 0 Then
                    Rs.Update()
                Else
                    Rs.UpdateBatch(AffectEnum.adAffectCurrent)
                End If

                If Addbal = 0 Then
                    Rs.Update()
                Else
                    Rs.UpdateBatch(AffectEnum.adAffectCurrent)
                End If
                If Not Rs Is Nothing Then Rs.Close()
                ' The number is captured before Text1 is replaced by the next serial, so the print
                ' dialog receives the number just saved.
                Dim Act As String = .Text1.Text
                ' The Command2 caption selects accept (new entry) or modify handling.
                If .Command2.Text = "&Accept" Then

                    ' The record is already saved at this point, so answering No skips only
                    ' printing and advancing the serial number.
                    If P_AType = 0 Then
                        Dim iAns As MsgBoxResult
                        iAns = MsgBox("Accept ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        If iAns = MsgBoxResult.Yes Then

                            dorlelioShowPrintDialog("INVENTORY", "", "INVENTORY", Act, "00", "", "", False)

                            ' The next serial number is obtained from the Inventory table for the
                            ' entered date and placed in Text1, ready for a new entry.
                            .Text1.Text = SK_NewMultiIntSNo("inventoryno", "Inventory", G_Con, .MaskEdBox1.Text, "dateofinventory")
                            .Text2.Focus()
                        End If
                    Else

                        dorlelioShowPrintDialog("INVENTORY", "", "INVENTORY", Act, "00", "", "", False)

                        .Text1.Text = SK_NewMultiIntSNo("inventoryno", "Inventory", G_Con, .MaskEdBox1.Text, "dateofinventory")
                        .Text2.Focus()
                    End If
                Else
                    If P_AType = 0 Then
                        ' In modify mode the form keeps the same number after saving.
                        If .Command2.Text = "&Modify" Then
                            Dim iAns As MsgBoxResult
                            iAns = MsgBox("Modify ???" & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                            If iAns = MsgBoxResult.Yes Then
                                .Text1.Focus()

                                dorlelioShowPrintDialog("INVENTORY", "", "INVENTORY", Act, "00", "", "", False)

                            End If
                        End If
                    Else

                        dorlelioShowPrintDialog("INVENTORY", "", "INVENTORY", Act, "00", "", "", False)

                        .Text1.Focus()
                    End If
                End If
            End If
        End With
        Exit Function
' Every error resumes at the statement after the failing one, with no message. A failed Open
' therefore lets the following field writes run against a closed recordset.
errHandle:
        Resume Next
    End Function


    ''' <summary>
    ''' Asks for confirmation, then deletes the detail rows from all three tables before the header
    ''' row.
    ''' </summary>
    Public Sub SK_DeleteInventoryNo(ByVal Sk_FrmInventory As Sk_FrmInventory)
        On Error GoTo errHandle
        With Sk_FrmInventory
            Dim i As MsgBoxResult = MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If i = MsgBoxResult.Yes Then
                Dim Rs As Recordset
                Rs = New Recordset
                Dim Strs As String
                Strs = "Delete * From inventorydetail Where inventoryno = (" & Val(.Text1.Text) & ")"
                Rs.Open(Strs, G_Con, 2, -1)

                Strs = "Delete * From inventorydetailtransitsale Where inventoryno = (" & Val(.Text1.Text) & ")"
                Rs.Open(Strs, G_Con, 2, -1)

                Strs = "Delete * From inventorydetailtransittout Where inventoryno = (" & Val(.Text1.Text) & ")"
                Rs.Open(Strs, G_Con, 2, -1)

                Strs = "Delete * From inventory Where inventoryno = (" & Val(.Text1.Text) & ")"
                Rs.Open(Strs, G_Con, 2, -1)
                Dim Rec As Integer
                ' Text1 is cleared and refilled via an Integer, so " 0042" comes back as "42".
                ' Non-numeric text fails the conversion, and the handler then skips that
                ' assignment.
                Rec = .Text1.Text
                .Text1.Text = ""
                .Text1.Text = Rec
                .Text1.Focus()
            End If
        End With
        Exit Sub
errHandle:
        Resume Next
    End Sub

End Module
