''' <summary>
''' Maintains the BMRProcedure table of numbered procedure names, working on a form passed in as a
''' late-bound object that exposes Text1 for the serial, Text2 for the name, Command2 and grid
''' controls. GetBMRProcedureno loads a row by serial and sets the button caption to "&amp;Accept"
''' or "&amp;Modify". AcceptBMRProcedureno validates the entry, asks DuplicateBMRProcedure about the
''' name, then inserts or updates the row. DeleteBMRProcedureno first asks
''' Sk_BMRProcedureNoDelPermission whether batch detail rows still use the serial. Every routine
''' runs under On Error Resume Next, so a failing statement is skipped and execution continues with
''' the next one.
''' </summary>
Module SK_ModBMRProcedure


    Public Sub AcceptBMRProcedureno(ByVal FRM As Object)
        On Error Resume Next

        ' Checks run in a fixed order: blank serial, serial "0", blank name, then duplicate name.
        ' The first failure shows a message, puts focus back in the offending box and leaves the
        ' table untouched.
        If FRM.Text1.Text = "" Then
            MsgBox("Please Enter Serial No. " & Chr(63) & Chr(63) & Chr(63), MsgBoxStyle.Exclamation)
            FRM.Text1.SetFocus()
            Exit Sub
        End If

        If FRM.Text1.Text = "0" Then
            MsgBox("Serial No. Cannot be Zero " & Chr(63) & Chr(63) & Chr(63), MsgBoxStyle.Exclamation)
            FRM.Text1.SetFocus()
            Exit Sub
        End If

        If FRM.Text2.Text = "" Then
            MsgBox("Please Enter Name " & Chr(63) & Chr(63) & Chr(63), MsgBoxStyle.Exclamation)
            FRM.Text2.SetFocus()
            Exit Sub
        End If

        'Check For Duplicate Name
        If DuplicateBMRProcedure() = True Then
            MsgBox("Duplicate Name Not Allowed " & Chr(63) & Chr(63) & Chr(63), MsgBoxStyle.Exclamation)
            FRM.Text2.SetFocus()
            Exit Sub
        End If

        Dim Rs_Serial As New ADODB.Recordset
        Dim Conn_SK As New ADODB.Connection
        Conn_SK.Open(PmsConMfg)

        ' Rows are matched on the numeric value of Sno. Single quotes in the typed serial are
        ' doubled so they cannot end the SQL literal.
        Rs_Serial.Open("Select Sno , Sname from BMRProcedure Where Val(Sno) = '" & Replace(LTrim(RTrim(FRM.Text1.Text)), "'", "''") & "'", Conn_SK, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

        Dim Rmrec As Integer
        Rmrec = Rs_Serial.RecordCount
        ' A count of zero means the serial is new, so a row is added and its Sno is set. Otherwise
        ' only Sname of the existing row is overwritten, which lets one routine serve both Accept
        ' and Modify. For example, if serial 7 is absent the row (7, name) is created; if 7
        ' exists, only its name changes.
        If Rmrec = 0 Then
            Rs_Serial.AddNew()
        End If

        If Rmrec = 0 Then
            Rs_Serial.Fields(0).Value = LTrim(RTrim(FRM.Text1.Text))
        End If
        If LTrim(RTrim(FRM.Text2.Text)) <> "" Then
            Rs_Serial.Fields(1).Value = LTrim(RTrim(FRM.Text2.Text))
        End If
        If Rmrec = 0 Then
            Rs_Serial.Update()
        Else
            Rs_Serial.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        End If
        If Rmrec = 0 Then
            Rs_Serial.Update()
        Else
            Rs_Serial.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
        End If
        Rs_Serial.Close()
        Conn_SK.Close()

        ' The trimmed name is kept in the shared P_MasterStr after saving.
        P_MasterStr = LTrim(RTrim(FRM.Text2.Text))
        ' Only while the caption still reads "&Accept", as it does for a new entry, is the serial
        ' box refilled with the next number from SK_NewMultiIntSNo over Sno in BMRProcedure. After
        ' a modify, the serial stays as it was.
        If FRM.Command2.TEXT = "&Accept" Then
            FRM.Text1.Text = SK_NewMultiIntSNo("Sno", "BMRProcedure", Conn_SK, Nothing, "")
        End If
        FRM.Text1.Focus()
        Conn_SK.Close()
    End Sub

    ' Check duplicate name 
    Public Function DuplicateBMRProcedure() As Boolean
        On Error Resume Next

        Dim Rs_Serial As New ADODB.Recordset
        Dim Sno As Integer
        With SK_FrmBMRProcedure
            ' Reads SK_FrmBMRProcedure directly instead of a passed form, and looks only at the
            ' first row that has the same trimmed name.
            DuplicateBMRProcedure = False
            Rs_Serial = New ADODB.Recordset
            Dim Conn_SK As New ADODB.Connection
            Conn_SK.Open(PmsConMfg)
            Dim Rmrec As Integer

            Rs_Serial.Open("Select Sno , Sname from BMRProcedure Where Sname = '" & Replace(LTrim(RTrim(.Text2.Text)), "'", "''") & "'", Conn_SK, ADODB.CursorTypeEnum.adOpenStatic)

            Rmrec = Rs_Serial.RecordCount
            If Rmrec > 0 Then
                Sno = Rs_Serial.Fields(0).Value
                ' A match counts as a duplicate only under a different serial, so saving a row
                ' with its own current name is allowed. For example, if "Mixing" is stored under
                ' 3, entering it for serial 3 gives False and for serial 4 gives True.
                If Val(Sno) <> Val(.Text1.Text) Then
                    DuplicateBMRProcedure = True
                End If
            End If
            Rs_Serial.Close()
        End With
    End Function


    Public Sub DeleteBMRProcedureno(ByVal FRM As Object)
        On Error Resume Next
        Dim Rs_Serial As New ADODB.Recordset
        Dim Rmrec As Integer
        Dim Serial As Integer
        Dim resp As String
        ' Deletion is offered only when no batch detail row refers to this serial; otherwise the
        ' user is told to remove those rows first.
        If Sk_BMRProcedureNoDelPermission(FRM.Text1.Text) = True Then
            resp = MsgBox("Delete  " & Chr(33) & Chr(33) & Chr(33) & Chr(13) & "Are you Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If resp = vbYes Then
                Rs_Serial = New ADODB.Recordset
                Dim Conn_SK As New ADODB.Connection
                Conn_SK.Open(PmsConMfg)
                Rs_Serial.Open("Select Sno , Sname from BMRProcedure Where Val(Sno) = '" & Replace(LTrim(RTrim(FRM.Text1.Text)), "'", "''") & "'", Conn_SK, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                Rmrec = Rs_Serial.RecordCount
                If Rmrec > 0 Then
                    Rs_Serial.Delete(ADODB.AffectEnum.adAffectCurrent)
                End If
                Rs_Serial.Close()
                Conn_SK.Close()
                ' Clearing the serial and writing the same value back changes the box's text
                ' twice, so any handler on that text sees a change even though the number is the
                ' same.
                Serial = FRM.Text1.Text
                FRM.Text1.Text = ""
                FRM.Text1.Text = Serial
                FRM.Text1.Focus()
            End If
        Else
            MsgBox("Please First Delete All BMR-MFG Detail Using This Procedure " & Chr(63) & Chr(63) & Chr(63), MsgBoxStyle.Information)
            Exit Sub
        End If
    End Sub

    Public Sub GetBMRProcedureno(ByVal FRM As Object)
        On Error Resume Next
        Dim Rs_Serial As New ADODB.Recordset
        ' The form is first reset to a blank new-entry state, so if no row matches it is left
        ' ready for Accept.
        FRM.Text2.Text = ""
        FRM.Check1.TEXT = 0
        FRM.Command2.TEXT = "&Accept"
        Rs_Serial = New ADODB.Recordset
        Dim Conn_SK As New ADODB.Connection
        Dim Rmrec As Integer
        Conn_SK.Open(PmsConMfg)
        Rs_Serial.Open("Select [Sno] , [Sname] from BMRProcedure Where Val([Sno]) = '" & Replace(LTrim(RTrim(FRM.Text1.Text)), "'", "''") & "'", Conn_SK, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Rmrec = Rs_Serial.RecordCount

        ' A stored row with an empty name is treated like a new entry and keeps the "&Accept"
        ' caption.
        If Rmrec > 0 Then
            If Rs_Serial.Fields(1).Value <> "" Then
                FRM.Text2.Text = Rs_Serial.Fields(1).Value
                FRM.Command2.TEXT = "&Modify"
            Else
                FRM.Command2.TEXT = "&Accept"
            End If
        End If
        Rs_Serial.Close()
        Conn_SK.Close()
    End Sub

    Public Sub ShowBMRProcedurenogrid(ByVal FRM As Object)
        On Error Resume Next
        FRM.Label2.TEXT = ""
        ' The grid is reset to a header row plus one empty row in two columns. The recordset is
        ' bound only when rows exist, so an empty table leaves that blank row showing.
        FRM.MSHFlexGrid3.Clear()
        FRM.MSHFlexGrid3.Rows = 2
        FRM.MSHFlexGrid3.SET_Cols(2)
        FRM.MSHFlexGrid3.FixedRows = 1 : FRM.MSHFlexGrid3.FixedCols = 0

        Dim Rs As ADODB.Recordset
        Dim RMREC As Integer
        Dim Conn_SK As New ADODB.Connection
        Conn_SK.Open(PmsConMfg)
        Rs = New ADODB.Recordset
        Rs.Open("Select Sno , Sname from BMRProcedure", Conn_SK, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        RMREC = Rs.RecordCount
        If RMREC > 0 Then
            FRM.MSHFlexGrid3.Recordset = Rs
        End If
        Rs.Close()

        FRM.MSHFlexGrid3.SET_ColWidth(0, 700)
        FRM.MSHFlexGrid3.SET_ColWidth(1, 5900)
        FRM.MSHFlexGrid3.SET_ColAlignment(0, 1)
        FRM.MSHFlexGrid3.SET_ColAlignment(1, 1)
        FRM.MSHFlexGrid3.SET_TextMatrix(0, 0, "No.")
        FRM.MSHFlexGrid3.SET_TextMatrix(0, 1, "Manufacturing Procedure")
        With FRM.Frame10
            .Height = 2655
            .Left = 60
            .Top = 0
            .Width = 7035
            .Visible = True
        End With
        ' Selecting column 1 just before setting Sort makes the sort act on the procedure name
        ' column.
        FRM.MSHFlexGrid3.Col = 1
        FRM.MSHFlexGrid3.Sort = 1
        FRM.MSHFlexGrid3.Focus()
        Conn_SK.Close()
    End Sub

    Public Function Sk_BMRProcedureSelectionwindow(ByVal FRM As Object, ByRef P_Nbox As Control, ByRef P_Sql As Object, ByRef P_Title As Object, ByRef P_Con As ADODB.Connection, ByRef P_Sbox As Control)
        On Error Resume Next
        SK_FrmMulticolSelection.Text1.Text = ""
        SK_FrmMulticolSelection.Text2.Text = ""
        SK_FrmMulticolSelection.Label1.Text = LTrim(RTrim(P_Nbox.Text))
        Dim C As Integer
        Dim Hnd As Integer
        Hnd = P_Nbox.Handle.ToInt32
        Dim TOPint As Object, RtInt As Object, BMInt As Object, LfInt As Object, FRHeight As Object, FRwidth As Object
        Dim rc As Object
        Dim rs As ADODB.Recordset
        ' The picker is placed at the control's screen rectangle, with pixels converted to twips,
        ' so it opens at the control's left edge and top.
        GetWindowRect(Hnd, rc)
        FRHeight = rc.Top * Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelY()
        LfInt = rc.Left * Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelX()
        BMInt = rc.Bottom * Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelX()
        RtInt = rc.Right * Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelX()
        FRwidth = SK_FrmMulticolSelection.Width + LfInt
        TOPint = SK_FrmMulticolSelection.Height + FRHeight
        ' If the picker would run past the right or bottom edge of the primary screen, it is
        ' aligned to end at the control's right or bottom edge instead. For example, a left of
        ' 15000 twips plus a width of 5000 gives 20000; on a 19200-twip screen that overflows, so
        ' Left becomes Right − 5000.
        If FRwidth > FRM.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) Then : LfInt = RtInt - SK_FrmMulticolSelection.Width : End If
        If TOPint > FRM.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) Then : FRHeight = BMInt - SK_FrmMulticolSelection.Height : End If
        SK_FrmMulticolSelection.Top = FRHeight
        SK_FrmMulticolSelection.Left = LfInt
        FRM.MSHFlexGrid1.Rows = 2
        FRM.MSHFlexGrid1.FixedRows = 1
        Dim Rmrec As Integer
        rs = New ADODB.Recordset
        rs.Open(P_Sql, P_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Rmrec = rs.RecordCount
        If Rmrec > 0 Then : FRM.MSHFlexGrid1.Recordset = rs : End If
        rs.Close()
        FRM.MSHFlexGrid1.ColWidth(0) = 7700
        FRM.MSHFlexGrid1.ColAlignmentFixed(0) = 1
        FRM.MSHFlexGrid1.ColAlignment(0) = 1
        FRM.MSHFlexGrid1.TextMatrix(0, 0) = P_Title
        ' The control's current text is passed to SK_Resetgridtext so the grid can be positioned
        ' on the existing value.
        If LTrim(RTrim(SK_FrmMulticolSelection.Label1.Text)) <> "" Then
            Call SK_Resetgridtext(SK_FrmMulticolSelection.MSHFlexGrid1, SK_FrmMulticolSelection.Label1.Text, 0, 0)
        End If
        ' Up to 13 rows are counted as visible. For example, 20 rows shows "7 MORE RECORDS".
        If FRM.MSHFlexGrid1.Rows > 13 Then
            FRM.Label2.Visible = True
            FRM.Label3.Visible = True
            C = FRM.MSHFlexGrid1.Rows - 13
            FRM.Label3.Caption = C & " MORE RECORDS"
        End If
        ' Show(1) opens the picker modally. After it closes, the chosen text is copied back into
        ' P_Nbox, and focus moves to P_Sbox when Text2 holds zero or non-numeric text.
        FRM.Show(1)
        P_Nbox.Text = FRM.Text1.Text
        If Val(FRM.Text2.Text) = 0 Then
            P_Sbox.Focus()
        End If
    End Function

    Public Function Sk_BMRProcedureNoDelPermission(ByRef P_Sno) As Boolean
        On Error Resume Next
        Sk_BMRProcedureNoDelPermission = True
        Dim Rs_ChkRec As New ADODB.Recordset
        Dim Rec1 As Integer
        Dim Conn_SK As New ADODB.Connection
        Conn_SK.Open(PmsConMfg)
        ' Counts the BatchMfgrecorddetail rows whose Procedure value equals the serial. Any such
        ' row turns the result to False, so a serial still in use cannot be deleted.
        Rs_ChkRec.Open("Select * From BatchMfgrecorddetail Where VAl(Procedure) = '" & Replace(CStr(P_Sno), "'", "''") & "'", Conn_SK, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        Rec1 = Rs_ChkRec.RecordCount
        Rs_ChkRec.Close()
        Conn_SK.Close()
        If Rec1 > 0 Then
            Sk_BMRProcedureNoDelPermission = False
        End If
    End Function


End Module
