Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Financial year and its accounting periods. Module FinYear does the work: ShowYearData loads the
''' stored year (fyear) and periods, AddYearList / ListYearClick move one period between the boxes
''' and the three parallel lists, and YearAdd stores them.
''' </summary>
Partial Friend Class Formyear
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Formyear_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call ShowYearData(Me)
    End Sub

    Private Sub Formyear_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter, Text2.Enter, Text3.Enter, Text4.Enter, Text5.Enter
        On Error Resume Next
        TextSelect(eventSender)
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress, Text2.KeyPress, Text3.KeyPress, Text4.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave, Text4.Leave
        On Error Resume Next
        Call Chdate(eventSender)
    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Call Chdate(Text2)
        Call CheckLess(Text1, Text2)
    End Sub

    ''' <summary>
    ''' A month must lie inside the year and appear only once.
    ''' </summary>
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        If CheckMonth(Me) = 1 Then Exit Sub
        Call CheckRepeat1(Text3, List1)
    End Sub

    ''' <summary>
    ''' Enter on the last box adds the period to the lists.
    ''' </summary>
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        If AscW(eventArgs.KeyChar) <> 13 Then Exit Sub
        eventArgs.Handled = True
        Call Chdate(Text5)
        If IsDate(Text5.Text) AndAlso CheckLess(Text4, Text5) <> 1 Then
            Call AddYearList(Me)
        End If
    End Sub

    Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
        On Error Resume Next
        Call ListYearSelect(Me)
    End Sub

    Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
        On Error Resume Next
        Call ListYearClick(Me)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If Not IsDate(Text1.Text) Or Not IsDate(Text2.Text) Then
            MsgBox("Please Enter The Financial Year", MsgBoxStyle.OkOnly)
            Text1.Focus()
            Exit Sub
        End If
        If CheckLess(Text1, Text2) = 1 Then Exit Sub
        Call YearAdd(Me)
        MsgBox("Saved", MsgBoxStyle.Information)
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub
End Class
