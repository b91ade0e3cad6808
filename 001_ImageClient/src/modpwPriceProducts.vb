' Holds the shared product price table and order settings, with one ProductDefinition column per
' service, row counts in MaxProductDefinition, and two XML documents for the product catalog and
' shipping cost groups. FillProductDefinition resets print counts for the SelectedService column,
' totals them from the current image order, and prices each used product through
' CalcStandardPrice's quantity tiers. GetQuality, GetWithHeight and GetPrice look products up in
' service column 0 by InterneProduktID, while GetProduktID, GetProduktname and GetVersandkosten
' scan the XML documents by attribute. All state is module-level, so SelectedService, the row
' counts and both documents must be set before these routines run, and most routines swallow
' exceptions and return whatever they had built so far.
Option Strict Off
Option Explicit On

Imports System.Xml
Module modpwPriceProducts

    ''' <summary>
    ''' VB array bounds are inclusive, so ProductDefinition has product rows 0 through 500; loops
    ''' only visit rows below the service's MaxProductDefinition count.
    ''' </summary>
    Public Const MAX_PRODUCTS As Integer = 500
    ''' <summary>
    ''' ProductDefinition and MaxProductDefinition are sized with MAX_SERVICES + 1, giving service
    ''' columns 0 through 9, while IndexCD and ProductOrderSettings stop at 8.
    ''' </summary>
    Public Const MAX_SERVICES As Integer = 8
  Public Const INDENT1 As String = "    " '4 spaces
  Public Const MAX_SERVICE As Integer = 50
  ''' <summary>
  ''' Column index into ProductDefinition and MaxProductDefinition for InitProductDefinition,
  ''' FillProductDefinition and ProduktVersandkosten; the lookup routines ignore it and always use
  ''' column 0.
  ''' </summary>
  Public SelectedService As Integer

  'UPGRADE_WARNING: Lower bound of array ProductDefinition changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE8-C2E6-476A-8F4C-7A0D6ED547EA"'
  Public ProductDefinition(MAX_PRODUCTS, MAX_SERVICES + 1) As XMLProductsDefinition
    'UPGRADE_WARNING: Lower bound of array MaxProductDefinition changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE8-C2E6-476A-8F4C-7A0D6ED547EA"'
  Public MaxProductDefinition(MAX_SERVICES + 1) As Integer
    Public pwPriceProducts As New classPriceProductsXML

    ''' <summary>
    ''' Expected to hold /Produkte/Produkt elements carrying Produktgruppe, Kategorie, ProduktName
    ''' and InterneProduktID attributes; GetProduktID and GetProduktname find nothing until it is
    ''' loaded.
    ''' </summary>
    Public xdocProduktKategorie As XmlDocument = New XmlDocument
    ''' <summary>
    ''' Expected to hold /Versandkostengruppe/Versandkosten elements with VersandkostenID and
    ''' VersandkostenBetrag attributes, read by GetVersandkosten.
    ''' </summary>
    Public xdocVerkostenkostengruppe As XmlDocument = New XmlDocument

    Public pwPriceTotal As structPriceTotals
    'UPGRADE_WARNING: Lower bound of array Handling was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE8-C2E6-476A-8F4C-7A0D6ED547EA"'
    Public Handling(MAX_SERVICE) As structHandling
    'UPGRADE_WARNING: Lower bound of array IndexCD was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE8-C2E6-476A-8F4C-7A0D6ED547EA"'
    Public IndexCD(MAX_SERVICES) As structIndexCD
    'UPGRADE_WARNING: Lower bound of array ProductOrderSettings was changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE8-C2E6-476A-8F4C-7A0D6ED547EA"'
    Public ProductOrderSettings(MAX_SERVICES) As structProductOrderSettings
    ''' <summary>
    ''' GetQuality uses entries 0, 1 and 2, ordered from a sufficient image size down to an
    ''' insufficient one.
    ''' </summary>
    Public QualityText(3) As String

    Public gProduktname As String

    ''' <summary>
    ''' One product row for one service; InterneProduktID is the key matched against order items and
    ''' catalog entries.
    ''' </summary>
    Public Structure XMLProductsDefinition
    Dim PaperWidth As Integer
    Dim PaperLength As Integer
    Dim PaperWidth2 As Integer
    Dim PaperLength2 As Integer
    Dim Fill As Boolean
    Dim Crop As Integer
    Dim Border As Integer
    Dim FujiSizeName1 As String
    Dim FujiSizeName2 As String
    Dim Name As String
    Dim InterneProduktID As String
    Dim ProduktInternalID As String
    Dim ArticleCode As String
    Dim Surface As Integer
    Dim Surface2 As Integer
    Dim BasePrice As Double
    Dim Paket As Boolean
    ''' <summary>
    ''' Quantity1 through Quantity3 are minimum print counts that unlock Price1 through Price3 in
    ''' CalcStandardPrice; Quantity1 at zero disables all tiers.
    ''' </summary>
    Dim Quantity1 As Integer
    Dim Price1 As Double
    Dim Quantity2 As Integer
    Dim Price2 As Double
    Dim Quantity3 As Integer
    Dim Price3 As Double
    Dim Printer As String
    Dim Printer2 As String
    Dim FTPID As String
    Dim FTPID2 As String
    Dim Quality As Integer
    Dim PaperSource As String
    ''' <summary>
    ''' Recomputed from the image order by FillProductDefinition; InitProductDefinition zeroes it
    ''' together with PrintedPrints.
    ''' </summary>
    Dim NoOfPrints As Integer
    Dim PrintedPrints As Integer
    Dim ControlIndexlblNoOfPrints As Integer
    Dim ControlIndexcmdAutoSelect As Integer
    Dim PrinterRefToOutputDevice As Integer
    Dim PrinterRefToOutputDevice2 As Integer
    ''' <summary>
    ''' Total for NoOfPrints at the tier price, written by FillProductDefinition.
    ''' </summary>
    Dim GesamtProduktpreis As Double
    ''' <summary>
    ''' Key looked up case-insensitively in xdocVerkostenkostengruppe; the matching amount lands in
    ''' versandkosten.
    ''' </summary>
    Dim versandkostengruppe As String
    Dim versandkosten As Double
  End Structure

    Public Structure structHandling
    Dim Price As Double
    Dim Versandkosten As Double
    Dim Versand As Boolean
  End Structure

    Public Structure structIndexCD
    Dim IndexPrint As Boolean
    Dim IndexPrintSelected As Boolean
    Dim CD As Boolean
    Dim CDSelected As Boolean
    Dim IndexBasePrice As Double
    Dim FollowIndexPrice As Double
    Dim TotalIndexPrice As Double
    Dim CDBasePrice As Double
    Dim CDBasePrice2 As Double
    Dim MB As Integer
    Dim IndexNoThumbs As Integer
    Dim IndexProductName As String
    Dim ArticlecodeIndex As String
    Dim ArticlecodeCD As String
    Dim PrinterRefToOutputDevice As Integer
    Dim NoOfIndexprints As Integer
    Dim NoOfSelectedImagesOnCD As Integer
    Dim NoOfTotalImagesOnCD As Integer
    Dim CDBasePriceUsed As Double
  End Structure

    Public Structure structPriceTotals
    Dim Vat As Double
    Dim Total As Double
    Dim Payment As String
    Dim ProductTotal As Double
    Dim RabattErstbestellung As Double
    Dim RabattInProzent As Double

  End Structure

    Public Structure structProductOrderSettings
    Dim BorderSelected As Boolean
    Dim Border As Integer
    Dim SecondSurfaceSelected As Boolean
    Dim SecondSurface As Integer
    Dim SecondSurfaceName As String
    Dim BorderInOrderConfirmSelected As Boolean
    Dim SecondSurfaceInOrderConfirmSelected As Boolean
    Dim StandardProduct As String
  End Structure

    ''' <summary>
    ''' Zeroes only rows 0 to MaxProductDefinition(SelectedService) - 1 of the selected column, and
    ''' leaves GesamtProduktpreis as it was.
    ''' </summary>
    Public Sub InitProductDefinition()
        Dim i As Integer

        For i = 0 To MaxProductDefinition(SelectedService) - 1
            ProductDefinition(i, SelectedService).NoOfPrints = 0
            ProductDefinition(i, SelectedService).PrintedPrints = 0
        Next i
    End Sub

    Public Sub FillProductDefinition()
        Dim i As Integer
        Dim t As Integer
        Dim singlePrice As Double

        Try
            InitProductDefinition()
            For i = 0 To maxImagesOrder - 1
                If Not pwImagesOrder(i).Deleted Then
                    For t = 0 To MaxProductDefinition(SelectedService) - 1
                        ' There is no Exit For, so an order item adds its prints to every row in
                        ' the column that shares its product ID.
                        If pwImagesOrder(i).Produkt.ProduktID = ProductDefinition(t, SelectedService).InterneProduktID Then
                            ProductDefinition(t, SelectedService).NoOfPrints = ProductDefinition(t, SelectedService).NoOfPrints + pwImagesOrder(i).NoOfPrintsPerImage

                        End If
                    Next t
                End If
            Next i
            For t = 0 To MaxProductDefinition(SelectedService) - 1
                ' Rows with no prints are not repriced and keep any GesamtProduktpreis from an
                ' earlier run.
                If ProductDefinition(t, SelectedService).NoOfPrints > 0 Then
                    ' The unit price returned through singlePrice is not used here; only the total
                    ' is stored.
                    ProductDefinition(t, SelectedService).GesamtProduktpreis = CalcStandardPrice(t, SelectedService, singlePrice, ProductDefinition(t, SelectedService).NoOfPrints)
                End If
            Next t
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Finds the first column-0 row for the order item's product and rates the image's shorter side
    ''' against the row's Quality pixel limit, also copying the row's FTP IDs and crop flag onto the
    ''' order item. Returns "" when no row matches, Quality is 0 or the short side is 0; Backcolor
    ''' changes only for the lowest rating.
    ''' </summary>
    Public Function GetQuality(ByVal OrderIndex As Integer, ByRef Backcolor As System.Drawing.Color) As String
        Dim i As Integer
        Dim shortSide As Integer
        Dim returnValue As String

        returnValue = ""
        Try
            For i = 0 To MaxProductDefinition(0) - 1
                If ProductDefinition(i, 0).InterneProduktID = pwImagesOrder(OrderIndex).Produkt.ProduktID Then

                    If ProductDefinition(i, 0).Quality > 0 Then
                        shortSide = pwImages(pwImagesOrder(OrderIndex).pwImagesIndex).Height
                        ' The short side is the smaller of width and height, so orientation does
                        ' not matter.
                        If pwImages(pwImagesOrder(OrderIndex).pwImagesIndex).Width < pwImages(pwImagesOrder(OrderIndex).pwImagesIndex).Height Then shortSide = pwImages(pwImagesOrder(OrderIndex).pwImagesIndex).Width
                        If shortSide > 0 Then
                            ' With Quality 1000, an 800 x 1200 image gives short side 800, which
                            ' is not above 1000 but above 500, so QualityText(1); a 400 pixel
                            ' short side falls to QualityText(2) and turns Backcolor red.
                            If shortSide > ProductDefinition(i, 0).Quality Then
                                returnValue = QualityText(0)
                            Else
                                If shortSide > ProductDefinition(i, 0).Quality * 0.5 Then
                                    returnValue = QualityText(1)
                                Else
                                    returnValue = QualityText(2)
                                    Backcolor = System.Drawing.Color.Red
                                End If
                            End If
                        End If
                        ' Set whenever Quality is positive, even if the image size was 0 and no
                        ' rating was returned.
                        pwImagesOrder(OrderIndex).MaxImageSize = ProductDefinition(i, 0).Quality
                    End If
                    pwImagesOrder(OrderIndex).ftpID = ProductDefinition(i, 0).FTPID
                    pwImagesOrder(OrderIndex).ftpID1 = ProductDefinition(i, 0).FTPID2
                    pwImagesOrder(OrderIndex).CropImage = False
                    ' Only a Crop value of exactly 1 enables cropping; any other value leaves it
                    ' off.
                    If ProductDefinition(i, 0).Crop = 1 Then
                        pwImagesOrder(OrderIndex).CropImage = True
                    End If
                    Exit For
                End If
            Next i
        Catch ex As Exception
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Copies PaperWidth and PaperLength of the first column-0 row matching the product; without a
    ''' match both ByRef arguments keep their incoming values.
    ''' </summary>
    Public Sub GetWithHeight(ByVal Produkt As pwProdukt, ByRef FormatWidth As Integer, ByRef FormatHeigth As Integer)
        Dim i As Integer
        Try
            For i = 0 To MaxProductDefinition(0) - 1
                If ProductDefinition(i, 0).InterneProduktID = Produkt.ProduktID Then
                    FormatWidth = ProductDefinition(i, 0).PaperWidth
                    FormatHeigth = ProductDefinition(i, 0).PaperLength
                    Exit For
                End If
            Next i
        Catch ex As Exception

        End Try

    End Sub

    Public Function GetPrice(ByVal Format As String, ByVal Anzahl As Integer) As Double
        Dim i As Integer
        Dim ptPrice, Price As Double

        Price = 0.0#

        Try
            ' Scans a fixed range 0 to 499 of column 0 instead of the MaxProductDefinition count;
            ' the first matching row is priced for Anzahl prints, otherwise 0 is returned.
            For i = 0 To 499
                If Format = ProductDefinition(i, 0).InterneProduktID Then
                    Price = CalcStandardPrice(i, 0, ptPrice, Anzahl)
                    Exit For
                End If
            Next i
        Catch ex As Exception

        End Try

        GetPrice = Price

    End Function

    Public Function GetCurrency(ByVal Value As Double) As String
        ' The format puts at least one integer digit and two decimals before a trailing space and
        ' the euro sign, so 1234.5 gives "1,234.50 €", with separators following the current
        ' culture.
        GetCurrency = Format(Value, "##,##0.00 ") & "€"
    End Function


    ''' <summary>
    ''' For ProductType 1 it delegates to CalcStandardPrice with the row's stored NoOfPrints and
    ''' passes the resulting unit price out through singlePrice.
    ''' </summary>
    Private Function CalcStaffelPreis(ByVal i As Integer, ByVal lSelectedService As Integer, ByVal ProductType As Integer, ByRef singlePrice As Double) As Double
        Dim lprice As Double

        Select Case ProductType
            Case 1
                CalcStaffelPreis = CalcStandardPrice(i, lSelectedService, lprice, ProductDefinition(i, lSelectedService).NoOfPrints)
            Case 2
            Case 3
            Case 4
            Case 5
            Case 6
            Case 7
        End Select


    singlePrice = lprice


  End Function

    ''' <summary>
    ''' Picks a unit price from BasePrice or the highest reached quantity tier, multiplies it by
    ''' NoOfPrints, and returns the total while handing the unit price back through singlePrice.
    ''' </summary>
    Public Function CalcStandardPrice(ByVal i As Integer, ByVal lSelectedService As Integer, ByRef singlePrice As Double, ByVal NoOfPrints As Integer) As Double
    Dim lprice As Double
    Dim Price As Double

    Try
        lprice = 0.0#
        

        Price = ProductDefinition(i, lSelectedService).BasePrice

        If ProductDefinition(i, lSelectedService).Quantity1 > 0 Then
            ' Tiers are tested from 3 down to 1: with BasePrice 0.20, Quantity1 1 at 0.19,
            ' Quantity2 50 at 0.15 and Quantity3 100 at 0.12, 60 prints skip tier 3 and take 0.15,
            ' giving 9.00.
            If ProductDefinition(i, lSelectedService).Quantity3 > 0 And ProductDefinition(i, lSelectedService).Quantity3 <= NoOfPrints Then
                Price = ProductDefinition(i, lSelectedService).Price3
            ElseIf ProductDefinition(i, lSelectedService).Quantity2 > 0 And ProductDefinition(i, lSelectedService).Quantity2 <= NoOfPrints Then
                Price = ProductDefinition(i, lSelectedService).Price2
            ElseIf ProductDefinition(i, lSelectedService).Quantity1 <= NoOfPrints Then
                Price = ProductDefinition(i, lSelectedService).Price1
            End If
        End If

        lprice = NoOfPrints * Price
        singlePrice = Price

    Catch ex As Exception

    End Try

    ' If an exception occurs, lprice is still 0 and singlePrice is left unchanged.
    CalcStandardPrice = lprice

  End Function


    ''' <summary>
    ''' Returns the InterneProduktID of the catalog element whose group, category and ProduktName
    ''' all equal the arguments exactly, or "" when none match.
    ''' </summary>
    Public Function GetProduktID(ByVal Produktgruppe As String, ByVal Kategorie As String, ByVal Format As String) As String
        Dim produktID As String

        produktID = ""
        Try
            For Each element In xdocProduktKategorie.SelectNodes("/Produkte/Produkt")

                If element.NodeType = XmlNodeType.Element Then
                    Dim attrs As XmlNamedNodeMap
                    attrs = element.Attributes
                    Dim ProduktGroupLocal As String = ""
                    Dim KategorieLocal As String = ""
                    Dim InterneProduktIDLocal As String = ""
                    Dim FormatLocal As String = ""
                    For Each attr In attrs
                        Select Case attr.Name
                            Case "Produktgruppe"
                                ProduktGroupLocal = attr.value
                            Case "Kategorie"
                                KategorieLocal = attr.value
                            Case "ProduktName"
                                FormatLocal = attr.value
                            Case "InterneProduktID"
                                InterneProduktIDLocal = attr.value
                        End Select
                    Next attr
                    ' The loop keeps running after a match, so if several elements match, the last
                    ' one in document order wins.
                    If ProduktGroupLocal = Produktgruppe And KategorieLocal = Kategorie And FormatLocal = Format Then
                        produktID = InterneProduktIDLocal
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

        Return produktID
    End Function


    ''' <summary>
    ''' Fills versandkosten for each row of the selected service column from the shipping document,
    ''' so it must run after that document is loaded.
    ''' </summary>
    Public Sub ProduktVersandkosten()

        Try
            For i = 0 To MaxProductDefinition(SelectedService) - 1
                ProductDefinition(i, SelectedService).versandkosten = GetVersandkosten(ProductDefinition(i, SelectedService).versandkostengruppe)
            Next i
        Catch ex As Exception
        End Try
    End Sub

    Private Function GetVersandkosten(ByVal pVersandkostengruppe As String) As Double
        Dim versandkosten As Double = 0.0#
        Dim versandkostenIDLocal As String
        Dim versandkostenBetragLocal As String

        ' A missing or empty group returns 0 without reading the document.
        If IsNothing(pVersandkostengruppe) Then Exit Function
        If pVersandkostengruppe.Length = 0 Then Exit Function
        Try
            For Each element As XmlNode In xdocVerkostenkostengruppe.SelectNodes("/Versandkostengruppe/Versandkosten")
                If element.NodeType = XmlNodeType.Element Then
                    Dim attrs As XmlNamedNodeMap
                    attrs = element.Attributes
                    versandkostenIDLocal = ""
                    ' An element lacking VersandkostenBetrag contributes 0.
                    versandkostenBetragLocal = "0"
                    For Each attr In attrs
                        Select Case attr.Name
                            Case "VersandkostenID"
                                versandkostenIDLocal = attr.value
                            Case "VersandkostenBetrag"
                                versandkostenBetragLocal = attr.value
                        End Select
                    Next attr
                    ' IDs match case-insensitively, and without an Exit For a later matching
                    ' element overwrites an earlier one.
                    If versandkostenIDLocal.ToLower = pVersandkostengruppe.ToLower Then
                        ' CDbl parses with the current culture; text it cannot convert throws and
                        ' is caught, leaving any amount found earlier.
                        versandkosten = CDbl(versandkostenBetragLocal)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        Return versandkosten

    End Function

    ''' <summary>
    ''' Starts from the row's Name, then finds the catalog entry with the same InterneProduktID and,
    ''' if it has a group or category, appends or substitutes a parenthesised "group category"
    ''' label.
    ''' </summary>
    Public Function GetProduktname(ByVal Index As Integer, ByVal Service As Integer, ByVal Formatname As Boolean) As String

        GetProduktname = ProductDefinition(Index, Service).Name
        Try

            Dim lInterneProduktID As String = ProductDefinition(Index, Service).InterneProduktID
            Try
                For Each element In xdocProduktKategorie.SelectNodes("/Produkte/Produkt")
                    If element.NodeType = XmlNodeType.Element Then
                        Dim attrs As XmlNamedNodeMap
                        attrs = element.Attributes
                        Dim ProduktGroupLocal As String = ""
                        Dim KategorieLocal As String = ""
                        Dim InterneProduktIDLocal As String = ""
                        Dim FormatLocal As String = ""
                        For Each attr In attrs
                            Select Case attr.Name
                                Case "Produktgruppe"
                                    ProduktGroupLocal = attr.value
                                Case "Kategorie"
                                    KategorieLocal = attr.value
                                Case "ProduktName"
                                    FormatLocal = attr.value
                                Case "InterneProduktID"
                                    InterneProduktIDLocal = attr.value
                            End Select
                        Next attr
                        ' Only the first catalog element with this ID is used, because of the Exit
                        ' For below.
                        If lInterneProduktID = InterneProduktIDLocal Then
                            ' Found product name
                            If ProduktGroupLocal.Length > 0 Or KategorieLocal.Length > 0 Then
                                If Formatname Then
                                    ' Name "10x15" with group "Prints" and category "Matt" gives
                                    ' "10x15", a line break, then "(Prints Matt)"; with Formatname
                                    ' False only "(Prints Matt)" is returned.
                                    GetProduktname = GetProduktname & ControlChars.CrLf & "(" & ProduktGroupLocal & " " & KategorieLocal & ")"
                                Else
                                    GetProduktname = "(" & ProduktGroupLocal & " " & KategorieLocal & ")"
                                End If
                            End If
                            Exit For
                        End If
                    End If
                Next


            Catch ex As Exception

            End Try
        Catch
        End Try

    End Function


End Module
