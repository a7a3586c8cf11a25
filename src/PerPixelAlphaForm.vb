' A bubble window: it shows a bitmap through the bitmap's alpha channel, shaping the window to
' the bitmap's visible pixels, and drifts by itself along the direction Ang, turning back at the
' edges of the screen.
Public Class PerPixelAlphaForm
    Inherits Form

    ' Direction of the drift in radians.
    Public Ang As Double
    Dim PosX As Double
    Dim PosY As Double
    Const StepSize As Double = 3
    Private WithEvents Mover As New Timer With {.Interval = 30}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        ShowInTaskbar = False
        TopMost = True
        StartPosition = FormStartPosition.Manual
        Location = Screen.PrimaryScreen.Bounds.Location
    End Sub

    Public Sub SetBitmap(ByVal bitmap As Bitmap)
        ClientSize = bitmap.Size
        BackgroundImage = bitmap
        ' The window keeps the runs of pixels, row by row, that are not fully transparent.
        Dim shape As New Region(Rectangle.Empty)
        For y As Integer = 0 To bitmap.Height - 1
            Dim x As Integer = 0
            Do While x < bitmap.Width
                Dim start As Integer = x
                Do While x < bitmap.Width AndAlso bitmap.GetPixel(x, y).A > 0
                    x += 1
                Loop
                If x > start Then shape.Union(New Rectangle(start, y, x - start, 1))
                x += 1
            Loop
        Next
        Region = shape
    End Sub

    Private Sub PerPixelAlphaForm_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        PosX = Left
        PosY = Top
        Mover.Enabled = Visible
    End Sub

    Private Sub Mover_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mover.Tick
        Dim area As Rectangle = Screen.PrimaryScreen.Bounds
        PosX += StepSize * Math.Cos(Ang)
        PosY += StepSize * Math.Sin(Ang)
        ' At an edge the bubble turns back into the screen.
        If PosX < area.Left Or PosX + Width > area.Right Then Ang = Math.PI - Ang
        If PosY < area.Top Or PosY + Height > area.Bottom Then Ang = -Ang
        PosX = Math.Max(area.Left, Math.Min(PosX, area.Right - Width))
        PosY = Math.Max(area.Top, Math.Min(PosY, area.Bottom - Height))
        Location = New Point(PosX, PosY)
    End Sub

End Class
