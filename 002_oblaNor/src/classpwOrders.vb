Option Compare Text
Option Explicit On

Imports System.Xml
Imports System.IO

'''<summary>
'''Classe zum lesen und bereitstellen der Daten einer Bestellung
'''</summary>
Public Class classpwOrders
  ''' <summary>
  ''' OrderImages declared with this bound holds 5001 entries (0 to 5000).
  ''' </summary>
  Private Const MAXORDERIMAGES As Integer = 5000
  ''' <summary>
  ''' The invoice line array declared with this bound starts with 51 entries (0 to 50);
  ''' GetBonProduct grows it for longer invoices.
  ''' </summary>
  Private Const MAXBONPRODUCT As Integer = 50
  Private Const CD_IMAGES_DIR = "\Pictures\"
  Private Const CD_Div_DIR = "\Other\"

  '''<summary>
  ''' Member enthält alle Adressdaten des Kunden
  '''</summary>
  Private m_CustomerAdress As spsCustomerAddress

  '''<summary>
  ''' Array mit in Rechnung aufgelisteten Produkten und Stückzahlen
  '''</summary>
  Public strucPWInvoiceProduct(MAXBONPRODUCT) As structurePWInvoiceProduct

  '''<summary>
  ''' Member enthält Informationen zur Bestellung
  '''</summary>
  Private m_strucPWOrderInfo As structurePWOrderInfoClass

  ''' <summary>
  ''' Working copy filled during parsing. It is copied to m_strucPWOrderInfo only after a
  ''' successful read.
  ''' </summary>
  Private strucPWOrderInfo As structurePWOrderInfoClass

  '''<summary>
  ''' Member enthält Informationen zur CD-Bestellung
  '''</summary>
  Private strucPWCDInfo As structurePWCDInfo

  '''<summary>
  ''' Bestellte Produkte
  '''</summary>
  Private m_pwImagesProductsPWOrders As pwImagesProductStructPWOrders

  '''<summary>
  ''' Member enthält gelesenes Rechnungsprodukt
  '''</summary>
  Private m_pwInvoiceProduct As structurePWInvoiceProduct

  '''<summary>
  ''' Member enthält gelesene Rechnungssumme
  '''</summary>
  Private m_InvoiceProductSubTotal As structurePWInvoiceProductSubTotal

  '''<summary>
  ''' Anzahl der vorhandenen Bilder
  '''</summary>
  Public m_MaxOrderImages As Integer

  '''<summary>
  ''' Anzahl der zu kopierenden zusätzlichen Dateien
  '''</summary>
  Public m_MaxOtherFilesOnCD As Integer

  '''<summary>
  ''' Index der Bestellung
  '''</summary>
  Private m_OrderIndex As Integer

  '''<summary>
  ''' Anzahl der Produkte auf der Rechnung
  '''</summary>
  Private m_MaxInvoiceProducts As Integer

  '''<summary>
  ''' Placeholder für die einzelnen Bilder und deren Daten
  '''</summary>
  Public OrderImages(MAXORDERIMAGES) As structurepwImages

  '''<summary>
  ''' Die Bestellinfo
  '''</summary>
  Public Property PWOrderInfo() As structurePWOrderInfoClass
    Get
      Return m_strucPWOrderInfo
    End Get
    Set(ByVal Value As structurePWOrderInfoClass)
      m_strucPWOrderInfo = Value
    End Set
  End Property

  '''<summary>
  ''' Anzahl der Bilder
  '''</summary>
  Public Property NoOfOrderImages() As Integer
    Get
      Return m_MaxOrderImages
    End Get
    Set(ByVal Value As Integer)
      m_MaxOrderImages = Value
    End Set
  End Property

  '''<summary>
  ''' Index der Bestellung
  '''</summary>
  Public Property OrderIndex() As Integer
    Get
      Return m_OrderIndex
    End Get
    Set(ByVal Value As Integer)
      m_OrderIndex = Value
    End Set
  End Property

  '''<summary>
  ''' Anzahl der Produkte auf der Rechnung
  '''</summary>
  Public Property MaxInvoiceProducts() As Integer
    Get
      Return m_MaxInvoiceProducts
    End Get
    Set(ByVal Value As Integer)
      m_MaxInvoiceProducts = Value
    End Set
  End Property

  '''<summary>
  ''' Die Kundenadressdaten
  '''</summary>
  Public Property CustomerAdress() As spsCustomerAddress
    Get
      Return m_CustomerAdress
    End Get
    Set(ByVal Value As spsCustomerAddress)
      m_CustomerAdress = Value
    End Set
  End Property

  '''<summary>
  ''' Die Rechnungssumme
  '''</summary>
  Public Property InvoiceProductSubTotal() As structurePWInvoiceProductSubTotal
    Get
      Return m_InvoiceProductSubTotal
    End Get
    Set(ByVal Value As structurePWInvoiceProductSubTotal)
      m_InvoiceProductSubTotal = Value
    End Set
  End Property

  '''<summary>
  ''' Informationen über das gerade bearbeitete Produkt
  '''</summary>
  Public Property pwImagesProductsPWOrders() As pwImagesProductStructPWOrders
    Get
      Return m_pwImagesProductsPWOrders
    End Get
    Set(ByVal Value As pwImagesProductStructPWOrders)
      m_pwImagesProductsPWOrders = Value
    End Set
  End Property

  '''<summary>
  ''' Informationen über das gerade bearbeitete Rechnungsprodukt
  '''</summary>
  Public Property pwInvoiceProduct() As structurePWInvoiceProduct
    Get
      Return m_pwInvoiceProduct
    End Get
    Set(ByVal Value As structurePWInvoiceProduct)
      m_pwInvoiceProduct = Value
    End Set
  End Property

  '''<summary>
  ''' Listet folgende Typen auf
  '''</summary>
  Public Enum OrderType
    NotDefined
    XMLOrder
    FujiOrder
  End Enum

  '''<summary>
  ''' Daten aller Bilder eines Produkts
  '''</summary>
  Public Structure pwImagesProductStructPWOrders
    Public ProductName As String
    Public NoOfPrintsPerImage As Integer
    Public NoOfPrintsPerImageNoBorder As Integer
    Public NoOfPrintsPerImageWithBorder As Integer
    'Falls hochgeladenes mit Fuji, braucht man diese Daten
    Public UseFuji As Boolean
    Public FujiBackPrint As String
    Public FujiBackPrintLine1 As String
    Public FujiBackPrintLine2 As String
    Public FujiResize As String
    Public FujiDSC_Chk As String
  End Structure

  '''<summary>
  ''' Rechnungsdaten "Unternehmen"
  '''</summary>
  Public Structure spsCustomerAddress
    Public Name As String
    Public Strasse As String
    Public PLZ As String
    Public Ort As String
    Public Telefon As String
    Public Email As String
  End Structure

  '''<summary>
  ''' Infos für CD-Bestellung
  '''</summary>
  Public Structure structurePWCDInfo
    '''<summary>
    ''' Flag für CD-Order definiert
    '''</summary>
    Public used As Boolean
    '''<summary>
    ''' Anzahl der zu kopierenden Bilder
    '''</summary>
    Public NoOfFiles As Integer
    '''<summary>
    ''' Flag ob zusätzliche Daten gebrannt werden
    '''</summary>
    Public BurnOtherFiles As Boolean
  End Structure

  '''<summary>
  ''' Daten eines bestellten Rechnungsprodukts
  '''</summary>
  Public Structure structurePWInvoiceProduct
    Public Name As String
    Public NoOfPrints As Integer
    Public SinglePrice As String
    Public ProductTotal As String
  End Structure

  '''<summary>
  ''' Rechnungssumme
  '''</summary>
  Public Structure structurePWInvoiceProductSubTotal
    Public SubTotal As String
    Public ProductTotal As String
    Public HandlingsPrice As String
    Public InclusiveVat As Boolean
    Public Vat As String
    Public Total As String
  End Structure

  '''<summary>
  ''' Die Bestellinformation
  '''</summary>
  Public Structure structurePWOrderInfoClass
    Public Ordernumber As String
    Public OrdernumberDB As String
    Public MachineID As String
    Public OrderDate As String
    Public Vat As String
    Public Vat_Value As String
    Public Total As String
    Public Payment As String
    Public CD As String
    Public CDBasePrice As String
    Public Indexprint As String
    Public IndexprintBasePrice As String
    Public IndexLayoutName As String
    Public Service As String
    Public Typ As String
    Public NoOfPrints As Integer
    Public KundenInfo As String
    Public Border As String
    Public SecondSurface As String
    Public OrderType As OrderType
    Public ColorEnhancemant As Boolean
  End Structure

  '''<summary>
  ''' Die Daten eines einzelnen Bildes
  '''</summary>
  Public Structure structurepwImages
    Public MaxPixel As String
    Public Filename As String
    Public CustomerFileName As String
    Public Fill As String
    Public NofOfPrints As String
    Public Paperwidth As String
    Public PaperLength As String
    Public Surface As String
    Public Border As String
    Public ftpid As String
    Public ColorEnhancemant As String
    Public ProductionDescription As String
    Public ProductionDescriptionCustomer As String
  End Structure

  ''' <summary>
  ''' Returns True only when the file loaded and the whole tree was walked. Any exception,
  ''' including a failed conversion in the invoice, subtotal or address handlers, is swallowed and
  ''' gives False.
  ''' </summary>
  Public Function ReadPwOrderXml(ByVal filename As String, ByVal DirPath As String) As Boolean
    Dim r As XmlTextReader = Nothing
    'Init value setzen, sonst funktioniert manuell umbenanntes file nicht
    m_MaxOrderImages = 0
    ' Both counts are reset before the Try, so they are zero even when the file cannot be opened
    ' or parsed.
    m_MaxOtherFilesOnCD = 0

    Dim CreatedXML As Boolean = False
    Try
      ' Load the XmlTextReader from the file
      InitOrderXML()
      ' An image element fills only the attributes it has, so no slot keeps an earlier order's
      ' values.
      Array.Clear(OrderImages, 0, OrderImages.Length)
      ' InitOrderXML has already run, so if opening fails the invoice, subtotal, address and CD
      ' members are already cleared.
      r = New XmlTextReader(filename)
      ' Whitespace-only text nodes are dropped, so the tree walk sees no formatting nodes.
      r.WhitespaceHandling = WhitespaceHandling.None
      ' With no resolver, DTDs and external entities referenced by the uploaded file are not
      ' fetched.
      r.XmlResolver = Nothing

      Dim doc As New XmlDocument()
      doc.Load(r)

      strucPWOrderInfo.NoOfPrints = 0
      strucPWOrderInfo.OrderType = OrderType.XMLOrder 'Kennung setzen
      ' Starts the walk at the root with Service -1. The value is passed down unchanged.
      ParseXML(doc.DocumentElement, -1, DirPath)
      CreatedXML = True
      ' Parsed order info is published only here, after a complete walk. On failure PWOrderInfo
      ' keeps its previous value, while the invoice, address and CD members hold what was read
      ' before the error.
      m_strucPWOrderInfo = strucPWOrderInfo

    Catch ex As System.Exception

    Finally
      If Not r Is Nothing Then
        r.Close()
      End If
    End Try
    Return CreatedXML

  End Function

  ''' <summary>
  ''' True only when the last read met a cdstatusinfo element whose attributes all converted.
  ''' </summary>
  Public Function IsPWCD() As Boolean
    Return strucPWCDInfo.used
  End Function

  Public Function CDInfo_NoOfFiles() As Integer
    Return strucPWCDInfo.NoOfFiles
  End Function

  ''' <summary>
  ''' Copies invoice slot ID into pwInvoiceProduct. Filled lines are 0 to MaxInvoiceProducts - 1,
  ''' and an ID outside the array throws.
  ''' </summary>
  Public Sub GetInvoiceProducts(ByVal ID As Integer)
    m_pwInvoiceProduct.Name = strucPWInvoiceProduct(ID).Name
    m_pwInvoiceProduct.NoOfPrints = strucPWInvoiceProduct(ID).NoOfPrints
    m_pwInvoiceProduct.ProductTotal = strucPWInvoiceProduct(ID).ProductTotal
    m_pwInvoiceProduct.SinglePrice = strucPWInvoiceProduct(ID).SinglePrice
  End Sub

  ''' <summary>
  ''' Writes the published order info, so the next ReadPwOrderXml replaces it. The value is stored
  ''' as decimal text, e.g. 2 becomes "2".
  ''' </summary>
  Public Sub SetSecondSurface(ByVal ID As Integer)
    m_strucPWOrderInfo.SecondSurface = ID.ToString()
  End Sub

  ''' <summary>
  ''' Clears what the next read fills, so a file that lacks a value does not report the one of an
  ''' earlier read.
  ''' </summary>
  Private Sub InitOrderXML()
    'Init the order, invoice prodicts, subtotals, costumeraddress and cd struture
    'Mach ich beim lessen initial __vor __jedem __neuen __Auftrag __und nicht nach komplettem löschen mit nothing
    m_MaxInvoiceProducts = 0
    ' Clears every slot of the array.
    For i As Integer = 0 To UBound(strucPWInvoiceProduct)
      strucPWInvoiceProduct(i).Name = ""
      strucPWInvoiceProduct(i).NoOfPrints = 0
      strucPWInvoiceProduct(i).ProductTotal = ""
      strucPWInvoiceProduct(i).SinglePrice = ""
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

    'Komplette Produkte loeschen
    m_InvoiceProductSubTotal.HandlingsPrice = ""
    m_InvoiceProductSubTotal.InclusiveVat = False
    m_InvoiceProductSubTotal.ProductTotal = ""
    m_InvoiceProductSubTotal.SubTotal = ""
    m_InvoiceProductSubTotal.Total = ""
    m_InvoiceProductSubTotal.Vat = ""
    'Alle Costumer Infos löschen
    m_CustomerAdress.Email = ""
    m_CustomerAdress.Name = ""
    m_CustomerAdress.Ort = ""
    m_CustomerAdress.PLZ = ""
    m_CustomerAdress.Strasse = ""
    m_CustomerAdress.Telefon = ""
    'Bei CD Bestellung diverse Infos aus order.xml
    strucPWCDInfo.used = False
    strucPWCDInfo.BurnOtherFiles = False
    strucPWCDInfo.NoOfFiles = 0
  End Sub

  ''' <summary>
  ''' Visits a node, then its children in document order, depth first. An order element's
  ''' attributes are therefore read before anything nested inside it.
  ''' </summary>
  Public Sub ParseXML(ByVal node As XmlNode, ByVal Service As Integer, ByVal DirPath As String)
    If Not IsNothing(node) Then
      Service = SetAttributes(node, Service, DirPath)
    End If
    If node.HasChildNodes Then
      node = node.FirstChild
      Do Until (IsNothing(node))
        ParseXML(node, Service, DirPath)
        node = node.NextSibling
      Loop
    End If
  End Sub

  ''' <summary>
  ''' Element names match case-insensitively. Unknown elements are ignored, but their children are
  ''' still visited. Always returns Service unchanged.
  ''' </summary>
  Private Function SetAttributes(ByVal node As XmlNode, ByVal Service As Integer, ByVal DirPath As String) As Integer
    SetAttributes = Service
    Select Case LCase(node.Name)
      Case "order"
        OrderInfo(node)
      Case "image"
        GetImageInfo(node, DirPath)
      Case "filesoncd"
        GetFilesOnCD(node, DirPath)
      Case "otherfilesoncd"
        GetOtherFilesOnCD(node, DirPath)
      Case "cdstatusinfo"
        GetCDStatusInfo(node, DirPath)
      Case "bonproduct"
        GetBonProduct(node)
      Case "bonproductsubtotal"
        GetBonProductSubTotal(node)
      Case "customeraddress"
        GetCustomerAdress(node)
      Case "shopaddress"
        GetShopAddress(node)
    End Select
  End Function

  Private Sub OrderInfo(ByVal node As XmlNode)
    If XmlNodeType.Element = node.NodeType Then
      Dim attRoot As XmlNamedNodeMap = node.Attributes
      For Each attribute In attRoot
        ' Each attribute has its own Try, so a value that cannot convert (colorenhancement to
        ' Boolean) skips only that attribute.
        Try
          Select Case LCase(attribute.Name)
            Case "ordernumber"
              strucPWOrderInfo.Ordernumber = attribute.Value
            Case "ordernumberdb"
              strucPWOrderInfo.OrdernumberDB = attribute.Value
            Case "machineid"
              strucPWOrderInfo.MachineID = attribute.Value
            Case "date"
              strucPWOrderInfo.OrderDate = attribute.Value
            Case "vat"
              strucPWOrderInfo.Vat = attribute.Value
            Case "vat_value"
              strucPWOrderInfo.Vat_Value = attribute.Value
            Case "total"
              strucPWOrderInfo.Total = attribute.Value
            Case "payment"
              strucPWOrderInfo.Payment = attribute.Value
            Case "cd"
              strucPWOrderInfo.CD = attribute.Value
            Case "cdbaseprice"
              strucPWOrderInfo.CDBasePrice = attribute.Value
            Case "indexprint"
              strucPWOrderInfo.Indexprint = attribute.Value
            Case "indexprintbaseprice"
              strucPWOrderInfo.IndexprintBasePrice = attribute.Value
            Case "indexlayoutname"
              strucPWOrderInfo.IndexLayoutName = attribute.Value
            Case "service"
              strucPWOrderInfo.Service = attribute.Value
            Case "border"
              strucPWOrderInfo.Border = attribute.Value
            Case "secondsurface"
              strucPWOrderInfo.SecondSurface = attribute.Value
            Case "typ"
              strucPWOrderInfo.Typ = attribute.Value
            Case "colorenhancement"
              ' Text converts to Boolean as "True" or "False" in any case, or as a number where
              ' non-zero is True.
              strucPWOrderInfo.ColorEnhancemant = attribute.Value
          End Select

        Catch ex As System.Exception
        End Try
      Next
    End If
  End Sub

  ''' <summary>
  ''' Adds one invoice line per bonproduct element at index m_MaxInvoiceProducts, even when it has
  ''' no known attributes, growing the array when it is full. There is no Try here, so a
  ''' non-numeric noofprints throws and ends the whole read.
  ''' </summary>
  Private Sub GetBonProduct(ByVal node As XmlNode)
    If XmlNodeType.Element = node.NodeType Then
      If m_MaxInvoiceProducts > UBound(strucPWInvoiceProduct) Then ReDim Preserve strucPWInvoiceProduct(m_MaxInvoiceProducts)
      Dim attRoot As XmlNamedNodeMap = node.Attributes
      For Each attribute In attRoot
        Dim att As String = LCase(attribute.Name)
        Select Case att
          Case "name"
            strucPWInvoiceProduct(m_MaxInvoiceProducts).Name = attribute.Value
          Case "noofprints"
            strucPWInvoiceProduct(m_MaxInvoiceProducts).NoOfPrints = attribute.Value
          Case "singleprice"
            strucPWInvoiceProduct(m_MaxInvoiceProducts).SinglePrice = attribute.Value
          Case "producttotal"
            strucPWInvoiceProduct(m_MaxInvoiceProducts).ProductTotal = attribute.Value
        End Select
      Next

      m_MaxInvoiceProducts += 1
    End If
  End Sub

  Private Sub GetBonProductSubTotal(ByVal node As XmlNode)
    If XmlNodeType.Element = node.NodeType Then
      Dim attRoot As XmlNamedNodeMap = node.Attributes
      For Each attribute In attRoot
        Dim att As String = LCase(attribute.Name)
        Select Case att
          Case "subtotal"
            m_InvoiceProductSubTotal.SubTotal = attribute.Value
          Case "producttotal"
            m_InvoiceProductSubTotal.ProductTotal = attribute.Value
          Case "handlingsprice"
            m_InvoiceProductSubTotal.HandlingsPrice = attribute.Value
          Case "inclusivevat"
            ' A value that does not convert to Boolean throws and ends the whole read.
            m_InvoiceProductSubTotal.InclusiveVat = attribute.Value
          Case "vat"
            m_InvoiceProductSubTotal.Vat = attribute.Value
          Case "total"
            m_InvoiceProductSubTotal.Total = attribute.Value
        End Select
      Next
    End If
  End Sub

  ''' <summary>
  ''' After all attributes, the customer name is copied into the order info through the property
  ''' backed by m_CustomerAdress. It is empty when the element has no name attribute.
  ''' </summary>
  Private Sub GetCustomerAdress(ByVal node As XmlNode)
    If XmlNodeType.Element = node.NodeType Then
      Dim attRoot As XmlNamedNodeMap = node.Attributes
      For Each attribute In attRoot
        Dim att As String = LCase(attribute.Name)
        Select Case att
          Case "name"
            m_CustomerAdress.Name = attribute.Value
          Case "street"
            m_CustomerAdress.Strasse = attribute.Value
          Case "zip"
            m_CustomerAdress.PLZ = attribute.Value
          Case "city"
            m_CustomerAdress.Ort = attribute.Value
          Case "telefon"
            m_CustomerAdress.Telefon = attribute.Value
          Case "email"
            m_CustomerAdress.Email = attribute.Value
        End Select
      Next
      'Gleich in strucPWOrderInfo speichern
      strucPWOrderInfo.KundenInfo = CustomerAdress.Name
    End If
  End Sub

  Private Sub GetShopAddress(ByVal node As XmlNode)
    If XmlNodeType.Element = node.NodeType Then
      Dim attRoot As XmlNamedNodeMap = node.Attributes
    End If
  End Sub

  ''' <summary>
  ''' Fills slot m_MaxOrderImages of OrderImages from one image element. ReadPwOrderXml clears
  ''' the slots first, so an attribute missing here leaves that field empty.
  ''' </summary>
  Private Sub GetImageInfo(ByVal node As XmlNode, ByVal DirPath As String)
    ' Once 5000 images are read, further image elements are skipped silently and the read still
    ' succeeds. The array has 5001 slots (0 to 5000), but index 5000 is never filled.
    If m_MaxOrderImages >= MAXORDERIMAGES Then Exit Sub 'So viele duerfen es nicht sein)
    ' Run through the image node
    Try
      If XmlNodeType.Element = node.NodeType Then
        Dim attRoot As XmlNamedNodeMap = node.Attributes
        For Each attribute In attRoot
          Dim att As String = LCase(attribute.Name)
          Select Case att
            Case "customerfilename"
              OrderImages(m_MaxOrderImages).CustomerFileName = attribute.Value
            Case "pwfilename"
              ' If both pwfilename and filenname are present, the later one in the attribute
              ' list wins in this pass. The second pass then writes pwfilename again.
              OrderImages(m_MaxOrderImages).Filename = attribute.Value 'Sagt meldero, es ist die Info
            Case "filenname" 'Hier gibt es ein Schreibfehler => sieht bei meldero nicht so aus
              OrderImages(m_MaxOrderImages).Filename = attribute.Value 'Sagt meldero, es ist die Info
            Case "noofprintsperimage"
              OrderImages(m_MaxOrderImages).NofOfPrints = attribute.Value
            Case "paperwidth"
              OrderImages(m_MaxOrderImages).Paperwidth = attribute.Value
            Case "paperheight"
              OrderImages(m_MaxOrderImages).PaperLength = attribute.Value
            Case "surface"
              OrderImages(m_MaxOrderImages).Surface = attribute.Value
            Case "border"
              ' Border goes through Integer and is stored back as text, e.g. "1.6" becomes 2 and
              ' then "2". A non-numeric value throws, is logged and ends this pass.
              OrderImages(m_MaxOrderImages).Border = CInt(attribute.Value)
            Case "fill"
              ' Fill goes through Boolean, so "1" is stored as "True" and "0" as "False".
              OrderImages(m_MaxOrderImages).Fill = CBool(attribute.Value)
            Case "ftpid"
              OrderImages(m_MaxOrderImages).ftpid = attribute.Value
            Case "maximagesize"
              OrderImages(m_MaxOrderImages).MaxPixel = attribute.Value
            Case "colorenhancemant"
              OrderImages(m_MaxOrderImages).ColorEnhancemant = attribute.Value
            Case "productiondescription"
              OrderImages(m_MaxOrderImages).ProductionDescription = attribute.Value
            Case "productiondescriptioncustomer"
              OrderImages(m_MaxOrderImages).ProductionDescriptionCustomer = attribute.Value
          End Select
        Next
      End If
    Catch ex As System.Exception
      MainExeptionLog("GetImageInfo ex", ex.ToString)
    End Try
    ' The second pass reads the file name, customer file name and size limit again, so these
    ' stay set even when the first pass stopped at a bad value. It is the only place the image
    ' count advances, so an image whose first pass failed still counts.
    Try
      If m_MaxOrderImages >= MAXORDERIMAGES Then
        Exit Sub 'So viele duerfen es nicht sein)
      End If
      If XmlNodeType.Element = node.NodeType Then
        Dim attRoot As XmlNamedNodeMap = node.Attributes
        For Each attribute In attRoot
          Dim att As String = LCase(attribute.Name)
          Select Case att
            Case "pwfilename"
              OrderImages(m_MaxOrderImages).Filename = attribute.Value
            Case "customerfilename"
              OrderImages(m_MaxOrderImages).CustomerFileName = attribute.Value
            Case "maximagesize"
              OrderImages(m_MaxOrderImages).MaxPixel = attribute.Value
          End Select
        Next
        m_MaxOrderImages += 1
      End If
    Catch ex As System.Exception
    End Try

  End Sub

  Private Sub GetFilesOnCD(ByVal node As XmlNode, ByVal DirPath As String)
    Try
      If XmlNodeType.Element = node.NodeType Then
        Dim attRoot As XmlNamedNodeMap = node.Attributes
      End If
    Catch ex As System.Exception
    End Try
  End Sub

  Private Sub GetOtherFilesOnCD(ByVal node As XmlNode, ByVal DirPath As String)
    Try
      If XmlNodeType.Element = node.NodeType Then
        Dim attRoot As XmlNamedNodeMap = node.Attributes
      End If
    Catch ex As System.Exception
    End Try
  End Sub

  ''' <summary>
  ''' used is set only after every attribute converted. A bad nooffiles or burnotherfiles is
  ''' swallowed, which leaves used False unless an earlier element set it, while values assigned
  ''' before the error remain.
  ''' </summary>
  Private Sub GetCDStatusInfo(ByVal node As XmlNode, ByVal DirPath As String)
    'Letzte verbliebene Info aus der order.xml...
    Try
      If XmlNodeType.Element = node.NodeType Then
        Dim attRoot As XmlNamedNodeMap = node.Attributes
        If m_MaxOtherFilesOnCD >= MAXORDERIMAGES Then Exit Sub  'So viele duerfen es nicht sein)
        For Each attribute In attRoot
          Dim att As String = LCase(attribute.Name)
          Select Case att
            Case "nooffiles"
              strucPWCDInfo.NoOfFiles = attribute.Value
            Case "burnotherfiles"
              strucPWCDInfo.BurnOtherFiles = attribute.Value
          End Select
        Next
        strucPWCDInfo.used = True
      End If
    Catch ex As System.Exception
    End Try
  End Sub

End Class
