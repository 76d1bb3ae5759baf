' Stands in for MSAdodcLib.Adodc, the ADO data control. The program only places one on a form and
' passes it along; it binds nothing, so the stand-in is a control with no further members.
Namespace MSAdodcLib

    Public Class Adodc
        Inherits System.Windows.Forms.Control

        Public Sub New()
            ' The program binds its grids in code, so the data control is not shown.
            Visible = False
        End Sub
    End Class

End Namespace
