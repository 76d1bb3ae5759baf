' Records, for the menu items on a Form11New window, the full menu path under which each item
' appears, writing it into existing OperatorRight rows keyed by the item's control name together
' with the owning form's name. The one method first reads a flag row from parameter2 through
' GetParameter2DataTable and stops if exactly one row has a positive value. Otherwise it walks
' every MenuStrip in the form's top tool strip panel up to seven levels deep, counting the top
' level, and builds a display-text path and a control-name path side by side. Items on the first
' six of those levels get their OperatorRight rows updated after their sub-items have been
' visited. Finally the flag row is written with value 1 through the shared connection pms.G_Con.
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports Newtonsoft.Json

Partial Module JK_ModUserRightGlobalfunction

    ''' <summary>
    ''' Walks the form's menus with one nested loop per level, keeping the path of the item being
    ''' visited at each level in a pair of string variables. Because of On Error Resume Next, a
    ''' statement that fails is skipped and the next one runs, so a failed recordset open or field
    ''' write does not end the walk, and the flag row at the end is still written.
    ''' </summary>
    Public Sub VerifyListOfMenuOnForm11(ByVal P_Frm As Form11New)
        'for new setting
        On Error Resume Next

        ' Receives each separator met during the walk, so separators get no path segment and no
        ' update.
        Dim OjToDispose1

        ' Each DepthN pair holds the path of the item currently visited at level N. The Text
        ' variable joins display texts and the Tag variable joins control names, both with a
        ' backslash and both rooted at the form's name. A parent's pair is not touched by its
        ' sub-item loop, so it still holds that parent's path when the parent's own update runs.
        Dim LocalTextDepth0 As String = String.Empty
        Dim LocalTagDepth0 As String = String.Empty

        Dim LocalTextDepth1 As String = String.Empty
        Dim LocalTagDepth1 As String = String.Empty

        Dim LocalTextDepth2 As String = String.Empty
        Dim LocalTagDepth2 As String = String.Empty

        Dim LocalTextDepth3 As String = String.Empty
        Dim LocalTagDepth3 As String = String.Empty

        Dim LocalTextDepth4 As String = String.Empty
        Dim LocalTagDepth4 As String = String.Empty

        Dim LocalTextDepth5 As String = String.Empty
        Dim LocalTagDepth5 As String = String.Empty

        Dim LocalTextDepth6 As String = String.Empty
        Dim LocalTagDepth6 As String = String.Empty

        ' Each RDepthN pair receives the path of the level above just before the current item's
        ' segment is appended to it.
        Dim LocalTextRDepth6 As String = String.Empty
        Dim LocalTagRDepth6 As String = String.Empty

        Dim LocalTextRDepth5 As String = String.Empty
        Dim LocalTagRDepth5 As String = String.Empty

        Dim LocalTextRDepth4 As String = String.Empty
        Dim LocalTagRDepth4 As String = String.Empty

        Dim LocalTextRDepth3 As String = String.Empty
        Dim LocalTagRDepth3 As String = String.Empty

        Dim LocalTextRDepth2 As String = String.Empty
        Dim LocalTagRDepth2 As String = String.Empty

        Dim LocalTextRDepth1 As String = String.Empty
        Dim LocalTagRDepth1 As String = String.Empty

        Dim LocalTextRDepth0 As String = String.Empty
        Dim LocalTagRDepth0 As String = String.Empty


        ' The form name is the root of both paths and is written to FormName in each OperatorRight
        ' row updated below.
        Dim LocalFormName As String = P_Frm.Name


        ' One recordset variable serves every query; each update step replaces it with a new
        ' recordset and closes it once the matching rows are written.
        Dim ASRR As ADODB.Recordset = New ADODB.Recordset
        Dim NCnt2 As Integer = 0
        ' Reads the parameter2 flag rows whose FieldName1 is VERIFIEDMENURIGHT_ISAR and whose
        ' FieldValue1 is above zero; the end of this method writes such a row with value 1.
        Dim RollSplitterNew As DataRow() = GetParameter2DataTable("FieldName1='VERIFIEDMENURIGHT_ISAR' AND FieldValue1>0", False, 0, False)
        NCnt2 = RollSplitterNew.Length
        ' Only exactly one such row skips the work: with zero rows, or with two, the whole menu
        ' walk runs.
        If NCnt2 = 1 Then
            Exit Sub
        End If

        ' Only MenuStrip controls in the top panel of ToolStripContainer1 are walked; other
        ' controls there are passed over.
        For Each ctl As Object In P_Frm.ToolStripContainer1.TopToolStripPanel.Controls

            If TypeOf ctl Is MenuStrip Then
                Dim MenuStripX As Object = DirectCast(ctl, MenuStrip)

                For Each ctlItem1 As Object In MenuStripX.Items
                    If TypeOf ctlItem1 Is ToolStripSeparator Then
                        OjToDispose1 = ctlItem1
                    Else
                        ' The level-zero pair is reset to the form name for each top-level item,
                        ' so each branch starts from the root and not from the previous sibling's
                        ' path. For example, with a form named F, a top item with Text File and
                        ' Name mnuFile yields F\File and F\mnuFile.
                        LocalTextDepth0 = P_Frm.Name
                        LocalTagDepth0 = P_Frm.Name

                        Dim Name As Object = ""
                        Dim FirstCTLObj = ctlItem1
                        Name = FirstCTLObj.Name
                        LocalTextRDepth0 = LocalTextDepth0
                        LocalTagRDepth0 = LocalTagDepth0
                        LocalTextDepth0 = LocalTextRDepth0 & "\" & FirstCTLObj.Text
                        LocalTagDepth0 = LocalTagRDepth0 & "\" & FirstCTLObj.Name

                        ' DropDownItems is reached through late binding, since the loop variable
                        ' is typed Object.
                        For Each ctlItem2 As Object In ctlItem1.DropDownItems
                            If TypeOf ctlItem2 Is ToolStripSeparator Then
                                OjToDispose1 = ctlItem2
                            Else
                                FirstCTLObj = ctlItem2
                                Name = ""
                                Name = FirstCTLObj.Name
                                LocalTextRDepth1 = LocalTextDepth0
                                LocalTagRDepth1 = LocalTagDepth0
                                ' Continuing the example, a sub-item with Text Open and Name
                                ' mnuOpen gives F\File\Open and F\mnuFile\mnuOpen in the Depth1
                                ' pair.
                                LocalTextDepth1 = LocalTextRDepth1 & "\" & FirstCTLObj.Text
                                LocalTagDepth1 = LocalTagRDepth1 & "\" & FirstCTLObj.Name

                                For Each ctlItem3 As Object In ctlItem2.DropDownItems
                                    If TypeOf ctlItem3 Is ToolStripSeparator Then
                                        OjToDispose1 = ctlItem3
                                    Else
                                        FirstCTLObj = ctlItem3
                                        Name = ""
                                        Name = FirstCTLObj.Name
                                        LocalTextRDepth2 = LocalTextDepth1
                                        LocalTagRDepth2 = LocalTagDepth1
                                        LocalTextDepth2 = LocalTextRDepth2 & "\" & FirstCTLObj.Text
                                        LocalTagDepth2 = LocalTagRDepth2 & "\" & FirstCTLObj.Name

                                        For Each ctlItem4 As Object In ctlItem3.DropDownItems
                                            If TypeOf ctlItem4 Is ToolStripSeparator Then
                                                OjToDispose1 = ctlItem4
                                            Else
                                                FirstCTLObj = ctlItem4
                                                Name = ""
                                                Name = FirstCTLObj.Name
                                                LocalTextRDepth3 = LocalTextDepth2
                                                LocalTagRDepth3 = LocalTagDepth2
                                                LocalTextDepth3 = LocalTextRDepth3 & "\" & FirstCTLObj.Text
                                                LocalTagDepth3 = LocalTagRDepth3 & "\" & FirstCTLObj.Name

                                                For Each ctlItem5 As Object In ctlItem4.DropDownItems
                                                    If TypeOf ctlItem5 Is ToolStripSeparator Then
                                                        OjToDispose1 = ctlItem5
                                                    Else
                                                        FirstCTLObj = ctlItem5
                                                        Name = ""
                                                        Name = FirstCTLObj.Name
                                                        LocalTextRDepth4 = LocalTextDepth3
                                                        LocalTagRDepth4 = LocalTagDepth3
                                                        LocalTextDepth4 = LocalTextRDepth4 & "\" & FirstCTLObj.Text
                                                        LocalTagDepth4 = LocalTagRDepth4 & "\" & FirstCTLObj.Name

                                                        For Each ctlItem6 As Object In ctlItem5.DropDownItems
                                                            If TypeOf ctlItem6 Is ToolStripSeparator Then
                                                                OjToDispose1 = ctlItem6
                                                            Else
                                                                FirstCTLObj = ctlItem6
                                                                Name = ""
                                                                Name = FirstCTLObj.Name
                                                                LocalTextRDepth5 = LocalTextDepth4
                                                                LocalTagRDepth5 = LocalTagDepth4
                                                                LocalTextDepth5 = LocalTextRDepth5 & "\" & FirstCTLObj.Text
                                                                LocalTagDepth5 = LocalTagRDepth5 & "\" & FirstCTLObj.Name

                                                                ' Items at the deepest walked level get their paths
                                                                ' built in the Depth6 pair, but no OperatorRight
                                                                ' update is made for them in this method.
                                                                For Each ctlItem7 As Object In ctlItem6.DropDownItems
                                                                    If TypeOf ctlItem7 Is ToolStripSeparator Then
                                                                        OjToDispose1 = ctlItem7
                                                                    Else
                                                                        FirstCTLObj = ctlItem7
                                                                        Name = ""
                                                                        Name = FirstCTLObj.Name
                                                                        LocalTextRDepth6 = LocalTextDepth5
                                                                        LocalTagRDepth6 = LocalTagDepth5
                                                                        LocalTextDepth6 = LocalTextRDepth6 & "\" & FirstCTLObj.Text
                                                                        LocalTagDepth6 = LocalTagRDepth6 & "\" & FirstCTLObj.Name
                                                                    End If
                                                                Next

                                                                ' Once the sub-items of a Depth5 item have been
                                                                ' visited, the OperatorRight rows whose MenuName
                                                                ' equals that item's control name are opened. The
                                                                ' name is the text after the last backslash of the
                                                                ' tag path, and each single quote in it is doubled
                                                                ' so that it stays inside the SQL string literal,
                                                                ' e.g. mnu'X becomes mnu''X. Cursor type 3 and lock
                                                                ' type 2 are ADO's static cursor and pessimistic
                                                                ' locking, which give an updatable recordset with a
                                                                ' usable RecordCount.
                                                                ASRR = New ADODB.Recordset
                                                                ASRR.Open("select * from OperatorRight where MenuName='" & Replace(LocalTagDepth5.Substring(LocalTagDepth5.LastIndexOf("\") + 1), "'", "''") & "'", pms.G_Con, 3, 2)
                                                                NCnt2 = 0
                                                                ' RecordCount is read up front so that an item with
                                                                ' no matching rows skips the update loop; the
                                                                ' recordset is closed either way.
                                                                NCnt2 = ASRR.RecordCount
                                                                If NCnt2 > 0 Then
                                                                    While (ASRR.EOF = False)

                                                                        ' Every matching row gets this item's full display
                                                                        ' path and the form name, so several rows sharing
                                                                        ' one MenuName all receive the same values.
                                                                        ASRR.Fields("Rights").Value = LocalTextDepth5
                                                                        ASRR.Fields("FormName").Value = LocalFormName
                                                                        ' UpdateBatch with adAffectCurrent sends just the
                                                                        ' current row's changes before moving on to the next
                                                                        ' row.
                                                                        ASRR.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                        ASRR.MoveNext()

                                                                    End While
                                                                End If
                                                                ASRR.Close()

                                                            End If
                                                        Next

                                                        ' Same lookup and update for the Depth4 item, run
                                                        ' once all of its own sub-items are done.
                                                        ASRR = New ADODB.Recordset
                                                        ASRR.Open("select * from OperatorRight where MenuName='" & Replace(LocalTagDepth4.Substring(LocalTagDepth4.LastIndexOf("\") + 1), "'", "''") & "'", pms.G_Con, 3, 2)
                                                        NCnt2 = 0
                                                        NCnt2 = ASRR.RecordCount
                                                        If NCnt2 > 0 Then
                                                            While (ASRR.EOF = False)

                                                                ASRR.Fields("Rights").Value = LocalTextDepth4
                                                                ASRR.Fields("FormName").Value = LocalFormName
                                                                ASRR.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                                ASRR.MoveNext()

                                                            End While
                                                        End If
                                                        ASRR.Close()

                                                    End If
                                                Next

                                                ' Same lookup and update for the Depth3 item, after
                                                ' its sub-items.
                                                ASRR = New ADODB.Recordset
                                                ASRR.Open("select * from OperatorRight where MenuName='" & Replace(LocalTagDepth3.Substring(LocalTagDepth3.LastIndexOf("\") + 1), "'", "''") & "'", pms.G_Con, 3, 2)
                                                NCnt2 = 0
                                                NCnt2 = ASRR.RecordCount
                                                If NCnt2 > 0 Then
                                                    While (ASRR.EOF = False)

                                                        ASRR.Fields("Rights").Value = LocalTextDepth3
                                                        ASRR.Fields("FormName").Value = LocalFormName
                                                        ASRR.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                        ASRR.MoveNext()

                                                    End While
                                                End If
                                                ASRR.Close()


                                            End If
                                        Next

                                        ' Same lookup and update for the Depth2 item, after its
                                        ' sub-items.
                                        ASRR = New ADODB.Recordset
                                        ASRR.Open("select * from OperatorRight where MenuName='" & Replace(LocalTagDepth2.Substring(LocalTagDepth2.LastIndexOf("\") + 1), "'", "''") & "'", pms.G_Con, 3, 2)
                                        NCnt2 = 0
                                        NCnt2 = ASRR.RecordCount
                                        If NCnt2 > 0 Then
                                            While (ASRR.EOF = False)

                                                ASRR.Fields("Rights").Value = LocalTextDepth2
                                                ASRR.Fields("FormName").Value = LocalFormName
                                                ASRR.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                                ASRR.MoveNext()

                                            End While
                                        End If
                                        ASRR.Close()


                                    End If
                                Next

                                ' Same lookup and update for the Depth1 item, after its sub-items.
                                ASRR = New ADODB.Recordset
                                ASRR.Open("select * from OperatorRight where MenuName='" & Replace(LocalTagDepth1.Substring(LocalTagDepth1.LastIndexOf("\") + 1), "'", "''") & "'", pms.G_Con, 3, 2)
                                NCnt2 = 0
                                NCnt2 = ASRR.RecordCount
                                If NCnt2 > 0 Then
                                    While (ASRR.EOF = False)

                                        ' In the example, rows with MenuName mnuOpen get Rights
                                        ' F\File\Open and FormName F.
                                        ASRR.Fields("Rights").Value = LocalTextDepth1
                                        ASRR.Fields("FormName").Value = LocalFormName
                                        ASRR.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                        ASRR.MoveNext()

                                    End While
                                End If
                                ASRR.Close()


                            End If
                        Next

                        ' The top-level item is updated last in its branch, after all of its
                        ' descendants, with Rights set to a two-segment path such as F\File.
                        ASRR = New ADODB.Recordset
                        ASRR.Open("select * from OperatorRight where MenuName='" & Replace(LocalTagDepth0.Substring(LocalTagDepth0.LastIndexOf("\") + 1), "'", "''") & "'", pms.G_Con, 3, 2)
                        NCnt2 = 0
                        NCnt2 = ASRR.RecordCount
                        If NCnt2 > 0 Then
                            While (ASRR.EOF = False)

                                ASRR.Fields("Rights").Value = LocalTextDepth0
                                ASRR.Fields("FormName").Value = LocalFormName
                                ASRR.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                                ASRR.MoveNext()

                            End While
                        End If
                        ASRR.Close()


                    End If
                Next
            End If

        Next

        ' Marks the walk as done. The parameter2 row is found by comparing FieldName1 in upper
        ' case, so a stored name in any letter case matches.
        ASRR = New ADODB.Recordset
        ASRR.Open("select * from parameter2 where UCASE(FieldName1)='VERIFIEDMENURIGHT_ISAR'", pms.G_Con, 3, 2)
        NCnt2 = 0
        NCnt2 = ASRR.RecordCount
        ' With no row, a new one is added. With one or more rows, only the current, first row is
        ' overwritten, so this step changes at most one row.
        If NCnt2 = 0 Then
            ASRR.AddNew()
        End If
        ASRR.Fields("FieldName1").Value = "VERIFIEDMENURIGHT_ISAR"
        ' Storing 1 makes this row meet the FieldValue1>0 filter checked at the start, so the next
        ' call exits early when this is the only such row.
        ASRR.Fields("FieldValue1").Value = "1"
        ASRR.Update()
        ASRR.Close()
    End Sub

End Module
