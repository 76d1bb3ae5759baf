''' <summary>
''' Saves, deletes and loads rows of the PurchaseType table, keyed by the numeric serial number
''' typed into RK_FrmPurchaseType, using ADODB recordsets opened on G_Con. The load routine fills
''' txtPurchaseType from the matching row. It also sets Command1's caption to "&amp;Modify" when a
''' row exists or "&amp;Accept" when none does. The accept routine later reads that caption to
''' decide whether to offer a fresh serial number. Each routine runs under On Error Resume Next, so
''' a failing statement is skipped and the following ones still run.
''' </summary>
Module RK_ModPurchaseType
    Public Sub Rk_AcceptPurchaseTypeno()
        On Error Resume Next
        Dim UpdateFlag As Integer
        Dim strSQL As String = vbNullString
        Dim rsTemp As ADODB.Recordset
        With RK_FrmPurchaseType
            ' Validation happens before any database work, and each failure returns focus to the
            ' field at fault.
            If .txtsno.Text.Trim = "" Then
                MsgBox("Please Serial No. ???", MsgBoxStyle.Information)
                .txtsno.Focus()
                Exit Sub
            End If
            ' Val turns non-numeric text into 0, so text such as "abc" is rejected here just as
            ' "0" is.
            If Val(.txtsno.Text) = Val("0") Then
                MsgBox("serial No. Cannot Be Zero ???", MsgBoxStyle.Information)
                .txtsno.Focus()
                Exit Sub
            End If
            If .txtPurchaseType.Text.Trim = "" Then
                MsgBox("Please Enter PurchaseType ???", MsgBoxStyle.Information)
                .txtPurchaseType.Focus()
                Exit Sub
            End If
            rsTemp = New ADODB.Recordset
            ' The serial number passes through Val, so only its numeric prefix reaches the query;
            ' for "12x" the filter becomes Sno = (12).
            strSQL = "Select * From PurchaseType Where Sno = (" & Val(.txtsno.Text) & ")"
            rsTemp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ' A static cursor gives a real RecordCount, so 0 means no row has this serial and a
            ' new one is added; otherwise the existing row is edited in place.
            UpdateFlag = rsTemp.RecordCount
            If UpdateFlag = 0 Then
                rsTemp.AddNew()
            End If
            ' Sno is written only for a new row, so an existing row keeps its key.
            If UpdateFlag = 0 Then rsTemp.Fields("Sno").Value = Val(.txtsno.Text)
            rsTemp.Fields("PurchaseType").Value = .txtPurchaseType.Text
            If UpdateFlag = 0 Then
                rsTemp.Update()
            Else
                rsTemp.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
            If UpdateFlag = 0 Then
                rsTemp.Update()
            Else
                rsTemp.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
            End If
            If Not rsTemp Is Nothing Then rsTemp.Close()
            ' The caption comes from Rk_GetPurchaseTypeno, and "&Accept" means a new row was just
            ' inserted. In that case the form takes the next serial number from SK_NewMultiIntSNo
            ' and clears the name for the next entry.
            If .Command1.Text = "&Accept" Then
                .txtsno.Text = SK_NewMultiIntSNo("Sno", "PurchaseType", G_Con, Nothing, "")
                .txtPurchaseType.Text = ""
                .txtPurchaseType.Focus()
            Else
                .txtsno.Focus()
            End If

        End With
        UpdateFlag = Nothing
        strSQL = Nothing
        rsTemp = Nothing

    End Sub
    Public Sub Rk_DeletePurchaseTypeno()
        On Error Resume Next
        Dim tmp1 As String = String.Empty
        Dim DeleteFlag As Integer
        Dim strSQL As String = String.Empty
        Dim rsTemp As ADODB.Recordset
        With RK_FrmPurchaseType
            rsTemp = New ADODB.Recordset
            ' When no row matches, RecordCount is 0 and nothing is deleted.
            strSQL = "Select * From PurchaseType Where Sno = (" & Val(.txtsno.Text) & ")"
            rsTemp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            DeleteFlag = rsTemp.RecordCount
            If DeleteFlag > 0 Then
                rsTemp.Delete(ADODB.AffectEnum.adAffectCurrent)
            End If
            If Not rsTemp Is Nothing Then rsTemp.Close()
            ' Blanking and restoring txtsno changes its Text twice but leaves the same serial
            ' number, so the box's text-change notification fires even though the value ends up
            ' unchanged.
            tmp1 = .txtsno.Text
            .txtsno.Text = ""
            .txtsno.Text = tmp1
            .txtsno.Focus()
        End With
        tmp1 = Nothing
        DeleteFlag = Nothing
        strSQL = Nothing
        rsTemp = Nothing
    End Sub
    Public Sub Rk_GetPurchaseTypeno()
        On Error Resume Next
        Dim recCount As Integer
        Dim strSQL As String = vbNullString
        Dim rsTemp As ADODB.Recordset
        With RK_FrmPurchaseType
            ' The fields are cleared first, so a serial with no row leaves the form blank.
            .txtPurchaseType.Text = ""
            .Check1.CheckState = False
            rsTemp = New ADODB.Recordset
            strSQL = "Select * From PurchaseType Where Sno = (" & Val(.txtsno.Text) & ")"
            ' The recordset is opened without a lock type because this routine only reads.
            rsTemp.Open(strSQL, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            recCount = rsTemp.RecordCount
            If recCount > 0 Then
                ' A NULL column is shown as an empty box instead of being assigned to Text.
                If IsDBNull((rsTemp.Fields("PurchaseType").Value)) Then
                    .txtPurchaseType.Text = ""
                Else
                    .txtPurchaseType.Text = rsTemp.Fields("PurchaseType").Value
                End If
                .Command1.Text = "&Modify"

            Else
                .Command1.Text = "&Accept"
                .Check1.CheckState = False

            End If
            If Not rsTemp Is Nothing Then rsTemp.Close()
        End With
        recCount = Nothing
        rsTemp = Nothing
    End Sub
End Module
