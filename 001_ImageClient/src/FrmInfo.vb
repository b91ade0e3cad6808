' Shows an information dialog with a price table, the terms text from agb.txt, the shop address
' and the opening-hours texts. Load fills each of these in turn, then replaces the captions with
' localized texts through SetClientText. Each group of steps sits in its own Try block, so a
' failure leaves the form open with whatever was filled. FillProductList builds the price table
' and calls FillProduct once per product, passing the index the new row will get. Both depend on
' that index matching the list's item count.
#Region "Imports"

Imports System.Xml
Imports ImageClient.modDataBase
Imports ImageClient.modGeneralFunctions
Imports ImageClient.modpwPriceProducts
#End Region

Public Class FrmInfo

    ''' <summary>
    ''' Filling runs before localization. An exception inside this first Try skips every later step
    ''' in it, including setting the icon. Oeffnungszeiten has no handler of its own, so a failure
    ''' there also leaves the icon unset.
    ''' </summary>
    Private Sub FrmPriceInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FillProductList()
            FillAGB()
            FillShopadressList()
            Oeffnungszeiten()
            Me.Icon = ProgrammIcon
        Catch ex As Exception
        End Try
        Try
            SetClientText(Me.btnOK.Text, "/ClientText/Client/Ok")
            SetClientText(Me.colMenge1.Text, "/ClientText/Client/InfoQuantity1")
            SetClientText(Me.colMenge2.Text, "/ClientText/Client/InfoQuantity2")
            SetClientText(Me.colMenge3.Text, "/ClientText/Client/InfoQuantity3")
            SetClientText(Me.colPreis.Text, "/ClientText/Client/InfoPrice")
            SetClientText(Me.colPreis1.Text, "/ClientText/Client/InfoPrice1")
            SetClientText(Me.colPreis2.Text, "/ClientText/Client/InfoPrice2")
            SetClientText(Me.colPreis3.Text, "/ClientText/Client/InfoPrice3")
            SetClientText(Me.colProdukt.Text, "/ClientText/Client/InfoProduct")
            SetClientText(Me.tabAdresse.Text, "/ClientText/Client/InfoAddress")
            SetClientText(Me.tabAGB.Text, "/ClientText/Client/InfoAGB")
            SetClientText(Me.tabÖffnungszeiten.Text, "/ClientText/Client/InfoOpening")
            SetClientText(Me.tabPrice.Text, "/ClientText/Client/InfoPriceInfo")
            ' Centers the OK button across the form's outer width: a 400-pixel form and an
            ' 80-pixel button give Left = 160.
            Me.btnOK.Left = CInt((Me.Width - Me.btnOK.Width) / 2)
        Catch
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub FillProductList()
        Dim Produktliste As String
        Dim I As Integer = 0
        Try
            Me.lstProduct.Items.Clear()
            Try
                With xdocProduktKategorie
                    Dim strOldProduktGruppe As String = ""
                    Dim strOldKategorie As String = ""
                    ' Headings are written only when a value changes from the previous product, so
                    ' products are expected in document order grouped by Produktgruppe and then
                    ' Kategorie. For example, two products in group A category X followed by one
                    ' in A/Y give: blank(0), "A"(1), "  X"(2), two products(3,4), "  Y"(5),
                    ' product(6).
                    For Each xNodeProductParent In .SelectNodes("/Produkte/Produkt")
                        If xNodeProductParent.NodeType = XmlNodeType.Element Then
                            Try
                                Dim xNamedNodeMap As XmlNamedNodeMap = (xNodeProductParent.Attributes)
                                Dim strProduktGruppe As String = ""
                                Dim strKategorie As String = ""
                                Dim mProduktName As String = ""
                                Dim strInterneProduktID As String = ""
                                For Each xNode In xNamedNodeMap
                                    Select Case xNode.Name
                                        Case "Produktgruppe" : strProduktGruppe = xNode.value
                                        Case "Kategorie" : strKategorie = xNode.value
                                        Case "ProduktName" : mProduktName = xNode.value
                                        Case "InterneProduktID" : strInterneProduktID = xNode.value
                                    End Select
                                Next
                                ' A product without an InterneProduktID adds nothing, not even its
                                ' group or category heading.
                                If strInterneProduktID.Length > 0 Then
                                    ' A new group writes a blank spacer row and the group name.
                                    ' Clearing strOldKategorie makes the first category under it
                                    ' print even when it has the same name as the last category of
                                    ' the previous group.
                                    If strProduktGruppe <> strOldProduktGruppe Then
                                        Me.lstProduct.Items.Add(" ")
                                        Me.lstProduct.Items(I).SubItems.Add(" ")
                                        I = I + 1
                                        Produktliste = strProduktGruppe
                                        Me.lstProduct.Items.Add(Produktliste)
                                        Me.lstProduct.Items(I).SubItems.Add(" ")
                                        I = I + 1
                                        strOldProduktGruppe = strProduktGruppe
                                        strOldKategorie = ""
                                    End If
                                    If strKategorie <> strOldKategorie Then
                                        Produktliste = "  " + strKategorie
                                        Me.lstProduct.Items.Add(Produktliste)
                                        Me.lstProduct.Items(I).SubItems.Add(" ")
                                        I = I + 1
                                        strOldKategorie = strKategorie
                                    End If
                                    Call FillProduct(strInterneProduktID, I)
                                    ' FillProduct adds no row for an ID without a product
                                    ' definition, so the next row index is the list's count.
                                    I = Me.lstProduct.Items.Count
                                End If
                            Catch
                            End Try
                        End If
                    Next
                End With
            Catch ex As Exception
            End Try
            ' Trailing blank row after the catalogue; it lands at index I, which equals the item
            ' count at this point.
            Me.lstProduct.Items.Add(" ")
            Me.lstProduct.Items(I).SubItems.Add(" ")
            ' The index-print and CD rows are added only when selected in IndexCD(0). Each shows
            ' its label and base price in the first sub-item column.
            If IndexCD(0).IndexPrintSelected Then
                I = I + 1
                Produktliste = "Indexbild:"
                SetClientText(Produktliste, "/ClientText/Client/Index")
                Me.lstProduct.Items.Add(Produktliste)
                Me.lstProduct.Items(I).SubItems.Add(GetCurrency(IndexCD(0).IndexBasePrice))
            End If
            If IndexCD(0).CDSelected Then
                I = I + 1
                Produktliste = "CD/DVD:"
                SetClientText(Produktliste, "/ClientText/Client/CD")
                Me.lstProduct.Items.Add(Produktliste)
                Me.lstProduct.Items(I).SubItems.Add(GetCurrency(IndexCD(0).CDBasePrice))
            End If
            ' Any nonzero handling price, negative included, adds a blank spacer row and then a
            ' base-price row.
            If Handling(0).Price <> 0 Then
                I = I + 1
                Me.lstProduct.Items.Add(" ")
                Me.lstProduct.Items(I).SubItems.Add(" ")
                I = I + 1
                Produktliste = "Grundpreis:"
                SetClientText(Produktliste, "/ClientText/Client/BasketBasePrice")
                Me.lstProduct.Items.Add(Produktliste)
                Me.lstProduct.Items(I).SubItems.Add(GetCurrency(Handling(0).Price))
            End If

        Catch ex As Exception

        End Try
    End Sub
    ' Füllt die Liste mit Produkte - Werte 
    Private Sub FillProduct(ByVal InterneProduktID As String, ByVal SubItemIndex As Integer)
        ' Searches the first MaxProductDefinition(0) entries linearly and uses only the first
        ' definition whose ID matches. An ID with no match adds no row. Each value that is zero or
        ' negative becomes an empty cell, so a tier with quantity 0 shows as blank. Cells are
        ' filled in the order base price, quantity 1, price 1, quantity 2, price 2, quantity 3,
        ' price 3.
        Try
            Dim strText As String
            For I As Integer = 0 To (MaxProductDefinition(0) - 1)
                Try
                    If InterneProduktID = ProductDefinition(I, 0).InterneProduktID Then
                        Me.lstProduct.Items.Add("    " + ProductDefinition(I, 0).Name)
                        If ProductDefinition(I, 0).BasePrice > 0 Then
                            strText = GetCurrency(ProductDefinition(I, 0).BasePrice)
                        Else
                            strText = ""
                        End If
                        ' SubItemIndex must be the index of the row added above. If the caller's
                        ' count were off, the values would be appended to a different row.
                        Me.lstProduct.Items(SubItemIndex).SubItems.Add(strText)
                        If ProductDefinition(I, 0).Quantity1 > 0 Then
                            ' The numeric quantity is converted implicitly to text, without
                            ' currency formatting.
                            strText = ProductDefinition(I, 0).Quantity1
                        Else
                            strText = ""
                        End If
                        Me.lstProduct.Items(SubItemIndex).SubItems.Add(strText)
                        If ProductDefinition(I, 0).Price1 > 0 Then
                            strText = GetCurrency(ProductDefinition(I, 0).Price1)
                        Else
                            strText = ""
                        End If
                        Me.lstProduct.Items(SubItemIndex).SubItems.Add(strText)
                        If ProductDefinition(I, 0).Quantity2 > 0 Then
                            strText = ProductDefinition(I, 0).Quantity2
                        Else
                            strText = ""
                        End If
                        Me.lstProduct.Items(SubItemIndex).SubItems.Add(strText)
                        If ProductDefinition(I, 0).Price2 > 0 Then
                            strText = GetCurrency(ProductDefinition(I, 0).Price2)
                        Else
                            strText = ""
                        End If
                        Me.lstProduct.Items(SubItemIndex).SubItems.Add(strText)
                        If ProductDefinition(I, 0).Quantity3 > 0 Then
                            strText = ProductDefinition(I, 0).Quantity3
                        Else
                            strText = ""
                        End If
                        Me.lstProduct.Items(SubItemIndex).SubItems.Add(strText)
                        If ProductDefinition(I, 0).Price3 > 0 Then
                            strText = GetCurrency(ProductDefinition(I, 0).Price3)
                        Else
                            strText = ""
                        End If
                        Me.lstProduct.Items(SubItemIndex).SubItems.Add(strText)
                        Exit For
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub
    ' Füllt die AGB Liste mit dem Inhalt der AGB datei ( AGB.txt )
    Private Sub FillAGB()
        Dim StringBuffer As String = ""
        ' FreeFile returns an unused file number, which is closed on both the normal and the error
        ' path.
        Dim I As Integer = FreeFile()
        Try
            Me.lstAGB.Items.Clear()
            FileOpen(I, AppPath + "agb.txt", OpenMode.Input, OpenAccess.Default, OpenShare.Default)
            ' The loop reads a line before testing EOF. On an empty file, the first LineInput
            ' reads past the end and throws. The Catch then closes the file and the list stays
            ' empty.
            Do
                Me.lstAGB.Items.Add(LineInput(I))
            Loop Until EOF(I)
            FileClose(I)
        Catch ex As Exception
            FileClose(I)
        End Try

    End Sub
    ' Füllt die Shopadressen Liste mit werten
    Private Sub FillShopadressList()
        Try
            Dim strBuffer As String = ""
            ' Padding source. Each label is extended with 30 minus its length spaces, so the value
            ' starts at character 30.
            Dim strBuffer2 As String = "                                                                     "
            Me.lstShopadress.Items.Clear()
            Me.lstShopadress.Items.Add("")
            strBuffer = "  Adresse:" : SetClientText(strBuffer, "/ClientText/Client/InfoAddress") : Me.lstShopadress.Items.Add(strBuffer)
            Me.lstShopadress.Items.Add("")
            ' "  Shop:" has 7 characters and gets 23 spaces. A localized label longer than 30
            ' characters makes the Substring length negative. The Catch below then ends the
            ' method, and that line and all later ones are never added.
            strBuffer = "  Shop:" : SetClientText(strBuffer, "/ClientText/Client/AddressName") : Me.lstShopadress.Items.Add(strBuffer + strBuffer2.Substring(0, 30 - strBuffer.Length) + classFilialeSettings.GeneralSettings.Firma)
            strBuffer = "Straße:" : SetClientText(strBuffer, "/ClientText/Client/AddressStreet") : Me.lstShopadress.Items.Add(strBuffer + strBuffer2.Substring(0, 30 - strBuffer.Length) + classFilialeSettings.GeneralSettings.Strasse)
            ' Postcode and city share one line, separated by a single space.
            strBuffer = "Ort:" : SetClientText(strBuffer, "/ClientText/Client/AddressZipCity") : Me.lstShopadress.Items.Add(strBuffer + strBuffer2.Substring(0, 30 - strBuffer.Length) + classFilialeSettings.GeneralSettings.PLZ + " " + classFilialeSettings.GeneralSettings.Ort)
            strBuffer = "Land:" : SetClientText(strBuffer, "/ClientText/Client/AddressCountry") : Me.lstShopadress.Items.Add(strBuffer + strBuffer2.Substring(0, 30 - strBuffer.Length) + classFilialeSettings.GeneralSettings.Land)
            Me.lstShopadress.Items.Add("")
            strBuffer = "Telefon:" : SetClientText(strBuffer, "/ClientText/Client/AddressFon") : Me.lstShopadress.Items.Add(strBuffer + strBuffer2.Substring(0, 30 - strBuffer.Length) + classFilialeSettings.GeneralSettings.Telefon)
            Me.lstShopadress.Items.Add("")
            strBuffer = "Email:" : SetClientText(strBuffer, "/ClientText/Client/AddressEmail") : Me.lstShopadress.Items.Add(strBuffer + strBuffer2.Substring(0, 30 - strBuffer.Length) + classFilialeSettings.GeneralSettings.eMail)
            strBuffer = "Web:" : SetClientText(strBuffer, "/ClientText/Client/AddressWeb") : Me.lstShopadress.Items.Add(strBuffer + strBuffer2.Substring(0, 30 - strBuffer.Length) + classFilialeSettings.GeneralSettings.Web)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Oeffnungszeiten()
        Dim strFTOeffnungszeiten1 As String = classFilialeSettings.GeneralSettings.FreierText1
        Dim strFTOeffnungszeiten2 As String = classFilialeSettings.GeneralSettings.FreierText2
        Dim strFTOeffnungszeiten3 As String = classFilialeSettings.GeneralSettings.FreierText3
        ' The tab is kept if at least one of the three free texts is non-empty. Disposing the page
        ' removes it from its tab control, so no empty opening-hours tab is shown.
        If strFTOeffnungszeiten1 = "" And strFTOeffnungszeiten2 = "" And strFTOeffnungszeiten3 = "" Then
            Me.tabÖffnungszeiten.Dispose()
        Else
            ' Two blank lines come before the texts, and each text gets its own line, so an empty
            ' middle text still leaves a blank line.
            Me.txtFreeText.Text = vbCrLf + vbCrLf + strFTOeffnungszeiten1 + vbCrLf + strFTOeffnungszeiten2 + vbCrLf + strFTOeffnungszeiten3
        End If
    End Sub

    Private Sub lstProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProduct.SelectedIndexChanged

    End Sub
End Class
