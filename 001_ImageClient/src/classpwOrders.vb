' Reads an order XML file into fields that callers query afterwards: order details, up to 5000
' image entries, invoice product lines, the invoice subtotal, the customer, shipping and shop
' addresses, and CD status. ReadPwOrderXml first resets everything through InitOrderXML and then
' loads the document. It passes the root to ParseXML, which walks every node depth first;
' SetAttributes routes each element by name to a reader that copies that element's attributes into
' the matching structure. Order details are gathered in a working copy and published to
' PWOrderInfo only after the walk finishes, while every other result is written in place. Once
' ReadPwOrderXml returns True, callers read these results through the properties, the counts and
' GetInvoiceProducts. Option Compare Text makes every string = comparison in this file
' case-insensitive, so a lowercased name still matches a mixed-case literal such as FilesOnCD.
Option Compare Text
Option Explicit On

Imports System.Xml

Public Class classpwOrders

    ''' <summary>
    ''' OrderImages is declared with this value as its upper bound, so it has 5001 slots, but
    ''' GetImageInfo stops once 5000 images are counted and so fills at most indices 0 to 4999.
    ''' </summary>
    Const MAXORDERIMAGES = 5000
    ''' <summary>
    ''' strucPWInvoiceProduct(MAXBONPRODUCT) starts with 51 slots, indices 0 to 50. GetBonProduct
    ''' grows it for longer invoices, and InitOrderXML clears every slot.
    ''' </summary>
    Const MAXBONPRODUCT = 50
    Const CD_IMAGES_DIR As String = "\Pictures\"
    Const CD_Div_DIR As String = "\Other\"

#Region "Enum.Structures"
    ''' <summary>
    ''' NotDefined is value 0, which a new structure holds by default; ReadPwOrderXml sets XMLOrder
    ''' on each read whose document loads.
    ''' </summary>
    Public Enum OrderType
        NotDefined
        XMLOrder
        FujiOrder

    End Enum

    ''' <summary>
    ''' One slot per image element, all fields text. Border and Fill go through CInt and CBool
    ''' before being stored as text, so border="2.4" is kept as "2" and fill="1" as "True".
    ''' </summary>
    Public Structure structurepwImages
        Dim MaxPixel As String
        Dim Filename As String
        Dim CustomerFileName As String
        Dim Fill As String
        Dim NofOfPrints As String
        Dim Paperwidth As String
        Dim PaperLength As String
        Dim Surface As String
        Dim Border As String
        Dim ftpid As String
        Dim ColorEnhancemant As String
        Dim ProductionDescription As String
        Dim ProductionDescriptionCustomer As String
        Dim ProductName As String
        Dim Formatname As String
        Dim Kategorie As String
        Dim Produktgruppe As String
    End Structure

    ''' <summary>
    ''' One invoice line per bonproduct element. NoOfPrints is converted with CInt, while prices and
    ''' totals stay exactly as the text the file gives.
    ''' </summary>
    Public Structure structurePWInvoiceProduct
        Dim Name As String
        Dim NoOfPrints As Integer
        Dim SinglePrice As String
        Dim ProductTotal As String
        Dim FTPID As String
        Dim Produktname As String
    End Structure

    ''' <summary>
    ''' Filled from the bonproductsubtotal element, with amounts kept as text; InclusiveVat comes
    ''' from CBool and is False after InitOrderXML.
    ''' </summary>
    Public Structure structurePWInvoiceProductSubTotal
        Dim SubTotal As String
        Dim ProductTotal As String
        Dim HandlingsPrice As String
        Dim InclusiveVat As Boolean
        Dim Vat As String
        Dim Total As String
        Dim Versandkosten As String
        Dim Rabatt As String
        Dim RabattInProzent As String
    End Structure

    ''' <summary>
    ''' Being a structure, it is copied on every get and set of PWOrderInfo, so a caller changes one
    ''' field by reading the whole value, editing it and assigning it back.
    ''' </summary>
    Public Structure structurePWOrderInfoClass
        Dim Ordernumber As String
        Dim OrdernumberDB As String
        Dim MachineID As String
        Dim OrderDate As String
        Dim Vat As String
        Dim Vat_Value As String
        Dim Total As String
        Dim Payment As String
        Dim CD As String
        Dim CDBasePrice As String
        Dim Indexprint As String
        Dim IndexprintBasePrice As String
        Dim IndexLayoutName As String
        Dim Service As String
        Dim Typ As String
        Dim NoOfPrints As Integer
        Dim KundenInfo As String
        Dim Border As String
        Dim SecondSurface As String
        Dim OrderType As OrderType
        Dim ColorEnhancemant As Boolean
        Dim InvoiceName As String
        Dim AutoprintInvoice As Boolean
        Dim WebOrder As Boolean
        Dim Shipping As Boolean
    End Structure

    ''' <summary>
    ''' Filled by GetCDStatusInfo and read back through IsPWCD and CDInfo_NoOfFiles.
    ''' </summary>
    Public Structure structurePWCDInfo
        Dim used As Boolean
        Dim NoOfFiles As Integer
        Dim BurnOtherFiles As Boolean
    End Structure

    Public Structure pwImagesProductStructPWOrders
        Dim ProductName As String
        Dim NoOfPrintsPerImage As Integer
        Dim NoOfPrintsPerImageNoBorder As Integer
        Dim NoOfPrintsPerImageWithBorder As Integer
        Dim UseFuji As Boolean
        Dim FujiBackPrint As String
        Dim FujiBackPrintLine1 As String
        Dim FujiBackPrintLine2 As String
        Dim FujiResize As String
        Dim FujiDSC_Chk As String
    End Structure

    ''' <summary>
    ''' The same shape serves the customer, shipping and shop addresses, but the shop reader fills
    ''' only Name, Strasse, PLZ, Ort, Telefon and Email.
    ''' </summary>
    Public Structure spsCustomerAddress

        Dim Anrede As String
        Dim Vorname As String
        Dim Name As String
        Dim Strasse As String
        Dim PLZ As String
        Dim Ort As String
        Dim Telefon As String
        Dim Email As String
        Dim Info As String
        Dim Land As String
    End Structure


#End Region

    ''' <summary>
    ''' Public, so callers may index it directly; after a read, slots from MaxInvoiceProducts upward
    ''' hold the empty values InitOrderXML left.
    ''' </summary>
    Public strucPWInvoiceProduct(MAXBONPRODUCT) As structurePWInvoiceProduct
    ''' <summary>
    ''' Working copy filled during a parse and copied to m_strucPWOrderInfo only after ParseXML
    ''' returns, so a read that fails leaves PWOrderInfo showing the previous order even though the
    ''' other results are already reset.
    ''' </summary>
    Dim strucPWOrderInfo As structurePWOrderInfoClass
    Dim strucPWCDInfo As structurePWCDInfo

    ''' <summary>
    ''' Entries 0 to NoOfOrderImages - 1 belong to the current order; ReadPwOrderXml clears the
    ''' whole array before each parse.
    ''' </summary>
    Public OrderImages(MAXORDERIMAGES) As structurepwImages

    Private m_CustomerAdress As spsCustomerAddress
    Private m_ShippingAddress As spsCustomerAddress
    Private m_ShopAddress As spsCustomerAddress

    ''' <summary>
    ''' Published copy behind PWOrderInfo; SetSecondSurface writes here rather than to the working
    ''' copy.
    ''' </summary>
    Private m_strucPWOrderInfo As structurePWOrderInfoClass
    Private m_pwImagesProductsPWOrders As pwImagesProductStructPWOrders
    Private m_pwInvoiceProduct As structurePWInvoiceProduct
    Private m_InvoiceProductSubTotal As structurePWInvoiceProductSubTotal

    ''' <summary>
    ''' Count of image elements read, and also the next free slot GetImageInfo writes;
    ''' NoOfOrderImages exposes the same value, and each read resets it to 0.
    ''' </summary>
    Public m_MaxOrderImages As Integer
    ''' <summary>
    ''' Reset to 0 at the start of each read; GetCDStatusInfo takes a cdstatusinfo element only
    ''' while this is below MAXORDERIMAGES.
    ''' </summary>
    Public m_MaxOtherFilesOnCD As Integer
    Private m_OrderIndex As Integer
    ''' <summary>
    ''' Number of invoice slots filled by the current read, and the next slot GetBonProduct writes.
    ''' </summary>
    Private m_MaxInvoiceProducts As Integer

    Public Property PWOrderInfo() As structurePWOrderInfoClass
        Get
            Return Me.m_strucPWOrderInfo
        End Get
        Set(ByVal Value As structurePWOrderInfoClass)
            Me.m_strucPWOrderInfo = Value
        End Set
    End Property

    Public Property NoOfOrderImages() As Integer
        Get
            Return Me.m_MaxOrderImages
        End Get
        Set(ByVal Value As Integer)
            Me.m_MaxOrderImages = Value
        End Set
    End Property

    Public Property OrderIndex() As Integer
        Get
            Return Me.m_OrderIndex
        End Get
        Set(ByVal Value As Integer)
            Me.m_OrderIndex = Value
        End Set
    End Property

    Public Property MaxInvoiceProducts() As Integer
        Get
            Return Me.m_MaxInvoiceProducts
        End Get
        Set(ByVal Value As Integer)
            Me.m_MaxInvoiceProducts = Value
        End Set
    End Property

    ''' <summary>
    ''' Each address getter returns a copy of the structure, while the readers write the backing
    ''' fields directly.
    ''' </summary>
    Public Property CustomerAdress() As spsCustomerAddress
        Get
            Return Me.m_CustomerAdress
        End Get
        Set(ByVal Value As spsCustomerAddress)
            Me.m_CustomerAdress = Value
        End Set
    End Property

    Public Property ShippingAddress() As spsCustomerAddress
        Get
            Return Me.m_ShippingAddress
        End Get
        Set(ByVal Value As spsCustomerAddress)
            Me.m_ShippingAddress = Value
        End Set
    End Property

    Public Property ShopAddress() As spsCustomerAddress
        Get
            Return Me.m_ShopAddress
        End Get
        Set(ByVal Value As spsCustomerAddress)
            Me.m_ShopAddress = Value
        End Set
    End Property

    Public Property InvoiceProductSubTotal() As structurePWInvoiceProductSubTotal
        Get
            Return Me.m_InvoiceProductSubTotal
        End Get
        Set(ByVal Value As structurePWInvoiceProductSubTotal)
            Me.m_InvoiceProductSubTotal = Value
        End Set
    End Property

    Public Property pwImagesProductsPWOrders() As classpwOrders.pwImagesProductStructPWOrders
        Get
            Return Me.m_pwImagesProductsPWOrders
        End Get
        Set(ByVal Value As classpwOrders.pwImagesProductStructPWOrders)
            Me.m_pwImagesProductsPWOrders = Value
        End Set
    End Property

    Public Property pwInvoiceProduct() As classpwOrders.structurePWInvoiceProduct
        Get
            Return Me.m_pwInvoiceProduct
        End Get
        Set(ByVal Value As classpwOrders.structurePWInvoiceProduct)
            Me.m_pwInvoiceProduct = Value
        End Set
    End Property


    ''' <summary>
    ''' Returns True only when the file loads and the whole walk finishes without an exception
    ''' reaching this Try. A missing file, malformed XML, or an exception a reader does not catch
    ''' itself gives False, and no error is passed on. DirPath goes down to ParseXML unchanged.
    ''' </summary>
    Public Function ReadPwOrderXml(ByVal filename As String, ByVal DirPath As String) As Boolean

        Dim reader As XmlTextReader = Nothing
        ' The image and CD-file counters are reset before the Try, so they read 0 even when the
        ' file cannot be opened.
        Me.m_MaxOrderImages = 0
        Me.m_MaxOtherFilesOnCD = 0
        ReadPwOrderXml = False

        Try
            ' Resetting comes before loading, so a failed load still leaves invoice products,
            ' addresses, subtotal and CD info empty.
            Call InitOrderXML()
            ' An image element fills only the attributes it has, so no slot keeps an earlier
            ' order's values.
            Array.Clear(Me.OrderImages, 0, Me.OrderImages.Length)
            ' Load the reader with the data file and ignore all
            ' white space nodes.
            '====================================================
            reader = New XmlTextReader(filename)
            ' With no resolver, external resources such as a referenced DTD are not fetched while
            ' the document loads.
            reader.XmlResolver = Nothing
            ' Whitespace-only text between elements produces no nodes, so ParseXML never visits
            ' it.
            reader.WhitespaceHandling = WhitespaceHandling.None
            Dim doc As XmlDocument = New XmlDocument()
            doc.Load(reader)

            'Init der Order info Struktur
            strucPWOrderInfo.NoOfPrints = 0
            ' der Order typ = neu erstellt xml file
            strucPWOrderInfo.OrderType = OrderType.XMLOrder


            'Parsen der XML Datei wird begonnen
            ParseXML(doc.DocumentElement, -1, DirPath)

            ReadPwOrderXml = True
            ' Reached only after the walk completes. This publishes the order details and replaces
            ' any SecondSurface set earlier through SetSecondSurface.
            Me.m_strucPWOrderInfo = Me.strucPWOrderInfo


        Catch e As Exception

        Finally
            ' Runs on success and on failure; reader is still Nothing if the constructor itself
            ' threw, so the check prevents a second exception here.
            If Not reader Is Nothing Then reader.Close()
        End Try

    End Function

    Public Function IsPWCD() As Boolean
        ' Reads the working CD info, which each read resets, so this is True only when the current
        ' file held a cdstatusinfo element that GetCDStatusInfo processed to the end.
        Return Me.strucPWCDInfo.used
    End Function

    Public Function CDInfo_NoOfFiles() As Integer
        ' 0 when the file had no cdstatusinfo element or its nooffiles value could not be
        ' converted.
        Return Me.strucPWCDInfo.NoOfFiles
    End Function


    ''' <summary>
    ''' Copies invoice slot ID into the structure returned by pwInvoiceProduct. Valid IDs for the
    ''' current order run from 0 to MaxInvoiceProducts - 1. An ID outside the array throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Sub GetInvoiceProducts(ByVal ID As Integer)

        ' Callers loop i from 0 to MaxInvoiceProducts - 1, call this, then read pwInvoiceProduct.
        ' All six fields are overwritten, so nothing of the previously fetched slot remains.
        Me.m_pwInvoiceProduct.Name = Me.strucPWInvoiceProduct(ID).Name
        Me.m_pwInvoiceProduct.NoOfPrints = Me.strucPWInvoiceProduct(ID).NoOfPrints
        Me.m_pwInvoiceProduct.ProductTotal = Me.strucPWInvoiceProduct(ID).ProductTotal
        Me.m_pwInvoiceProduct.SinglePrice = Me.strucPWInvoiceProduct(ID).SinglePrice
        Me.m_pwInvoiceProduct.FTPID = Me.strucPWInvoiceProduct(ID).FTPID
        Me.m_pwInvoiceProduct.Produktname = Me.strucPWInvoiceProduct(ID).Produktname

    End Sub

    ''' <summary>
    ''' Stores ID as text, for example 2 becomes "2", in the published copy only. The next
    ''' successful ReadPwOrderXml replaces it with the file's secondsurface value or "".
    ''' </summary>
    Public Sub SetSecondSurface(ByVal ID As Integer)
        'Second surface
        Me.m_strucPWOrderInfo.SecondSurface = ID.ToString()

    End Sub

#Region "XML Order"

    ''' <summary>
    ''' Resets the working data before a read, so nothing of an earlier read is reported for a new
    ''' file that lacks it.
    ''' </summary>
    Private Sub InitOrderXML()
        'Init der XML Order

        Dim itmp As Integer
        ' The loop runs to the current upper bound, which can exceed MAXBONPRODUCT after
        ' GetBonProduct grew the array. The array is not shrunk, so slots left from a longer
        ' earlier invoice are emptied too.
        Me.m_MaxInvoiceProducts = 0
        For itmp = 0 To UBound(strucPWInvoiceProduct)
            strucPWInvoiceProduct(itmp).Name = ""
            strucPWInvoiceProduct(itmp).NoOfPrints = 0
            strucPWInvoiceProduct(itmp).ProductTotal = ""
            strucPWInvoiceProduct(itmp).SinglePrice = ""
            strucPWInvoiceProduct(itmp).FTPID = ""
            strucPWInvoiceProduct(itmp).Produktname = ""
        Next

        strucPWOrderInfo.CD = ""
        strucPWOrderInfo.CDBasePrice = ""
        strucPWOrderInfo.IndexLayoutName = ""
        strucPWOrderInfo.Indexprint = ""
        strucPWOrderInfo.IndexprintBasePrice = ""
        strucPWOrderInfo.MachineID = ""
        strucPWOrderInfo.NoOfPrints = 0
        strucPWOrderInfo.OrderDate = ""
        strucPWOrderInfo.Ordernumber = ""
        strucPWOrderInfo.OrdernumberDB = ""
        strucPWOrderInfo.Payment = ""
        strucPWOrderInfo.Service = ""
        strucPWOrderInfo.Total = ""
        strucPWOrderInfo.Typ = ""
        strucPWOrderInfo.Vat = ""
        strucPWOrderInfo.Vat_Value = ""
        strucPWOrderInfo.Border = ""
        strucPWOrderInfo.SecondSurface = ""
        strucPWOrderInfo.KundenInfo = ""

        strucPWOrderInfo.ColorEnhancemant = False
        strucPWOrderInfo.AutoprintInvoice = False
        strucPWOrderInfo.WebOrder = False
        strucPWOrderInfo.Shipping = False


        ' The default invoice name stays in place unless the order element carries an invoicename
        ' attribute.
        strucPWOrderInfo.InvoiceName = "pwInvoiceSettings.xml"

        'init standard pwInvoice Adress

        m_InvoiceProductSubTotal.HandlingsPrice = ""
        ' Nothing converts to False for a Boolean field.
        m_InvoiceProductSubTotal.InclusiveVat = Nothing
        m_InvoiceProductSubTotal.ProductTotal = ""
        m_InvoiceProductSubTotal.SubTotal = ""
        m_InvoiceProductSubTotal.Total = ""
        m_InvoiceProductSubTotal.Vat = ""
        m_InvoiceProductSubTotal.Rabatt = ""
        m_InvoiceProductSubTotal.RabattInProzent = ""
        m_InvoiceProductSubTotal.Versandkosten = ""

        m_CustomerAdress.Anrede = ""
        m_CustomerAdress.Vorname = ""
        m_CustomerAdress.Email = ""
        m_CustomerAdress.Name = ""
        m_CustomerAdress.Ort = ""
        m_CustomerAdress.PLZ = ""
        m_CustomerAdress.Strasse = ""
        m_CustomerAdress.Telefon = ""
        m_CustomerAdress.Info = ""
        m_CustomerAdress.Land = ""

        m_ShippingAddress.Email = ""
        m_ShippingAddress.Anrede = ""
        m_ShippingAddress.Vorname = ""
        m_ShippingAddress.Name = ""
        m_ShippingAddress.Ort = ""
        m_ShippingAddress.PLZ = ""
        m_ShippingAddress.Strasse = ""
        m_ShippingAddress.Telefon = ""
        m_ShippingAddress.Info = ""
        m_ShippingAddress.Land = ""

        ' Only the six fields GetShopAddress writes are reset; Anrede, Vorname, Info and Land keep
        ' whatever was assigned through ShopAddress.
        m_ShopAddress.Name = ""
        m_ShopAddress.Strasse = ""
        m_ShopAddress.PLZ = ""
        m_ShopAddress.Ort = ""
        m_ShopAddress.Telefon = ""
        m_ShopAddress.Email = ""

        ' With used cleared, IsPWCD reports False unless the new file brings its own cdstatusinfo
        ' element.
        strucPWCDInfo.used = False
        strucPWCDInfo.BurnOtherFiles = False
        strucPWCDInfo.NoOfFiles = 0


    End Sub

    ''' <summary>
    ''' Handles a node through SetAttributes before its children, and the children in document
    ''' order, so an element's own attributes are stored before anything nested inside it. Text and
    ''' comment nodes also pass through but match no name. As a public method it can be called
    ''' without ReadPwOrderXml; then nothing is reset first and exceptions reach the caller.
    ''' </summary>
    Public Sub ParseXML(ByVal node As XmlNode, ByVal Service As Integer, ByVal DirPath As String)
        'Parsen der XML Datei für die Web-Order
        '========================================
        If Not IsNothing(node) Then
            Service = SetAttributes(node, Service, DirPath)
        End If


        ' Attributes are not child nodes, so only nested nodes recurse; node is reused to step
        ' from the first child through each sibling.
        If node.HasChildNodes Then
            node = node.FirstChild
            While Not IsNothing(node)
                ParseXML(node, Service, DirPath)
                node = node.NextSibling
            End While
        End If

    End Sub

    ''' <summary>
    ''' Returns Service unchanged in every branch. Each node matches at most one name, and unknown
    ''' names are ignored.
    ''' </summary>
    Private Function SetAttributes(ByVal node As XmlNode, ByVal Service As Integer, ByVal DirPath As String) As Integer

        Dim tmpName As String


        ' The name is lowercased and also compared under Option Compare Text, so Image, IMAGE and
        ' image all reach GetImageInfo.
        tmpName = LCase(node.Name)

        If tmpName = "order" Then
            'Liest die Bestellinformationen aus der XML Datei
            '======================================================
            Call OrderInfo(node)

        ElseIf tmpName = "image" Then

            Call GetImageInfo(node, DirPath)

        ElseIf tmpName = "FilesOnCD" Then

            Call GetFilesOnCD(node, DirPath)

        ElseIf tmpName = "OtherFilesOnCD" Then
            'Other Files
            '========================================
            Call GetOtherFilesOnCD(node, DirPath)

        ElseIf tmpName = "cdstatusinfo" Then
            Call GetCDStatusInfo(node, DirPath)

        ElseIf tmpName = "bonproduct" Then
            Call GetBonProduct(node)

        ElseIf tmpName = "bonproductsubtotal" Then
            Call GetBonProductSubTotal(node)

        ElseIf tmpName = "customeraddress" Then

            Call GetCustomerAdress(node)

        ElseIf tmpName = "shippingaddress" Then

            Call GetShippingAddress(node)

        ElseIf tmpName = "shopaddress" Then

            Call GetShopAddress(node)
        End If


        Return Service

    End Function

    ''' <summary>
    ''' Each recognised attribute overwrites its field. If a file has several order elements, the
    ''' later ones win for the attributes they carry.
    ''' </summary>
    Private Sub OrderInfo(ByVal node As XmlNode)
        'Liest die Bestellinformationen aus der XML Datei
        '======================================================

        Dim attrib As Object
        Dim rootAttributes As XmlNamedNodeMap

        Dim st As String


        If XmlNodeType.Element = node.NodeType Then
            rootAttributes = node.Attributes

            For Each attrib In rootAttributes
                ' The Try is per attribute, so a value CBool cannot convert only skips that
                ' attribute and leaves its flag False. CBool accepts True or False text and
                ' numbers, so "0" gives False and "1" gives True. Both vat and vatpercent fill
                ' Vat, and the one later in attribute order wins.
                Try
                    st = LCase(attrib.Name)

                    If st = "ordernumber" Then
                        'Auftragsnummer
                        '========================================
                        strucPWOrderInfo.Ordernumber = attrib.Value

                    ElseIf st = "ordernumberdb" Then
                        strucPWOrderInfo.OrdernumberDB = attrib.Value

                    ElseIf st = "machineid" Then
                        'MachineID
                        '========================================
                        strucPWOrderInfo.MachineID = attrib.Value

                    ElseIf st = "date" Then
                        'Datum
                        '========================================
                        strucPWOrderInfo.OrderDate = attrib.Value

                    ElseIf st = "vat" Or st = "vatpercent" Then
                        'Vat
                        '========================================
                        strucPWOrderInfo.Vat = attrib.Value

                    ElseIf st = "vat_value" Then
                        'Vat value
                        '========================================
                        strucPWOrderInfo.Vat_Value = attrib.Value

                    ElseIf st = "total" Then
                        'Total
                        '========================================
                        strucPWOrderInfo.Total = attrib.Value

                    ElseIf st = "payment" Then
                        'Payment
                        '========================================
                        strucPWOrderInfo.Payment = attrib.Value

                    ElseIf st = "cd" Then
                        'CD
                        '========================================
                        strucPWOrderInfo.CD = attrib.Value

                    ElseIf st = "cdbaseprice" Then
                        'CD Baseprice
                        '========================================
                        strucPWOrderInfo.CDBasePrice = attrib.Value

                    ElseIf st = "indexprint" Then
                        'Indexprint
                        '========================================
                        strucPWOrderInfo.Indexprint = attrib.Value

                    ElseIf st = "indexprintbaseprice" Then
                        'Indexprint Baseprice
                        '========================================
                        strucPWOrderInfo.IndexprintBasePrice = attrib.Value

                    ElseIf st = "indexlayoutname" Then
                        'Index LayoutName
                        '========================================
                        strucPWOrderInfo.IndexLayoutName = attrib.Value

                    ElseIf st = "service" Then
                        'Service
                        '========================================
                        strucPWOrderInfo.Service = attrib.Value

                    ElseIf st = "border" Then
                        'Border
                        '========================================
                        strucPWOrderInfo.Border = attrib.Value

                    ElseIf st = "secondsurface" Then
                        'SecondSurface
                        '========================================
                        strucPWOrderInfo.SecondSurface = attrib.Value

                    ElseIf st = "typ" Then
                        'TYP
                        '========================================
                        strucPWOrderInfo.Typ = attrib.Value

                    ElseIf st = "colorenhancement" Then
                        'ColorEnhancemant
                        '========================================
                        strucPWOrderInfo.ColorEnhancemant = CBool(attrib.Value)
                    ElseIf st = "invoicename" Then
                        'Rechnungsname
                        '========================================
                        strucPWOrderInfo.InvoiceName = attrib.Value
                    ElseIf st = "autoprintinvoice" Then
                        'Gibt an ob die Rechnung automatisch auf dem Drucker ausgedruckt werden soll
                        '========================================
                        strucPWOrderInfo.AutoprintInvoice = CBool(attrib.Value)
                    ElseIf st = "weborder" Then
                        'Gibt an ob es eine Web-Order ist
                        '========================================
                        strucPWOrderInfo.WebOrder = CBool(attrib.Value)
                    ElseIf st = "shipping" Then
                        'Will der Kunde einen versand
                        '========================================
                        strucPWOrderInfo.Shipping = CBool(attrib.Value)
                    End If

                Catch ex As Exception

                End Try
            Next

        End If

    End Sub

    ''' <summary>
    ''' Each bonproduct element fills the slot at m_MaxInvoiceProducts, growing the array when it
    ''' is full. The count then advances once, even if no attribute was recognised or every
    ''' conversion failed.
    ''' </summary>
    Private Sub GetBonProduct(ByVal node As XmlNode)
        'Produkte unter dem Kunden Bestellungen
        '========================================
        Dim attrib As Object
        Dim rootAttributes As XmlNamedNodeMap
        Dim tmpname As String

        If XmlNodeType.Element = node.NodeType Then
            ' Grows by exactly one slot when the count has passed the upper bound. With a count of
            ' 51 and a bound of 50, ReDim to 51 makes slot 51 writable, and Preserve keeps slots 0
            ' to 50.
            If Me.m_MaxInvoiceProducts > UBound(strucPWInvoiceProduct) Then ReDim Preserve strucPWInvoiceProduct(Me.m_MaxInvoiceProducts)
            rootAttributes = node.Attributes
            For Each attrib In rootAttributes
                ' Each attribute has its own Try, so one bad value does not stop the others of the
                ' same product.
                Try
                    tmpname = LCase(attrib.Name)
                    If tmpname = "name" Then
                        strucPWInvoiceProduct(Me.m_MaxInvoiceProducts).Name = attrib.Value
                    ElseIf tmpname = "noofprints" Then
                        ' CInt rounds decimal text to the nearest whole number with halves to
                        ' even, so "2.5" gives 2. Non-numeric text throws and leaves NoOfPrints at
                        ' 0.
                        strucPWInvoiceProduct(Me.m_MaxInvoiceProducts).NoOfPrints = CInt(attrib.Value)
                    ElseIf tmpname = "singleprice" Then
                        Me.strucPWInvoiceProduct(Me.m_MaxInvoiceProducts).SinglePrice = attrib.Value
                    ElseIf tmpname = "producttotal" Then
                        strucPWInvoiceProduct(Me.m_MaxInvoiceProducts).ProductTotal = attrib.Value
                    ElseIf tmpname = "ftpid" Then
                        strucPWInvoiceProduct(Me.m_MaxInvoiceProducts).FTPID = attrib.Value
                    ElseIf tmpname = "produktname" Then
                        strucPWInvoiceProduct(Me.m_MaxInvoiceProducts).Produktname = attrib.Value
                    End If

                Catch

                End Try

            Next
            Me.m_MaxInvoiceProducts += 1

        End If

    End Sub

    ''' <summary>
    ''' There is no Try here. An inclusivevat value CBool cannot read throws out through ParseXML to
    ''' ReadPwOrderXml, which returns False and leaves every later node unread. Repeated elements
    ''' overwrite earlier values.
    ''' </summary>
    Private Sub GetBonProductSubTotal(ByVal node As XmlNode)
        'Subtotal des BON's
        '========================================
        Dim attrib As Object
        Dim rootAttributes As XmlNamedNodeMap
        Dim tmpname As String

        If XmlNodeType.Element = node.NodeType Then
            rootAttributes = node.Attributes
            For Each attrib In rootAttributes

                tmpname = LCase(attrib.Name)

                If tmpname = "subtotal" Then
                    Me.m_InvoiceProductSubTotal.SubTotal = attrib.Value
                ElseIf tmpname = "producttotal" Then
                    Me.m_InvoiceProductSubTotal.ProductTotal = attrib.Value
                ElseIf tmpname = "handlingsprice" Then
                    Me.m_InvoiceProductSubTotal.HandlingsPrice = attrib.Value
                ElseIf tmpname = "inclusivevat" Then
                    Me.m_InvoiceProductSubTotal.InclusiveVat = CBool(attrib.Value)
                ElseIf tmpname = "vat" Then
                    Me.m_InvoiceProductSubTotal.Vat = attrib.Value
                ElseIf tmpname = "total" Then
                    Me.m_InvoiceProductSubTotal.Total = attrib.Value
                ElseIf tmpname = "rabatt" Then
                    Me.m_InvoiceProductSubTotal.Rabatt = attrib.Value
                ElseIf tmpname = "rabattinprozent" Then
                    Me.m_InvoiceProductSubTotal.RabattInProzent = attrib.Value
                ElseIf tmpname = "versandkosten" Then
                    Me.m_InvoiceProductSubTotal.Versandkosten = attrib.Value
                End If

            Next

        End If

    End Sub

    Private Sub GetCustomerAdress(ByVal node As XmlNode)
        'Kunden adresse
        '========================================
        Dim attrib As Object
        Dim rootAttributes As XmlNamedNodeMap
        Dim tmpname As String

        If XmlNodeType.Element = node.NodeType Then
            rootAttributes = node.Attributes
            For Each attrib In rootAttributes
                tmpname = LCase(attrib.Name)

                If tmpname = "salutation" Then
                    Me.m_CustomerAdress.Anrede = attrib.Value
                ElseIf tmpname = "name" Then
                    Me.m_CustomerAdress.Name = attrib.Value
                ElseIf tmpname = "firstname" Then
                    Me.m_CustomerAdress.Vorname = attrib.Value
                ElseIf tmpname = "street" Then
                    Me.m_CustomerAdress.Strasse = attrib.Value
                ElseIf tmpname = "zip" Then
                    Me.m_CustomerAdress.PLZ = attrib.Value
                ElseIf tmpname = "city" Then
                    Me.m_CustomerAdress.Ort = attrib.Value
                ElseIf tmpname = "telefon" Then
                    Me.m_CustomerAdress.Telefon = attrib.Value
                ElseIf tmpname = "email" Then
                    Me.m_CustomerAdress.Email = attrib.Value
                ElseIf tmpname = "info" Then
                    Me.m_CustomerAdress.Info = attrib.Value
                ElseIf tmpname = "country" Then
                    Me.m_CustomerAdress.Land = attrib.Value
                End If

            Next
            ' Set after the loop through the CustomerAdress copy. If the element has no name
            ' attribute, KundenInfo takes whatever Name already holds: "" after the reset, or an
            ' earlier element's name.
            Me.strucPWOrderInfo.KundenInfo = Me.CustomerAdress.Name

        End If

    End Sub


    ''' <summary>
    ''' Attribute names are not lowercased here, but Option Compare Text still makes the comparisons
    ''' case-insensitive, so zip matches ZIP.
    ''' </summary>
    Private Sub GetShippingAddress(ByVal node As XmlNode)

        Dim attrib As Object
        Dim rootAttributes As XmlNamedNodeMap
        Dim tmpname As String

        If XmlNodeType.Element = node.NodeType Then
            rootAttributes = node.Attributes

            For Each attrib In rootAttributes
                Try
                    tmpname = attrib.Name

                    If tmpname = "Salutation" Then
                        Me.m_ShippingAddress.Anrede = attrib.Value
                    ElseIf tmpname = "Firstname" Then
                        Me.m_ShippingAddress.Vorname = attrib.Value
                    ElseIf tmpname = "Name" Then
                        Me.m_ShippingAddress.Name = attrib.Value
                    ElseIf tmpname = "Street" Then
                        Me.m_ShippingAddress.Strasse = attrib.Value
                    ElseIf tmpname = "ZIP" Then
                        Me.m_ShippingAddress.PLZ = attrib.Value
                    ElseIf tmpname = "City" Then
                        Me.m_ShippingAddress.Ort = attrib.Value
                    ElseIf tmpname = "Telefon" Then
                        Me.m_ShippingAddress.Telefon = attrib.Value
                    ElseIf tmpname = "Email" Then
                        Me.m_ShippingAddress.Email = attrib.Value
                    ElseIf tmpname = "Info" Then
                        Me.m_ShippingAddress.Info = attrib.Value
                    ElseIf tmpname = "Country" Then
                        Me.m_ShippingAddress.Land = attrib.Value
                    End If
                Catch ex As Exception
                    ' The failing attribute is logged and the loop continues with the next one.
                    MainExeptionLog("GetShippingAddress Ex", ex.ToString)
                End Try
            Next

            ' Called once for each shippingaddress element with the name and city read, whether or
            ' not anything failed.
            MainExeptionLog(" GetShippingAddress Name: ", Me.m_ShippingAddress.Name & " City: " & Me.m_ShippingAddress.Ort)

        End If

    End Sub

    ''' <summary>
    ''' The shopname attribute fills Name; a repeated shopaddress element overwrites only the fields
    ''' it carries.
    ''' </summary>
    Private Sub GetShopAddress(ByVal node As XmlNode)
        'Geschäfstadresse
        '========================================
        Dim attrib As Object
        Dim rootAttributes As XmlNamedNodeMap
        Dim st As String

        If XmlNodeType.Element = node.NodeType Then
            rootAttributes = node.Attributes

            For Each attrib In rootAttributes
                st = LCase(attrib.Name)

                If st = "shopname" Then
                    Me.m_ShopAddress.Name = attrib.Value
                ElseIf st = "street" Then
                    Me.m_ShopAddress.Strasse = attrib.Value
                ElseIf st = "zip" Then
                    Me.m_ShopAddress.PLZ = attrib.Value
                ElseIf st = "city" Then
                    Me.m_ShopAddress.Ort = attrib.Value
                ElseIf st = "telefon" Then
                    Me.m_ShopAddress.Telefon = attrib.Value
                ElseIf st = "email" Then
                    Me.m_ShopAddress.Email = attrib.Value
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Reads the element's attributes twice into slot m_MaxOrderImages. The first pass is under one
    ''' Try, so a failed conversion on border or fill ends it and skips the later attributes. The
    ''' second pass rereads pwfilename, customerfilename and maximagesize, then advances the count.
    ''' For example, with border="x" listed before productname, ProductName stays empty but Filename
    ''' is still set.
    ''' </summary>
    Private Sub GetImageInfo(ByVal node As XmlNode, ByVal DirPath As String)
        'Enthält Informationen der Fotos
        '=========================================
        Dim attrib As Object
        Dim rootAttributes As XmlNamedNodeMap
        Dim st As String

        ' Once 5000 images are counted, further image elements are ignored entirely.
        If Me.m_MaxOrderImages >= MAXORDERIMAGES Then Return

        ':::::::::::::::::::::::::::::::::::::::::::::::::
        ' Holt die Information für die Web-Order
        '---------------------------------------------------
        Try
            If XmlNodeType.Element = node.NodeType Then
                rootAttributes = node.Attributes

                For Each attrib In rootAttributes

                    ' st is lowercased yet compared with mixed-case literals such as
                    ' NoOfPrintsPerImage; Option Compare Text lets these match.
                    st = LCase(attrib.Name)

                    If st = "customerfilename" Then
                        'Dateiname Kunde
                        '================
                        Me.OrderImages(m_MaxOrderImages).CustomerFileName = attrib.Value

                    ElseIf st = "pwfilename" Then
                        'Dateiname
                        '================
                        Me.OrderImages(m_MaxOrderImages).Filename = attrib.Value

                    ElseIf st = "filenname" Then
                        'Dateiname
                        '================
                        Me.OrderImages(m_MaxOrderImages).Filename = attrib.Value

                    ElseIf st = "NoOfPrintsPerImage" Then
                        'Anzahl Abzüge pro Bild
                        '================
                        Me.OrderImages(m_MaxOrderImages).NofOfPrints = attrib.Value

                    ElseIf st = "paperwidth" Then
                        'Papierformat Breite
                        '================
                        Me.OrderImages(m_MaxOrderImages).Paperwidth = attrib.Value

                    ElseIf st = "paperheight" Then
                        'Papierformat Länge
                        '================
                        Me.OrderImages(m_MaxOrderImages).PaperLength = attrib.Value

                    ElseIf st = "surface" Then
                        'Oberfläche
                        '================
                        Me.OrderImages(m_MaxOrderImages).Surface = attrib.Value

                    ElseIf st = "border" Then
                        'Rand
                        '================
                        Me.OrderImages(m_MaxOrderImages).Border = CInt(attrib.Value)

                    ElseIf st = "fill" Then
                        'Fill
                        '================
                        Me.OrderImages(m_MaxOrderImages).Fill = CBool(attrib.Value)

                    ElseIf st = "ftpid" Then
                        ' FTPID
                        '================
                        Me.OrderImages(m_MaxOrderImages).ftpid = attrib.Value

                    ElseIf st = "maximagesize" Then
                        'MaxPixel
                        '================
                        Me.OrderImages(m_MaxOrderImages).MaxPixel = attrib.Value

                    ElseIf st = "colorenhancemant" Then
                        ' ColorEnhancemant
                        '================
                        Me.OrderImages(m_MaxOrderImages).ColorEnhancemant = attrib.Value

                    ElseIf st = "productiondescription" Then
                        ' ProductionDescription
                        '================
                        Me.OrderImages(m_MaxOrderImages).ProductionDescription = attrib.Value

                    ElseIf st = "productiondescriptioncustomer" Then
                        ' ProductionDescription customer
                        '================
                        Me.OrderImages(m_MaxOrderImages).ProductionDescriptionCustomer = attrib.Value

                    ElseIf st = "productname" Then
                        ' Productname
                        '================
                        Me.OrderImages(m_MaxOrderImages).ProductName = attrib.Value

                    ElseIf st = "formatname" Then
                        ' Format name for 10x15 = 4x6
                        '================
                        Me.OrderImages(m_MaxOrderImages).Formatname = attrib.Value

                    ElseIf st = "kategorie" Then
                        ' Kategorie
                        '================
                        Me.OrderImages(m_MaxOrderImages).Kategorie = attrib.Value

                    ElseIf st = "produktgruppe" Then
                        ' Produktgruppe
                        '================
                        Me.OrderImages(m_MaxOrderImages).Produktgruppe = attrib.Value
                    End If

                Next 'nächstes Attribut lesen
            End If

        Catch ex As Exception
            ' The slot is kept after a logged failure, and the second pass below still counts it.
            MainExeptionLog("GetImageInfo ex", ex.ToString)
        End Try


        Try
            If Me.m_MaxOrderImages >= MAXORDERIMAGES Then Return

            If XmlNodeType.Element = node.NodeType Then
                rootAttributes = node.Attributes
                ' nun die fotoinfos lesen. dies geschieht unmittelbar nach den kundeninfos
                ' es sind also alle kundeninfos bekannt, bevor fotoinfo eintraege gefragt werden
                For Each attrib In rootAttributes

                    st = LCase(attrib.Name)

                    ' Writing Filename again here means pwfilename prevails over filenname when an
                    ' element carries both.
                    If st = "pwfilename" Then
                        'Dateiname
                        '================
                        Me.OrderImages(m_MaxOrderImages).Filename = attrib.Value

                    ElseIf st = "customerfilename" Then
                        'Dateiname
                        '================
                        Me.OrderImages(m_MaxOrderImages).CustomerFileName = attrib.Value

                    ElseIf st = "maximagesize" Then
                        'MaxPixel
                        '================
                        Me.OrderImages(m_MaxOrderImages).MaxPixel = attrib.Value
                    End If
                Next 'nächstes Attribut lesen

                ' Advances once per image element, even when the first pass failed or no attribute
                ' was recognised.
                m_MaxOrderImages += 1

            End If

        Catch ex As Exception

        End Try


    End Sub

    Private Sub GetFilesOnCD(ByVal node As XmlNode, ByVal DirPath As String)
        'Anzahl Bilder auf der CD
        '====================================
        Dim rootAttributes As XmlNamedNodeMap

        Try
            If XmlNodeType.Element = node.NodeType Then
                rootAttributes = node.Attributes
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub GetOtherFilesOnCD(ByVal node As XmlNode, ByVal DirPath As String)
        'Anzahl Dateien auf der CD
        '====================================
        Dim rootAttributes As XmlNamedNodeMap

        Try
            If XmlNodeType.Element = node.NodeType Then
                rootAttributes = node.Attributes
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The Try covers the whole element. A nooffiles value CInt cannot convert skips the remaining
    ''' attributes and the used flag, so with nooffiles="abc" before burnotherfiles both
    ''' BurnOtherFiles and IsPWCD stay False.
    ''' </summary>
    Private Sub GetCDStatusInfo(ByVal node As XmlNode, ByVal DirPath As String)

        Dim attrib As Object
        Dim rootAttributes As XmlNamedNodeMap
        Dim tmpName As String

        Try

            If XmlNodeType.Element = node.NodeType Then
                rootAttributes = node.Attributes
                If Me.m_MaxOtherFilesOnCD < MAXORDERIMAGES Then
                    For Each attrib In rootAttributes
                        tmpName = LCase(attrib.Name)
                        If tmpName = "nooffiles" Then
                            Me.strucPWCDInfo.NoOfFiles = CInt(attrib.Value)
                        ElseIf tmpName = "burnotherfiles" Then
                            Me.strucPWCDInfo.BurnOtherFiles = CBool(attrib.Value)
                        End If
                    Next

                    ' Set even when the element has no attributes, so an empty cdstatusinfo makes
                    ' IsPWCD True with NoOfFiles 0.
                    Me.strucPWCDInfo.used = True

                End If

            End If

        Catch ex As Exception

        End Try

    End Sub


#End Region

End Class
