''' <summary>
''' Import plans for external data (FoxPro, Excel or Access): the plan (IMPEXDATA) names the
''' source file and table and the target table, its lines (IMPEXDATADETAIL) map source columns to
''' target columns. The work is done by Sk_ModImportExData.
''' </summary>
Partial Class SK_FrmImportExData
    Private Sub SK_FrmImportExData_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Sk_ResizeIMPPlandetailgrid()
        Command5.Text = "&Accept"
    End Sub

    Private Sub Text1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        Sk_GetIMPPlanno()
    End Sub

    Private Sub Text10_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Text10.DoubleClick
        Sk_SelectionwindowTx(Text10, "MS-FOXPRO,MS-EXCEL,MS-ACCESS", "EX. DATA TYPE", Text2)
    End Sub

    ' Picking the source file also fills the source table name and its fields.
    Private Sub Text2_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Text2.DoubleClick
        Dim FileName As String = Sk_GetExDataDir(OpenFileDialog1, Text10.Text)
        If FileName = "" Then Exit Sub
        Text2.Text = FileName
        If Text10.Text = "MS-EXCEL" Then
            Text14.Text = Sk_GetExTblFieldsExcel(Text2.Text, Text5)
        ElseIf Text10.Text = "MS-FOXPRO" Then
            Dim Con As New ADODB.Connection
            Con.Open(Sk_OpenExTblConStr(Text2, 1))
            Text14.Text = Sk_GetExTblFields(Text5.Text, Con)
            Con.Close()
        End If
    End Sub

    Private Sub Text5_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Text5.Validated
        If Text10.Text <> "MS-ACCESS" Or Text5.Text.Trim = "" Or Text2.Text.Trim = "" Then Exit Sub
        Dim Con As New ADODB.Connection
        Con.Open(Sk_OpenExTblConStr(Text2, 0))
        Text14.Text = Sk_GetExTblFields(Text5.Text, Con)
        Con.Close()
    End Sub

    Private Sub Check1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Check1.CheckedChanged
        Text13.Text = If(Check1.Checked, CStr(Sk_GetImpAutoIncStartNo()), "")
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAdd.Click
        SK_FillIMPPlandetail()
    End Sub

    ' A double click takes the line back into the boxes for correction.
    Private Sub MSHFlexGrid1_DblClick(ByVal sender As Object, ByVal e As EventArgs) Handles MSHFlexGrid1.DblClick
        SK_RemoveIMPPlandetailItem()
    End Sub

    Private Sub Command5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command5.Click
        Sk_AcceptIMPPlanno()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
        Sk_DeleteIMPPlanno()
    End Sub

    Private Sub cmdImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImport.Click
        RunImport()
    End Sub

    ''' <summary>Imports the plan now in the window (also used by SK_ConvertDataToPMS).</summary>
    Public Sub RunImport()
        If Text10.Text = "MS-EXCEL" Then
            Sk_ImportExDataFromEXCEL(MSHFlexGrid1, Text2.Text, Text6.Text)
        Else
            Dim Con As New ADODB.Connection
            Con.Open(Sk_OpenExTblConStr(Text2, IIf(Text10.Text = "MS-FOXPRO", 1, 0)))
            Sk_ImportExDataFromDBF1(MSHFlexGrid1, Text5.Text, Text6.Text, Con)
            Con.Close()
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
