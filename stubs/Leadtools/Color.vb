' Stand-in for the Leadtools imaging SDK written over System.Drawing (GDI+): namespace
' Leadtools.ImageProcessing.Color, only the commands and members the project's code calls.

Namespace Global.Leadtools.ImageProcessing.Color

    ''' <summary>Brightness -1000 to 1000: adds Brightness/1000 of full scale to each channel.</summary>
    Public Class ChangeIntensityCommand
        Inherits RasterCommand

        Public Property Brightness As Integer

        Public Overrides Sub Run(image As RasterImage)
            image.MapChannels(Function(v) v + Brightness * 255 / 1000)
        End Sub
    End Class

    ''' <summary>
    ''' Contrast -1000 to 1000: spreads (positive) or pulls together (negative) the channel
    ''' values around the middle grey; -1000 leaves flat grey.
    ''' </summary>
    Public Class ChangeContrastCommand
        Inherits RasterCommand

        Public Property Contrast As Integer

        Public Overrides Sub Run(image As RasterImage)
            Dim factor As Double = If(Contrast < 0, 1 + Contrast / 1000, 1000 / Math.Max(1, 1000 - Contrast))
            image.MapChannels(Function(v) 128 + (v - 128) * factor)
        End Sub
    End Class

    ' The code only creates it; it is never set up or run.
    Public Class ChangeSaturationCommand
    End Class

    Public Class ColorIntensityBalanceCommandData
        Public Property Red As Integer
        Public Property Green As Integer
        Public Property Blue As Integer
    End Class

    ''' <summary>
    ''' Red, Green and Blue are percent changes of that channel (-100 to 100), given for the
    ''' shadows, midtones and highlights; a pixel gets them weighted by its brightness. Luminance
    ''' keeps each pixel's brightness as it was.
    ''' </summary>
    Public Class ColorIntensityBalanceCommand
        Inherits RasterCommand

        Public Property [Shadows] As New ColorIntensityBalanceCommandData
        Public Property MidTone As New ColorIntensityBalanceCommandData
        Public Property HighLight As New ColorIntensityBalanceCommandData
        Public Property Luminance As Boolean

        Public Overrides Sub Run(image As RasterImage)
            ' Factors for each channel by brightness 0 to 255.
            Dim fb(255), fg(255), fr(255) As Double
            For v As Integer = 0 To 255
                Dim l As Double = v / 255
                Dim ws As Double = (1 - l) * (1 - l)
                Dim wm As Double = 2 * l * (1 - l)
                Dim wh As Double = l * l
                fb(v) = 1 + (ws * [Shadows].Blue + wm * MidTone.Blue + wh * HighLight.Blue) / 100
                fg(v) = 1 + (ws * [Shadows].Green + wm * MidTone.Green + wh * HighLight.Green) / 100
                fr(v) = 1 + (ws * [Shadows].Red + wm * MidTone.Red + wh * HighLight.Red) / 100
            Next
            image.ChangePixels(Sub(p, i)
                                   Dim before As Integer = RasterImage.Brightness(p, i)
                                   Dim b As Double = p(i) * fb(before)
                                   Dim g As Double = p(i + 1) * fg(before)
                                   Dim r As Double = p(i + 2) * fr(before)
                                   Dim after As Double = 0.114 * b + 0.587 * g + 0.299 * r
                                   Dim k As Double = If(Luminance AndAlso after > 0, before / after, 1)
                                   p(i) = RasterImage.Clamp(b * k)
                                   p(i + 1) = RasterImage.Clamp(g * k)
                                   p(i + 2) = RasterImage.Clamp(r * k)
                               End Sub)
        End Sub
    End Class

End Namespace
