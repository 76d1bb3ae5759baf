Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form

    ''' <summary>The report window Form11NewOP last opened; the reports fill it when NewWinFlag is set.</summary>
    Private ObjwinForm As Form11New

    ''' <summary>Opens a new report window beside this one (same MDI parent) and leaves it in ObjwinForm.</summary>
    Private Sub Form11NewOP()
        ObjwinForm = New Form11New
        ObjwinForm.MdiParent = Me.MdiParent
        ObjwinForm.Show()
    End Sub

    ''' <summary>
    ''' After a library report: the pick-list code that the account / company / group pick lists leave
    ''' in pms.Menu_Renamed is cleared, as the report has closed the pick lists.
    ''' </summary>
    Private Sub SK_ResetParms()
        pms.Menu_Renamed = 0
    End Sub

End Class
