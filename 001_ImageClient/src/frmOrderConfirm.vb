''' <summary>
''' Shows the order basket before an order goes out, and works out its total. Load sets up the
''' visible options, the shop address and the localised texts. It clears the index and CD selections
''' and then calls CalcGesamtPreis. Every ticking of the index, CD or shipping box runs
''' CalcGesamtPreis again. That method rebuilds the grid and writes its results into shared state:
''' IndexCD(0), Handling(0) and pwPriceTotal. The colour box writes only gColorEnhance. OK closes
''' with DialogResult.OK, and Cancel just closes the form.
''' </summary>
Public Class frmOrderConfirm

    Private Sub frmOrderConfirm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Icon = ProgrammIcon
            Me.BackColor = gBackcolor

            ' The CD and index options are only ever made visible here, so otherwise they keep the
            ' visibility they had when the form was built.
            If IndexCD(0).CD = True Then chkDVD.Visible = True
            If IndexCD(0).IndexNoThumbs > 0 Then chkIndex.Visible = True

            Me.SplitContainerAuswahl.Panel1.BackColor = Color.White
            Me.SplitContainerAuswahl.Panel2.BackColor = gBackcolor
            Me.SplitContainerMain.Panel2.BackColor = gBackcolor

            Me.lblHeader.Text = "Warenkorb"

            Me.lblAbholtext.Text = classFilialeSettings.GeneralSettings.Abholtext
            Me.lblAbholtext.ForeColor = gTextFeldColor
            ' An exception from SetFormHeader is swallowed, so the header styling cannot abort the
            ' load.
            Try
                SetFormHeader(Me.panelHeader, Me.panelHeaderLogo, Me.LinkLabel1, Me.lblHeader)
            Catch ex As Exception
            End Try
            Try
                Me.LinkLabel1.Text = classFilialeSettings.GeneralSettings.Web
                ' The link data holds the web address, and LinkLabel1_LinkClicked passes it to
                ' Process.Start.
                Me.LinkLabel1.Links.Add(0, Me.LinkLabel1.Text.Length, classFilialeSettings.GeneralSettings.Web)
                Me.LinkLabel1.LinkColor = gLinkColor
                Me.LinkLabel1.TextAlign = gLinkContentAlignment
            Catch ex As Exception
            End Try
            FillShopadressList()

            ' Both flags are cleared before the first price run so that choices from an earlier
            ' order do not carry over. CalcGesamtPreis then sets them again from the checkboxes.
            IndexCD(0).IndexPrintSelected = False
            IndexCD(0).CDSelected = False

            ' The settings store their switches as -1 for on, which is the numeric value of True
            ' in VB.
            If classFilialeSettings.GeneralSettings.AutomatischeBildverbesserung = -1 Then
                CheckColorEnhance.Checked = True
            Else
                CheckColorEnhance.Checked = False
            End If

            If classFilialeSettings.GeneralSettings.Postversand = -1 Then
                chkPostversand.Visible = True
            Else
                chkPostversand.Visible = False
            End If

            ' This runs after chkPostversand has been made visible, because CalcGesamtPreis may
            ' hide it again.
            CalcGesamtPreis()

            ' Setting Checked to a value it already has raises no CheckedChanged, so the global is
            ' copied here to be sure it matches the box.
            gColorEnhance = CheckColorEnhance.Checked

        Catch ex As Exception
            ' Any setup error is shown to the user and ends the dialog with Abort.
            MsgBox(ex.Message)
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
        End Try

        ' Any exception from the text lookup is ignored, which leaves the texts already set.
        Try
            SetClientText(lblHeader.Text, "/ClientText/Client/OrderconfirmHeader")
            SetClientText(Label1.Text, "/ClientText/Client/BasketBasket")
            SetClientText(AnzahlBasket.HeaderText, "/ClientText/Client/NoOfPrints")
            SetClientText(PreisBasket.HeaderText, "/ClientText/Client/BasketPrice")
            SetClientText(FormatBasket.HeaderText, "/ClientText/Client/Format")
            SetClientText(lblGrundpreisText.Text, "/ClientText/Client/BasketBasePrice")
            SetClientText(lblRabattText.Text, "/ClientText/Client/OrderconfirmDiscount")
            SetClientText(lblTotalPrice.Text, "/ClientText/Client/BasketTotalPrice")
            SetClientText(lblVersandkostenText.Text, "/ClientText/Client/OrderconfirmShippingCost")
            SetClientText(lblZwischensummeText.Text, "/ClientText/Client/OrderconfirmSubtotal")
            SetClientText(lblVatText.Text, "/ClientText/Client/OrderconfirmVat")
            SetClientText(btnCancel.Text, "/ClientText/Client/Cancel")
            SetClientText(btnOkay.Text, "/ClientText/Client/OrderconfirmContinue")
            SetClientText(chkDVD.Text, "/ClientText/Client/CD")
            SetClientText(chkIndex.Text, "/ClientText/Client/Index")
            SetClientText(chkPostversand.Text, "/ClientText/Client/OrderconfirmShipping")
            SetClientText(CheckColorEnhance.Text, "/ClientText/Client/OrderconfirmColorEnhancement")

            SetClientText(Me.Text, "/ClientText/Client/Auftragszusammenfassung")
        Catch
        End Try

        ' This also runs when the load failed and the form was closed above.
        MOUSEDEFAULT()
    End Sub

    ''' <summary>
    ''' Fills the address box with fixed lines and blank separators, then adds each free text only
    ''' when it is set and non-empty.
    ''' </summary>
    Private Sub FillShopadressList()
        lstShopadress.Items.Clear()
        lstShopadress.Items.Add(classFilialeSettings.GeneralSettings.Firma)
        lstShopadress.Items.Add(classFilialeSettings.GeneralSettings.Strasse)
        lstShopadress.Items.Add(classFilialeSettings.GeneralSettings.PLZ + " " + classFilialeSettings.GeneralSettings.Ort)
        lstShopadress.Items.Add("")
        lstShopadress.Items.Add("Tel.: " & classFilialeSettings.GeneralSettings.Telefon)
        lstShopadress.Items.Add(classFilialeSettings.GeneralSettings.eMail)
        lstShopadress.Items.Add(classFilialeSettings.GeneralSettings.Web)
        lstShopadress.Items.Add("")

        If IsNothing(classFilialeSettings.GeneralSettings.FreierText1) = False Then
            If classFilialeSettings.GeneralSettings.FreierText1.Length > 0 Then
                lstShopadress.Items.Add(classFilialeSettings.GeneralSettings.FreierText1)
            End If
        End If
        If IsNothing(classFilialeSettings.GeneralSettings.FreierText2) = False Then
            If classFilialeSettings.GeneralSettings.FreierText2.Length > 0 Then
                lstShopadress.Items.Add(classFilialeSettings.GeneralSettings.FreierText2)
            End If
        End If
        If IsNothing(classFilialeSettings.GeneralSettings.FreierText3) = False Then
            If classFilialeSettings.GeneralSettings.FreierText3.Length > 0 Then
                lstShopadress.Items.Add(classFilialeSettings.GeneralSettings.FreierText3)
            End If
        End If
    End Sub

    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sums the products, index prints and CD, then applies the first-order discount to that
    ''' subtotal. Base price and shipping are added after the discount, so they are never
    ''' discounted. Example: products 20.00 and index 3.00 with a 10% discount give 23.00 - 2.30 =
    ''' 20.70; adding base 1.50 and shipping 4.00 gives 26.20.
    ''' </summary>
    Private Sub CalcGesamtPreis()
        Dim GP As Double
        Dim IndexPrints As Integer
        Dim i As Integer
        Dim Post As Boolean
        Dim ProduktToDisplay As String

        Try
            Post = False

            ' Anzeigeprodukte updaten
            FillProductDefinition()

            ' The grid is rebuilt from scratch because this method runs again on every checkbox
            ' change.
            gridBasket.Rows.Clear()

            ' Init all values
            panelRabatt.Visible = False
            lblGrundpreis.Visible = False
            lblGrundpreisText.Visible = False
            lblVersandkosten.Visible = False
            lblVersandkostenText.Visible = False
            ' The shipping cost is reset so that the maximum below is recomputed from the current
            ' products.
            Handling(0).Versandkosten = 0
            Handling(0).Versand = False

            ' Only products with prints count. Shipping is the highest cost among them, not their
            ' sum, so products at 3.50 and 5.00 give 5.00.
            For i = 0 To (MaxProductDefinition(SelectedService) - 1)
                If ProductDefinition(i, SelectedService).NoOfPrints > 0 Then
                    GP = GP + ProductDefinition(i, SelectedService).GesamtProduktpreis

                    If ProductDefinition(i, SelectedService).versandkostengruppe = "-1" Then
                        Post = True
                    End If

                    If Handling(0).Versandkosten < ProductDefinition(i, SelectedService).versandkosten Then
                        Handling(0).Versandkosten = ProductDefinition(i, SelectedService).versandkosten
                    End If
                    ProduktToDisplay = GetProduktname(i, SelectedService, True)
                    gridBasket.Rows.Add(ProduktToDisplay, ProductDefinition(i, SelectedService).NoOfPrints, GetCurrency(ProductDefinition(i, SelectedService).GesamtProduktpreis))

                End If

            Next

            ' When no counted product carries a shipping cost, the shop's default amount is used.
            If Handling(0).Versandkosten = 0 Then
                Handling(0).Versandkosten = classFilialeSettings.GeneralSettings.VersandkostenDefaultBetrag
            End If

            ' A single product in group "-1" makes shipping free and hides the shipping option.
            If Post = True Then
                Handling(0).Versandkosten = 0
                chkPostversand.Visible = False
            End If

            If chkIndex.Checked = True Then
                If IndexCD(0).IndexNoThumbs > 0 Then
                    IndexCD(0).IndexPrintSelected = True
                    ' The quotient is rounded up, so 25 images at 12 thumbnails per sheet give
                    ' 3 index prints and 24 images give 2. The IndexNoThumbs > 0 check above
                    ' keeps this from dividing by zero.
                    IndexPrints = Math.Ceiling(maxImagesOrder / IndexCD(0).IndexNoThumbs)
                    GetIndexTotalPrice(IndexPrints)
                    GP = GP + IndexCD(0).TotalIndexPrice
                    gridBasket.Rows.Add("Indexprint", IndexPrints, IndexCD(0).TotalIndexPrice)
                End If
            Else
                IndexCD(0).IndexPrintSelected = False
            End If

            If chkDVD.Checked = True Then
                IndexCD(0).CDSelected = True
                GP = GP + IndexCD(0).CDBasePrice
                gridBasket.Rows.Add("CD/DVD", "1", IndexCD(0).CDBasePrice)
            Else
                IndexCD(0).CDSelected = False
            End If


            ' ProductTotal keeps the amount before the discount, with index and CD included.
            pwPriceTotal.ProductTotal = GP
            pwPriceTotal.RabattErstbestellung = 0
            pwPriceTotal.RabattInProzent = classFilialeSettings.GeneralSettings.RabattErstbestellung
            ' The discount is a percentage of products, index and CD. For example, 10 on 23.00
            ' gives 2.30.
            If classFilialeSettings.GeneralSettings.RabattErstbestellung > 0 Then
                pwPriceTotal.RabattErstbestellung = GP * classFilialeSettings.GeneralSettings.RabattErstbestellung / 100
                panelRabatt.Visible = True
                lblZwischensumme.Text = GetCurrency(GP)
                lblRabatt.Text = GetCurrency(pwPriceTotal.RabattErstbestellung)
                GP = GP - pwPriceTotal.RabattErstbestellung
                ' When the discount panel shows, the total panel moves below it; otherwise the
                ' total panel takes its place.
                panelGesamtsumme.Top = panelRabatt.Top + panelRabatt.Height
            Else
                panelGesamtsumme.Top = panelRabatt.Top
            End If
            ' The base handling price is added only when it is not zero.
            If Not Handling(0).Price = 0.0R Then
                lblGrundpreis.Text = GetCurrency(Handling(0).Price)
                GP = GP + Handling(0).Price
                lblGrundpreis.Visible = True
                lblGrundpreisText.Visible = True
            End If

            ' Shipping is charged only when the box is ticked, and Handling(0).Versand records
            ' that choice.
            If chkPostversand.Checked = True Then
                Handling(0).Versand = True
                lblVersandkosten.Text = GetCurrency(Handling(0).Versandkosten)
                GP = GP + Handling(0).Versandkosten
                lblVersandkosten.Visible = True
                lblVersandkostenText.Visible = True
            End If


            Try
                ' If formatting or the VAT calculation fails here, pwPriceTotal.Total is still
                ' stored below.
                pwPriceTotal.Vat = CalcVat(GP)
                lblVat.Text = GetCurrency(pwPriceTotal.Vat)
                lblGesamtPreis.Text = GetCurrency(GP)

            Catch ex As Exception

            End Try

            pwPriceTotal.Total = GP

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns the VAT contained in a gross amount rather than adding VAT on top. For example,
    ''' 119.00 at a rate of 19 gives 119 / 119 * 19 = 19.00.
    ''' </summary>
    Public Function CalcVat(ByVal Subtotal As Double) As Double
        Dim Vatrate As Double = classFilialeSettings.GeneralSettings.Vat

        CalcVat = Subtotal / (100 + Vatrate) * Vatrate

    End Function
    ''' <summary>
    ''' Prices index sheets as one at the base price plus each further sheet at the follow price.
    ''' For example, 3 sheets at base 2.00 and follow 1.00 give 2.00 + 2 * 1.00 = 4.00. The result
    ''' goes to IndexCD(0).TotalIndexPrice, and CalcGesamtPreis reads it from there.
    ''' </summary>
    Private Sub GetIndexTotalPrice(ByVal IndexPrints As Integer)
        Try
            Dim NoOfFollowPrints As Double


            IndexCD(0).NoOfIndexprints = IndexPrints


            IndexCD(0).TotalIndexPrice = IndexCD(0).IndexBasePrice

            If IndexPrints > 1 Then
                ' This variable holds the cost of the follow sheets, not their count.
                NoOfFollowPrints = IndexCD(0).FollowIndexPrice * (IndexPrints - 1)
                IndexCD(0).TotalIndexPrice = IndexCD(0).TotalIndexPrice + NoOfFollowPrints
            End If

        Catch ex As Exception
            MainExeptionLog(Me.Name & "GetIndexTotalPrice", ex.ToString)
        End Try

    End Sub

    Private Sub chkIndex_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIndex.CheckedChanged
        CalcGesamtPreis()
    End Sub

    Private Sub chkDVD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDVD.CheckedChanged
        CalcGesamtPreis()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmOrderConfirm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the button panel centred across the width of Panel2.
        panelButtons.Left = (SplitContainerAuswahl.Panel2.Width - panelButtons.Width) / 2
    End Sub

    Private Sub CheckColorEnhance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckColorEnhance.CheckedChanged
        ' Only the global changes here, because colour enhancement does not affect the price, so
        ' no new price run is needed.
        gColorEnhance = CheckColorEnhance.Checked
    End Sub

    Private Sub chkPostversand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPostversand.CheckedChanged
        CalcGesamtPreis()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Opens the stored link data through the shell, and any failure is ignored.
            Dim sInfo As New System.Diagnostics.ProcessStartInfo(e.Link.LinkData.ToString)
            System.Diagnostics.Process.Start(sInfo)
        Catch ex As Exception
        End Try
    End Sub
End Class
