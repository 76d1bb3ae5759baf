' Reads and removes the Adjustvalue rows that tie one bill, identified by its serial P_Sno, to
' other bills for a given ADJ_TYPE. Sk_DeleteBillAdjDetail first fetches the bill's adjustment
' detail and hands it to SK_UPDATETADJBILLS, then deletes the rows the bill contributes as source
' (Fromno). Sk_BillAdjValidate sums the same source rows, or with a nonzero P_Type the rows naming
' the bill as target (Tono), and reports whether that total is above zero. Both methods map each
' ADJ_TYPE either to a pair of numeric Type codes or to a quoted ToType list plus one Type code.
' Both run their SQL on the shared connection G_Con under On Error Resume Next, so a failed
' statement only shows up as a missing effect.
Partial Module SK_ModAdjustBill
    ''' <summary>
    ''' Deletes the Adjustvalue rows where this bill is the source (Fromno = P_Sno), using the Type
    ''' codes chosen by P_AdType. Because every error is skipped, execution always reaches the final
    ''' Return and the caller gets an empty string whether or not the deletes ran, so the result
    ''' gives no signal of failure.
    ''' </summary>
    Function Sk_DeleteBillAdjDetail(ByRef P_Sno As Object, ByRef P_AdType As ADJ_TYPE) As Object
        On Error Resume Next
        Dim ToSQL As String = String.Empty
        Dim FromSQL As String = String.Empty

        ' The detail is read and passed to SK_UPDATETADJBILLS with flag 1 before any row is
        ' removed. Whatever these two calls do against this bill's adjustment data therefore
        ' happens while its Adjustvalue rows still exist, and moving the deletes above them would
        ' change what they see.
        FromSQL = Sk_GetBillAdjDetail(P_Sno, P_AdType)
        SK_UPDATETADJBILLS(P_Sno, FromSQL, P_AdType, 1)
        Dim Rs As New ADODB.Recordset
        ' Single quotes are doubled so the serial stays inside the SQL literal, for example A'12
        ' becomes A''12. Concatenating with "" turns a Nothing serial into an empty string instead
        ' of failing.
        Dim SnoSQL As String = Replace(P_Sno & "", "'", "''")
        ' Exactly one branch of this chain runs. ADJ_SALE, ADJ_TOUT, ADJ_PUR and ADJ_TIN match on
        ' a pair of Type codes, while the later kinds match a ToType list together with a single
        ' Type code. A P_AdType that matches no branch deletes nothing at all.
        If P_AdType = ADJ_TYPE.ADJ_SALE Then
            ' Opening a DELETE through the recordset just executes it on G_Con. No rows come back,
            ' so Rs is not left holding data and can be opened again for the next statement.
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type In (1,11)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type = (1) And Totype = 'OpeningCR'", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Else
            If P_AdType = ADJ_TYPE.ADJ_TOUT Then
                Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type In (31,32)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type = (31) And Totype = 'OpeningCR'", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Else
                If P_AdType = ADJ_TYPE.ADJ_PUR Then
                    Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type In (6,7)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type = (6) And Totype = 'OpeningDR'", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Else
                    If P_AdType = ADJ_TYPE.ADJ_TIN Then
                        Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type In (8,9)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type = (8) And Totype = 'OpeningDR'", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Else
                        If P_AdType = ADJ_TYPE.ADJ_CDT Then
                            ' ToSQL holds an already-quoted, comma-separated list that is spliced
                            ' into IN (...). Each name must therefore carry its own single quotes,
                            ' or the statement breaks.
                            ToSQL = "'Opening','Distribution','TransferOut'"
                            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (3)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Else
                            If P_AdType = ADJ_TYPE.ADJ_DBT Then
                                ToSQL = "'Opening','Purchase','TransferIn'"
                                Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (11)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            Else
                                If P_AdType = ADJ_TYPE.ADJ_MRT Then
                                    ToSQL = "'Opening','Distribution','TransferOut'"
                                    Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (15)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                Else
                                    If P_AdType = ADJ_TYPE.ADJ_VHR Then
                                        ToSQL = "'Opening','Purchase','TransferIn'"
                                        Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (4)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                    Else
                                        ' ADJ_JRNCR and ADJ_MJRNCR remove the same rows: Type 20
                                        ' with the same five ToType names.
                                        If P_AdType = ADJ_TYPE.ADJ_JRNCR Then
                                            ToSQL = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                                            Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (20)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                        Else
                                            ' ADJ_JRNDR and ADJ_MJRNDR share the Type 21 filter.
                                            ' This list starts with 'OpeningCR' rather than
                                            ' 'Opening', so Type 21 rows whose ToType is 'Opening'
                                            ' are kept.
                                            If P_AdType = ADJ_TYPE.ADJ_JRNDR Then
                                                ToSQL = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                                                Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (21)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                            Else
                                                If P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
                                                    ToSQL = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                                                    Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (20)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                                Else
                                                    If P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
                                                        ToSQL = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                                                        Rs.Open("Delete * From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (21)", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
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
        Return ""
    End Function
    ''' <summary>
    ''' Returns True when the adjustment amounts recorded for bill P_Sno add up to more than zero.
    ''' With P_Type 0 it sums the source-side rows, the same set Sk_DeleteBillAdjDetail would
    ''' delete. With any other P_Type it sums the rows where the bill is the target (Tono). Only
    ''' when P_Type is 1 is the total also written back to the caller through P_AdjAmount.
    ''' </summary>
    Function Sk_BillAdjValidate(ByRef P_Sno As Object, ByRef P_AdType As ADJ_TYPE, Optional ByRef P_Type As Integer = 0, Optional ByRef P_AdjAmount As Object = Nothing) As Boolean
        On Error Resume Next
        Dim ToSQL As String = String.Empty
        Dim FromSQL As String = String.Empty
        Dim Nf As Integer
        Dim Rs As New ADODB.Recordset
        ' Quotes are doubled as in Sk_DeleteBillAdjDetail, and a Nothing serial becomes an empty
        ' string.
        Dim SnoSQL As String = Replace(P_Sno & "", "'", "''")
        ' The result starts as False. It only turns True once a positive sum has been read, so any
        ' early failure leaves False.
        Sk_BillAdjValidate = False
        If P_Type = 0 Then
            If P_AdType = ADJ_TYPE.ADJ_SALE Then
                ' In SQL, And binds tighter than Or, so this reads (Fromno = X And Type In (1,11))
                ' Or (Fromno = X And Type = 1 And Totype = 'OpeningCR'). That is the same set of
                ' rows that the two ADJ_SALE deletes remove.
                FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type In (1,11) Or Fromno = '" & SnoSQL & "' And Type = (1) And Totype = 'OpeningCR'"
            Else
                If P_AdType = ADJ_TYPE.ADJ_TOUT Then
                    FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type In (31,32) Or Fromno = '" & SnoSQL & "' And Type = (31) And Totype = 'OpeningCR'"
                Else
                    If P_AdType = ADJ_TYPE.ADJ_PUR Then
                        FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type In (6,7) Or Fromno = '" & SnoSQL & "' And Type = (6) And Totype = 'OpeningDR'"
                    Else
                        If P_AdType = ADJ_TYPE.ADJ_TIN Then
                            FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And Type In (8,9) Or Fromno = '" & SnoSQL & "' And Type = (8) And Totype = 'OpeningDR'"
                        Else
                            If P_AdType = ADJ_TYPE.ADJ_CDT Then
                                ToSQL = "'Opening','Distribution','TransferOut'"
                                FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (3)"
                            Else
                                If P_AdType = ADJ_TYPE.ADJ_DBT Then
                                    ToSQL = "'Opening','Purchase','TransferIn'"
                                    FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (11)"
                                Else
                                    If P_AdType = ADJ_TYPE.ADJ_MRT Then
                                        ToSQL = "'Opening','Distribution','TransferOut'"
                                        FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (15)"
                                    Else
                                        If P_AdType = ADJ_TYPE.ADJ_VHR Then
                                            ToSQL = "'Opening','Purchase','TransferIn'"
                                            FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (4)"
                                        Else
                                            If P_AdType = ADJ_TYPE.ADJ_JRNCR Then
                                                ToSQL = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                                                FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (20)"
                                            Else
                                                If P_AdType = ADJ_TYPE.ADJ_JRNDR Then
                                                    ToSQL = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                                                    FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (21)"
                                                Else
                                                    If P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
                                                        ToSQL = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                                                        FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (20)"
                                                    Else
                                                        If P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
                                                            ToSQL = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                                                            FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Fromno = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (21)"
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
        Else
            ' Target side: the filter is on Tono instead of Fromno. The first four kinds match on
            ' a ToType name, and ADJ_CDT through ADJ_VHR match on pairs of Type codes. The journal
            ' kinds use the mirror of the source side, so credit journals count Type 21 rows and
            ' debit journals count Type 20 rows.
            If P_AdType = ADJ_TYPE.ADJ_SALE Then
                ToSQL = "'Distribution','TransferOut'"
                FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And ToType = 'Distribution'"
            Else
                If P_AdType = ADJ_TYPE.ADJ_TOUT Then
                    FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And ToType = 'TransferOut'"
                Else
                    If P_AdType = ADJ_TYPE.ADJ_PUR Then
                        FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And ToType = 'Purchase'"
                    Else
                        If P_AdType = ADJ_TYPE.ADJ_TIN Then
                            FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And ToType = 'TransferIn'"
                        Else
                            If P_AdType = ADJ_TYPE.ADJ_CDT Then
                                ' Types 1 and 31 are the first source-side codes that
                                ' Sk_DeleteBillAdjDetail uses for ADJ_SALE and ADJ_TOUT.
                                FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And Type In (1,31)"
                            Else
                                If P_AdType = ADJ_TYPE.ADJ_DBT Then
                                    ' Types 6 and 8 are the first source-side codes for ADJ_PUR
                                    ' and ADJ_TIN.
                                    FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And Type In (6,8)"
                                Else
                                    If P_AdType = ADJ_TYPE.ADJ_MRT Then
                                        ' Types 11 and 32 are the second source-side codes for
                                        ' ADJ_SALE and ADJ_TOUT.
                                        FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And Type In (11,32)"
                                    Else
                                        If P_AdType = ADJ_TYPE.ADJ_VHR Then
                                            ' Types 7 and 9 are the second source-side codes for
                                            ' ADJ_PUR and ADJ_TIN.
                                            FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And Type In (7,9)"
                                        Else
                                            If P_AdType = ADJ_TYPE.ADJ_JRNCR Then
                                                ToSQL = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                                                FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (21)"
                                            Else
                                                If P_AdType = ADJ_TYPE.ADJ_JRNDR Then
                                                    ToSQL = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                                                    FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (20)"
                                                Else
                                                    If P_AdType = ADJ_TYPE.ADJ_MJRNCR Then
                                                        ToSQL = "'OpeningCR','Purchase','TransferIn','Journal','CreditNote'"
                                                        FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (21)"
                                                    Else
                                                        If P_AdType = ADJ_TYPE.ADJ_MJRNDR Then
                                                            ToSQL = "'Opening','Distribution','TransferOut','Journal','CreditNote'"
                                                            FromSQL = "Select Sum(amount) As NF From Adjustvalue Where Tono = '" & SnoSQL & "' And ToType In (" & ToSQL & ") And Type = (20)"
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
        ' If P_AdType matched no branch, FromSQL is still empty and this Open fails. The error is
        ' skipped, Nf stays 0, and the function ends up False.
        Rs.Open(FromSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' SUM over no matching rows yields no value, and this branch treats an empty value as
        ' zero. Since errors are skipped, Nf is also 0 whenever reading or converting the field
        ' fails, because it is only changed by a conversion that succeeds.
        If CStr(Rs.Fields("NF").Value) <> "" Then
            ' CInt rounds to a whole number using banker's rounding. A total of 12.75 gives 13, a
            ' total of 0.40 gives 0, and 0.5 gives 0. So rows with a small positive total can
            ' still produce False.
            Nf = CInt(Rs.Fields("NF").Value)
        Else
            Nf = 0
        End If
        ' Only a strictly positive total counts. A total of 0, or a negative total from offsetting
        ' rows, returns False.
        If Nf > 0 Then
            Sk_BillAdjValidate = True
        Else
            Sk_BillAdjValidate = False
        End If
        Rs.Close()
        ' The amount is formatted from the rounded integer, so a stored total of 12.75 is reported
        ' as "13.00", and 1234 becomes "1234.00". When P_Type is any value other than 1,
        ' P_AdjAmount is left untouched.
        If P_Type = 1 Then P_AdjAmount = Format(Val(Nf), "########0.00")
    End Function
End Module
