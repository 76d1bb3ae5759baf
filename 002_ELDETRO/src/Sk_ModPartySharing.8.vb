' Deletes the share-detail record that matches the grid's selected row, keyed on that row's
' serial, party and MSR numbers.
Partial Module Sk_ModPartySharing
    Sub Sk_DelSharedPersonDetail()
        ' Any runtime error goes to ERR1, whose Resume Next carries on at the statement after the
        ' failing one.
        On Error GoTo ERR1
        Dim i As Integer, sno As Integer, VVSNO As Integer, PARTYCODE As Integer, MSRNO As Integer
        Dim Sqlstr As String = String.Empty
        Dim Rstemp As ADODB.Recordset

        With SK_FrmPartySharing
            VVSNO = .MSHFlexGrid1.Row
            ' Columns 6, 4 and 5 of the current row hold the key; Val turns a blank cell into 0.
            sno = Val(.MSHFlexGrid1.TextMatrix(VVSNO, 6))
            PARTYCODE = Val(.MSHFlexGrid1.TextMatrix(VVSNO, 4))
            MSRNO = Val(.MSHFlexGrid1.TextMatrix(VVSNO, 5))
            Rstemp = New ADODB.Recordset
            Sqlstr = "Select * From Partysharedetail Where Sno = (" & Val(sno) & ") And Partycode = (" & Val(PARTYCODE) & ") And Msrno = (" & Val(MSRNO) & ")"
            Rstemp.Open(Sqlstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            i = Rstemp.RecordCount
            ' Only the first matching record, at the cursor's current position, is deleted; an
            ' empty result deletes nothing.
            If i > 0 Then
                Rstemp.Delete(ADODB.AffectEnum.adAffectCurrent)
            End If
            If Not (Rstemp Is Nothing) Then Rstemp.Close()
        End With
        i = 0 : MSRNO = 0 : PARTYCODE = 0 : sno = 0 : VVSNO = 0 : Sqlstr = Nothing : Rstemp = Nothing

        Exit Sub
ERR1:
        Resume Next
    End Sub
End Module
