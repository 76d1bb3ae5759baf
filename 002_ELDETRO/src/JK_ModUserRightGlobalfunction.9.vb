' Records, for each item of a form's menu bar, the full text path of that item in the
' OperatorRight table, once per database. The routine first asks the parameter store whether the
' VERIFIEDMENURIGHT_SGMYR marker is set, and returns if it is. Otherwise it walks every MenuStrip
' in the form's top tool strip panel down through six levels of drop-down items. At each level it
' builds two backslash-joined paths side by side, one from item Text and one from item Name. Once
' a level's children are done, it updates the OperatorRight rows whose MenuName equals that item's
' Name, then writes the marker into parameter2 so later calls skip the walk.
Partial Module JK_ModUserRightGlobalfunction
    ''' <summary>
    ''' Takes the form whose menu is scanned; P_Frm.Name becomes the first segment of every stored
    ''' path and the FormName value of every updated row.
    ''' </summary>
    Public Sub VerifyListOfMenuOnExtra1(P_Frm As Extra1New)
        ' Any failing statement below is skipped and execution resumes at the next one, so a
        ' failed query or update neither raises an error nor stops the walk over the remaining
        ' items.
        On Error Resume Next

        Dim drC As DataRow()
        Dim WCtrlName As String = String.Empty
        Dim WCtrlNameC As String = String.Empty
        Dim WmTlsrtcs As String = String.Empty
        Dim WmTlsrtcsC As String = String.Empty
        Dim WsubM1 As String = String.Empty
        Dim WsubM1C As String = String.Empty
        Dim WsubM2 As String = String.Empty
        Dim WsubM2C As String = String.Empty
        Dim WsubM3 As String = String.Empty
        Dim WsubM3C As String = String.Empty
        Dim WsubM4 As String = String.Empty
        Dim WsubM4C As String = String.Empty
        Dim WsubM5 As String = String.Empty
        Dim WsubM5C As String = String.Empty
        Dim WsubM7 As String = String.Empty
        Dim WsubM8 As String = String.Empty
        Dim WsubM9 As String = String.Empty
        Dim WsubM10 As String = String.Empty
        Dim WsubM11 As String = String.Empty
        Dim WsubM12 As String = String.Empty
        Dim WsubM13 As String = String.Empty
        Dim WsubM14 As String = String.Empty
        Dim WsubM15 As String = String.Empty
        Dim WsubM16 As String = String.Empty
        Dim WsubM17 As String = String.Empty
        Dim WsubM18 As String = String.Empty
        Dim WsubM19 As String = String.Empty
        Dim WsubM20 As String = String.Empty


        Dim WmlFnm As String = P_Frm.Name
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        Dim Wml As Integer = 0


        ' Reads marker rows whose value is above zero; the final block of this routine stores the
        ' value 1, so after one full run this filter finds that row.
        drC = GetParameter2DataTable("FieldName1='VERIFIEDMENURIGHT_SGMYR' AND FieldValue1>0", False, 0, False)
        Wml = drC.Length
        ' Only exactly one matching row ends the routine early; zero rows mean the walk has not
        ' yet run, so it goes ahead.
        If Wml = 1 Then Exit Sub

        ' Only MenuStrip controls hosted in the container's top panel are scanned; any other strip
        ' in that panel is passed over.
        For Each chiletsrtcs As Object In P_Frm.ToolStripContainer1.TopToolStripPanel.Controls

            If TypeOf chiletsrtcs Is MenuStrip Then

                Dim chiletsrtcsC As Object = CType(chiletsrtcs, MenuStrip)
                '*****************************TOPLEVEL ITEM*********************
                For Each WTlc As Object In chiletsrtcsC.Items
                    ' Separators are passed over at every level: they add no path segment, their
                    ' drop-down is not walked and no row is updated for them.
                    If TypeOf WTlc Is ToolStripSeparator Then
                        Dim RcSub11 As Object = WTlc

                    Else
                        ' Both paths restart from the form name for each top-level item, so one
                        ' item's segments never carry into the next.
                        WCtrlName = P_Frm.Name
                        WCtrlNameC = P_Frm.Name
                        Dim WCObjNm As Object = ""
                        Dim WmToolTp As Object = WTlc
                        WCObjNm = WmToolTp.Name
                        ' Two paths are kept in step: the Text path, e.g. Frm\File for an item
                        ' with Text File, is what gets stored in Rights, while the Name path, e.g.
                        ' Frm\mnuFile, supplies the MenuName key.
                        WCtrlName = WCtrlName & "\" & WmToolTp.Text
                        WCtrlNameC = WCtrlNameC & "\" & WmToolTp.Name

                        ' Members are late bound on Object, so DropDownItems is resolved at run
                        ' time on each item.
                        For Each WsubM1C1 As Object In WTlc.DropDownItems

                            If TypeOf WsubM1C1 Is ToolStripSeparator Then
                                Dim RcSub31 As Object = WsubM1C1
                            Else

                                WmToolTp = WsubM1C1
                                WCObjNm = ""
                                WCObjNm = WmToolTp.Name

                                ' Second level: these paths extend the top-level pair by one
                                ' segment and are rebuilt for every child, e.g. Frm\File\Open and
                                ' Frm\mnuFile\mnuOpen.
                                WmTlsrtcs = WCtrlName & "\" & WmToolTp.Text
                                WmTlsrtcsC = WCtrlNameC & "\" & WmToolTp.Name
                                For Each WsubM21C1 As Object In WsubM1C1.DropDownItems

                                    If TypeOf WsubM21C1 Is ToolStripSeparator Then
                                        Dim RcSub31 As Object = WsubM21C1
                                    Else

                                        WmToolTp = WsubM21C1
                                        WCObjNm = ""
                                        WCObjNm = WmToolTp.Name

                                        ' Third level, built the same way from the second-level
                                        ' pair; each deeper level repeats this pattern with the
                                        ' next pair of variables.
                                        WsubM1 = WmTlsrtcs & "\" & WmToolTp.Text
                                        WsubM1C = WmTlsrtcsC & "\" & WmToolTp.Name

                                        For Each WsubM31C1 As Object In WsubM21C1.DropDownItems

                                            If TypeOf WsubM31C1 Is ToolStripSeparator Then
                                                Dim RcSub31 As Object = WsubM31C1
                                            Else
                                                WmToolTp = WsubM31C1
                                                WCObjNm = ""
                                                WCObjNm = WmToolTp.Name

                                                WsubM2 = WsubM1 & "\" & WmToolTp.Text
                                                WsubM2C = WsubM1C & "\" & WmToolTp.Name

                                                For Each WsubM41C1 As Object In WsubM31C1.DropDownItems

                                                    If TypeOf WsubM41C1 Is ToolStripSeparator Then
                                                        Dim RcSub31 As Object = WsubM41C1
                                                    Else
                                                        WmToolTp = WsubM41C1
                                                        WCObjNm = ""
                                                        WCObjNm = WmToolTp.Name

                                                        WsubM3 = WsubM2 & "\" & WmToolTp.Text
                                                        WsubM3C = WsubM2C & "\" & WmToolTp.Name

                                                        For Each WsubM51C1 As Object In WsubM41C1.DropDownItems

                                                            If TypeOf WsubM51C1 Is ToolStripSeparator Then
                                                                Dim RcSub31 As Object = WsubM51C1
                                                            Else
                                                                WmToolTp = WsubM51C1
                                                                WCObjNm = ""
                                                                WCObjNm = WmToolTp.Name

                                                                ' Fifth-level paths, the deepest pair passed to an
                                                                ' OperatorRight update below.
                                                                WsubM4 = WsubM3 & "\" & WmToolTp.Text
                                                                WsubM4C = WsubM3C & "\" & WmToolTp.Name

                                                                For Each WsubM61C1 As Object In WsubM51C1.DropDownItems

                                                                    If TypeOf WsubM61C1 Is ToolStripSeparator Then
                                                                        Dim RcSub31 As Object = WsubM61C1
                                                                    Else
                                                                        WmToolTp = WsubM61C1
                                                                        WCObjNm = ""
                                                                        WCObjNm = WmToolTp.Name

                                                                        WsubM5 = WsubM4 & "\" & WmToolTp.Text
                                                                        WsubM5C = WsubM4C & "\" & WmToolTp.Name

                                                                    End If
                                                                Next
                                                                ' A fresh Recordset is created for each lookup,
                                                                ' because the previous one was closed after its use.
                                                                rs = New ADODB.Recordset
                                                                ' The key is the text after the last backslash of
                                                                ' the Name path, which is the item's own Name:
                                                                ' Frm\mnuFile\mnuPrint\mnuSave gives mnuSave. Single
                                                                ' quotes are doubled, so a name like a'b becomes
                                                                ' 'a''b' inside the SQL literal. A static cursor is
                                                                ' used so RecordCount returns the real row count.
                                                                rs.Open("select * from OperatorRight where MenuName='" + WsubM4C.Substring(WsubM4C.LastIndexOf("\") + 1).Replace("'", "''") + "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                                                Wml = 0
                                                                ' A zero count skips the update loop. Every row with
                                                                ' that MenuName is rewritten, so if two items share
                                                                ' a Name, the one visited later leaves its path in
                                                                ' those rows.
                                                                Wml = rs.RecordCount
                                                                If Wml > 0 Then
                                                                    Do While rs.EOF = False
                                                                        ' Rights receives the Text path, e.g.
                                                                        ' Frm\File\Print\Setup\Page, and FormName receives
                                                                        ' the form name.
                                                                        rs("Rights").Value = WsubM4

                                                                        rs("FormName").Value = WmlFnm

                                                                        ' Writes the current row's changes before moving on,
                                                                        ' since the loop edits one row at a time.
                                                                        rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                        rs.MoveNext()
                                                                    Loop
                                                                End If
                                                                ' Closed before the next sibling's lookup reassigns
                                                                ' rs.
                                                                rs.Close()


                                                            End If
                                                        Next
                                                        ' Same lookup and update for the fourth-level item.
                                                        ' It runs only after all of that item's children, so
                                                        ' rows are written deepest first.
                                                        rs = New ADODB.Recordset
                                                        rs.Open("select * from OperatorRight where MenuName='" + WsubM3C.Substring(WsubM3C.LastIndexOf("\") + 1).Replace("'", "''") + "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                                        Wml = 0
                                                        Wml = rs.RecordCount
                                                        If Wml > 0 Then
                                                            Do While rs.EOF = False
                                                                rs("Rights").Value = WsubM3

                                                                rs("FormName").Value = WmlFnm

                                                                rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                rs.MoveNext()
                                                            Loop
                                                        End If
                                                        rs.Close()


                                                    End If
                                                Next
                                                ' Same update for the third-level item, keyed on its
                                                ' Name and storing the WsubM2 text path.
                                                rs = New ADODB.Recordset
                                                rs.Open("select * from OperatorRight where MenuName='" + WsubM2C.Substring(WsubM2C.LastIndexOf("\") + 1).Replace("'", "''") + "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                                Wml = 0
                                                Wml = rs.RecordCount
                                                If Wml > 0 Then
                                                    Do While rs.EOF = False
                                                        rs("Rights").Value = WsubM2

                                                        rs("FormName").Value = WmlFnm

                                                        rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                        rs.MoveNext()
                                                    Loop
                                                End If
                                                rs.Close()


                                            End If
                                        Next
                                        ' Same update for the second-level drop-down item, storing
                                        ' WsubM1.
                                        rs = New ADODB.Recordset
                                        rs.Open("select * from OperatorRight where MenuName='" + WsubM1C.Substring(WsubM1C.LastIndexOf("\") + 1).Replace("'", "''") + "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                        Wml = 0
                                        Wml = rs.RecordCount
                                        If Wml > 0 Then
                                            Do While rs.EOF = False
                                                rs("Rights").Value = WsubM1

                                                rs("FormName").Value = WmlFnm

                                                rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                rs.MoveNext()
                                            Loop
                                        End If
                                        rs.Close()


                                    End If
                                Next
                                ' Same update for the first drop-down level under a top-level
                                ' item, storing WmTlsrtcs.
                                rs = New ADODB.Recordset
                                rs.Open("select * from OperatorRight where MenuName='" + WmTlsrtcsC.Substring(WmTlsrtcsC.LastIndexOf("\") + 1).Replace("'", "''") + "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                                Wml = 0
                                Wml = rs.RecordCount
                                If Wml > 0 Then
                                    Do While rs.EOF = False
                                        rs("Rights").Value = WmTlsrtcs

                                        rs("FormName").Value = WmlFnm

                                        rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        rs.MoveNext()
                                    Loop
                                End If
                                rs.Close()


                            End If
                        Next
                        ' The top-level item is written last, after its whole subtree has been
                        ' handled.
                        rs = New ADODB.Recordset
                        rs.Open("select * from OperatorRight where MenuName='" + WCtrlNameC.Substring(WCtrlNameC.LastIndexOf("\") + 1).Replace("'", "''") + "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                        Wml = 0
                        Wml = rs.RecordCount
                        If Wml > 0 Then
                            Do While rs.EOF = False
                                ' Top-level rows get the two-segment path, e.g. Frm\File.
                                rs("Rights").Value = WCtrlName

                                rs("FormName").Value = WmlFnm

                                rs.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                rs.MoveNext()
                            Loop
                        End If
                        rs.Close()

                    End If
                Next

            End If

        Next
        ' The marker step runs after the walk whether or not the individual updates succeeded,
        ' since errors above were skipped.
        rs = New ADODB.Recordset
        ' Matches the field name through UCASE, so a marker row stored in any letter case is found
        ' and reused rather than duplicated.
        rs.Open("select * from parameter2 where UCASE(FieldName1)='VERIFIEDMENURIGHT_SGMYR'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Wml = 0
        Wml = rs.RecordCount

        ' With no marker row a new one is added; otherwise the first row of the recordset is
        ' overwritten in place.
        If Wml = 0 Then
            rs.AddNew()
        End If
        rs("FieldName1").Value = "VERIFIEDMENURIGHT_SGMYR"
        ' Stored as 1 so that the FieldValue1>0 filter at the start matches on the next call and
        ' the walk is skipped.
        rs("FieldValue1").Value = "1"
        ' Update commits either the newly added row or the edited existing one.
        rs.Update()
        rs.Close()

    End Sub
End Module
