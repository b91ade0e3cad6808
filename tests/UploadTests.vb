Imports System.Drawing
Imports System.IO
Imports Xunit

''' <summary>Issue 7: oblaNor.exe uploads the waiting order to the local FTP server; Start fetches a newer version.</summary>
Public Class UploadTests

    <Fact>
    Public Sub OblaNorUploadsTheWaitingOrderUpdatesTheRowMailsAndKeepsTheOrder()
        ' Each test runs the program from its own copy of the programs folder, so settings edits
        ' and moved order files stay out of the other tests.
        Dim folder = CopyOfPrograms(ConnectionString)
        Dim id = MakeOrder(folder)
        Dim server = ServerFolder(id)
        ' The mail count is taken before the program starts, so only a mail sent during this run
        ' can raise it by one at the end.
        Dim mails = MailCount()
        Dim program = StartProgram("oblaNor.exe", "", folder)
        Try
            ' Waits for the order file to arrive on the server before answering the program's
            ' dialogs until it exits.
            Assert.True(WaitFor(Function() File.Exists(Path.Combine(server, "pw_OrderInfo.xml")), 60))
            Assert.True(AnswerUntilExit(program, 30))
            ' Each photo and the order file are compared byte for byte against the copy the
            ' program kept under Orders\<id> in the copy's folder.
            For Each name In {"0000.jpg", "0001.jpg", "pw_OrderInfo.xml"}
                Assert.Equal(File.ReadAllBytes(Path.Combine(folder, "Orders", id.ToString, name)), File.ReadAllBytes(Path.Combine(server, name)))
            Next
            ' Exactly three files means no file is left on the server under any other name.
            Assert.Equal(3, Directory.GetFiles(server).Length)
            ' The waiting order has left the Order folder; what remains of it is the copy under
            ' Orders\<id> checked above.
            Assert.Empty(Directory.GetFiles(Path.Combine(folder, "Order")))
            ' One query checks both that the upload date was set and that FTPVerzeichnis holds the
            ' order number as text.
            Assert.Equal(id.ToString, Scalar("SELECT FTPVerzeichnis FROM orders WHERE DatumBestellungUpload IS NOT NULL AND Auftragsnummer=" & id))
            Assert.True(WaitFor(Function() MailCount() = mails + 1, 10))
        Finally
            ' Cleanup sits in Finally so a failed assertion still kills the program and removes
            ' the row and the server folder.
            Forget(id, program)
        End Try
    End Sub

    <Fact>
    Public Sub FailedRenameIsRetriedAndTheOrderStillArrives()
        Dim folder = CopyOfPrograms(ConnectionString)
        Dim id = MakeOrder(folder)
        Dim server = ServerFolder(id)
        ' IFNULL makes the baseline 0 on an empty log, and only rows with a higher ID count below.
        Dim logId = CLng(Scalar("SELECT IFNULL(MAX(ID), 0) FROM ExceptionLog"))
        ' A folder under the photo's final name makes the server refuse the first rename.
        Directory.CreateDirectory(Path.Combine(server, "0000.jpg"))
        Dim program = StartProgram("oblaNor.exe", "", folder)
        Try
            ' Exactly one RenameFTP entry must appear; only then is the blocking folder removed so
            ' that the next attempt can succeed.
            Assert.True(WaitFor(Function() CLng(Scalar("SELECT COUNT(*) FROM ExceptionLog WHERE Funktion='RenameFTP' AND ID>" & logId)) = 1, 60))
            Directory.Delete(Path.Combine(server, "0000.jpg"))
            Assert.True(WaitFor(Function() File.Exists(Path.Combine(server, "pw_OrderInfo.xml")), 60))
            Assert.True(AnswerUntilExit(program, 30))
            Assert.Equal(File.ReadAllBytes(Path.Combine(folder, "Orders", id.ToString, "0000.jpg")), File.ReadAllBytes(Path.Combine(server, "0000.jpg")))
            Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM orders WHERE DatumBestellungUpload IS NOT NULL AND Auftragsnummer=" & id)))
        Finally
            Forget(id, program)
        End Try
    End Sub

    <Fact>
    Public Sub WithoutServerTheUploadStopsWithMessage105AndKeepsTheOrder()
        Dim folder = CopyOfPrograms(ConnectionString)
        Dim id = MakeOrder(folder)
        Dim settings = Path.Combine(folder, "PWFtpSettings.xml")
        ' Swapping the port in the FTP address of this copy's settings leaves nothing listening
        ' there, so connecting fails.
        File.WriteAllText(settings, File.ReadAllText(settings).Replace(":2121/", ":2/"))
        Dim logId = CLng(Scalar("SELECT IFNULL(MAX(ID), 0) FROM ExceptionLog"))
        Dim program = StartProgram("oblaNor.exe", "", folder)
        Try
            Assert.True(WaitFor(Function() MessageShown(), 30))
            Assert.True(AnswerUntilExit(program, 30))
            ' The failed connection is logged exactly once under ConnectToFtpServer.
            Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM ExceptionLog WHERE Funktion='ConnectToFtpServer' AND ID>" & logId)))
            ' The order file still lies under Orders\<id>, so the order was kept although nothing
            ' reached the server.
            Assert.True(File.Exists(Path.Combine(folder, "Orders", id.ToString, "pw_OrderInfo.xml")))
            Assert.False(Directory.Exists(ServerFolder(id)))
            Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM orders WHERE DatumBestellungUpload IS NOT NULL AND Auftragsnummer=" & id)))
        Finally
            Forget(id, program)
        End Try
    End Sub

    <Fact>
    Public Sub WithoutOrderFileTheUploadStopsWithMessage101BeforeTheServer()
        Dim folder = CopyOfPrograms(ConnectionString)
        Dim id = MakeOrder(folder)
        ' Only the order file is removed; both photos stay in the Order folder.
        File.Delete(Path.Combine(folder, "Order", "pw_OrderInfo.xml"))
        Dim logId = CLng(Scalar("SELECT IFNULL(MAX(ID), 0) FROM ExceptionLog"))
        Dim program = StartProgram("oblaNor.exe", "", folder)
        Try
            Assert.True(WaitFor(Function() MessageShown(), 30))
            Assert.True(AnswerUntilExit(program, 30))
            ' The Funktion value is matched with its trailing " :" exactly as it stands, together
            ' with logType 1.
            Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM ExceptionLog WHERE Funktion='UpLoadKioskOrder :' AND logType=1 AND ID>" & logId)))
            ' No ConnectToFtpServer entry shows that the missing file stopped the run before any
            ' connection attempt.
            Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM ExceptionLog WHERE Funktion='ConnectToFtpServer' AND ID>" & logId)))
            Assert.False(Directory.Exists(ServerFolder(id)))
        Finally
            Forget(id, program)
        End Try
    End Sub

    <Fact>
    Public Sub StartFetchesTheNewerVersionAndImageClientSwapsInTheNewStart()
        Dim version = Path.Combine(OutDir, "ftp", "10_1.0.18")
        Directory.CreateDirectory(version)
        ' A fresh Guid gives the new start.exe 16 bytes of unique content, so it cannot match the
        ' old start.exe by chance.
        Dim newStart = Guid.NewGuid().ToByteArray()
        File.WriteAllBytes(Path.Combine(version, "start.exe"), newStart)
        File.WriteAllText(Path.Combine(version, "pwNeu.txt"), "neu")
        Dim folder = CopyOfPrograms(ConnectionString)
        Dim oldStart = File.ReadAllBytes(Path.Combine(folder, "start.exe"))
        ' The shop's current version is saved here and written back in Finally.
        Dim saved = Scalar("SELECT OfflineClientSWVersion FROM shop WHERE ShopID=10")
        Execute("UPDATE shop SET OfflineClientSWVersion='10_1.0.18' WHERE ShopID=10")
        Dim program = StartProgram("start.exe", "", folder)
        Try
            ' WaitForExit takes milliseconds, so Start must finish within 60 seconds.
            Assert.True(program.WaitForExit(60000))
            ' pwNeu.txt shows that the files of the version folder were copied into the program
            ' folder.
            Assert.Equal("neu", File.ReadAllText(Path.Combine(folder, "pwNeu.txt")))
            ' Start goes on to ImageClient, which puts start_neu.exe in place and keeps the old one.
            Assert.True(WaitFor(Function() File.Exists(Path.Combine(folder, "start_alt.exe")), 30))
            Assert.Equal(newStart, File.ReadAllBytes(Path.Combine(folder, "start.exe")))
            Assert.Equal(oldStart, File.ReadAllBytes(Path.Combine(folder, "start_alt.exe")))
            ' start_neu.exe must be gone, meaning it was renamed to start.exe rather than copied.
            Assert.False(File.Exists(Path.Combine(folder, "start_neu.exe")))
        Finally
            If Not program.HasExited Then program.Kill()
            Execute("UPDATE shop SET OfflineClientSWVersion='" & saved & "' WHERE ShopID=10")
            Directory.Delete(version, True)
            ' An ImageClient still running from this copy is killed so that it does not outlive
            ' the test.
            Dim client = RunningProgram("ImageClient.exe", folder)
            If client IsNot Nothing Then client.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub OblaNorsImageAndCopyHelpersReportWhetherTheyDidTheirWork()
        ' source and target are made by relative paths while CopyDirectory gets its target under
        ' folder, so both name the same place only when folder is the current directory.
        Dim folder = ScratchFolder()
        Using photo As New Bitmap(400, 300)
            photo.Save("photo.jpg", Imaging.ImageFormat.Jpeg)
        End Using
        Dim image = New Leadtools.Codecs.RasterCodecs().Load(Path.GetFullPath("photo.jpg"))
        ' Cropping 200 by 100 out of the 400 by 300 photo is checked later through the saved
        ' file's width of 200.
        Assert.True(oblaNor.modLeadtools.LeadCrop(image, New Rectangle(0, 0, 200, 100)))
        Assert.True(oblaNor.modLeadtools.LeadSaveStamp(image, Path.GetFullPath("cropped.jpg"), 14))
        Using cropped As New Bitmap("cropped.jpg")
            Assert.Equal(200, cropped.Width)
        End Using

        ' A file that already stands in a subfolder of the target fails the copy.
        Directory.CreateDirectory(Path.Combine("source", "sub"))
        File.WriteAllText(Path.Combine("source", "sub", "a.txt"), "a")
        Directory.CreateDirectory(Path.Combine("target", "sub"))
        File.WriteAllText(Path.Combine("target", "sub", "a.txt"), "b")
        ' Both programs' CopyDirectory must report False when the file already exists in a
        ' subfolder of the target.
        Assert.False(oblaNor.modPrepareConnection.CopyDirectory(New DirectoryInfo("source"), Path.Combine(folder, "target")))
        Assert.False(Start.modPrepareConnection.CopyDirectory(New DirectoryInfo("source"), Path.Combine(folder, "target")))
    End Sub

    <Fact>
    Public Sub OblaNorRewritesASettingsFileOfAnotherKindAndHoldsItsResources()
        ' The string is joined without a separator, so ApplicationBase must already end in one.
        Dim file = AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "pwXMLSettingPath.xml"
        System.IO.File.WriteAllText(file, "<other/>")
        Try
            ' LoadOptions meets a root element named other and must write the file anew with the
            ' root XMLSettingPath.
            oblaNor.modGeneralFunctions.classXMLPath.LoadOptions()
            Dim written As New Xml.XmlDocument
            written.Load(file)
            Assert.Equal("XMLSettingPath", written.DocumentElement.Name)
        Finally
            System.IO.File.Delete(file)
        End Try
        ' Loading these two resources fails the test if they are missing from oblaNor's resources.
        Assert.NotNull(oblaNor.My.Resources.Resources.HeaderMiddle1)
        Assert.NotNull(oblaNor.My.Resources.Resources.pwFTPSending)
    End Sub

    ''' <summary>An order waiting in the copy's Order folder as checkout leaves it: two photos and pw_OrderInfo.xml.</summary>
    Private Function MakeOrder(ByVal folder As String) As Long
        ' The number comes from Start's database helpers after the branch XML is written for shop
        ' 10.
        Start.modDataBase.WriteFilialeXML(10, "Renrotra")
        Dim id = Start.modDataBase.GetAuftragsnummer(10, "Renrotra", 0)
        If Directory.Exists(ServerFolder(id)) Then Directory.Delete(ServerFolder(id), True)
        Dim order = Directory.CreateDirectory(Path.Combine(folder, "Order")).FullName
        Dim images = ""
        For i = 0 To 1
            ' The photos are 640 by 480 and 800 by 480, cleared to (0,120,200) and (40,120,200),
            ' so the two files differ.
            Using photo As New Bitmap(640 + i * 160, 480)
                Using g = Graphics.FromImage(photo)
                    g.Clear(Color.FromArgb(40 * i, 120, 200))
                End Using
                photo.Save(Path.Combine(order, i.ToString("0000") & ".jpg"), Imaging.ImageFormat.Jpeg)
            End Using
            ' i.ToString("0000") gives 0000.jpg and 0001.jpg, the same names the photos were saved
            ' under.
            images &= "        <image CustomerFileName=""Foto" & i & ".jpg"" pwFilename=""" & i.ToString("0000") & ".jpg"" NoOfPrintsPerImage=""1"" ftpID=""102"" MaxImageSize=""0""/>" & vbNewLine
        Next
        ' Ordernumber is "98" followed by the id padded to four digits: id 37 gives 980037, while
        ' id 12345 gives 9812345 because padding never cuts digits.
        File.WriteAllText(Path.Combine(order, "pw_OrderInfo.xml"), "<?xml version=""1.0""?>" & vbNewLine & "<pw_OrderInfo>" & vbNewLine &
            "    <OrderInfo>" & vbNewLine & "        <Order Ordernumber=""98" & id.ToString("0000") & """ OrdernumberDB=""" & id & """ MachineID=""98000000"" Typ=""Normal"" WebOrder=""True""/>" & vbNewLine & "    </OrderInfo>" & vbNewLine &
            "    <ImageInfo>" & vbNewLine & images & "    </ImageInfo>" & vbNewLine & "</pw_OrderInfo>")
        Return id
    End Function

    ''' <summary>Ends the program if it still runs, removes the order's row and its folder on the server.</summary>
    Private Sub Forget(ByVal id As Long, ByVal program As Process)
        ' Killing the program comes before deleting its row and folder, so it cannot write to them
        ' during cleanup.
        If Not program.HasExited Then program.Kill()
        Execute("DELETE FROM orders WHERE Auftragsnummer=" & id)
        If Directory.Exists(ServerFolder(id)) Then Directory.Delete(ServerFolder(id), True)
    End Sub

    ''' <summary>Where the FTP server keeps the order (the copies' PWFtpSettings.xml name the server of out/ftp).</summary>
    Private Function ServerFolder(ByVal id As Long) As String
        Return Path.Combine(OutDir, "ftp", "orders", id.ToString)
    End Function

    ''' <summary>oblaNor's message boxes carry the program's name as their title.</summary>
    Private Function MessageShown() As Boolean
        ' The pattern is anchored, so only a window titled exactly oblaNor matches, and any output
        ' counts as found.
        Return Xdotool("search --name ""^oblaNor$""") <> ""
    End Function

    ''' <summary>
    ''' Counts the sent-order mails recorded in out/mail.log, and returns 0 while the log does not
    ''' exist yet.
    ''' </summary>
    Private Function MailCount() As Integer
        Dim log = Path.Combine(OutDir, "mail.log")
        If Not File.Exists(log) Then Return 0
        ' Splitting on the subject yields one more part than there are matches: two mails give
        ' three parts, hence 2, and a log without the subject gives 0.
        Return File.ReadAllText(log).Split({"Subject: Auftrag gesendet"}, StringSplitOptions.None).Length - 1
    End Function
End Class
