Imports PmsUserRightsNet4

Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Double-click drill-down. The cell text is tried in order: first as a group account, then as
    ''' a party, and last as "PREFIX - number" naming an entry. The first match wins, so a party or
    ''' prefix text that is also a group account name always opens the trial balance.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick

        ' Any failing statement is skipped and the next one runs. Each branch pushes its
        ' DispRecord entry before opening the target, so the entry stays pushed even when the open
        ' fails.
        On Error Resume Next
        ' lev holds the caption of the form that owns the active control. It is saved as the
        ' return target for entry edits.
        Dim lev As Object
        ' modu is reused. It holds the active form, then Form11 for group and party matches, then
        ' the trimmed text after the hyphen for entry matches.
        Dim modu As Object
        Dim mSub As Object
        Dim pos As Object
        Dim vr As Object

        ' Seek searches on the current index, so the index must be set before the Seek.
        mytable20.Index = "groupaccount2"
        'UPGRADE_WARNING: Couldn't resolve default property of object vr. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        vr = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col)
        'UPGRADE_WARNING: Couldn't resolve default property of object lev. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        lev = Me.ActiveControl.FindForm.Text
        'UPGRADE_WARNING: Couldn't resolve default property of object modu. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        modu = Me.ActiveControl.FindForm
        ' NoMatch reflects this Seek only, so it must be read before mytable20 is repositioned.
        mytable20.Seek("=", vr)
        'UPGRADE_WARNING: Couldn't resolve default property of object modu. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If Not mytable20.NoMatch Then
            ' Group match. The record is pushed here, but no view is opened in this handler.
            modu = Form11
            ' DispStack always points at the newest record, so it is incremented before the slots
            ' are written.
            DispStack = DispStack + 1
            DispRecord(DispStack, 0) = "TrailBalance "
            DispRecord(DispStack, 1) = modu
            ' cdt1 and cdt2 are stored with every record so the previous view can be rebuilt with
            ' the same values on return.
            DispRecord(DispStack, 2) = cdt1
            DispRecord(DispStack, 3) = cdt2
            ' Str puts a leading space before a non-negative number: Str(12) is " 12". Readers of
            ' slot 4 must trim it.
            DispRecord(DispStack, 4) = Str(mytable20.Fields("groupaccno").Value)
        Else
            ' Tried only when no group account matched. It uses a separate table and index, so
            ' mytable20's position is left as it was.
            mytable3.Index = "party2"
            mytable3.Seek("=", vr)
            'UPGRADE_WARNING: Couldn't resolve default property of object modu. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If Not mytable3.NoMatch Then
                modu = Form11
                DispStack = DispStack + 1
                ' Slot 1 here holds a form object (Form11). The entry branches below store lev,
                ' the caption text, so whatever reads slot 1 sees both kinds.
                DispRecord(DispStack, 0) = "Ledger "
                DispRecord(DispStack, 1) = modu
                DispRecord(DispStack, 2) = cdt1
                DispRecord(DispStack, 3) = cdt2
                ' Str adds the same leading space as in the group branch.
                DispRecord(DispStack, 4) = Str(mytable3.Fields("pcode").Value)
                ' The record is pushed before Ledger runs, so the return entry exists while the
                ' ledger view is built.
                Call Ledger(modu, cdt1, cdt2, mytable3.Fields("pcode").Value, 0)
            Else

                'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                pos = InStr(vr, "-")
                'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If pos > 0 Then
                    'UPGRADE_WARNING: Couldn't resolve default property of object mSub. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    mSub = LTrim(RTrim(Mid(vr, 1, pos - 1)))
                    'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    modu = LTrim(RTrim(Mid(vr, pos + 1)))
                    'UPGRADE_WARNING: Couldn't resolve default property of object UCase() and mSub. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If LTrim(UCase(mSub)) = LTrim(RTrim(UCase("JRL"))) Then
                        ' The cell text was split at its first hyphen and both halves were
                        ' trimmed. "SALE - 125" gives mSub "SALE" and modu "125". Text with no
                        ' hyphen, or with a prefix not listed here, opens nothing. The prefix must
                        ' match exactly apart from case, so "JRL2 - 5" matches no branch.
                        DispStack = DispStack + 1
                        ' In every entry branch, slot 4 gets the hyphen position, not the entry
                        ' number. For "JRL - 7" it is 5.
                        DispRecord(DispStack, 0) = "Journal Modify"
                        'UPGRADE_WARNING: Couldn't resolve default property of object lev. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        DispRecord(DispStack, 1) = lev
                        DispRecord(DispStack, 2) = cdt1
                        DispRecord(DispStack, 3) = cdt2
                        'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        DispRecord(DispStack, 4) = pos
                        MDIForm1.mnuaccjouent_Click(Nothing, New EventArgs())
                    Else
                        'UPGRADE_WARNING: Couldn't resolve default property of object UCase() and mSub. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        If LTrim(UCase(mSub)) = LTrim(RTrim(UCase("VHR"))) Then
                            DispStack = DispStack + 1
                            DispRecord(DispStack, 0) = "Voucher Modify"
                            'UPGRADE_WARNING: Couldn't resolve default property of object lev. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            DispRecord(DispStack, 1) = lev
                            DispRecord(DispStack, 2) = cdt1
                            DispRecord(DispStack, 3) = cdt2
                            'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            DispRecord(DispStack, 4) = pos
                            MDIForm1.mnumonvocmain_Click(Nothing, New EventArgs())
                        Else
                            'UPGRADE_WARNING: Couldn't resolve default property of object UCase() and mSub. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            If LTrim(UCase(mSub)) = LTrim(RTrim(UCase("MRT"))) Then
                                DispStack = DispStack + 1
                                DispRecord(DispStack, 0) = "Receipt Modify"
                                'UPGRADE_WARNING: Couldn't resolve default property of object lev. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                DispRecord(DispStack, 1) = lev
                                DispRecord(DispStack, 2) = cdt1
                                DispRecord(DispStack, 3) = cdt2
                                'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                DispRecord(DispStack, 4) = pos
                                ' Sk_GetMenuRight is passed the entry menu and Form8 before the
                                ' edit handler runs. The order is the same as in the SALE and PUR
                                ' branches.
                                Call Sk_GetMenuRight(MDIForm1.mnuaccmoneyent, Form8, 0, 0)
                                ' Form8.Text1 is written only after this handler returns, so the
                                ' value lands in the form this handler opened.
                                MDIForm1.mnuaccmoneyedit_Click()
                                'UPGRADE_WARNING: Couldn't resolve default property of object modu. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                Form8.Text1.Text = modu
                            Else
                                'UPGRADE_WARNING: Couldn't resolve default property of object UCase() and mSub. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                If LTrim(UCase(mSub)) = LTrim(RTrim(UCase("SALE"))) Then
                                    DispStack = DispStack + 1
                                    DispRecord(DispStack, 0) = "Sale Edit"
                                    'UPGRADE_WARNING: Couldn't resolve default property of object lev. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                    DispRecord(DispStack, 1) = lev
                                    DispRecord(DispStack, 2) = cdt1
                                    DispRecord(DispStack, 3) = cdt2
                                    'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                    DispRecord(DispStack, 4) = pos
                                    ' Same order as the receipt branch: Sk_GetMenuRight with the
                                    ' sale entry menu and Form3, then the modify handler, then the
                                    ' number goes into Text5.
                                    Call Sk_GetMenuRight(MDIForm1.mnusaleent, Form3, 0, 0)
                                    MDIForm1.mnusalemodi_Click()
                                    'UPGRADE_WARNING: Couldn't resolve default property of object modu. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                    Form3.Text5.Text = modu
                                Else
                                    'UPGRADE_WARNING: Couldn't resolve default property of object UCase() and mSub. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                    If LTrim(UCase(mSub)) = LTrim(RTrim(UCase("PUR"))) Then
                                        DispStack = DispStack + 1
                                        DispRecord(DispStack, 0) = "Purchase Edit"
                                        'UPGRADE_WARNING: Couldn't resolve default property of object lev. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                        DispRecord(DispStack, 1) = lev
                                        DispRecord(DispStack, 2) = cdt1
                                        DispRecord(DispStack, 3) = cdt2
                                        'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                        DispRecord(DispStack, 4) = pos
                                        Call Sk_GetMenuRight(MDIForm1.mnupurent, Form2, 0, 0)
                                        ' Purchase opens through the entry handler,
                                        ' mnupurent_Click, not a separate modify handler.
                                        MDIForm1.mnupurent_Click(Nothing, New EventArgs())
                                        'UPGRADE_WARNING: Couldn't resolve default property of object modu. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                        Form2.Text26.Text = modu
                                        ' Assigning Text does not raise KeyUp, so the handler is
                                        ' called directly with Keys.Up. Without this call,
                                        ' whatever Text26_KeyUp does with the number would not
                                        ' run.
                                        Form2.Text26_KeyUp(Nothing, New System.Windows.Forms.KeyEventArgs(Keys.Up))
                                    Else
                                        'UPGRADE_WARNING: Couldn't resolve default property of object UCase() and mSub. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                        If LTrim(UCase(mSub)) = LTrim(RTrim(UCase("CDT"))) Then
                                            DispStack = DispStack + 1
                                            DispRecord(DispStack, 0) = "Credit Edit"
                                            'UPGRADE_WARNING: Couldn't resolve default property of object lev. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                            DispRecord(DispStack, 1) = lev
                                            DispRecord(DispStack, 2) = cdt1
                                            DispRecord(DispStack, 3) = cdt2
                                            'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                            DispRecord(DispStack, 4) = pos
                                            ' For this prefix and the ones below, the handler is
                                            ' only called. No field of the opened form is given
                                            ' modu.
                                            MDIForm1.mnuacccreedit_Click()
                                        Else
                                            'UPGRADE_WARNING: Couldn't resolve default property of object UCase() and mSub. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                            If LTrim(UCase(mSub)) = LTrim(RTrim(UCase("DBT"))) Then
                                                DispStack = DispStack + 1
                                                DispRecord(DispStack, 0) = "Debit Edit"
                                                'UPGRADE_WARNING: Couldn't resolve default property of object lev. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                                DispRecord(DispStack, 1) = lev
                                                DispRecord(DispStack, 2) = cdt1
                                                DispRecord(DispStack, 3) = cdt2
                                                'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                                DispRecord(DispStack, 4) = pos
                                                MDIForm1.mnusettretmodi_Click()
                                            Else
                                                'UPGRADE_WARNING: Couldn't resolve default property of object UCase() and mSub. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                                If LTrim(UCase(mSub)) = LTrim(RTrim(UCase("TOUT"))) Then
                                                    DispStack = DispStack + 1
                                                    DispRecord(DispStack, 0) = "T.Sale Edit"
                                                    'UPGRADE_WARNING: Couldn't resolve default property of object lev. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                                    DispRecord(DispStack, 1) = lev
                                                    DispRecord(DispStack, 2) = cdt1
                                                    DispRecord(DispStack, 3) = cdt2
                                                    'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                                    DispRecord(DispStack, 4) = pos
                                                    MDIForm1.mnusetttraoutent_Click(Nothing, New EventArgs())
                                                Else
                                                    'UPGRADE_WARNING: Couldn't resolve default property of object UCase() and mSub. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                                    If LTrim(UCase(mSub)) = LTrim(RTrim(UCase("TIN"))) Then
                                                        DispStack = DispStack + 1
                                                        DispRecord(DispStack, 0) = "T.Purchase Edit"
                                                        'UPGRADE_WARNING: Couldn't resolve default property of object lev. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                                        DispRecord(DispStack, 1) = lev
                                                        DispRecord(DispStack, 2) = cdt1
                                                        DispRecord(DispStack, 3) = cdt2
                                                        'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                                        DispRecord(DispStack, 4) = pos
                                                        MDIForm1.mnusetstockinmodi_Click()
                                                    Else
                                                        'UPGRADE_WARNING: Couldn't resolve default property of object UCase() and mSub. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                                        If LTrim(UCase(mSub)) = LTrim(RTrim(UCase("SCHA"))) Then
                                                            DispStack = DispStack + 1
                                                            DispRecord(DispStack, 0) = "Approval/Slip Edit"
                                                            'UPGRADE_WARNING: Couldn't resolve default property of object lev. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                                            DispRecord(DispStack, 1) = lev
                                                            DispRecord(DispStack, 2) = cdt1
                                                            DispRecord(DispStack, 3) = cdt2
                                                            'UPGRADE_WARNING: Couldn't resolve default property of object pos. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                                            DispRecord(DispStack, 4) = pos
                                                            MDIForm1.mnusalepackingent_Click(Nothing, New EventArgs())
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drops the dragged column at the column under the mouse. Any error from the move is ignored.
    ''' </summary>
    Private Sub MSHFlexGrid1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        On Error Resume Next
        ' intDragColumn must already hold the source column index when the drop arrives. MouseCol
        ' is read at drop time, so the target is the column under the pointer at release.
        MSHFlexGrid1.set_ColPosition(intDragColumn, MSHFlexGrid1.MouseCol)
    End Sub
End Class
