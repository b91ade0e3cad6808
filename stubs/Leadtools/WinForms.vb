' Stand-in for the Leadtools imaging SDK written over System.Drawing (GDI+): namespace
' Leadtools.WinForms, the image viewer control and the magnifying glass its Designer sets up,
' only with the members the project's code and Designer files use.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports Leadtools.Codecs

Namespace Global.Leadtools.WinForms

    Public Enum RasterViewerInteractiveMode
        None = 0
    End Enum

    Public Enum RasterViewerInteractiveRegionType
        Rectangle = 1
    End Enum

    Public Enum RasterMagnifyGlassCrosshair
        Fine = 1
    End Enum

    Public Enum RasterMagnifyGlassShape
        Ellipse = 1
    End Enum

    ' Holds the settings the Designer gives it; the viewer never runs in magnify mode here.
    Public Class RasterMagnifyGlass
        Public Property Border3DStyle As Border3DStyle
        Public Property BorderColor As Color
        Public Property BorderWidth As Integer
        Public Property Crosshair As RasterMagnifyGlassCrosshair
        Public Property CrosshairColor As Color
        Public Property CrosshairWidth As Integer
        Public Property RoundRectangleEllipseSize As Size
        Public Property ScaleFactor As Single
        Public Property Shape As RasterMagnifyGlassShape
        Public Property Size As Size
    End Class

    ''' <summary>
    ''' Paints Image fitted into the client area with its aspect ratio kept and centred.
    ''' PhysicalViewRectangle is that painted area, Transform maps image pixels onto it. A new
    ''' Image disposes the previous one when AutoDisposeImages is set; the same Image assigned
    ''' again is kept (and repainted). The other Designer properties are held, not acted on.
    ''' </summary>
    Public Class RasterImageViewer
        Inherits Panel

        Private _image As RasterImage
        Private _view As Bitmap

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            TabStop = True
        End Sub

        Public Property Image As RasterImage
            Get
                Return _image
            End Get
            Set(value As RasterImage)
                If value IsNot _image Then
                    If _image IsNot Nothing Then
                        RemoveHandler _image.Changed, AddressOf ImageChanged
                        If AutoDisposeImages Then _image.Dispose()
                    End If
                    _image = value
                    If _image IsNot Nothing Then AddHandler _image.Changed, AddressOf ImageChanged
                End If
                ImageChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property PhysicalViewRectangle As Rectangle
            Get
                If _image Is Nothing OrElse _image.Bitmap Is Nothing Then Return Rectangle.Empty
                Dim client As Rectangle = ClientRectangle
                Dim scale As Double = Math.Min(client.Width / _image.Width, client.Height / _image.Height)
                Dim w As Integer = CInt(_image.Width * scale)
                Dim h As Integer = CInt(_image.Height * scale)
                Return New Rectangle(client.X + (client.Width - w) \ 2, client.Y + (client.Height - h) \ 2, w, h)
            End Get
        End Property

        Public ReadOnly Property Transform As Matrix
            Get
                Dim view As Rectangle = PhysicalViewRectangle
                If view.Width <= 0 OrElse view.Height <= 0 Then Return New Matrix()
                Return New Matrix(CSng(view.Width / _image.Width), 0, 0, CSng(view.Height / _image.Height), view.X, view.Y)
            End Get
        End Property

        Private Sub ImageChanged(sender As Object, e As EventArgs)
            If _view IsNot Nothing Then _view.Dispose()
            _view = Nothing
            Invalidate(True)
        End Sub

        ' The fitted picture is scaled once and kept until the image or the size changes.
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim view As Rectangle = PhysicalViewRectangle
            If view.Width <= 0 OrElse view.Height <= 0 Then Return
            If _view Is Nothing OrElse _view.Size <> view.Size Then
                If _view IsNot Nothing Then _view.Dispose()
                _view = New Bitmap(view.Width, view.Height)
                Using g As Graphics = Graphics.FromImage(_view)
                    g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    g.PixelOffsetMode = PixelOffsetMode.Half
                    g.DrawImage(_image.Bitmap, New Rectangle(0, 0, view.Width, view.Height))
                End Using
            End If
            e.Graphics.DrawImageUnscaled(_view, view.Location)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                If _view IsNot Nothing Then _view.Dispose()
                If AutoDisposeImages AndAlso _image IsNot Nothing Then _image.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Public Property DoubleBuffer As Boolean
            Get
                Return DoubleBuffered
            End Get
            Set(value As Boolean)
                DoubleBuffered = value
            End Set
        End Property

        ''' <summary>
        ''' Like the rest below, these are stored only. The Leadtools viewer zooms by ScaleFactor,
        ''' scrolls by ScrollPosition and sizes the painted image by SizeMode, but this one always
        ''' fits the image into the client area.
        ''' </summary>
        Public Property AnimateFloater As Boolean
        Public Property AnimateRegion As Boolean
        Public Property AutoDisposeImages As Boolean = True
        Public Property AutoResetScaleFactor As Boolean
        Public Property AutoResetScrollPosition As Boolean
        Public Property BindingData As Object
        Public Property BindingLoadBitsPerPixel As Integer
        Public Property BindingRasterCodecs As RasterCodecs
        Public Property BindingSaveBitsPerPixel As Integer
        Public Property BindingSaveImageFormat As RasterImageFormat
        Public Property EnableScrollingInterface As Boolean
        Public Property EnableTimer As Boolean
        Public Property FloaterImage As RasterImage
        Public Property FloaterPosition As Point
        Public Property FloaterVisible As Boolean
        Public Property FrameColor As Color
        Public Property FrameShadowColor As Color
        Public Property FrameShadowSize As SizeF
        Public Property FramesIsPartOfImage As Boolean
        Public Property FrameSize As SizeF
        Public Property HorizontalAlignMode As RasterPaintAlignMode
        Public Property VerticalAlignMode As RasterPaintAlignMode
        Public Property InteractiveMode As RasterViewerInteractiveMode
        Public Property InteractiveRegionCombineMode As RasterRegionCombineMode
        Public Property InteractiveRegionType As RasterViewerInteractiveRegionType
        Public Property MagnifyGlass As RasterMagnifyGlass
        Public Property ScaleFactor As Double
        Public Property ScrollPosition As Point
        Public Property SizeMode As RasterPaintSizeMode
        Public Property SmallScrollChangeRatio As Integer
        Public Property SourceRectangle As Rectangle
        Public Property UseDpi As Boolean
    End Class

End Namespace
