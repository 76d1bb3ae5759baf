Option Strict Off
Option Explicit On
Partial Class SK_FrmImpProduct
    ' The database named in Text1, open while the list is shown. Text2 = 1 tells Sk_ImpProductFromExDb to import the rows flagged in column 17.
    Private ImpCon As ADODB.Connection

    Private Sub SK_FrmImpProduct_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Text2.Text = "0"
        Image1.Image = MarkImage(False)
        Image2.Image = MarkImage(True)
        ShowList()
    End Sub

    ' Unselected rows show an empty box, selected rows a filled one.
    Private Function MarkImage(ByVal Filled As Boolean) As Image
        Dim Bmp As New Bitmap(12, 12)
        Using G As Graphics = Graphics.FromImage(Bmp)
            If Filled Then G.FillRectangle(Brushes.White, 2, 2, 8, 8)
            G.DrawRectangle(Pens.Black, 1, 1, 9, 9)
        End Using
        Return Bmp
    End Function

    Private Sub ShowList()
        On Error GoTo ERR1
        If Text1.Text.Trim = "" Then Exit Sub
        If ImpCon Is Nothing Then
            Dim Pwd As String = JK_GetRuntimeAccdbPassword(Text1.Text.Trim, D_pwd)
            If String.IsNullOrWhiteSpace(Pwd) Then Pwd = D_pwd
            ImpCon = New ADODB.Connection
            ImpCon.Open("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Text1.Text.Trim & ";Persist Security Info=False;Jet OLEDB:Database Password=" & Pwd)
        End If
        SK_ShowImpProductList(If(Option1.Checked, 1, If(Option2.Checked, 2, 3)), ImpCon)
        Exit Sub
ERR1:
        MsgBox("Unable to open " & Text1.Text.Trim & " : " & Err.Description, MsgBoxStyle.Exclamation)
        ImpCon = Nothing
    End Sub

    Private Sub CloseCon()
        On Error Resume Next
        If ImpCon IsNot Nothing Then If ImpCon.State = 1 Then ImpCon.Close()
        ImpCon = Nothing
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        Dim mDbName As String = Sk_BrowseForImpProdDb(CommonDialog1Open)
        If mDbName = "" Then Exit Sub
        CloseCon()
        Text1.Text = mDbName
        ShowList()
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        ShowList()
    End Sub

    ' Double click on a product puts its company (columns 12 and 15) in the company boxes.
    Private Sub MSHFlexGrid1_DblClick(ByVal sender As Object, ByVal e As EventArgs) Handles MSHFlexGrid1.DblClick
        If MSHFlexGrid1.Row < 1 Or MSHFlexGrid1.Cols < 16 Then Exit Sub
        Text4.Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 12).Trim
        Text5.Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 15).Trim
        Text4.Focus()
    End Sub

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        If MSHFlexGrid1.Rows > 1 And MSHFlexGrid1.Cols > 17 Then SK_ImpProductSel(Me, e.keyCode, MSHFlexGrid1)
    End Sub

    Private Sub Command3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command3.Click
        SK_FillImpProdCompList(List1, Text4, Text5, "Please Select Company ???")
    End Sub

    Private Sub List1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles List1.DoubleClick
        SK_RemoveImpProdCompListItem(List1, Text4, Text5)
    End Sub

    Private Sub Command4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command4.Click
        Text2.Text = "1"
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Command5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command5.Click
        Text2.Text = "0"
    End Sub

    Private Sub SK_FrmImpProduct_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        CloseCon()
    End Sub
End Class
