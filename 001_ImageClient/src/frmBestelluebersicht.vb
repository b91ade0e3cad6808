' Builds and edits the basket of ordered prints and then hands the finished order on for upload.
' Each time the form becomes visible, every image in pwImages that carries a product is moved into
' a new pwImagesOrder entry: its file is copied or re-encoded into the Order folder and its choice
' is cleared. The grid is then rebuilt, and a timer and background worker chain creates missing
' thumbnails one row at a time. Rows ticked in the Mark column are the targets of the group,
' category and format combo boxes, the print count and the fit checkbox, and each of these
' re-renders previews and prices. All state is shared through module-level arrays and counters
' such as pwImages, pwImagesOrder, maxImagesOrder and aktBGWGridIndex, plus the four fields below.
Imports System.IO
Imports Leadtools
Imports Leadtools.Codecs

Public Class frmBestelluebersicht

    ''' <summary>
    ''' Index into pwImages of the image whose thumbnail is being built. The timer tick sets it
    ''' before starting the worker, and DoWork and RunWorkerCompleted read it, so it must not change
    ''' while the worker runs.
    ''' </summary>
    Dim aktPWIndexFromGridIndex As Integer = 0
    ''' <summary>
    ''' Index into pwImagesOrder that belongs to the same row as aktPWIndexFromGridIndex. It is set
    ''' together with it in the tick and used for the file path and the preview.
    ''' </summary>
    Dim aktPWOrderIndexFromGridIndex As Integer = 0
    ''' <summary>
    ''' Once true, the thumbnail chain stops: the tick and the completion handler both return early.
    ''' It is only set when the tick itself throws, and nothing here sets it back.
    ''' </summary>
    Dim CancleCreateThumb As Boolean = False
    ''' <summary>
    ''' Gate for cboFormat_SelectedValueChanged. It is false while the combos are filled from a
    ''' row's stored product, so that rebuilding them does not write that format back onto every
    ''' marked row.
    ''' </summary>
    Dim bActSelBestellungen As Boolean = True

    ''' <summary>
    ''' Applies colours and the resolution column style, fills the product group list and then loads
    ''' the client texts. The two Try blocks are separate, so the texts are still applied if the
    ''' layout block fails part way.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            BackColor = gBackcolor
            Panel1.BackColor = gBackcolor
            Me.panelProgress.BackColor = gHeaderBackColorColor
            Me.lblProgress.ForeColor = gHeaderTextColor

            SplitContainerAuswahl.BackColor = gBackcolor
            SplitContainerAuswahl.Panel1.BackColor = gBackcolor
            SplitContainerAuswahl.Panel2.BackColor = gBackcolor

            SplitContainerGridBestellung.BackColor = gBackcolor
            SplitContainerGridBestellung.Panel1.BackColor = gBackcolor
            SplitContainerGridBestellung.Panel2.BackColor = gBackcolor

            gridBestellung.Columns(GridCols.Auflösung).DefaultCellStyle.WrapMode = DataGridViewTriState.True
            gridBestellung.Columns(GridCols.Auflösung).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' The base price label and field are only shown for a non-zero handling price.
            ' Otherwise they keep their designer visibility.
            If Not Handling(0).Price = 0.0 Then
                txtBasePrice.Visible = True
                txtBasePrice.Text = modpwPriceProducts.GetCurrency(Handling(0).Price)
                lblBasePrice.Visible = True

            End If

            Try

                lblFormat.ForeColor = gTextFeldColor
                lblAnzahl.ForeColor = gTextFeldColor
                lblProduktgruppe.ForeColor = gTextFeldColor
                lblKategorie.ForeColor = gTextFeldColor
                chkFit.ForeColor = gTextFeldColor
                GroupBox1.BackColor = gBackcolor
                GroupBox1.ForeColor = gTextFeldColor


                ' SetProduktgruppe selects the first group it finds. The group's
                ' SelectedIndexChanged handler then fills the categories and formats.
                SetProduktgruppe()

                ' With no groups at all, only the format list is used. SetFormat with empty
                ' strings matches nodes whose Produktgruppe and Kategorie attributes are empty or
                ' missing, because missing attributes default to "" and "".ToLower equals "".
                If cboProduktgruppe.Items.Count = 0 Then
                    lblProduktgruppe.Visible = False
                    cboProduktgruppe.Visible = False
                    cboKategorie.Visible = False
                    lblKategorie.Visible = False
                    SetFormat("", "", "")

                End If


            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try
        Try

            SetClientText(Me.Label1.Text, "/ClientText/Client/BasketBasket")
            SetClientText(Me.lblAnzahl.Text, "/ClientText/Client/NoOfPrints")
            SetClientText(Me.lblBasePrice.Text, "/ClientText/Client/BasketBasePrice")
            SetClientText(Me.lblFormat.Text, "/ClientText/Client/Format")
            SetClientText(Me.lblKategorie.Text, "/ClientText/Client/Category")
            SetClientText(Me.lblProduktgruppe.Text, "/ClientText/Client/Productgroup")
            SetClientText(Me.lblProgress.Text, "/ClientText/Client/lblProgress")
            SetClientText(Me.lblTotalPrice.Text, "/ClientText/Client/BasketTotalPrice")
            SetClientText(Me.gridAnzahl.HeaderText, "/ClientText/Client/NoOfPrints")
            SetClientText(Me.gridAnzahlBasket.HeaderText, "/ClientText/Client/NoOfPrints")
            SetClientText(Me.gridAuflösung.HeaderText, "/ClientText/Client/BasketResolution")
            SetClientText(Me.gridAuswählen.HeaderText, "/ClientText/Client/BasketSelect")
            SetClientText(Me.gridDateiname.HeaderText, "/ClientText/Client/BasketSelectFilename")
            SetClientText(Me.gridFormat.HeaderText, "/ClientText/Client/Format")
            SetClientText(Me.gridFormatBasket.HeaderText, "/ClientText/Client/Format")
            SetClientText(Me.gridPreis.HeaderText, "/ClientText/Client/BasketPrice")
            SetClientText(Me.gridPreisBasket.HeaderText, "/ClientText/Client/BasketPrice")
            SetClientText(Me.gridThumb.HeaderText, "/ClientText/Client/BasketThumb")
            SetClientText(Me.btnAbbrechen.Text, "/ClientText/Client/BasketCancelOrder")
            SetClientText(Me.btnDel.Text, "/ClientText/Client/BasketDelProduct")
            SetClientText(Me.btnFinish.Text, "/ClientText/Client/BasketContinue")
            SetClientText(Me.btnSelect.Text, "/ClientText/Client/BasketSelectAll")
            SetClientText(Me.chkFit.Text, "/ClientText/Client/Fit")
            SetClientText(Me.cmdSelectImages.Text, "/ClientText/Client/BasketAddImages")
            SetClientText(Me.GroupBox1.Text, "/ClientText/Client/SelectFormat")

        Catch
        End Try


    End Sub


    ''' <summary>
    ''' Hiding the form raises VisibleChanged with Visible false, and that path only hides the
    ''' progress panel. The next showing then transfers any newly chosen products.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectImages.Click


        Me.Visible = False

    End Sub


    ''' <summary>
    ''' Column 0 is ignored. Columns from 2 up toggle the Mark cell, so only column index 1 opens
    ''' the edit dialog. The pwIndex cell of a row holds its index into pwImagesOrder, not into
    ''' pwImages.
    ''' </summary>
    Private Sub gridBestellung_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridBestellung.CellContentClick
        Try
            ' sender is typed as Object, so currentrow and currentcell are resolved late-bound at
            ' run time.
            Dim index As Integer = sender.currentrow.index

            Dim Cell As DataGridViewCell

            If sender.currentcell.columnindex = 0 Then
                Return
            End If

            If sender.currentcell.columnindex >= 2 Then
                Cell = gridBestellung.Rows(index).Cells(GridCols.Mark)
                ' Unmarking only clears the tick. Marking also loads that row's stored group,
                ' category and format into the combos, so the user sees the row's current product.
                If Cell.Value Then
                    Cell.Value = False
                Else
                    Cell.Value = True
                    Try

                        Cell = gridBestellung.Rows(index).Cells(GridCols.pwIndex)


                        Dim pwImagesIndex As Integer = Cell.Value
                        ' The flag goes off while the combos are set. The cboFormat change raised
                        ' by SetFormat would otherwise run ActSelectedBestellungen and copy this
                        ' format onto all other marked rows. The order is group text first, then
                        ' categories for that group, then formats for group and category, with the
                        ' stored values as preferred selections.
                        bActSelBestellungen = False
                        If pwImagesOrder(pwImagesIndex).Produkt.Produktgruppe.Length > 0 Then
                            cboProduktgruppe.Text = pwImagesOrder(pwImagesIndex).Produkt.Produktgruppe
                        End If
                        SetKategorie(pwImagesOrder(pwImagesIndex).Produkt.Produktgruppe, pwImagesOrder(pwImagesIndex).Produkt.Kategorie)
                        SetFormat(pwImagesOrder(pwImagesIndex).Produkt.Produktgruppe, pwImagesOrder(pwImagesIndex).Produkt.Kategorie, pwImagesOrder(pwImagesIndex).Produkt.Formatname)
                        bActSelBestellungen = True
                    Catch ex As Exception

                    End Try


                End If
                Return
            End If

            Cell = gridBestellung.Rows(index).Cells(GridCols.pwIndex)

            ' The order index is passed to frmEditImageProdukt through the globals
            ' gEditpwImagexOrdersIndex and aktpwImagesOrder. Both are set before the dialog is
            ' created.
            gEditpwImagexOrdersIndex = Cell.Value


            aktpwImagesOrder = True
            MOUSEWAIT()
            Dim frmEditImageProdukt As New frmEditImageProdukt()
            ' On OK the row is refreshed from the edited order entry: preview image, format, print
            ' count and resolution. A combined product text then replaces the format cell.
            If frmEditImageProdukt.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Non-empty group, category and format are joined with line breaks, and empty
                ' parts are skipped. For example, group "Poster", category "" and format "A3" give
                ' "Poster" + newline + "A3".
                Dim strProduktText As String = ""

                Cell = gridBestellung.Rows(index).Cells(GridCols.Image)
                Cell.Value = pwImagesOrder(gEditpwImagexOrdersIndex).ImThumbnailPrev

                ' formatname
                Cell = gridBestellung.Rows(index).Cells(GridCols.Format)
                Cell.Value = pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Formatname


                Cell = gridBestellung.Rows(index).Cells(GridCols.NoOfPrints)
                Cell.Value = pwImagesOrder(gEditpwImagexOrdersIndex).NoOfPrintsPerImage
                SetAuflösung(Me, index, gEditpwImagexOrdersIndex)

                Try

                    If pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Produktgruppe.Length > 0 Then
                        strProduktText = pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Produktgruppe
                    End If
                    If pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Kategorie.Length > 0 Then
                        If strProduktText.Length > 0 Then
                            strProduktText = strProduktText & vbNewLine
                        End If
                        strProduktText = strProduktText & pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Kategorie
                    End If
                    If pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Formatname.Length > 0 Then
                        If strProduktText.Length > 0 Then
                            strProduktText = strProduktText & vbNewLine
                        End If
                        strProduktText = strProduktText & pwImagesOrder(gEditpwImagexOrdersIndex).Produkt.Formatname
                    End If


                Catch ex As Exception

                End Try

                Cell = gridBestellung.Rows(index).Cells(GridCols.Format)
                Cell.Value = strProduktText

                ' The total is recalculated because the edit may have changed the product or the
                ' count.
                CalcGesamtPreis(Me)

            End If


        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Select-all works as a toggle keyed on the first row. index is still 0 here, so row 0's tick
    ''' decides and every row gets its inverse. If row 0 is ticked, all rows become unticked
    ''' whatever they were. On an empty grid Rows(0) throws and nothing changes.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim index As Integer

        Dim Cell As System.Windows.Forms.DataGridViewCell
        Try
            Cell = gridBestellung.Rows(index).Cells(GridCols.Mark)
            Dim Selected As Boolean
            If Cell.Value Then
                Selected = False
            Else
                Selected = True
            End If
            For index = 0 To Me.gridBestellung.Rows.Count - 1
                Cell = gridBestellung.Rows(index).Cells(GridCols.Mark)
                Cell.Value = Selected
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        Try
            FrmInfo.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marked order entries are blanked and flagged Deleted instead of being removed, so
    ''' maxImagesOrder and all indices stay valid. GridBestellungAufbauen then rebuilds the grid
    ''' from the array.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles btnDel.Click
        Try

            Dim Meldung As String = "Möchten Sie wirklich die ausgewälten Produkte löschen?"
            ' Meldung holds a default text and is handed to SetClientText with the key before it
            ' is shown.
            SetClientText(Meldung, "/ClientText/Client/BasketDeleteProduct")

            If MsgBox(Meldung, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim index As Integer
                Dim Cell As DataGridViewCell
                Try
                    For index = 0 To Me.gridBestellung.Rows.Count - 1
                        Cell = gridBestellung.Rows(index).Cells(GridCols.Mark)

                        If Cell.Value Then
                            Cell = gridBestellung.Rows(index).Cells(GridCols.pwIndex)
                            pwImagesOrder(Cell.Value).Produkt.Formatname = ""
                            pwImagesOrder(Cell.Value).Produkt.ProduktID = ""
                            pwImagesOrder(Cell.Value).NoOfPrintsPerImage = 0
                            pwImagesOrder(Cell.Value).Deleted = True
                        End If
                    Next
                Catch ex As Exception

                End Try
                GridBestellungAufbauen(Me)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs on a worker thread and uses only the two index fields set by the tick. It checks the
    ''' source index against MaxpwImagesIndex and requires the order entry's copied file path, then
    ''' creates the thumbnail from that copied file if the source image has none yet.
    ''' </summary>
    Private Sub BackgroundWorkerCreateThumb_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerCreateThumb.DoWork


        Try
            If aktPWIndexFromGridIndex >= MaxpwImagesIndex Then
                MainExeptionLog(Me.Name & " BackgroundWorkerCreateThumb_DoWork pwImagesIndex ungültig", aktPWIndexFromGridIndex.ToString)
                Return
            End If
            ' InternalFullPath is only filled after the file reached the Order folder in
            ' VisibleChanged, so an empty path means that copy never succeeded.
            If pwImagesOrder(aktPWOrderIndexFromGridIndex).InternalFullPath.Length = 0 Then
                MainExeptionLog(Me.Name & " BackgroundWorkerCreateThumb_DoWork pwImages(pwImagesIndex).DestinationPath.Length=0", "")
                Return
            End If

            If Not pwImages(aktPWIndexFromGridIndex).ThumbCreated Then
                CreateThumbnail(aktPWIndexFromGridIndex, pwImagesOrder(aktPWOrderIndexFromGridIndex).InternalFullPath)

            End If
        Catch ex As Exception
            MainExeptionLog(Me.Name & " AddThumbsToControl BackgroundWorkerCreateThumb_DoWork ex", ex.ToString)
            MainExeptionLog(Me.Name & " AddThumbsToControl  BackgroundWorkerCreateThumb_DoWork CancleCreateThumb ", "  index = " & aktPWIndexFromGridIndex.ToString)
        End Try



    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork. It renders the row's preview from the product size, puts
    ''' it into the Image cell of row aktBGWGridIndex, and then re-arms the timer for the next row.
    ''' Failures in rendering are swallowed, so the chain still advances.
    ''' </summary>
    Private Sub BackgroundWorkerCreateThumb_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerCreateThumb.RunWorkerCompleted


        Try
            If CancleCreateThumb Then
                Return
            End If


            Try
                Dim Cell As DataGridViewCell

                Cell = gridBestellung.Rows(aktBGWGridIndex).Cells(GridCols.Image)

                Try
                    Dim px, py As Integer
                    Dim nFactors As Double

                    ' The same preview sequence is used throughout this form: GetWithHeight yields
                    ' px and py for the product, CalThumbForImageOrder prepares the order entry,
                    ' and then either VB_FitImage or VB_ImageFill runs, depending on the entry's
                    ' Fit flag.
                    GetWithHeight(pwImagesOrder(aktPWOrderIndexFromGridIndex).Produkt, px, py)


                    CalThumbForImageOrder(aktPWOrderIndexFromGridIndex)

                    If pwImagesOrder(aktPWOrderIndexFromGridIndex).Fit Then
                        If pwImages(aktPWIndexFromGridIndex).imThumbnailOrg.Width > pwImages(aktPWIndexFromGridIndex).imThumbnailOrg.Height Then
                            nFactors = 160 / pwImages(aktPWIndexFromGridIndex).imThumbnailOrg.Width
                        Else
                            nFactors = 160 / pwImages(aktPWIndexFromGridIndex).imThumbnailOrg.Height
                        End If
                        VB_FitImage(pwImagesOrder(aktPWOrderIndexFromGridIndex).ImThumbnailPrev, px, py)
                    Else
                        VB_ImageFill(aktPWOrderIndexFromGridIndex, px, py)
                    End If
                Catch
                End Try

                Cell.Value = pwImagesOrder(aktPWOrderIndexFromGridIndex).ImThumbnailPrev
            Catch
            End Try

            ' The chain advances only after a completion, so at most one thumbnail is built at a
            ' time. The bound is maxImagesOrder, the count of order entries, and the next tick
            ' scans forward from the new index.
            If aktBGWGridIndex < maxImagesOrder - 1 Then
                aktBGWGridIndex = aktBGWGridIndex + 1
                timerCreateThumb.Start()
            End If
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' The timer is stopped at once so that each Start gives a single tick. The cycle is tick,
    ''' RunWorkerAsync, DoWork, RunWorkerCompleted, Start, and so on.
    ''' </summary>
    Private Sub timerCreateThumb_Tick(sender As Object, e As System.EventArgs) Handles timerCreateThumb.Tick
        timerCreateThumb.Stop()

        Try
            If CancleCreateThumb Then
                Return
            End If
            ' If a worker is still running, cancellation is requested and the timer is started
            ' again to check on the next tick. No new work is queued meanwhile.
            If BackgroundWorkerCreateThumb.IsBusy Then
                BackgroundWorkerCreateThumb.CancelAsync()
                timerCreateThumb.Start()
            Else

                Dim Cell As System.Windows.Forms.DataGridViewCell
                Dim index As Integer

                ' Scans from aktBGWGridIndex for the first row whose source image has no
                ' thumbnail. The row maps to an order entry through its pwIndex cell and then to
                ' pwImages through pwImagesIndex. Example: with rows 0 to 4, a start of 2 and row
                ' 3 as the first without a thumbnail, row 3 is chosen. If none is found, the timer
                ' stays stopped and the chain ends.
                For index = aktBGWGridIndex To Me.gridBestellung.Rows.Count - 1
                    Cell = gridBestellung.Rows(index).Cells(GridCols.pwIndex)
                    aktPWIndexFromGridIndex = pwImagesOrder(Cell.Value).pwImagesIndex


                    If Not pwImages(aktPWIndexFromGridIndex).ThumbCreated Then
                        aktBGWGridIndex = index
                        ' Both index fields are set before RunWorkerAsync because DoWork reads
                        ' them. The Return keeps this to one worker per tick.
                        aktPWOrderIndexFromGridIndex = Cell.Value
                        BackgroundWorkerCreateThumb.RunWorkerAsync()

                        Return

                    End If


                Next

            End If
        Catch ex As Exception
            MainExeptionLog(Me.Name & "timerCreateThumb_Tick loadthumb", ex.ToString)
            MainExeptionLog(Me.Name & "timerCreateThumb_Tick CancleCreateThumb", CancleCreateThumb.ToString)
            ' Any exception here stops the thumbnail chain for the rest of this form's life.
            CancleCreateThumb = True
        End Try

    End Sub

    Private Sub SplitContainerAuswahl_SplitterMoved(sender As System.Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainerAuswahl.SplitterMoved
        ResizeBestellübersicht()
    End Sub

    ''' <summary>
    ''' Keeps a 3 pixel margin around PanelRechts (width minus 6) and centres the help button and
    ''' Panel2. The / gives a Double that is rounded to even on assignment. Example: panel 200 and
    ''' button 75 give 62.5, so Left becomes 62.
    ''' </summary>
    Private Sub ResizeBestellübersicht()
        PanelRechts.Left = 3
        PanelRechts.Top = 3
        PanelRechts.Width = SplitContainerAuswahl.Panel2.Width - 6
        gridBasket.Width = PanelRechts.Width



        btnHelp.Left = (PanelRechts.Width - btnHelp.Width) / 2

        Label1.Visible = True

        Panel2.Left = (PanelRechts.Width - Panel2.Width) / 2


    End Sub

    ''' <summary>
    ''' The order only goes ahead after both the confirmation and the address dialog return OK.
    ''' Cancelling either one leaves the basket as it is.
    ''' </summary>
    Private Sub btnFinish_Click(sender As System.Object, e As System.EventArgs) Handles btnFinish.Click

        Try
            Dim frmOrderConfirm As New frmOrderConfirm
            Dim FrmAdresse As FrmAdresse

            If frmOrderConfirm.ShowDialog() = DialogResult.OK Then


                FrmAdresse = New FrmAdresse
                If FrmAdresse.ShowDialog() = DialogResult.OK Then

                    ' Default shop ID with the branch ID. For shipping with a shop ID
                    ' set, both are replaced. A non-numeric shop ID throws in CLng before the
                    ' branch is changed, so both defaults stay.
                    Dim OrderShopID As Long = ShopID
                    Dim OrderFilialeID As String = classFilialeSettings.GeneralSettings.FilialeID
                    If Handling(0).Versand Then
                        Try
                            If classFilialeSettings.GeneralSettings.VersandShopId.Length > 0 Then
                                OrderShopID = CLng(classFilialeSettings.GeneralSettings.VersandShopId)
                                OrderFilialeID = classFilialeSettings.GeneralSettings.VersandFilialeID
                            End If
                        Catch

                        End Try
                    End If
                    ' The order number is fetched with the shop and branch chosen above, and
                    ' gOrderNumber then holds it for the later steps.
                    gOrderNumber = GetAuftragsnummer(OrderShopID, OrderFilialeID, 0)
                    panelProgress.Visible = True
                    ' Without its order file the order is not sent; it stays in the overview.
                    If Not OrderInfo(True, Me.ProgressBar1, True) Then
                        panelProgress.Visible = False
                        Return
                    End If
                    ' The shown total is reset to a zero amount before the main selection form is
                    ' hidden.
                    txtTotalPrice.Text = GetCurrency(0.0)

                    frmMainAuswahl.Hide()

                    ' The upload dialog is modal. When it closes, End stops the whole application,
                    ' so this form is never returned to after a successful order.
                    ftpClientUpload.ShowDialog()

                    End
                End If
            End If

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Cancels the whole order: once confirmed, InitPWImages resets the image data and End then
    ''' stops the application.
    ''' </summary>
    Private Sub btnAbbrechen_Click(sender As System.Object, e As System.EventArgs) Handles btnAbbrechen.Click
        Try


            Dim Meldung As String = "Möchten Sie Ihre Bestellung abbrechen?"
            SetClientText(Meldung, "/ClientText/Client/BasketCancelOrder")

            If MsgBox(Meldung, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then


                Call InitPWImages()


                End


            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs on every showing, when Visible becomes true. It moves newly chosen products from
    ''' pwImages into pwImagesOrder, builds the grid and starts the thumbnail chain. A hide only
    ''' reaches the panel reset at the end.
    ''' </summary>
    Private Sub frmBestelluebersicht_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        Try
            If Me.Visible Then
                Try
                    MainExeptionLog(Me.Name & " frmBestelluebersicht_Enter ", "")
                    ' The maximum is MaxpwImagesIndex - 1 to match the values of i, which run from
                    ' 0 to MaxpwImagesIndex - 1.
                    ProgressBar1.Maximum = MaxpwImagesIndex - 1

                    Me.panelProgress.Visible = True
                    Dim i As Integer

                    For i = 0 To MaxpwImagesIndex - 1

                        Dim blnFound As Boolean = False
                        Try

                            ' Only images with HasProduct set and a non-empty ProduktID are
                            ' transferred. All other images skip to the reset below.
                            If pwImages(i).HasProduct And Not pwImages(i).Produkt.ProduktID.Length = 0 Then
                                Dim j As Integer
                                For j = 0 To maxImagesOrder - 1
                                    ' An existing entry counts as a match when it has the same
                                    ' ProduktID, the same source index and the Farbe colour value.
                                    ' A match is revived by clearing Deleted, so the product is
                                    ' not added twice. Example: image 3 with product X, earlier
                                    ' deleted as entry 7, gets entry 7 back.
                                    If pwImagesOrder(j).Produkt.ProduktID = pwImages(i).Produkt.ProduktID And pwImagesOrder(j).pwImagesIndex = i Then
                                        If pwImagesOrder(j).FarbWert = FarbWerte.Farbe Then
                                            blnFound = True
                                            pwImagesOrder(j).Deleted = False
                                            Exit For
                                        End If
                                    End If
                                Next
                                If Not blnFound Then
                                    ' The new entry is written at slot maxImagesOrder, but the
                                    ' counter only rises after the file step succeeds. After a
                                    ' failure the same slot is written over by the next image.
                                    pwImagesOrder(maxImagesOrder).NoOfPrintsPerImage = pwImages(i).NoOfPrintsPerImage
                                    pwImagesOrder(maxImagesOrder).Produkt = pwImages(i).Produkt
                                    pwImagesOrder(maxImagesOrder).pwImagesIndex = i
                                    pwImagesOrder(maxImagesOrder).Fit = pwImages(i).fit


                                    GetExifData_GetManufacturerNET(pwImages(i).SrcImagePath, i)
                                    Dim px, py As Integer
                                    Try
                                        Dim nFactors As Double

                                        ' px and py stay 0 if this block throws before
                                        ' GetWithHeight sets them, and they are reused for
                                        ' GetDefaultCropArea below.
                                        GetWithHeight(pwImagesOrder(maxImagesOrder).Produkt, px, py)


                                        CalThumbForImageOrder(maxImagesOrder)

                                        If pwImagesOrder(maxImagesOrder).Fit Then
                                            If pwImages(i).imThumbnailOrg.Width > pwImages(i).imThumbnailOrg.Height Then
                                                nFactors = 160 / pwImages(i).imThumbnailOrg.Width
                                            Else
                                                nFactors = 160 / pwImages(i).imThumbnailOrg.Height
                                            End If
                                            VB_FitImage(pwImagesOrder(maxImagesOrder).ImThumbnailPrev, px, py)
                                        Else
                                            VB_ImageFill(maxImagesOrder, px, py)
                                        End If
                                    Catch ex As Exception

                                    End Try


                                    Try


                                        Dim FileName As String
                                        ' The file name is the order index padded to five digits,
                                        ' so entry 12 becomes "00012.jpg". Larger indices keep all
                                        ' their digits. Each entry has its own name, so entries
                                        ' never share a file.
                                        FileName = maxImagesOrder.ToString("00000") & ".jpg"
                                        ' JPEG sources are copied with overwrite, and the
                                        ' attributes are set to Normal so that a read-only flag
                                        ' from the source does not carry over. Other formats are
                                        ' loaded through LEADTOOLS RasterCodecs and saved as JPEG
                                        ' by LeadSaveStamp with JPGBestQuality.
                                        If IsImageJPG(pwImages(i).SrcImagePath) Then
                                            File.Copy(pwImages(i).SrcImagePath, ApplicationLocalDataPath & "Order\" & FileName, True)
                                            IO.File.SetAttributes(ApplicationLocalDataPath & "Order\" & FileName, FileAttributes.Normal)
                                        Else
                                            Dim codecs1 As RasterCodecs
                                            Dim image1 As RasterImage
                                            codecs1 = New Leadtools.Codecs.RasterCodecs()
                                            image1 = codecs1.Load(pwImages(i).SrcImagePath)

                                            If LeadSaveStamp(image1, ApplicationLocalDataPath & "Order\" & FileName, JPGBestQuality) Then


                                            Else
                                                ' A False from LeadSaveStamp becomes an IOException,
                                                ' so the catch below treats it like a failed copy.
                                                Throw New IO.IOException("LeadSaveStamp " & FileName)
                                            End If
                                            ' Errors while disposing are swallowed, so a file that
                                            ' was already saved still counts as a success.
                                            Try
                                                image1.DisableEvents()
                                                image1.Dispose()
                                                codecs1.Dispose()
                                            Catch

                                            End Try
                                        End If


                                        ' The path is recorded only after the file exists, and
                                        ' DoWork refuses entries whose path is empty.
                                        pwImagesOrder(maxImagesOrder).InternalFullPath = ApplicationLocalDataPath & "Order\" & FileName
                                        pwImagesOrder(maxImagesOrder).InternalFilename = FileName

                                        GetDefaultCropArea(maxImagesOrder, px, py)

                                        ' The counter rises last, so an entry only becomes part of
                                        ' the order once its file, path and crop area are all set.
                                        maxImagesOrder = maxImagesOrder + 1

                                    Catch ex As Exception
                                        ' The image keeps its choice, so it is not lost and the
                                        ' next showing tries again.
                                        MainExeptionLog(Me.Name & " frmBestelluebersicht_VisibleChanged Datei", ex.ToString)
                                        Continue For
                                    End Try


                                End If
                            End If
                            ' Clearing the product on the source image makes sure the next showing
                            ' does not add it again. Images without a product pass here too, and
                            ' for them the reset changes nothing.
                            pwImages(i).HasProduct = False
                            pwImages(i).Selected = False
                            pwImages(i).Produkt.Formatname = ""
                            pwImages(i).Produkt.ProduktID = ""
                            pwImages(i).NoOfPrintsPerImage = 0

                            ProgressBar1.Value = i
                            ' DoEvents lets the progress bar repaint during the loop. It also
                            ' processes other queued UI events before the loop goes on.
                            Application.DoEvents()
                        Catch ex As Exception
                            MainExeptionLog(Me.Name & " frmBestelluebersicht_VisibleChanged Exception", ex.ToString)
                        End Try


                    Next i
                Catch ex As Exception
                    MainExeptionLog(Me.Name & " frmBestelluebersicht_VisibleChanged Exception", ex.ToString)
                End Try

                'Bilder aufbauen
                GridBestellungAufbauen(Me)

                ' The chain starts at the current value of aktBGWGridIndex, which this handler
                ' does not reset.
                timerCreateThumb.Start()
            End If
            ' The progress panel is hidden on both paths, after a showing and after a hide.
            panelProgress.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies the spinner value to every marked row, both to the grid cell and to the order entry.
    ''' It then recalculates that row's price with SetPreis and finally the total. If no row is
    ''' marked, it shows a message and changes nothing.
    ''' </summary>
    Private Sub numAnzahl_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numAnzahl.ValueChanged
        Try
            If gridBestellung.Rows.Count = 0 Then
                Return
            End If
            Dim iRowsSelected As Integer
            iRowsSelected = 0
            Dim index As Integer
            Dim Cell As DataGridViewCell
            For index = 0 To Me.gridBestellung.Rows.Count - 1
                Cell = gridBestellung.Rows(index).Cells(GridCols.Mark)
                If Cell.Value Then
                    Cell = gridBestellung.Rows(index).Cells(GridCols.NoOfPrints)
                    Cell.Value = Convert.ToInt32(numAnzahl.Value)

                    Cell = gridBestellung.Rows(index).Cells(GridCols.pwIndex)
                    pwImagesOrder(Cell.Value).NoOfPrintsPerImage = Convert.ToInt32(numAnzahl.Value)
                    SetPreis(Me, index, Cell.Value)
                    iRowsSelected = iRowsSelected + 1
                End If
            Next
            CalcGesamtPreis(Me)
            If iRowsSelected = 0 Then
                Dim Meldung As String = "Wählen Sie mindestens ein Bild aus, bei dem das Format geändert werden soll. Klicken Sie dazu auf das Kontrollkästchen in der Spalte <Auswählen>."
                SetClientText(Meldung, "/ClientText/Client/BasketChangeFormatMessage")
                MsgBox(Meldung)
            Else
                CalcGesamtPreis(Me)
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Fills the group combo with the distinct, non-empty Produktgruppe attributes, compared
    ''' without case, in document order, and the first spelling seen is kept. Example: "Poster",
    ''' "poster", "Canvas" give Poster and Canvas. With no groups, Items(0) throws and the combo
    ''' stays empty, which is the case Load checks for.
    ''' </summary>
    Private Sub SetProduktgruppe()
        Try
            cboProduktgruppe.Items.Clear()
            Dim xmlNode As Xml.XmlNode
            For Each xmlNode In xdocProduktKategorie.SelectNodes("/Produkte/Produkt")
                If xmlNode.NodeType = Xml.XmlNodeType.Element Then
                    Dim xmlattribs As Xml.XmlNamedNodeMap
                    Dim attrib As Object
                    xmlattribs = xmlNode.Attributes
                    Dim NodeProduktgruppe As String = ""
                    Dim NodeKategorie As String = ""
                    Dim Nodename As String = ""
                    ' Attributes are matched by exact name. Any other attributes are ignored, and
                    ' a missing one keeps its default "".
                    For Each attrib In xmlattribs
                        Select Case attrib.Name
                            Case "Produktgruppe"
                                NodeProduktgruppe = attrib.value
                            Case "Kategorie"
                                NodeKategorie = attrib.value
                            Case "ProduktName"
                                Nodename = attrib.value
                        End Select
                    Next attrib
                    Dim bFound As Boolean = False
                    Dim strCboText As String
                    Dim i As Integer
                    For i = 0 To cboProduktgruppe.Items.Count - 1

                        strCboText = cboProduktgruppe.Items(i)
                        Try
                            If NodeProduktgruppe.Length > 0 Then
                                If NodeProduktgruppe.ToLower = strCboText.ToLower Then
                                    bFound = True
                                    Exit For
                                End If
                            End If
                        Catch ex As Exception

                        End Try

                    Next i
                    If Not bFound Then
                        Try
                            If NodeProduktgruppe.Length > 0 Then
                                cboProduktgruppe.Items.Add(NodeProduktgruppe)
                            End If
                        Catch

                        End Try

                    End If

                End If
            Next xmlNode

            cboProduktgruppe.Text = CStr(cboProduktgruppe.Items(0))

        Catch

        End Try


    End Sub

    ''' <summary>
    ''' Lists the distinct, non-empty categories of nodes whose group matches without case.
    ''' AlteKategorie is restored only if it equals, case included, a spelling that was actually
    ''' added. Example: after "Matt" has been added, "matt" is skipped, so an old value of "matt"
    ''' falls back to the first item. With no categories, Items(0) throws and the list is left
    ''' empty.
    ''' </summary>
    Private Sub SetKategorie(ByVal Produktgruppe As String, ByVal AlteKategorie As String)

        Try
            cboKategorie.Items.Clear()
            Dim xmlNode As Xml.XmlNode

            Dim blnFoundeKategorie As Boolean

            For Each xmlNode In xdocProduktKategorie.SelectNodes("/Produkte/Produkt")
                If xmlNode.NodeType = Xml.XmlNodeType.Element Then


                    Dim xmlattribs As Xml.XmlNamedNodeMap
                    Dim attrib As Object
                    xmlattribs = xmlNode.Attributes
                    Dim strKategorie As String = ""
                    Dim Nodename As String = ""
                    Dim NodeProduktgruppe As String = ""
                    For Each attrib In xmlattribs
                        Select Case attrib.Name
                            Case "Produktgruppe"
                                NodeProduktgruppe = attrib.value
                            Case "Kategorie"
                                strKategorie = attrib.value
                            Case "ProduktName"
                                Nodename = attrib.value
                        End Select
                    Next attrib
                    Try
                        If NodeProduktgruppe.ToLower = Produktgruppe.ToLower And strKategorie.Length > 0 Then
                            Dim bFound As Boolean = False
                            Dim i As Integer
                            For i = 0 To cboKategorie.Items.Count - 1

                                Try
                                    ' Items holds Objects, so ToLower is resolved late-bound here.
                                    If strKategorie.ToLower = cboKategorie.Items(i).ToLower Then
                                        bFound = True
                                        Exit For
                                    End If
                                Catch ex As Exception

                                End Try

                            Next i


                            If Not bFound Then
                                cboKategorie.Items.Add(strKategorie)
                                Try
                                    If AlteKategorie.Length > 0 Then
                                        If strKategorie = AlteKategorie Then
                                            blnFoundeKategorie = True
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try


                            End If

                        End If
                    Catch ex As Exception

                    End Try

                End If
            Next xmlNode

            ' Setting the text selects an item and can raise cboKategorie_SelectedIndexChanged,
            ' which rebuilds the format list.
            cboKategorie.Text = CStr(cboKategorie.Items(0))

            If Not blnFoundeKategorie Then
                cboKategorie.Text = CStr(cboKategorie.Items(0))

            Else
                cboKategorie.Text = AlteKategorie
            End If


        Catch

        End Try



    End Sub

    ''' <summary>
    ''' Lists the distinct, non-empty ProduktName values of nodes whose group and category both
    ''' match without case. AltesFormat is preselected if it was added with exactly that spelling,
    ''' and otherwise the first format is used. Setting the text can raise
    ''' cboFormat_SelectedValueChanged, which applies the format to the marked rows while
    ''' bActSelBestellungen is true.
    ''' </summary>
    Private Sub SetFormat(ByVal Produktgruppe As String, ByVal Kategorie As String, ByVal AltesFormat As String)
        Try
            cboFormat.Items.Clear()
            Dim xmlNode As Xml.XmlNode

            Dim blnFoundeFormat As Boolean

            For Each xmlNode In xdocProduktKategorie.SelectNodes("/Produkte/Produkt")
                If xmlNode.NodeType = Xml.XmlNodeType.Element Then


                    Dim xmlattribs As Xml.XmlNamedNodeMap
                    Dim attrib As Object
                    xmlattribs = xmlNode.Attributes
                    Dim strKategorie As String = ""
                    Dim strFormat As String = ""
                    Dim NodeProduktgruppe As String = ""
                    For Each attrib In xmlattribs
                        Select Case attrib.Name
                            Case "Produktgruppe"
                                NodeProduktgruppe = attrib.value
                            Case "Kategorie"
                                strKategorie = attrib.value
                            Case "ProduktName"
                                strFormat = attrib.value
                        End Select
                    Next attrib
                    Try
                        If NodeProduktgruppe.ToLower = Produktgruppe.ToLower Then


                            If strKategorie.ToLower = Kategorie.ToLower And strFormat.Length > 0 Then
                                Dim bFound As Boolean = False
                                Dim i As Integer
                                For i = 0 To cboFormat.Items.Count - 1

                                    Try
                                        If strFormat.ToLower = cboFormat.Items(i).ToLower Then
                                            bFound = True
                                            Exit For
                                        End If
                                    Catch ex As Exception

                                    End Try

                                Next i


                                If Not bFound Then
                                    cboFormat.Items.Add(strFormat)
                                    Try
                                        If AltesFormat.Length > 0 Then
                                            If strFormat = AltesFormat Then
                                                blnFoundeFormat = True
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
            Next xmlNode

            If Not blnFoundeFormat Then
                ' With no formats, Items(0) throws here and the combo stays empty.
                cboFormat.Text = CStr(cboFormat.Items(0))

            Else
                cboFormat.Text = AltesFormat
            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds categories and then formats for the new group, and keeps the previous category and
    ''' format where the new group offers them. When the group has no categories, the category
    ''' controls are hidden and formats are filtered by an empty category.
    ''' </summary>
    Private Sub cboProduktgruppe_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboProduktgruppe.SelectedIndexChanged
        Try

            Dim Format As String = ""
            Dim Kategorie As String = ""
            ' Format and category are read before SetKategorie, because the category selection it
            ' makes can rebuild cboFormat and change its selected item.
            Try
                Format = cboFormat.SelectedItem
                Kategorie = cboKategorie.SelectedItem
            Catch ex As Exception

            End Try

            If cboProduktgruppe.SelectedItem.Length > 0 Then


                SetKategorie(cboProduktgruppe.SelectedItem, cboKategorie.SelectedItem)

                If cboKategorie.Items.Count = 0 Then
                    cboKategorie.Visible = False
                    lblKategorie.Visible = False
                    Kategorie = ""
                Else
                    cboKategorie.Visible = True
                    lblKategorie.Visible = True
                    Kategorie = cboKategorie.SelectedItem
                End If
            End If


            ' If no category was captured, the current selection is read again after SetKategorie
            ' has run.
            If IsNothing(Kategorie) Then
                Kategorie = cboKategorie.SelectedItem

            End If
            SetFormat(cboProduktgruppe.SelectedItem, Kategorie, Format)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A category change keeps the current format if the new category offers it, and otherwise
    ''' falls back to the first one.
    ''' </summary>
    Private Sub cboKategorie_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboKategorie.SelectedIndexChanged
        Try
            If cboKategorie.SelectedItem.Length > 0 Then
                SetFormat(cboProduktgruppe.SelectedItem, cboKategorie.SelectedItem, cboFormat.SelectedItem)

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboFormat_DropDownClosed(sender As System.Object, e As System.EventArgs) Handles cboFormat.DropDownClosed
    End Sub

    Private Sub cboFormat_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cboFormat.SelectedValueChanged
        ' This skips the update while combos are being filled from a single row's stored product.
        If Not bActSelBestellungen Then Return
        ActSelectedBestellungen()

    End Sub

    ''' <summary>
    ''' Writes the current group, category and format onto every marked order entry, with an
    ''' unselected combo stored as "". It resets the crop, updates the resolution, re-renders the
    ''' preview and rewrites the product text cell. A row only counts once all of this succeeds, and
    ''' no counted rows means a message instead of a new total.
    ''' </summary>
    Private Sub ActSelectedBestellungen()
        Try


            If gridBestellung.Rows.Count = 0 Then
                Return
            End If
            Dim iRowsSelected As Integer
            iRowsSelected = 0
            Dim index As Integer
            Dim Cell As DataGridViewCell

            Dim r As Rectangle


            Dim fact As Double
            Dim px, py As Integer
            Try
                r = New Rectangle(0, 0, 0, 0)
                For index = 0 To Me.gridBestellung.Rows.Count - 1


                    Cell = gridBestellung.Rows(index).Cells(GridCols.Mark)
                    If Cell.Value Then

                        Cell = gridBestellung.Rows(index).Cells(GridCols.pwIndex)


                        If IsNothing(cboFormat.SelectedItem) Then
                            pwImagesOrder(Cell.Value).Produkt.Formatname = ""

                        Else
                            pwImagesOrder(Cell.Value).Produkt.Formatname = cboFormat.SelectedItem
                        End If

                        If IsNothing(cboKategorie.SelectedItem) Then
                            pwImagesOrder(Cell.Value).Produkt.Kategorie = ""
                        Else
                            pwImagesOrder(Cell.Value).Produkt.Kategorie = cboKategorie.SelectedItem
                        End If


                        If IsNothing(cboProduktgruppe.SelectedItem) Then
                            pwImagesOrder(Cell.Value).Produkt.Produktgruppe = ""
                        Else
                            pwImagesOrder(Cell.Value).Produkt.Produktgruppe = cboProduktgruppe.SelectedItem
                        End If


                        ' GetProduktID gets the raw selected items, so it may receive Nothing for
                        ' any of the three.
                        pwImagesOrder(Cell.Value).Produkt.ProduktID = GetProduktID(cboProduktgruppe.SelectedItem, cboKategorie.SelectedItem, cboFormat.SelectedItem)

                        ' The crop is reset to an empty rectangle and scale 0, so a crop made for
                        ' the old format does not carry over to the new one.
                        pwImagesOrder(Cell.Value).CropScale = 0
                        pwImagesOrder(Cell.Value).CropRec = r
                        pwImagesOrder(Cell.Value).CropImageRec = r


                        SetAuflösung(Me, index, Cell.Value)
                        Try
                            GetWithHeight(pwImagesOrder(Cell.Value).Produkt, px, py)

                            CalThumbForImageOrder(Cell.Value)

                            If pwImagesOrder(Cell.Value).Fit Then
                                If pwImages(pwImagesOrder(Cell.Value).pwImagesIndex).imThumbnailOrg.Width > pwImages(pwImagesOrder(Cell.Value).pwImagesIndex).imThumbnailOrg.Height Then
                                    fact = 160 / pwImages(pwImagesOrder(Cell.Value).pwImagesIndex).imThumbnailOrg.Width
                                Else
                                    fact = 160 / pwImages(pwImagesOrder(Cell.Value).pwImagesIndex).imThumbnailOrg.Height
                                End If


                                VB_FitImage(pwImagesOrder(Cell.Value).ImThumbnailPrev, px, py)

                            Else
                                VB_ImageFill(Cell.Value, px, py)

                            End If


                            Cell = gridBestellung.Rows(index).Cells(GridCols.Image)
                            Cell.Value = pwImagesOrder(gridBestellung.Rows(index).Cells(GridCols.pwIndex).Value).ImThumbnailPrev

                            ' The format cell gets the same group, category and format text,
                            ' joined with line breaks, as in the edit dialog path.
                            Cell = gridBestellung.Rows(index).Cells(GridCols.Format)
                            Dim strProduktText As String = ""
                            Try
                                If pwImagesOrder(gridBestellung.Rows(index).Cells(GridCols.pwIndex).Value).Produkt.Produktgruppe.Length > 0 Then
                                    strProduktText = pwImagesOrder(gridBestellung.Rows(index).Cells(GridCols.pwIndex).Value).Produkt.Produktgruppe
                                End If
                                If pwImagesOrder(gridBestellung.Rows(index).Cells(GridCols.pwIndex).Value).Produkt.Kategorie.Length > 0 Then
                                    If strProduktText.Length > 0 Then
                                        strProduktText = strProduktText & vbNewLine
                                    End If
                                    strProduktText = strProduktText & pwImagesOrder(gridBestellung.Rows(index).Cells(GridCols.pwIndex).Value).Produkt.Kategorie
                                End If
                                If pwImagesOrder(gridBestellung.Rows(index).Cells(GridCols.pwIndex).Value).Produkt.Formatname.Length > 0 Then
                                    If strProduktText.Length > 0 Then
                                        strProduktText = strProduktText & vbNewLine
                                    End If
                                    strProduktText = strProduktText & pwImagesOrder(gridBestellung.Rows(index).Cells(GridCols.pwIndex).Value).Produkt.Formatname
                                End If


                            Catch ex As Exception
                            End Try

                            Cell.Value = strProduktText


                            iRowsSelected = iRowsSelected + 1
                        Catch ex As Exception

                        End Try

                    End If
                Next
                If iRowsSelected = 0 Then
                    Dim Meldung As String = "Wählen Sie mindestens ein Bild aus, bei dem das Format geändert werden soll. Klicken Sie dazu auf das Kontrollkästchen in der Spalte <Auswählen>."
                    SetClientText(Meldung, "/ClientText/Client/BasketChangeFormatMessage")
                    MsgBox(Meldung)
                Else
                    CalcGesamtPreis(Me)
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets the Fit flag on every marked order entry and re-renders its preview, which switches it
    ''' between VB_FitImage and VB_ImageFill. Prices are not recalculated here. With no marked rows,
    ''' it shows the message and nothing changes.
    ''' </summary>
    Private Sub chkFit_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkFit.CheckedChanged
        Try
            If gridBestellung.Rows.Count = 0 Then
                Return
            End If
            Dim iRowsSelected As Integer
            iRowsSelected = 0
            Dim index As Integer
            Dim Cell As DataGridViewCell

            Dim fact As Double
            Dim px, py As Integer
            Try
                For index = 0 To Me.gridBestellung.Rows.Count - 1
                    Cell = gridBestellung.Rows(index).Cells(GridCols.Mark)
                    If Cell.Value Then
                        Cell = gridBestellung.Rows(index).Cells(GridCols.pwIndex)
                        pwImagesOrder(Cell.Value).Fit = chkFit.Checked
                        Try
                            GetWithHeight(pwImagesOrder(Cell.Value).Produkt, px, py)

                            CalThumbForImageOrder(Cell.Value)

                            If pwImagesOrder(Cell.Value).Fit Then
                                If pwImages(pwImagesOrder(Cell.Value).pwImagesIndex).imThumbnailOrg.Width > pwImages(pwImagesOrder(Cell.Value).pwImagesIndex).imThumbnailOrg.Height Then
                                    fact = 160 / pwImages(pwImagesOrder(Cell.Value).pwImagesIndex).imThumbnailOrg.Width
                                Else
                                    fact = 160 / pwImages(pwImagesOrder(Cell.Value).pwImagesIndex).imThumbnailOrg.Height
                                End If


                                VB_FitImage(pwImagesOrder(Cell.Value).ImThumbnailPrev, px, py)

                            Else
                                VB_ImageFill(Cell.Value, px, py)

                            End If


                            Cell = gridBestellung.Rows(index).Cells(GridCols.Image)
                            Cell.Value = pwImagesOrder(gridBestellung.Rows(index).Cells(GridCols.pwIndex).Value).ImThumbnailPrev
                            iRowsSelected = iRowsSelected + 1
                        Catch ex As Exception

                        End Try
                    End If
                Next
            Catch ex As Exception

            End Try
            If iRowsSelected = 0 Then
                Dim Meldung As String = "Wählen Sie mindestens ein Bild aus, bei dem das Format geändert werden soll. Klicken Sie dazu auf das Kontrollkästchen in der Spalte <Auswählen>."
                SetClientText(Meldung, "/ClientText/Client/BasketChangeFormatMessage")
                MsgBox(Meldung)
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
