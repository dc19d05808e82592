''' <summary>
''' A label that sets the paint Graphics to ClearType grid-fit text and to high-quality smoothing,
''' interpolation, compositing and pixel offset before calling the base OnPaint, so the standard
''' Label drawing uses these settings.
''' </summary>
Public NotInheritable Class HighQualityLabel
    Inherits Label

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        Dim paintGraphics As Graphics = e.Graphics

        paintGraphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        paintGraphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        paintGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        paintGraphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        paintGraphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality

        MyBase.OnPaint(e)

    End Sub

End Class
