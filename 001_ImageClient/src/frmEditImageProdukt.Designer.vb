<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditImageProdukt
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SplitContainerAuswahl As System.Windows.Forms.SplitContainer

    Friend WithEvents btnOkay As System.Windows.Forms.Button

    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents panelHeader As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents panelHeaderLogo As System.Windows.Forms.Panel
    Friend WithEvents ltBigThumb As Leadtools.WinForms.RasterImageViewer
    Friend WithEvents lblHeaderLogo As System.Windows.Forms.Label
    Friend WithEvents radioSepia As System.Windows.Forms.RadioButton
    Friend WithEvents radioBW As System.Windows.Forms.RadioButton
    Friend WithEvents lblZoomText As System.Windows.Forms.Label
    Friend WithEvents trackZoom As System.Windows.Forms.TrackBar
    Friend WithEvents PanelZoom As System.Windows.Forms.Panel
    Friend WithEvents btnMoveLeft As System.Windows.Forms.Button
    Friend WithEvents btnMoveRight As System.Windows.Forms.Button
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnRotate As System.Windows.Forms.Button
    Friend WithEvents radioFarbe As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboProduktgruppe As System.Windows.Forms.ComboBox
    Friend WithEvents lblProduktgruppe As System.Windows.Forms.Label
    Friend WithEvents cboKategorie As System.Windows.Forms.ComboBox
    Friend WithEvents lblKategorie As System.Windows.Forms.Label
    Friend WithEvents cboFormat As System.Windows.Forms.ComboBox
    Friend WithEvents lblFormat As System.Windows.Forms.Label
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents numAnzahl As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkFit As System.Windows.Forms.CheckBox
    Friend WithEvents btnRotateFrame As System.Windows.Forms.Button
    Friend WithEvents lblAuflösung As System.Windows.Forms.Label
    Friend WithEvents txtAuflösung As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim RasterMagnifyGlass1 As Leadtools.WinForms.RasterMagnifyGlass = New Leadtools.WinForms.RasterMagnifyGlass
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditImageProdukt))
        Me.SplitContainerAuswahl = New System.Windows.Forms.SplitContainer
        Me.ltBigThumb = New Leadtools.WinForms.RasterImageViewer
        Me.btnRotateFrame = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboProduktgruppe = New System.Windows.Forms.ComboBox
        Me.lblProduktgruppe = New System.Windows.Forms.Label
        Me.cboKategorie = New System.Windows.Forms.ComboBox
        Me.lblKategorie = New System.Windows.Forms.Label
        Me.cboFormat = New System.Windows.Forms.ComboBox
        Me.lblFormat = New System.Windows.Forms.Label
        Me.lblAnzahl = New System.Windows.Forms.Label
        Me.numAnzahl = New System.Windows.Forms.NumericUpDown
        Me.chkFit = New System.Windows.Forms.CheckBox
        Me.radioFarbe = New System.Windows.Forms.RadioButton
        Me.btnRotate = New System.Windows.Forms.Button
        Me.PanelZoom = New System.Windows.Forms.Panel
        Me.txtAuflösung = New System.Windows.Forms.Label
        Me.lblAuflösung = New System.Windows.Forms.Label
        Me.btnMoveLeft = New System.Windows.Forms.Button
        Me.btnMoveRight = New System.Windows.Forms.Button
        Me.btnMoveDown = New System.Windows.Forms.Button
        Me.btnMoveUp = New System.Windows.Forms.Button
        Me.lblZoomText = New System.Windows.Forms.Label
        Me.trackZoom = New System.Windows.Forms.TrackBar
        Me.radioSepia = New System.Windows.Forms.RadioButton
        Me.radioBW = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOkay = New System.Windows.Forms.Button
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer
        Me.panelHeader = New System.Windows.Forms.Panel
        Me.lblHeader = New System.Windows.Forms.Label
        Me.panelHeaderLogo = New System.Windows.Forms.Panel
        Me.lblHeaderLogo = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SplitContainerAuswahl.Panel1.SuspendLayout()
        Me.SplitContainerAuswahl.Panel2.SuspendLayout()
        Me.SplitContainerAuswahl.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelZoom.SuspendLayout()
        CType(Me.trackZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        Me.panelHeader.SuspendLayout()
        Me.panelHeaderLogo.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerAuswahl
        '
        Me.SplitContainerAuswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAuswahl.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerAuswahl.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAuswahl.Name = "SplitContainerAuswahl"
        '
        'SplitContainerAuswahl.Panel1
        '
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.ltBigThumb)
        '
        'SplitContainerAuswahl.Panel2
        '
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.btnRotateFrame)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.radioFarbe)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.btnRotate)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.PanelZoom)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.radioSepia)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.radioBW)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.btnCancel)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.btnOkay)
        Me.SplitContainerAuswahl.Size = New System.Drawing.Size(848, 492)
        Me.SplitContainerAuswahl.SplitterDistance = 538
        Me.SplitContainerAuswahl.TabIndex = 128
        '
        'ltBigThumb
        '
        Me.ltBigThumb.AnimateFloater = True
        Me.ltBigThumb.AnimateRegion = True
        Me.ltBigThumb.AutoDisposeImages = True
        Me.ltBigThumb.AutoResetScaleFactor = True
        Me.ltBigThumb.AutoResetScrollPosition = False
        Me.ltBigThumb.AutoScroll = True
        Me.ltBigThumb.BackColor = System.Drawing.Color.FromArgb(133, 133, 133)
        Me.ltBigThumb.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ltBigThumb.BindingData = Nothing
        Me.ltBigThumb.BindingLoadBitsPerPixel = 24
        Me.ltBigThumb.BindingRasterCodecs = Nothing
        Me.ltBigThumb.BindingSaveBitsPerPixel = 24
        Me.ltBigThumb.BindingSaveImageFormat = Leadtools.RasterImageFormat.Jpeg
        Me.ltBigThumb.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ltBigThumb.DoubleBuffer = True
        Me.ltBigThumb.EnableScrollingInterface = False
        Me.ltBigThumb.EnableTimer = False
        Me.ltBigThumb.FloaterImage = Nothing
        Me.ltBigThumb.FloaterPosition = New System.Drawing.Point(0, 0)
        Me.ltBigThumb.FloaterVisible = True
        Me.ltBigThumb.FrameColor = System.Drawing.Color.Black
        Me.ltBigThumb.FrameShadowColor = System.Drawing.Color.FromArgb(128, 0, 0, 0)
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
        Me.ltBigThumb.Size = New System.Drawing.Size(115, 492)
        Me.ltBigThumb.SizeMode = Leadtools.RasterPaintSizeMode.Stretch
        Me.ltBigThumb.SmallScrollChangeRatio = 20
        Me.ltBigThumb.SourceRectangle = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.ltBigThumb.TabIndex = 14
        Me.ltBigThumb.UseDpi = False
        Me.ltBigThumb.VerticalAlignMode = Leadtools.RasterPaintAlignMode.Center
        '
        'btnRotateFrame
        '
        Me.btnRotateFrame.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRotateFrame.Location = New System.Drawing.Point(154, 180)
        Me.btnRotateFrame.Name = "btnRotateFrame"
        Me.btnRotateFrame.Size = New System.Drawing.Size(120, 30)
        Me.btnRotateFrame.TabIndex = 18
        Me.btnRotateFrame.Text = "Auschnitt drehen"
        Me.btnRotateFrame.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboProduktgruppe)
        Me.GroupBox1.Controls.Add(Me.lblProduktgruppe)
        Me.GroupBox1.Controls.Add(Me.cboKategorie)
        Me.GroupBox1.Controls.Add(Me.lblKategorie)
        Me.GroupBox1.Controls.Add(Me.cboFormat)
        Me.GroupBox1.Controls.Add(Me.lblFormat)
        Me.GroupBox1.Controls.Add(Me.lblAnzahl)
        Me.GroupBox1.Controls.Add(Me.numAnzahl)
        Me.GroupBox1.Controls.Add(Me.chkFit)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(15, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(287, 143)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Formatauswahl"
        '
        'cboProduktgruppe
        '
        Me.cboProduktgruppe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProduktgruppe.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProduktgruppe.FormattingEnabled = True
        Me.cboProduktgruppe.Location = New System.Drawing.Point(109, 21)
        Me.cboProduktgruppe.Name = "cboProduktgruppe"
        Me.cboProduktgruppe.Size = New System.Drawing.Size(170, 24)
        Me.cboProduktgruppe.TabIndex = 14
        '
        'lblProduktgruppe
        '
        Me.lblProduktgruppe.AutoSize = True
        Me.lblProduktgruppe.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduktgruppe.Location = New System.Drawing.Point(8, 24)
        Me.lblProduktgruppe.Name = "lblProduktgruppe"
        Me.lblProduktgruppe.Size = New System.Drawing.Size(100, 16)
        Me.lblProduktgruppe.TabIndex = 13
        Me.lblProduktgruppe.Text = "Produktgruppe:"
        '
        'cboKategorie
        '
        Me.cboKategorie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKategorie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboKategorie.FormattingEnabled = True
        Me.cboKategorie.Location = New System.Drawing.Point(109, 54)
        Me.cboKategorie.Name = "cboKategorie"
        Me.cboKategorie.Size = New System.Drawing.Size(170, 24)
        Me.cboKategorie.TabIndex = 12
        '
        'lblKategorie
        '
        Me.lblKategorie.AutoSize = True
        Me.lblKategorie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKategorie.Location = New System.Drawing.Point(8, 54)
        Me.lblKategorie.Name = "lblKategorie"
        Me.lblKategorie.Size = New System.Drawing.Size(69, 16)
        Me.lblKategorie.TabIndex = 11
        Me.lblKategorie.Text = "Kategorie:"
        '
        'cboFormat
        '
        Me.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFormat.FormattingEnabled = True
        Me.cboFormat.Location = New System.Drawing.Point(109, 83)
        Me.cboFormat.Name = "cboFormat"
        Me.cboFormat.Size = New System.Drawing.Size(170, 24)
        Me.cboFormat.TabIndex = 6
        '
        'lblFormat
        '
        Me.lblFormat.AutoSize = True
        Me.lblFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormat.Location = New System.Drawing.Point(8, 86)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Size = New System.Drawing.Size(53, 16)
        Me.lblFormat.TabIndex = 5
        Me.lblFormat.Text = "Format:"
        '
        'lblAnzahl
        '
        Me.lblAnzahl.AutoSize = True
        Me.lblAnzahl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnzahl.Location = New System.Drawing.Point(172, 117)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(48, 16)
        Me.lblAnzahl.TabIndex = 7
        Me.lblAnzahl.Text = "Anzahl"
        '
        'numAnzahl
        '
        Me.numAnzahl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numAnzahl.Location = New System.Drawing.Point(236, 115)
        Me.numAnzahl.Name = "numAnzahl"
        Me.numAnzahl.Size = New System.Drawing.Size(43, 22)
        Me.numAnzahl.TabIndex = 8
        Me.numAnzahl.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkFit
        '
        Me.chkFit.AutoSize = True
        Me.chkFit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFit.Location = New System.Drawing.Point(11, 115)
        Me.chkFit.Name = "chkFit"
        Me.chkFit.Size = New System.Drawing.Size(108, 20)
        Me.chkFit.TabIndex = 10
        Me.chkFit.Text = "Ganzes Motiv"
        Me.chkFit.UseVisualStyleBackColor = True
        '
        'radioFarbe
        '
        Me.radioFarbe.AutoSize = True
        Me.radioFarbe.Location = New System.Drawing.Point(172, 152)
        Me.radioFarbe.Name = "radioFarbe"
        Me.radioFarbe.Size = New System.Drawing.Size(52, 17)
        Me.radioFarbe.TabIndex = 16
        Me.radioFarbe.TabStop = True
        Me.radioFarbe.Text = "Farbe"
        Me.radioFarbe.UseVisualStyleBackColor = True
        '
        'btnRotate
        '
        Me.btnRotate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRotate.Location = New System.Drawing.Point(15, 180)
        Me.btnRotate.Name = "btnRotate"
        Me.btnRotate.Size = New System.Drawing.Size(120, 30)
        Me.btnRotate.TabIndex = 15
        Me.btnRotate.Text = "Bild drehen"
        Me.btnRotate.UseVisualStyleBackColor = True
        '
        'PanelZoom
        '
        Me.PanelZoom.Controls.Add(Me.txtAuflösung)
        Me.PanelZoom.Controls.Add(Me.lblAuflösung)
        Me.PanelZoom.Controls.Add(Me.btnMoveLeft)
        Me.PanelZoom.Controls.Add(Me.btnMoveRight)
        Me.PanelZoom.Controls.Add(Me.btnMoveDown)
        Me.PanelZoom.Controls.Add(Me.btnMoveUp)
        Me.PanelZoom.Controls.Add(Me.lblZoomText)
        Me.PanelZoom.Controls.Add(Me.trackZoom)
        Me.PanelZoom.Location = New System.Drawing.Point(15, 231)
        Me.PanelZoom.Name = "PanelZoom"
        Me.PanelZoom.Size = New System.Drawing.Size(287, 164)
        Me.PanelZoom.TabIndex = 14
        '
        'txtAuflösung
        '
        Me.txtAuflösung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAuflösung.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAuflösung.Location = New System.Drawing.Point(83, 54)
        Me.txtAuflösung.Name = "txtAuflösung"
        Me.txtAuflösung.Size = New System.Drawing.Size(166, 20)
        Me.txtAuflösung.TabIndex = 19
        Me.txtAuflösung.Text = "Auflösung:"
        '
        'lblAuflösung
        '
        Me.lblAuflösung.AutoSize = True
        Me.lblAuflösung.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAuflösung.Location = New System.Drawing.Point(8, 54)
        Me.lblAuflösung.Name = "lblAuflösung"
        Me.lblAuflösung.Size = New System.Drawing.Size(70, 16)
        Me.lblAuflösung.TabIndex = 18
        Me.lblAuflösung.Text = "Auflösung:"
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.BackgroundImage = CType(resources.GetObject("btnMoveLeft.BackgroundImage"), System.Drawing.Image)
        Me.btnMoveLeft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMoveLeft.Location = New System.Drawing.Point(57, 115)
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.Size = New System.Drawing.Size(28, 28)
        Me.btnMoveLeft.TabIndex = 17
        Me.btnMoveLeft.UseVisualStyleBackColor = True
        '
        'btnMoveRight
        '
        Me.btnMoveRight.BackgroundImage = CType(resources.GetObject("btnMoveRight.BackgroundImage"), System.Drawing.Image)
        Me.btnMoveRight.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMoveRight.Location = New System.Drawing.Point(125, 115)
        Me.btnMoveRight.Name = "btnMoveRight"
        Me.btnMoveRight.Size = New System.Drawing.Size(28, 28)
        Me.btnMoveRight.TabIndex = 16
        Me.btnMoveRight.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        Me.btnMoveDown.BackgroundImage = CType(resources.GetObject("btnMoveDown.BackgroundImage"), System.Drawing.Image)
        Me.btnMoveDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMoveDown.Location = New System.Drawing.Point(91, 128)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(28, 28)
        Me.btnMoveDown.TabIndex = 15
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        Me.btnMoveUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMoveUp.Image = CType(resources.GetObject("btnMoveUp.Image"), System.Drawing.Image)
        Me.btnMoveUp.Location = New System.Drawing.Point(91, 93)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(28, 28)
        Me.btnMoveUp.TabIndex = 14
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'lblZoomText
        '
        Me.lblZoomText.AutoSize = True
        Me.lblZoomText.Location = New System.Drawing.Point(8, 0)
        Me.lblZoomText.Name = "lblZoomText"
        Me.lblZoomText.Size = New System.Drawing.Size(46, 13)
        Me.lblZoomText.TabIndex = 13
        Me.lblZoomText.Text = "Zoomen"
        '
        'trackZoom
        '
        Me.trackZoom.Location = New System.Drawing.Point(0, 16)
        Me.trackZoom.Maximum = 99
        Me.trackZoom.Minimum = 1
        Me.trackZoom.Name = "trackZoom"
        Me.trackZoom.Size = New System.Drawing.Size(279, 45)
        Me.trackZoom.TabIndex = 12
        Me.trackZoom.Value = 1
        '
        'radioSepia
        '
        Me.radioSepia.AutoSize = True
        Me.radioSepia.Location = New System.Drawing.Point(122, 152)
        Me.radioSepia.Name = "radioSepia"
        Me.radioSepia.Size = New System.Drawing.Size(52, 17)
        Me.radioSepia.TabIndex = 11
        Me.radioSepia.TabStop = True
        Me.radioSepia.Text = "Sepia"
        Me.radioSepia.UseVisualStyleBackColor = True
        '
        'radioBW
        '
        Me.radioBW.AutoSize = True
        Me.radioBW.Location = New System.Drawing.Point(16, 152)
        Me.radioBW.Name = "radioBW"
        Me.radioBW.Size = New System.Drawing.Size(100, 17)
        Me.radioBW.TabIndex = 10
        Me.radioBW.TabStop = True
        Me.radioBW.Text = "Schwarz/Weiss"
        Me.radioBW.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(16, 450)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(120, 30)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOkay
        '
        Me.btnOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOkay.Location = New System.Drawing.Point(15, 414)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.Size = New System.Drawing.Size(120, 30)
        Me.btnOkay.TabIndex = 1
        Me.btnOkay.Text = "Ok"
        Me.btnOkay.UseVisualStyleBackColor = True
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.BackColor = System.Drawing.Color.White
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        Me.SplitContainerMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainerMain.Panel1.Controls.Add(Me.panelHeader)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.SplitContainerAuswahl)
        Me.SplitContainerMain.Size = New System.Drawing.Size(848, 578)
        Me.SplitContainerMain.SplitterDistance = 82
        Me.SplitContainerMain.TabIndex = 132
        '
        'panelHeader
        '
        Me.panelHeader.BackColor = System.Drawing.Color.Transparent
        Me.panelHeader.Controls.Add(Me.lblHeader)
        Me.panelHeader.Controls.Add(Me.panelHeaderLogo)
        Me.panelHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelHeader.Location = New System.Drawing.Point(0, 0)
        Me.panelHeader.Name = "panelHeader"
        Me.panelHeader.Size = New System.Drawing.Size(848, 82)
        Me.panelHeader.TabIndex = 55
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Black
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(653, 82)
        Me.lblHeader.TabIndex = 26
        Me.lblHeader.Text = "Bestellsoftware"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panelHeaderLogo
        '
        Me.panelHeaderLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.panelHeaderLogo.Controls.Add(Me.lblHeaderLogo)
        Me.panelHeaderLogo.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelHeaderLogo.Location = New System.Drawing.Point(653, 0)
        Me.panelHeaderLogo.Name = "panelHeaderLogo"
        Me.panelHeaderLogo.Size = New System.Drawing.Size(195, 82)
        Me.panelHeaderLogo.TabIndex = 32
        '
        'lblHeaderLogo
        '
        Me.lblHeaderLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeaderLogo.Location = New System.Drawing.Point(0, 0)
        Me.lblHeaderLogo.Name = "lblHeaderLogo"
        Me.lblHeaderLogo.Size = New System.Drawing.Size(195, 82)
        Me.lblHeaderLogo.TabIndex = 1
        '
        'frmEditImageProdukt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(848, 578)
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEditImageProdukt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Image"
        Me.SplitContainerAuswahl.Panel1.ResumeLayout(False)
        Me.SplitContainerAuswahl.Panel2.ResumeLayout(False)
        Me.SplitContainerAuswahl.Panel2.PerformLayout()
        Me.SplitContainerAuswahl.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelZoom.ResumeLayout(False)
        Me.PanelZoom.PerformLayout()
        CType(Me.trackZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        Me.SplitContainerMain.ResumeLayout(False)
        Me.panelHeader.ResumeLayout(False)
        Me.panelHeaderLogo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
