''' <summary>
''' Builds one order description as an XML string in module state and writes it to pw_OrderInfo.xml
''' in the order folder. The calls must come in a fixed order. InitFTPPrinting starts the document
''' and, through WriteOrderInfo and FTPBonAuftragsInfo, appends the order header and the receipt,
''' then opens ImageInfo. DoPwFTPPrinting appends one image element per call, and FinalizeFTP closes
''' ImageInfo, appends the shop, customer and shipping sections, closes the root and writes the
''' file. OrderInfo drives this over pwImagesOrder and can first send each image through DoCrop.
''' Since the XML is plain string concatenation, the nesting in the file depends entirely on this
''' call order.
''' </summary>
Module modFTP
    ''' <summary>
    ''' Reset to zero by InitFTPPrinting at the start of each order.
    ''' </summary>
    Public ftpImageCount As Integer
    ''' <summary>
    ''' ftpOrderDir is set by InitFTPPrinting and used by FinalizeFTP as the folder for
    ''' pw_OrderInfo.xml. ftpXMLOrderInfo is the growing document: every builder appends to it, and
    ''' only InitFTPPrinting replaces it. Until then it still holds the text of the previous order.
    ''' </summary>
    Public ftpOrderDir, ftpXMLOrderInfo As String
    ''' <summary>
    ''' Written once per order as the ColorEnhancement attribute of the Order element. The per-image
    ''' ColorEnhancemant attribute does not use it, because OrderInfo passes True for every image.
    ''' </summary>
    Public gColorEnhance As Boolean

#Region "ftpOrder"
    ''' <summary>
    ''' Builds the whole order XML in the shared ftpXMLOrderInfo buffer and writes it once at the
    ''' end. Returns False when the file is not written, also when an exception stops it before
    ''' FinalizeFTP. Only one order can be built at a time, since the buffer is module state.
    ''' </summary>
    Public Function OrderInfo(ByVal StartUpload As Boolean, ByVal ProgressBar1 As ProgressBar, Cropping As Boolean) As Boolean
        Dim ftpCount, MaxImageSize As Integer
        Dim fSource, ftpID, Produktionsbeschreibung, Formatname, Kategorie, Produktgruppe As String

        Dim Fill As Boolean

        Try

            ' This must run before the loop. It discards any earlier buffer and leaves ImageInfo
            ' open, so each image element lands inside it. Its return value is ignored here.
            InitFTPPrinting()

            ' The bar counts every slot, deleted ones included. Value is set only for slots that
            ' are not deleted, so if the last slots are deleted the bar stops below Maximum.
            ProgressBar1.Maximum = maxImagesOrder
            ' DoEvents lets the form repaint the resized bar before the loop, which blocks the UI
            ' thread. The half-second sleep also runs on that thread.
            Application.DoEvents()
            Threading.Thread.Sleep(500)
            For fileindex = 0 To maxImagesOrder - 1
                If Not pwImagesOrder(fileindex).Deleted Then
                    ftpCount = pwImagesOrder(fileindex).pwImagesIndex
                    fSource = pwImagesOrder(fileindex).InternalFilename
                    ' DoCrop returns either the original InternalFilename or the bare name of a
                    ' rendered copy, so fSource is always a file name and never a path.
                    If Cropping Then fSource = DoCrop(fileindex, ftpCount)

                    ProgressBar1.Value = fileindex + 1

                    ' Fill is the inverse of Fit, so an image marked Fit is written with
                    ' Fill="False".
                    If pwImagesOrder(fileindex).Fit Then
                        Fill = False
                    Else
                        Fill = True
                    End If

                    ' When the CD option is selected, MaxImageSize 0 is written for every image.
                    ' DoCrop applies the same rule and treats 0 as no size limit.
                    If IndexCD(0).CDSelected Then
                        MaxImageSize = 0
                    Else
                        MaxImageSize = pwImagesOrder(fileindex).MaxImageSize
                    End If

                    ' These are cleared for each image. Otherwise an empty product field, or an
                    ' exception in the Try below, would carry the previous image's values over.
                    Produktgruppe = ""
                    Produktionsbeschreibung = ""
                    Formatname = "" : Kategorie = ""


                    ' Joins group, category and format name with underscores and skips empty
                    ' parts. Example: group "Print", empty category and format "10x15" give
                    ' "Print_10x15". If Produkt or one of its strings is Nothing, the exception
                    ' ends the block and keeps the parts set before it.
                    Try
                        If pwImagesOrder(fileindex).Produkt.Produktgruppe.Length > 0 Then
                            Produktgruppe = pwImagesOrder(fileindex).Produkt.Produktgruppe
                            ' This keeps only the group name, not the joined string.
                            Produktionsbeschreibung = pwImagesOrder(fileindex).Produkt.Produktgruppe
                        End If

                        If pwImagesOrder(fileindex).Produkt.Kategorie.Length > 0 Then
                            If Produktgruppe.Length > 0 Then Produktgruppe &= "_"
                            Produktgruppe &= pwImagesOrder(fileindex).Produkt.Kategorie
                            Kategorie = pwImagesOrder(fileindex).Produkt.Kategorie
                        End If

                        If pwImagesOrder(fileindex).Produkt.Formatname.Length > 0 Then
                            If Produktgruppe.Length > 0 Then Produktgruppe &= "_"
                            Produktgruppe &= pwImagesOrder(fileindex).Produkt.Formatname
                            Formatname = pwImagesOrder(fileindex).Produkt.Formatname
                        End If
                    Catch ex As Exception

                    End Try


                    ' ftpID is the default. It is replaced by ftpID1 only when shipping is on, a
                    ' shipping shop id is configured and ftpID1 is not empty. A failure in any of
                    ' these checks keeps ftpID.
                    ftpID = pwImagesOrder(fileindex).ftpID
                    Try
                        If Handling(0).Versand Then
                            Try
                                If classFilialeSettings.GeneralSettings.VersandShopId.Length > 0 Then
                                    If pwImagesOrder(fileindex).ftpID1.Length > 0 Then
                                        ftpID = pwImagesOrder(fileindex).ftpID1
                                    End If
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Catch ex As Exception

                    End Try

                    ' Paper width and height are 0, the price is "0" and the customer description
                    ' is empty. The joined Produktgruppe string goes into the parameter named
                    ' Produktionsbeschreibung and so becomes ProductionDescription and
                    ' ProductName. The group name alone goes into the parameter named
                    ' Produktgruppe.
                    DoPwFTPPrinting(0, 0, fSource, pwImagesOrder(fileindex).NoOfPrintsPerImage, gSurface, "0", pwImages(pwImagesOrder(fileindex).pwImagesIndex).CustomerFilename, gBorder, ftpID, _
                    MaxImageSize, Fill, "", True, Produktgruppe, Formatname, Kategorie, Produktionsbeschreibung, "")


                End If

            Next fileindex


            ' This is the only place that can set a True result. Any exception earlier in the loop
            ' leaves the function's default of False.
            OrderInfo = FinalizeFTP()

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Returns the file name for the image's pwFilename attribute. The rendered copy, if one is
    ''' made, is written under AppPath rather than ftpOrderDir.
    ''' </summary>
    Private Function DoCrop(IndexImagesOrder As Integer, ByVal aktPWIndexFromGridIndex As Integer) As String
        Dim fSource As String = pwImagesOrder(IndexImagesOrder).InternalFilename

        Try

            Dim CodecX As New Leadtools.Codecs.RasterCodecs
            Dim fDest As String
            Dim fFullPath As String
            Dim FileInfo As Leadtools.Codecs.CodecsImageInfo
            Dim MaxImageSize, shortSource As Integer
            Dim AspectRatio As Double = 1
            Dim Qualitätsfaktor As Integer
            Dim ImageResize As Boolean
            Dim ImageRotate As Boolean
            Dim ImageColor As Boolean
            Dim ImageCrop As Boolean
            Dim MyLeadTools As Leadtools.RasterImage

            fFullPath = pwImagesOrder(IndexImagesOrder).InternalFullPath
            ' The file's width and height decide whether a resize is needed before the pixels are
            ' loaded.
            FileInfo = CodecX.GetInformation(fFullPath, True)


            If IndexCD(0).CDSelected Then
                MaxImageSize = 0
            Else
                MaxImageSize = pwImagesOrder(IndexImagesOrder).MaxImageSize
            End If

            AspectRatio = 1
            ' Short side of the file as stored. For example, a 4000x3000 image gives 3000.
            If FileInfo.Height < FileInfo.Width Then shortSource = FileInfo.Height Else shortSource = FileInfo.Width

            ' Images flagged Adobe in pwImages are never resized, and MaxImageSize 0 also turns
            ' resizing off. Example: a short side of 3000 against a limit of 2000 sets
            ' ImageResize.
            If Not pwImages(pwImagesOrder(IndexImagesOrder).pwImagesIndex).Adobe Then
                If MaxImageSize > 0 Then
                    If shortSource > MaxImageSize Then ImageResize = True
                End If
            End If

            If pwImagesOrder(IndexImagesOrder).Rotate > 0 Then ImageRotate = True

            ' Every colour value other than Farbe counts as a change and forces a re-save. Only BW
            ' and Sepia actually alter the pixels below.
            If pwImagesOrder(IndexImagesOrder).FarbWert <> FarbWerte.Farbe Then ImageColor = True
            If pwImagesOrder(IndexImagesOrder).CropRec.Width > 0 And pwImagesOrder(IndexImagesOrder).CropRec.Height > 0 Then ImageCrop = True

            ' Only rotation, colour, crop, the product's CropImage or resize trigger a load and
            ' re-save. Otherwise the original InternalFilename is returned unchanged.
            If Not ImageResize And Not ImageRotate And Not ImageColor And Not ImageCrop And Not pwImagesOrder(IndexImagesOrder).CropImage Then GoTo Exit_Function

            MyLeadTools = CodecX.Load(fFullPath)
            ' Rotation runs before the crop, so CropRec is applied to the rotated image.
            If ImageRotate Then
                LeadRotate(MyLeadTools, pwImagesOrder(IndexImagesOrder).Rotate)
            End If

            ' The product's CropImageRec is used only when the entry has no crop of its own. It is
            ' written back into CropRec, so the order entry keeps it, and a later call sees
            ' ImageCrop as already set.
            If Not ImageCrop Then
                If pwImagesOrder(IndexImagesOrder).CropImage Then
                    If pwImagesOrder(IndexImagesOrder).CropImageRec.Width > 0 And pwImagesOrder(IndexImagesOrder).CropImageRec.Height > 0 Then
                        If pwImagesOrder(IndexImagesOrder).CropRec.Width = 0 And pwImagesOrder(IndexImagesOrder).CropRec.Height = 0 Then
                            pwImagesOrder(IndexImagesOrder).CropRec = pwImagesOrder(IndexImagesOrder).CropImageRec
                            ImageCrop = True
                        End If
                    End If
                End If

            End If

            If ImageCrop Then LeadCrop(MyLeadTools, pwImagesOrder(IndexImagesOrder).CropRec)


            If ImageColor Then
                If pwImagesOrder(IndexImagesOrder).FarbWert = FarbWerte.BW Then
                    ' BW and Sepia call the same routine and differ only in the first argument:
                    ' False for BW and True for Sepia.
                    ColorIntensityBalanceTest(MyLeadTools, False, True)
                ElseIf pwImagesOrder(IndexImagesOrder).FarbWert = FarbWerte.Sepia Then
                    ColorIntensityBalanceTest(MyLeadTools, True, True)
                End If

            End If

            ' Best quality is kept unless the image is resized below, which switches to
            ' JPGQuality.
            Qualitätsfaktor = JPGBestQuality
            ' The short side of the image as it now is, after rotation and crop.
            If MyLeadTools.Height < MyLeadTools.Width Then shortSource = MyLeadTools.Height Else shortSource = MyLeadTools.Width
            ' The limit is checked again because a crop may already have brought the short side
            ' under it. Example: a 3000 short side with limit 2000, cropped to 1800x1200, is not
            ' resized and keeps best quality.
            If ImageResize And shortSource > MaxImageSize Then
                ' The ratio brings the current short side down to MaxImageSize. Example: a
                ' 2000x1600 crop with MaxImageSize 1200 gives 0.75 and becomes 1500x1200.
                AspectRatio = MaxImageSize / shortSource
                LeadResize(MyLeadTools, MyLeadTools.Width * AspectRatio, MyLeadTools.Height * AspectRatio)
                Qualitätsfaktor = JPGQuality
            End If

            ' The name is the slot index padded to four digits plus "s", so each slot overwrites
            ' its own earlier copy.
            fDest = AppPath & "Order\" & IndexImagesOrder.ToString("0000") & "s.jpg"

            If LeadSaveStamp(MyLeadTools, fDest, Qualitätsfaktor) Then
                ' Only the bare file name goes back, for example "0007s.jpg" for order slot 7, and
                ' not the full path. When the save fails, or on any exception before this line,
                ' the original InternalFilename is returned instead.
                fSource = IndexImagesOrder.ToString("0000") & "s.jpg"
            End If
            MyLeadTools.Dispose()

        Catch ex As Exception

        End Try
' The GoTo jumps here when nothing needs changing, so fSource is still InternalFilename and
' nothing was loaded.
Exit_Function:
        Return fSource
    End Function

    ''' <summary>
    ''' Returns True once the header has been built. An exception in WriteOrderInfo leaves it False.
    ''' </summary>
    Public Function InitFTPPrinting() As Boolean
        Dim Result As Boolean = False

        ftpImageCount = 0
        Try
            ftpOrderDir = ApplicationLocalDataPath & "Order\"


            ' This line assigns rather than appends, which starts a fresh document for each order.
            ftpXMLOrderInfo = "<?xml version=""1.0""?>" & vbNewLine

            ftpXMLOrderInfo = ftpXMLOrderInfo & "<pw_OrderInfo>" & vbNewLine


            ' Appends the OrderInfo and BonInfo sections and then an open ImageInfo tag. The tag
            ' is left open for DoPwFTPPrinting.
            WriteOrderInfo()

            Result = True
        Catch ex As Exception

        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Returns True only when the file was written. On an exception the result stays at its default
    ''' of False.
    ''' </summary>
    Public Function FinalizeFTP() As Boolean

        Try

            ' Closes the ImageInfo element that WriteOrderInfo opened.
            ftpXMLOrderInfo = ftpXMLOrderInfo & "    </ImageInfo>" & vbNewLine

            ' The sections appear in the file in this order: Shop, Customer, ShippingInfo.
            AddShopAddress()
            AddCustomerAddress()
            AddShippingAddress()

            Dim fPath As String = ftpOrderDir & "pw_OrderInfo.xml"
            ' The writer creates or overwrites the file. Its default UTF-8 encoding matches the
            ' header, which declares no encoding.
            Dim sw As New System.IO.StreamWriter(fPath)

            ftpXMLOrderInfo = ftpXMLOrderInfo & "</pw_OrderInfo>"

            ' WriteLine adds a line break after the closing root tag.
            sw.WriteLine(ftpXMLOrderInfo)
            sw.Close()
            FinalizeFTP = True

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Appends one image element. It returns True even when building the element fails, because the
    ''' exception is swallowed and nothing is appended.
    ''' </summary>
    Public Function DoPwFTPPrinting(ByVal pWidth As Integer, ByVal pHeight As Integer, ByVal fSource As String,
                                    ByVal Copies As Int16, ByVal Surface As Integer, ByVal BasePrice As String, ByVal Customerfilename As String,
                                    ByVal border As Integer, ByVal ftpID As String, ByVal MaxImageSize As Integer, ByVal Fill As Boolean,
                                    ByVal DestFile As String, ByVal ColorEnhancemant As Boolean, ByVal Produktionsbeschreibung As String, ByVal Formatname As String,
                                    Kategorie As String, Produktgruppe As String, ProduktionsbeschreibungKunde As String) As Boolean

        Try

            Dim xmlImage As String

            ' The customer file name and the description fields pass through
            ' ErsetzeVerboteneXMLZeichen. fSource, ftpID and the numeric values are inserted as
            ' they are.
            xmlImage = "        <image CustomerFileName=""" & ErsetzeVerboteneXMLZeichen(Customerfilename)
            xmlImage = xmlImage & """ pwFilename=""" & fSource
            xmlImage = xmlImage & """ PaperWidth=""" & pWidth.ToString
            xmlImage = xmlImage & """ PaperHeight=""" & pHeight.ToString
            xmlImage = xmlImage & """ Surface=""" & Surface.ToString
            xmlImage = xmlImage & """ Border=""" & border.ToString
            xmlImage = xmlImage & """ Fill=""" & Fill.ToString
            ' GetCurrency formats the price string. OrderInfo always passes "0".
            xmlImage = xmlImage & """ PricePerPrint=""" & GetCurrency(BasePrice)
            xmlImage = xmlImage & """ NoOfPrintsPerImage=""" & Copies.ToString
            xmlImage = xmlImage & """ ftpID=""" & ftpID
            xmlImage = xmlImage & """ MaxImageSize=""" & MaxImageSize.ToString
            ' Concatenating the Boolean produces "True" or "False".
            xmlImage = xmlImage & """ ColorEnhancemant=""" & ColorEnhancemant
            xmlImage = xmlImage & """ ProductionDescription=""" & ErsetzeVerboteneXMLZeichen(Produktionsbeschreibung)
            xmlImage = xmlImage & """ ProductionDescriptionCustomer=""" & ErsetzeVerboteneXMLZeichen(ProduktionsbeschreibungKunde)

            ' ProductName repeats the same value as ProductionDescription.
            xmlImage = xmlImage & """ ProductName=""" & ErsetzeVerboteneXMLZeichen(Produktionsbeschreibung)
            xmlImage = xmlImage & """ Formatname=""" & ErsetzeVerboteneXMLZeichen(Formatname)
            xmlImage = xmlImage & """ Kategorie=""" & ErsetzeVerboteneXMLZeichen(Kategorie)
            xmlImage = xmlImage & """ Produktgruppe=""" & ErsetzeVerboteneXMLZeichen(Produktgruppe)
            xmlImage = xmlImage & """" & "/>"

            ' The element is appended only after the whole string is built, so a failure part way
            ' through adds nothing.
            ftpXMLOrderInfo = ftpXMLOrderInfo & xmlImage & vbNewLine
        Catch ex As Exception

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Has no Try block, so an exception here reaches InitFTPPrinting's handler and leaves its
    ''' result False.
    ''' </summary>
    Private Sub WriteOrderInfo()
        Dim xmlOrder As String

        ftpXMLOrderInfo = ftpXMLOrderInfo & "    <OrderInfo>" & vbNewLine

        ' The order number is "98" plus gOrderNumber padded to four digits, while OrdernumberDB is
        ' the plain number. Example: 42 gives "980042" and "42", and 12345 gives "9812345".
        xmlOrder = "        <Order Ordernumber=""" & "98" & gOrderNumber.ToString("0000")
        xmlOrder = xmlOrder & """ OrdernumberDB=""" & gOrderNumber
        xmlOrder = xmlOrder & """ MachineID=""" & "98000000"
        xmlOrder = xmlOrder & """ Computername = """ & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.Info)
        ' The date uses the current culture's default format.
        xmlOrder = xmlOrder & """ Date=""" & Now.ToString
        xmlOrder = xmlOrder & """ VatPercent=""" & classFilialeSettings.GeneralSettings.Vat.ToString
        xmlOrder = xmlOrder & """ Vat_Value=""" & pwPriceTotal.Vat
        xmlOrder = xmlOrder & """ Total=""" & pwPriceTotal.Total
        xmlOrder = xmlOrder & """ Payment=""" & pwPriceTotal.Payment
        ' The CD and Indexprint flags come from IndexCD(0), while their prices come from
        ' IndexCD(SelectedService).
        xmlOrder = xmlOrder & """ CD=""" & IndexCD(0).CDSelected.ToString
        xmlOrder = xmlOrder & """ CDBasePrice=""" & GetCurrency(IndexCD(SelectedService).CDBasePrice)
        xmlOrder = xmlOrder & """ Indexprint=""" & IndexCD(0).IndexPrintSelected.ToString
        xmlOrder = xmlOrder & """ IndexprintBasePrice=""" & GetCurrency(IndexCD(SelectedService).IndexBasePrice)
        xmlOrder = xmlOrder & """ FollowIndexPrice=""" & GetCurrency(IndexCD(SelectedService).FollowIndexPrice)
        xmlOrder = xmlOrder & """ IndexLayoutName=""" & IndexCD(SelectedService).IndexProductName
        xmlOrder = xmlOrder & """ Service=""0"
        xmlOrder = xmlOrder & """ Border=""" & gBorder
        xmlOrder = xmlOrder & """ SecondSurface=""" & gSurface
        xmlOrder = xmlOrder & """ ColorEnhancement=""" & gColorEnhance.ToString
        xmlOrder = xmlOrder & """ Shipping=""" & Handling(0).Versand.ToString
        xmlOrder = xmlOrder & """ Typ=""Normal"
        xmlOrder = xmlOrder & """ InvoiceName=""" & gInvoiceName
        xmlOrder = xmlOrder & """ WebOrder=""True"
        xmlOrder = xmlOrder & """" & "/>"

        ftpXMLOrderInfo = ftpXMLOrderInfo & xmlOrder & vbNewLine

        ftpXMLOrderInfo = ftpXMLOrderInfo & "    </OrderInfo>" & vbNewLine
        ' Places the receipt section between OrderInfo and ImageInfo.
        FTPBonAuftragsInfo()

        ftpXMLOrderInfo = ftpXMLOrderInfo & "    <ImageInfo>" & vbNewLine
    End Sub


    ''' <summary>
    ''' The only call here passes no argument, so InclusiveVat is written as "true".
    ''' </summary>
    Private Sub FTPBonAuftragsInfo(Optional VatExclusiv As Boolean = False)
        Dim xmlProduct As String

        ' If anything in here fails, the elements already appended stay and the one being built is
        ' dropped. The closing BonInfo tag after the Try is still written.
        Try
            ftpXMLOrderInfo = ftpXMLOrderInfo & "    <BonInfo>" & vbNewLine

            ' Products with zero prints for the selected service are left out.
            For i As Integer = 0 To MaxProductDefinition(SelectedService) - 1
                If ProductDefinition(i, SelectedService).NoOfPrints > 0 Then

                    xmlProduct = "        <BonProduct Name=""" & ProductDefinition(i, SelectedService).Name
                    xmlProduct = xmlProduct & """ NoOfPrints=""" & ProductDefinition(i, SelectedService).NoOfPrints.ToString
                    xmlProduct = xmlProduct & """ SinglePrice=""" & GetCurrency(ProductDefinition(i, SelectedService).BasePrice)
                    xmlProduct = xmlProduct & """ ProductTotal=""" & GetCurrency(ProductDefinition(i, SelectedService).GesamtProduktpreis)
                    xmlProduct = xmlProduct & """ FTPID=""" & ProductDefinition(i, SelectedService).FTPID
                    xmlProduct = xmlProduct & """ ProduktName=""" & GetProduktname(i, SelectedService, False)
                    xmlProduct = xmlProduct & """" & "/>"
                    ftpXMLOrderInfo = ftpXMLOrderInfo & xmlProduct & vbNewLine
                End If
            Next i

            If IndexCD(SelectedService).IndexPrintSelected Then
                ' The index print line has no SinglePrice, only the count and total.
                xmlProduct = "        <BonProduct Name=""Indexprint"

                xmlProduct = xmlProduct & """ NoOfPrints=""" & IndexCD(SelectedService).NoOfIndexprints.ToString
                xmlProduct = xmlProduct & """ ProductTotal=""" & GetCurrency(IndexCD(SelectedService).TotalIndexPrice)
                xmlProduct = xmlProduct & """" & "/>"
                ftpXMLOrderInfo = ftpXMLOrderInfo & xmlProduct & vbNewLine
            End If

            If IndexCD(SelectedService).CDSelected Then
                xmlProduct = "        <BonProduct Name=""CD"
                ' The CD is counted as one item priced at its base price.
                xmlProduct = xmlProduct & """ NoOfPrints=""" & "1"
                xmlProduct = xmlProduct & """ ProductTotal=""" & GetCurrency(IndexCD(SelectedService).CDBasePrice)
                xmlProduct = xmlProduct & """" & "/>"
                ftpXMLOrderInfo = ftpXMLOrderInfo & xmlProduct & vbNewLine
            End If

            ' SubTotal and ProductTotal both carry pwPriceTotal.ProductTotal.
            xmlProduct = "        <BonProductSubTotal SubTotal=""" & GetCurrency(pwPriceTotal.ProductTotal)
            xmlProduct = xmlProduct & """ ProductTotal=""" & GetCurrency(pwPriceTotal.ProductTotal)
            ' Discount attributes are written only when the first-order discount is positive. The
            ' percentage also goes through GetCurrency.
            If pwPriceTotal.RabattErstbestellung > 0.0 Then
                xmlProduct = xmlProduct & """ Rabatt=""" & GetCurrency(pwPriceTotal.RabattErstbestellung)
                xmlProduct = xmlProduct & """ RabattInProzent=""" & GetCurrency(pwPriceTotal.RabattInProzent)
            End If

            ' A handling price of zero or less writes an empty HandlingsPrice attribute rather
            ' than leaving it out.
            If Handling(SelectedService).Price > 0.0 Then
                xmlProduct = xmlProduct & """ HandlingsPrice=""" & GetCurrency(Handling(SelectedService).Price)
            Else
                xmlProduct = xmlProduct & """ HandlingsPrice="""
            End If

            ' Shipping costs appear only when shipping is set on Handling(0).
            If Handling(0).Versand Then
                xmlProduct = xmlProduct & """ Versandkosten=""" & GetCurrency(Handling(0).Versandkosten)
            End If

            If VatExclusiv Then
                xmlProduct = xmlProduct & """ InclusiveVat=""false"
            Else
                xmlProduct = xmlProduct & """ InclusiveVat=""true"
            End If

            xmlProduct = xmlProduct & """ Vat=""" & GetCurrency(pwPriceTotal.Vat)
            xmlProduct = xmlProduct & """ Total=""" & GetCurrency(pwPriceTotal.Total)
            xmlProduct = xmlProduct & """" & "/>"
            ftpXMLOrderInfo = ftpXMLOrderInfo & xmlProduct & vbNewLine
        Catch ex As Exception

        End Try

        ftpXMLOrderInfo = ftpXMLOrderInfo & "    </BonInfo>" & vbNewLine


    End Sub

    ''' <summary>
    ''' Every customer field is escaped before it goes into an attribute.
    ''' </summary>
    Private Sub AddCustomerAddress()
        Dim xmlCustomer As String
        ftpXMLOrderInfo = ftpXMLOrderInfo & "    <Customer>" & vbNewLine

        xmlCustomer = "        <CustomerAddress Name=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.Name)
        xmlCustomer = xmlCustomer & """ Firstname=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.Vorname)
        xmlCustomer = xmlCustomer & """ Street=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.Street)
        xmlCustomer = xmlCustomer & """ ZIP=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.Zip)
        xmlCustomer = xmlCustomer & """ City=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.City)
        xmlCustomer = xmlCustomer & """ Telefon=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.Phone)
        xmlCustomer = xmlCustomer & """ Email=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.Email)
        xmlCustomer = xmlCustomer & """ Info=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.Info)
        xmlCustomer = xmlCustomer & """ Salutation=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.Anrede)
        xmlCustomer = xmlCustomer & """ Country=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.Country)
        xmlCustomer = xmlCustomer & """" & "/>"

        ftpXMLOrderInfo = ftpXMLOrderInfo & xmlCustomer & vbNewLine

        ftpXMLOrderInfo = ftpXMLOrderInfo & "    </Customer>" & vbNewLine

    End Sub

    ''' <summary>
    ''' The shipping address is read from a separate ShippingAddress object in the customer
    ''' settings, not from the customer's main fields.
    ''' </summary>
    Private Sub AddShippingAddress()
        Dim xmlShipping As String

        ftpXMLOrderInfo = ftpXMLOrderInfo & "    <ShippingInfo>" & vbNewLine

        xmlShipping = "        <ShippingAddress Name=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.ShippingAddress.Name)
        xmlShipping = xmlShipping & """ Firstname=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.ShippingAddress.Vorname)
        xmlShipping = xmlShipping & """ Street=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.ShippingAddress.Street)
        xmlShipping = xmlShipping & """ ZIP=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.ShippingAddress.Zip)
        xmlShipping = xmlShipping & """ City=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.ShippingAddress.City)
        xmlShipping = xmlShipping & """ Country=""" & ErsetzeVerboteneXMLZeichen(classCustomerInternalSettings.CustomerSettings.ShippingAddress.Country)
        xmlShipping = xmlShipping & """" & "/>"

        ftpXMLOrderInfo = ftpXMLOrderInfo & xmlShipping & vbNewLine

        ftpXMLOrderInfo = ftpXMLOrderInfo & "    </ShippingInfo>" & vbNewLine


    End Sub

    ''' <summary>
    ''' The shop block comes from the branch's general settings, with every field escaped.
    ''' </summary>
    Private Sub AddShopAddress()
        Dim xmlShop As String
        ftpXMLOrderInfo = ftpXMLOrderInfo & "    <Shop>" & vbNewLine

        xmlShop = "        <ShopAddress Shopname=""" & ErsetzeVerboteneXMLZeichen(classFilialeSettings.GeneralSettings.Firma)
        xmlShop = xmlShop & """ Street=""" & ErsetzeVerboteneXMLZeichen(classFilialeSettings.GeneralSettings.Strasse)
        xmlShop = xmlShop & """ ZIP=""" & ErsetzeVerboteneXMLZeichen(classFilialeSettings.GeneralSettings.PLZ)
        xmlShop = xmlShop & """ City=""" & ErsetzeVerboteneXMLZeichen(classFilialeSettings.GeneralSettings.Ort)
        xmlShop = xmlShop & """ Telefon=""" & ErsetzeVerboteneXMLZeichen(classFilialeSettings.GeneralSettings.Telefon)
        xmlShop = xmlShop & """ Email=""" & ErsetzeVerboteneXMLZeichen(classFilialeSettings.GeneralSettings.eMail)
        xmlShop = xmlShop & """" & "/>"

        ftpXMLOrderInfo = ftpXMLOrderInfo & xmlShop & vbNewLine
        ftpXMLOrderInfo = ftpXMLOrderInfo & "    </Shop>" & vbNewLine
    End Sub

#End Region

End Module
