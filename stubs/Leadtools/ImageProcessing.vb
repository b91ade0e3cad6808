' Stand-in for the Leadtools imaging SDK written over System.Drawing (GDI+): namespace
' Leadtools.ImageProcessing, only the commands and members the project's code calls. Each
' command changes the image it runs on (Clone and Resize fill their DestinationImage).
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace Global.Leadtools.ImageProcessing

    Public Interface IRasterCommand
        Sub Run(image As RasterImage)
    End Interface

    Public MustInherit Class RasterCommand
        Implements IRasterCommand

        Public MustOverride Sub Run(image As RasterImage) Implements IRasterCommand.Run
    End Class

    <Flags>
    Public Enum RotateCommandFlags
        Resize = 1
    End Enum

    Public Enum RasterSizeFlags
        Resample = 2
    End Enum

    <Flags>
    Public Enum CombineCommandFlags
        OperationOr = 1
        Destination0 = 2
    End Enum

    Public Enum ColorResolutionCommandPaletteFlags
        None = 0
    End Enum

    Public Enum ColorResolutionCommandMode
        InPlace = 0
    End Enum

    ''' <summary>
    ''' Angle in hundredths of a degree, positive turns clockwise. Resize enlarges the canvas so
    ''' the whole rotated image fits; uncovered parts take FillColor. Quarter turns are exact.
    ''' </summary>
    Public Class RotateCommand
        Inherits RasterCommand

        Private ReadOnly Angle As Integer
        Private ReadOnly Flags As RotateCommandFlags
        Private ReadOnly FillColor As RasterColor

        Public Sub New(angle As Integer, flags As RotateCommandFlags, fillColor As RasterColor)
            Me.Angle = angle
            Me.Flags = flags
            Me.FillColor = fillColor
        End Sub

        Public Overrides Sub Run(image As RasterImage)
            If Angle Mod 9000 = 0 Then
                image.Bitmap.RotateFlip(CType(((Angle \ 9000) Mod 4 + 4) Mod 4, RotateFlipType))
                image.OnChanged()
                Return
            End If
            Dim radians As Double = Angle / 100 * Math.PI / 180
            Dim w As Integer = image.Width
            Dim h As Integer = image.Height
            Dim newW As Integer = w
            Dim newH As Integer = h
            If (Flags And RotateCommandFlags.Resize) <> 0 Then
                newW = CInt(Math.Ceiling(Math.Abs(w * Math.Cos(radians)) + Math.Abs(h * Math.Sin(radians))))
                newH = CInt(Math.Ceiling(Math.Abs(w * Math.Sin(radians)) + Math.Abs(h * Math.Cos(radians))))
            End If
            Dim bmp As New Bitmap(newW, newH, RasterImage.Pixels)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(FillColor.ToGdiPlusColor())
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.TranslateTransform(newW / 2.0F, newH / 2.0F)
                g.RotateTransform(Angle / 100.0F)
                g.DrawImage(image.Bitmap, New RectangleF(-w / 2.0F, -h / 2.0F, w, h))
            End Using
            image.Replace(bmp)
        End Sub
    End Class

    Public Class CloneCommand
        Inherits RasterCommand

        Public Property DestinationImage As RasterImage

        Public Overrides Sub Run(image As RasterImage)
            DestinationImage = image.Copy()
        End Sub
    End Class

    ''' <summary>Keeps the part of the image inside Rectangle (clipped to the image).</summary>
    Public Class CropCommand
        Inherits RasterCommand

        Public Property Rectangle As Rectangle

        Public Overrides Sub Run(image As RasterImage)
            Dim area As Rectangle = System.Drawing.Rectangle.Intersect(Me.Rectangle, New Rectangle(0, 0, image.Width, image.Height))
            If area.Width <= 0 OrElse area.Height <= 0 Then Throw New ArgumentException("The crop rectangle lies outside the image: " & Me.Rectangle.ToString())
            image.Replace(image.Bitmap.Clone(area, RasterImage.Pixels))
        End Sub
    End Class

    ''' <summary>
    ''' Draws the image it runs on into DestinationImage at that image's size; Resample
    ''' interpolates, otherwise pixels are picked.
    ''' </summary>
    Public Class ResizeCommand
        Inherits RasterCommand

        Public Property DestinationImage As RasterImage
        Private ReadOnly Flags As RasterSizeFlags

        Public Sub New(destinationImage As RasterImage, flags As RasterSizeFlags)
            Me.DestinationImage = destinationImage
            Me.Flags = flags
        End Sub

        Public Overrides Sub Run(image As RasterImage)
            Using g As Graphics = Graphics.FromImage(DestinationImage.Bitmap), edges As New ImageAttributes
                edges.SetWrapMode(WrapMode.TileFlipXY)
                g.InterpolationMode = If(Flags = RasterSizeFlags.Resample, InterpolationMode.HighQualityBicubic, InterpolationMode.NearestNeighbor)
                g.PixelOffsetMode = PixelOffsetMode.Half
                g.DrawImage(image.Bitmap, New Rectangle(0, 0, DestinationImage.Width, DestinationImage.Height), 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, edges)
            End Using
            DestinationImage.OnChanged()
        End Sub
    End Class

    Public Class FillCommand
        Inherits RasterCommand

        Public Property Color As RasterColor

        Public Overrides Sub Run(image As RasterImage)
            Using g As Graphics = Graphics.FromImage(image.Bitmap)
                g.Clear(Color.ToGdiPlusColor())
            End Using
            image.OnChanged()
        End Sub
    End Class

    ''' <summary>
    ''' Combines SourceImage, from SourcePoint on, into DestinationRectangle of the image it runs
    ''' on (clipped to both images), channel by channel with OR; Destination0 counts the
    ''' destination as 0, so the source pixels are copied.
    ''' </summary>
    Public Class CombineCommand
        Inherits RasterCommand

        Public Property SourceImage As RasterImage
        Public Property DestinationRectangle As Rectangle
        Public Property SourcePoint As Point
        Public Property Flags As CombineCommandFlags

        Public Overrides Sub Run(image As RasterImage)
            Dim d As Rectangle = DestinationRectangle
            Dim area As New Rectangle(d.X, d.Y, Math.Min(d.Width, SourceImage.Width - SourcePoint.X), Math.Min(d.Height, SourceImage.Height - SourcePoint.Y))
            area.Intersect(New Rectangle(0, 0, image.Width, image.Height))
            If area.Width <= 0 OrElse area.Height <= 0 Then Return
            Dim source As Byte() = SourceImage.ReadArea(New Rectangle(SourcePoint.X + area.X - d.X, SourcePoint.Y + area.Y - d.Y, area.Width, area.Height))
            Dim target As Byte() = image.ReadArea(area)
            Dim destination0 As Boolean = (Flags And CombineCommandFlags.Destination0) <> 0
            For i As Integer = 0 To target.Length - 1
                target(i) = If(destination0, CByte(0), target(i)) Or source(i)
            Next
            image.WriteArea(area, target)
        End Sub
    End Class

    ''' <summary>Grey values (ITU-R 601 weights); BitsPerPixel becomes the image's depth.</summary>
    Public Class GrayscaleCommand
        Inherits RasterCommand

        Public Property BitsPerPixel As Integer

        Public Overrides Sub Run(image As RasterImage)
            image.ChangePixels(Sub(p, i)
                                   Dim grey As Byte = RasterImage.Brightness(p, i)
                                   p(i) = grey
                                   p(i + 1) = grey
                                   p(i + 2) = grey
                               End Sub)
            image.BitsPerPixel = BitsPerPixel
            image.SetPalette(Nothing)
        End Sub
    End Class

    ''' <summary>
    ''' The pixels are held at 32 bits (24 of them colour), so a depth of 24 or more only
    ''' changes the image's description (depth, byte order, no palette); lower depths are not
    ''' supported.
    ''' </summary>
    Public Class ColorResolutionCommand
        Inherits RasterCommand

        Public Property BitsPerPixel As Integer
        Public Property DitheringMethod As RasterDitheringMethod
        Public Property PaletteFlags As ColorResolutionCommandPaletteFlags
        Public Property Mode As ColorResolutionCommandMode
        Public Property Order As RasterByteOrder

        Public Overrides Sub Run(image As RasterImage)
            If BitsPerPixel < 24 Then Throw New NotSupportedException("Colour resolution below 24 bits: " & BitsPerPixel)
            image.BitsPerPixel = BitsPerPixel
            image.Order = Order
            image.SetPalette(Nothing)
        End Sub
    End Class

End Namespace
