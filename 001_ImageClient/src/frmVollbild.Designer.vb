Imports Leadtools.Codecs
Imports Leadtools.WinForms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVollbild
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim RasterMagnifyGlass1 As Leadtools.WinForms.RasterMagnifyGlass = New Leadtools.WinForms.RasterMagnifyGlass
        Me.ltBigThumb = New Leadtools.WinForms.RasterImageViewer
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'ltBigThumb
        '
        Me.ltBigThumb.AnimateFloater = True
        Me.ltBigThumb.AnimateRegion = True
        Me.ltBigThumb.AutoDisposeImages = True
        Me.ltBigThumb.AutoResetScaleFactor = True
        Me.ltBigThumb.AutoResetScrollPosition = False
        Me.ltBigThumb.AutoScroll = True
        Me.ltBigThumb.BackColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.ltBigThumb.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ltBigThumb.BindingData = Nothing
        Me.ltBigThumb.BindingLoadBitsPerPixel = 24
        Me.ltBigThumb.BindingRasterCodecs = Nothing
        Me.ltBigThumb.BindingSaveBitsPerPixel = 24
        Me.ltBigThumb.BindingSaveImageFormat = Leadtools.RasterImageFormat.Jpeg
        Me.ltBigThumb.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ltBigThumb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ltBigThumb.DoubleBuffer = True
        Me.ltBigThumb.EnableScrollingInterface = False
        Me.ltBigThumb.EnableTimer = False
        Me.ltBigThumb.FloaterImage = Nothing
        Me.ltBigThumb.FloaterPosition = New System.Drawing.Point(0, 0)
        Me.ltBigThumb.FloaterVisible = True
        Me.ltBigThumb.FrameColor = System.Drawing.Color.Black
        Me.ltBigThumb.FrameShadowColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ltBigThumb.FrameShadowSize = New System.Drawing.SizeF(0.0!, 0.0!)
        Me.ltBigThumb.FramesIsPartOfImage = True
        Me.ltBigThumb.FrameSize = New System.Drawing.SizeF(0.0!, 0.0!)
        Me.ltBigThumb.HorizontalAlignMode = Leadtools.RasterPaintAlignMode.Center
        Me.ltBigThumb.Image = Nothing
        Me.ltBigThumb.InteractiveMode = Leadtools.WinForms.RasterViewerInteractiveMode.None
        Me.ltBigThumb.InteractiveRegionCombineMode = Leadtools.RasterRegionCombineMode.Set
        Me.ltBigThumb.InteractiveRegionType = Leadtools.WinForms.RasterViewerInteractiveRegionType.Rectangle
        Me.ltBigThumb.Location = New System.Drawing.Point(0, 0)
        RasterMagnifyGlass1.Border3DStyle = System.Windows.Forms.Border3DStyle.Raised
        RasterMagnifyGlass1.BorderColor = System.Drawing.Color.Black
        RasterMagnifyGlass1.BorderWidth = 1
        RasterMagnifyGlass1.Crosshair = Leadtools.WinForms.RasterMagnifyGlassCrosshair.Fine
        RasterMagnifyGlass1.CrosshairColor = System.Drawing.Color.Black
        RasterMagnifyGlass1.CrosshairWidth = 1
        RasterMagnifyGlass1.RoundRectangleEllipseSize = New System.Drawing.Size(20, 20)
        RasterMagnifyGlass1.ScaleFactor = 2.0!
        RasterMagnifyGlass1.Shape = Leadtools.WinForms.RasterMagnifyGlassShape.Ellipse
        RasterMagnifyGlass1.Size = New System.Drawing.Size(150, 150)
        Me.ltBigThumb.MagnifyGlass = RasterMagnifyGlass1
        Me.ltBigThumb.Name = "ltBigThumb"
        Me.ltBigThumb.ScaleFactor = 1.0R
        Me.ltBigThumb.ScrollPosition = New System.Drawing.Point(0, 0)
        Me.ltBigThumb.Size = New System.Drawing.Size(284, 264)
        Me.ltBigThumb.SizeMode = Leadtools.RasterPaintSizeMode.Stretch
        Me.ltBigThumb.SmallScrollChangeRatio = 20
        Me.ltBigThumb.SourceRectangle = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.ltBigThumb.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.ltBigThumb, "Zum Schließen des Fensters klicken Sie mit der Maus auf das Bild.")
        Me.ltBigThumb.UseDpi = False
        Me.ltBigThumb.VerticalAlignMode = Leadtools.RasterPaintAlignMode.Center
        '
        'frmVollbild
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 264)
        Me.Controls.Add(Me.ltBigThumb)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVollbild"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmVollbild"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ltBigThumb As Leadtools.WinForms.RasterImageViewer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
