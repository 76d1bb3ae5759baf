Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Change of an operator's password. PmsUtl does the work: K_Operator_Change checks the old
''' password and the rights of the logged-in operator (an administrator may change any user, a
''' group 1 operator the users of groups 1 to 3, others only themselves), K_Operator_List lists the
''' users the operator may change and K_Form_Clear empties the boxes.
''' </summary>
Partial Friend Class kfrmoperator
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub kfrmoperator_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call K_Form_Clear()
        Text1.Text = pms.LoginOperator
    End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
        If eventArgs.KeyCode = Keys.F2 Then Command3.PerformClick()
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter, Text2.Enter, Text3.Enter, Text4.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress, Text2.KeyPress, Text3.KeyPress, Text4.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Call K_Operator_Change(pms.LoginOperator)
    End Sub

    ''' <summary>
    ''' The list follows the logged-in operator's group: 0 lists groups 0 to 3, 1 lists groups 1 to
    ''' 3 and any other group only the operator himself.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim grp As Short = 2
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset("operator", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        rs.Index = "username"
        rs.Seek("=", pms.LoginOperator)
        If Not rs.NoMatch AndAlso Not IsDBNull(rs.Fields("group").Value) Then grp = rs.Fields("group").Value
        rs.Close()
        Call K_Operator_List(If(grp = 0 Or grp = 1, grp, 2))
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next
        If MSHFlexGrid1.Row < 1 Then Exit Sub
        Text1.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 0)
        Frame3.Visible = False
        Text2.Focus()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub
End Class
