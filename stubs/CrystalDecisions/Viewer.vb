' Stands in for the Crystal Reports viewer control (CrystalDecisions.Windows.Forms), a host: it
' shows the plain text of the report set as ReportSource in a read-only text box.
Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly view As New System.Windows.Forms.TextBox With {
            .Multiline = True, .ReadOnly = True, .WordWrap = False,
            .ScrollBars = System.Windows.Forms.ScrollBars.Both, .Font = New Font(FontFamily.GenericMonospace, 9)}
        Private source As Object

        Public Sub New()
            Controls.Add(view)
            view.Dock = System.Windows.Forms.DockStyle.Fill
        End Sub

        Public Property EnableGroupTree As Boolean

        ''' <summary>The report shown: a ReportDocument or any report object whose ToString gives its text.</summary>
        Public Property ReportSource As Object
            Get
                Return source
            End Get
            Set(ByVal value As Object)
                source = value
                RefreshReport()
            End Set
        End Property

        Public Sub RefreshReport()
            view.Text = If(source Is Nothing, "", source.ToString().Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
        End Sub

        Public Sub ViewReport()
            RefreshReport()
        End Sub

        ''' <summary>Zooms to a percentage; 1 (page width) and 2 (whole page) keep the normal size.</summary>
        Public Sub Zoom(ByVal zoomLevel As Integer)
            Dim percent As Integer = If(zoomLevel <= 2, 100, zoomLevel)
            view.Font = New Font(FontFamily.GenericMonospace, 9.0F * percent / 100)
        End Sub
    End Class

End Namespace
