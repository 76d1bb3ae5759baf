Option Strict Off
Option Explicit On

Partial Module Module2
    ''' <summary>
    ''' Shows the ledger of party PC from cdt1 to cdt2 in myform. The party's account type picks
    ''' the routine the way the group report picks GroupVLedger/GroupV2Ledger: cash and bank
    ''' accounts (12, 13) go to VLedger, tax accounts (20) to V2Ledger, every other account to
    ''' V6Ledger. The ledger routines read the period from pms.cdt1/pms.cdt2, so both are set first.
    ''' PrintMode 1 (a print routine reading the grid afterwards) fills the same grid.
    ''' </summary>
    Public Sub Ledger(ByVal myform As Object, ByVal cdt1 As Object, ByVal cdt2 As Object, ByVal PC As Integer, Optional ByVal PrintMode As Integer = 0)
        Dim Cmd As New ADODB.Command
        Dim rs As ADODB.Recordset
        Dim accounttype As Integer
        pms.cdt1 = CDate(cdt1)
        pms.cdt2 = CDate(cdt2)
        Cmd.ActiveConnection = G_Con
        Cmd.CommandText = "select accounttype from party where pcode=?"
        Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , PC))
        rs = Cmd.Execute()
        If Not rs.EOF Then accounttype = Val(rs.Fields("accounttype").Value & "")
        rs.Close()
        If accounttype = 12 Or accounttype = 13 Then
            VLedger(myform, PC)
        ElseIf accounttype = 20 Then
            V2Ledger(myform, PC)
        Else
            V6Ledger(myform, PC, pms.cdt1, pms.cdt2)
        End If
    End Sub
End Module
