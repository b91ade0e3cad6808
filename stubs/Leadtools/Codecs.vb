' Stand-in for the Leadtools imaging SDK written over System.Drawing (GDI+): namespace
' Leadtools.Codecs (load, save, file information, thumbnails), only what the project's code calls.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text

Namespace Global.Leadtools.Codecs

    Public Class RasterCodecs

        Public ReadOnly Property Options As New CodecsOptions

        ' GDI+ needs no start-up.
        Public Shared Sub Startup()
        End Sub

        Public Function Load(fileName As String) As RasterImage
            Using img As Image = Decode(fileName)
                Return RasterImage.FromImage(img)
            End Using
        End Function

        ' JPEG: width, height, depth and stamp come from the file's headers, nothing is decoded.
        ' Other formats: GDI+ reads them without validating the pixel data.
        Public Function GetInformation(fileName As String, totalPages As Boolean) As CodecsImageInfo
            ' totalPages is ignored and no page count is reported, unlike LEADTOOLS, which counts
            ' the file's pages when it is True.
            If Not File.Exists(fileName) Then Throw New RasterException(RasterExceptionCode.FileNotFound, fileName)
            Dim info As New CodecsImageInfo
            Dim header As JpegHeader = JpegHeader.Read(fileName)
            If header IsNot Nothing Then
                info.Width = header.Width
                info.Height = header.Height
                info.BitsPerPixel = header.Components * 8
                info.Format = header.Format
                info.ViewPerspective = header.ViewPerspective
                info.Jpeg.HasStamp = header.Stamp IsNot Nothing
                Return info
            End If
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), img As Image = Image.FromStream(fs, False, False)
                info.Width = img.Width
                info.Height = img.Height
                info.BitsPerPixel = Image.GetPixelFormatSize(img.PixelFormat)
                info.Format = FormatOf(img.RawFormat)
            End Using
            Return info
        End Function

        ' LoadStamp: the stamp embedded in the JPEG (RasterException NoStamp when there is none).
        ' Otherwise the decoded image scaled into Width x Height, keeping its aspect ratio when
        ' MaintainAspectRatio is set; ForceSize centres it on a canvas of exactly that size.
        Public Function ReadThumbnail(fileName As String, options As CodecsThumbnailOptions, pageNumber As Integer) As RasterImage
            ' pageNumber is ignored and the first frame is used, unlike LEADTOOLS, which reads the
            ' thumbnail of the given page of a multipage file.
            Dim result As RasterImage
            If options.LoadStamp Then
                If Not File.Exists(fileName) Then Throw New RasterException(RasterExceptionCode.FileNotFound, fileName)
                Dim header As JpegHeader = JpegHeader.Read(fileName)
                If header Is Nothing OrElse header.Stamp Is Nothing Then Throw New RasterException(RasterExceptionCode.NoStamp, fileName)
                Using ms As New MemoryStream(header.Stamp), img As Image = Image.FromStream(ms)
                    result = RasterImage.FromImage(img)
                End Using
            Else
                Using img As Image = Decode(fileName)
                    Dim w As Integer = If(options.Width > 0, options.Width, img.Width)
                    Dim h As Integer = If(options.Height > 0, options.Height, img.Height)
                    Dim fit As Size = New Size(w, h)
                    If options.MaintainAspectRatio Then
                        Dim scale As Double = Math.Min(w / img.Width, h / img.Height)
                        fit = New Size(Math.Max(1, CInt(img.Width * scale)), Math.Max(1, CInt(img.Height * scale)))
                    End If
                    Dim canvas As Size = If(options.ForceSize, New Size(w, h), fit)
                    Dim bmp As New Bitmap(canvas.Width, canvas.Height, RasterImage.Pixels)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.InterpolationMode = If(options.Resample, InterpolationMode.HighQualityBicubic, InterpolationMode.NearestNeighbor)
                        g.DrawImage(img, New Rectangle((canvas.Width - fit.Width) \ 2, (canvas.Height - fit.Height) \ 2, fit.Width, fit.Height))
                    End Using
                    result = New RasterImage(bmp, Image.GetPixelFormatSize(img.PixelFormat))
                End Using
            End If
            ' The pixels stay 32-bit, so no dithering happens; the asked depth is recorded.
            If options.BitsPerPixel > 0 Then result.BitsPerPixel = options.BitsPerPixel
            Return result
        End Function

        ' JPEG (24 bits) only, the only kind the code saves.
        Public Sub Save(image As RasterImage, fileName As String, format As RasterImageFormat, bitsPerPixel As Integer)
            If Not IsJpeg(format) OrElse bitsPerPixel <> 24 Then Throw New NotSupportedException("Only 24-bit JPEG is saved: " & format.ToString() & ", " & bitsPerPixel)
            Dim o As CodecsJpegSaveOptions = Options.Jpeg.Save
            Dim data As Byte() = EncodeJpeg(image.Bitmap, o.QualityFactor)
            If o.SaveWithStamp Then
                Using stamp As Bitmap = MakeStamp(image.Bitmap, o.StampWidth, o.StampHeight)
                    data = JpegHeader.AddStamp(data, EncodeJpeg(stamp, o.QualityFactor))
                End Using
            End If
            File.WriteAllBytes(fileName, data)
        End Sub

        ' Nothing is held between calls.
        Public Sub Dispose()
        End Sub

        Private Shared Function Decode(fileName As String) As Image
            If Not File.Exists(fileName) Then Throw New RasterException(RasterExceptionCode.FileNotFound, fileName)
            Return Image.FromStream(New MemoryStream(File.ReadAllBytes(fileName)))
        End Function

        Friend Shared Function IsJpeg(format As RasterImageFormat) As Boolean
            Return format = RasterImageFormat.Jpeg OrElse format = RasterImageFormat.Jpeg411 OrElse format = RasterImageFormat.Jpeg422
        End Function

        Private Shared Function FormatOf(format As ImageFormat) As RasterImageFormat
            If format.Equals(ImageFormat.Jpeg) Then Return RasterImageFormat.Jpeg
            If format.Equals(ImageFormat.Png) Then Return RasterImageFormat.Png
            If format.Equals(ImageFormat.Bmp) Then Return RasterImageFormat.Bmp
            If format.Equals(ImageFormat.Gif) Then Return RasterImageFormat.Gif
            If format.Equals(ImageFormat.Tiff) Then Return RasterImageFormat.Tif
            Return RasterImageFormat.Unknown
        End Function

        ' LEADTOOLS quality factor: 2 (best) to 255 (smallest file), lower is better. Mapped
        ' linearly onto the GDI+ encoder quality 100 (best) to 1.
        Friend Shared Function EncoderQuality(qualityFactor As Integer) As Long
            Dim qf As Integer = Math.Max(2, Math.Min(255, qualityFactor))
            Return CLng(Math.Round(100 - (qf - 2) * 99 / 253))
        End Function

        Private Shared Function EncodeJpeg(bmp As Bitmap, qualityFactor As Integer) As Byte()
            Dim codec As ImageCodecInfo = Array.Find(ImageCodecInfo.GetImageEncoders(), Function(c) c.FormatID = ImageFormat.Jpeg.Guid)
            Using parameters As New EncoderParameters(1), ms As New MemoryStream
                parameters.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, EncoderQuality(qualityFactor))
                bmp.Save(ms, codec, parameters)
                Return ms.ToArray()
            End Using
        End Function

        ' The whole image fitted and centred on a width x height canvas, bands black.
        Private Shared Function MakeStamp(bmp As Bitmap, width As Integer, height As Integer) As Bitmap
            Dim stamp As New Bitmap(width, height, RasterImage.Pixels)
            Dim scale As Double = Math.Min(width / bmp.Width, height / bmp.Height)
            Dim w As Integer = Math.Max(1, CInt(bmp.Width * scale))
            Dim h As Integer = Math.Max(1, CInt(bmp.Height * scale))
            Using g As Graphics = Graphics.FromImage(stamp)
                g.Clear(Color.Black)
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.DrawImage(bmp, New Rectangle((width - w) \ 2, (height - h) \ 2, w, h))
            End Using
            Return stamp
        End Function
    End Class

    Public Class CodecsOptions
        Public ReadOnly Property Jpeg As New CodecsJpegOptions
    End Class

    Public Class CodecsJpegOptions
        Public ReadOnly Property Save As New CodecsJpegSaveOptions
    End Class

    Public Class CodecsJpegSaveOptions
        Public Property SaveWithStamp As Boolean
        Public Property StampWidth As Integer
        Public Property StampHeight As Integer
        ''' <summary>
        ''' Save never reads StampBitsPerPixel, so the stamp's depth cannot be chosen in this stub,
        ''' unlike LEADTOOLS, where it sets the depth the stamp is saved with.
        ''' </summary>
        Public Property StampBitsPerPixel As Integer = 24
        Public Property QualityFactor As Integer = 2
    End Class

    Public Class CodecsImageInfo
        Public Property Width As Integer
        Public Property Height As Integer
        Public Property BitsPerPixel As Integer
        Public Property Format As RasterImageFormat
        Public Property ViewPerspective As RasterViewPerspective = RasterViewPerspective.TopLeft
        Public ReadOnly Property Jpeg As New CodecsJpegImageInfo
    End Class

    Public Class CodecsJpegImageInfo
        Public Property HasStamp As Boolean
    End Class

    Public Structure CodecsThumbnailOptions
        Public LoadStamp As Boolean
        Public Width As Integer
        Public Height As Integer
        Public MaintainAspectRatio As Boolean
        Public ForceSize As Boolean
        Public Resample As Boolean
        Public DitheringMethod As RasterDitheringMethod
        Public BitsPerPixel As Integer
    End Structure

    ''' <summary>
    ''' Reads a JPEG's headers up to the image data: the frame header (size, components,
    ''' subsampling) and the EXIF block (orientation, and the stamp: the thumbnail JPEG of IFD1).
    ''' AddStamp writes such an EXIF block, which cameras and GDI+ read as the thumbnail too.
    ''' </summary>
    Friend Class JpegHeader
        Public Width As Integer
        Public Height As Integer
        Public Components As Integer
        Public Format As RasterImageFormat = RasterImageFormat.Jpeg
        Public ViewPerspective As RasterViewPerspective = RasterViewPerspective.TopLeft
        Public Stamp As Byte()

        ' Nothing when the file is not a JPEG with a frame header.
        Public Shared Function Read(fileName As String) As JpegHeader
            Dim header As New JpegHeader
            Try
                Using r As New BinaryReader(New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                    If r.ReadByte() <> &HFF OrElse r.ReadByte() <> &HD8 Then Return Nothing
                    Do
                        If r.ReadByte() <> &HFF Then Return Nothing
                        Dim marker As Byte = r.ReadByte()
                        While marker = &HFF
                            marker = r.ReadByte()
                        End While
                        If marker = &HDA OrElse marker = &HD9 Then Exit Do
                        Dim segment As Byte() = r.ReadBytes(CInt(r.ReadByte()) * 256 + r.ReadByte() - 2)
                        If marker >= &HC0 AndAlso marker <= &HCF AndAlso marker <> &HC4 AndAlso marker <> &HC8 AndAlso marker <> &HCC Then
                            header.Height = CInt(segment(1)) * 256 + segment(2)
                            header.Width = CInt(segment(3)) * 256 + segment(4)
                            header.Components = segment(5)
                            ' Sampling of the first (luminance) component: 2x2 is 4:2:0, 2x1 is 4:2:2.
                            If header.Components = 3 AndAlso segment(7) = &H22 Then header.Format = RasterImageFormat.Jpeg411
                            If header.Components = 3 AndAlso segment(7) = &H21 Then header.Format = RasterImageFormat.Jpeg422
                        ElseIf marker = &HE1 AndAlso segment.Length > 14 AndAlso Encoding.ASCII.GetString(segment, 0, 4) = "Exif" Then
                            header.ReadExif(segment, 6)
                        End If
                    Loop
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
            Return If(header.Width > 0, header, Nothing)
        End Function

        ' TIFF structure at t: IFD0 holds the orientation, IFD1 the thumbnail's offset and length.
        Private Sub ReadExif(seg As Byte(), t As Integer)
            Dim little As Boolean = seg(t) = &H49
            Dim u16 As Func(Of Integer, Integer) = Function(o) If(little, CInt(seg(t + o)) Or CInt(seg(t + o + 1)) << 8, CInt(seg(t + o)) << 8 Or CInt(seg(t + o + 1)))
            Dim u32 As Func(Of Integer, Integer) = Function(o) If(little, u16(o) Or u16(o + 2) << 16, u16(o) << 16 Or u16(o + 2))
            Dim ifd As Integer = u32(4)
            Dim offset As Integer = 0
            Dim length As Integer = 0
            For number As Integer = 0 To 1
                If ifd <= 0 OrElse t + ifd + 2 > seg.Length Then Exit For
                Dim count As Integer = u16(ifd)
                For i As Integer = 0 To count - 1
                    Dim e As Integer = ifd + 2 + i * 12
                    If t + e + 12 > seg.Length Then Exit For
                    Select Case u16(e)
                        Case &H112 : If number = 0 Then ViewPerspective = CType(u16(e + 8), RasterViewPerspective)
                        Case &H201 : If number = 1 Then offset = u32(e + 8)
                        Case &H202 : If number = 1 Then length = u32(e + 8)
                    End Select
                Next
                ifd = If(t + ifd + 6 + count * 12 <= seg.Length, u32(ifd + 2 + count * 12), 0)
            Next
            If offset > 0 AndAlso length > 0 AndAlso t + offset + length <= seg.Length Then
                Stamp = New Byte(length - 1) {}
                Array.Copy(seg, t + offset, Stamp, 0, length)
            End If
        End Sub

        ' Inserts after the start marker an EXIF block: IFD0 with orientation 1 (top left), IFD1
        ' pointing at the stamp JPEG. A stamp too big for one block is left out.
        Public Shared Function AddStamp(jpeg As Byte(), stamp As Byte()) As Byte()
            Dim size As Integer = 2 + 6 + 56 + stamp.Length
            If size > &HFFFF Then Return jpeg
            Using ms As New MemoryStream, w As New BinaryWriter(ms)
                w.Write(New Byte() {&HFF, &HD8, &HFF, &HE1, CByte(size >> 8), CByte(size And &HFF)})
                w.Write(Encoding.ASCII.GetBytes("Exif" & vbNullChar & vbNullChar))
                w.Write(New Byte() {&H49, &H49, &H2A, 0}) : w.Write(8)
                w.Write(CShort(1)) : w.Write(CShort(&H112)) : w.Write(CShort(3)) : w.Write(1) : w.Write(1) : w.Write(26)
                w.Write(CShort(2))
                w.Write(CShort(&H201)) : w.Write(CShort(4)) : w.Write(1) : w.Write(56)
                w.Write(CShort(&H202)) : w.Write(CShort(4)) : w.Write(1) : w.Write(stamp.Length)
                w.Write(0)
                w.Write(stamp)
                w.Write(jpeg, 2, jpeg.Length - 2)
                w.Flush()
                Return ms.ToArray()
            End Using
        End Function
    End Class

End Namespace
