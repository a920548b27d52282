' Draws a rectangular outline into a bitmap and shows it as the panel's background. The
' constructor draws once at the starting size, and each resize replaces the bitmap and draws
' again. LineColor and LineWidth are read only while drawing, so a change to either shows after
' the next resize.
Imports IdeaAI2026
Public Class LinePControl
    Inherits Panel
    Public Property LineColor As Color = Color.Black
    Public Property LineWidth As Single = 1
    Public Sub New()
        BorderStyle = BorderStyle.None
        BackColor = Color.Transparent
        BackgroundImage = New Bitmap(Width, Height)
        Dim G As Graphics = Graphics.FromImage(BackgroundImage)
        Dim P As Pen = New Pen(LineColor, LineWidth)
        ' The outline is inset by LineWidth on every side. For example, at 100×50 with width 1 it
        ' starts at (1,1) and spans 98×48.
        G.DrawRectangle(P, LineWidth, LineWidth, Width - LineWidth * 2, Height - LineWidth * 2)
        P.Dispose()
        G.Dispose()
    End Sub
    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' A Bitmap cannot have a zero or negative size, so a collapsed control keeps its old
        ' image.
        If Width <= 0 OrElse Height <= 0 Then Return

        Dim OldImage As Image = BackgroundImage
        BackgroundImage = New Bitmap(Width, Height)
        ' The old image is disposed only after the new one is assigned, so the control never holds
        ' a disposed background.
        If OldImage IsNot Nothing Then OldImage.Dispose()
        Dim G As Graphics = Graphics.FromImage(BackgroundImage)
        Dim P As Pen = New Pen(LineColor, LineWidth)
        G.DrawRectangle(P, LineWidth, LineWidth, Width - LineWidth * 2, Height - LineWidth * 2)
        P.Dispose()
        G.Dispose()

    End Sub
End Class
