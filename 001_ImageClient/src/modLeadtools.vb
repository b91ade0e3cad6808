' Wraps LEADTOOLS raster operations for image orders: building preview thumbnails, padding or
' cropping images to a print format's aspect ratio, tinting, rotating, resizing and saving JPEGs.
' CreateThumbnail reads a file's header. It then loads either the JPEG stamp that LeadSaveStamp
' embeds or a freshly scaled thumbnail, trims a stamp with CropStamp, and writes the bitmap and
' original size into modImageOrder.pwImages. GetDefaultCropArea and VB_ImageFill both use
' calcPrintRecArea. The first stores a crop rectangle in full-image pixels on pwImagesOrder; the
' second draws it in red on the preview thumbnail. Results come back only as a Boolean or through
' a ByRef image.
Imports Leadtools
Imports Leadtools.Codecs
Imports Leadtools.ImageProcessing
Imports Leadtools.ImageProcessing.Color
Imports Leadtools.ImageProcessing.Effects
Module modLeadtools

    Public Const JPGQuality As Integer = 14
    Public Const JPGBestQuality As Integer = 5


    ''' <summary>
    ''' Fills pwImages(Index) with a thumbnail, the original width and height, and ThumbCreated,
    ''' then returns True. That is the only path that returns True; a missing file or any exception
    ''' yields False. The entry at Index must already exist, since its fields are written directly.
    ''' </summary>
    Function CreateThumbnail(ByVal Index As Integer, ByVal _filename As String) As Boolean
        Try
            Dim ThumbNailRaster As RasterImage
            Dim RasterCodec As New RasterCodecs
            Dim imageInfo As CodecsImageInfo
            Dim _angle As Integer
            Dim thumbopt As CodecsThumbnailOptions
            thumbopt.LoadStamp = True
            CreateThumbnail = False
            Try
                If System.IO.File.Exists(_filename) = True Then

                    ' Only the header is read here, and its HasStamp flag decides between loading
                    ' the embedded stamp and decoding and scaling the full image.
                    imageInfo = RasterCodec.GetInformation(_filename, True)

                    If imageInfo.Jpeg.HasStamp = False Then
                        thumbopt.LoadStamp = False
                    End If

                    thumbopt.BitsPerPixel = imageInfo.BitsPerPixel
                    ' With a stamp, width and height 0 and no aspect handling load the stamp at
                    ' its stored size, for example 140x140 when it was written by LeadSaveStamp;
                    ' CropStamp trims it afterwards.
                    If thumbopt.LoadStamp = True Then
                        'Thumbnail options
                        thumbopt.Height = 0
                        thumbopt.Width = 0
                        thumbopt.MaintainAspectRatio = False
                        thumbopt.ForceSize = False
                        thumbopt.DitheringMethod = RasterDitheringMethod.None
                        thumbopt.Resample = False
                    Else
                        'Thumbnail options
                        thumbopt.Height = gThumbSize
                        ' Without a stamp the whole image is decoded and scaled to fit a
                        ' gThumbSize square, keeping its aspect ratio.
                        thumbopt.Width = gThumbSize
                        thumbopt.MaintainAspectRatio = True
                        thumbopt.ForceSize = False
                        thumbopt.DitheringMethod = RasterDitheringMethod.None
                        thumbopt.Resample = False

                    End If


                    ThumbNailRaster = RasterCodec.ReadThumbnail(_filename, thumbopt, 0)
                    If thumbopt.LoadStamp = True Then
                        ' The original image's dimensions are passed, not the stamp's, so the
                        ' trimmed stamp takes on the full image's aspect ratio.
                        CropStamp(ThumbNailRaster, imageInfo.Width, imageInfo.Height, imageInfo.ViewPerspective)
                    End If

                    Select Case imageInfo.ViewPerspective
                        Case RasterViewPerspective.LeftBottom
                            _angle = 3
                        Case RasterViewPerspective.RightBottom
                            _angle = 0
                        Case RasterViewPerspective.RightTop
                            _angle = 1
                        Case Else
                            _angle = 0
                    End Select
                    ' The raster is converted to a System.Drawing image through a GDI bitmap
                    ' handle before it is disposed on the next line.
                    modImageOrder.pwImages(Index).imThumbnailOrg = System.Drawing.Image.FromHbitmap(ThumbNailRaster.ToHBitmap)
                    ThumbNailRaster.Dispose()

                    ' Height and Width come from the file header, so they describe the full image
                    ' rather than the thumbnail.
                    modImageOrder.pwImages(Index).Height = imageInfo.Height
                    modImageOrder.pwImages(Index).Width = imageInfo.Width
                    modImageOrder.pwImages(Index).ThumbCreated = True
                    RasterCodec.Dispose()
                    Return True

                End If

            Catch ex As Leadtools.RasterException
                ' NoStamp is logged under its own message; like every other failure here, the
                ' function then returns False.
                If ex.Code = Leadtools.RasterExceptionCode.NoStamp Then

                    thumbopt.LoadStamp = False
                    MainExeptionLog("classImageFileLoader.LoadThumbNail RasterExceptionCode.NoStamp", _filename)
                Else
                    If ex.Code = Leadtools.RasterExceptionCode.FileNotFound Then

                        MainExeptionLog("classImageFileLoader.LoadThumbNail", ex.ToString)
                        MainExeptionLog("classImageFileLoader.LoadThumbNail", _filename)
                        ' A missing file is logged, and then the calling thread blocks for one
                        ' second before False is returned.
                        System.Threading.Thread.Sleep(1000)
                    Else
                        MainExeptionLog("classImageFileLoader.LoadThumbNail", ex.ToString)
                        MainExeptionLog("classImageFileLoader.LoadThumbNail", _filename)
                    End If
                End If

            Catch ex As Exception
                MainExeptionLog("classImageFileLoader.LoadThumbNail", ex.ToString)
                MainExeptionLog("classImageFileLoader.LoadThumbNail", _filename)
            End Try
        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Crops a stamp to the original image's aspect ratio by keeping a centered band. For a
    ''' landscape original the band spans the full stamp width; for a portrait or square original it
    ''' spans the full height. Example: a 4000x3000 original and a 140x140 stamp give f = 0.75, a
    ''' band 140 wide and 140*0.75-1 = 104 high, and Y = (140-104)/2 = 18. The crop is therefore
    ''' (0,18,140,104).
    ''' </summary>
    Sub CropStamp(ByVal _Image As RasterImage, ByVal OrgW As Integer, ByVal OrgH As Integer, ByVal ViewPerspective As RasterViewPerspective)
        Try
            Dim f As Double
            ' Both branches overwrite all four fields, so these starting values never reach the
            ' crop.
            Dim sourceRectangle As New Rectangle(0, 0, 160, 120)
            Dim _angle As Integer
            Dim iscrop As Boolean = True
            If OrgH < OrgW Then

                f = OrgH / OrgW
                sourceRectangle.Width = _Image.Width
                sourceRectangle.Height = ((_Image.Width * f)) - 1
                sourceRectangle.X = 0
                sourceRectangle.Y = (_Image.Height - sourceRectangle.Height) / 2
                ' An offset of 1 pixel or less means the stamp already has nearly the right shape,
                ' so no crop runs.
                If sourceRectangle.Y <= 1 Then
                    iscrop = False
                End If
            Else
                f = OrgW / OrgH
                sourceRectangle.Width = ((_Image.Height * f)) - 1
                sourceRectangle.Height = _Image.Height
                sourceRectangle.X = (_Image.Width - sourceRectangle.Width) / 2
                ' A square original lands here with f = 1; on a 140-pixel stamp X = (140-139)/2 =
                ' 0.5, which rounds to 0, so nothing is cropped.
                If sourceRectangle.X <= 1 Then
                    iscrop = False
                End If
                sourceRectangle.Y = 0

            End If
            If iscrop = True Then

                Dim ImageCommand As New CropCommand
                ImageCommand.Rectangle = sourceRectangle
                ImageCommand.Run(_Image)
            End If
            Select Case ViewPerspective
                Case RasterViewPerspective.LeftBottom
                    _angle = 3
                Case RasterViewPerspective.RightBottom
                    _angle = 0
                Case RasterViewPerspective.RightTop
                    _angle = 1
                Case Else
                    _angle = 0
            End Select
        Catch ex As Exception
            MainExeptionLog("LoadThumbNail CropStamp: ", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Pads an image with white to the aspect ratio of iWidth x iHeight, oriented like the image
    ''' itself, because B/R is always the target's long-to-short ratio. One image dimension is kept,
    ''' the other is enlarged, and the image is centered. Example: a 1200x600 image with a 150x100
    ''' target gives ThumbRatio 1.5 and Ratio 2, so the canvas is 1200x800 and the image sits at Y =
    ''' 100. The padded copy replaces ltimage through ByRef.
    ''' </summary>
    Public Function LeadFitImage(ByRef ltimage As RasterImage, ByVal iWidth As Integer, ByVal iHeight As Integer) As Boolean
        Try
            Dim I As Integer
            Dim J As Integer
            Dim B As Integer
            Dim R As Integer
            Dim Ratio As Double
            Dim ThumbRatio As Double
            Dim _RasterColor As RasterColor
            Dim fillcwhite As System.Drawing.Color
            ' A zero or negative target leaves the image untouched.
            If iWidth <= 0 Or iHeight <= 0 Then Exit Function


            If iWidth > iHeight Then
                B = iWidth


                R = iHeight
            Else
                B = iHeight
                R = iWidth
            End If
            If ltimage.Width >= ltimage.Height Then


                Ratio = ltimage.Width / ltimage.Height
                ThumbRatio = B / R
                If Ratio > ThumbRatio Then

                    I = ltimage.Width
                    J = ltimage.Width / ThumbRatio
                Else

                    I = ltimage.Height * ThumbRatio
                    J = ltimage.Height

                End If

            Else
                ' For portrait images Ratio is height over width, so the comparison flips.
                ' Example: 600x1200 with ThumbRatio 1.5 takes the else branch and gets an 800x1200
                ' canvas with X = 100.
                Ratio = ltimage.Height / ltimage.Width
                ThumbRatio = B / R
                If Ratio < ThumbRatio Then

                    I = ltimage.Width
                    J = ltimage.Width * ThumbRatio
                Else

                    I = ltimage.Height / ThumbRatio
                    J = ltimage.Height

                End If

            End If

            fillcwhite = System.Drawing.Color.White
            _RasterColor = RasterColor.FromGdiPlusColor(fillcwhite)
            ' The canvas is 24-bit BGR with a top-left view perspective, whatever the source's
            ' depth or orientation.
            Dim NewRasterImage As New RasterImage(RasterMemoryFlags.Conventional, I, J, 24, RasterByteOrder.Bgr, RasterViewPerspective.TopLeft, Nothing, Nothing, 0)
            Dim fillCmd As New FillCommand
            fillCmd.Color = _RasterColor
            fillCmd.Run(NewRasterImage)
            Dim CombineCmd As New CombineCommand

            CombineCmd.SourceImage = ltimage
            CombineCmd.DestinationRectangle = New Rectangle(((NewRasterImage.Width - ltimage.Width) / 2), ((NewRasterImage.Height - ltimage.Height) / 2), ltimage.Width, ltimage.Height)
            CombineCmd.SourcePoint = New Point(0, 0)
            ' With Destination0 the canvas pixels count as 0, so the OR copies the source pixels
            ' into the centered rectangle instead of mixing them with the white fill.
            CombineCmd.Flags = CombineCommandFlags.OperationOr Or CombineCommandFlags.Destination0

            CombineCmd.Run(NewRasterImage)

            ' ltimage is replaced by a clone of the canvas; if an error occurs before this point,
            ' ltimage stays as it was passed in.
            LeadClone(ltimage, NewRasterImage)
        Catch ex As Exception
            MainExeptionLog("LeadFitImage: ", ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same padding math as LeadFitImage, but with GDI+ on a System.Drawing image. The
    ''' white canvas uses the default Bitmap pixel format, and the result replaces ltimage through
    ''' ByRef.
    ''' </summary>
    Public Function VB_FitImage(ByRef ltimage As System.Drawing.Image, ByVal iWidth As Integer, ByVal iHeight As Integer) As Boolean
        Try

            Dim I As Integer
            Dim J As Integer
            Dim B As Integer
            Dim R As Integer
            Dim Ratio As Double
            Dim ThumbRatio As Double
            Dim im As System.Drawing.Image
            Dim gr As System.Drawing.Graphics
            If iWidth <= 0 Or iHeight <= 0 Then Exit Function


            If iWidth > iHeight Then
                B = iWidth


                R = iHeight
            Else
                B = iHeight
                R = iWidth
            End If
            If ltimage.Width >= ltimage.Height Then


                Ratio = ltimage.Width / ltimage.Height
                ThumbRatio = B / R
                If Ratio > ThumbRatio Then

                    I = ltimage.Width
                    J = ltimage.Width / ThumbRatio
                Else

                    I = ltimage.Height * ThumbRatio
                    J = ltimage.Height

                End If

            Else
                Ratio = ltimage.Height / ltimage.Width
                ThumbRatio = B / R
                If Ratio < ThumbRatio Then

                    I = ltimage.Width
                    J = ltimage.Width * ThumbRatio
                Else

                    I = ltimage.Height / ThumbRatio
                    J = ltimage.Height

                End If

            End If

            im = New System.Drawing.Bitmap(I, J)
            gr = Graphics.FromImage(im)
            gr.FillRectangle(Brushes.White, New RectangleF(0, 0, I, J))
            ' Drawing into a rectangle of the image's own size keeps it unscaled and centered on
            ' the canvas.
            gr.DrawImage(ltimage, New Rectangle(((im.Width - ltimage.Width) / 2), ((im.Height - ltimage.Height) / 2), ltimage.Width, ltimage.Height))
            gr.Dispose()
            gr = Nothing
            ltimage = im.Clone
        Catch ex As Exception
            MainExeptionLog("LeadFitImage: ", ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Draws the crop frame for a ThumbWidth x ThumbHeight format onto the preview thumbnail of
    ''' pwImagesOrder(Index). The frame is computed in thumbnail pixels and painted into the stored
    ''' image itself.
    ''' </summary>
    Sub VB_ImageFill(ByVal Index As Integer, ByVal ThumbWidth As Integer, ByVal ThumbHeight As Integer)
        Try
            Dim Thumb As Size = modImageOrder.pwImagesOrder(Index).ImThumbnailPrev.Size
            Dim BildSize As System.Drawing.Size
            BildSize = New Size(ThumbWidth, ThumbHeight)
            Dim cropRec As Rectangle = calcPrintRecArea(Thumb, BildSize)


            ShowCropArea(modImageOrder.pwImagesOrder(Index).ImThumbnailPrev, cropRec)
        Catch ex As Exception
            MainExeptionLog("GetRectangle: ", ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Computes the same format crop against the full image's pixel size, read from the file
    ''' header, and stores it in CropImageRec. If the file is missing, CropImageRec is left
    ''' unchanged.
    ''' </summary>
    Sub GetDefaultCropArea(ByVal Index As Integer, ByVal ThumbWidth As Integer, ByVal ThumbHeight As Integer)
        Try
            If System.IO.File.Exists(modImageOrder.pwImagesOrder(Index).InternalFullPath) = True Then
                Dim RasterCodec As New RasterCodecs

                Dim imageInfo As CodecsImageInfo = RasterCodec.GetInformation(modImageOrder.pwImagesOrder(Index).InternalFullPath, True)
                Dim BildSize As System.Drawing.Size
                BildSize = New Size(imageInfo.Width, imageInfo.Height)
                Dim BildSize1 As System.Drawing.Size
                BildSize1 = New Size(ThumbWidth, ThumbHeight)
                Dim cropRec As Rectangle = calcPrintRecArea(BildSize, BildSize1)
                modImageOrder.pwImagesOrder(Index).CropImageRec = cropRec

            End If
        Catch ex As Exception
            MainExeptionLog("GetDefaultCropArea: ", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the largest centered rectangle inside BildGrosse whose shape matches FormatSize. The
    ''' format is first turned to the image's orientation: portrait images get portrait formats,
    ''' while landscape and square images get landscape ones. The first pass trims one axis. If that
    ''' would need more than the image has (AxcelRatio &gt; 1), a second pass trims the other axis
    ''' instead. A non-positive format yields the whole image, and an exception yields (0,0,0,0).
    ''' </summary>
    Private Function calcPrintRecArea(ByVal BildGrosse As Size, ByVal FormatSize As Size) As Rectangle
        Dim PrintRecArea As New Rectangle(0, 0, 0, 0)
        Try
            Dim iY As Integer = 0
            Dim iX As Integer = 0
            Dim iW As Integer = BildGrosse.Width
            Dim iH As Integer = BildGrosse.Height
            Dim DTemp As Size

            If FormatSize.Width > 0 And FormatSize.Height > 0 Then

                iW = BildGrosse.Width
                iH = BildGrosse.Height

                If BildGrosse.Width < BildGrosse.Height Then
                    If FormatSize.Width > FormatSize.Height Then
                        DTemp = FormatSize
                        FormatSize.Height = FormatSize.Width
                        FormatSize.Width = DTemp.Height
                    End If
                Else
                    If FormatSize.Width < FormatSize.Height Then
                        DTemp = FormatSize
                        FormatSize.Height = FormatSize.Width
                        FormatSize.Width = DTemp.Height
                    End If
                End If
                Dim FormatRatio As Double
                Dim BildRatio As Double
                Dim AxcelRatio As Double
                If FormatSize.Width < FormatSize.Height Then
                    FormatRatio = FormatSize.Width / FormatSize.Height
                    BildRatio = BildGrosse.Width / BildGrosse.Height
                    AxcelRatio = FormatRatio / BildRatio
                    iW = BildGrosse.Width * AxcelRatio
                    iX = (BildGrosse.Width - iW) / 2
                    iH = BildGrosse.Height
                    iY = 0
                Else
                    ' Example: a 3000x2000 image with a 2x1 format gives BildRatio 2/3,
                    ' FormatRatio 0.5 and AxcelRatio 0.75. So iH = 1500 and iY = 250.
                    BildRatio = BildGrosse.Height / BildGrosse.Width
                    FormatRatio = FormatSize.Height / FormatSize.Width
                    AxcelRatio = FormatRatio / BildRatio
                    iX = 0
                    iW = BildGrosse.Width
                    iH = BildGrosse.Height * AxcelRatio
                    iY = (BildGrosse.Height - iH) / 2
                End If


                ' Example: a 3000x2000 image with a 4x3 format first gets AxcelRatio 0.75/(2/3) =
                ' 1.125, which is too tall. The retry uses (4/3)/1.5 = 0.889, giving iW = 2667 and
                ' iX = 166 (166.5 rounded to even).
                If AxcelRatio > 1 Then
                    If FormatSize.Height <= FormatSize.Width Then
                        FormatRatio = FormatSize.Width / FormatSize.Height
                        BildRatio = BildGrosse.Width / BildGrosse.Height
                        AxcelRatio = FormatRatio / BildRatio
                        iW = BildGrosse.Width * AxcelRatio
                        iX = (BildGrosse.Width - iW) / 2
                        iH = BildGrosse.Height
                        iY = 0
                    Else
                        BildRatio = BildGrosse.Height / BildGrosse.Width
                        FormatRatio = FormatSize.Height / FormatSize.Width
                        AxcelRatio = FormatRatio / BildRatio
                        iX = 0
                        iW = BildGrosse.Width
                        iH = BildGrosse.Height * AxcelRatio
                        iY = (BildGrosse.Height - iH) / 2
                    End If
                End If


            End If


            ' Width and height are each reduced by 1, so a full 3000x2000 area comes back as
            ' (0,0,2999,1999) and the 2x1 example as (0,250,2999,1499).
            PrintRecArea = New Rectangle(iX, iY, iW - 1, iH - 1)
        Catch ex As Exception

        End Try
        Return PrintRecArea
    End Function


    ''' <summary>
    ''' Paints a 1-pixel red outline directly onto im. There is no handler here, so an exception
    ''' from Graphics.FromImage, such as the one thrown for indexed pixel formats, reaches the
    ''' caller.
    ''' </summary>
    Private Sub ShowCropArea(ByRef im As System.Drawing.Image, ByVal PrintRecArea As Rectangle)
        Dim g As Graphics = Graphics.FromImage(im)
        Dim penBox As Pen
        penBox = New Pen(System.Drawing.Color.Red, 1)


        g.DrawRectangle(penBox, PrintRecArea)

        g.Dispose()
    End Sub


    ''' <summary>
    ''' Applies optional black-and-white and sepia effects to the image in place. Black-and-white
    ''' runs first, so the sepia steps work on the gray result. Each sepia step has its own empty
    ''' handler, so a failing step is skipped and the remaining steps still run.
    ''' </summary>
    Sub ColorIntensityBalanceTest(ByVal image As RasterImage, ByVal corrSepia As Boolean, ByVal BlackWhite As Boolean)
        Try
            Dim cmdColorIntensityBalance As New ColorIntensityBalanceCommand()
            Dim commandData As New ColorIntensityBalanceCommandData()

            Dim commandData2 As New ColorIntensityBalanceCommandData()
            Dim commandData3 As New ColorIntensityBalanceCommandData()
            Dim cmdSaturation As New ChangeSaturationCommand()
            Dim cmdIntensity As New ChangeIntensityCommand()
            Dim cmdContrast As New ChangeContrastCommand()
            If BlackWhite = True Then
                Dim GrayscaleCommand As New GrayscaleCommand()
                GrayscaleCommand.BitsPerPixel = 8
                GrayscaleCommand.Run(image)

                'Need to convert back to color in case we added color
                Dim ColorResolutionCommand As New ColorResolutionCommand()
                ColorResolutionCommand.BitsPerPixel = 24
                ColorResolutionCommand.DitheringMethod = RasterDitheringMethod.None
                ColorResolutionCommand.PaletteFlags = ColorResolutionCommandPaletteFlags.None
                ColorResolutionCommand.Mode = ColorResolutionCommandMode.InPlace
                ColorResolutionCommand.Order = RasterByteOrder.Bgr
                ColorResolutionCommand.Run(image)
            End If

            ' Sepia first lowers brightness by 120 and contrast by 200, then applies the same red
            ' 41, green 25, blue 0 balance to shadows, midtones and highlights.
            If corrSepia Then
                ' Colorintensity Image Balance 
                commandData.Red = 41
                commandData.Blue = 0
                commandData.Green = 25

                commandData2.Red = 41
                commandData2.Blue = 0
                commandData2.Green = 25

                commandData3.Red = 41
                commandData3.Blue = 0
                commandData3.Green = 25

                cmdIntensity.Brightness = -120
                cmdContrast.Contrast = -200

                If cmdIntensity.Brightness <> 0 Then
                    Try
                        cmdIntensity.Run(image)
                    Catch ex As Exception
                    End Try
                End If

                If cmdContrast.Contrast <> 0 Then
                    Try
                        cmdContrast.Run(image)
                    Catch ex As Exception

                    End Try
                End If

                Try
                    cmdColorIntensityBalance.Shadows = commandData
                    cmdColorIntensityBalance.MidTone = commandData2
                    cmdColorIntensityBalance.HighLight = commandData3
                    cmdColorIntensityBalance.Luminance = False
                    cmdColorIntensityBalance.Run(image)


                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Angle counts quarter turns, because RotateCommand takes hundredths of a degree: 1 becomes
    ''' 9000 (90 degrees) and 3 becomes 270 degrees. Resize enlarges the canvas to hold the rotated
    ''' image and fills the new area with black. Returns True for 0 without doing anything and True
    ''' on success; returns False if the command throws.
    ''' </summary>
    Public Function LeadRotate(ByRef image As RasterImage, ByVal Angle As Integer) As Boolean
        Try
            LeadRotate = True
            If Angle = 0 Then
                Exit Function
            End If
            Dim rotateCmd As Leadtools.ImageProcessing.IRasterCommand = Nothing
            rotateCmd = New Leadtools.ImageProcessing.RotateCommand(Angle * 9000, Leadtools.ImageProcessing.RotateCommandFlags.Resize, New RasterColor(0, 0, 0))
            rotateCmd.Run(image)


        Catch ex As Exception
            LeadRotate = False
        End Try
    End Function


    ''' <summary>
    ''' Replaces dest with a new image that CloneCommand copies from src. If cloning throws, dest
    ''' keeps its previous reference.
    ''' </summary>
    Public Sub LeadClone(ByRef dest As RasterImage, ByVal src As RasterImage)
        Try
            Dim toclone As New CloneCommand()
            toclone.Run(src)
            dest = toclone.DestinationImage
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves a 24-bit JPEG with an embedded 140x140 stamp, which CreateThumbnail later reads as its
    ''' thumbnail; if that fails, without the stamp. True once the file is written.
    ''' </summary>
    Public Function LeadSaveStamp(ByVal leadImage As RasterImage, ByVal sfilename As String, Qualitätsfaktor As Integer) As Boolean
        ' Created outside the Try so that the Finally can dispose it on every path.
        Dim rcodecs As New Leadtools.Codecs.RasterCodecs
        Try
            rcodecs.Options.Jpeg.Save.SaveWithStamp = True
            rcodecs.Options.Jpeg.Save.StampHeight = 140
            rcodecs.Options.Jpeg.Save.StampWidth = 140
            rcodecs.Options.Jpeg.Save.StampBitsPerPixel = 24
            rcodecs.Options.Jpeg.Save.QualityFactor = Qualitätsfaktor
            rcodecs.Save(leadImage, sfilename, RasterImageFormat.Jpeg, 24)
            LeadSaveStamp = True
        Catch ex As Exception
            ' Retries the save to the same file without the stamp; if this also fails, the
            ' function returns False.
            Try
                rcodecs.Options.Jpeg.Save.SaveWithStamp = False
                rcodecs.Save(leadImage, sfilename, RasterImageFormat.Jpeg, 24)
                LeadSaveStamp = True
            Catch ex1 As Exception
            End Try
        Finally
            rcodecs.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Crops in place and returns True; errors are swallowed and the image is left as it was.
    ''' </summary>
    Public Function LeadCrop(ByRef leadImage As RasterImage, ByVal rc As Rectangle) As Boolean
        Try
            Dim cropImageCommand As New Leadtools.ImageProcessing.CropCommand()
            cropImageCommand.Rectangle = rc
            cropImageCommand.Run(leadImage)
            LeadCrop = True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Resamples ltimage to exactly width x height, without keeping the aspect ratio. The
    ''' destination keeps the source's bit depth, byte order, view perspective and palette. On
    ''' success ltimage is replaced and True is returned; on an exception ltimage keeps its old
    ''' reference and False is returned.
    ''' </summary>
    Public Function LeadResize(ByRef ltimage As RasterImage, ByVal width As Integer, ByVal height As Integer) As Boolean
        Try
            Dim resizeCmd As New Leadtools.ImageProcessing.ResizeCommand(New RasterImage(RasterMemoryFlags.Conventional,
            width,
            height,
            ltimage.BitsPerPixel,
            ltimage.Order,
            ltimage.ViewPerspective,
            ltimage.GetPalette(),
            Nothing,
            0),
            Leadtools.ImageProcessing.RasterSizeFlags.Resample)
            resizeCmd.Run(ltimage)


            ' Swap the images.
            ltimage = resizeCmd.DestinationImage

            LeadResize = True



        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Recognises JPEG variants from the file header: the named Jpeg, Jpeg411 and Jpeg422 formats,
    ''' plus further formats matched by numeric value. The result starts as True and is set to False
    ''' only when the header is read and matches none of them. A file whose header cannot be read
    ''' therefore also returns True.
    ''' </summary>
    Public Function IsImageJPG(ByRef sfilename As String) As Boolean
        IsImageJPG = True
        Try
            Dim RasterCodec As New RasterCodecs

            Dim imageInfo As CodecsImageInfo
            imageInfo = RasterCodec.GetInformation(sfilename, True)
            If imageInfo.Format = RasterImageFormat.Jpeg Or imageInfo.Format = RasterImageFormat.Jpeg411 Or imageInfo.Format = RasterImageFormat.Jpeg422 Or CInt(imageInfo.Format) = 182 Or imageInfo.Format = CType(98, RasterImageFormat) Or imageInfo.Format = CType(101, RasterImageFormat) Or imageInfo.Format = CType(98, RasterImageFormat) Then
                IsImageJPG = True
            Else
                IsImageJPG = False
                Exit Function


            End If
            Exit Function





        Catch ex As Exception

        End Try
    End Function


End Module
