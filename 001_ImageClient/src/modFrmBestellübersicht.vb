' Manages the order overview grid, which lists every ordered picture together with its product,
' print count, price and resolution quality. BildBearbeiten lets the user duplicate, delete or
' edit the selected line, and then calls DoUpdateGridBestellung. That method turns pictures that
' have a product chosen into new entries in the shared pwImagesOrder array, writes each one as a
' JPEG into the local Order folder, and then calls GridBestellungAufbauen. GridBestellungAufbauen
' rebuilds every row from pwImagesOrder, fills in resolution and price for each row, and calls
' CalcGesamtPreis for the basket and the total. Grid rows never match array slots directly: the
' pwIndex column holds the array index that links the two.
Imports System.IO
Imports Leadtools
Imports Leadtools.Codecs
Imports Leadtools.WinForms

Module modFrmBestellübersicht
    Public aktBGWGridIndex As Integer = 0
   ''' <summary>
   ''' Column positions of gridBestellung. The order of the values passed to Rows.Add in
   ''' GridBestellungAufbauen must match this sequence.
   ''' </summary>
   Public Enum GridCols
       Mark = 0
       Image
       Customerfilename
       Format
       NoOfPrints
       Preis
       Auflösung
       pwIndex
   End Enum


   ''' <summary>
   ''' Action IDs are 0 for duplicate, 1 for delete and 2 for edit. Duplicate and delete always
   ''' rebuild the grid afterwards, even when the helper failed quietly, for example because no row
   ''' was current. Edit rebuilds only when the dialog returns OK.
   ''' </summary>
   Public Sub BildBearbeiten(ByRef frmbestellung As frmBestelluebersicht, ByVal ID As Integer)
       Try

           Select Case ID
               Case 0 'Dublizieren
                   DoDupSelectedImage(frmbestellung.gridBestellung)
                   DoUpdateGridBestellung(frmbestellung)
               Case 1 'Löschen
                   DelImagemage(frmbestellung.gridBestellung)
                   DoUpdateGridBestellung(frmbestellung)
               Case 2 'Edit
                   If EditSelImage(frmbestellung.gridBestellung) Then
                       DoUpdateGridBestellung(frmbestellung)
                   End If

           End Select
       Catch ex As Exception

       End Try
   End Sub

   ''' <summary>
   ''' Opens a gap by moving each pwImagesOrder entry from index Wert upward one slot. Wert+1 then
   ''' holds what Wert held, and Wert keeps its old value, so the selected line appears twice.
   ''' Example: with maxImagesOrder 5 and Wert 2, slots 4→5, 3→4 and 2→3 are assigned, and the count
   ''' becomes 6.
   ''' </summary>
   Private Sub DoDupSelectedImage(ByVal gridBestellung As DataGridView)
       Dim i As Integer
       Dim Wert As Integer
       Try
           i = gridBestellung.CurrentRow.Index
           ' The grid row index cannot be used because deleted lines are skipped when rows are
           ' built. The hidden pwIndex cell gives the real pwImagesOrder index.
           Dim cell As DataGridViewCell = gridBestellung.Rows(i).Cells(GridCols.pwIndex)
           Wert = CType(cell.Value, Integer)

           For i = maxImagesOrder - 1 To Wert Step -1
               pwImagesOrder(i + 1) = pwImagesOrder(i)
           Next
           maxImagesOrder += 1

       Catch ex As Exception

       End Try
   End Sub
   ''' <summary>
   ''' Only flags the entry as deleted. The slot stays in the array, so other entries keep their
   ''' indices, and GridBestellungAufbauen leaves the entry out.
   ''' </summary>
   Private Sub DelImagemage(ByVal gridBestellung As DataGridView)
       Try
           Dim i As Integer
           Dim Wert As Integer
           i = gridBestellung.CurrentRow.Index
           Dim cell As DataGridViewCell = gridBestellung.Rows(i).Cells(GridCols.pwIndex)
           Wert = CType(cell.Value, Integer)
           pwImagesOrder(Wert).Deleted = True

       Catch ex As Exception

       End Try

   End Sub
   ''' <summary>
   ''' Passes the selected order index to frmEditImageProdukt through the globals
   ''' gEditpwImagexOrdersIndex and aktpwImagesOrder, which must be set before the dialog opens.
   ''' Returns True only when the dialog closes with OK. Any exception gives False.
   ''' </summary>
   Private Function EditSelImage(ByVal gridBestellung As DataGridView) As Boolean
       Try
           EditSelImage = False
           Dim i As Integer
           Dim cell As DataGridViewCell
           i = gridBestellung.CurrentRow.Index
           cell = gridBestellung.Rows(i).Cells(GridCols.pwIndex)
           gEditpwImagexOrdersIndex = CType(cell.Value, Integer)
           aktpwImagesOrder = True
           MOUSEWAIT()

           Dim frmEditImageProdukt As New frmEditImageProdukt
           If frmEditImageProdukt.ShowDialog = DialogResult.OK Then
               EditSelImage = True
           End If
       Catch ex As Exception

       End Try
   End Function


   ''' <summary>
   ''' Progress runs from 0 to MaxpwImagesIndex-1, and Value is set to the current picture index i.
   ''' </summary>
   Public Sub DoUpdateGridBestellung(ByRef fBestellübersicht As frmBestelluebersicht)
       Try
           MainExeptionLog(" DoUpdateGridBestellung ", "")
           fBestellübersicht.ProgressBar1.Maximum = MaxpwImagesIndex - 1
           For i As Integer = 0 To MaxpwImagesIndex - 1
               Dim t As Integer
               Dim Found As Boolean = False
               Try
                   ' Only pictures marked HasProduct with a non-empty product ID are considered
                   ' for a new order line. All other pictures still go through the reset below.
                   If pwImages(i).HasProduct And pwImages(i).Produkt.ProduktID.Length > 0 Then
                       For t = 0 To maxImagesOrder - 1
                           ' A line counts as already present only when its product ID and source
                           ' picture index both match and its FarbWert is Farbe. A matching line
                           ' with another FarbWert does not stop a new line from being added.
                           If pwImagesOrder(t).Produkt.ProduktID = pwImages(i).Produkt.ProduktID And pwImagesOrder(t).pwImagesIndex = i Then
                               If pwImagesOrder(t).FarbWert = FarbWerte.Farbe Then
                                   Found = True
                                   Exit For
                               End If
                           End If
                       Next
                       If Not Found Then
                           ' The new line is built in the first unused slot, maxImagesOrder. The
                           ' count is raised only after the file has been written, so a failure
                           ' leaves the slot free to be reused.
                           pwImagesOrder(maxImagesOrder).NoOfPrintsPerImage = pwImages(i).NoOfPrintsPerImage
                           pwImagesOrder(maxImagesOrder).Produkt = pwImages(i).Produkt
                           pwImagesOrder(maxImagesOrder).pwImagesIndex = i
                           pwImagesOrder(maxImagesOrder).Fit = pwImages(i).Fit
                           GetExifData_GetManufacturerNET(pwImages(i).SrcImagePath, i)
                           Dim Breite As Integer
                           Dim Hoehe As Integer
                           Dim Scale As Double
                           Try
                               GetWithHeight(pwImagesOrder(maxImagesOrder).Produkt, Breite, Hoehe)
                               ' The preview is first cloned and colour-processed, then either
                               ' fitted or filled to the product's width and height taken from
                               ' GetWithHeight.
                               CalThumbForImageOrder(maxImagesOrder)
                               If pwImagesOrder(maxImagesOrder).Fit Then
                                   If pwImages(i).imThumbnailOrg.Width > pwImages(i).imThumbnailOrg.Height Then
                                       Scale = 160 / pwImages(i).imThumbnailOrg.Width
                                   Else
                                       Scale = 160 / pwImages(i).imThumbnailOrg.Height
                                   End If
                                   VB_FitImage(pwImagesOrder(maxImagesOrder).ImThumbnailPrev, Breite, Hoehe)
                               Else
                                   VB_ImageFill(maxImagesOrder, Breite, Hoehe)
                               End If
                           Catch ex As Exception

                           End Try

                           ' The file name is the order index padded to five digits, for example
                           ' index 12 gives 00012.jpg. JPEG sources are copied with overwrite
                           ' allowed and their attributes reset to Normal. Any other format is
                           ' loaded through LEADTOOLS and re-saved as JPEG, and a failed save is
                           ' thrown as an IOException.
                           Try
                               Dim fName As String

                               fName = maxImagesOrder.ToString("00000") + ".jpg"
                               If IsImageJPG(pwImages(i).SrcImagePath) Then
                                   File.Copy(pwImages(i).SrcImagePath, ApplicationLocalDataPath + "Order\" + fName, True)
                                   File.SetAttributes(ApplicationLocalDataPath + "Order\" + fName, FileAttributes.Normal)

                               Else
                                   Dim codecs As New RasterCodecs
                                   Dim image As RasterImage = codecs.Load(pwImages(i).SrcImagePath)
                                   If LeadSaveStamp(image, ApplicationLocalDataPath + "Order\" + fName, JPGBestQuality) Then

                                   Else
                                       Throw New IO.IOException("LeadSaveStamp " + fName)
                                   End If
                                   Try
                                       image.DisableEvents()
                                       image.Dispose()
                                       codecs.Dispose()
                                   Catch ex As Exception

                                   End Try
                               End If
                               pwImagesOrder(maxImagesOrder).InternalFullPath = ApplicationLocalDataPath + "Order\" + fName
                               pwImagesOrder(maxImagesOrder).InternalFilename = fName
                               maxImagesOrder += 1
                           Catch ex As Exception
                               ' The picture keeps its selection and product, so it is not lost
                               ' and the next update tries again.
                               MainExeptionLog(" DoUpdateGridBestellung Datei", ex.ToString)
                               ' Skips the reset below, so the picture keeps HasProduct and its
                               ' product ID for the next attempt.
                               Continue For
                           End Try
                       End If

                   End If
                   ' The picture's selection is cleared once it has its line, so the next update
                   ' does not add it again.
                   pwImages(i).HasProduct = False
                   pwImages(i).Selected = False
                   pwImages(i).Produkt.Formatname = ""
                   pwImages(i).Produkt.ProduktID = ""
                   pwImages(i).NoOfPrintsPerImage = 0
                   ' DoEvents keeps the form repainting and the progress bar moving during long
                   ' copies or conversions.
                   fBestellübersicht.ProgressBar1.Value = i
                   Application.DoEvents()
               Catch ex As Exception
                   MainExeptionLog(" DoUpdateGridBestellung Exception", ex.ToString)
               End Try
           Next i
           ' Rebuilt once after all pictures are processed, so duplicates, deletions and new lines
           ' all show together.
           GridBestellungAufbauen(fBestellübersicht)
       Catch ex As Exception
           MainExeptionLog(" DoUpdateGridBestellung Exception", ex.ToString)
       End Try

   End Sub

   ''' <summary>
   ''' Clears the grid and adds one row for each non-deleted pwImagesOrder entry. The array index i
   ''' is stored in the pwIndex column, so row actions can find the entry again.
   ''' </summary>
   Public Sub GridBestellungAufbauen(ByRef fBestellübersicht As frmBestelluebersicht)
       Try
           aktBGWGridIndex = 0
           fBestellübersicht.gridBestellung.Rows.Clear()
           Dim i As Integer
           Dim Produkttext As String
           Dim GridIndex As Integer
           For i = 0 To maxImagesOrder - 1
               If Not pwImagesOrder(i).Deleted Then

                   ' Joins product group, category and format with line breaks and skips empty
                   ' parts. Each part has its own Try, so a part that is Nothing is simply left
                   ' out. Example: group "Prints", no category, format "10x15" gives "Prints", a
                   ' line break, then "10x15".
                   Produkttext = ""
                   Try
                       If pwImagesOrder(i).Produkt.Produktgruppe.Length > 0 Then
                           Produkttext = pwImagesOrder(i).Produkt.Produktgruppe
                       End If
                   Catch ex As Exception
                   End Try
                   Try
                       If pwImagesOrder(i).Produkt.Kategorie.Length > 0 Then
                           If Produkttext.Length > 0 Then
                               Produkttext += vbCrLf
                           End If
                           Produkttext += pwImagesOrder(i).Produkt.Kategorie
                       End If
                   Catch ex As Exception
                   End Try
                   Try
                       If pwImagesOrder(i).Produkt.Formatname.Length > 0 Then
                           If Produkttext.Length > 0 Then
                               Produkttext += vbCrLf
                           End If

                           Produkttext += pwImagesOrder(i).Produkt.Formatname
                       End If
                   Catch ex As Exception
                   End Try
                   ' The price is first written as "0 €". SetAuflösung then calls SetPreis, which
                   ' replaces it with the real row price.
                   GridIndex = fBestellübersicht.gridBestellung.Rows.Add(False, pwImagesOrder(i).ImThumbnailPrev,
                                                                      pwImages(pwImagesOrder(i).pwImagesIndex).CustomerFilename,
                                                                      Produkttext,
                                                                      pwImagesOrder(i).NoOfPrintsPerImage,
                                                                      "0 €", "", i)
                   SetAuflösung(fBestellübersicht, GridIndex, i)
               End If
           Next
           ' With no rows left, the form is hidden through BeginInvoke, so the hide runs after the
           ' current event has finished. Otherwise the basket and total are recalculated.
           If fBestellübersicht.gridBestellung.Rows.Count = 0 Then
               fBestellübersicht.BeginInvoke(New MethodInvoker(AddressOf fBestellübersicht.Hide))
           Else
               CalcGesamtPreis(fBestellübersicht)
           End If

       Catch ex As Exception

       End Try

   End Sub
   ''' <summary>
   ''' Sums GesamtProduktpreis over every product definition of SelectedService that has at least
   ''' one print, lists those products in gridBasket, and adds Handling(0).Price once. The button
   ''' state is set in its own block, so it is updated even when the price calculation throws.
   ''' </summary>
   Public Sub CalcGesamtPreis(ByRef fBestellübersicht As frmBestelluebersicht)
       Try
           Dim GesamtPreis As Double
           Dim i As Integer

           Try
               FillProductDefinition()
               fBestellübersicht.gridBasket.Rows.Clear()
               For i = 0 To MaxProductDefinition(SelectedService) - 1
                   If ProductDefinition(i, SelectedService).NoOfPrints > 0 Then
                       GesamtPreis += ProductDefinition(i, SelectedService).GesamtProduktpreis
                       fBestellübersicht.gridBasket.Rows.Add(ProductDefinition(i, SelectedService).Name, ProductDefinition(i, SelectedService).NoOfPrints, ProductDefinition(i, SelectedService).GesamtProduktpreis)
                   End If
               Next
               GesamtPreis += Handling(0).Price
               fBestellübersicht.txtTotalPrice.Text = GetCurrency(GesamtPreis)
               pwPriceTotal.Total = GesamtPreis
           Catch ex As Exception

           End Try
           If fBestellübersicht.gridBestellung.Rows.Count > 0 Then
               fBestellübersicht.btnFinish.Enabled = True
               fBestellübersicht.btnAbbrechen.Enabled = True
           Else
               fBestellübersicht.btnFinish.Enabled = False
               fBestellübersicht.btnAbbrechen.Enabled = False
           End If
       Catch ex As Exception

       End Try

   End Sub
   ''' <summary>
   ''' The first index print costs IndexBasePrice and each further one costs FollowIndexPrice.
   ''' Example: base 2.00, follow 0.50 and 3 prints give 2.00 + 0.50×2 = 3.00. A count of 0 or 1
   ''' gives just the base price.
   ''' </summary>
   Private Sub GetIndexTotalPrice(ByRef IndexPrints As Integer)
       Try
           Dim Indexpreis As Double
           IndexCD(0).NoOfIndexprints = IndexPrints
           IndexCD(0).TotalIndexPrice = IndexCD(0).IndexBasePrice
           If IndexPrints >= 2 Then
               Indexpreis = IndexCD(0).FollowIndexPrice * (IndexPrints - 1)
               IndexCD(0).TotalIndexPrice += Indexpreis
           End If
       Catch ex As Exception
           MainExeptionLog("GetIndexTotalPrice", ex.ToString)
       End Try
   End Sub

   ''' <summary>
   ''' The cell text is the result of GetQuality followed by the source picture's size, for example
   ''' "... (4000x3000)". The row is painted with ResultColor, which stays light gray unless
   ''' GetQuality changes it.
   ''' </summary>
   Public Sub SetAuflösung(ByRef fBestellübersicht As frmBestelluebersicht, ByVal GridIndex As Integer, ByVal pwImagesOrderIndex As Integer)
       Try
           Dim cellAuflöse As DataGridViewCell = fBestellübersicht.gridBestellung.Rows(GridIndex).Cells(GridCols.Auflösung)

           Dim ResultColor As Color = Color.LightGray
           cellAuflöse.Value = GetQuality(pwImagesOrderIndex, ResultColor) & " (" & CStr(pwImages(pwImagesOrder(pwImagesOrderIndex).pwImagesIndex).Width) & "x" & CStr(pwImages(pwImagesOrder(pwImagesOrderIndex).pwImagesIndex).Height) & ")"
           fBestellübersicht.gridBestellung.Rows(GridIndex).DefaultCellStyle.BackColor = ResultColor
           SetPreis(fBestellübersicht, GridIndex, pwImagesOrderIndex)
       Catch ex As Exception

       End Try

   End Sub
   ''' <summary>
   ''' The row price comes from the line's product ID and the number currently in the NoOfPrints
   ''' cell. After the count cell is edited, calling this again recalculates the row price.
   ''' </summary>
   Public Sub SetPreis(ByRef fBestellübersicht As frmBestelluebersicht, ByVal GridIndex As Integer, ByVal pwImagesOrderIndex As Integer)
       Try
           Dim cellprint As DataGridViewCell = fBestellübersicht.gridBestellung.Rows(GridIndex).Cells(GridCols.NoOfPrints)
           Dim cellprice As DataGridViewCell = fBestellübersicht.gridBestellung.Rows(GridIndex).Cells(GridCols.Preis)
           cellprice.Value = GetCurrency(GetPrice(pwImagesOrder(pwImagesOrderIndex).Produkt.ProduktID, CType(cellprint.Value, Integer)))

       Catch ex As Exception

       End Try

   End Sub
   ''' <summary>
   ''' Clones the picture's original thumbnail and converts it to a LEADTOOLS image through an
   ''' HBITMAP. Black-and-white or sepia balancing is applied according to FarbWert, and the result
   ''' is converted back into ImThumbnailPrev. For Farbe neither branch runs, so the clone comes
   ''' back unchanged.
   ''' </summary>
   Public Sub CalThumbForImageOrder(ByVal Index As Integer)
       Try
           pwImagesOrder(Index).ImThumbnailPrev = CType(pwImages(pwImagesOrder(Index).pwImagesIndex).imThumbnailOrg.Clone, Image)
           Dim Img As Bitmap = CType(pwImagesOrder(Index).ImThumbnailPrev, Bitmap)
           Dim img2 As RasterImage = RasterImage.ChangeFromHBitmap(Img.GetHbitmap, IntPtr.Zero)
           If pwImagesOrder(Index).FarbWert = FarbWerte.BW Then
               ColorIntensityBalanceTest(img2, False, True)
           End If
           If pwImagesOrder(Index).FarbWert = FarbWerte.Sepia Then
               ColorIntensityBalanceTest(img2, True, True)
           End If
           pwImagesOrder(Index).ImThumbnailPrev = Drawing.Image.FromHbitmap(img2.ToHBitmap)
           ' Img is the clone assigned on the first line of the method. It can be disposed here
           ' because ImThumbnailPrev now holds the new bitmap built from img2.
           Img.Dispose()
           img2.Dispose()
       Catch ex As Exception

       End Try
   End Sub
End Module
