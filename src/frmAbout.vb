' Shows the about box, filling its labels from the running assembly's file version resource and
' animating a rippling wire grid in PictureBox1. Load creates an off-screen bitmap the size of the
' picture box and starts a 50 ms timer. Each tick advances the wave phase, redraws the whole grid
' into that bitmap and hands a copy to the picture box. Closing the form disposes the timer, which
' ends the animation.
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Public Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ver As FileVersionInfo
        ver = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        lblAppName.Text = ver.ProductName
        lblTrademark.Text = ver.LegalTrademarks
        lblComment.Text = ver.Comments
        lblCopyright.Text = ver.CompanyName & "     Copyright © 2025–2026 Dana Whitfield."
        lblVersion.Text = "Version " & ver.ProductVersion
        ' Init buffer
        buffer = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        ' Start Timer
        Timer1.Interval = 50
        ' The buffer must exist before the first tick, since each tick draws into it; its size is
        ' fixed here, so later picture box resizes are not followed.
        Timer1.Start()

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The timer is not in components, so closing the form would leave it ticking.
        Timer1.Dispose()
    End Sub

    Private Sub lnkWebsite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkWebsite.LinkClicked
        Process.Start("https://yourwebsite.com")
    End Sub

    Private Sub lnkEmail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkEmail.LinkClicked
        Process.Start("mailto:support@yourcompany.com")
    End Sub

    Private animTime As Double = 0.0
    Private WithEvents Timer1 As New Timer()
    Private buffer As Bitmap

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Phys
        animTime += 0.043
        ' The factor is 66/7 ≈ 9.43, so each tick moves the phase by about 0.405 radians.
        Dim phase = animTime * (3 * 22 / 7)

        ' Graph
        Using g As Graphics = Graphics.FromImage(buffer)
            ' The transforms below put the origin at the centre, span 40 units on each axis and
            ' flip y so up is positive; a 200-pixel-wide box gives 5 pixels per unit.
            g.SmoothingMode = SmoothingMode.HighQuality

            ' Grid
            g.Clear(Color.Black)

            ' Translate
            g.TranslateTransform(buffer.Width / 2, buffer.Height / 2)

            ' Scale
            g.ScaleTransform(buffer.Width / 40, -buffer.Height / 40)


            ' Draw (+-)
            Const scl = 0.707
            Dim j As Double
            ' Runs 19 rows of 24 segments each; each segment ends 0.9 past j.
            For i = -10.833333333333334 To 10.833333333333334 Step 1.2
                For j = -10.833333333333334 To 9.916666666666668 Step 0.9
                    ' Original             
                    Dim x1 = (-(i * scl) + (j * scl))
                    ' Turns the grid diagonally (0.707 ≈ cos 45°) and lifts y by a ripple of
                    ' height 1.5 set by the distance from the centre, so crests travel outward as
                    ' phase grows; at i = j = 0, y1 = 1.5·sin(−phase).
                    Dim y1 = (-(i * scl) - (j * scl)) + 1.5 * Math.Sin(Math.Sqrt(i * i + j * j) - phase)
                    Dim x2 = (-(i * scl) + ((j + 0.9) * scl))
                    Dim y2 = (-(i * scl) - ((j + 0.9) * scl)) + 1.5 * Math.Sin(Math.Sqrt(i * i + (j + 0.9) ^ 2) - phase)
                    ' Draw Line
                    g.DrawLine(Pens.Blue, CSng(x1), CSng(y1), CSng(x2), CSng(y2)) ' Grid lines
                Next
            Next
            ' Draw (|) 
            Dim i2 As Double
            ' Same pass with the roles swapped, drawing the crossing lines in white to form the
            ' mesh.
            For j = -10.833333333333334 To 10.833333333333334 Step 1.2
                For i2 = -10.833333333333334 To 9.916666666666668 Step 0.9
                    ' Original
                    Dim x1 = (-(i2 * scl) + (j * scl))
                    Dim y1 = (-(i2 * scl) - (j * scl)) + 1.5 * Math.Sin(Math.Sqrt(i2 * i2 + j * j) - phase)
                    Dim x2 = (-((i2 + 0.9) * scl) + (j * scl))
                    Dim y2 = (-((i2 + 0.9) * scl) - (j * scl)) + 1.5 * Math.Sin(Math.Sqrt((i2 + 0.9) ^ 2 + j * j) - phase)

                    g.DrawLine(Pens.White, CSng(x1), CSng(y1), CSng(x2), CSng(y2)) ' Grid lines
                Next
            Next
        End Using

        ' Display, then free the frame it replaces
        Dim shown = PictureBox1.Image
        ' A clone is shown so the buffer can be redrawn next tick; the old frame is freed only
        ' after it is replaced.
        PictureBox1.Image = CType(buffer.Clone(), Bitmap)
        shown?.Dispose()
    End Sub

    Private Sub lblDescription_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub lblComment_Click(sender As Object, e As EventArgs) Handles lblComment.Click

    End Sub
End Class
