' Builds the party-sharing tree for one month on the given form. The tree has sales-hierarchy
' levels (DSM, RSM, ASM, MSR) with each MSR's parties and share percentages under it. Two
' recordsets are opened against G_Con: one of party shares for the month and one of hierarchy
' rows. A single pass over the name-sorted hierarchy rows adds a parent node only when its name
' changes from the previous row. The party recordset is filtered per MSR to attach leaves.
' Afterwards the first root's path is shown and Sk_GetDSMRSMASMMSRDetail is called to fill the
' detail view.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Module Sk_ModPartySharing

    ''' <summary>
    ''' P_Month is compared as text against Format(date,'MMM YY') in every query, so it must already
    ''' be in that form for any rows to match.
    ''' </summary>
    Public Function SK_GetMSRdetailForPartySharing(ByVal SK_FrmPartySharing As SK_FrmPartySharing, ByRef P_Month As Object) As Object
        'getting the MSRS in Treeview

        On Error GoTo ErrHandler

        Dim PcodeSno As String
        Dim Msrno As Integer
        Dim PcodeStr, DsmnameStr, RsmnoStr, RsmnameStr, AsmnoStr, AsmnameStr As String
        DsmnameStr = String.Empty : RsmnoStr = String.Empty : RsmnameStr = String.Empty : AsmnoStr = String.Empty : AsmnameStr = String.Empty
        Dim MSR_Check_SQLStr As String = String.Empty
        Dim OldDsm As String = String.Empty
        Dim OldRsm As String = String.Empty
        Dim OldAsm As String = String.Empty

        Dim DsmnoCode As String = String.Empty
        Dim sqlstr_Dsm As String = String.Empty
        Dim Mgt_SQLstr_Dsm As String = String.Empty
        Dim msrSqldetail_No As String = String.Empty
        Dim Tnode As TreeNode
        Dim Rs_DSMRSMASMMSR, Rs_msrSqldetail As ADODB.Recordset
        Rs_DSMRSMASMMSR = New ADODB.Recordset
        Rs_msrSqldetail = New ADODB.Recordset
        Dim TN As TreeNode
        TN = New TreeNode
        With SK_FrmPartySharing
            ' A mask showing only its literals counts as empty and is filled with today's date in
            ' the same dd/MM/yyyy layout.
            If .MaskEdBox2.Text = "  /  /    " Then .MaskEdBox2.Text = Format(Today, "dd/MM/yyyy")
            If .MaskEdBox1.Text = "  /  /    " Then .MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")

            .TreeView1.Nodes.Clear()

            ' Single quotes are doubled because the month is pasted into SQL string literals.
            Dim MonthStr As String = Replace(CStr(P_Month), "'", "''")
            Dim msrSqldetail As String
            ' Ordering by msrno lets each MSR's parties come out together once the recordset is
            ' filtered below.
            msrSqldetail = "SELECT partysharedetail.msrno As msrno, party.pname As Party , party.pcode As Pcode, partysharedetail.msrper As Per FROM partysharedetail INNER JOIN party ON partysharedetail.partycode = party.pcode Where Format(partysharedetail.sdate,'MMM YY') = '" & MonthStr & "' Order By partysharedetail.msrno,party.pname"
            Rs_msrSqldetail.Open(msrSqldetail, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            ' This correlated subquery counts the month's management rows for the outer query's
            ' msr row, so it only works inside a query that joins msr.
            MSR_Check_SQLStr = "Select Count(Monthlymgtdetail.sno) From Monthlymgtdetail Where Monthlymgtdetail.msrno = msr.msrno And Format(Monthlymgtdetail.Smonth,'MMM YY') = '" & MonthStr & "'"
            ' This branch takes MSRs with no management rows for the month and places them by the
            ' master dsm/rsm/asm links.
            Mgt_SQLstr_Dsm = "SELECT dsm.dsmname As dsmname , dsm.dsmno As dsmno, rsm.rsmname As rsmname, rsm.rsmno As rsmno, asm.asmname As asmname, asm.asmno As asmno, msr.msrname As msrname, msr.msrno As msrno FROM ((dsm INNER JOIN rsm ON dsm.dsmno = rsm.dsmno) INNER JOIN asm ON rsm.rsmno = asm.rsmno) INNER JOIN msr ON asm.asmno = msr.asmno Where iif((" & MSR_Check_SQLStr & ")<>null,(" & MSR_Check_SQLStr & "),0) = (0)"
            ' This branch takes MSRs that do have rows for the month and places them by the
            ' dsm/rsm/asm numbers stored on those rows.
            sqlstr_Dsm = "SELECT dsm.dsmname As dsmname , dsm.dsmno As dsmno, rsm.rsmname As rsmname, rsm.rsmno As rsmno, asm.asmname As asmname, asm.asmno As asmno, msr.msrname As msrname, msr.msrno As msrno FROM (((Monthlymgtdetail INNER JOIN msr ON Monthlymgtdetail.Msrno = msr.msrno) INNER JOIN asm ON Monthlymgtdetail.asmno = asm.asmno) INNER JOIN rsm ON Monthlymgtdetail.rsmno = rsm.rsmno) INNER JOIN dsm ON Monthlymgtdetail.dsmno = dsm.dsmno Where Format(Monthlymgtdetail.Smonth,'MMM YY') = '" & MonthStr & "'"
            ' UNION drops duplicate rows, and sorting by the four names keeps each parent's
            ' children contiguous, which the change detection below relies on.
            Rs_DSMRSMASMMSR.Open(Mgt_SQLstr_Dsm & " UNION " & sqlstr_Dsm & " Order By dsmname,rsmname,asmname,msrname", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            Dim PcodeCnt As Integer
            PcodeCnt = Rs_DSMRSMASMMSR.RecordCount
            If PcodeCnt > 0 Then
                Dim i, K, J As Integer
                J = 0 : K = 0 : i = 0
                Do Until Rs_DSMRSMASMMSR.EOF

                    If Not IsDBNull(Rs_DSMRSMASMMSR.Fields("dsmname").Value) Then
                        DsmnameStr = Rs_DSMRSMASMMSR.Fields("dsmname").Value
                    Else : DsmnameStr = ""
                    End If

                    ' A new DSM node is made only when the name differs from the previous row.
                    ' Keys carry a letter prefix (D, R, A, M, P), so equal numbers at different
                    ' levels never share a key.
                    If Not DsmnameStr = OldDsm Then

                        DsmnoCode = "D" & Rs_DSMRSMASMMSR.Fields("dsmno").Value
                        Tnode = .TreeView1.Nodes.Add(DsmnoCode, Rs_DSMRSMASMMSR.Fields("dsmname").Value)
                        Tnode.ImageIndex = 1
                        Tnode.SelectedImageIndex = 2
                        ' Resetting the lower-level trackers forces a fresh RSM and ASM node under
                        ' every new DSM, even when the names repeat.
                        OldRsm = "" : RsmnameStr = "" : OldAsm = "" : AsmnameStr = ""
                        Tnode.Expand()
                    End If

                    If Not IsDBNull(Rs_DSMRSMASMMSR.Fields("dsmname").Value) Then
                        OldDsm = Rs_DSMRSMASMMSR.Fields("dsmname").Value
                    Else : OldDsm = ""
                    End If


                    ' OldRsm here holds the current row's name and RsmnameStr holds the previous
                    ' row's name; the roles are swapped compared with the DSM level.
                    If Not IsDBNull(Rs_DSMRSMASMMSR.Fields("rsmname").Value) Then
                        OldRsm = Rs_DSMRSMASMMSR.Fields("rsmname").Value
                    Else : OldRsm = ""
                    End If

                    If Not OldRsm = RsmnameStr Then

                        RsmnoStr = "R" & Rs_DSMRSMASMMSR.Fields("rsmno").Value
                        ' Find searches all levels by key, and the first match is taken as the
                        ' parent, so it relies on DsmnoCode still holding the key of the last DSM
                        ' node added.
                        Tnode = .TreeView1.Nodes.Find(DsmnoCode, True)(0).Nodes.Add(RsmnoStr, Rs_DSMRSMASMMSR.Fields("rsmname").Value)
                        If Not Tnode Is Nothing Then
                            Tnode.ImageIndex = 1
                            Tnode.SelectedImageIndex = 2
                            OldAsm = "" : AsmnameStr = ""
                            Tnode.Expand()
                        End If

                    End If

                    If Not IsDBNull(Rs_DSMRSMASMMSR.Fields("rsmname").Value) Then
                        RsmnameStr = Rs_DSMRSMASMMSR.Fields("rsmname").Value
                    Else : RsmnameStr = ""
                    End If

                    If Not IsDBNull(Rs_DSMRSMASMMSR.Fields("asmname").Value) Then
                        OldAsm = Rs_DSMRSMASMMSR.Fields("asmname").Value
                    Else : OldAsm = ""
                    End If

                    If Not OldAsm = AsmnameStr Then
                        AsmnoStr = "A" & Rs_DSMRSMASMMSR.Fields("asmno").Value
                        Tnode = .TreeView1.Nodes.Find(RsmnoStr, True)(0).Nodes.Add(AsmnoStr, Rs_DSMRSMASMMSR.Fields("asmname").Value)
                        If Not Tnode Is Nothing Then
                            Tnode.ImageIndex = 1
                            Tnode.SelectedImageIndex = 2
                            Tnode.Expand()
                        End If

                    End If

                    If Not IsDBNull(Rs_DSMRSMASMMSR.Fields("asmname").Value) Then
                        AsmnameStr = Rs_DSMRSMASMMSR.Fields("asmname").Value
                    Else : AsmnameStr = ""
                    End If

                    msrSqldetail_No = "M" & Rs_DSMRSMASMMSR.Fields("msrno").Value

                    ' Every hierarchy row yields one MSR node, because the UNION already made the
                    ' rows distinct.
                    Tnode = .TreeView1.Nodes.Find(AsmnoStr, True)(0).Nodes.Add(msrSqldetail_No, Rs_DSMRSMASMMSR.Fields("msrname").Value)
                    If Not Tnode Is Nothing Then
                        Tnode.ImageIndex = 1
                        Tnode.SelectedImageIndex = 2
                        Tnode.Expand()
                    End If

                    If Not IsDBNull(Rs_DSMRSMASMMSR.Fields("msrno").Value) Then
                        Msrno = Rs_DSMRSMASMMSR.Fields("msrno").Value
                    Else : Msrno = ""
                    End If

                    Dim rowcnt As Integer
                    rowcnt = 0

                    ' Setting Filter narrows RecordCount and EOF to this MSR's share rows and
                    ' moves to the first of them, so the inner loop needs no reset.
                    Rs_msrSqldetail.Filter = "msrno = (" & Val(Msrno) & ")"
                    rowcnt = Rs_msrSqldetail.RecordCount
                    If rowcnt > 0 Then

                        Do Until Rs_msrSqldetail.EOF
                            ' The party key ends with the MSR key, so the same party under two
                            ' MSRs gets two distinct keys, e.g. party 17 under MSR 4 becomes
                            ' P17M4.
                            PcodeSno = "P" & Rs_msrSqldetail.Fields("Pcode").Value & msrSqldetail_No
                            ' The share shows two decimals, e.g. Per "12.5" shows as "Name -
                            ' 12.50%".
                            PcodeStr = Rs_msrSqldetail.Fields("Party").Value & " - " & Format(Val(Rs_msrSqldetail.Fields("Per").Value), "########0.00") & "%"

                            Tnode = .TreeView1.Nodes.Find(msrSqldetail_No, True)(0).Nodes.Add(PcodeSno, PcodeStr)
                            If Not Tnode Is Nothing Then
                                Tnode.ImageIndex = 3
                                Tnode.SelectedImageIndex = 3
                                Tnode.Expand()
                            End If
                            Rs_msrSqldetail.MoveNext()
                        Loop
                    End If

                    Rs_DSMRSMASMMSR.MoveNext()
                Loop
            End If
            ' Both recordsets are closed here, before the detail routine runs.
            If Not Rs_DSMRSMASMMSR Is Nothing Then Rs_DSMRSMASMMSR.Close()
            If Not Rs_msrSqldetail Is Nothing Then Rs_msrSqldetail.Close()

            ' Node 0 is the default index, meaning the first root node, because the tree was just
            ' cleared and rebuilt.
            Dim node As Integer = 0
            If Not .TreeView1.SelectedNode Is Nothing Then
                node = .TreeView1.SelectedNode.Name
            End If

            .Text1.Text = .TreeView1.Nodes(node).FullPath

            Sk_GetDSMRSMASMMSRDetail(SK_FrmPartySharing, node)
        End With
        Exit Function
ErrHandler:
        ' Any runtime error resumes at the statement after the one that failed. A failed field
        ' read or node lookup therefore skips only that statement, and the build goes on.
        Resume Next
    End Function
End Module
