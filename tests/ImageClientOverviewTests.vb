Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports ImageClient
Imports Xunit

''' <summary>
''' ImageClient: order overview, image editing, image menu and price list, through the forms and
''' modules as ImageClient joins them, on the branch's files as Start writes them.
''' </summary>
Public Class ImageClientOverviewTests
    Implements IDisposable

    ''' <summary>
    ''' A Windows Forms timer, so its ticks run on the UI thread, also inside the message loop of a
    ''' modal dialog; WhenOpen uses it to find that dialog every 100 milliseconds.
    ''' </summary>
    Private ReadOnly DialogTimer As New Timer With {.Interval = 100}
    ''' <summary>
    ''' Holds an exception thrown by a WhenOpen action, which runs from a timer tick and not on the
    ''' test's own call stack; tests rethrow it after the modal call has returned.
    ''' </summary>
    Private DialogFailure As Exception

    ''' <summary>The branch's data files as Start writes them, once for all tests here.</summary>
    Private Shared ReadOnly BranchFiles As String = WriteBranchFiles()

    ''' <summary>
    ''' Runs once, through the shared field's initialiser. The Start writers get branch number 10
    ''' and a name but no folder, and the folder returned here is the source each test's constructor
    ''' copies from.
    ''' </summary>
    Private Shared Function WriteBranchFiles() As String
        Dim folder = ScratchFolder()
        Start.modDataBase.WriteFilialeXML(10, "Renrotra")
        Start.modDataBase.WritePriceProductKategorieXML(10, "Renrotra")
        Start.modDataBase.WriteVersandkostengruppeXML(10)
        Start.modDataBase.WritePriceProductXML(10, "Renrotra")
        Return folder
    End Function

    ''' <summary>A fresh program state, as at ImageClient's start, with the branch's files read by its own loaders.</summary>
    Public Sub New()
        ' xUnit builds a new instance for each test, so each test works on its own copy of the
        ' branch files.
        Dim folder = ScratchFolder()
        For Each file In Directory.GetFiles(BranchFiles)
            System.IO.File.Copy(file, Path.Combine(folder, Path.GetFileName(file)))
        Next
        ' Both arrays are module state that outlive a test; clearing them keeps one test's chosen
        ' photos and order lines out of the next.
        Array.Clear(pwImagesOrder, 0, pwImagesOrder.Length)
        Array.Clear(pwImages, 0, pwImages.Length)
        ' Filiale.xml is read by a relative path, from the current directory, the same directory
        ' Choose writes its photos into.
        ImageClient.modDataBase.classFilialeSettings.LoadOptions(".\Filiale.xml")
        modImageOrder.InitPWImages()
        modImageOrder.LoadAllXMLs()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DialogTimer.Dispose()
        ' ToList takes a snapshot first, because disposing a form removes it from OpenForms while
        ' the loop runs.
        For Each form In Application.OpenForms.Cast(Of Form)().ToList()
            form.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub OverviewJoinsTheChosenPhotosAsRowsWithPricesAndTotal()
        ' The main window puts the overview into itself while it loads, shows and hides it; photos
        ' chosen then join when it shows again.
        Dim f As New frmBestelluebersicht With {.TopLevel = False}
        ' Hosts the overview the way the main window does; the overview's TopLevel is False, so it
        ' can be added as a child control.
        Dim main As New Form With {.Size = New Size(1200, 900)}
        ' Shows the overview, adds it to the window and hides it again during Load, as the main
        ' window does, and pumps messages so its startup handlers run.
        AddHandler main.Load, Sub()
                                  f.Show()
                                  main.Controls.Add(f)
                                  f.Visible = False
                                  Application.DoEvents()
                              End Sub
        main.Show()
        ' Sizes the overview to the host's client area, which exists only once the host has been
        ' shown.
        f.Size = main.ClientSize
        ' The second photo is a BMP, so the check further down can see the order copy written as a
        ' JPEG.
        Choose(0, "a.jpg", Color.Red, "Fotos", "Standard", "10x15", 2)
        Choose(1, "b.bmp", Color.Blue, "Fotos", "Standard", "10x15", 2)
        Choose(2, "c.jpg", Color.Green, "Poster", "Poster", "20x30", 1)
        ' Showing the overview again is what adds the photos chosen while it was hidden as rows.
        f.Visible = True
        Application.DoEvents()

        Assert.Equal({"a.jpg", "b.bmp", "c.jpg"}, Column(f, 2))
        Assert.Equal({"Fotos" & vbCrLf & "Standard" & vbCrLf & "10x15", "Fotos" & vbCrLf & "Standard" & vbCrLf & "10x15", "Poster" & vbCrLf & "Poster" & vbCrLf & "20x30"}, Column(f, 3))
        ' Each 10x15 row costs 2 × 0.25 = 0.50, and the single poster costs 4.99.
        Assert.Equal({GetCurrency(0.5), GetCurrency(0.5), GetCurrency(4.99)}, Column(f, 5))
        ' 0.50 + 0.50 + 4.99 = 5.99, plus the 1.50 handling, gives 7.49.
        Assert.Equal(GetCurrency(7.49), f.txtTotalPrice.Text)
        ' The bitmap was saved into the order folder as a JPEG.
        Assert.Equal(New Byte() {&HFF, &HD8}, File.ReadAllBytes("Order/00001.jpg").Take(2).ToArray())

        ' A ticked row takes the new count; select all then ticks the others; whole motif and a
        ' new format go to every ticked row.
        f.gridBestellung.Rows(2).Cells(0).Value = True
        ' Only the ticked third row takes the new count: 3 × 4.99 = 14.97, and the total becomes
        ' 0.50 + 0.50 + 14.97 + 1.50 = 17.47.
        f.numAnzahl.Value = 3
        Assert.Equal(GetCurrency(14.97), f.gridBestellung.Rows(2).Cells(5).Value)
        Assert.Equal(GetCurrency(17.47), f.txtTotalPrice.Text)
        ' Select all ticks every row, so the settings below reach all three order lines.
        f.btnSelect.PerformClick()
        Assert.All(Column(f, 0), Sub(ticked) Assert.True(CBool(ticked)))
        f.chkFit.Checked = True
        Assert.True(pwImagesOrder(0).Fit And pwImagesOrder(1).Fit And pwImagesOrder(2).Fit)
        ' Switching every row to posters makes 2 + 2 + 3 = 7 posters; the total prices them all at
        ' the 4.49 tier reached by that count, plus 1.50.
        f.cboProduktgruppe.SelectedItem = "Poster"
        Assert.All(Column(f, 3), Sub(text) Assert.EndsWith("20x30", CStr(text)))
        Assert.Equal(GetCurrency(7 * 4.49 + 1.5), f.txtTotalPrice.Text)

        ' Going back to photo selection hides the overview.
        f.cmdSelectImages.PerformClick()
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub RowAndTotalPricesFollowTheQuantityTiersAndAddHandling()
        ' Product 102 costs 0.25 each below 50, 0.20 from 50, 0.17 from 100 and 0.14 from 200;
        ' each tier starts exactly at its threshold.
        Assert.Equal(49 * 0.25, GetPrice("102", 49), 6)
        Assert.Equal(50 * 0.2, GetPrice("102", 50), 6)
        Assert.Equal(100 * 0.17, GetPrice("102", 100), 6)
        Assert.Equal(200 * 0.14, GetPrice("102", 200), 6)
        ' 300 units of product 103 fall into its highest tier, which starts at 50, at 0.35 each.
        Assert.Equal(300 * 0.35, GetPrice("103", 300), 6)

        ' Each row is priced on its own count, the total on the product's count over all rows.
        Choose(0, "a.jpg", Color.Red, "Fotos", "Standard", "10x15", 30)
        Choose(1, "b.jpg", Color.Blue, "Fotos", "Standard", "10x15", 30)
        Dim f = ShowOverview()
        ' Each row has 30 units, below the 50 tier, so it costs 30 × 0.25 = 7.50.
        Assert.Equal({GetCurrency(7.5), GetCurrency(7.5)}, Column(f, 5))
        ' The total counts 60 units of the same product, which reaches the 0.20 tier: 12.00 +
        ' 1.50.
        Assert.Equal(GetCurrency(60 * 0.2 + 1.5), f.txtTotalPrice.Text)
    End Sub

    <Fact>
    Public Sub EditImageFromTheThumbnailStoresItsChoicesAndRefreshesRowAndTotal()
        Choose(0, "a.jpg", Color.Red, "Fotos", "Standard", "10x15", 2)
        Dim f = ShowOverview()
        Dim zoomed As Object() = Nothing

        Dim rating As Color
        ' Registered before the click, because the click opens the editor modally and does not
        ' return until the action has closed it.
        WhenOpen(Of frmEditImageProdukt)(
            Sub(d)
                d.cboFormat.SelectedItem = "13x18"
                d.numAnzahl.Value = 3
                Dim wholeFrame = d.txtAuflösung.Text
                d.trackZoom.Value = 50
                ' Setting Value in code does not raise Scroll, so the handler is invoked the way a
                ' drag of the slider would call it.
                Raise(d.trackZoom, "OnScroll", EventArgs.Empty)
                zoomed = {wholeFrame, d.txtAuflösung.Text}
                rating = d.txtAuflösung.BackColor
                d.btnRotate.PerformClick()
                d.btnRotateFrame.PerformClick()
                d.radioBW.Checked = True
                d.btnOkay.PerformClick()
            End Sub)
        f.gridBestellung.CurrentCell = f.gridBestellung.Rows(0).Cells(1)
        ' A content click on the thumbnail column, with that cell current, opens the editor.
        Raise(f.gridBestellung, "OnCellContentClick", New DataGridViewCellEventArgs(1, 0))
        If DialogFailure IsNot Nothing Then Throw DialogFailure

        ' Halving the frame halves the resolution the quality text shows; 998 pixels are too few
        ' for the chosen 13x18 (quality 2100), though enough for the stored 10x15 (1800).
        Assert.Equal({" (2801x1996)", " (1400x998)"}, zoomed)
        Assert.Equal(Color.Red, rating)
        Assert.Equal("103", pwImagesOrder(0).Produkt.ProduktID)
        Assert.Equal(1, pwImagesOrder(0).Rotate)
        Assert.Equal(FarbWerte.BW, pwImagesOrder(0).FarbWert)
        Assert.EndsWith("13x18", CStr(f.gridBestellung.Rows(0).Cells(3).Value))
        Assert.Equal(3, f.gridBestellung.Rows(0).Cells(4).Value)
        ' The row is repriced as 13x18 (product 103) at 3 × 0.49 = 1.47, below that product's tier
        ' of 25.
        Assert.Equal(GetCurrency(1.47), f.gridBestellung.Rows(0).Cells(5).Value)
        Assert.Equal(GetCurrency(1.47 + 1.5), f.txtTotalPrice.Text)
        ' The turned frame on the turned photo gives an upright grey preview.
        Dim preview = CType(f.gridBestellung.Rows(0).Cells(1).Value, Bitmap)
        ' The photo is 3000x2000 and wider than tall, so a portrait preview shows the turned frame
        ' was applied as well.
        Assert.True(preview.Height > preview.Width)
        Dim centre = preview.GetPixel(preview.Width \ 2, preview.Height \ 2)
        ' Equal red, green and blue in the centre pixel show the black-and-white choice reached
        ' the preview.
        Assert.True(centre.R = centre.G And centre.G = centre.B)
    End Sub

    <Fact>
    Public Sub OkStoresTheDraggedFrameInPixelsOfTheTurnedPhotoAndCancelStoresNothing()
        Choose(0, "a.jpg", Color.Red, "Fotos", "Standard", "13x18", 1)
        Dim f = ShowOverview()
        f.gridBestellung.CurrentCell = f.gridBestellung.Rows(0).Cells(2)

        ' Whole motif sizes the viewer to the 18x13 format.
        Dim fitted As Double
        WhenOpen(Of frmEditImageProdukt)(
            Sub(d)
                d.chkFit.Checked = True
                ' Read right after whole motif is ticked, before the rotate that Cancel then
                ' discards.
                fitted = d.ltBigThumb.Width / d.ltBigThumb.Height
                d.btnRotate.PerformClick()
                d.btnCancel.PerformClick()
            End Sub)
        ' Menu item 2 opens the editor for the current row.
        BildBearbeiten(f, 2)
        ' 178 / 127 ≈ 1.40, compared to one decimal place.
        Assert.Equal(178 / 127, fitted, 1)
        ' Cancel drops both the rotation and the frame, so the order line keeps no crop.
        Assert.Equal(0, pwImagesOrder(0).Rotate)
        Assert.True(pwImagesOrder(0).CropRec.IsEmpty)

        ' Untouched, the 18x13 frame is the centred full-height band of the 3000x2000 photo.
        WhenOpen(Of frmEditImageProdukt)(Sub(d) d.btnOkay.PerformClick())
        BildBearbeiten(f, 2)
        ' The frame is 2000 × 178 \ 127 = 2803 pixels wide, centred in 3000, so X ≈ (3000 − 2803)
        ' / 2 ≈ 98.
        Assert.InRange(pwImagesOrder(0).CropRec.X, 90, 106)
        ' Allows up to 15 pixels less than 2803, to cover rounding through screen coordinates.
        Assert.InRange(pwImagesOrder(0).CropRec.Width, 2000 * 178 \ 127 - 15, 2000 * 178 \ 127 + 1)
        Assert.InRange(pwImagesOrder(0).CropRec.Height, 1985, 2000)

        ' Turned, the 3000x2000 photo stands 2000x3000 and the 18x13 frame is a centred band of it;
        ' dragged 20 screen pixels down, the band moves down by as many photo pixels as they cover.
        Dim photoPixelsPerScreenPixel As Double
        WhenOpen(Of frmEditImageProdukt)(
            Sub(d)
                d.btnRotate.PerformClick()
                ' The turned photo is 3000 pixels tall in the viewer's physical rectangle, which
                ' gives the photo pixels per screen pixel.
                photoPixelsPerScreenPixel = 3000 / d.ltBigThumb.PhysicalViewRectangle.Height
                Dim picture = d.ltBigThumb.Controls(0)
                Dim x = picture.Width \ 2, y = picture.Height \ 2
                ' Press, two moves and a release on the viewer's picture control make one downward
                ' drag of 20 screen pixels.
                Raise(picture, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                Raise(picture, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x, y + 10, 0))
                Raise(picture, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x, y + 20, 0))
                Raise(picture, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y + 20, 0))
                d.btnOkay.PerformClick()
            End Sub)
        BildBearbeiten(f, 2)
        If DialogFailure IsNot Nothing Then Throw DialogFailure

        Dim crop = pwImagesOrder(0).CropRec
        ' 2000 × 127 \ 178 = 1426, the height of the 18x13 band across the 2000-pixel width of the
        ' turned photo.
        Dim band = 2000 * 127 \ 178
        Assert.Equal(1, pwImagesOrder(0).Rotate)
        Assert.InRange(crop.X, 0, 12)
        Assert.InRange(crop.Width, 1985, 2000)
        Assert.InRange(crop.Height, band - 15, band + 1)
        ' Centred, the band starts at (3000 − 1426) \ 2 = 787; the drag should move it by about 20
        ' times the scale.
        Assert.InRange(crop.Y, (3000 - band) \ 2 + 20 * photoPixelsPerScreenPixel - 15, (3000 - band) \ 2 + 20 * photoPixelsPerScreenPixel + 15)
    End Sub

    <Fact>
    Public Sub ImageMenuDuplicatesAndDeletesTheSelectedRowAndAnEmptyOrderGoesBack()
        Choose(0, "a.jpg", Color.Red, "Fotos", "Standard", "10x15", 1)
        Choose(1, "b.jpg", Color.Blue, "Poster", "Poster", "20x30", 1)
        Dim f = ShowOverview()

        f.gridBestellung.CurrentCell = f.gridBestellung.Rows(1).Cells(2)
        ' Menu item 0 duplicates the current row, so b.jpg appears twice.
        BildBearbeiten(f, 0)
        Assert.Equal({"a.jpg", "b.jpg", "b.jpg"}, Column(f, 2))
        ' 0.25 for the single 10x15, plus two posters at 4.99, plus 1.50 handling.
        Assert.Equal(GetCurrency(0.25 + 2 * 4.99 + 1.5), f.txtTotalPrice.Text)

        ' Menu item 1 deletes the current row; going from last to first keeps each index valid,
        ' and the count drops by one each time.
        For row = 2 To 0 Step -1
            f.gridBestellung.CurrentCell = f.gridBestellung.Rows(row).Cells(2)
            BildBearbeiten(f, 1)
            Assert.Equal(row, f.gridBestellung.Rows.Count)
        Next
        ' Deleting the last row sends the overview back, so it is hidden after pending messages
        ' run.
        Application.DoEvents()
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub AfterDeleteAndDuplicateEachRowKeepsItsOwnPhotoProductAndThumbnail()
        Choose(0, "a.jpg", Color.Red, "Fotos", "Standard", "10x15", 1)
        Choose(1, "b.jpg", Color.Blue, "Fotos", "Standard", "10x15", 1)
        Choose(2, "c.jpg", Color.Green, "Fotos", "Standard", "10x15", 1)
        Dim f = ShowOverview()
        f.gridBestellung.CurrentCell = f.gridBestellung.Rows(0).Cells(2)
        BildBearbeiten(f, 1)
        f.gridBestellung.CurrentCell = f.gridBestellung.Rows(1).Cells(2)
        BildBearbeiten(f, 0)
        ' Deleting row 0 and duplicating the new row 1 leaves rows that no longer sit at the index
        ' of their order line.
        Assert.Equal({"b.jpg", "c.jpg", "c.jpg"}, Column(f, 2))

        ' The second row holds the third order line; a new format goes to it and to its row only.
        f.gridBestellung.Rows(1).Cells(0).Value = True
        f.cboKategorie.SelectedItem = "Standard"
        Assert.EndsWith("10x15", CStr(f.gridBestellung.Rows(0).Cells(3).Value))
        Assert.EndsWith("9x13", CStr(f.gridBestellung.Rows(1).Cells(3).Value))
        Assert.EndsWith("10x15", CStr(f.gridBestellung.Rows(2).Cells(3).Value))
        ' Only the ticked row changes to 9x13 at 0.19; the other two stay at 0.25, plus 1.50.
        Assert.Equal(GetCurrency(0.25 + 0.19 + 0.25 + 1.5), f.txtTotalPrice.Text)
        ' The second row's thumbnail must still show the green photo after the change of format.
        Assert.True(Near(Color.Green, Centre(f.gridBestellung.Rows(1).Cells(1).Value)))

        ' Whole motif on the first row, which holds the second order line, keeps its own blue photo.
        f.gridBestellung.Rows(1).Cells(0).Value = False
        f.gridBestellung.Rows(0).Cells(0).Value = True
        f.chkFit.Checked = True
        Assert.True(pwImagesOrder(1).Fit)
        Assert.True(Near(Color.Blue, Centre(f.gridBestellung.Rows(0).Cells(1).Value)))
    End Sub

    <Fact>
    Public Sub ThumbnailsMadeByTheOverviewAfterADeletionShowTheirOwnPhoto()
        Choose(0, "a.jpg", Color.Red, "Fotos", "Standard", "10x15", 1)
        Choose(1, "b.jpg", Color.Blue, "Fotos", "Standard", "10x15", 1)
        Dim f = ShowOverview()
        f.gridBestellung.CurrentCell = f.gridBestellung.Rows(0).Cells(2)
        ' Deletes the first row, then goes back to photo selection, so the overview is hidden.
        BildBearbeiten(f, 1)
        f.cmdSelectImages.PerformClick()

        ' A photo chosen before the selection screen made its thumbnail gets it from the overview.
        Choose(2, "c.jpg", Color.Green, "Fotos", "Standard", "10x15", 1, False)
        f.Visible = True
        Dim waited = Stopwatch.StartNew()
        ' Pumps messages until the thumbnail exists, the worker is idle and the row has a picture,
        ' for at most 10 seconds, so a failure ends in the asserts and not in a hang.
        While (Not pwImages(2).ThumbCreated OrElse f.BackgroundWorkerCreateThumb.IsBusy OrElse f.gridBestellung.Rows(1).Cells(1).Value Is Nothing) AndAlso waited.ElapsedMilliseconds < 10000
            Application.DoEvents()
        End While
        Assert.Equal({"b.jpg", "c.jpg"}, Column(f, 2))
        Assert.True(Near(Color.Green, Centre(pwImages(2).imThumbnailOrg)))
        Assert.True(Near(Color.Green, Centre(f.gridBestellung.Rows(1).Cells(1).Value)))
    End Sub

    <Fact>
    Public Sub AnOrderedPhotoDoesNotKeepLaterChosenPhotosOut()
        Choose(0, "a.jpg", Color.Red, "Fotos", "Standard", "10x15", 1)
        Dim f = ShowOverview()
        ' Photo 0 is already ordered; choosing it again together with photo 1 checks that the
        ' update still adds photo 1.
        Choose(0, "a.jpg", Color.Red, "Fotos", "Standard", "10x15", 1)
        Choose(1, "b.jpg", Color.Blue, "Fotos", "Standard", "10x15", 1)
        DoUpdateGridBestellung(f)
        Assert.Equal({"a.jpg", "b.jpg"}, Column(f, 2))
    End Sub

    <Fact>
    Public Sub APhotoWhoseFileCannotBeCopiedKeepsItsChoiceAndGetsNoRow()
        Choose(0, "a.jpg", Color.Red, "Fotos", "Standard", "10x15", 1)
        Choose(1, "b.jpg", Color.Blue, "Fotos", "Standard", "10x15", 1)
        ' Without its file, b.jpg cannot be copied into the order.
        File.Delete("b.jpg")
        Dim f = ShowOverview()
        Assert.Equal({"a.jpg"}, Column(f, 2))
        ' The failed copy leaves the photo's choice in place; it just gets no row.
        Assert.True(pwImages(1).HasProduct)

        Choose(2, "c.jpg", Color.Green, "Fotos", "Standard", "10x15", 1)
        File.Delete("c.jpg")
        ' The same holds for a photo added by a later grid update.
        DoUpdateGridBestellung(f)
        Assert.Equal({"a.jpg"}, Column(f, 2))
        Assert.True(pwImages(2).HasProduct)
    End Sub

    <Fact>
    Public Sub ANewOrderReadsTheExifOfItsPhotosAgain()
        File.WriteAllBytes("a.jpg", ExifJpeg("Kamera 1.0"))
        File.WriteAllBytes("b.jpg", ExifJpeg("Adobe Photoshop"))
        ' Reads the EXIF of a.jpg into the entry at index 0; its software string does not set the
        ' Adobe flag.
        GetExifData_GetManufacturerNET(Path.GetFullPath("a.jpg"), 0)
        Assert.False(pwImages(0).Adobe)
        ' Starting a new order resets the entries, so reading b.jpg into the same index sets the
        ' flag again and does not carry over the first result.
        InitPWImages()
        GetExifData_GetManufacturerNET(Path.GetFullPath("b.jpg"), 0)
        Assert.True(pwImages(0).Adobe)
    End Sub

    <Fact>
    Public Sub PriceFileWrittenBackReadsTheSameProductsAndAFailedWriteIsReported()
        ' The ampersand and quotes check that the written price file escapes text and reads it
        ' back unchanged.
        ProductDefinition(1, 0).Name = "10x15 & ""matt"""
        pwPriceProducts.WriteXML("written.xml")
        ' Clears the fields, and the index value below, so that only the read can bring them back.
        For i = 0 To MaxProductDefinition(0) - 1
            ProductDefinition(i, 0).InterneProduktID = ""
            ProductDefinition(i, 0).Crop = 0
            ProductDefinition(i, 0).versandkostengruppe = ""
        Next
        IndexCD(0).IndexNoThumbs = 0
        pwPriceProducts.ReadXML("written.xml")
        ' The read brings back the 6 product definitions and the values each one was written with.
        Assert.Equal(6, MaxProductDefinition(0))
        Assert.Equal({"10x15 & ""matt""", "102", "1", "Brief"}, {ProductDefinition(1, 0).Name, ProductDefinition(1, 0).InterneProduktID, CStr(ProductDefinition(1, 0).Crop), ProductDefinition(1, 0).versandkostengruppe})
        Assert.Equal(20, IndexCD(0).IndexNoThumbs)
        ' Writing into a folder that does not exist has to throw and not fail silently.
        Assert.ThrowsAny(Of Exception)(Sub() pwPriceProducts.WriteXML(Path.Combine("missing", "written.xml")))
    End Sub

    <Fact>
    Public Sub PriceListFromTheOverviewShowsProductsTermsAddressAndOpeningHours()
        Choose(0, "a.jpg", Color.Red, "Fotos", "Standard", "10x15", 1)
        ' A product of the branch without a price definition gets no row and shifts no other row.
        Dim unknown = xdocProduktKategorie.CreateElement("Produkt")
        unknown.SetAttribute("Produktgruppe", "Fotos")
        unknown.SetAttribute("Kategorie", "Standard")
        unknown.SetAttribute("ProduktName", "11x17")
        unknown.SetAttribute("InterneProduktID", "999")
        xdocProduktKategorie.DocumentElement.PrependChild(unknown)
        Dim f = ShowOverview()
        Dim products As String() = Nothing, terms As String() = Nothing, address As String() = Nothing, hours As String = Nothing
        WhenOpen(Of FrmInfo)(
            Sub(info)
                products = info.lstProduct.Items.Cast(Of ListViewItem)().Select(Function(item) String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
                terms = info.lstAGB.Items.Cast(Of Object)().Select(Function(line) CStr(line)).ToArray()
                address = info.lstShopadress.Items.Cast(Of Object)().Select(Function(line) CStr(line)).ToArray()
                hours = info.txtFreeText.Text
                info.btnOK.PerformClick()
            End Sub)
        ' ImageClient reads agb.txt from its own folder.
        Dim ownFolder = modGeneralFunctions.AppPath
        ' Points the program folder at OutDir, where agb.txt lies; the Finally puts the old value
        ' back even when the help click throws.
        modGeneralFunctions.AppPath = OutDir & Path.DirectorySeparatorChar
        Try
            f.btnHelp.PerformClick()
        Finally
            modGeneralFunctions.AppPath = ownFolder
        End Try
        If DialogFailure IsNot Nothing Then Throw DialogFailure

        ' A product row holds the name indented by four spaces, the base price, then pairs of
        ' quantity and tier price, with blanks where a product has fewer tiers.
        Assert.Contains(String.Join("|", "    10x15", GetCurrency(0.25), "50", GetCurrency(0.2), "100", GetCurrency(0.17), "200", GetCurrency(0.14)), products)
        Assert.Contains(String.Join("|", "    13x18", GetCurrency(0.49), "25", GetCurrency(0.39), "50", GetCurrency(0.35), "", ""), products)
        Assert.Contains(String.Join("|", "    10x30", GetCurrency(1.99), "10", GetCurrency(1.79), "", "", "", ""), products)
        ' The handling charge has a row of its own, after the products.
        Assert.Contains("Grundpreis:|" & GetCurrency(1.5), products)
        Assert.DoesNotContain(products, Function(row) row.Contains("11x17"))
        ' The terms list shows agb.txt line by line.
        Assert.Equal(File.ReadAllLines(Path.Combine(OutDir, "agb.txt")), terms)
        Assert.Contains(address, Function(line) line.EndsWith("Foto Service Daldanor"))
        Assert.Contains(address, Function(line) line.EndsWith("12345 Renrotra"))
        Assert.Contains("Mo-Fr 9:00-18:00 Uhr", hours)
    End Sub

    <Fact>
    Public Sub OpeningHoursTabIsLeftOutWhenTheBranchHasNoFreeTexts()
        ' With both free texts empty, the info window has no text for an opening-hours tab.
        With ImageClient.modDataBase.classFilialeSettings.GeneralSettings
            .FreierText1 = ""
            .FreierText2 = ""
        End With
        Dim info As New FrmInfo
        info.Show()
        Assert.Equal({"tabPrice", "tabAGB", "tabAdresse"}, info.tabInfo.TabPages.Cast(Of TabPage)().Select(Function(tab) tab.Name))
    End Sub

    ''' <summary>A photo of one colour made for the test and chosen as the selection screen chooses it.</summary>
    Private Shared Sub Choose(ByVal index As Integer, ByVal name As String, ByVal colour As Color, ByVal group As String, ByVal category As String, ByVal format As String, ByVal count As Integer, Optional ByVal thumbnail As Boolean = True)
        ' The photo is written into the current directory under its customer name; its format
        ' follows the extension.
        Dim file = Path.Combine(Environment.CurrentDirectory, name)
        ' 3000x2000 pixels of one colour, so any crop or thumbnail shows that colour at its
        ' centre.
        Using photo As New Bitmap(3000, 2000)
            Using g = Graphics.FromImage(photo)
                g.Clear(colour)
            End Using
            photo.Save(file, If(name.EndsWith(".bmp"), ImageFormat.Bmp, ImageFormat.Jpeg))
        End Using
        pwImages(index).SrcImagePath = file
        pwImages(index).CustomerFilename = name
        ' Passing False leaves the thumbnail to be made by the overview itself.
        If thumbnail Then CreateThumbnail(index, file)
        pwImages(index).Selected = True
        pwImages(index).HasProduct = True
        pwImages(index).Produkt.Produktgruppe = group
        pwImages(index).Produkt.Kategorie = category
        pwImages(index).Produkt.Formatname = format
        ' The product ID comes from the loaded price data, through the same group, category and
        ' format the tests assert on.
        pwImages(index).Produkt.ProduktID = GetProduktID(group, category, format)
        pwImages(index).NoOfPrintsPerImage = count
        ' Only raised, never lowered, so choosing a lower index keeps the higher photos inside the
        ' range.
        MaxpwImagesIndex = Math.Max(MaxpwImagesIndex, index + 1)
    End Sub

    ''' <summary>A small JPEG whose EXIF names a camera maker and the given software.</summary>
    Private Shared Function ExifJpeg(ByVal software As String) As Byte()
        Dim make = System.Text.Encoding.ASCII.GetBytes("Test" & vbNullChar)
        Dim soft = System.Text.Encoding.ASCII.GetBytes(software & vbNullChar)
        ' TIFF header, then IFD0 with Make and Software (ASCII, their text after the IFD at 38).
        Dim tiff As New List(Of Byte)({&H49, &H49, &H2A, 0, 8, 0, 0, 0, 2, 0})
        tiff.AddRange({&HF, 1, 2, 0}) : tiff.AddRange(BitConverter.GetBytes(make.Length)) : tiff.AddRange(BitConverter.GetBytes(38))
        tiff.AddRange({&H31, 1, 2, 0}) : tiff.AddRange(BitConverter.GetBytes(soft.Length)) : tiff.AddRange(BitConverter.GetBytes(38 + make.Length))
        tiff.AddRange({0, 0, 0, 0})
        tiff.AddRange(make) : tiff.AddRange(soft)
        ' The two length bytes are big-endian and count themselves (2), the six-byte EXIF header
        ' and the TIFF block, hence tiff.Count + 8.
        Dim app1 As New List(Of Byte)({&HFF, &HE1, CByte((tiff.Count + 8) >> 8), CByte((tiff.Count + 8) And 255)})
        app1.AddRange(System.Text.Encoding.ASCII.GetBytes("Exif" & vbNullChar & vbNullChar))
        app1.AddRange(tiff)
        Using photo As New Bitmap(600, 400), stream As New MemoryStream
            photo.Save(stream, ImageFormat.Jpeg)
            Dim jpeg = stream.ToArray()
            ' The APP1 segment goes right after the first two bytes of the plain JPEG, its
            ' start-of-image marker.
            Return jpeg.Take(2).Concat(app1).Concat(jpeg.Skip(2)).ToArray()
        End Using
    End Function

    Private Shared Function ShowOverview() As frmBestelluebersicht
        Dim f As New frmBestelluebersicht
        f.Show()
        ' Pumps messages so the overview's load and show handlers run before the test reads the
        ' grid.
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Column(ByVal f As frmBestelluebersicht, ByVal index As Integer) As Object()
        ' Takes one column's cell values row by row, in the order they are shown.
        Return f.gridBestellung.Rows.Cast(Of DataGridViewRow)().Select(Function(row) row.Cells(index).Value).ToArray()
    End Function

    Private Shared Function Centre(ByVal picture As Object) As Color
        Dim image = CType(picture, Bitmap)
        ' Takes the centre pixel, which for a one-colour photo shows the colour even after
        ' cropping or rotating.
        Return image.GetPixel(image.Width \ 2, image.Height \ 2)
    End Function

    Private Shared Function Near(ByVal expected As Color, ByVal actual As Color) As Boolean
        ' Sums the per-channel differences, and anything under 30 counts as the same colour, which
        ' allows for JPEG and resampling error.
        Return Math.Abs(CInt(expected.R) - actual.R) + Math.Abs(CInt(expected.G) - actual.G) + Math.Abs(CInt(expected.B) - actual.B) < 30
    End Function

    ''' <summary>Raises a control's event as a user's action does, through its protected On... method.</summary>
    Private Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        ' GetMethod wants the exact argument type, so e has to be the type the On method declares;
        ' if there is no match, Invoke is called on Nothing and throws.
        control.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub

    ''' <summary>Runs act on the modal dialog of type T once it shows; a failure closes it and is kept.</summary>
    Private Sub WhenOpen(Of T As Form)(ByVal act As Action(Of T))
        ' Declared first so that the lambda can remove itself from the timer.
        Dim tick As EventHandler = Nothing
        tick = Sub()
                   ' Only a visible form of type T counts, because forms still open but hidden can
                   ' remain in OpenForms.
                   Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(form) form.Visible)
                   If dialog Is Nothing Then Return
                   ' Stops and unhooks before acting, so the action runs only once, even if it
                   ' pumps messages or the timer ticks again.
                   DialogTimer.Stop()
                   RemoveHandler DialogTimer.Tick, tick
                   Try
                       act(dialog)
                   Catch ex As Exception
                       DialogFailure = ex
                       ' Closing the dialog lets the test's modal call return, so the kept
                       ' exception can be rethrown.
                       dialog.Close()
                   End Try
               End Sub
        AddHandler DialogTimer.Tick, tick
        DialogTimer.Start()
    End Sub
End Class
