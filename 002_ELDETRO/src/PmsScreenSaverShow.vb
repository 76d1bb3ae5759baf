Option Strict Off
Option Explicit On
''' <summary>
''' The screen saver itself, started by modScreenSaver.CheckIdle once the program has been idle for
''' the set minutes: a full-screen window that shows the festival pictures LoadScreenSaverjk
''' selects, one every few seconds, and closes at the first key, click or mouse movement.
''' </summary>
Module PmsScreenSaverShow
    ''' <summary>
    ''' Starts the screen saver. "/s" (the only argument the program passes) shows it; any other
    ''' first argument does nothing, as with a Windows screen saver.
    ''' </summary>
    Public Sub StartScreenSaver(ByVal args As String())
        If args Is Nothing OrElse args.Length = 0 OrElse args(0).ToLower <> "/s" Then Exit Sub
        Dim pictures As String() = LoadScreenSaverjk()
        Dim w As New ScreenSaverWindow(If(pictures, New String() {}))
        w.Show()
    End Sub

    Friend Class ScreenSaverWindow
        Inherits Form

        Private ReadOnly Pictures As String()
        Private ReadOnly Box As New PictureBox
        Private ReadOnly Clock As New Timer
        Private ShownIndex As Integer = -1
        Private StartMouse As Point

        Public Sub New(ByVal pictures As String())
            Me.Pictures = pictures
            Me.FormBorderStyle = FormBorderStyle.None
            Me.WindowState = FormWindowState.Maximized
            Me.BackColor = Color.Black
            Me.TopMost = True
            Me.KeyPreview = True
            Box.Dock = DockStyle.Fill
            Box.SizeMode = PictureBoxSizeMode.Zoom
            Me.Controls.Add(Box)
            AddHandler Box.MouseMove, AddressOf Moved
            AddHandler Box.MouseDown, AddressOf Finish
            Clock.Interval = 5000
            AddHandler Clock.Tick, AddressOf NextPicture
            StartMouse = Control.MousePosition
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            NextPicture(Me, EventArgs.Empty)
            Clock.Start()
        End Sub

        Private Sub NextPicture(ByVal sender As Object, ByVal e As EventArgs)
            If Pictures.Length = 0 Then Exit Sub
            ShownIndex = (ShownIndex + 1) Mod Pictures.Length
            Try
                Dim old As Image = Box.Image
                Box.Image = Image.FromFile(Pictures(ShownIndex))
                If old IsNot Nothing Then old.Dispose()
            Catch
            End Try
        End Sub

        Private Sub Moved(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim p As Point = Control.MousePosition
            If Math.Abs(p.X - StartMouse.X) > 5 Or Math.Abs(p.Y - StartMouse.Y) > 5 Then Finish(sender, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Finish(Me, EventArgs.Empty)
        End Sub

        Private Sub Finish(ByVal sender As Object, ByVal e As EventArgs)
            Clock.Stop()
            isIdle = False
            Me.Close()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                Clock.Dispose()
                If Box.Image IsNot Nothing Then Box.Image.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Module
