''' <summary>
''' Hosts an MSChart whose activation events drive editing. Activating the title, footnote, axis
''' title or a series passes a marker to TxtFontSet, which receives "T", "F", "A" or the series
''' number, then shows kForm4 and focuses its Text1. Activating a data point edits that value in
''' place. kForm4 is shared by all these handlers and is closed when this form closes.
''' </summary>
Friend Class kfrmchart
    Inherits System.Windows.Forms.Form

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next

        Me.Close()

    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next

        KForm3.Show()
        Dim X, SetParent As Object
        X = SetParent(KForm3.Handle.ToInt32, Me.Handle.ToInt32)
        ' Puts KForm3 at the top-left corner, coordinate (0, 0).
        KForm3.Left = 0
        KForm3.Top = 0

    End Sub

    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next


        Dim Str As Object

        If UBound(Str) = 0 Then
            Exit Sub
        End If

    End Sub

    Private Sub kfrmchart_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

        ' Closes the shared kForm4 editor, so it does not stay open after the chart that opened it
        ' is gone.
        Call kForm4.Close()

    End Sub

    Private Sub MSChart1_AxisTitleActivated(ByVal eventSender As System.Object, ByVal eventArgs As AxMSChart20Lib._DMSChartEvents_AxisTitleActivatedEvent) Handles MSChart1.AxisTitleActivated
        ' This handler has no On Error Resume Next, so an error from TxtFontSet or kForm4 is
        ' raised to the caller rather than skipped.
        Dim Temp As Object

        Temp = "A"
        Call TxtFontSet(MSChart1, Temp)
        Call kForm4.Show()
        kForm4.Text1.Focus()

    End Sub

    Private Sub MSChart1_FootnoteActivated(ByVal eventSender As System.Object, ByVal eventArgs As AxMSChart20Lib._DMSChartEvents_FootnoteActivatedEvent) Handles MSChart1.FootnoteActivated
        On Error Resume Next

        Dim Temp As Object
        Temp = "F"
        Call TxtFontSet(MSChart1, Temp)
        Call kForm4.Show()
        kForm4.Text1.Focus()

    End Sub

    Private Sub MSChart1_PointActivated(ByVal eventSender As System.Object, ByVal eventArgs As AxMSChart20Lib._DMSChartEvents_PointActivatedEvent) Handles MSChart1.PointActivated
        On Error Resume Next

        Dim Temp As Object

        With MSChart1
            ' Selects the clicked cell first, because .Data reads and writes the current
            ' Column/Row. Point 3 of series 2 gives Column 2, Row 3.
            .Column = eventArgs.series
            .Row = eventArgs.dataPoint

            Temp = InputBox("Change the data point:", , .Data)
            ' An empty entry, or Cancel, which also returns "", leaves the value unchanged.
            If Temp = "" Then Exit Sub
            .Data = Temp
        End With

    End Sub

    Private Sub MSChart1_SeriesActivated(ByVal eventSender As System.Object, ByVal eventArgs As AxMSChart20Lib._DMSChartEvents_SeriesActivatedEvent) Handles MSChart1.SeriesActivated
        On Error Resume Next

        Dim TX As Object
        ' Passes the series number rather than a letter, so TxtFontSet can tell a series from the
        ' "A", "F" and "T" markers.
        TX = eventArgs.series
        Call TxtFontSet(MSChart1, TX)
        Call kForm4.Show()
        kForm4.Text1.Focus()

    End Sub

    Private Sub MSChart1_TitleActivated(ByVal eventSender As System.Object, ByVal eventArgs As AxMSChart20Lib._DMSChartEvents_TitleActivatedEvent) Handles MSChart1.TitleActivated
        On Error Resume Next

        Dim Temp As Object
        Temp = "T"
        Call TxtFontSet(MSChart1, Temp)
        Call kForm4.Show()
        kForm4.Text1.Focus()

    End Sub

End Class
