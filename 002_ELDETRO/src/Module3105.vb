Option Strict Off
Option Explicit On
Partial Module Module3105
    Public pmsessgballShortage As New pmsEssGbNetAll
    ''' <summary>
    ''' Opens the stock shortage screen (Form3105) like SurplusLoad does for the surplus screen:
    ''' with no form handed in, a new form (multi-window) or the default instance is shown.
    ''' </summary>
    Public Sub ShortageLoad(Optional ByVal MyForm As Object = Nothing)
        On Error Resume Next
        If MyForm Is Nothing Then
            If UseMultiWindow = True Then MyForm = New Form3105 Else MyForm = Form3105
            MyForm.MdiParent = MDIForm1
        End If
        MyForm.Text = "Shortage Entry"
        MyForm.Command2.Text = IIf(Menu3105 = 202, "&Modify", IIf(Menu3105 = 203, "&Delete", "&Accept"))
        MyForm.Show()
        MyForm.BringToFront()
    End Sub
End Module
