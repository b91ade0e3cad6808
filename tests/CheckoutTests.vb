Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Imports ImageClient
Imports Xunit

''' <summary>ImageClient: confirm, address, order number and order file, saved orders, error log (issue 6).</summary>
Public Class CheckoutTests

    <Fact>
    Public Sub ConfirmListsTheOrderRecalculatesOnTicksAndZurueckCancels()
        ' Two items: 12 panorama prints at 21.48 and one 10x15 print at 0.25. The grid lists them
        ' sorted with the single print first, as the expected order in the assertion below shows.
        NewClient()
        AddPhoto("Fotos", "Panorama", "10x30", 12)
        AddPhoto("Fotos", "Standard", "10x15", 1)
        Dim f As New frmOrderConfirm
        Dim rows As New List(Of String), shop As String = "", offers As Boolean, before, after As Double, shown As String = ""
        Dim result = ShowAndDo(f, Sub()
                                      For Each row As DataGridViewRow In f.gridBasket.Rows
                                          rows.Add(row.Cells(1).Value & " " & row.Cells(2).Value)
                                      Next
                                      shop = f.lstShopadress.Items(0)
                                      offers = f.chkIndex.Visible And f.chkDVD.Visible And f.chkPostversand.Visible
                                      ' The total is read before and after ticking the DVD. The
                                      ' second reading shows that checking the box alone
                                      ' recalculates pwPriceTotal, with no other step by the form.
                                      before = pwPriceTotal.Total
                                      f.chkDVD.Checked = True
                                      after = pwPriceTotal.Total
                                      shown = f.lblGesamtPreis.Text
                                      ' The cancel button has to leave the dialog with
                                      ' DialogResult.Cancel. ShowAndDo's own Close would not leave
                                      ' that value.
                                      f.btnCancel.PerformClick()
                                  End Sub)
        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal({"1 " & GetCurrency(0.25), "12 " & GetCurrency(21.48)}, rows)
        Assert.Equal("Foto Service Daldanor", shop)
        Assert.True(offers)
        ' The product sum is 0.25 + 21.48 = 21.73. The 10% first-order discount makes it 19.557,
        ' and adding 1.5 handling gives 21.057.
        Assert.Equal(21.73 * 0.9 + 1.5, before, 6)
        ' The DVD's 4.95 joins the product sum before the discount: (21.73 + 4.95) * 0.9 + 1.5 =
        ' 25.512.
        Assert.Equal((21.73 + 4.95) * 0.9 + 1.5, after, 6)
        Assert.Equal(GetCurrency(after), shown)
    End Sub

    <Fact>
    Public Sub ConfirmTotalsFollowTheTiersTakeTheDiscountBeforeHandlingAndHoldTheVat()
        NewClient()
        ' The quantities land in cheaper tiers than single prints. 100 prints of 10x15 cost 17.00
        ' (0.17 each, against 0.25 for one). 200 prints of 9x13 cost 20.00, and 10 prints of 13x18
        ' cost 4.90.
        AddPhoto("Fotos", "Standard", "10x15", 100)
        AddPhoto("Fotos", "Standard", "9x13", 200)
        AddPhoto("Fotos", "Standard", "13x18", 10)
        Dim vat As String = ""
        Dim f As New frmOrderConfirm
        ShowAndDo(f, Sub() vat = f.lblVat.Text)
        ' The assertions here show the order of the price steps. First the 10% discount is taken
        ' from the product sum of 41.9. Then the 1.5 handling is added undiscounted. The VAT is
        ' not added on top; it is the 19% share held in the gross total: total / 119 * 19.
        Assert.Equal(17.0 + 20.0 + 4.9, pwPriceTotal.ProductTotal, 6)
        Assert.Equal(41.9 * 0.1, pwPriceTotal.RabattErstbestellung, 6)
        Assert.Equal(41.9 * 0.9 + 1.5, pwPriceTotal.Total, 6)
        Assert.Equal(pwPriceTotal.Total / 119 * 19, pwPriceTotal.Vat, 6)
        Assert.Equal(GetCurrency(pwPriceTotal.Vat), vat)
    End Sub

    <Fact>
    Public Sub ConfirmChargesOneIndexSheetPerTwentyPhotosAndTheCd()
        NewClient()
        ' Twenty-five single prints take one index sheet more than twenty do, so the index count
        ' is 2. The expected total is 25 * 0.19 for the prints, plus the asserted index price,
        ' plus 4.95 for the CD.
        For i = 1 To 25
            AddPhoto("Fotos", "Standard", "9x13", 1)
        Next
        Dim f As New frmOrderConfirm
        ShowAndDo(f, Sub()
                         f.chkIndex.Checked = True
                         f.chkDVD.Checked = True
                     End Sub)
        Assert.Equal(2, IndexCD(0).NoOfIndexprints)
        Assert.Equal(0.99 + 0.49, IndexCD(0).TotalIndexPrice, 6)
        Assert.Equal(25 * 0.19 + 0.99 + 0.49 + 4.95, pwPriceTotal.ProductTotal, 6)
    End Sub

    <Fact>
    Public Sub ShippingCostsTheDearestGroupOfTheOrderOrTheBranchDefault()
        NewClient()
        ' The two items carry different shipping costs, and the order is charged the higher one,
        ' 6.9. The 6.9 is added after the discount and handling.
        AddPhoto("Fotos", "Standard", "10x15", 1)
        AddPhoto("Fotos", "Panorama", "10x30", 1)
        Assert.Equal(6.9, ShippingWithConfirm(), 6)
        Assert.Equal((0.25 + 1.99) * 0.9 + 1.5 + 6.9, pwPriceTotal.Total, 6)

        ' The shipping-group file is replaced with one that holds only the 6.90 Paket group, and
        ' LoadAllXMLs reloads it. With the panorama item marked deleted, the remaining 10x15 item
        ' is charged 4.9. The test name calls this the branch default.
        File.WriteAllText("pwVersandkostengruppe.xml", "<Versandkostengruppe><Versandkosten VersandkostenID=""Paket"" VersandkostenBetrag=""6.90"" /></Versandkostengruppe>")
        LoadAllXMLs()
        pwImagesOrder(1).Deleted = True
        Assert.Equal(4.9, ShippingWithConfirm(), 6)
    End Sub

    <Fact>
    Public Sub OnlyANewCustomerGetsTheFirstOrderDiscount()
        NewClient()
        ' An email is set before LoadAllXMLs, and the first-order discount then drops to zero. So
        ' the new-customer check depends on the customer settings at the time of loading.
        classCustomerInternalSettings.CustomerSettings.Email = "kunde@localhost"
        LoadAllXMLs()
        AddPhoto("Fotos", "Standard", "10x15", 4)
        ' DoEvents only lets the form finish showing, so the totals are computed by opening the
        ' form alone. The result is 4 * 0.25 + 1.5 handling, with no discount.
        ShowAndDo(New frmOrderConfirm, Sub() Application.DoEvents())
        Assert.Equal(0.0, pwPriceTotal.RabattErstbestellung)
        Assert.Equal(1.0 + 1.5, pwPriceTotal.Total, 6)
    End Sub

    <Fact>
    Public Sub AddressLoadsCustomerXmlShowsTheDeliveryAddressOnlyWithShippingAndSavesOnConfirmAndZurueck()
        NewClient()
        FillCustomer()
        ' The customer is saved and then loaded again, so the form reads Customer.xml as written
        ' to disk rather than the values FillCustomer set in memory.
        classCustomerInternalSettings.SaveOptions(".\Customer.xml")
        classCustomerInternalSettings.LoadOptions(".\Customer.xml")
        ' Handling(0).Versand decides whether the delivery-address group is shown. It is turned on
        ' here and off for the second form below.
        Handling(0).Versand = True
        Dim f As New FrmAdresse
        Dim name As String = "", delivery As String = "", enabledBefore, enabledAfter, deliveryShown As Boolean
        Dim result = ShowAndDo(f, Sub()
                                      name = f.txtName.Text
                                      deliveryShown = f.GrpLieferadresse.Visible
                                      delivery = f.txtLieferStrasse.Text
                                      ' The confirm button stays disabled until the terms box
                                      ' chkAGB is ticked. The reading before and after the tick
                                      ' checks that.
                                      enabledBefore = f.btnConfirm.Enabled
                                      f.chkAGB.Checked = True
                                      enabledAfter = f.btnConfirm.Enabled
                                      f.txtTelefon.Text = "0815"
                                      f.btnConfirm.PerformClick()
                                  End Sub)
        Assert.Equal(DialogResult.OK, result)
        Assert.Equal("Muster", name)
        Assert.True(deliveryShown)
        Assert.Equal("Weg 1", delivery)
        Assert.False(enabledBefore)
        Assert.True(enabledAfter)
        Assert.Equal("0815", CustomerXml("Phone"))
        Assert.Equal("Weg 1", CustomerXml("ShippingAddress/Street"))

        ' The second pass shows that leaving by Cancel also writes the edited city to
        ' Customer.xml.
        Handling(0).Versand = False
        f = New FrmAdresse
        result = ShowAndDo(f, Sub()
                                  deliveryShown = f.GrpLieferadresse.Visible
                                  f.txtOrt.Text = "Renrotra"
                                  f.btnCancel.PerformClick()
                              End Sub)
        Assert.Equal(DialogResult.Cancel, result)
        Assert.False(deliveryShown)
        Assert.Equal("Renrotra", CustomerXml("City"))
    End Sub

    <Fact>
    Public Sub AddressRefusesEachEmptyRequiredFieldWithTheMessage()
        NewClient()
        ' In each round exactly one required field is blanked. FillCustomer runs at the start of
        ' each round, so every round begins from a full customer record whatever the previous form
        ' left in the shared settings.
        For Each field In {"txtName", "txtVorname", "txtStrasse", "txtPLZ", "txtOrt", "txtMail"}
            FillCustomer()
            Dim f As New FrmAdresse
            Dim message As Threading.Tasks.Task(Of Boolean) = Nothing
            Dim result = ShowAndDo(f, Sub()
                                          f.chkAGB.Checked = True
                                          f.Controls.Find(field, True)(0).Text = ""
                                          ' The refusal is a modal message box, which blocks the
                                          ' UI thread inside the click. So it has to be answered
                                          ' from another task while PerformClick is still running.
                                          message = AnswerWindow("Auftragsbest", "key Return")
                                          f.btnConfirm.PerformClick()
                                      End Sub)
            Assert.True(message.Result, field)
            Assert.NotEqual(DialogResult.OK, result)
        Next
        FillCustomer()
        ' The phone is left empty and the form still confirms, so the phone is not one of the
        ' required fields.
        classCustomerInternalSettings.CustomerSettings.Phone = ""
        Dim accepted As New FrmAdresse
        Assert.Equal(DialogResult.OK, ShowAndDo(accepted, Sub()
                                                              accepted.chkAGB.Checked = True
                                                              accepted.btnConfirm.PerformClick()
                                                          End Sub))
    End Sub

    <Fact>
    Public Sub OrderNumberAddsAnOrdersRowAndTheOrderFileHoldsTheChoiceAndTheProcessedPhotos()
        NewClient()
        FillCustomer()
        ' The info holds quotes and an ampersand, which have to be escaped in the order file.
        ' Otherwise doc.Load below would fail.
        classCustomerInternalSettings.CustomerSettings.Info = "Hof ""3"" & Tor"
        AddPhoto("Fotos", "Panorama", "10x30", 2)
        ' Rotate = 1 turns the 1200x800 photo upright, so its output has height > width. The
        ' second item is cropped to 600x400, a 1.5 ratio, and set to black and white. Its red fill
        ' (200, 40, 40) must come out with channels within 8 of each other.
        pwImagesOrder(0).Rotate = 1
        AddPhoto("Fotos", "Standard", "10x15", 3)
        pwImagesOrder(1).CropRec = New Rectangle(300, 200, 600, 400)
        pwImagesOrder(1).FarbWert = FarbWerte.BW
        ' A product that crops to its format crops an untouched photo too; a crop under the
        ' product's 1800 pixels is not scaled down, however large the photo was.
        AddPhoto("Fotos", "Standard", "10x15", 1)
        pwImagesOrder(2).CropImageRec = New Rectangle(0, 200, 1200, 400)
        AddPhoto("Fotos", "Standard", "10x15", 1, 3000, 2000)
        pwImagesOrder(3).CropRec = New Rectangle(0, 500, 3000, 1000)
        Dim confirm As New frmOrderConfirm
        Assert.Equal(DialogResult.OK, ShowAndDo(confirm, Sub() confirm.btnOkay.PerformClick()))

        ' The order number is made for branch 10 before OrderInfo writes the files. The orders row
        ' it adds is then found by that number with FilialeID Renrotra.
        gOrderNumber = GetAuftragsnummer(10, classFilialeSettings.GeneralSettings.FilialeID, 0)
        OrderInfo(True, New ProgressBar, True)

        Assert.Equal("Renrotra", Scalar("SELECT FilialeID FROM orders WHERE Auftragsnummer=" & gOrderNumber))
        Dim doc As New XmlDocument
        doc.Load(Path.Combine("Order", "pw_OrderInfo.xml"))
        Dim order = doc.SelectSingleNode("/pw_OrderInfo/OrderInfo/Order")
        Assert.Equal(gOrderNumber.ToString, order.Attributes("OrdernumberDB").Value)
        Assert.Equal("19", order.Attributes("VatPercent").Value)
        Assert.Equal(pwPriceTotal.Total.ToString, order.Attributes("Total").Value)
        ' Four images use only two distinct products, the panorama and the 10x15 standard, so the
        ' receipt lists two BonProduct entries.
        Assert.Equal(2, doc.SelectNodes("//BonInfo/BonProduct").Count)
        Dim images = doc.SelectNodes("//ImageInfo/image")
        ' Each processed photo is written as its index with an s suffix, in order-item order.
        Assert.Equal({"0000s.jpg", "0001s.jpg", "0002s.jpg", "0003s.jpg"}, {images(0).Attributes("pwFilename").Value, images(1).Attributes("pwFilename").Value, images(2).Attributes("pwFilename").Value, images(3).Attributes("pwFilename").Value})
        Assert.Equal({"2", "3"}, {images(0).Attributes("NoOfPrintsPerImage").Value, images(1).Attributes("NoOfPrintsPerImage").Value})
        Assert.Equal("10x15", images(1).Attributes("Formatname").Value)
        Assert.Equal("Foto Service Daldanor", doc.SelectSingleNode("//Shop/ShopAddress/@Shopname").Value)
        Assert.Equal("Muster", doc.SelectSingleNode("//Customer/CustomerAddress/@Name").Value)
        Assert.NotNull(doc.SelectSingleNode("//ShippingInfo/ShippingAddress"))

        Using rotated As New Bitmap(Path.Combine("Order", "0000s.jpg")), cropped As New Bitmap(Path.Combine("Order", "0001s.jpg"))
            Assert.True(rotated.Height > rotated.Width)
            Assert.Equal(1.5, cropped.Width / cropped.Height, 1)
            Dim pixel = cropped.GetPixel(cropped.Width \ 2, cropped.Height \ 2)
            Assert.True(Math.Abs(CInt(pixel.R) - pixel.G) < 8 And Math.Abs(CInt(pixel.G) - pixel.B) < 8)
        End Using
        Using formatCropped As New Bitmap(Path.Combine("Order", "0002s.jpg")), large As New Bitmap(Path.Combine("Order", "0003s.jpg"))
            Assert.Equal({1200, 400}, {formatCropped.Width, formatCropped.Height})
            Assert.Equal({3000, 1000}, {large.Width, large.Height})
        End Using
    End Sub

    <Fact>
    Public Sub OrderFileReadsBackThroughClasspwOrdersWithTheVatRate()
        NewClient()
        FillCustomer()
        AddPhoto("Fotos", "Panorama", "10x30", 12)
        ' The order file is written without an order number or database row. It is then read back
        ' by the ImageClient reader, which returns the VAT rate, item fields and addresses that
        ' were written.
        Assert.True(OrderInfo(False, New ProgressBar, False))
        Dim order As New classpwOrders
        Assert.True(order.ReadPwOrderXml(".\Order\pw_OrderInfo.xml", ""))
        Assert.Equal("19", order.PWOrderInfo.Vat)
        Assert.Equal(1, order.NoOfOrderImages)
        Dim image = order.OrderImages(0)
        Assert.Equal({"00000.jpg", "photo0.jpg", "12", "Fotos", "Panorama", "10x30", "True"},
                     {image.Filename, image.CustomerFileName, image.NofOfPrints, image.Produktgruppe, image.Kategorie, image.Formatname, image.Fill})
        Assert.Equal("Muster", order.CustomerAdress.Name)
        Assert.Equal("Renrotra", order.ShopAddress.Ort)

        ' A second order read into the same objects, by ImageClient and by oblaNor, reports
        ' nothing of the first that it lacks.
        Dim upload As New oblaNor.classpwOrders
        Assert.True(upload.ReadPwOrderXml(".\Order\pw_OrderInfo.xml", ""))
        File.WriteAllText("second.xml", "<pw_OrderInfo><OrderInfo><Order OrdernumberDB=""7""/></OrderInfo><ImageInfo><image pwFilename=""a.jpg""/></ImageInfo></pw_OrderInfo>")
        Assert.True(order.ReadPwOrderXml(".\second.xml", ""))
        ' Appending an empty string turns Nothing into an empty string, so each check passes
        ' whether a missing attribute reads as Nothing or as an empty string. It only fails if the
        ' value from the first order is still there.
        Assert.Equal({"a.jpg", "", "", "", ""}, {order.OrderImages(0).Filename, order.OrderImages(0).Formatname & "", order.OrderImages(0).Fill & "", order.CustomerAdress.Vorname, order.ShopAddress.Ort})
        Assert.True(upload.ReadPwOrderXml(".\second.xml", ""))
        Assert.Equal({"a.jpg", "", "", ""}, {upload.OrderImages(0).Filename, upload.OrderImages(0).Fill & "", upload.PWOrderInfo.Border & "", upload.PWOrderInfo.KundenInfo & ""})

        ' Without its folder the order file is not written, and OrderInfo says so.
        Directory.Delete("Order", True)
        Assert.False(OrderInfo(False, New ProgressBar, False))
    End Sub

    <Fact>
    Public Sub SpeichernSavesTheOrderWhichIsListedAndLoadsBackOnDoubleClick()
        Dim folder = NewClient()
        AddPhoto("Fotos", "Panorama", "10x30", 12)
        AddPhoto("Fotos", "Standard", "10x15", 1)
        ' The random suffix gives a name no earlier save can have used. The later assertion that
        ' the list holds exactly this name depends on that.
        Dim name = "Urlaub" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim orders As New frmOrders
        Dim typed As Threading.Tasks.Task(Of Boolean) = Nothing
        ' Pressing Save opens a naming dialog. The answering task types the name and presses
        ' Return, and the orders form then closes with DialogResult.No.
        Assert.Equal(DialogResult.No, ShowAndDo(orders, Sub()
                                                            typed = AnswerWindow("Auftrag speichern", "type " & name, "key Return")
                                                            orders.btnSave.PerformClick()
                                                        End Sub))
        Assert.True(typed.Result)
        Assert.True(File.Exists(Path.Combine(folder, "Orders", name, "00001.jpg")))

        orders = New frmOrders
        Dim listed As New List(Of String)
        Dim cell As Point
        ' close is False because the double click itself must close the form with OK. The click is
        ' sent from another task after the steps return, so it arrives while ShowDialog's message
        ' loop is running. The 30-second timer ends the test if the click misses.
        Assert.Equal(DialogResult.OK, ShowAndDo(orders, Sub()
                                                            For Each row As DataGridViewRow In orders.gridOrders.Rows
                                                                listed.Add(row.Cells(0).Value)
                                                            Next
                                                            Dim r = orders.gridOrders.GetCellDisplayRectangle(0, 0, True)
                                                            cell = orders.gridOrders.PointToScreen(New Point(r.X + 10, r.Y + r.Height \ 2))
                                                            Threading.Tasks.Task.Run(Sub() Xdotool("mousemove " & cell.X & " " & cell.Y & " click --repeat 2 --delay 80 1"))
                                                        End Sub, False))
        Assert.Equal({name}, listed)
        Assert.Equal(2, MaxpwImagesIndex)
        Assert.True(File.Exists(pwImages(0).SrcImagePath))
        ' Loading the saved order restores both items in their original order: the panorama with
        ' product 104 and 12 prints, and the 10x15 with product 102 and 1 print.
        Assert.Equal({"104", "102"}, {pwImages(0).Produkt.ProduktID, pwImages(1).Produkt.ProduktID})
        Assert.Equal({12, 1}, {pwImages(0).NoOfPrintsPerImage, pwImages(1).NoOfPrintsPerImage})
        Assert.True(pwImages(0).HasProduct)
    End Sub

    <Fact>
    Public Sub LoggedErrorLeavesAnExceptionLogRow()
        Dim marker = "CheckoutTests " & Guid.NewGuid().ToString("N")
        ' The apostrophe is stored as a colon, and Programmfehler is stored as logType 1, as the
        ' query expects. The GUID marker makes the row unique, so the count is exactly 1 even if
        ' the table holds rows from earlier runs.
        ImageClient.modLogDB.LogDB("ImageClient", "CheckoutTests", ImageClient.modLogDB.LogType.Programmfehler, marker & " can't")
        Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM ExceptionLog WHERE logType=1 AND Message='" & marker & " can:t'")))
    End Sub

    ''' <summary>A scratch folder with the branch's files as Start writes them, loaded as ImageClient loads them, and an empty order.</summary>
    Private Function NewClient() As String
        Dim folder = ScratchFolder()
        ' The Start project writes the files for branch 10, named Renrotra. The relative .\ paths
        ' below read them from the current directory.
        Start.modDataBase.WriteFilialeXML(10, "Renrotra")
        Start.modDataBase.WritePriceProductKategorieXML(10, "Renrotra")
        Start.modDataBase.WriteVersandkostengruppeXML(10)
        Start.modDataBase.WritePriceProductXML(10, "Renrotra")
        AppPath = folder & Path.DirectorySeparatorChar
        classFilialeSettings.LoadOptions(".\Filiale.xml")
        ' A new settings object stops a customer set by an earlier test, for example one with an
        ' email, from carrying over. Such a customer would change the first-order discount.
        classCustomerInternalSettings = New SerialCustomerPWSettings
        classCustomerInternalSettings.LoadOptions(".\Customer.xml")
        InitPWImages()
        LoadAllXMLs()
        Handling(0).Versand = False
        Return folder
    End Function

    ''' <summary>A photo joined to the order as the overview leaves it: copied into Order\ with its product and count.</summary>
    Private Sub AddPhoto(ByVal gruppe As String, ByVal kategorie As String, ByVal format As String, ByVal prints As Integer, Optional ByVal width As Integer = 1200, Optional ByVal height As Integer = 800)
        ' The same index i is used for pwImages and pwImagesOrder, so the order item points at its
        ' own photo. Both counters are advanced past it at the end.
        Dim i = maxImagesOrder
        Dim photo = Path.GetFullPath("photo" & i & ".jpg")
        ' The photo is a solid (200, 40, 40) fill, so colour changes such as the black-and-white
        ' one can be checked at a single pixel.
        Using b As New Bitmap(width, height), g = Graphics.FromImage(b)
            g.Clear(Color.FromArgb(200, 40, 40))
            b.Save(photo, ImageFormat.Jpeg)
        End Using
        File.Copy(photo, Path.Combine("Order", i.ToString("00000") & ".jpg"))
        pwImages(i).SrcImagePath = photo
        pwImages(i).CustomerFilename = Path.GetFileName(photo)
        pwImages(i).Width = width
        pwImages(i).Height = height
        MaxpwImagesIndex = i + 1
        pwImagesOrder(i).pwImagesIndex = i
        pwImagesOrder(i).Produkt = New pwProdukt With {.Produktgruppe = gruppe, .Kategorie = kategorie, .Formatname = format, .ProduktID = GetProduktID(gruppe, kategorie, format)}
        pwImagesOrder(i).NoOfPrintsPerImage = prints
        pwImagesOrder(i).InternalFilename = i.ToString("00000") & ".jpg"
        pwImagesOrder(i).InternalFullPath = ApplicationLocalDataPath & "Order\" & pwImagesOrder(i).InternalFilename
        maxImagesOrder = i + 1
        ' GetQuality is called with white as the last step, so the item gets the state the
        ' overview leaves before any form reads it.
        GetQuality(i, Color.White)
    End Sub

    Private Sub FillCustomer()
        With classCustomerInternalSettings.CustomerSettings
            .Name = "Muster" : .Vorname = "Erika" : .Street = "Weg 1" : .Zip = "12345" : .City = "Musterstadt" : .Email = "erika@localhost" : .Phone = "0123"
        End With
    End Sub

    Private Function CustomerXml(ByVal element As String) As String
        Dim doc As New XmlDocument
        doc.Load("Customer.xml")
        ' An element missing from Customer.xml gives Nothing here, and InnerText then throws a
        ' NullReferenceException.
        Return doc.SelectSingleNode("//CustomerSettings/" & element).InnerText
    End Function

    ''' <summary>The confirm form with shipping ticked: the shipping cost it charges.</summary>
    Private Function ShippingWithConfirm() As Double
        Dim f As New frmOrderConfirm
        ShowAndDo(f, Sub() f.chkPostversand.Checked = True)
        ' The shipping cost is read after the form has closed. This is the value the form left in
        ' Handling(0) while the shipping box was ticked.
        Return Handling(0).Versandkosten
    End Function

    ''' <summary>Shows a form modally as the program does, runs the user's steps once it is shown, closes it if they did not (or after 30 s).</summary>
    Private Function ShowAndDo(ByVal f As Form, ByVal steps As Action, Optional ByVal close As Boolean = True) As DialogResult
        Dim failure As Exception = Nothing
        ' The timer closes a form whose steps hang, or that waits for input that never comes,
        ' after 30 seconds. Without it, ShowDialog would block the test run.
        Dim giveUp As New Timer With {.Interval = 30000}
        AddHandler giveUp.Tick, Sub() f.Close()
        ' The steps run on the UI thread once the form is visible, inside the modal loop. An
        ' exception there is caught and kept.
        AddHandler f.Shown, Sub()
                                giveUp.Start()
                                Try
                                    steps()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                                ' The form is closed only if the steps did not set a DialogResult
                                ' themselves, so a button's result such as OK or Cancel comes back
                                ' unchanged.
                                If close And f.DialogResult = DialogResult.None Then f.Close()
                            End Sub
        Dim result = f.ShowDialog()
        giveUp.Dispose()
        f.Dispose()
        ' A kept exception is thrown again after the dialog has closed, wrapped with the form's
        ' name, so a failure inside the steps fails the test.
        If failure IsNot Nothing Then Throw New Exception("in " & f.Name, failure)
        Return result
    End Function

    ''' <summary>Waits for a visible window of the display with this title and gives it the xdotool commands, as a user answers it, again while it stays open.</summary>
    Private Function AnswerWindow(ByVal title As String, ParamArray commands As String()) As Threading.Tasks.Task(Of Boolean)
        ' The search runs on a pool thread, because the UI thread stays blocked inside the modal
        ' message box until the window is answered.
        Return Threading.Tasks.Task.Run(Function()
                                            Dim answered = False
                                            ' The task makes 30 attempts about half a second
                                            ' apart. It returns True once the window has been
                                            ' answered and is gone. It returns False if the window
                                            ' never showed or was still open after the last
                                            ' attempt.
                                            For attempt = 1 To 30
                                                Dim window = Xdotool("search --onlyvisible --name """ & title & """")
                                                If window = "" And answered Then Return True
                                                If window <> "" Then
                                                    Threading.Thread.Sleep(500)
                                                    ' The search can report several window ids, one per
                                                    ' line, and only the first is focused. The
                                                    ' half-second wait before this lets the window
                                                    ' become ready for input.
                                                    Xdotool("windowfocus " & window.Split(ChrW(10))(0))
                                                    For Each xdoCommand In commands
                                                        Xdotool(xdoCommand)
                                                    Next
                                                    answered = True
                                                End If
                                                Threading.Thread.Sleep(500)
                                            Next
                                            Return False
                                        End Function)
    End Function
End Class
