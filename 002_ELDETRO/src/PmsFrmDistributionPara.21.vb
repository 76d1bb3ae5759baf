' Handlers for four margin text boxes (top, bottom, left, right) and three buttons on the barcode
' report settings part of the form. Each text box routes its KeyPress and KeyDown events through
' shared helpers from DateFormatDll and the imported global functions. Each control signals focus
' by changing its back colour. Every handler starts with On Error Resume Next, so a failing helper
' call never raises out of a UI event. Instead, the remaining statements still run.
Imports CrystalDecisions.CrystalReports.Engine
Imports PmsMGTReportNet4v2.MgtACCOUNTINGREPORT
Imports System.Data.OleDb
Imports ELDETRO.Sk_Mod_Req_Globalfunction
Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' KeyF is called first. KeyValidate then reads e.KeyChar as it stands after KeyF. Its integer
    ''' result, turned back into a character with ChrW, replaces the typed key. A returned code
    ''' equal to the input leaves the keystroke unchanged.
    ''' </summary>
    Private Sub TxtWinRptBarCodeTop_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWinRptBarCodeTop.KeyPress
        ' If KeyF throws, execution continues to the KeyValidate line. If KeyValidate throws, the
        ' assignment is skipped and the original character goes through.
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Key-down events, which carry key codes rather than characters, go to the separate Keyb
    ''' helper. KeyPress only sees translated characters.
    ''' </summary>
    Private Sub TxtWinRptBarCodeTop_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWinRptBarCodeTop.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' Lime marks the text box that currently has focus. LostFocus resets it to white, so only one
    ''' margin box appears highlighted as focus moves.
    ''' </summary>
    Private Sub TxtWinRptBarCodeTop_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWinRptBarCodeTop.GotFocus
        On Error Resume Next
        TxtWinRptBarCodeTop.BackColor = Color.Lime
    End Sub


    Private Sub TxtWinRptBarCodeTop_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWinRptBarCodeTop.LostFocus
        On Error Resume Next
        TxtWinRptBarCodeTop.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' This handler follows the same KeyF then KeyValidate order as the top box, so all margin
    ''' boxes filter input identically. A change to one handler should be copied to the other three.
    ''' </summary>
    Private Sub TxtWinRptBarCodeBottom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWinRptBarCodeBottom.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtWinRptBarCodeBottom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWinRptBarCodeBottom.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub TxtWinRptBarCodeBottom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWinRptBarCodeBottom.GotFocus
        On Error Resume Next
        TxtWinRptBarCodeBottom.BackColor = Color.Lime
    End Sub

    Private Sub TxtWinRptBarCodeBottom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWinRptBarCodeBottom.LostFocus
        On Error Resume Next
        TxtWinRptBarCodeBottom.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' The left margin box shares the same key filtering and focus colours as the top and bottom
    ''' boxes.
    ''' </summary>
    Private Sub TxtWinRptBarCodeLeft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWinRptBarCodeLeft.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtWinRptBarCodeLeft_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWinRptBarCodeLeft.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub TxtWinRptBarCodeLeft_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWinRptBarCodeLeft.GotFocus
        On Error Resume Next
        TxtWinRptBarCodeLeft.BackColor = Color.Lime
    End Sub


    Private Sub TxtWinRptBarCodeLeft_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWinRptBarCodeLeft.LostFocus
        On Error Resume Next
        TxtWinRptBarCodeLeft.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' The right margin box completes the set of four boxes wired to identical handlers.
    ''' </summary>
    Private Sub TxtWinRptBarCodeRight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtWinRptBarCodeRight.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtWinRptBarCodeRight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWinRptBarCodeRight.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub TxtWinRptBarCodeRight_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWinRptBarCodeRight.GotFocus
        On Error Resume Next
        TxtWinRptBarCodeRight.BackColor = Color.Lime
    End Sub


    Private Sub TxtWinRptBarCodeRight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWinRptBarCodeRight.LostFocus
        On Error Resume Next
        TxtWinRptBarCodeRight.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Buttons use a different scheme from the text boxes: red while focused and lime otherwise.
    ''' Lime therefore means "not focused" for buttons but "focused" for text boxes.
    ''' </summary>
    Private Sub BtnWinRptBarCodeAccept_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnWinRptBarCodeAccept.GotFocus
        On Error Resume Next
        BtnWinRptBarCodeAccept.BackColor = Color.Red
    End Sub


    ''' <summary>
    ''' Restores the resting lime colour. A button never shows lime while it holds focus, because
    ''' GotFocus sets red.
    ''' </summary>
    Private Sub BtnWinRptBarCodeAccept_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnWinRptBarCodeAccept.LostFocus
        On Error Resume Next
        BtnWinRptBarCodeAccept.BackColor = Color.Lime
    End Sub
    ''' <summary>
    ''' The Delete button uses the same red and lime focus pair as Accept.
    ''' </summary>
    Private Sub BtnWinRptBarCodeDelete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnWinRptBarCodeDelete.GotFocus
        On Error Resume Next
        BtnWinRptBarCodeDelete.BackColor = Color.Red
    End Sub


    Private Sub BtnWinRptBarCodeDelete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnWinRptBarCodeDelete.LostFocus
        On Error Resume Next
        BtnWinRptBarCodeDelete.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' The Close button shares the same focus colouring. No click handling appears here, only focus
    ''' colouring.
    ''' </summary>
    Private Sub BtnWinRptBarCodeClose_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnWinRptBarCodeClose.GotFocus
        On Error Resume Next
        BtnWinRptBarCodeClose.BackColor = Color.Red
    End Sub


    Private Sub BtnWinRptBarCodeClose_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnWinRptBarCodeClose.LostFocus
        On Error Resume Next
        BtnWinRptBarCodeClose.BackColor = Color.Lime
    End Sub

End Class
