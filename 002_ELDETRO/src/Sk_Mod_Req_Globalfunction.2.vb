' Binds WinForms controls to ADODB lookups: it releases a reservation row in XXX, resolves a code
' or name typed into a text box, keeps a combo box in step with a table column, and places an
' editing panel over a flex grid cell. The two release routines look up the key Tbl & serial in
' XXX and delete that row only when its CL column matches this machine's network name. Every
' routine runs under On Error Resume Next, so a failing step is skipped and the next line still
' runs. Recordsets are opened with cursor type 3 (static), so RecordCount is known before the rows
' are read.
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Sk_Mod_Req_Globalfunction

    ''' <summary>
    ''' The reservation key is the table prefix joined to the old serial: Tbl "INV" and P_Sb "12"
    ''' give Sno "INV12". Lock type 2 (pessimistic) lets the matched row be deleted through the
    ''' recordset. P_Sb is replaced by Nb whether or not a row was found or deleted.
    ''' </summary>
    Public Function SK_CheckMultiStrSno_No(ByVal Nb As Object, ByRef P_Sb As Object, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection)
        On Error Resume Next
        Dim r_chk As New ADODB.Recordset
        Dim chkcnt As Integer


        Dim v_Complist As String = ""

        Dim s As IWshRuntimeLibrary.WshNetwork = New IWshRuntimeLibrary.WshNetworkClass
        Dim v_Compname = s.ComputerName
        Dim f As Object = P_Sb
        Dim v_Sb As String = Tbl & f
        r_chk.Open("Select * from XXX Where Sno = '" & Replace(v_Sb, "'", "''") & "'", P_Cnn, 3, 2)
        chkcnt = r_chk.RecordCount

        If chkcnt > 0 Then
            If r_chk.Fields("CL").Value.ToString <> "" Then
                v_Complist = LTrim(RTrim(r_chk.Fields("CL").Value))
            End If
            ' Both sides are trimmed. A row with an empty or null CL leaves v_Complist as "", so
            ' it is deleted only if the computer name also trims to "".
            If LTrim(RTrim(v_Complist)) = LTrim(RTrim(v_Compname)) Then
                r_chk.Delete()

            End If

        End If
        P_Sb = Nb
        r_chk.Close()
    End Function
    ''' <summary>
    ''' Works like SK_CheckMultiStrSno_No, but reads the serial from a text box and also compares
    ''' window IDs when both are known. It returns early without copying Nbox into P_Sbox when the
    ''' same machine holds the row under a different window ID.
    ''' </summary>
    Public Function SK_CheckMultiStrSno(ByRef Nbox As TextBox, ByRef P_Sbox As TextBox, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String, ByVal P_Cnn As ADODB.Connection, Optional ByVal jkWindowID As String = "")
        On Error Resume Next
        Dim r_chk As New ADODB.Recordset
        Dim chkcnt As Integer


        Dim v_Complist As String = ""

        Dim s As IWshRuntimeLibrary.WshNetwork = New IWshRuntimeLibrary.WshNetworkClass
        Dim v_Compname = s.ComputerName
        Dim f As Object = P_Sbox.Text
        Dim v_Sb As String = Tbl & f
        Dim v_Windowid As String = ""
        r_chk.Open("Select * from XXX Where Sno = '" & Replace(v_Sb, "'", "''") & "'", P_Cnn, 3, 2)
        chkcnt = r_chk.RecordCount

        If chkcnt > 0 Then
            If r_chk.Fields("CL").Value.ToString <> "" Then
                v_Complist = LTrim(RTrim(r_chk.Fields("CL").Value))
            End If
            v_Windowid = r_chk.Fields("windowid").Value.ToString
            If LTrim(RTrim(v_Complist)) = LTrim(RTrim(v_Compname)) Then
                ' The window check applies only when the caller passed an ID and the row stores
                ' one. If either is blank, a machine match alone is enough to delete the row.
                If jkWindowID.Trim <> "" And v_Windowid <> "" Then
                    If jkWindowID.Trim = v_Windowid.Trim Then
                        r_chk.Delete()

                    Else
                        r_chk.Close()
                        Exit Function

                    End If
                Else
                    r_chk.Delete()
                End If

            End If

        End If
        P_Sbox.Text = Nbox.Text
        r_chk.Close()
    End Function

    ''' <summary>
    ''' Returns the first selected column (P_Strfield) of the first row whose Val(P_Intfield) equals
    ''' P_Intvalue. If no row matches, the return value is left unassigned.
    ''' </summary>
    Public Function SK_CodeStr(ByVal P_Strfield As String, ByVal P_Intfield As String, ByVal P_Intvalue As String, ByVal P_Tblname As String, ByVal P_Cnn As ADODB.Connection)
        On Error Resume Next

        Dim R_1 As New ADODB.Recordset
        Dim i As Object
        R_1.Open("Select " & P_Strfield & " , " & P_Intfield & " from " & P_Tblname & _
             " Where Val( " & P_Intfield & " ) = '" & Replace(P_Intvalue, "'", "''") + "' ", P_Cnn, 3, -1)

        i = R_1.RecordCount
        If i > 0 Then
            SK_CodeStr = R_1.Fields(0).Value
        End If
        R_1.Close()
    End Function

    ''' <summary>
    ''' Resolves what the user typed into P_Tbox to a name/code pair. It tries a numeric code match
    ''' first, then an exact match on the name field, then on P_OField. On a match, P_Tbox shows the
    ''' name and P_Nbox and AccessibleDescription get the code. It returns True on a match or on
    ''' blank input, and False otherwise.
    ''' </summary>
    Public Function SK_Strvalidate(ByRef P_Tbox As TextBox, ByRef P_Nbox As TextBox, ByVal P_Intfield As Object, ByVal P_Strfield As Object, ByVal P_Tbl As Object, ByVal ConS As ADODB.Connection, Optional ByVal P_OField As String = "") As Boolean
        On Error Resume Next
        Dim r_brand = New ADODB.Recordset
        Dim ir_reg As Object

        ' Blank or whitespace-only input counts as valid and skips every query.
        If LTrim(RTrim(P_Tbox.Text)) <> "" Then

            SK_Strvalidate = False

            ' Matching on Val(code) lets text such as "007" find the row whose code is 7.
            If IsNumeric(P_Tbox.Text) Then
                If P_Strfield <> "" Then
                    r_brand.Open("Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where val(" & P_Intfield & ") = '" & Replace(P_Tbox.Text, "'", "''") & "'", ConS, 3)
                    ir_reg = r_brand.RecordCount
                    If ir_reg > 0 Then
                        P_Tbox.Text = r_brand.Fields(0).Value
                        P_Tbox.AccessibleDescription = r_brand.Fields(1).Value
                        P_Nbox.Text = r_brand.Fields(1).Value
                        SK_Strvalidate = True
                        Exit Function
                    End If
                    r_brand.Close()
                Else
                    ' Without a name field, only the code column is selected, and field 0 is
                    ' copied into both boxes.
                    r_brand.Open("Select " & P_Intfield & " From " & P_Tbl & " Where val(" & P_Intfield & ") = '" & Replace(P_Tbox.Text, "'", "''") & "'", ConS, 3)
                    ir_reg = r_brand.RecordCount
                    If ir_reg > 0 Then
                        P_Tbox.Text = r_brand.Fields(0).Value
                        P_Tbox.AccessibleDescription = r_brand.Fields(1).Value
                        P_Nbox.Text = r_brand.Fields(0).Value
                        SK_Strvalidate = True
                        Exit Function
                    End If
                    r_brand.Close()
                End If
            End If

            ir_reg = 0

            ' Non-numeric text, and numeric text that found no code, falls through to a lookup by
            ' exact name.
            If P_Strfield.ToString.Length > 0 Then
                r_brand.Open("Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where " & P_Strfield & " = '" & Replace(P_Tbox.Text, "'", "''") & "'", ConS, 3)
                ir_reg = r_brand.RecordCount
                If ir_reg > 0 Then
                    P_Tbox.Text = r_brand.Fields(0).Value
                    P_Tbox.AccessibleDescription = r_brand.Fields(1).Value
                    P_Nbox.Text = r_brand.Fields(1).Value
                    SK_Strvalidate = True
                    Exit Function
                End If
            End If
            r_brand.Close()

            ir_reg = 0

            ' The last fallback searches the optional alternate column, but still reads back the
            ' name and code columns.
            If LTrim(RTrim(P_OField)) <> "" Then
                r_brand.Open("Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where " & P_OField & " = '" & Replace(P_Tbox.Text, "'", "''") & "'", ConS, 3)
                ir_reg = r_brand.RecordCount
                If ir_reg > 0 Then
                    P_Tbox.Text = r_brand.Fields(0).Value
                    P_Tbox.AccessibleDescription = r_brand.Fields(1).Value
                    P_Nbox.Text = r_brand.Fields(1).Value
                    SK_Strvalidate = True
                Else
                    r_brand.Close()
                End If
            End If
        Else
            SK_Strvalidate = True
        End If

    End Function

    ''' <summary>
    ''' Adds table values that are missing from the combo box, or removes one stale item, and
    ''' returns the last value added or else the combo's current text. Items are compared
    ''' case-insensitively. With P_Intfield empty, items are plain strings. With P_Type &gt; 0, each
    ''' item is the name plus Str(code). Otherwise the code is stored as each item's ItemData.
    ''' </summary>
    Public Function SK_UpdateCmbList(ByRef P_cmb As ComboBox, ByVal P_Strfield As String, ByVal P_Tblname As String, ByVal P_Con As ADODB.Connection, Optional ByVal P_Intfield As String = "", Optional ByVal P_Type As Integer = 0)
        On Error Resume Next

        Dim R1 As New ADODB.Recordset
        Dim ir, iCount, bvStrfnd, rbCount, icmb
        Dim bvfnd As Boolean

        R1.Open("Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " is not null", P_Con, 3)
        rbCount = R1.RecordCount
        icmb = P_cmb.Items.Count
        SK_UpdateCmbList = P_cmb.Text
        ' The work is triggered by comparing the row count with the item count. Duplicate rows
        ' also raise the count: rows "A","a","B" give 3 against the two items "A","B", so each
        ' call scans the table again.
        If Val(rbCount) > Val(icmb) Then
            If P_Intfield = "" Then
                R1.Close()
                R1.Open("Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " is not null Order By " & P_Strfield & "", P_Con, 3)
                While R1.EOF = False
                    bvStrfnd = R1.Fields(0).Value
                    bvfnd = False
                    For icmb = 0 To P_cmb.Items.Count - 1
                        If UCase(bvStrfnd) = UCase(VB6.GetItemString(P_cmb, icmb)) Then
                            bvfnd = True
                            Exit For
                        End If
                    Next icmb
                    If bvfnd = False Then
                        ' A new value is appended in query order, after any existing items, so the
                        ' combo is not kept sorted overall.
                        P_cmb.Items.Add(R1.Fields(0).Value)
                        SK_UpdateCmbList = R1.Fields(0).Value
                    End If
                    R1.MoveNext()
                End While
            Else
                If P_Type > 0 Then
                    R1.Close()
                    R1.Open("Select " & P_Strfield & " +  ' ' + Str(" & P_Intfield & ") from " & P_Tblname & " Where " & P_Strfield & " is not null Order By " & P_Strfield & "", P_Con, 3)
                    While R1.EOF = False
                        bvStrfnd = R1.Fields(0).Value

                        bvfnd = False
                        For icmb = 0 To P_cmb.Items.Count - 1
                            If UCase(bvStrfnd) = UCase(VB6.GetItemString(P_cmb, icmb)) Then
                                bvfnd = True
                                Exit For
                            End If
                        Next icmb
                        If bvfnd = False Then
                            P_cmb.Items.Add(R1.Fields(0).Value)
                            SK_UpdateCmbList = R1.Fields(0).Value
                        End If
                        R1.MoveNext()
                    End While
                Else
                    R1.Close()
                    R1.Open("Select " & P_Strfield & " , " & P_Intfield & " from " & P_Tblname & " Where " & P_Strfield & " is not null Order By " & P_Strfield & "", P_Con, 3)
                    While R1.EOF = False
                        bvStrfnd = R1.Fields(0).Value
                        bvfnd = False
                        For icmb = 0 To P_cmb.Items.Count - 1
                            If UCase(bvStrfnd) = UCase(VB6.GetItemString(P_cmb, icmb)) Then
                                bvfnd = True
                                Exit For
                            End If
                        Next icmb
                        If bvfnd = False Then
                            ir = P_cmb.Items.Count
                            ' The item is inserted at the end, and its index ir is used to attach
                            ' the code from the second column as ItemData.
                            P_cmb.Items.Insert(ir, R1.Fields(0).Value)
                            VB6.SetItemData(P_cmb, ir, R1.Fields(1).Value)
                            SK_UpdateCmbList = R1.Fields(0).Value
                        End If
                        R1.MoveNext()
                    End While
                End If
            End If
        End If

        ' icmb was reassigned by the loops above, so this compares against the loop's final index
        ' rather than the original item count.
        If Val(rbCount) < Val(icmb) Then
            If P_Intfield = "" Then
                For icmb = 0 To P_cmb.Items.Count - 1
                    bvfnd = True
                    R1.Close()
                    R1.Open("Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " = '" & Replace(VB6.GetItemString(P_cmb, icmb), "'", "''") & "' Order By " & P_Strfield & "", P_Con, 3)
                    iCount = R1.RecordCount
                    If iCount = 0 Then
                        P_cmb.Items.RemoveAt(icmb)
                        ' After RemoveAt the indexes shift, so the loop stops and at most one
                        ' stale item is removed per call.
                        Exit For
                    End If
                Next icmb
            Else
                If P_Type > 0 Then
                    For icmb = 0 To P_cmb.Items.Count - 1
                        bvfnd = True
                        R1.Close()
                        iCount = R1.RecordCount
                        If iCount = 0 Then
                            P_cmb.Items.RemoveAt(icmb)
                            Exit For
                        End If
                    Next icmb
                Else
                    For icmb = 0 To P_cmb.Items.Count - 1
                        bvfnd = True
                        R1.Close()
                        R1.Open("Select " & P_Strfield & " from " & P_Tblname & " Where " & P_Strfield & " = '" & Replace(VB6.GetItemString(P_cmb, icmb), "'", "''") & "' Order By " & P_Strfield & "", P_Con, 3)
                        iCount = R1.RecordCount
                        If iCount = 0 Then
                            P_cmb.Items.RemoveAt(icmb)
                            Exit For
                        End If
                    Next icmb
                End If
            End If
        End If
        R1.Close()
    End Function

    ''' <summary>
    ''' Opens an in-place editor over the selected grid cell. It loads the cell text into P_Nbox and
    ''' sizes the container panel to the cell, converting the grid's twips to pixels. This runs only
    ''' when the grid has more than two rows and a column past the first is selected.
    ''' </summary>
    Public Function SK_Setcursor(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As TextBox, ByRef P_Container As Panel)
        On Error Resume Next

        If (P_Tgt.Rows > 2) And (P_Tgt.Col > 0) And (P_Tgt.Col <> 0) Then
            Dim R, C
            C = P_Tgt.Col
            R = P_Tgt.Row
            ' The row and column are stored in P_Mrow and P_Mcol, then written back so the grid's
            ' selection and the editor refer to the same cell.
            P_Mrow = R
            P_Mcol = C
            P_Tgt.Row = P_Mrow
            P_Tgt.Col = P_Mcol
            P_Nbox.Text = P_Tgt.TextMatrix(P_Mrow, P_Mcol)

            P_Container.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
            ' The panel is dropped 170 twips below the cell's top.
            P_Container.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 170)

            P_Container.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft)
            P_Container.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)

            ' The text box is inset 5 twips from the left and 20 from the top, and made 80 twips
            ' narrower and 40 shorter than the panel. For example, a 1500-twip cell at 15 twips
            ' per pixel gives a 100-pixel panel and a text box about 95 pixels wide.
            P_Nbox.SetBounds(VB6.TwipsToPixelsX(5), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))

            P_Container.Visible = True
            P_Nbox.Visible = True
            P_Nbox.Focus()
        End If
    End Function

End Module
