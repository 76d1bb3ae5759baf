Option Strict Off
Option Explicit On
Partial Class Sk_FrmDistributionPara
    ' Calling screen name and box number handed over by mkm_showpreview, and whether its preview was drawn.
    Public frmnm As String = String.Empty
    Public TXT As Short
    Public showImage As Boolean

    Private Sub Sk_FrmDistributionPara_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Sk_DistributionParaGrid()
    End Sub

    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text1.KeyDown
        Select Case e.KeyCode
            Case Keys.PageUp, Keys.PageDown, Keys.Insert
                SK_PrevDistributionpara(e.KeyCode, Text1)
            Case Keys.Enter
                ReadRecord()
        End Select
    End Sub

    ' Loads the layout named in Text1; Text2 keeps that name for a later rename.
    Private Sub ReadRecord()
        If Text1.Text.Trim = "" Then Exit Sub
        Sk_ReadDistributionPara()
        Text2.Text = Text1.Text.Trim
        mkm_bindBillSeries(mkm_getBillType(Txtremarksstyle.Text.Trim))
        mkm_getBillSeries()
        Frame5(11).Visible = False
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal sender As Object, ByVal e As EventArgs) Handles MSHFlexGrid1.DblClick
        If MSHFlexGrid1.Row < MSHFlexGrid1.FixedRows Then Exit Sub
        Text1.Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 0).Trim
        ReadRecord()
    End Sub

    Private Sub cmdAcptPara_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAcptPara.Click
        If Check1.Checked And Text2.Text.Trim <> "" Then
            Sk_AcceptDistributionParaRecordname()
            mkm_renamepreviewfile(Text2.Text.Trim, Text1.Text.Trim)
        Else
            Sk_AcceptDistributionPara()
        End If
        If default_checkbox.Checked And billseriese_combo.Text.Trim <> "" Then
            mkm_updateBillSeries(mkm_getBillType(Txtremarksstyle.Text.Trim), mkm_getDosOrWindowPrint(Txtremarksstyle.Text.Trim))
        End If
        Text2.Text = Text1.Text.Trim
        Sk_DistributionParaGrid()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
        If Text1.Text.Trim = "" Then Exit Sub
        If MsgBox("Delete " & Text1.Text.Trim & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Sk_DeleteDistribuionPara()
        mkm_deleteBillSeries(Text1.Text.Trim)
        Text1.Text = ""
        Text2.Text = ""
        Sk_DistributionParaGrid()
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCopy.Click
        JK_CopyDistributionPara(JK_getBillcode(Combo1.Text.Trim))
        Sk_DistributionParaGrid()
    End Sub

    Private Sub cmdList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdList.Click
        Sk_DistributionParaGrid()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ' Shows the sample print kept as PrintSetting\<record name>.<image> beside the program, with the bill type
    ' of billcode in the title; Frame6 stays hidden when there is no image.
    Public Sub mkmShowPreviewOnForm(ByRef RecordName As String, ByRef billcode As String)
        Dim mPrintType As String = mkm_getBillType(billcode)
        Me.Text = "Distribution Parameter - BillType : " & If(mPrintType = "", "Not Assigned.", mPrintType)
        Image1.Image = Nothing
        Frame6.Visible = False
        For Each Ext As String In {".jpg", ".jpeg", ".bmp", ".gif", ".png"}
            Dim FName As String = My.Application.Info.DirectoryPath & "\PrintSetting\" & RecordName & Ext
            If System.IO.File.Exists(FName) Then
                Image1.Image = Image.FromFile(FName)
                Frame6.Visible = True
                Me.Width = Frame6.Right + 20
                Exit Sub
            End If
        Next
    End Sub
End Class
