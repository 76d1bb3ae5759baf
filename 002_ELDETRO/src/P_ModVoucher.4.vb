' Holds the validation a voucher form runs before it is saved. VoucherCheck reads the form's
' controls through late binding. It checks, in order, the date, whether another window holds this
' voucher, any adjustment lock, whether the entry number is a duplicate or missing, the date
' format and the debit/credit balance. Every failed check returns 2 at once, so later checks run
' only when earlier ones pass. It shares the table objects mytable11 and Mytable3, and sets their
' indexes before each seek.
Partial Module P_ModVoucher

    Public Function VoucherCheck(ByRef frmVhr As Object) As Object
        ' Under On Error Resume Next, a failing call, seek or field read is skipped and execution
        ' goes on, so a check can pass silently.
        On Error Resume Next

        Dim StrDate As String = String.Empty
        Dim Srno As String = String.Empty
        Dim Srchy As Boolean

        Dim Srchd As Double

        Dim srch As Object
        Dim srchno As Double
        Dim PName As String = String.Empty
        Dim k As Integer

        Dim Namep As String = String.Empty

        Dim strpc As String = String.Empty
        Dim FE As Object
        Dim EntryFoundStr As String = String.Empty
        VoucherCheck = 0

        mytable11.Index = "voucher1"
        ' DateCheck's result becomes the return value: 1 is turned into 2, and any other value is
        ' returned unchanged if every later check passes.
        VoucherCheck = DateCheck(frmVhr.Text2)
        If VoucherCheck = 1 Then
            VoucherCheck = 2
            Exit Function
        ElseIf asCheckUsedInvoice("voucher" & frmVhr.Text1.Text, frmVhr.Handle.ToInt32) Then
            MsgBox("Current Invoice is being used by another window or another user!" & vbCr & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            VoucherCheck = 2
            Exit Function
        End If

        ' Only when the AdjustLock parameter is 1 does an existing bill adjustment of type 9 on
        ' this entry block the change.
        If GetParameterDataTable("AdjustLock", False, 0) = 1 Then
            EntryFoundStr = SK_ModExtraReport_2.BillAdjDetailCheck(frmVhr.Text1.Text, 9, G_Con)
            If EntryFoundStr <> "" Then
                FE = MsgBox(EntryFoundStr & vbCr & "Adjustment Exists Can Not Be Modified", MsgBoxStyle.Information)
                VoucherCheck = 2
                Exit Function
            End If
        End If

        If frmVhr.Command1.Text = "&Modify" Then
            strpc = frmVhr.Text1.Text
            Mytable3.Index = "party2"
            ' Scans grid rows from the top and stops at the first column-1 name that matches a
            ' party with accounttype 2, taking that row's column-3 amount. If no row matches,
            ' Namep stays empty and srchno stays 0.
            For k = 0 To frmVhr.MSHFlexGrid1.Rows - 1
                Mytable3.Seek("=", LTrim(RTrim(frmVhr.MSHFlexGrid1.TextMatrix(k, 1))))
                If Not Mytable3.NoMatch Then
                    If Mytable3.Fields("accounttype").Value = 2 Then
                        Namep = Mytable3.Fields("pname").Value
                        srchno = Val(frmVhr.MSHFlexGrid1.TextMatrix(k, 3))
                        Exit For
                    End If
                End If
            Next
            Mytable3.Seek("=", Namep)
            If Not Mytable3.NoMatch Then
                If Mytable3.Fields("accounttype").Value = 2 Then
                    srch = Mytable3.Fields("pcode").Value
                End If
            End If
            Srchd = srchno
            ' Restores the party1 index after the seeks on party2.
            Mytable3.Index = "party1"
            ' A True result blocks the modification because an adjustment is present for this
            ' voucher.
            Srchy = Sk_BillAdjValidate_OLE(strpc, SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR, 1, Srchd)
            If Srchy = True Then
                MsgBox("Adjustment Present ! Please Check")
                VoucherCheck = 2
                Exit Function
            End If
        End If
        If frmVhr.Command1.Text = "&Accept" Then
            ' Accept saves a new entry, so the trimmed number must not already exist under the
            ' voucher1 index. Modify requires the opposite.
            Srno = LTrim(RTrim(frmVhr.Text1.Text))
            mytable11.Seek("=", Srno)
            If Not mytable11.NoMatch Then
                MsgBox("Duplicate No. Not Allowed")
                frmVhr.Text1.Focus()
                VoucherCheck = 2
                Exit Function
            End If
        ElseIf frmVhr.Command1.Text = "&Modify" Then
            Srno = LTrim(RTrim(frmVhr.Text1.Text))
            mytable11.Seek("=", Srno)
            If mytable11.NoMatch Then
                MsgBox("Entry No. Not Found")
                frmVhr.Text1.Focus()
                VoucherCheck = 2
                Exit Function
            End If
        End If
        StrDate = frmVhr.Text2.Text
        If Not IsDate(StrDate) Then
            MsgBox("Wrong Date Or Date Not Found")
            frmVhr.Text2.Focus()
            VoucherCheck = 2
            Exit Function
        End If

        ' Val reads both totals, so non-numeric text counts as 0. For example, 500 and 500 pass,
        ' 500 and 450 fail, and 0 and 0 fail.
        If Val(frmVhr.Text6.Text) <> Val(frmVhr.Text8.Text) Or Val(frmVhr.Text6.Text) = 0 Then
            MsgBox("Dr/Cr Amount Should Same & Amount Should > 0 ")
            frmVhr.Combo3.Focus()
            VoucherCheck = 2
            Exit Function
        End If

    End Function

End Module
