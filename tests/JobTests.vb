' The jobs of the screen saver, run in real windows (under Xvfb in CI), one after another.
Public Class JobTests

    ' Runs the windows' messages and timers on this thread for the given time.
    Private Shared Sub Pump(ByVal milliseconds As Integer)
        ' Application.DoEvents runs the queued messages, including the WinForms timer ticks, so
        ' the bubbles' Mover timers only advance while this loop runs; a plain Sleep would leave
        ' them still.
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do While clock.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    <Fact>
    Public Sub StartShowsTheMainWindowThroughTheApplicationFramework()
        Dim title As String = Nothing, bubbles As String = Nothing, preview As String = Nothing
        ' The probe is started before Main because Main runs the message loop and blocks until the
        ' main window closes; closing it from the tick at 300 ms is what lets Main return.
        Dim probe As New Timer With {.Interval = 300}
        AddHandler probe.Tick, Sub()
                                   probe.Stop()
                                   Dim main As frmMain = Application.OpenForms.OfType(Of frmMain)().Single()
                                   ' The title is only taken from a visible window, so a hidden
                                   ' main window leaves it Nothing and fails the first assert.
                                   If main.Visible Then title = main.Text
                                   bubbles = main.txtBubbles.Text
                                   preview = main.btnPreview.Text
                                   main.Close()
                               End Sub
        probe.Start()
        Screen_Saver.My.MyApplication.Main(New String() {})
        Assert.Equal("Bubble Screen Saver", title)
        Assert.Equal("10", bubbles)
        Assert.Equal("&Preview", preview)
    End Sub

    <Fact>
    Public Sub PreviewShowsAsManyBubblesAsTheBoxSaysAndTheMouseEndsIt()
        Cursor.Position = New Point(300, 300)
        ' A box that holds no number shows no bubbles, and that screen saver too waits for the mouse.
        Dim idle As New frmMain
        idle.Show()
        idle.txtBubbles.Text = "abc"
        idle.btnPreview.PerformClick()
        Dim main As New frmMain
        main.Show()
        main.txtBubbles.Text = "2"
        main.btnPreview.PerformClick()
        Assert.False(main.Visible)
        Pump(2800)
        ' Both previews' bubbles are counted together, so the count of 2 also checks that the
        ' "abc" box added none.
        Dim bubbles As List(Of PerPixelAlphaForm) = Application.OpenForms.OfType(Of PerPixelAlphaForm)().ToList()
        Assert.Equal(2, bubbles.Count)
        Assert.All(bubbles, Sub(bubble) Assert.True(bubble.Visible AndAlso bubble.BackgroundImage IsNot Nothing))

        ' A 20 pixel move of the mouse is what must end both screen savers.
        Cursor.Position = New Point(320, 300)
        Pump(800)
        Assert.True(main.IsDisposed AndAlso idle.IsDisposed)
        Assert.False(main.Timer1.Enabled)
        ' The bubbles are closed here so later tests that search Application.OpenForms do not find
        ' them.
        bubbles.ForEach(Sub(bubble) bubble.Close())
    End Sub

    <Fact>
    Public Sub BubbleIsShapedByAlphaAndDriftsAlongAngWithinTheScreen()
        ' A new Bitmap starts fully transparent, so only the ellipse gets alpha; (1,1) and (38,38)
        ' lie about 26 pixels from the centre (20,20), outside the radius of 20.
        Dim picture As New Bitmap(40, 40)
        Using g As Graphics = Graphics.FromImage(picture)
            g.FillEllipse(Brushes.Red, 0, 0, 40, 40)
        End Using
        Dim bubble As New PerPixelAlphaForm
        bubble.SetBitmap(picture)
        Assert.Equal(picture.Size, bubble.ClientSize)
        Assert.False(bubble.Region.IsVisible(1, 1))
        Assert.False(bubble.Region.IsVisible(38, 38))
        Assert.True(bubble.Region.IsVisible(20, 20))

        bubble.Ang = 0.5
        bubble.Show()
        Dim start As Point = bubble.Location
        Pump(1000)
        Dim dx As Integer = bubble.Left - start.X, dy As Integer = bubble.Top - start.Y
        Assert.True(dx > 10, "moved " & dx)
        ' Screen y grows downward and Sin(Ang) is added to PosY, so Atan2(dy, dx) gives back Ang;
        ' the 0.1 slack covers Location's rounding to whole pixels.
        Assert.InRange(Math.Atan2(dy, dx), 0.4, 0.6)

        ' Sent back towards the top-left corner, it turns at the edges and stays on the screen.
        bubble.Ang = Math.PI * 1.25
        Pump(1500)
        Assert.True(Screen.PrimaryScreen.Bounds.Contains(bubble.Bounds))
        ' At the left edge Ang becomes π − Ang, which flips the cosine, and at the top edge it
        ' becomes −Ang, which flips the sine; after both, from 1.25π, both are positive.
        Assert.True(Math.Cos(bubble.Ang) > 0 AndAlso Math.Sin(bubble.Ang) > 0)
        bubble.Close()
    End Sub

    <Fact>
    Public Sub EveryColourIsARoundBubbleOnATransparentGround()
        For Each picture As Bitmap In {Screen_Saver.My.Resources.Blue, Screen_Saver.My.Resources.Green, Screen_Saver.My.Resources.Orange,
                                       Screen_Saver.My.Resources.Other1, Screen_Saver.My.Resources.Other2, Screen_Saver.My.Resources.Pink,
                                       Screen_Saver.My.Resources.Red, Screen_Saver.My.Resources.Violate, Screen_Saver.My.Resources.Yellow}
            Assert.NotNull(picture)
            ' Transparent corners and an opaque centre mean SetBitmap keeps the middle of each
            ' picture and drops its corners.
            Assert.Equal(0, picture.GetPixel(0, 0).A)
            Assert.Equal(0, picture.GetPixel(picture.Width - 1, picture.Height - 1).A)
            Assert.Equal(255, picture.GetPixel(picture.Width \ 2, picture.Height \ 2).A)
        Next
    End Sub

End Class
