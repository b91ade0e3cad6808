' Loads a price and product list from an XML file into the arrays ProductDefinition, Handling,
' IndexCD and ProductOrderSettings, keyed by a service index from 0 to 7, and writes those arrays
' back in the same layout. ReadXML resets the per-service product counts, loads the document and
' passes its root to ParseXML. ParseXML walks every node depth-first and uses SetAttributes to
' choose the service from Service1 to Service8 elements. SetAttributes also sends product,
' handling, index print, CD and order-settings elements to the matching Get routine. Each product
' element adds a row at that service's current count, while every other element kind overwrites
' fields of one record per service. WriteXML produces element and attribute names that this reader
' matches again, so a saved file can be read back by ReadXML.
Option Compare Text
Option Explicit On

Imports System.IO
Imports System.Xml


''' <summary>
''' The class has no fields of its own, so every value it reads or writes lives in the arrays it
''' shares with the rest of the program.
''' </summary>
Public Class classPriceProductsXML

    ''' <summary>
    ''' Only the per-service product counts are reset before loading. Handling, index print, CD and
    ''' order-settings values from an earlier load stay in place unless the file supplies them
    ''' again. Any exception, from a missing file to malformed XML, is caught and dropped, and the
    ''' arrays are left as far as parsing got.
    ''' </summary>
    Sub ReadXML(ByVal filename As String)
        Dim a As Integer
        Dim doc As XmlDocument
        Dim txtReader As XmlTextReader = Nothing

        Try
            ' Zeroing all eight counts makes the next products of each service land at row 0, so
            ' they overwrite old rows rather than being appended after them.
            For a = 0 To 7
                MaxProductDefinition(a) = 0
            Next

            ' Create an XML reader for this file.
            txtReader = New XmlTextReader(filename)
            ' With no resolver, the reader fetches no external DTD or entity that the file refers
            ' to.
            txtReader.XmlResolver = Nothing

            ' Set the white space processing mode.
            txtReader.WhitespaceHandling = WhitespaceHandling.None

            ' Create and load the XML document.
            doc = New XmlDocument()
            doc.Load(txtReader)

            ' Parse the XML.
            ParseXML(doc.DocumentElement, -1)
        Catch ex As Exception
        Finally
            ' Close the text reader.
            If txtReader IsNot Nothing Then txtReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Service is passed ByVal, so the index chosen at a ServiceN element reaches only that
    ''' element's descendants, and its following siblings get the parent's value again. ReadXML
    ''' starts with -1, meaning no service, so settings elements outside any ServiceN element are
    ''' skipped. Example: in PriceProducts &gt; Service2 &gt; product, the root keeps -1, Service2
    ''' gives 1, and the product is added to service 1.
    ''' </summary>
    Public Sub ParseXML(ByVal node As XmlNode, ByVal Service As Integer)
        ' The value SetAttributes returns becomes the service index handed to this node's
        ' children.
        If (Not IsNothing(node)) Then Service = SetAttributes(node, Service)

        If (node.HasChildNodes) Then
            node = node.FirstChild

            ' NextSibling is Nothing after the last child, which ends the loop.
            While Not IsNothing(node)
                ParseXML(node, Service)
                node = node.NextSibling
            End While
        End If
    End Sub

    ''' <summary>
    ''' Returns Service unchanged unless node is a ServiceN element, whose number minus one becomes
    ''' the new index (Service8 gives 7). The other named elements are read into the arrays only
    ''' when the current index is 0 or more. Text nodes fall through because their name, "#text",
    ''' matches no case.
    ''' </summary>
    Private Function SetAttributes(ByVal node As XmlNode, ByVal Service As Integer) As Integer

        SetAttributes = Service

        ' Option Compare Text makes these Select Case string tests case-insensitive. That is why
        ' labels such as "CD", "basePrice", "IndexNoThumbs" and "SecondSurfaceSelected" still
        ' match the lowercased names.
        Select Case LCase(node.Name)
            Case "service1"
                SetAttributes = 0
            Case "service2"
                SetAttributes = 1
            Case "service3"
                SetAttributes = 2
            Case "service4"
                SetAttributes = 3
            Case "service5"
                SetAttributes = 4
            Case "service6"
                SetAttributes = 5
            Case "service7"
                SetAttributes = 6
            Case "service8"
                SetAttributes = 7
            Case "product"
                If Service >= 0 Then Call GetProduct(node, Service)
            Case "handling"
                If Service >= 0 Then Call GetHandling(node, Service)
            Case "indexprint"
                If Service >= 0 Then Call GetIndexPrint(node, Service)
            Case "CD"
                If Service >= 0 Then Call GetCD(node, Service)
            Case "ordersettings"
                If Service >= 0 Then Call GetOrdersettings(node, Service)
        End Select
    End Function

    ''' <summary>
    ''' Fills the row at index MaxProductDefinition(Service) for this service and then raises that
    ''' count by one. Fill defaults to True and Border to 0 before attributes are read. Other fields
    ''' not named by an attribute keep whatever that row already held. An index outside
    ''' ProductDefinition's bounds throws here, outside the per-attribute Try, and ends the whole
    ''' read in ReadXML.
    ''' </summary>
    Private Sub GetProduct(ByVal node As XmlNode, ByVal Service As Integer)
        Dim NodeAttr As Object
        Dim hasAttribute As Xml.XmlNamedNodeMap
        Dim attr As String

        If System.Xml.XmlNodeType.Element = node.NodeType Then
            ProductDefinition(MaxProductDefinition(Service), Service).Fill = True
            ProductDefinition(MaxProductDefinition(Service), Service).Border = 0

            hasAttribute = node.Attributes()
            For Each NodeAttr In hasAttribute

                ' Each attribute has its own Try, so a value that fails to convert, such as
                ' Width="abc" for CInt, leaves only that field unchanged and the rest are still
                ' read.
                Try
                    attr = LCase(NodeAttr.Name)
                    Select Case attr
                        Case "name"
                            ProductDefinition(MaxProductDefinition(Service), Service).Name = CType(NodeAttr, XmlNode).Value
                        Case "interneproduktid"
                            ProductDefinition(MaxProductDefinition(Service), Service).InterneProduktID = CType(NodeAttr, XmlNode).Value
                        Case "articlecode"
                            ProductDefinition(MaxProductDefinition(Service), Service).ArticleCode = CType(NodeAttr, XmlNode).Value
                        Case "width"
                            ' CInt, CDbl and CBool parse text using the current culture. This
                            ' matches the ToString and concatenation used in WriteXML on the same
                            ' machine.
                            ProductDefinition(MaxProductDefinition(Service), Service).PaperWidth = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "length"
                            ProductDefinition(MaxProductDefinition(Service), Service).PaperLength = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "width2"
                            ProductDefinition(MaxProductDefinition(Service), Service).PaperWidth2 = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "length2"
                            ProductDefinition(MaxProductDefinition(Service), Service).PaperLength2 = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "fill"
                            ' CBool accepts the "True" or "False" text that WriteXML writes for
                            ' Fill and Paket.
                            ProductDefinition(MaxProductDefinition(Service), Service).Fill = CBool(CType(NodeAttr, XmlNode).Value)
                        Case "crop"
                            ProductDefinition(MaxProductDefinition(Service), Service).Crop = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "border"
                            ProductDefinition(MaxProductDefinition(Service), Service).Border = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "surface"
                            ProductDefinition(MaxProductDefinition(Service), Service).Surface = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "surface2"
                            ProductDefinition(MaxProductDefinition(Service), Service).Surface2 = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "fujisizename1"
                            ProductDefinition(MaxProductDefinition(Service), Service).FujiSizeName1 = CType(NodeAttr, XmlNode).Value
                        Case "fujisizename2"
                            ProductDefinition(MaxProductDefinition(Service), Service).FujiSizeName2 = CType(NodeAttr, XmlNode).Value
                        Case "basePrice"
                            ProductDefinition(MaxProductDefinition(Service), Service).BasePrice = CDbl(CType(NodeAttr, XmlNode).Value)
                        Case "paket"
                            ProductDefinition(MaxProductDefinition(Service), Service).Paket = CBool(CType(NodeAttr, XmlNode).Value)
                        Case "quantity1"
                            ProductDefinition(MaxProductDefinition(Service), Service).Quantity1 = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "price1"
                            ProductDefinition(MaxProductDefinition(Service), Service).Price1 = CDbl(CType(NodeAttr, XmlNode).Value)
                        Case "quantity2"
                            ProductDefinition(MaxProductDefinition(Service), Service).Quantity2 = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "price2"
                            ProductDefinition(MaxProductDefinition(Service), Service).Price2 = CDbl(CType(NodeAttr, XmlNode).Value)
                        Case "quantity3"
                            ProductDefinition(MaxProductDefinition(Service), Service).Quantity3 = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "price3"
                            ProductDefinition(MaxProductDefinition(Service), Service).Price3 = CDbl(CType(NodeAttr, XmlNode).Value)
                        Case "printer"
                            ProductDefinition(MaxProductDefinition(Service), Service).Printer = CType(NodeAttr, XmlNode).Value
                        Case "printer2"
                            ProductDefinition(MaxProductDefinition(Service), Service).Printer2 = CType(NodeAttr, XmlNode).Value
                        Case "ftpid1"
                            ProductDefinition(MaxProductDefinition(Service), Service).FTPID = CType(NodeAttr, XmlNode).Value
                        Case "ftpid2"
                            ProductDefinition(MaxProductDefinition(Service), Service).FTPID2 = CType(NodeAttr, XmlNode).Value
                        Case "quality"
                            ProductDefinition(MaxProductDefinition(Service), Service).Quality = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "papersource"
                            ProductDefinition(MaxProductDefinition(Service), Service).PaperSource = CType(NodeAttr, XmlNode).Value
                        Case "versandkostengruppe"
                            ProductDefinition(MaxProductDefinition(Service), Service).versandkostengruppe = CType(NodeAttr, XmlNode).Value
                    End Select
                Catch
                End Try
            Next
            ' The count rises after the attribute loop whatever happened inside it, so a row is
            ' counted even if none of its attributes converted.
            MaxProductDefinition(Service) += 1
        End If
    End Sub

    ''' <summary>
    ''' Stores one handling price per service. A later Handling element in the same service
    ''' overwrites it, and any attribute other than price is ignored.
    ''' </summary>
    Private Sub GetHandling(ByVal node As XmlNode, ByVal Service As Integer)
        Dim NodeAttr As Object
        Dim hasAttribute As Xml.XmlNamedNodeMap
        Dim attr As String

        If System.Xml.XmlNodeType.Element = node.NodeType Then
            hasAttribute = node.Attributes()
            For Each NodeAttr In hasAttribute

                Try
                    attr = LCase(NodeAttr.Name)
                    Select Case attr
                        Case "price"
                            Handling(Service).Price = CDbl(CType(NodeAttr, XmlNode).Value)
                    End Select
                Catch
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Index print settings share the IndexCD record with the CD settings that GetCD reads. The
    ''' shared attribute names name, articlecode and price go to the index-specific fields here.
    ''' </summary>
    Private Sub GetIndexPrint(ByVal node As XmlNode, ByVal Service As Integer)
        Dim NodeAttr As Object
        Dim hasAttribute As Xml.XmlNamedNodeMap
        Dim attr As String

        If System.Xml.XmlNodeType.Element = node.NodeType Then
            hasAttribute = node.Attributes()
            For Each NodeAttr In hasAttribute

                Try
                    attr = LCase(NodeAttr.Name)
                    Select Case attr
                        Case "active"
                            IndexCD(Service).IndexPrint = CBool(CType(NodeAttr, XmlNode).Value)
                        Case "IndexNoThumbs"
                            IndexCD(Service).IndexNoThumbs = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "name"
                            IndexCD(Service).IndexProductName = CType(NodeAttr, XmlNode).Value
                        Case "articlecode"
                            IndexCD(Service).ArticlecodeIndex = CType(NodeAttr, XmlNode).Value
                        Case "price"
                            IndexCD(Service).IndexBasePrice = CDbl(CType(NodeAttr, XmlNode).Value)
                        Case "followindexprice"
                            IndexCD(Service).FollowIndexPrice = CDbl(CType(NodeAttr, XmlNode).Value)
                    End Select
                Catch
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the CD fields of the same IndexCD record that GetIndexPrint fills. Price and Price2
    ''' become the two CD base prices, and MB is stored as an integer.
    ''' </summary>
    Private Sub GetCD(ByVal node As XmlNode, ByVal Service As Integer)
        Dim NodeAttr As Object
        Dim hasAttribute As Xml.XmlNamedNodeMap
        Dim attr As String

        If System.Xml.XmlNodeType.Element = node.NodeType Then
            hasAttribute = node.Attributes()
            For Each NodeAttr In hasAttribute

                Try
                    attr = LCase(NodeAttr.Name)
                    Select Case attr
                        Case "active"
                            IndexCD(Service).CD = CBool(CType(NodeAttr, XmlNode).Value)
                        Case "articlecode"
                            IndexCD(Service).ArticlecodeCD = CType(NodeAttr, XmlNode).Value
                        Case "price"
                            IndexCD(Service).CDBasePrice = CDbl(CType(NodeAttr, XmlNode).Value)
                        Case "price2"
                            IndexCD(Service).CDBasePrice2 = CDbl(CType(NodeAttr, XmlNode).Value)
                        Case "mb"
                            IndexCD(Service).MB = CInt(CType(NodeAttr, XmlNode).Value)
                    End Select
                Catch
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' One record per service. Each attribute overwrites its field, so when two Ordersettings
    ''' elements appear, the later value wins field by field.
    ''' </summary>
    Private Sub GetOrdersettings(ByVal node As XmlNode, ByVal Service As Integer)
        Dim NodeAttr As Object
        Dim hasAttribute As Xml.XmlNamedNodeMap
        Dim attr As String

        If System.Xml.XmlNodeType.Element = node.NodeType Then
            hasAttribute = node.Attributes()
            For Each NodeAttr In hasAttribute

                Try
                    attr = LCase(NodeAttr.Name)
                    Select Case attr
                        Case "borderselected"
                            ProductOrderSettings(Service).BorderSelected = CBool(CType(NodeAttr, XmlNode).Value)
                        Case "border"
                            ProductOrderSettings(Service).Border = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "SecondSurfaceSelected"
                            ProductOrderSettings(Service).SecondSurfaceSelected = CBool(CType(NodeAttr, XmlNode).Value)
                        Case "secondsurface"
                            ProductOrderSettings(Service).SecondSurface = CInt(CType(NodeAttr, XmlNode).Value)
                        Case "secondsurfacename"
                            ProductOrderSettings(Service).SecondSurfaceName = CType(NodeAttr, XmlNode).Value
                        Case "standardproduct"
                            ProductOrderSettings(Service).StandardProduct = CType(NodeAttr, XmlNode).Value
                    End Select
                Catch
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the whole file from memory. Text values are written XML-escaped. An error closes
    ''' the file and is passed on to the caller.
    ''' </summary>
    Sub WriteXML(ByVal FileName As String)
        Dim SW As StreamWriter = Nothing
        Dim txt As String
        Dim a, b As Integer
        Dim tmp As String

        Try
            ' Creating the StreamWriter truncates an existing file at once, so the old content is
            ' lost even if a later write fails.
            SW = New StreamWriter(FileName)
            SW.WriteLine("<?xml version=""1.0""?>")
            SW.WriteLine("<PriceProducts>")

            ' All eight services are always written, each wrapped in ServiceN tags numbered a + 1,
            ' which SetAttributes maps back to index a. A service with no products still gets its
            ' Handling, Indexprint, CD and Ordersettings lines.
            For a = 0 To 7
                tmp = "<Service" & (a + 1).ToString & ">"
                SW.WriteLine(tmp)

                ' A count of 0 gives the empty range 0 to -1, so no product lines are written.
                For b = 0 To MaxProductDefinition(a) - 1
                    ' Numbers go in unescaped because their text contains no XML special
                    ' characters. Every string field passes through SecurityElement.Escape, which
                    ' turns & < > " ' into entities so that a quote inside a value cannot end the
                    ' attribute.
                    txt = "    <product Width=""" & ProductDefinition(b, a).PaperWidth.ToString
                    txt = txt & """ Length=""" & ProductDefinition(b, a).PaperLength.ToString
                    txt = txt & """ Width2=""" & ProductDefinition(b, a).PaperWidth2.ToString
                    txt = txt & """ Length2=""" & ProductDefinition(b, a).PaperLength2.ToString
                    ' Concatenating a Boolean gives "True" or "False", the form CBool reads back.
                    txt = txt & """ Fill=""" & ProductDefinition(b, a).Fill
                    txt = txt & """ Border=""" & ProductDefinition(b, a).Border
                    txt = txt & """ FujiSizeName1=""" & Security.SecurityElement.Escape(ProductDefinition(b, a).FujiSizeName1)
                    txt = txt & """ FujiSizeName2=""" & Security.SecurityElement.Escape(ProductDefinition(b, a).FujiSizeName2)
                    txt = txt & """ Name=""" & Security.SecurityElement.Escape(ProductDefinition(b, a).Name)
                    txt = txt & """ ArticleCode=""" & Security.SecurityElement.Escape(ProductDefinition(b, a).ArticleCode)
                    txt = txt & """ Surface=""" & ProductDefinition(b, a).Surface.ToString
                    txt = txt & """ Surface2=""" & ProductDefinition(b, a).Surface2.ToString
                    ' ToString uses the current culture, so 0.5 may be written as "0,5".
                    ' GetProduct's CDbl parses it with that same culture.
                    txt = txt & """ BasePrice=""" & ProductDefinition(b, a).BasePrice.ToString
                    txt = txt & """ Paket=""" & ProductDefinition(b, a).Paket
                    txt = txt & """ Quantity1=""" & ProductDefinition(b, a).Quantity1.ToString
                    txt = txt & """ Price1=""" & ProductDefinition(b, a).Price1.ToString
                    txt = txt & """ Quantity2=""" & ProductDefinition(b, a).Quantity2.ToString
                    txt = txt & """ Price2=""" & ProductDefinition(b, a).Price2.ToString
                    txt = txt & """ Quantity3=""" & ProductDefinition(b, a).Quantity3.ToString
                    txt = txt & """ Price3=""" & ProductDefinition(b, a).Price3.ToString
                    txt = txt & """ Printer=""" & Security.SecurityElement.Escape(ProductDefinition(b, a).Printer)
                    txt = txt & """ Printer2=""" & Security.SecurityElement.Escape(ProductDefinition(b, a).Printer2)
                    ' Names such as ftpID1 and Versandkostengruppe only have to match the reader's
                    ' lowercased labels apart from case.
                    txt = txt & """ ftpID1=""" & Security.SecurityElement.Escape(ProductDefinition(b, a).FTPID)
                    txt = txt & """ ftpID2=""" & Security.SecurityElement.Escape(ProductDefinition(b, a).FTPID2)
                    txt = txt & """ Quality=""" & ProductDefinition(b, a).Quality
                    txt = txt & """ InterneProduktID=""" & Security.SecurityElement.Escape(ProductDefinition(b, a).InterneProduktID)
                    txt = txt & """ Crop=""" & ProductDefinition(b, a).Crop
                    txt = txt & """ PaperSource=""" & Security.SecurityElement.Escape(ProductDefinition(b, a).PaperSource)
                    txt = txt & """ Versandkostengruppe=""" & Security.SecurityElement.Escape(ProductDefinition(b, a).versandkostengruppe)
                    txt = txt & """/>"
                    SW.WriteLine(txt)
                Next

                txt = "    <Handling Price=""" & Handling(a).Price
                txt = txt & """/>"
                SW.WriteLine(txt)

                ' "Indexprint" lowercases to "indexprint", the case SetAttributes sends to
                ' GetIndexPrint.
                txt = "    <Indexprint Active=""" & IndexCD(a).IndexPrint.ToString
                txt = txt & """ Name=""" & Security.SecurityElement.Escape(IndexCD(a).IndexProductName)
                txt = txt & """ ArticleCode=""" & Security.SecurityElement.Escape(IndexCD(a).ArticlecodeIndex)
                txt = txt & """ Price=""" & IndexCD(a).IndexBasePrice.ToString
                txt = txt & """ FollowIndexPrice=""" & IndexCD(a).FollowIndexPrice.ToString
                txt = txt & """ IndexNoThumbs=""" & IndexCD(a).IndexNoThumbs.ToString
                txt = txt & """/>"
                SW.WriteLine(txt)

                txt = "    <CD Active=""" & IndexCD(a).CD.ToString
                txt = txt & """ ArticleCode=""" & Security.SecurityElement.Escape(IndexCD(a).ArticlecodeCD)
                txt = txt & """ Price=""" & IndexCD(a).CDBasePrice.ToString
                txt = txt & """ Price2=""" & IndexCD(a).CDBasePrice2.ToString
                txt = txt & """ MB=""" & IndexCD(a).MB.ToString
                txt = txt & """/>"
                SW.WriteLine(txt)

                txt = "    <Ordersettings BorderSelected=""" & ProductOrderSettings(a).BorderSelected.ToString
                txt = txt & """ Border=""" & ProductOrderSettings(a).Border.ToString
                txt = txt & """ SecondSurfaceSelected=""" & ProductOrderSettings(a).SecondSurfaceSelected.ToString
                txt = txt & """ SecondSurface=""" & ProductOrderSettings(a).SecondSurface.ToString
                txt = txt & """ SecondSurfaceName=""" & Security.SecurityElement.Escape(ProductOrderSettings(a).SecondSurfaceName)
                txt = txt & """ StandardProduct=""" & Security.SecurityElement.Escape(ProductOrderSettings(a).StandardProduct)
                txt = txt & """/>"
                SW.WriteLine(txt)

                tmp = "</Service" & (a + 1).ToString & ">"
                SW.WriteLine(tmp)
            Next
            SW.WriteLine("</PriceProducts>")
            ' Closing here flushes the buffered text into the file on success. The Finally block
            ' closes again, and a second Close on a StreamWriter does nothing.
            SW.Close()
        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its stack trace intact.
            Throw
        Finally
            If SW IsNot Nothing Then SW.Close()
        End Try
    End Sub

End Class
