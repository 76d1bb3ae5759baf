''' <summary>
''' Three-way switch for the PMS Memory mode, hosted on the main menu strip. Setting Mode only
''' shows the mode; a click by the user raises ModeChanged with the mode picked.
''' </summary>
Friend Class PmsMemoryModeControl
    Inherits UserControl

    Public Event ModeChanged(ByVal mode As PmsMemoryMode)

    Private ReadOnly btnRed As New Button()
    Private ReadOnly btnYellow As New Button()
    Private ReadOnly btnGreen As New Button()
    Private currentMode As PmsMemoryMode = PmsMemoryMode.YellowAssist

    Public Sub New()
        Me.Size = New Size(96, 22)
        Me.Margin = New Padding(0)
        SetupButton(btnRed, "R", "Observe only", Color.IndianRed, 0, PmsMemoryMode.RedObserve)
        SetupButton(btnYellow, "Y", "Assist", Color.Gold, 32, PmsMemoryMode.YellowAssist)
        SetupButton(btnGreen, "G", "Replay automatically", Color.MediumSeaGreen, 64, PmsMemoryMode.GreenAuto)
        ShowMode()
    End Sub

    Private Sub SetupButton(ByVal b As Button, ByVal caption As String, ByVal hint As String, ByVal colour As Color, ByVal left As Integer, ByVal mode As PmsMemoryMode)
        b.Text = caption
        b.Tag = mode
        b.FlatStyle = FlatStyle.Flat
        b.BackColor = colour
        b.SetBounds(left, 0, 32, 22)
        b.AccessibleName = hint
        AddHandler b.Click, AddressOf ModeButton_Click
        Me.Controls.Add(b)
    End Sub

    Public Property Mode As PmsMemoryMode
        Get
            Return currentMode
        End Get
        Set(ByVal value As PmsMemoryMode)
            currentMode = value
            ShowMode()
        End Set
    End Property

    Private Sub ShowMode()
        For Each b As Button In New Button() {btnRed, btnYellow, btnGreen}
            Dim selected As Boolean = CType(b.Tag, PmsMemoryMode) = currentMode
            b.FlatAppearance.BorderSize = If(selected, 2, 0)
            b.Font = New Font(Me.Font, If(selected, FontStyle.Bold, FontStyle.Regular))
        Next
    End Sub

    Private Sub ModeButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim picked As PmsMemoryMode = CType(CType(sender, Button).Tag, PmsMemoryMode)
        If picked = currentMode Then Exit Sub
        currentMode = picked
        ShowMode()
        RaiseEvent ModeChanged(picked)
    End Sub
End Class
