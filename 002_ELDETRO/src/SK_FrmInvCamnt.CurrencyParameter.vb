Option Strict Off
Option Explicit On

Partial Public Class SK_FrmInvCamnt
    ''' <summary>
    ''' Stores Value under FieldName in parameter2, updating the row when the name is there and
    ''' inserting it otherwise, as mnuAutoShowAmountRefund_Click does for its setting.
    ''' </summary>
    Private Sub asSaveCurrencyParameter(ByVal FieldName As String, ByVal Value As Object)
        Dim Cmd As New ADODB.Command
        Dim TempRs As ADODB.Recordset
        Cmd.ActiveConnection = G_Con
        Cmd.CommandText = "select count(*) from parameter2 where fieldname1=?"
        Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, FieldName.Length), FieldName))
        TempRs = Cmd.Execute()
        Dim Exists As Boolean = Val(TempRs.Fields(0).Value & "") > 0
        TempRs.Close()

        Dim Text As String = Convert.ToString(Value)
        Cmd = New ADODB.Command
        Cmd.ActiveConnection = G_Con
        If Exists Then
            Cmd.CommandText = "update parameter2 set fieldvalue1=? where fieldname1=?"
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Text.Length), Text))
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, FieldName.Length), FieldName))
        Else
            Cmd.CommandText = "insert into parameter2 (fieldname1,fieldvalue1) values (?,?)"
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, FieldName.Length), FieldName))
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Text.Length), Text))
        End If
        Cmd.Execute()
    End Sub
End Class
