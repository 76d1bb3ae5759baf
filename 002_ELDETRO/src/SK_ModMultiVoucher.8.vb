' Helpers for a multi-voucher form. They look up voucher types in Vchtype and journal entries in
' Mjournal through the shared connection G_Con. They enable, disable and colour the per-row
' Command6 buttons, matched to the Text18 text boxes for indexes 0 to P_MaxId - 1, and scroll
' VScroll1 so a chosen button shows. They also check that a voucher number is its type's prefix
' followed by digits, and split key strings at a plus sign. Every routine runs under On Error
' Resume Next, so a failing statement is skipped rather than raised.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.VisualBasic.Compatibility

Partial Module SK_ModMultiVoucher

    ''' <summary>
    ''' Looks up each row's voucher name in Vchtype and reads its Entype, with a blank counting as
    ''' 0. Type 3 is kept apart from the other types: with P_Entype 3, rows of any other type are
    ''' disabled, and otherwise rows of type 3 are. For example, with P_Entype 1 a type-3 row is
    ''' disabled and a type-1 row is left alone. Buttons are never re-enabled here;
    ''' Sk_EnableAllVchnameButton does that.
    ''' </summary>
    Public Function Sk_DisableVchnameButton(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher, ByVal P_Entype As Object) As Object
        On Error Resume Next
        Dim Ent As Object
        Dim Ctrl As String = String.Empty
        Dim I As Integer
        Dim Sql As String = String.Empty
        Dim Talk As Recordset
        With SK_FrmMultiVoucher
            Talk = New ADODB.Recordset

            For I = 0 To P_MaxId - 1
                Ctrl = .Text18(I).Text
                ' Doubling single quotes keeps names that contain an apostrophe inside the SQL
                ' string literal.
                Sql = "Select * From Vchtype Where Ltrim(rtrim(Vchname)) = '" & Ctrl.Trim.Replace("'", "''") & "'"
                Talk.Open(Sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                If Talk.Fields("Entype").Value.ToString <> "" Then
                    Ent = Talk.Fields("Entype").Value
                Else
                    Ent = 0
                End If

                ' The same Recordset is reopened on the next pass, and ADO cannot open a Recordset
                ' that is already open, so it must be closed here.
                Talk.Close()

                If Val(P_Entype) = 3 Then
                    If Val(P_Entype) <> Val(Ent) Then
                        .Command6(I).Enabled = False
                    End If
                Else
                    If Val(Ent) = 3 Then
                        .Command6(I).Enabled = False
                    End If
                End If
            Next
        End With
        ' This final check closes the Recordset if a skipped error left it open.
        If Not Talk Is Nothing Then
            If Talk.State = ObjectStateEnum.adStateOpen Then Talk.Close()

        End If

        Ent = Nothing
        Ctrl = Nothing
        I = 0

    End Function
    ''' <summary>
    ''' Turns every Command6 button from 0 to P_MaxId - 1 back on, undoing Sk_DisableVchnameButton
    ''' before a new filter is applied.
    ''' </summary>
    Public Sub Sk_EnableAllVchnameButton(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        Dim I As Integer
        Dim Talk As Recordset
        With SK_FrmMultiVoucher
            Talk = New ADODB.Recordset
            For I = 0 To P_MaxId - 1
                If .Command6(I).Enabled = False Then
                    .Command6(I).Enabled = True
                End If
            Next
        End With
        I = 0

    End Sub
    ''' <summary>
    ''' Compares P_Vch with each row's name after trimming and upper-casing. A matching row's button
    ''' gets one colour and every other button another. For a match, the bottom edge (Top + Height)
    ''' is checked against 600: for example, Top 500 and Height 300 give 800, so VScroll1.Value
    ''' becomes 200, while a bottom at or above 600 scrolls to 0. If several rows match, the last
    ''' one sets the scroll.
    ''' </summary>
    Public Function Sk_GetVchnameButtonFocus(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher, ByVal P_Vch As Object) As Object
        On Error Resume Next
        Dim Vch As String = String.Empty
        Dim I As Int32
        Dim Top, Height, YVal, Y As Object
        With SK_FrmMultiVoucher
            For I = 0 To P_MaxId - 1
                Vch = .Text18(I).Text
                If Vch.Trim.ToUpper = P_Vch.ToString.Trim.ToUpper Then
                    .Command6(I).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0C0)
                    Top = .Command6(I).Top
                    Height = .Command6(I).Height
                    YVal = Val(Top) + Val(Height)
                    If Val(YVal) > 600 Then
                        Y = .VScroll1.SmallChange
                        Y = Val(YVal) - 600
                        ' Fix truncates toward zero, so the scroll value is a whole number.
                        Y = Fix(Val(Y))
                        .VScroll1.Value = Val(Y)
                    Else
                        .VScroll1.Value = 0
                    End If
                Else
                    .Command6(I).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                End If
            Next
        End With
        Vch = Nothing
        Y = Nothing
        I = 0
        Top = Nothing
        Height = Nothing
        YVal = Nothing
    End Function
    ''' <summary>
    ''' Uses the same scroll rule as Sk_GetVchnameButtonFocus for one given button. Its Top and
    ''' Height are first converted from pixels to twips, so the 600 threshold is compared in twips.
    ''' </summary>
    Public Function SK_VchButtonFocus(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher, ByVal P_Ctrl As System.Windows.Forms.Button) As Object
        On Error Resume Next
        Dim Top As Object
        Dim Height As Object
        Dim YVal As Object
        Dim Y As Object
        With SK_FrmMultiVoucher
            Top = Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(P_Ctrl.Top)
            Height = Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(P_Ctrl.Height)
            YVal = Val(Top) + Val(Height)
            If Val(YVal) > 600 Then
                Y = .VScroll1.SmallChange
                Y = Val(YVal) - 600
                Y = Fix(Val(Y))
                .VScroll1.Value = Val(Y)
            Else
                .VScroll1.Value = 0
            End If
        End With
        Top = Nothing
        Height = Nothing
        YVal = Nothing
        Y = Nothing

    End Function
    ''' <summary>
    ''' Finds the prefix of the voucher type whose Sno matches Text15, with a null or empty prefix
    ''' meaning none. P_Mno is valid when it starts with that prefix, ignoring case, and the rest is
    ''' at least one character, all digits 0-9. For example, with prefix "JV", "jv0012" passes, "JV"
    ''' fails because nothing follows, and "JV12A" fails at "A".
    ''' </summary>
    Public Function SK_VchMnoValidate(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher, ByVal P_Mno As Object) As Boolean
        On Error Resume Next
        Dim Btp As String = String.Empty
        Dim CharSet As String = String.Empty
        Dim Fp As String = String.Empty
        Dim F As String = String.Empty
        Dim Sp As String = String.Empty
        Dim Sql As String = String.Empty
        Dim I, Lenx, Lenf, Len1, Lensp As Integer
        Dim Tltt As Recordset

        With SK_FrmMultiVoucher

            ' The result starts as True and is only set to False by a failed check.
            SK_VchMnoValidate = True
            Tltt = New ADODB.Recordset
            Sql = "Select * From vchtype Where VAl(Sno) = '" & .Text15.Text.Replace("'", "''") & "'"
            Tltt.Open(Sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If IsDBNull(Tltt.Fields("prefix").Value) Then
                Btp = ""
            Else
                If Tltt.Fields("prefix").Value.ToString <> "" Then
                    Btp = Tltt.Fields("prefix").Value
                Else
                    Btp = ""
                End If
            End If
            If Not Tltt Is Nothing Then
                If Tltt.State = ObjectStateEnum.adStateOpen Then Tltt.Close()

            End If
            Lensp = Btp.Trim.Length
            Sp = Microsoft.VisualBasic.Left(P_Mno, Lensp)

            If Sp.ToUpper <> Btp.ToUpper Then

                SK_VchMnoValidate = False
            Else
                ' For "JV12", Len1 is 4 and Lenx is 2, so Right takes "12" as the numeric part.
                Len1 = P_Mno.ToString.Trim.Length
                Lenx = Len1 - Lensp
                F = Microsoft.VisualBasic.Right(P_Mno, Lenx)
                Lenf = F.Trim.Length
                If Lenf = 0 Then
                    SK_VchMnoValidate = False
                Else
                    CharSet = "0123456789"
                    ' Mid is 1-based. The first non-digit returns False at once without scanning
                    ' the rest.
                    For I = 1 To Lenf
                        Fp = Mid(F, I, 1)
                        If InStr(CharSet, Fp) = 0 Then
                            SK_VchMnoValidate = False
                            Exit Function
                        End If
                    Next
                End If
            End If
        End With


        Fp = Nothing
        I = 0
        CharSet = Nothing
        Lenf = Nothing
        F = Nothing
        Lenx = Nothing
        Len1 = Nothing
        Sp = Nothing
        Lensp = Nothing
        Btp = Nothing
        Sql = Nothing
    End Function
    ''' <summary>
    ''' Returns True when at least one Mjournal row has the trimmed Mno equal to P_Mno, meaning the
    ''' number is already taken. The static cursor is what makes RecordCount give a real count.
    ''' </summary>
    Public Function SK_AvailableVoucherno(ByVal P_Mno) As Boolean
        On Error Resume Next
        Dim Sql As String = String.Empty
        Dim Av As Recordset
        Dim Ic As Integer

        Av = New ADODB.Recordset
        Sql = "Select * From Mjournal Where Ltrim(rtrim(Mno)) = '" & Replace(P_Mno & "", "'", "''") & "'"
        Av.Open(Sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Ic = Av.RecordCount
        If Ic > 0 Then
            SK_AvailableVoucherno = True
        Else
            SK_AvailableVoucherno = False
        End If
        If Not Av Is Nothing Then
            If Av.State = ObjectStateEnum.adStateOpen Then Av.Close()

        End If
        Ic = 0
        Sql = Nothing

    End Function
    ''' <summary>
    ''' Returns the text before the first "+": "Ctrl+S" gives "Ctrl" and "+A" gives "". Input with
    ''' no "+" leaves the result as Nothing.
    ''' </summary>
    Public Function SK_SKeyLCutting(ByVal P_Tx) As Object
        On Error Resume Next
        Dim Fp As String = String.Empty
        Dim I, Lenf As Integer
        Dim F As String = String.Empty
        F = P_Tx
        Lenf = F.Length

        For I = 1 To Lenf

            Fp = Mid(F, I, 1)
            If Fp = "+" Then
                SK_SKeyLCutting = Microsoft.VisualBasic.Left(F, I - 1)
                Exit For

            End If
        Next

        Fp = Nothing
        I = 0
        Lenf = 0
        F = Nothing

    End Function
    ''' <summary>
    ''' Scans from the end and returns the text after the last "+". For "Ctrl+Shift+S", the plus is
    ''' found at I = 11 of 12, so Right takes 1 character, "S".
    ''' </summary>
    Public Function Sk_SkeyRCutting(ByVal P_Tx) As Object
        On Error Resume Next
        Dim Fp As String = String.Empty
        Dim I, Lenf As Integer
        Dim F As String = String.Empty

        F = P_Tx
        Lenf = Len(F)

        For I = Lenf To 1 Step -1

            Fp = Mid(F, I, 1)
            If Fp = "+" Then
                Sk_SkeyRCutting = Microsoft.VisualBasic.Right(F, Lenf - I)
                Exit For
            End If
        Next
        ' With no "+", or nothing after the last one as in "Ctrl+", the result is still empty, so
        ' the whole input is returned instead.
        If Sk_SkeyRCutting = "" Then
            Sk_SkeyRCutting = P_Tx
        End If

        I = 0
        Fp = Nothing
        I = 0
        Lenf = 0
        F = Nothing

    End Function
End Module
