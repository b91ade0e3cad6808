' Stand-in for the Leadtools imaging SDK written over System.Drawing (GDI+): namespace Leadtools,
' with only the types and members the project's code calls.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Namespace Global.Leadtools

    Public Enum RasterImageFormat
        ' Numbers kept clear of 98, 101 and 182, which the code compares as further JPEG kinds.
        Unknown = 0
        Gif = 2
        Tif = 3
        Bmp = 6
        Jpeg = 10
        Jpeg411 = 21
        Jpeg422 = 22
        Png = 75
    End Enum

    Public Enum RasterDitheringMethod
        None = 0
    End Enum

    Public Enum RasterByteOrder
        Bgr = 1
    End Enum

    ' Same numbers as the EXIF orientation tag, so a file's tag converts directly.
    Public Enum RasterViewPerspective
        TopLeft = 1
        RightTop = 6
        RightBottom = 7
        LeftBottom = 8
    End Enum

    Public Enum RasterMemoryFlags
        Conventional = 1
    End Enum

    Public Enum RasterPaintAlignMode
        Center = 1
    End Enum

    Public Enum RasterPaintSizeMode
        Stretch = 1
    End Enum

    Public Enum RasterRegionCombineMode
        [Set] = 0
    End Enum

    Public Enum RasterExceptionCode
        FileNotFound = 1
        NoStamp = 2
    End Enum

    ' The code only passes a number (CType(22, RasterSupportType)); VB needs one member.
    Public Enum RasterSupportType
        Document = 0
    End Enum

    Public Class RasterException
        Inherits Exception

        Public ReadOnly Property Code As RasterExceptionCode

        Friend Sub New(code As RasterExceptionCode, message As String)
            MyBase.New(code.ToString() & ": " & message)
            Me.Code = code
        End Sub
    End Class

    Public NotInheritable Class RasterSupport
        ' Takes the key and does nothing: no key is made and none is checked.
        Public Shared Sub Unlock(type As RasterSupportType, key As String)
        End Sub
    End Class

    Public Structure RasterColor
        Public R As Byte
        Public G As Byte
        Public B As Byte

        Public Sub New(r As Integer, g As Integer, b As Integer)
            Me.R = CByte(r)
            Me.G = CByte(g)
            Me.B = CByte(b)
        End Sub

        Public Shared Function FromGdiPlusColor(color As Color) As RasterColor
            Return New RasterColor(color.R, color.G, color.B)
        End Function

        Friend Function ToGdiPlusColor() As Color
            Return Color.FromArgb(R, G, B)
        End Function
    End Structure

    ''' <summary>
    ''' The pixels live in a 32-bit ARGB GDI+ bitmap (libgdiplus mishandles 24-bit ones, for
    ''' instance in RotateFlip) whatever BitsPerPixel says; BitsPerPixel, Order, ViewPerspective
    ''' and the palette are kept as the image's description.
    ''' </summary>
    Public Class RasterImage
        Implements IDisposable

        Friend Const Pixels As PixelFormat = PixelFormat.Format32bppArgb
        Friend Bitmap As Bitmap
        Private _bitsPerPixel As Integer
        Private _order As RasterByteOrder = RasterByteOrder.Bgr
        Private _viewPerspective As RasterViewPerspective = RasterViewPerspective.TopLeft
        Private _palette As RasterColor()
        Private _eventsDisabled As Boolean
        Friend Event Changed As EventHandler

        ' Conventional memory: the image allocates its own pixels (black), userData is not used.
        Public Sub New(flags As RasterMemoryFlags, width As Integer, height As Integer, bitsPerPixel As Integer, order As RasterByteOrder, viewPerspective As RasterViewPerspective, palette As RasterColor(), userData As IntPtr, userDataLength As Long)
            Me.New(New Bitmap(width, height, Pixels), bitsPerPixel)
            Using g As Graphics = Graphics.FromImage(Bitmap)
                g.Clear(Color.Black)
            End Using
            _order = order
            _viewPerspective = viewPerspective
            _palette = palette
        End Sub

        Friend Sub New(bitmap As Bitmap, bitsPerPixel As Integer)
            Me.Bitmap = bitmap
            _bitsPerPixel = bitsPerPixel
        End Sub

        ' A copy that no longer depends on the stream or handle img came from.
        Friend Shared Function FromImage(img As Image) As RasterImage
            Dim bmp As New Bitmap(img.Width, img.Height, Pixels)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height))
            End Using
            Dim result As New RasterImage(bmp, Image.GetPixelFormatSize(img.PixelFormat))
            If (img.PixelFormat And PixelFormat.Indexed) <> 0 Then
                result._palette = Array.ConvertAll(img.Palette.Entries, Function(c) RasterColor.FromGdiPlusColor(c))
            End If
            Return result
        End Function

        Public ReadOnly Property Width As Integer
            Get
                Return Bitmap.Width
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return Bitmap.Height
            End Get
        End Property

        Public Property BitsPerPixel As Integer
            Get
                Return _bitsPerPixel
            End Get
            Friend Set(value As Integer)
                _bitsPerPixel = value
            End Set
        End Property

        Public Property Order As RasterByteOrder
            Get
                Return _order
            End Get
            Friend Set(value As RasterByteOrder)
                _order = value
            End Set
        End Property

        Public ReadOnly Property ViewPerspective As RasterViewPerspective
            Get
                Return _viewPerspective
            End Get
        End Property

        Public Function GetPalette() As RasterColor()
            Return If(_palette Is Nothing, Nothing, CType(_palette.Clone(), RasterColor()))
        End Function

        Friend Sub SetPalette(palette As RasterColor())
            _palette = palette
        End Sub

        Friend Function Copy() As RasterImage
            Dim result As New RasterImage(Bitmap.Clone(New Rectangle(0, 0, Width, Height), Pixels), _bitsPerPixel)
            result._order = _order
            result._viewPerspective = _viewPerspective
            result._palette = GetPalette()
            Return result
        End Function

        ' A GDI+ bitmap handle (under Mono: Bitmap.GetHbitmap); Image.FromHbitmap takes it back.
        Public Function ToHBitmap() As IntPtr
            Return Bitmap.GetHbitmap()
        End Function

        Public Shared Function ChangeFromHBitmap(hbitmap As IntPtr, hpalette As IntPtr) As RasterImage
            Using img As Image = Image.FromHbitmap(hbitmap, hpalette)
                Return FromImage(img)
            End Using
        End Function

        ' Stops the Changed notifications (a viewer showing the image then does not repaint).
        Public Sub DisableEvents()
            _eventsDisabled = True
        End Sub

        Friend Sub OnChanged()
            If Not _eventsDisabled Then RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ' Puts new pixels in place of the old ones: the commands change the image they run on.
        Friend Sub Replace(bitmap As Bitmap)
            Me.Bitmap.Dispose()
            Me.Bitmap = bitmap
            OnChanged()
        End Sub

        ' The pixels of area as packed B,G,R,A bytes, row after row. The whole bitmap is locked:
        ' libgdiplus does not move Scan0 to the corner of a smaller locked rectangle.
        Friend Function ReadArea(area As Rectangle) As Byte()
            Dim data As BitmapData = Bitmap.LockBits(New Rectangle(0, 0, Width, Height), ImageLockMode.ReadOnly, Pixels)
            Dim bytes(area.Width * 4 * area.Height - 1) As Byte
            For y As Integer = 0 To area.Height - 1
                Marshal.Copy(IntPtr.Add(data.Scan0, (area.Y + y) * data.Stride + area.X * 4), bytes, y * area.Width * 4, area.Width * 4)
            Next
            Bitmap.UnlockBits(data)
            Return bytes
        End Function

        Friend Sub WriteArea(area As Rectangle, bytes As Byte())
            Dim data As BitmapData = Bitmap.LockBits(New Rectangle(0, 0, Width, Height), ImageLockMode.ReadWrite, Pixels)
            For y As Integer = 0 To area.Height - 1
                Marshal.Copy(bytes, y * area.Width * 4, IntPtr.Add(data.Scan0, (area.Y + y) * data.Stride + area.X * 4), area.Width * 4)
            Next
            Bitmap.UnlockBits(data)
            OnChanged()
        End Sub

        ' Runs change on every pixel: bytes(i) is blue, bytes(i + 1) green, bytes(i + 2) red.
        Friend Sub ChangePixels(change As Action(Of Byte(), Integer))
            Dim area As New Rectangle(0, 0, Width, Height)
            Dim bytes As Byte() = ReadArea(area)
            For i As Integer = 0 To bytes.Length - 4 Step 4
                change(bytes, i)
            Next
            WriteArea(area, bytes)
        End Sub

        ' Sets each colour channel value v to map(v), through a table of the 256 possible values.
        Friend Sub MapChannels(map As Func(Of Integer, Double))
            Dim table(255) As Byte
            For v As Integer = 0 To 255
                table(v) = Clamp(map(v))
            Next
            Dim area As New Rectangle(0, 0, Width, Height)
            Dim bytes As Byte() = ReadArea(area)
            For i As Integer = 0 To bytes.Length - 1
                If i Mod 4 <> 3 Then bytes(i) = table(bytes(i))
            Next
            WriteArea(area, bytes)
        End Sub

        ' Grey value of the pixel at i (ITU-R 601 weights).
        Friend Shared Function Brightness(bytes As Byte(), i As Integer) As Byte
            Return CByte((29 * bytes(i) + 150 * bytes(i + 1) + 77 * bytes(i + 2) + 128) >> 8)
        End Function

        Friend Shared Function Clamp(value As Double) As Byte
            If value <= 0 Then Return 0
            If value >= 255 Then Return 255
            Return CByte(value)
        End Function

        ' Tolerates a second call.
        Public Sub Dispose() Implements IDisposable.Dispose
            If Bitmap IsNot Nothing Then Bitmap.Dispose()
            Bitmap = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Maps rectangles with a viewer's Transform: logical = image pixels, physical = control pixels.
    ''' </summary>
    Public Class Transformer
        Private ReadOnly _matrix As Matrix

        Public Sub New(transform As Matrix)
            _matrix = transform
        End Sub

        Public Function RectangleToPhysical(rect As RectangleF) As RectangleF
            Return Map(_matrix, rect)
        End Function

        Public Function RectangleToLogical(rect As RectangleF) As RectangleF
            Using inverse As Matrix = _matrix.Clone()
                inverse.Invert()
                Return Map(inverse, rect)
            End Using
        End Function

        Private Shared Function Map(m As Matrix, rect As RectangleF) As RectangleF
            Dim corners As PointF() = {rect.Location, New PointF(rect.Right, rect.Bottom)}
            m.TransformPoints(corners)
            Return RectangleF.FromLTRB(Math.Min(corners(0).X, corners(1).X), Math.Min(corners(0).Y, corners(1).Y), Math.Max(corners(0).X, corners(1).X), Math.Max(corners(0).Y, corners(1).Y))
        End Function
    End Class

End Namespace
