' Moves the selected row of a form's inward or outward grid back into its text boxes for editing,
' then removes the row and subtracts that row's product from a running total box. Both routines
' take the form late-bound, which Option Strict Off allows, and On Error Resume Next skips any
' failing step silently.
Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports ELDETRO.ImpFileFunctions
Imports System.Data.SqlClient
Imports Newtonsoft.Json

Partial Module Sk_ModProcess
    Public Sub listprocessclick1(ByVal frm As Object) 'frm is Sk_TransGStTrading Form
        On Error Resume Next

        Dim INDEX As Integer
        INDEX = frm.dgIn.CurrentRow.Index
        ' A grid with no current row cannot be handled here.
        If INDEX < 0 Then Exit Sub
        frm.Text35.Text = frm.dgIn.Item(0, INDEX).Value
        frm.Text33.Text = frm.dgIn.Item(1, INDEX).Value ''--- TINNO
        frm.Text20.Text = frm.dgIn.Item(2, INDEX).Value ''--- RATE 
        frm.Text31.Text = frm.dgIn.Item(3, INDEX).Value ''--- PCS 
        frm.Text21.Text = frm.dgIn.Item(4, INDEX).Value ''--- NETWT 
        frm.Text3.Text = frm.dgIn.Item(5, INDEX).Value ''--- GWT 
        frm.Text42.Text = frm.dgIn.Item(6, INDEX).Value ''--- LESS2
        ' The format keeps two to four decimals, so a total of 100 with cells 2 and 3 becomes
        ' 94.00.
        frm.Text26.Text = Format(Val(frm.Text26.Text) - (frm.dgIn.Item(4, INDEX).Value * frm.dgIn.Item(5, INDEX).Value), "########0.00##")
        frm.Text7.Text = Val(frm.Text7.Text) - 1 ''---- DECREMENT COUNT
        ' The row is removed only after its values are copied.
        frm.dgIn.Rows.RemoveAt(INDEX)
        frm.Text6.Focus()
    End Sub

    Public Sub listprocessclick2(ByVal frm As Object) ' FRM IS SK_TRANSTRADING
        On Error Resume Next
        Dim MAX As Integer = 0
        Dim INDEX As Integer
        Dim SRNO As Integer
        MAX = 0

        INDEX = frm.DGOUT.CURRENTROW.INDEX
        If INDEX < 0 Then Exit Sub

        ' A blank first cell means the row has no item, so nothing is moved.
        If frm.dgOut.Item(0, INDEX).Value.ToString = "" Then Exit Sub
        ''---- NUMBER STATMENTS
        frm.Text37.Text = SRNO
        frm.Text36.Text = MAX
        ''----- ITEM STATEMENTS----

        frm.Text36.Text = frm.dgOut.Item(0, INDEX).Value
        frm.Text37.Text = frm.dgOut.Item(1, INDEX).Value
        frm.Text23.Text = frm.dgOut.Item(2, INDEX).Value
        frm.Text22.Text = frm.dgOut.Item(3, INDEX).Value
        frm.TEXT4.TEXT = frm.dgOut.Item(4, INDEX).VALUE
        ' Val turns blank cells into zero, so an empty rate or count subtracts nothing.
        frm.Text27.Text = Format((Val(frm.Text27.Text) - (Val(frm.dgOut.Item(2, INDEX).Value) * Val(frm.dgOut.Item(3, INDEX).Value))), "########0.00##")
        '''-------------------------------

        frm.dgOut.Rows.RemoveAt(INDEX)
        frm.Text4.Focus()

    End Sub

End Module
