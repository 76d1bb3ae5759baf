Option Strict Off
Option Explicit On
Partial Module Module777

    ''' <summary>
    ''' Empties the quotation's item grid down to its header row (columns and captions stay), so
    ''' the lines of the documents picked next start from row 1.
    ''' </summary>
    Public Sub Rk_ResizeListGrid3(ByVal frmquot As Object)
        On Error Resume Next
        frmquot.ListGrid3.Rows = 1
        frmquot.ListGrid3.FixedRows = 1
    End Sub
End Module
