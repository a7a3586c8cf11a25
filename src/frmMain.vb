''' <summary>
''' Runs a bubble screensaver preview. Clicking preview records the cursor position, hides this form
''' and starts Timer1. Each tick then shows a new PerPixelAlphaForm with a random bubble bitmap,
''' until the count reaches the number typed in txtBubbles. Any cursor movement stops the timer and
''' closes the form.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Only ever incremented, so the cap is counted across all ticks.
    ''' </summary>
    Dim TotalBub As Integer = 0
    Dim MposL As Integer
    Dim MposT As Integer
    Dim bubbleForm As PerPixelAlphaForm

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Movement on either axis away from the snapshot ends the preview.
        If MposL <> Cursor.Position.X Or MposT <> Cursor.Position.Y Then
            Timer1.Enabled = False
            Me.Close()
        Else
            bubbleForm = New PerPixelAlphaForm
            Dim r As New Random
            ' NextDouble is in [0, 1). Each branch below takes a 0.1 band, so Yellow gets 20%: for
            ' example, 0.85 picks Yellow.
            Dim draw As Double = r.NextDouble

            If draw < 0.1 Then
                bubbleForm.SetBitmap(My.Resources.Blue)
            ElseIf draw < 0.2 Then
                bubbleForm.SetBitmap(My.Resources.Green)
            ElseIf draw < 0.3 Then
                bubbleForm.SetBitmap(My.Resources.Orange)
            ElseIf draw < 0.4 Then
                bubbleForm.SetBitmap(My.Resources.Other1)
            ElseIf draw < 0.5 Then
                bubbleForm.SetBitmap(My.Resources.Other2)
            ElseIf draw < 0.6 Then
                bubbleForm.SetBitmap(My.Resources.Pink)
            ElseIf draw < 0.7 Then
                bubbleForm.SetBitmap(My.Resources.Red)
            ElseIf draw < 0.8 Then
                bubbleForm.SetBitmap(My.Resources.Violate)
            Else
                bubbleForm.SetBitmap(My.Resources.Yellow)
            End If
            ' Val returns 0 for non-numeric text, so then no bubble is shown, though a bitmap was
            ' still chosen.
            If TotalBub < Val(txtBubbles.Text) Then
                ' The angle falls in [0, 1.57).
                bubbleForm.Ang = 1.57 * r.NextDouble
                bubbleForm.Show()
                TotalBub = TotalBub + 1
            End If
            bubbleForm = Nothing
        End If
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Timer1.Enabled = True
        ' Snapshot taken before hiding and timing start, for the tick's movement check.
        MposL = Cursor.Position.X
        MposT = Cursor.Position.Y
        Me.Hide()

    End Sub

End Class
