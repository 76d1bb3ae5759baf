Option Strict Off
Option Explicit On
Module JK_ModMultiSelection
    ''' <summary>
    ''' Multi-column tick list over P_Sql (headings, widths and alignments as comma lists). On
    ''' accept, P_Nbox gets the ticked rows' values of grid column P_RetCol (2 is the first field of
    ''' the query) and P_Sbox their first field, each as a comma list; a cancelled list changes
    ''' neither. Returns the list put in P_Nbox.
    ''' </summary>
    Public Function JK_MultiSelectionwindowForMCol(ByVal P_Nbox As Control, ByVal P_Sql As String, ByVal P_Title As String, ByVal P_Con As ADODB.Connection, ByVal P_Sbox As Control,
                                                   Optional ByVal P_Colheading As String = "", Optional ByVal P_ColWidth As String = "", Optional ByVal P_ColAlignment As String = "",
                                                   Optional ByVal P_RetCol As Integer = Sk_ModCusparty.CusFirstDataCol) As String
        Sk_ModCusparty.Sk_LoadCusparty(P_Sql, 0, P_Colheading, P_ColWidth, P_ColAlignment, 1, P_Con, Title:=If(P_Title = "", "Select", P_Title))
        Dim vals As New List(Of String), keys As New List(Of String)
        With SK_FrmCusparty
            If .cbCheckReject.Checked Then
                For r As Integer = 1 To .MSHFlexGrid1.Rows - 1
                    If .MSHFlexGrid1.get_TextMatrix(r, Sk_ModCusparty.CusTickCol) = "1" Then
                        vals.Add(.MSHFlexGrid1.get_TextMatrix(r, P_RetCol).Trim)
                        keys.Add(.MSHFlexGrid1.get_TextMatrix(r, Sk_ModCusparty.CusFirstDataCol).Trim)
                    End If
                Next
            End If
            .Close()
        End With
        If vals.Count > 0 Then
            P_Nbox.Text = String.Join(",", vals)
            If P_Sbox IsNot Nothing Then P_Sbox.Text = String.Join(",", keys)
        End If
        P_Nbox.Focus()
        Return String.Join(",", vals)
    End Function
End Module
