' Lets the user choose the print product, number of prints, fit mode, colour mode, rotation and
' crop frame for one image, at index gEditpwImagexOrdersIndex of pwImagesOrder when
' aktpwImagesOrder is set and of pwImages otherwise. Load fills the product combos from
' xdocProduktKategorie, loads the image into the ltBigThumb viewer and restores the saved
' settings. The crop frame is kept in PrintRecArea in viewer pixels. GetRectangle sizes it to the
' format's proportions, the zoom bar, mouse drag and arrow buttons change it, and ShowCropArea
' redraws it on a transparent PictureBox laid over the viewer. OK converts the frame to image
' pixels, writes everything back to the same entry and, for order entries, rebuilds the 160-pixel
' preview thumbnail.
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports Leadtools
Imports Leadtools.Codecs
Imports Leadtools.ImageProcessing
Imports Leadtools.ImageProcessing.Color

Imports System.Xml
Imports System.Drawing.drawing2D
Imports Leadtools.WinForms


''' <summary>
''' The caller learns the outcome through DialogResult: OK from the OK button, Abort from Cancel or
''' from a failed load.
''' </summary>
Public Class frmEditImageProdukt
    ''' <summary>
    ''' Overlay PictureBox docked inside ltBigThumb. It receives the mouse events for dragging and
    ''' shows the dimmed surroundings and the frame drawn by ShowCropArea.
    ''' </summary>
    Dim mPicDim As PictureBox
    Dim mOldCursor As Cursor
    Dim mPos As Point
    ''' <summary>
    ''' Current crop frame in viewer (physical) coordinates. CheckQuality and the OK button convert
    ''' it to image pixels with a Transformer built from the viewer's Transform.
    ''' </summary>
    Dim PrintRecArea As Rectangle
    ''' <summary>
    ''' Frame as computed by GetRectangle at the lowest zoom. trackZoom_Scroll scales and centres
    ''' from this in both of its branches, so a dragged position is not kept across a zoom change.
    ''' </summary>
    Dim PrintRecAreaDefault As Rectangle
    ''' <summary>
    ''' Format proportions used for the frame. Load and cboFormat_SelectedIndexChanged orient them
    ''' so the longer side follows the image's longer side, and btnRotateFrame_Click swaps them.
    ''' </summary>
    Dim lThumbWidth As Integer
    Dim lThumbHeight As Integer
    ''' <summary>
    ''' Set by GetRectangle outside fit mode: True when the format gave both sizes, and only then
    ''' does ShowCropArea draw the red outline.
    ''' </summary>
    Dim lbShowFrame As Boolean
    ''' <summary>
    ''' Last mouse position seen while dragging; each MouseMove shifts the frame by the difference
    ''' to it.
    ''' </summary>
    Dim old_e As New Point
    ''' <summary>
    ''' Copy of the image as loaded, taken before rotation or any colour effect. The colour radio
    ''' handlers rebuild the view from it and reapply lRotate.
    ''' </summary>
    Dim OrgImage As RasterImage
    Dim lFarbWert As modImageOrder.FarbWerte
    ''' <summary>
    ''' Number of single LeadRotate steps applied to the shown image. btnRotate_Click keeps it
    ''' between 0 and 3, and it is saved with the entry.
    ''' </summary>
    Dim lRotate As Integer

    ''' <summary>
    ''' Everything up to the caption block runs inside one Try; any failure there, for example the
    ''' image failing to load, sets Abort and closes the form. The inner Try blocks let header,
    ''' combo and colour setup fail without closing the dialog.
    ''' </summary>
    Private Sub frmEditImageProdukt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim codecs As RasterCodecs
        Dim CropRec As Rectangle
        Dim CropScale As Integer

        Try
            Me.Icon = modGeneralFunctions.ProgrammIcon
            SplitContainerMain.PerformLayout()
            codecs = New RasterCodecs

            Me.BackColor = gBackcolor
            lblZoomText.ForeColor = gTextFeldColor
            radioBW.ForeColor = gTextFeldColor
            radioSepia.ForeColor = gTextFeldColor
            radioFarbe.ForeColor = gTextFeldColor

            SplitContainerAuswahl.BackColor = gBackcolor
            SplitContainerAuswahl.Panel1.BackColor = Color.DarkGray
            SplitContainerAuswahl.Panel2.BackColor = gBackcolor

            SplitContainerMain.BackColor = gBackcolor
            SplitContainerMain.Panel1.BackColor = gBackcolor
            SplitContainerMain.Panel2.BackColor = gBackcolor

            Try
                modGeneralFunctions.SetFormHeader(panelHeader, panelHeaderLogo, lblHeaderLogo, lblHeader)
            Catch ex As Exception

            End Try

            Try
                lblFormat.ForeColor = gTextFeldColor
                lblAnzahl.ForeColor = gTextFeldColor
                lblProduktgruppe.ForeColor = gTextFeldColor
                lblKategorie.ForeColor = gTextFeldColor
                chkFit.ForeColor = gTextFeldColor
                GroupBox1.BackColor = gBackcolor
                GroupBox1.ForeColor = gTextFeldColor
                ' SetProduktgruppe fills the group list and selects its first item. If that raises
                ' cboProduktgruppe.SelectedIndexChanged, the category and format lists are built
                ' as well.
                SetProduktgruppe()

                ' With no group in the product XML, the group and category controls are hidden.
                ' SetFormat with an empty group and category then lists the products whose
                ' Produktgruppe and Kategorie attributes are both empty or missing.
                If cboProduktgruppe.Items.Count = 0 Then
                    lblProduktgruppe.Visible = False
                    cboProduktgruppe.Visible = False
                    cboKategorie.Visible = False
                    lblKategorie.Visible = False

                    SetFormat("", "", "")
                End If
            Catch ex As Exception

            End Try


            ' An all-zero CropRec means no saved crop. OK stores this value for fitted order
            ' images, and the restore step below skips it.
            CropRec = New Rectangle(0, 0, 0, 0)
            ' Order entries load from InternalFullPath and other entries from SrcImagePath; both
            ' branches then read the same set of settings.
            If aktpwImagesOrder Then
                ltBigThumb.Image = codecs.Load(pwImagesOrder(gEditpwImagexOrdersIndex).InternalFullPath)
                cboProduktgruppe.Text = pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Produktgruppe
                cboKategorie.Text = pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Kategorie
                cboFormat.Text = pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Formatname
                numAnzahl.Value = pwImagesOrder(gEditpwImagexOrdersIndex).NoOfPrintsPerImage
                chkFit.Checked = pwImagesOrder(gEditpwImagexOrdersIndex).Fit
                CropRec = pwImagesOrder(gEditpwImagexOrdersIndex).CropRec
                CropScale = pwImagesOrder(gEditpwImagexOrdersIndex).CropScale
                lFarbWert = pwImagesOrder(gEditpwImagexOrdersIndex).FarbWert
                lRotate = pwImagesOrder(gEditpwImagexOrdersIndex).Rotate
            Else
                ltBigThumb.Image = codecs.Load(pwImages(gEditpwImagexOrdersIndex).SrcImagePath)
                cboProduktgruppe.Text = pwImages(gEditpwImagexOrdersIndex).Produkt.Produktgruppe
                cboKategorie.Text = pwImages(gEditpwImagexOrdersIndex).Produkt.Kategorie
                cboFormat.Text = pwImages(gEditpwImagexOrdersIndex).Produkt.Formatname
                numAnzahl.Value = pwImages(gEditpwImagexOrdersIndex).NoOfPrintsPerImage
                chkFit.Checked = pwImages(gEditpwImagexOrdersIndex).fit
                CropRec = pwImages(gEditpwImagexOrdersIndex).CropRec
                CropScale = pwImages(gEditpwImagexOrdersIndex).CropScale
                lFarbWert = pwImages(gEditpwImagexOrdersIndex).FarbWert
                lRotate = pwImages(gEditpwImagexOrdersIndex).Rotate
            End If
            Try
                ' OrgImage is filled here, before the LeadRotate call below, so it holds the
                ' unrotated, uncoloured image for the colour handlers.
                LeadClone(OrgImage, ltBigThumb.Image)
            Catch ex As Exception
            End Try

            'PicBox erstellen und in ltbigThumb einfügen

            mPicDim = New PictureBox
            mPicDim.BorderStyle = BorderStyle.Fixed3D
            mPicDim.Dock = DockStyle.Fill
            mPicDim.BackColor = Color.Transparent
            mPicDim.Dock = DockStyle.Fill

            ' The handlers are attached to the overlay because it covers the whole viewer and
            ' receives the mouse input.
            AddHandler mPicDim.MouseDown, AddressOf mPicDim_MouseDown
            AddHandler mPicDim.MouseMove, AddressOf mPicDim_MouseMove
            AddHandler mPicDim.MouseUp, AddressOf mPicDim_MouseUp


            ltBigThumb.Controls.Add(mPicDim)

            With ltBigThumb
                ' Reapplies the saved number of rotation steps to the freshly loaded image.
                LeadRotate(.Image, lRotate)
            End With
            ' Gets the format size for the entry's product; zero in either dimension means the
            ' format gives no proportions.
            GetWithHeight(If(aktpwImagesOrder, pwImagesOrder(gEditpwImagexOrdersIndex).Produkt, pwImages(gEditpwImagexOrdersIndex).Produkt), lThumbWidth, lThumbHeight)

            ' Without proportions the frame takes the image's own size. Otherwise the format is
            ' turned to match the image: for a format of 100 x 150 and a 3000 x 2000 image, the
            ' image is wider, so lThumbWidth becomes 150 and lThumbHeight 100. A square image is
            ' treated as portrait here.
            If lThumbWidth = 0 Or lThumbHeight = 0 Then
                lThumbWidth = ltBigThumb.Image.Width
                lThumbHeight = ltBigThumb.Image.Height
            Else
                If ltBigThumb.Image.Width > ltBigThumb.Image.Height Then
                    If lThumbWidth < lThumbHeight Then
                        Dim lHelp As Integer
                        lHelp = lThumbWidth
                        lThumbWidth = lThumbHeight
                        lThumbHeight = lHelp
                    End If
                Else
                    If lThumbWidth > lThumbHeight Then
                        Dim lHelp As Integer
                        lHelp = lThumbWidth
                        lThumbWidth = lThumbHeight
                        lThumbHeight = lHelp
                    End If
                End If
            End If
            ' Builds the default frame, or the fitted view, for the oriented format before any
            ' saved crop is applied.
            GetRectangle(lThumbWidth, lThumbHeight)


            Try
                ' A saved crop is stored in image pixels, so it is mapped back to viewer pixels
                ' with the viewer's current transform and replaces the default frame.
                ' PrintRecAreaDefault keeps the GetRectangle value, so a later zoom change starts
                ' from that default.
                If CropRec.Height > 0 And CropRec.Width > 0 Then
                    Dim MyTransfomer As Leadtools.Transformer
                    MyTransfomer = New Leadtools.Transformer(Me.ltBigThumb.Transform)
                    Dim physiRec As System.Drawing.RectangleF = MyTransfomer.RectangleToPhysical(CropRec)
                    PrintRecArea.X = CInt(physiRec.X)
                    PrintRecArea.Y = CInt(physiRec.Y)
                    PrintRecArea.Width = CInt(physiRec.Width)
                    PrintRecArea.Height = CInt(physiRec.Height)
                    ShowCropArea(lbShowFrame)
                    ' Setting Value from code does not raise Scroll, so the restored frame is not
                    ' recomputed from the default.
                    trackZoom.Value = CropScale
                End If
            Catch ex As Exception
            End Try

            Try
                ' SetRadioEnable checks and disables the button of the saved colour mode. If that
                ' changes a button's checked state, its CheckedChanged handler rebuilds the image
                ' from OrgImage and applies the effect.
                Select Case lFarbWert
                    Case modImageOrder.FarbWerte.BW
                        SetRadioEnable(False, True, True)
                    Case modImageOrder.FarbWerte.Farbe
                        SetRadioEnable(True, True, False)
                    Case modImageOrder.FarbWerte.Sepia
                        SetRadioEnable(True, False, True)
                End Select
            Catch ex As Exception

            End Try

        Catch ex As Exception
            DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
        End Try
        ' Localised captions: each control's current text is passed to SetClientText with its key
        ' under /ClientText/Client. An exception skips every caption after it.
        Try

            Dim ltHelp As System.Windows.Forms.Button

            ltHelp = btnCancel
            SetClientText(ltHelp.Text, "/ClientText/Client/Cancel")

            Dim ltHelpL As System.Windows.Forms.Label

            ltHelpL = lblAnzahl
            SetClientText(ltHelpL.Text, "/ClientText/Client/NoOfPrints")

            ltHelpL = lblFormat
            SetClientText(ltHelpL.Text, "/ClientText/Client/Format")

            ltHelpL = lblKategorie
            SetClientText(ltHelpL.Text, "/ClientText/Client/Category")

            ltHelpL = lblProduktgruppe
            SetClientText(ltHelpL.Text, "/ClientText/Client/Productgroup")

            ltHelp = btnOkay
            SetClientText(ltHelp.Text, "/ClientText/Client/Ok")

            ltHelp = btnRotate
            SetClientText(ltHelp.Text, "/ClientText/Client/EditRotate")

            ltHelpL = lblHeader
            SetClientText(ltHelpL.Text, "/ClientText/Client/EditHeader")

            ltHelpL = lblZoomText
            SetClientText(ltHelpL.Text, "/ClientText/Client/EditZoom")

            Dim ltHelpR As System.Windows.Forms.RadioButton

            ltHelpR = radioBW
            SetClientText(ltHelpR.Text, "/ClientText/Client/EditBW")

            ltHelpR = radioFarbe
            SetClientText(ltHelpR.Text, "/ClientText/Client/EditColor")

            ltHelpR = radioSepia
            SetClientText(ltHelpR.Text, "/ClientText/Client/EditSepia")

            Dim ltHelpC As System.Windows.Forms.CheckBox

            ltHelpC = chkFit
            SetClientText(ltHelpC.Text, "/ClientText/Client/Fit")

            Dim ltHelpG As System.Windows.Forms.GroupBox

            ltHelpG = GroupBox1
            SetClientText(ltHelpG.Text, "/ClientText/Client/SelectFormat")

            ltHelpL = lblAuflösung
            SetClientText(ltHelpL.Text, "/ClientText/Client/BasketResolution")

        Catch ex As Exception

        End Try

        MOUSEDEFAULT()


    End Sub
    ''' <summary>
    ''' Cancel writes nothing back to the image entry and returns Abort.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Close()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Settings are written back to the entry only here. The frame is converted from viewer to
    ''' image pixels with the viewer's transform, so CropRec is relative to the image as currently
    ''' shown, rotation included. Errors are swallowed, and the dialog returns OK whether or not the
    ''' write-back succeeded.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        Dim CropImage As System.Drawing.RectangleF
        Dim MyTransfomer As Leadtools.Transformer
        Dim Scale As Double
        Try
            MyTransfomer = New Leadtools.Transformer(Me.ltBigThumb.Transform)
            CropImage = New System.Drawing.RectangleF(PrintRecArea.X, PrintRecArea.Y, PrintRecArea.Width, PrintRecArea.Height)
            CropImage = MyTransfomer.RectangleToLogical(CropImage)

            Try
                Dim CropRec As Rectangle
                Dim rectInt As Rectangle
                CropRec = New Rectangle(CInt(CropImage.X), CInt(CropImage.Y), CInt(CropImage.Width), CInt(CropImage.Height))

                If aktpwImagesOrder Then
                    'Updatefelder
                    pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Formatname = cboFormat.Text
                    pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Kategorie = cboKategorie.Text
                    pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Produktgruppe = cboProduktgruppe.Text
                    ' ProduktID is looked up again from the three combo texts, so it always
                    ' matches what the dialog shows.
                    pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.ProduktID = GetProduktID(cboProduktgruppe.Text, cboKategorie.Text, cboFormat.Text)
                    pwImagesOrder(gEditpwImagexOrdersIndex).NoOfPrintsPerImage = CInt(numAnzahl.Value)
                    pwImagesOrder(gEditpwImagexOrdersIndex).Fit = chkFit.Checked
                    pwImagesOrder(gEditpwImagexOrdersIndex).CropRec = CropRec
                    pwImagesOrder(gEditpwImagexOrdersIndex).CropScale = trackZoom.Value
                    pwImagesOrder(gEditpwImagexOrdersIndex).FarbWert = lFarbWert
                    pwImagesOrder(gEditpwImagexOrdersIndex).Rotate = lRotate

                    ' Only order entries get a new preview. In fit mode the whole image is scaled
                    ' so its longer side is 160 pixels, and LeadFitImage then fits it to the
                    ' format size; for example, a 3000 x 2000 image gives Scale 160 / 3000 and 160
                    ' x 107 before fitting. CropRec and CropImageRec are cleared, so a later load
                    ' shows no saved crop.
                    If pwImagesOrder(gEditpwImagexOrdersIndex).Fit Then
                        If ltBigThumb.Image.Width > ltBigThumb.Image.Height Then
                            Scale = 160 / ltBigThumb.Image.Width
                        Else
                            Scale = 160 / ltBigThumb.Image.Height
                        End If
                        With ltBigThumb
                            LeadResize(.Image, CInt(ltBigThumb.Image.Width * Scale), CInt(ltBigThumb.Image.Height * Scale))
                            LeadFitImage(.Image, lThumbWidth, lThumbHeight)
                        End With
                        ' ImThumbnailPrev is built from the viewer image, so it includes the
                        ' chosen rotation and colour effect.
                        pwImagesOrder(gEditpwImagexOrdersIndex).ImThumbnailPrev = System.Drawing.Image.FromHbitmap(ltBigThumb.Image.ToHBitmap)
                        rectInt = New Rectangle(0, 0, 0, 0)
                        pwImagesOrder(gEditpwImagexOrdersIndex).CropRec = rectInt
                        pwImagesOrder(gEditpwImagexOrdersIndex).CropImageRec = rectInt
                    Else
                        ' Without fit, the viewer image is first cut to the saved CropRec and then
                        ' scaled so its longer side is 160; a 1200 x 800 crop becomes 160 x 107.
                        With ltBigThumb
                            LeadCrop(.Image, pwImagesOrder(gEditpwImagexOrdersIndex).CropRec)
                        End With
                        If ltBigThumb.Image.Width > ltBigThumb.Image.Height Then
                            Scale = 160 / ltBigThumb.Image.Width
                        Else
                            Scale = 160 / ltBigThumb.Image.Height
                        End If
                        With ltBigThumb
                            LeadResize(.Image, CInt(ltBigThumb.Image.Width * Scale), CInt(ltBigThumb.Image.Height * Scale))
                        End With
                        Try
                            pwImagesOrder(gEditpwImagexOrdersIndex).ImThumbnailPrev = System.Drawing.Image.FromHbitmap(ltBigThumb.Image.ToHBitmap)
                        Catch ex As Exception
                        End Try
                    End If

                Else
                    'Updatefelder
                    pwImages(gEditpwImagexOrdersIndex).Produkt.Formatname = cboFormat.Text
                    ' For entries outside the order only the fields are updated; no preview is
                    ' built here.
                    pwImages(gEditpwImagexOrdersIndex).Produkt.Kategorie = cboKategorie.Text
                    pwImages(gEditpwImagexOrdersIndex).Produkt.Produktgruppe = cboProduktgruppe.Text
                    pwImages(gEditpwImagexOrdersIndex).Produkt.ProduktID = GetProduktID(cboProduktgruppe.Text, cboKategorie.Text, cboFormat.Text)
                    pwImages(gEditpwImagexOrdersIndex).NoOfPrintsPerImage = CInt(numAnzahl.Value)
                    pwImages(gEditpwImagexOrdersIndex).fit = chkFit.Checked
                    pwImages(gEditpwImagexOrdersIndex).CropRec = CropRec
                    pwImages(gEditpwImagexOrdersIndex).CropScale = trackZoom.Value
                    pwImages(gEditpwImagexOrdersIndex).FarbWert = lFarbWert
                    pwImages(gEditpwImagexOrdersIndex).Rotate = lRotate
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Shadows Function TranslateZoomMousePosition(ByVal coordinates As Point) As Point
    End Function
    ''' <summary>
    ''' Redraws the overlay. A bitmap the size of the viewer is washed with white at alpha 150, and
    ''' the frame is filled with opaque white. MakeTransparent then clears only pixels that are
    ''' exactly opaque white, so the frame shows the image clearly while the surroundings stay
    ''' dimmed. Every redraw also refreshes the quality text through CheckQuality.
    ''' </summary>
    Private Sub ShowCropArea(ByVal showFrame As Boolean)
        Try
            Dim gImage As New System.Drawing.Bitmap(ltBigThumb.Width, ltBigThumb.Height)
            Dim gPic As System.Drawing.Graphics
            gPic = System.Drawing.Graphics.FromImage(gImage)
            With gPic

                .FillRectangle(New SolidBrush(Color.FromArgb(150, 255, 255, 255)), 0, 0, ltBigThumb.Width, ltBigThumb.Height)

                'Rechteck füllen
                .FillRectangle(New SolidBrush(Color.White), PrintRecArea)

                If showFrame Then
                    .DrawRectangle(New Pen(Color.FromArgb(150, 255, 0, 0), 1), PrintRecArea)
                End If

            End With

            gPic.Dispose()

            gImage.MakeTransparent(Color.White)
            ' The overlay holds the bitmap it shows; the previous bitmap is disposed before the
            ' new one replaces it.
            If mPicDim.Image IsNot Nothing Then mPicDim.Image.Dispose()
            mPicDim.Image = mPicDim.BackgroundImage
            mPicDim.Image = gImage
            CheckQuality()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Works in two modes. With chkFit checked, the viewer itself is shaped to the format inside
    ''' Panel1 and the overlay and zoom are switched off. Otherwise the viewer fills the panel, and
    ''' a frame with the format's proportions is placed in PhysicalViewRectangle, the part of the
    ''' viewer the image occupies, as large as fits and centred; it becomes both PrintRecArea and
    ''' PrintRecAreaDefault.
    ''' </summary>
    Private Sub GetRectangle(ByVal ThumbWidth As Integer, ByVal ThumbHeight As Integer)
        Dim lBildBreite As Integer
        Dim lBildHoehe As Integer
        Dim lAusBreite As Integer
        Dim lAusHoehe As Integer
        Dim lRasio As Double
        Dim lImgRasio As Double
        Dim lImgRasioHelp As Double
        Dim lImgRasio2 As Double

        Try
            If Me.chkFit.Checked Then

                Try


                    PanelZoom.Enabled = False
                    trackZoom.Value = trackZoom.Minimum
                    mPicDim.Visible = False
                    ltBigThumb.Dock = DockStyle.None
                    ltBigThumb.Height = SplitContainerAuswahl.Panel1.Height
                    ltBigThumb.Top = 0
                    ltBigThumb.Width = SplitContainerAuswahl.Panel1.Width
                    ltBigThumb.Left = 0

                    ' The viewer takes the format's proportions, ThumbWidth x ThumbHeight.
                    If ThumbHeight > 0 And ThumbWidth > 0 Then
                        ' A wide format takes the full panel width, gets its height from the ratio
                        ' and is centred vertically; if that is taller than the panel, full height
                        ' is used instead and the viewer is centred horizontally. With a 600 x 300
                        ' panel and a 150 x 100 format, height 400 gives Top -50, so the viewer
                        ' becomes 450 x 300 at Left 75.
                        If ThumbWidth > ThumbHeight Then
                            lRasio = ThumbHeight / ThumbWidth
                            ltBigThumb.Height = CInt(ltBigThumb.Width * lRasio)
                            ltBigThumb.Top = CInt((SplitContainerAuswahl.Panel1.Height - ltBigThumb.Height) / 2)
                            If ltBigThumb.Top < 0 Then
                                ltBigThumb.Height = SplitContainerAuswahl.Panel1.Height
                                ltBigThumb.Top = 0
                                lRasio = ThumbWidth / ThumbHeight
                                ltBigThumb.Width = CInt(ltBigThumb.Height * lRasio)
                                ltBigThumb.Left = CInt((SplitContainerAuswahl.Panel1.Width - ltBigThumb.Width) / 2)
                            End If
                        Else
                            ' A tall or square format mirrors the case above: it starts from full
                            ' panel height and falls back to full width when the viewer would be
                            ' wider than the panel.
                            lRasio = ThumbWidth / ThumbHeight
                            ltBigThumb.Width = CInt(ltBigThumb.Height * lRasio)
                            ltBigThumb.Left = CInt((SplitContainerAuswahl.Panel1.Width - ltBigThumb.Width) / 2)
                            If ltBigThumb.Left < 0 Then
                                ltBigThumb.Width = SplitContainerAuswahl.Panel1.Width
                                ltBigThumb.Left = 0
                                lRasio = ThumbHeight / ThumbWidth
                                ltBigThumb.Height = CInt(ltBigThumb.Width * lRasio)
                                ltBigThumb.Top = CInt((SplitContainerAuswahl.Panel1.Height - ltBigThumb.Height) / 2)
                            End If
                        End If
                        ltBigThumb.BackColor = Color.White
                        ltBigThumb.BorderStyle = BorderStyle.FixedSingle
                    End If
                Catch ex As Exception

                End Try

            Else
                PanelZoom.Enabled = True
                ltBigThumb.BackColor = Color.DarkGray
                ltBigThumb.BorderStyle = BorderStyle.FixedSingle
                mPicDim.Visible = True
                mPicDim.Dock = DockStyle.Fill
                ltBigThumb.Dock = DockStyle.Fill

                lImgRasio2 = 0
                lAusBreite = 0
                lAusHoehe = 0
                lImgRasio = 0
                lImgRasioHelp = 0

                lBildBreite = ltBigThumb.Image.Width
                lBildHoehe = ltBigThumb.Image.Height
                lbShowFrame = False
                ' Without format proportions the frame keeps the image's pixel size at 0,0 and
                ' gets no outline.
                If ThumbWidth > 0 And ThumbHeight > 0 Then
                    lBildBreite = ltBigThumb.Image.Width
                    lBildHoehe = ltBigThumb.Image.Height
                    ' lImgRasioHelp is the format ratio divided by the image ratio on one axis,
                    ' that is, the share of the view the frame takes on that axis. A tall format
                    ' gets a frame width of view width times this share, full height, centred
                    ' horizontally. A wide or square format gets a frame height of view height
                    ' times the share, full width, centred vertically.
                    If ThumbWidth < ThumbHeight Then
                        ' muß Breiter sein als hoch
                        lImgRasio2 = ThumbWidth / ThumbHeight
                        lImgRasio = ltBigThumb.Image.Width / ltBigThumb.Image.Height
                        lImgRasioHelp = lImgRasio2 / lImgRasio
                        lBildBreite = CInt(ltBigThumb.PhysicalViewRectangle.Width * lImgRasioHelp)
                        lAusBreite = ltBigThumb.PhysicalViewRectangle.X + CInt((ltBigThumb.PhysicalViewRectangle.Width - lBildBreite) / 2)
                        lBildHoehe = ltBigThumb.PhysicalViewRectangle.Height
                        lAusHoehe = ltBigThumb.PhysicalViewRectangle.Y
                    Else
                        lImgRasio = ltBigThumb.Image.Height / ltBigThumb.Image.Width
                        lImgRasio2 = ThumbHeight / ThumbWidth
                        lImgRasioHelp = lImgRasio2 / lImgRasio
                        lAusBreite = ltBigThumb.PhysicalViewRectangle.X
                        lBildBreite = ltBigThumb.PhysicalViewRectangle.Width
                        lBildHoehe = CInt(ltBigThumb.PhysicalViewRectangle.Height * lImgRasioHelp)
                        lAusHoehe = ltBigThumb.PhysicalViewRectangle.Y + CInt((ltBigThumb.PhysicalViewRectangle.Height - lBildHoehe) / 2)
                    End If
                    ' A share above 1 means the frame would stick out of the image, so the other
                    ' axis is used instead. For a 100 x 150 format on a 1000 x 2000 image, the
                    ' share is 0.667 / 0.5 = 1.33, so the recomputation gives full width and 1.5 /
                    ' 2 = 0.75 of the view height.
                    If lImgRasioHelp > 1 Then
                        If ThumbHeight <= ThumbWidth Then
                            lImgRasio2 = ThumbWidth / ThumbHeight
                            lImgRasio = ltBigThumb.Image.Width / ltBigThumb.Image.Height
                            lImgRasioHelp = lImgRasio2 / lImgRasio
                            lBildBreite = CInt(ltBigThumb.PhysicalViewRectangle.Width * lImgRasioHelp)
                            lAusBreite = ltBigThumb.PhysicalViewRectangle.X + CInt((ltBigThumb.PhysicalViewRectangle.Width - lBildBreite) / 2)
                            lBildHoehe = ltBigThumb.PhysicalViewRectangle.Height
                            lAusHoehe = ltBigThumb.PhysicalViewRectangle.Y
                        Else
                            lImgRasio = ltBigThumb.Image.Height / ltBigThumb.Image.Width
                            lImgRasio2 = ThumbHeight / ThumbWidth
                            lImgRasioHelp = lImgRasio2 / lImgRasio
                            lAusBreite = ltBigThumb.PhysicalViewRectangle.X
                            lBildBreite = ltBigThumb.PhysicalViewRectangle.Width
                            lBildHoehe = CInt(ltBigThumb.PhysicalViewRectangle.Height * lImgRasioHelp)
                            lAusHoehe = ltBigThumb.PhysicalViewRectangle.Y + CInt((ltBigThumb.PhysicalViewRectangle.Height - lBildHoehe) / 2)
                        End If
                    End If
                    lbShowFrame = True
                End If
                PrintRecArea.X = lAusBreite
                PrintRecArea.Y = lAusHoehe
                ' One pixel is taken off each size because DrawRectangle covers Width + 1 by
                ' Height + 1 pixels, so the outline ends on the last pixel of the computed area.
                PrintRecArea.Width = lBildBreite - 1
                PrintRecArea.Height = lBildHoehe - 1
                ' The zoom bar scales from this default.
                PrintRecAreaDefault = PrintRecArea
                ShowCropArea(lbShowFrame)
            End If

        Catch ex As Exception
            MainExeptionLog("GetRectangle: ", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Dragging with the left button moves the frame by the distance since the last event and
    ''' clamps it inside PhysicalViewRectangle. With view X 50, view width 400 and a frame 300 wide,
    ''' maxX is 150, so a move to 180 stops at 150 and a move to 20 stops at 50.
    ''' </summary>
    Private Sub mPicDim_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim cntrl As Control
        Dim maxX As Integer
        Dim maxY As Integer

        Dim newX As Integer
        Dim newY As Integer
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' Events that report no movement are skipped.
                If e.X = old_e.X And e.Y = old_e.Y Then
                    Exit Sub
                End If

                cntrl = CType(sender, Control)
                cntrl.Cursor = Cursors.SizeAll
                maxX = (ltBigThumb.PhysicalViewRectangle.X + ltBigThumb.PhysicalViewRectangle.Width) - PrintRecArea.Width
                maxY = (ltBigThumb.PhysicalViewRectangle.Y + ltBigThumb.PhysicalViewRectangle.Height) - PrintRecArea.Height


                newX = PrintRecArea.X + (e.X - old_e.X)
                If newX > maxX Then newX = maxX
                If newX < ltBigThumb.PhysicalViewRectangle.X Then newX = ltBigThumb.PhysicalViewRectangle.X
                newY = PrintRecArea.Y + (e.Y - old_e.Y)
                If newY > maxY Then newY = maxY
                If newY < ltBigThumb.PhysicalViewRectangle.Y Then newY = ltBigThumb.PhysicalViewRectangle.Y

                PrintRecArea.X = newX
                PrintRecArea.Y = newY

                ' The stored point advances on every move, so each delta is relative to the
                ' previous event, not to the press.
                old_e.X = e.X
                old_e.Y = e.Y

                ShowCropArea(lbShowFrame)

            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores the press point as the drag origin and saves the cursor, which MouseUp restores after
    ''' MouseMove has set SizeAll.
    ''' </summary>
    Private Sub mPicDim_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        old_e = e.Location
        mOldCursor = CType(sender, Control).Cursor
    End Sub

    Private Sub mPicDim_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim cntrl As Control
            cntrl = CType(sender, Control)
            cntrl.Cursor = mOldCursor
        Catch ex As Exception
        End Try
    End Sub

    Private Sub panelLtBigThumb_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub ltBigThumb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ltBigThumb.Click

    End Sub

    Private Sub frmEditImageProdukt_Resize(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Resets the zoom and recomputes the frame for the current viewer size.
        trackZoom.Value = 1

        GetRectangle(lThumbWidth, lThumbHeight)

    End Sub

    ''' <summary>
    ''' The quality text is refreshed when the zoom bar is released, as well as on each ShowCropArea
    ''' redraw.
    ''' </summary>
    Private Sub trackZoom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trackZoom.MouseUp
        CheckQuality()
    End Sub

    ''' <summary>
    ''' This converts the frame to image pixels and rates its shorter side against the Quality
    ''' value of the product chosen in the dialog. For Quality 1200: a short side of 1500 gives
    ''' QualityText(0), 800 gives QualityText(1), and 500 gives QualityText(2) on red.
    ''' </summary>
    Private Sub CheckQuality()
        ' The viewer's current transform is used, so the result follows any zoom, drag or rotation
        ' shown at that moment.
        Try
            Dim MyTransfomer As Leadtools.Transformer
            Dim CropImage As System.Drawing.RectangleF
            MyTransfomer = New Leadtools.Transformer(Me.ltBigThumb.Transform)
            CropImage = New System.Drawing.RectangleF(PrintRecArea.X, PrintRecArea.Y, PrintRecArea.Width, PrintRecArea.Height)
            CropImage = MyTransfomer.RectangleToLogical(CropImage)
            Dim Rec As System.Drawing.Rectangle = New Rectangle(CInt(CropImage.X), CInt(CropImage.Y), CInt(CropImage.Width), CInt(CropImage.Height))
            Try

                Dim txtText As String = ""
                Dim bColor As Color = Color.White
                Dim lImageSize As Integer

                If Rec.Width > Rec.Height Then
                    lImageSize = Rec.Height
                Else
                    lImageSize = Rec.Width
                End If

                ' Scans the first MaxProductDefinition(0) rows of column 0 of ProductDefinition
                ' for the ID built from the three combos and stops at the first match. With no
                ' match, a Quality of 0 or an empty frame, the text stays empty and the colour
                ' stays white.
                For i As Integer = 0 To MaxProductDefinition(0) - 1
                    If ProductDefinition(i, 0).InterneProduktID = GetProduktID(cboProduktgruppe.Text, cboKategorie.Text, cboFormat.Text) Then
                        If ProductDefinition(i, 0).Quality > 0 Then
                            If lImageSize > 0 Then
                                If lImageSize > ProductDefinition(i, 0).Quality Then
                                    txtText = QualityText(0)
                                Else
                                    ' The factor 0.5 sets the boundary between the middle and
                                    ' lowest rating.
                                    If lImageSize > (ProductDefinition(i, 0).Quality * 0.5) Then
                                        txtText = QualityText(1)
                                    Else
                                        txtText = QualityText(2)
                                        bColor = Color.Red
                                    End If
                                End If
                            End If
                        End If
                        Exit For
                    End If
                Next

                ' The frame's size in image pixels, such as (1500x1000), follows the rating text.
                txtAuflösung.Text = txtText & " (" & CStr(Rec.Width) & "x" & CStr(Rec.Height) & ")"
                txtAuflösung.BackColor = bColor

            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Zoom shrinks the default frame around its centre by the track value in percent. A value of
    ''' 20 gives Scale 0.8, so a 300 x 200 default at 50, 40 becomes 240 x 160 at 80, 60. At Minimum
    ''' the default is restored unchanged, and a dragged position is dropped in both cases.
    ''' </summary>
    Private Sub trackZoom_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackZoom.Scroll
        Try
            Dim Scale As Double = (100 - trackZoom.Value) / 100
            If trackZoom.Value = trackZoom.Minimum Then
                PrintRecArea.Width = PrintRecAreaDefault.Width
                PrintRecArea.Height = PrintRecAreaDefault.Height
                PrintRecArea.X = PrintRecAreaDefault.X
                PrintRecArea.Y = PrintRecAreaDefault.Y
            Else
                PrintRecArea.Width = CInt(PrintRecAreaDefault.Width * Scale)
                PrintRecArea.Height = CInt(PrintRecAreaDefault.Height * Scale)
                PrintRecArea.X = CInt(PrintRecAreaDefault.X + ((PrintRecAreaDefault.Width - PrintRecArea.Width) / 2))
                PrintRecArea.Y = CInt(PrintRecAreaDefault.Y + ((PrintRecAreaDefault.Height - PrintRecArea.Height) / 2))
            End If
            ShowCropArea(lbShowFrame)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The arrow buttons nudge the frame by one viewer pixel; the bounds used by dragging are not
    ''' applied here.
    ''' </summary>
    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        PrintRecArea.Y = PrintRecArea.Y - 1
        ShowCropArea(lbShowFrame)
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        PrintRecArea.Y = PrintRecArea.Y + 1
        ShowCropArea(lbShowFrame)
    End Sub

    Private Sub btnMoveRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveRight.Click
        PrintRecArea.X = PrintRecArea.X + 1
        ShowCropArea(lbShowFrame)
    End Sub

    Private Sub btnMoveLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveLeft.Click
        PrintRecArea.X = PrintRecArea.X - 1
        ShowCropArea(lbShowFrame)
    End Sub

    ''' <summary>
    ''' Turns the shown image one step and counts it in lRotate, wrapping from 3 to 0. The format
    ''' orientation is kept, and the frame is rebuilt because the image's place in the viewer
    ''' changes.
    ''' </summary>
    Private Sub btnRotate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRotate.Click
        With ltBigThumb
            LeadRotate(.Image, 1)
        End With
        lRotate = lRotate + 1
        If Not lRotate < 4 Then
            lRotate = 0
        End If
        trackZoom.Value = 1
        GetRectangle(lThumbWidth, lThumbHeight)
    End Sub
    ''' <summary>
    ''' Swaps the frame between portrait and landscape without turning the image, then rebuilds it.
    ''' The zoom is reset after the frame is rebuilt, so it starts from the default.
    ''' </summary>
    Private Sub btnRotateFrame_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRotateFrame.Click
        Try
            Dim lHelp As Integer
            lHelp = lThumbWidth
            lThumbWidth = lThumbHeight
            lThumbHeight = lHelp
            GetRectangle(lThumbWidth, lThumbHeight)
            trackZoom.Value = 1
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Centres a frame with the ratio lThumbHeight / lThumbWidth in the viewer, using
    ''' PhysicalViewRectangle X and Y as equal margins on both sides, and copies the result into
    ''' PrintRecAreaDefault.
    ''' </summary>
    Private Sub ShowRotFrame()
        Try
            Dim lProd As Double
            lProd = lThumbHeight / lThumbWidth
            'Breite oder Höhe 
            If lProd < 1 Then
                ' Breite > Höhe
                With PrintRecArea
                    .X = ltBigThumb.PhysicalViewRectangle.X
                    .Width = ltBigThumb.Width - (ltBigThumb.PhysicalViewRectangle.X * 2)
                    .Height = CInt(PrintRecArea.Width * lProd)
                    .Y = CInt((ltBigThumb.Height - .Height) / 2)
                    If .Y < ltBigThumb.PhysicalViewRectangle.Y Then
                        .Y = ltBigThumb.PhysicalViewRectangle.Y
                        PrintRecAreaDefault.Height = ltBigThumb.Height - (ltBigThumb.PhysicalViewRectangle.Y * 2)
                        .Width = CInt(.Height / lProd)
                        .X = CInt((ltBigThumb.Width - .Width) / 2)
                    End If
                End With
            Else
                'Höhe o.K.
                With PrintRecArea
                    .Y = ltBigThumb.PhysicalViewRectangle.Y
                    .Height = ltBigThumb.Height - (ltBigThumb.PhysicalViewRectangle.Y * 2)
                    .Width = CInt(.Height / lProd)
                    .X = CInt((ltBigThumb.Width - .Width) / 2)
                    If .X < ltBigThumb.PhysicalViewRectangle.X Then
                        .X = ltBigThumb.PhysicalViewRectangle.X
                        .Width = ltBigThumb.Width - (ltBigThumb.PhysicalViewRectangle.X * 2)
                        .Height = CInt(.Width * lProd)
                        .Y = CInt((ltBigThumb.Height - .Height) / 2)
                    End If
                End With
            End If
            PrintRecAreaDefault.X = PrintRecArea.X
            PrintRecAreaDefault.Y = PrintRecArea.Y
            PrintRecAreaDefault.Width = PrintRecArea.Width
            PrintRecAreaDefault.Height = PrintRecArea.Height

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Each colour mode starts again from OrgImage and reapplies lRotate, so effects never stack.
    ''' BW and Sepia then call ColorIntensityBalanceTest with different first flags, while Farbe
    ''' leaves the copy unchanged. The choice is kept in lFarbWert for OK.
    ''' </summary>
    Private Sub radioBW_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioBW.CheckedChanged
        If radioBW.Checked Then
            With ltBigThumb
                LeadClone(.Image, OrgImage)
                LeadRotate(.Image, lRotate)

            End With
            ColorIntensityBalanceTest(ltBigThumb.Image, False, True)
            radioBW.Enabled = False
            ' Calling SetRadioEnable from inside the handler does not loop. It sets this button's
            ' Checked to True, which it already is, and only unchecks the others, whose handlers
            ' do nothing when unchecked.
            Me.SetRadioEnable(False, True, True)
            lFarbWert = modImageOrder.FarbWerte.BW
        End If
    End Sub

    Private Sub radioSepia_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioSepia.CheckedChanged
        If radioSepia.Checked Then
            With ltBigThumb
                LeadClone(.Image, OrgImage)
                LeadRotate(.Image, lRotate)
            End With
            ColorIntensityBalanceTest(ltBigThumb.Image, True, True)
            SetRadioEnable(True, False, True)
            lFarbWert = modImageOrder.FarbWerte.Sepia
        End If
    End Sub

    Private Sub radioFarbe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioFarbe.CheckedChanged
        If radioFarbe.Checked Then
            With ltBigThumb
                LeadClone(.Image, OrgImage)
                LeadRotate(.Image, lRotate)
            End With
            SetRadioEnable(True, True, False)
            lFarbWert = modImageOrder.FarbWerte.Farbe
        End If
    End Sub

    ''' <summary>
    ''' Each flag enables a button and sets its Checked to the opposite, so a False marks the
    ''' current mode: that button is checked and disabled and cannot be picked again.
    ''' </summary>
    Private Sub SetRadioEnable(ByVal bw As Boolean, ByVal Sepia As Boolean, ByVal Farbe As Boolean)
        radioBW.Enabled = bw
        radioBW.Checked = Not (bw)
        radioSepia.Enabled = Sepia
        radioSepia.Checked = Not (Sepia)
        radioFarbe.Enabled = Farbe
        radioFarbe.Checked = Not (Farbe)

    End Sub
    ''' <summary>
    ''' Collects the distinct, non-empty Produktgruppe values of all /Produkte/Produkt elements in
    ''' document order; duplicates are found ignoring case, and the first spelling wins. The first
    ''' entry is selected; with no entries Items(0) throws, the exception is swallowed, and the list
    ''' stays empty.
    ''' </summary>
    Private Sub SetProduktgruppe()
        Try

            cboProduktgruppe.Items.Clear()

            For Each nd As XmlNode In xdocProduktKategorie.SelectNodes("/Produkte/Produkt")
                If nd.NodeType = XmlNodeType.Element Then
                    Dim xmlAttributeNames As XmlNamedNodeMap = nd.Attributes
                    Dim Product As String
                    Dim sProduct As String
                    Dim sKat As String
                    Dim sProduktname As String

                    sKat = ""
                    sProduct = ""
                    sProduktname = ""
                    ' Attributes are read by name, and a missing attribute leaves its value empty.
                    For Each attr As Object In xmlAttributeNames
                        Select Case attr.Name
                            Case "Produktgruppe"
                                sProduct = CStr(attr.value)
                            Case "Kategorie"
                                sKat = CStr(attr.value)
                            Case "ProduktName"
                                sProduktname = CStr(attr.value)
                        End Select
                    Next
                    Dim bHelf As Boolean = False

                    For i As Integer = 0 To cboProduktgruppe.Items.Count - 1
                        Product = CStr(cboProduktgruppe.Items(i))
                        Try
                            If sProduct.Length > 0 Then
                                If sProduct.ToLower = Product.ToLower Then
                                    bHelf = True
                                    Exit For
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    If Not bHelf Then
                        Try
                            If sProduct.Length > 0 Then
                                cboProduktgruppe.Items.Add(sProduct)
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                End If
            Next
            cboProduktgruppe.Text = CStr(cboProduktgruppe.Items(0))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lists the distinct categories of products whose group equals Produktgruppe, ignoring case,
    ''' in document order. AlteKategorie is selected again only if it was added with exactly the
    ''' same spelling; otherwise the first category is chosen. An empty list throws at Items(0), and
    ''' the exception is swallowed.
    ''' </summary>
    Private Sub SetKategorie(ByVal Produktgruppe As String, ByVal AlteKategorie As String)
        Dim bNewKat As Boolean
        Try

            cboKategorie.Items.Clear()

            For Each nd As XmlNode In xdocProduktKategorie.SelectNodes("/Produkte/Produkt")
                If nd.NodeType = XmlNodeType.Element Then
                    Dim xmlAttributeNames As XmlNamedNodeMap = nd.Attributes
                    Dim sKat As String
                    Dim sProduct As String
                    Dim sProduktname As String

                    sKat = ""
                    sProduct = ""
                    sProduktname = ""
                    For Each attr As Object In xmlAttributeNames
                        Select Case attr.Name
                            Case "Produktgruppe"
                                sProduct = CStr(attr.value)
                            Case "Kategorie"
                                sKat = CStr(attr.value)
                            Case "ProduktName"
                                sProduktname = CStr(attr.value)
                        End Select
                    Next

                    Try
                        If sProduct.ToLower = Produktgruppe.ToLower And sKat.Length > 0 Then
                            Dim bHelf As Boolean = False
                            For i As Integer = 0 To cboKategorie.Items.Count - 1
                                Try
                                    If sKat.ToLower = cboKategorie.Items(i).ToLower Then
                                        bHelf = True
                                        Exit For
                                    End If
                                Catch ex As Exception
                                End Try
                            Next
                            If Not bHelf Then
                                cboKategorie.Items.Add(sKat)
                                Try
                                    If AlteKategorie.Length > 0 Then
                                        If sKat = AlteKategorie Then
                                            bNewKat = True
                                        End If
                                    End If
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next
            cboKategorie.Text = CStr(cboKategorie.Items(0))
            If Not bNewKat Then
                cboKategorie.Text = CStr(cboKategorie.Items(0))
            Else
                cboKategorie.Text = AlteKategorie
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same pattern one level down: distinct ProduktName values for the group and
    ''' category, ignoring case. AltesFormat is kept when it matches exactly, and the first format
    ''' is chosen otherwise.
    ''' </summary>
    Private Sub SetFormat(ByVal Produktgruppe As String, ByVal Kategorie As String, ByVal AltesFormat As String)
        Dim bNewKat As Boolean
        Try

            cboFormat.Items.Clear()


            For Each nd As XmlNode In xdocProduktKategorie.SelectNodes("/Produkte/Produkt")
                If nd.NodeType = XmlNodeType.Element Then
                    Dim xmlAttributeNames As XmlNamedNodeMap = nd.Attributes
                    Dim sKat As String
                    Dim sProduct As String
                    Dim sProduktname As String

                    sKat = ""
                    sProduct = ""
                    sProduktname = ""
                    For Each attr As Object In xmlAttributeNames
                        Select Case attr.Name
                            Case "Produktgruppe"
                                sProduct = CStr(attr.value)
                            Case "Kategorie"
                                sKat = CStr(attr.value)
                            Case "ProduktName"
                                sProduktname = CStr(attr.value)
                        End Select
                    Next

                    Try
                        If sProduct.ToLower = Produktgruppe.ToLower Then
                            If sKat.ToLower = Kategorie.ToLower And sProduktname.Length > 0 Then
                                Dim bHelf As Boolean = False
                                For i As Integer = 0 To cboFormat.Items.Count - 1
                                    Try
                                        If sProduktname.ToLower = cboFormat.Items(i).ToLower Then
                                            bHelf = True
                                            Exit For
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                                If Not bHelf Then
                                    cboFormat.Items.Add(sProduktname)
                                    Try
                                        If AltesFormat.Length > 0 Then
                                            If sProduktname = AltesFormat Then
                                                bNewKat = True
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next
            If Not bNewKat Then
                cboFormat.Text = CStr(cboFormat.Items(0))
            Else
                cboFormat.Text = AltesFormat
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the current format and category, rebuilds the categories for the new group preferring
    ''' the old one, and then rebuilds the formats preferring the old format. With no categories,
    ''' the category controls are hidden and formats are taken from products with an empty category.
    ''' </summary>
    Private Sub cboProduktgruppe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProduktgruppe.SelectedIndexChanged
        Try
            'aktuelles Format und Kategorie merken
            Dim sFormat As String = ""
            Dim sKategorie As String = ""

            Try
                sFormat = CStr(cboFormat.SelectedItem)
                sKategorie = CStr(cboKategorie.SelectedItem)
            Catch ex As Exception
            End Try
            If cboProduktgruppe.SelectedItem.Length > 0 Then
                SetKategorie(CStr(cboProduktgruppe.SelectedItem), CStr(cboKategorie.SelectedItem))

                If cboKategorie.Items.Count = 0 Then
                    cboKategorie.Visible = False
                    lblKategorie.Visible = False
                    sKategorie = ""
                Else
                    cboKategorie.Visible = True
                    lblKategorie.Visible = True
                    sKategorie = CStr(cboKategorie.SelectedItem)
                End If
            End If
            If IsNothing(sKategorie) Then
                sKategorie = CStr(cboKategorie.SelectedItem)
            End If

            SetFormat(CStr(cboProduktgruppe.SelectedItem), sKategorie, sFormat)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' A category change rebuilds the format list and tries to keep the selected format.
    ''' </summary>
    Private Sub cboKategorie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKategorie.SelectedIndexChanged
        Try
            If cboKategorie.SelectedItem.Length > 0 Then
                SetFormat(CStr(cboProduktgruppe.SelectedItem), CStr(cboKategorie.SelectedItem), CStr(cboFormat.SelectedItem))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A new format recomputes the frame proportions exactly as Load does, including the
    ''' orientation swap. It then rebuilds the frame and resets the zoom, so any dragged or saved
    ''' crop is replaced by the default frame.
    ''' </summary>
    Private Sub cboFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFormat.SelectedIndexChanged
        Try
            Dim Produkt As modImageOrder.pwProdukt
            Produkt = New modImageOrder.pwProdukt
            Produkt.Formatname = cboFormat.Text
            Produkt.Kategorie = cboKategorie.Text
            Produkt.Produktgruppe = cboProduktgruppe.Text
            Produkt.ProduktID = GetProduktID(Produkt.Produktgruppe, Produkt.Kategorie, Produkt.Formatname)
            GetWithHeight(Produkt, lThumbWidth, lThumbHeight)
            If lThumbWidth = 0 Or lThumbHeight = 0 Then
                lThumbWidth = ltBigThumb.Image.Width
                lThumbHeight = ltBigThumb.Image.Height
            Else
                If ltBigThumb.Image.Width > ltBigThumb.Image.Height Then
                    If lThumbWidth < lThumbHeight Then
                        Dim lHelp As Integer
                        lHelp = lThumbWidth
                        lThumbWidth = lThumbHeight
                        lThumbHeight = lHelp
                    End If
                Else
                    If lThumbWidth > lThumbHeight Then
                        Dim lHelp As Integer
                        lHelp = lThumbWidth
                        lThumbWidth = lThumbHeight
                        lThumbHeight = lHelp
                    End If
                End If
            End If
            GetRectangle(lThumbWidth, lThumbHeight)
            trackZoom.Value = 1
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Toggling fit switches GetRectangle between shaping the viewer and placing a frame inside it.
    ''' </summary>
    Private Sub chkFit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFit.CheckedChanged
        GetRectangle(lThumbWidth, lThumbHeight)
    End Sub

End Class
