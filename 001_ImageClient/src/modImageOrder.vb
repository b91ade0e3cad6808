' Keeps the images found for an order and the prints ordered from them in fixed-size global
' arrays, with counters for the entries in use. InitPWImages resets every record, releases cached
' thumbnails, empties the local Order folder and zeroes the counters, so it prepares the ground
' for a new order. GetExifData_GetManufacturerNET fills the EXIF-derived fields of one pwImages
' entry at most once. LoadAllXMLs reads the product, category and shipping XML files and derives
' the image folder and the first-order discount from the settings.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Text

Module modImageOrder
    Public Enum FarbWerte
        Farbe = 0
        BW = 1
        Sepia = 2
    End Enum

    Public Structure pwImagesOrderStruct
        Dim ImageEnhanced As Boolean
        Dim Produkt As pwProdukt
        Dim NoOfPrintsPerImage As Integer
        Dim pwImagesIndex As Integer
        Dim InternalFullPath As String
        Dim InternalFilename As String
        Dim Deleted As Boolean
        Dim MaxImageSize As Integer
        Dim ftpID As String
        Dim ftpID1 As String
        Dim Fit As Boolean
        Dim CropImage As Boolean
        Dim CropImageRec As Rectangle
        Dim CropRec As Rectangle
        Dim CropScale As Integer
        Dim FarbWert As FarbWerte
        Dim Rotate As Integer
        Dim ImThumbnailPrev As Image
    End Structure

    Public Structure pwImagesStruct

        Dim SrcImagePath As String
        Dim CustomerFilename As String
        Dim ErrorCode As Integer

        Dim imThumbnailOrg As Image
        Dim ThumbCreated As Boolean

        Dim Height As Integer
        Dim Width As Integer
        Dim Exif As String
        Dim Selected As Boolean

        Dim HasProduct As Boolean
        Dim Produkt As pwProdukt
        Dim NoOfPrintsPerImage As Integer

        Dim fit As Boolean
        Dim CropRec As Rectangle
        Dim CropScale As Integer

        Dim FarbWert As FarbWerte
        Dim Rotate As Integer
        Dim Adobe As Boolean
        Dim AufnahmeDatum As String
        Dim ExifRead As Boolean
    End Structure

    Public Structure pwDirectoriesSturct
        Dim DirectoryName As String
        Dim VonPwImagesOrder As Integer
        Dim BisPwImagesOrder As Integer
    End Structure

    Public Structure pwProdukt
        Dim Produktgruppe As String
        Dim Kategorie As String
        Dim Formatname As String
        Dim ProduktID As String
    End Structure

    ''' <summary>
    ''' These are upper bounds, not counts. A VB array declaration gives the last index, so the
    ''' arrays below hold 50,001 and 1,001 entries.
    ''' </summary>
    Public Const MAX_ImagesOrder As Integer = 50000
    Public Const MAX_DIRECTORIES As Integer = 1000
    Public Const MINIMAGESIZE As Integer = 500

    Public pwImagesOrder(MAX_ImagesOrder) As pwImagesOrderStruct

    Public pwImages(MAX_ImagesOrder) As pwImagesStruct

    Public pwDirectories(MAX_DIRECTORIES) As pwDirectoriesSturct

    Public aktpwImagesOrder As Boolean = True

    Public maxImagesOrder As Integer
    Public MaxpwImagesIndex As Integer
    Public maxDirectories As Integer

    Public HandlingGrettingPrice As Double

    Public gThumbSize As Integer = 116

    Public gEditpwImagexOrdersIndex As Integer

    ''' <summary>
    ''' Resets every entry of both arrays and every directory entry, not only the used ones, so it
    ''' costs the same however small the last order was.
    ''' </summary>
    Public Sub InitPWImages()
        Dim i As Integer

        Try
            For i = 0 To MAX_ImagesOrder
                pwImagesOrder(i).Produkt.Formatname = ""
                pwImagesOrder(i).Produkt.ProduktID = ""
                pwImagesOrder(i).Deleted = False
                pwImagesOrder(i).CropImage = False
                pwImagesOrder(i).ftpID = ""
                pwImagesOrder(i).ftpID1 = ""
                pwImagesOrder(i).ImageEnhanced = False
                pwImagesOrder(i).MaxImageSize = 0
                pwImagesOrder(i).NoOfPrintsPerImage = 0
                pwImagesOrder(i).pwImagesIndex = 0
                pwImagesOrder(i).Rotate = 0
                pwImagesOrder(i).FarbWert = FarbWerte.Farbe
                pwImagesOrder(i).InternalFullPath = ""
                pwImagesOrder(i).InternalFilename = ""

                pwImages(i).Produkt.Formatname = ""
                pwImages(i).Produkt.ProduktID = ""
                pwImages(i).CustomerFilename = ""
                pwImages(i).ErrorCode = 0
                pwImages(i).Exif = ""
                pwImages(i).SrcImagePath = ""
                pwImages(i).HasProduct = False
                pwImages(i).Height = 0
                pwImages(i).Adobe = False
                pwImages(i).AufnahmeDatum = ""
                pwImages(i).ExifRead = False
                ' Disposes only thumbnails flagged as created. A failing Dispose, for example on
                ' Nothing, is ignored. ThumbCreated is cleared below so that a later reset does
                ' not dispose the same image again.
                If pwImages(i).ThumbCreated Then
                    Try
                        pwImages(i).imThumbnailOrg.Dispose()
                    Catch ex As Exception

                    End Try
                End If

                pwImages(i).NoOfPrintsPerImage = 0
                pwImages(i).Selected = False
                pwImages(i).ThumbCreated = False
                pwImages(i).Width = 0

            Next

            For i = 0 To MAX_DIRECTORIES
                pwDirectories(i).BisPwImagesOrder = 0
                pwDirectories(i).DirectoryName = ""
                pwDirectories(i).VonPwImagesOrder = 0
            Next
            ' Deleting recursively removes files left from the previous order. If deletion fails,
            ' for instance because the folder does not exist yet, the Catch still creates it.
            Dim yourFilesDir As New DirectoryInfo(ApplicationLocalDataPath & "Order")
            Try
                yourFilesDir.Delete(True)
                yourFilesDir.Create()
            Catch ex As Exception
                yourFilesDir.Create()
            End Try

            ' Creates the folder again if it is still absent after DoEvents has let pending window
            ' messages run.
            Try
                If Not yourFilesDir.Exists Then
                    Windows.Forms.Application.DoEvents()
                    yourFilesDir.Create()
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        ' Sits outside the outer Try, so the counters are zeroed even when the reset above failed
        ' part way.
        maxImagesOrder = 0
        MaxpwImagesIndex = 0
        maxDirectories = 0
    End Sub

    ''' <summary>
    ''' Reads chosen EXIF tags of the file into pwImages(PWImagesIndex). An "adobe" mention in tag
    ''' 0x131 sets Adobe, and tag 0x9003 becomes AufnahmeDatum. A missing file leaves the entry
    ''' untouched with ExifRead False, and an entry already marked ExifRead returns without opening
    ''' the file.
    ''' </summary>
    Public Sub GetExifData_GetManufacturerNET(ByVal filename As String, ByVal PWImagesIndex As Integer)
        Dim Bitm As Bitmap = Nothing
        Try
            Dim ExifString As String

            If File.Exists(filename) Then
                If pwImages(PWImagesIndex).ExifRead = True Then
                    Exit Sub
                End If
                ExifString = ""

                Bitm = New Bitmap(filename)

                If Not Bitm Is Nothing Then
                    Dim pi() As Imaging.PropertyItem = Bitm.PropertyItems
                    Dim Beschreibung As New ASCIIEncoding
                    ' Reading pi(1) throws when the image has fewer than two property items. The
                    ' Catch then ends the method with ExifRead still False, so a later call tries
                    ' again.
                    Dim Hersteller As String = Beschreibung.GetString(pi(1).Value)
                    Dim value As String = ""
                    Dim value_software As String = ""
                    For Each p As PropertyItem In Bitm.PropertyItems
                        ' Ids are compared as uppercase hex without leading zeros, so id 0x0110
                        ' matches "110".
                        Select Case p.Id.ToString("X")

                            Case "110"
                                ' p.Len - 1 drops the final byte, which is the terminating zero of
                                ' an EXIF ASCII value, so it does not end up in the string.
                                Hersteller = Beschreibung.GetString(p.Value, 0, p.Len - 1)

                            Case "131"
                                value_software = Beschreibung.GetString(p.Value, 0, p.Len - 1)

                                If value_software.ToLower.IndexOf("adobe") >= 0 Then
                                    pwImages(PWImagesIndex).Adobe = True
                                End If

                            Case "9003"
                                value = Beschreibung.GetString(p.Value, 0, p.Len - 1)
                                pwImages(PWImagesIndex).AufnahmeDatum = value


                        End Select
                    Next p
                End If
                ' Marked as read even when none of the tags occur, so a file without them is not
                ' opened again.
                pwImages(PWImagesIndex).ExifRead = True
            End If
            Return
        Catch ex As Exception

        Finally
            ' Releases the file and the image, also when the EXIF data could not be read.
            If Bitm IsNot Nothing Then Bitm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The product, category and shipping loads sit outside the Try, so a missing or invalid XML
    ''' file passes its error to the caller. Only the settings-derived values below are guarded.
    ''' </summary>
    Public Function LoadAllXMLs() As Boolean

        'Produkte Lesen
        pwPriceProducts.ReadXML(ApplicationLocalDataPath & "pwPriceProducts.xml")
        xdocProduktKategorie.Load(ApplicationLocalDataPath & "pwProductKategorie.xml")
        xdocVerkostenkostengruppe.Load(ApplicationLocalDataPath & "pwVersandkostengruppe.xml")
        ProduktVersandkosten()
        Application.DoEvents()
        Try
            gInvoiceName = classFilialeSettings.GeneralSettings.InvoiceXML
            ' Defaults the image folder to the root of the application's drive, such as "C:\". A
            ' non-empty ImagePath from the customer settings replaces it.
            aktOrdner = IO.Path.GetPathRoot(AppPath)
            If classCustomerInternalSettings.CustomerSettings.ImagePath.Length > 0 Then
                aktOrdner = classCustomerInternalSettings.CustomerSettings.ImagePath
            End If
            ' A customer counts as logged in when Email or Name is non-empty. If either is
            ' Nothing, Length throws and the inner Catch leaves the discount unchanged.
            Try
                If classCustomerInternalSettings.CustomerSettings.Email.Length > 0 Or _
                    classCustomerInternalSettings.CustomerSettings.Name.Length > 0 Then
                    'Alle Kunden mit Login erhalten keinen Rabatt
                    classFilialeSettings.GeneralSettings.RabattErstbestellung = 0
                End If
            Catch
            End Try
        Catch
        End Try

    End Function

End Module
