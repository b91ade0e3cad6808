' A form that sends one locally prepared photo order to an FTP server, started by a timer tick.
' The order file is read first to get the order number. After that the server folder is created
' and the images are shrunk if needed, then each image is uploaded and the order file goes up
' last. Per-file work runs on BackgroundWorker1, which reads its arguments from shared fields. The
' UI thread polls the worker every 500 ms with DoEvents. Timer1 turns the byte counter into a
' speed and a remaining-time display, and gblnEndProgramm aborts every wait loop.
Imports System.Windows.Forms
Imports System.Threading
Imports System.IO
Imports Leadtools
Imports Leadtools.Codecs
Imports System.Drawing.Drawing2D

Public Class ftpClientUpload
    ''' <summary>
    ''' Sum in bytes of all order images, filled by GetTotalSize after resizing so the progress
    ''' total matches what is actually sent.
    ''' </summary>
    Private TotalSize As Double
    Private colorGesendetOkay As Color = Color.SeaGreen
    Private ColorSending As Color = Color.Blue
    Private colorGesendetFehler As Color = Color.Red
    ''' <summary>
    ''' Name of the current file, handed to the worker; the worker skips "." and "..".
    ''' </summary>
    Private garrXMLOrderFiles1 As String
    Private garrXMLOrderFiles2 As String
    Private garrXMLOrderFiles3 As String
    Private garrXMLOrderFiles4 As String
    Private garrXMLOrderFiles5 As String
    ''' <summary>
    ''' Full local path of the current file; the worker reads it from here, so it must be set before
    ''' RunWorkerAsync and left alone while the worker is busy.
    ''' </summary>
    Private gLocalOrderDir As String
    Private gUrl As String
    Private gMaxPixel As Integer
    ''' <summary>
    ''' Only Status1 is used: RunWorkerCompleted writes it and the polling loops read it to decide
    ''' whether the last file succeeded.
    ''' </summary>
    Dim Status1, Status2, Status3, Status4, Status5 As Boolean
    ''' <summary>
    ''' Start of the current upload, reset in Upload2FTP and used by Timer1 to compute speed.
    ''' </summary>
    Dim StartTime As Date = Now
    Dim OrderID As String = ""
    Dim FTPVerzeichnis As String
    ''' <summary>
    ''' Selects the worker's job: True uploads the current file, False resizes it in place.
    ''' </summary>
    Dim bUploadImage As Boolean
    Dim UploadText As String
    Dim Restzeit As String

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Try
                ' Client texts are loaded only once; a missing text file is ignored, so the
                ' built-in default strings stay in use.
                If IsNothing(docClientText.DocumentElement) Then docClientText.Load(".\pwClientText.xml")
            Catch ex As Exception

            End Try


            Me.Icon = Icon.FromHandle(CType(ImageListIcons.Images(7), Bitmap).GetHicon)
            Me.BackColor = gBackcolor
            classFtpInternalSettings.LoadOptions(ApplicationLocalDataPath & "PWFtpSettings.xml")


            ' Remote paths are built with Slash, so the separator depends on whether the
            ' connection goes through VPN.
            If classFtpInternalSettings.UseVPN = True Then
                Slash = "\"
            Else
                Slash = "/"
            End If

            ' Codec startup must happen before DoWork creates RasterCodecs to read and resize
            ' images.
            RasterCodecs.Startup()
            RasterSupport.Unlock(CType(22, RasterSupportType), "YOUR_LEADTOOLS_UNLOCK_KEY")

            Me.Text = "Foto Service Daldanor Bestellsoftware  Upload 10_1.0.17"
            SetFormHeader(panelHeader, panelHeaderLogo, lblHeaderLogo, lblHeader)
        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "Form1_load", LogType.Exception, ex.ToString)
        End Try

        Try
            With lblHeader
                ' SetClientText replaces the default caption only when the loaded text file has an
                ' entry at that path.
                SetClientText(.Text, "/ClientText/Client/UploadHeader")
            End With
            With btnEnd
                SetClientText(.Text, "/ClientText/Client/UploadCancel")
            End With

            UploadText = "Uploadgeschw.: "
            Restzeit = "Restzeit: "

            SetClientText(UploadText, "/ClientText/Client/UploadUploadText")
            SetClientText(Restzeit, "/ClientText/Client/UploadRemainingtime")
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Returns True immediately when OnlyDradavex is False. Otherwise each image with a MaxPixel
    ''' above zero is shrunk one at a time on the worker. Returns False when a worker run ends
    ''' cancelled, and on a caught exception the function falls through with its initial False.
    ''' </summary>
    Private Function DoResizeImages(ByVal LocalOrderDir As String, ByVal classPwOrderXml As classpwOrders) As Boolean

        Dim i As Integer
        Dim strFileName As String
        Dim fi As FileInfo

        Try
            ' Resizing is done only when OnlyDradavex is True; otherwise the files go up at their
            ' current size.
            If OnlyDradavex = False Then
                DoResizeImages = True
                Exit Function
            End If

            DoResizeImages = False
            ProgressBar1.Maximum = classPwOrderXml.m_MaxOrderImages
            ' False makes DoWork take the resize branch instead of uploading.
            bUploadImage = False
            For i = 0 To classPwOrderXml.m_MaxOrderImages - 1
                ProgressBar1.Value = i + 1
                strFileName = LocalOrderDir & "\" & classPwOrderXml.OrderImages(i).Filename
                If gblnEndProgramm = True Then Exit Function
                '    Übertrage als erstes das Verzeichnis und dann die Bilder
                fi = New FileInfo(strFileName)
                garrXMLOrderFiles1 = fi.Name
                gLocalOrderDir = strFileName
                gMaxPixel = classPwOrderXml.OrderImages(i).MaxPixel
                ' Images with MaxPixel 0 or less are left as they are and the worker is not
                ' started for them.
                If gMaxPixel > 0 Then
                    BackgroundWorker1.RunWorkerAsync()
                    ' The UI thread stays responsive by pumping messages between half-second
                    ' sleeps. It leaves the loop once the worker is no longer busy and Status1
                    ' reports success.
                    While True

                        If gblnEndProgramm = True Then Exit Function

                        Application.DoEvents()
                        Thread.Sleep(500)
                        If Not BackgroundWorker1.IsBusy Then
                            If Status1 Then
                                Exit While
                            Else
                                Me.Timer1.Stop()
                                Return False
                            End If
                        End If
                    End While
                End If
            Next

            Return True

        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "Upload2FTP", LogType.Exception, ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Uploads every order image into strUrl plus strFtpOrderDir, then uploads pw_OrderInfo.xml
    ''' last, so the order file only appears on the server after all images are there. Returns True
    ''' only if that final file goes up; a failed image returns False at once.
    ''' </summary>
    Private Function Upload2FTP(ByVal LocalOrderDir As String, ByVal strUrl As String, ByVal strFtpOrderDir As String, ByVal classPwOrderXml As classpwOrders) As Boolean

        Dim i As Integer
        Dim strFileName As String
        Dim fi As FileInfo
        Dim Url As String

        Try
            Upload2FTP = False
            StartTime = Now
            Url = strUrl + strFtpOrderDir

            ' Timer1 drives the speed and remaining-time labels for the whole upload and is
            ' stopped on every exit path that reaches the end or a failed file.
            Timer1.Start()

            bUploadImage = True

            For i = 0 To classPwOrderXml.m_MaxOrderImages - 1
                strFileName = LocalOrderDir & "\" & classPwOrderXml.OrderImages(i).Filename

                If gblnEndProgramm = True Then Exit Function

                '    Übertrage als erstes das Verzeichnis und dann die Bilder
                fi = New FileInfo(strFileName)
                garrXMLOrderFiles1 = fi.Name
                gLocalOrderDir = strFileName
                gUrl = Url
                gMaxPixel = classPwOrderXml.OrderImages(i).MaxPixel

                ' One worker run per file keeps the uploads strictly sequential; starting a new
                ' run while the previous one is busy would throw.
                BackgroundWorker1.RunWorkerAsync()
                While True

                    If gblnEndProgramm = True Then Exit Function

                    Application.DoEvents()
                    Thread.Sleep(500)
                    If Not BackgroundWorker1.IsBusy Then
                        If Status1 Then
                            Exit While
                        Else
                            Me.Timer1.Stop()
                            Return False
                        End If
                    End If
                End While
            Next

            If UploadOneFile(LocalOrderDir & "\pw_OrderInfo.xml", gUrl, "pw_OrderInfo.xml") Then
                Upload2FTP = True
            Else
                Upload2FTP = False
            End If
            ' Resets the bar after a finished upload.
            Me.ProgressBar1.Value = 1


        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "Upload2FTP", LogType.Exception, ex.ToString)
        End Try
        Me.Timer1.Stop()
    End Function

    ''' <summary>
    ''' Runs on the worker thread, using the shared fields as its arguments. Only a failed upload
    ''' sets e.Cancel. Resize errors are caught here and never cancel, so the calling loop carries
    ''' on with the original file.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        If garrXMLOrderFiles1 = "." Or garrXMLOrderFiles1 = ".." Then
            Exit Sub
        End If

        If bUploadImage Then
            If Not UploadOneFile(gLocalOrderDir, gUrl, garrXMLOrderFiles1) Then
                e.Cancel = True
            End If
            Exit Sub
        End If

        ' Shrinks the image so its shorter side equals gMaxPixel and keeps the aspect ratio. For
        ' 4000×3000 with gMaxPixel 1500, n is 3000 and the zoom is 0.5, so the target is
        ' 2000×1500. An image whose shorter side is already at or below the limit is not touched.
        If gMaxPixel > 0 Then
            Dim MyImage As RasterImage

            Try
                Dim MyCodec As New RasterCodecs
                Dim info As CodecsImageInfo = MyCodec.GetInformation(gLocalOrderDir, True)
                Dim MyZoom As Double = 1
                Dim n As Integer
                If info.Height < info.Width Then
                    n = info.Height
                Else
                    n = info.Width
                End If

                If n > gMaxPixel Then
                    MyZoom = gMaxPixel / n
                    MyImage = MyCodec.Load(gLocalOrderDir)

                    ' create a resize command
                    Dim resize As New ImageProcessing.ResizeCommand(New RasterImage(RasterMemoryFlags.Conventional, _
                                                                                    CInt(MyImage.Width * MyZoom), _
                                                                                    CInt(MyImage.Height * MyZoom), _
                                                                                    MyImage.BitsPerPixel, _
                                                                                    MyImage.Order, _
                                                                                    MyImage.ViewPerspective, _
                                                                                    MyImage.GetPalette, _
                                                                                    IntPtr.Zero, _
                                                                                    0), _
                                                                    RasterSizeFlags.Resample)
                    ' Run the command on image
                    resize.Run(MyImage)
                    ' The source image is released once the resample has produced the destination
                    ' image.
                    MyImage.Dispose()
                    ' Get the destination image
                    MyImage = resize.DestinationImage

                    ' The resized image is written back over the original path, so the later
                    ' upload and GetTotalSize see the smaller file.
                    If LeadSaveStamp(MyImage, gLocalOrderDir, 14) Then
                    End If

                    MyImage.Dispose()

                End If
                MyCodec.Dispose()
            Catch Ex As Exception
            End Try
        End If
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Turns the worker's cancel flag into Status1 for the polling loops.
        If e.Cancelled Then
            Status1 = False
        Else
            Status1 = True
        End If
    End Sub
    ''' <summary>
    ''' Makes up to four attempts, numbered 0 to 3. Each attempt uploads under a temporary name such
    ''' as "a.jpg_1.tmp" and then renames it to the final name, so the final name only ever refers
    ''' to a complete file. The function waits 10 seconds after each failed attempt except the last,
    ''' so a file that never succeeds costs at least 30 seconds before it returns False.
    ''' </summary>
    Private Function UploadOneFile(ByVal strFileName As String, ByVal Url As String, ByVal ftpFilename As String) As Boolean

        For i = 0 To 3
            UploadOneFile = False
            If UploadFile(strFileName, Url, ftpFilename + "_" + i.ToString + ".tmp") Then
                If RenameFTP(Url, ftpFilename + "_" + i.ToString + ".tmp", ftpFilename) Then
                    UploadOneFile = True
                    Exit For
                End If
            End If
            If i < 3 Then
                Thread.Sleep(10000)
            End If

        Next
    End Function
    Private Sub timerSendOrder_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerSendOrder.Tick
        ' Stopping the timer first prevents a second tick from starting another send while
        ' DoEvents runs inside the upload.
        timerSendOrder.Stop()
        Try

            OrderID = ""
            TotalSize = 0
            If UpLoadKioskOrder() Then
                ' A non-numeric order number makes CLng throw, which jumps to the Catch and skips
                ' saving and clearing the order folder.
                Dim lngNr As Long = CLng(OrderID)
                If lngNr > 0 Then
                    UpdateOrders(lngNr, TotalSize, FTPVerzeichnis, "")
                    Dim strText As String = "Ihre Bestellung wurde erfolgreich versendet"
                    SetClientText(strText, "/ClientText/Client/UploadFinished")
                    MsgBox(strText)
                Else
                    Dim strText As String = "Die Übertragung wurde abgebrochen. Fehlercode 100"
                    SetClientText(strText, "/ClientText/Client/UploadError100")
                    MsgBox(strText)
                End If

            End If
            ' Saving the order state runs whether or not the upload succeeded. The local order
            ' folder is then emptied by deleting and recreating it, and End terminates the
            ' application.
            DoSaveOrder(OrderID)
            DeleteDirectory(AppPath & "Order")
            CreateDirectory(AppPath & "Order")

            End

        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "timerSendOrder", LogType.Exception, ex.ToString)
        End Try
        If gblnEndProgramm = True Then Exit Sub
    End Sub
    ''' <summary>
    ''' Validates the local order file, then connects and creates the server folder orders/&lt;order
    ''' number&gt;. It then resizes, totals and uploads the images. Each failure shows its own
    ''' numbered message (101 to 105) and returns False; True is returned only after the upload and
    ''' the notification mail both complete.
    ''' </summary>
    Private Function UpLoadKioskOrder() As Boolean

        Dim strText As String
        Dim strDirOrder As String
        Dim classPwOrderXml As classpwOrders

        Try
            UpLoadKioskOrder = False

            classPwOrderXml = New classpwOrders

            strDirOrder = AppPath & "Order"

            If strDirOrder.Length > 0 Then

                Try
                    ' The order file is checked under ApplicationLocalDataPath, while the images
                    ' are read from the folder under AppPath.
                    If Not System.IO.File.Exists(ApplicationLocalDataPath & "Order\pw_OrderInfo.xml") Then
                        '          Auftragsdatei fehlt
                        strText = "Die Übertragung wurde abgebrochen. Fehlercode 101"
                        SetClientText(strText, "/ClientText/Client/UploadError101")
                        MsgBox(strText)
                        LogDB("pwStartBilderOffline Foto Service Daldanor", "UpLoadKioskOrder :", LogType.Programmfehler, "Auftragsdatei fehlt. Übertragung wurde abgebrochen.")
                        Exit Function
                    Else
                        If classPwOrderXml.ReadPwOrderXml(ApplicationLocalDataPath & "Order\pw_OrderInfo.xml", "") Then
                            OrderID = classPwOrderXml.PWOrderInfo.OrdernumberDB
                        Else
                            strText = "Die Übertragung wurde abgebrochen. Fehlercode 102"
                            SetClientText(strText, "/ClientText/Client/UploadError102")
                            MsgBox(strText)
                            LogDB("pwStartBilderOffline Foto Service Daldanor", "UpLoadKioskOrder :", LogType.Programmfehler, "Auftragsdatei fehlt. Übertragung wurde abgebrochen.")
                            Exit Function
                        End If

                        ' An order file without an order number is rejected, because the number
                        ' names the server folder.
                        If OrderID.Length = 0 Then
                            '          Auftragsnummer fehlt
                            strText = "Die Übertragung wurde abgebrochen. Fehlercode 103"
                            SetClientText(strText, "/ClientText/Client/UploadError103")
                            MsgBox(strText)
                            LogDB("pwStartBilderOffline Foto Service Daldanor", "UpLoadKioskOrder :", LogType.Programmfehler, "Auftragsnummer fehlt. Übertragung wurde abgebrochen.")
                            Exit Function
                        End If

                    End If
                Catch ex As Exception
                    LogDB("pwStartBilderOffline Foto Service Daldanor", "UpLoadKioskOrder Auftragsdatei:", LogType.Exception, ex.ToString)
                    ' Without its order number the order would go to a wrong server folder.
                    Exit Function
                End Try

                Application.DoEvents()
                If gblnEndProgramm = True Then Exit Function

                '        Übertrage das Verzeichnis und alle Dateien
                If ConnectToFtpServer() Then
                    Application.DoEvents()
                    ' The progress bar and the transferred-byte counter start at 1, not 0.
                    ProgressBar1.Minimum = 1
                    gDblOrderSize = 1
                    If gblnEndProgramm = True Then Exit Function
                    ' The folder name kept here is passed to UpdateOrders after a successful send.
                    FTPVerzeichnis = OrderID
                    If CreateFtpDirectory(Slash, "orders/" & OrderID, strDirOrder) Then
                        Application.DoEvents()
                        If gblnEndProgramm = True Then Exit Function
                        If DoResizeImages(strDirOrder, classPwOrderXml) Then
                            GetTotalSize(classPwOrderXml, strDirOrder)
                            ' The bar works in kilobytes, so a byte total above the Integer range
                            ' cannot overflow it.
                            ProgressBar1.Maximum = TotalSize / 1024
                            ProgressBar1.Value = 1
                            lblSize.Text = "Gesamtvolumen: " + SizeInMB(TotalSize)
                            If Upload2FTP(strDirOrder, classFtpInternalSettings.URL, "orders/" & OrderID, classPwOrderXml) Then
                                SendErrorMail("Auftrag gesendet: ", "", "")
                                If gblnEndProgramm = True Then Exit Function
                                UpLoadKioskOrder = True
                            Else
                                UpLoadKioskOrder = False
                            End If
                        Else
                            UpLoadKioskOrder = False
                        End If
                    Else
                        strText = "Die Übertragung wurde abgebrochen. Fehlercode 104"
                        SetClientText(strText, "/ClientText/Client/UploadError104")
                        MsgBox(strText)
                    End If

                Else
                    strText = "Die Übertragung wurde abgebrochen. Fehlercode 105"
                    SetClientText(strText, "/ClientText/Client/UploadError105")
                    MsgBox(strText)
                    UpLoadKioskOrder = False
                End If
            End If
        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "UpLoadKioskOrder :", LogType.Exception, ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Sums the lengths of the order's images in bytes. A missing or unreadable file is skipped and
    ''' adds nothing.
    ''' </summary>
    Private Sub GetTotalSize(ByVal classPwOrderXml As classpwOrders, ByVal strDirectory As String)
        Dim f As FileInfo

        Try
            TotalSize = 0
            For i = 0 To classPwOrderXml.m_MaxOrderImages - 1
                Try
                    f = New FileInfo(strDirectory & "\" & classPwOrderXml.OrderImages(i).Filename)
                    TotalSize += f.Length
                Catch ex As Exception
                End Try
            Next
            ProgressBar1.Maximum = TotalSize / 1024

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the header, progress bar and button centred and spread across the form width.
    ''' </summary>
    Private Sub ftpClient_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        panelHeader.Top = 10
        panelHeader.Width = Me.Width - 40
        panelHeader.Left = CInt((Me.Width - panelHeader.Width) / 2) - 5

        lblHeader.Width = panelHeader.Width - panelHeaderLogo.Width

        ProgressBar1.Top = panelHeader.Top + 100
        ProgressBar1.Left = 15
        ProgressBar1.Width = Me.Width - 40

        btnEnd.Top = ProgressBar1.Top + 100
        btnEnd.Left = (Me.Width - btnEnd.Width) / 2

    End Sub

    ''' <summary>
    ''' Sets gblnEndProgramm, which every polling loop checks between waits. It saves the order
    ''' state, waits three seconds and ends the application.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click

        timerSendOrder.Stop()
        Me.Opacity = 0.5
        gblnEndProgramm = True
        Application.DoEvents()
        DoSaveOrder(OrderID)
        Thread.Sleep(3000)
        End
    End Sub
    ''' <summary>
    ''' Column indexes of an order list in declared order, from Gesendet = 0 to OrderIndex = 8.
    ''' </summary>
    Enum OrderSpaltenIndex
        Gesendet
        AddDate
        FtpVerzeichnis
        Status
        AnzDateien
        SizeMB
        PurOrdernummer
        Finishdate
        OrderIndex
    End Enum

    ''' <summary>
    ''' Converts gDblOrderSize into kilobytes for the bar, and into kbit/s as bytes × 8 / seconds /
    ''' 1024. The remaining time is (total KB − done KB) divided by (kbit/s ÷ 8). For example,
    ''' 2,048,000 bytes after 100 s gives 160 kbit/s, or 20 KB/s. With 10,000 KB total and 2,000 KB
    ''' done, that leaves 400 s, shown as 00:06:40.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim DoneSize As Integer
        Try
            DoneSize = gDblOrderSize / 1024
            ' This local variable shadows the TotalSize field and holds the bar maximum in
            ' kilobytes, not bytes.
            Dim TotalSize As Double = Me.ProgressBar1.Maximum
            Dim elapsedTime As TimeSpan
            Dim Geschw As Double
            Dim TimeLeft As Integer
            Dim RestzeitDate As Date
            Dim RandomDate As Date

            elapsedTime = New TimeSpan(Now.Ticks - StartTime.Ticks)

            Geschw = gDblOrderSize * 8 / elapsedTime.TotalSeconds / 1024
            RestzeitDate = New Date(2009, 1, 1, 0, 0, 0)
            RandomDate = New Date(2009, 1, 1, 0, 0, 0)
            TimeLeft = Int((TotalSize - DoneSize) / (Geschw / 8))
            ' The seconds are added to a fixed midnight base only so they can be formatted as
            ' HH:mm:ss, so a remaining time of 24 hours or more wraps around.
            RestzeitDate = RandomDate.AddSeconds(TimeLeft)
            lblÜbertragung.Text = UploadText & Geschw.ToString("0.00 kbits/s")
            lblRestzeit.Text = RestzeitDate.ToString("HH:mm:ss")
            ' The bar value is only set below its maximum, because assigning more than Maximum
            ' would throw.
            If DoneSize < ProgressBar1.Maximum Then
                Me.ProgressBar1.Value = DoneSize
                ProgressBar1.Update()
                Application.DoEvents()
            End If
        Catch ex As Exception
            ' Any arithmetic failure is swallowed and the labels keep their last values; an
            ' example is a remaining time too large for an Integer while the measured speed is
            ' still near zero.
            DoneSize = 0
        End Try

    End Sub

End Class
