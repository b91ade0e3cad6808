' Wrappers around LEADTOOLS raster commands for rotating, tinting, cloning, cropping, resizing and
' saving JPEGs with an embedded stamp. Each wrapper runs its command inside Try. The Boolean
' functions report success, so a failure returns False (or the default) instead of raising.
' Rotate, crop and tint change the passed image in place. Resize and clone hand back a new
' RasterImage through a ByRef argument.
Imports Leadtools
Imports Leadtools.Codecs
Imports Leadtools.ImageProcessing
Imports System.Drawing
Imports Leadtools.ImageProcessing.Color


Module modLeadtools

    Public Function LeadRotate(ByRef image As Leadtools.RasterImage, ByVal Angle As Integer) As Boolean

        Dim command As Leadtools.ImageProcessing.IRasterCommand
        Try
            LeadRotate = True
            If Angle = 0 Then Return True
            command = Nothing
            ' The LEADTOOLS rotate angle is in hundredths of a degree, so Angle counts quarter
            ' turns: 1 gives 90° and 2 gives 180°. The Resize flag enlarges the canvas to fit, and
            ' uncovered corners are filled black.
            command = New Leadtools.ImageProcessing.RotateCommand(Angle * 9000, Leadtools.ImageProcessing.RotateCommandFlags.Resize, New Leadtools.RasterColor(0, 0, 0))
            command.Run(image)
        Catch ex As Exception
            LeadRotate = False
        End Try


    End Function

    Public Sub ColorIntensityBalanceTest(ByVal image As Leadtools.RasterImage, ByVal corrSepia As Boolean, ByVal BlackWhite As Boolean)
        Try
            Dim cmdColorIntensityBalance As New ColorIntensityBalanceCommand()
            Dim color As New ColorIntensityBalanceCommandData()
            Dim color1 As New ColorIntensityBalanceCommandData()
            Dim color2 As New ColorIntensityBalanceCommandData()
            Dim cmdbw As New ChangeIntensityCommand()
            Dim cmdco As New ChangeContrastCommand()
            Dim cmdg As GrayscaleCommand
            If (BlackWhite = True) Then
                ' Converting to 8-bit grayscale and then back to 24-bit BGR keeps the image grey
                ' but restores three colour channels, which the sepia balance below needs to tint
                ' it.
                cmdg = New GrayscaleCommand()
                cmdg.BitsPerPixel = 8
                cmdg.Run(image)

                Dim cmdColorResolution As New ColorResolutionCommand()
                cmdColorResolution.BitsPerPixel = 24
                cmdColorResolution.DitheringMethod = RasterDitheringMethod.None
                cmdColorResolution.PaletteFlags = ColorResolutionCommandPaletteFlags.None
                cmdColorResolution.Mode = ColorResolutionCommandMode.InPlace
                cmdColorResolution.Order = RasterByteOrder.Bgr
                cmdColorResolution.Run(image)

            End If
            If (corrSepia = True) Then
                ' All three tonal ranges get the same shift: red 41, green 25, blue 0.
                color.Red = 41
                color.Blue = 0
                color.Green = 25

                color1.Red = 41
                color1.Blue = 0
                color1.Green = 25

                color2.Red = 41
                color2.Blue = 0
                color2.Green = 25
                cmdbw.Brightness = -120

                cmdco.Contrast = -200

                If cmdbw.Brightness <> 0 Then
                    ' Each step has its own Try, so a failing brightness or contrast step does not
                    ' stop the colour balance that follows.
                    Try
                        cmdbw.Run(image)
                    Catch exccb As Exception
                    End Try
                End If

                If cmdco.Contrast <> 0 Then
                    Try
                        cmdco.Run(image)
                    Catch exccc As Exception
                    End Try
                End If
                Try
                    cmdColorIntensityBalance.Shadows = color
                    cmdColorIntensityBalance.MidTone = color1
                    cmdColorIntensityBalance.HighLight = color2
                    cmdColorIntensityBalance.Luminance = False

                    cmdColorIntensityBalance.Run(image)
                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' dest receives an independent copy of src. If cloning throws, dest keeps its previous
    ''' reference.
    ''' </summary>
    Public Sub LeadClone(ByRef dest As RasterImage, ByVal src As RasterImage)

        Try
            Dim command As New Leadtools.ImageProcessing.CloneCommand()
            command.Run(src)

            dest = command.DestinationImage

        Catch ex As System.Exception
        End Try

    End Sub


    Public Function LeadSaveStamp(ByVal leadImage As Leadtools.RasterImage, ByVal sfilename As String, ByVal Qualitätsfaktor As Integer) As Boolean
        Dim codecs As Leadtools.Codecs.RasterCodecs = New RasterCodecs()
        Try
            ' Embeds a 140x140, 24-bit thumbnail stamp in the JPEG. The function returns False
            ' only when both this save and the fallback without the stamp fail.
            codecs.Options.Jpeg.Save.SaveWithStamp = True

            codecs.Options.Jpeg.Save.StampHeight = 140
            codecs.Options.Jpeg.Save.StampWidth = 140
            codecs.Options.Jpeg.Save.StampBitsPerPixel = 24
            codecs.Options.Jpeg.Save.QualityFactor = Qualitätsfaktor

            codecs.Save(leadImage, sfilename, Leadtools.RasterImageFormat.Jpeg, 24)
            LeadSaveStamp = True
        Catch ex As Exception


            ' Without the stamp as the fallback; True once the file is written.
            Try
                codecs.Options.Jpeg.Save.SaveWithStamp = False
                codecs.Save(leadImage, sfilename, Leadtools.RasterImageFormat.Jpeg, 24)
                LeadSaveStamp = True
            Catch ex2 As Exception

            End Try
        Finally
            ' The codecs object is disposed on every path, including after the fallback.
            codecs.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Crops in place to rc. The result stays False when the rectangle or the command throws.
    ''' </summary>
    Public Function LeadCrop(ByRef leadImage As Leadtools.RasterImage, ByVal rc As Rectangle) As Boolean
        Try

            Dim command As New Leadtools.ImageProcessing.CropCommand

            command.Rectangle = rc
            command.Run(leadImage)
            LeadCrop = True

        Catch ex As Exception
        End Try
    End Function

    Public Function LeadResize(ByRef image As RasterImage, ByVal width As Integer, ByVal height As Integer) As Boolean

        Dim command As ResizeCommand

        Try

            ' The target image copies bits per pixel, byte order, view perspective and palette
            ' from the source, so only the size changes. Width and height are used as given,
            ' without keeping the aspect ratio.
            command = New ResizeCommand(New RasterImage(RasterMemoryFlags.Conventional, width, height, image.BitsPerPixel, image.Order, image.ViewPerspective, image.GetPalette(), IntPtr.Zero, 0), RasterSizeFlags.Resample)

            command.Run(image)
            ' The caller's reference is replaced only after Run succeeds, so on failure the
            ' original image is left unchanged.
            image = command.DestinationImage

            Return True

        Catch ex As Exception
        End Try

    End Function


End Module
