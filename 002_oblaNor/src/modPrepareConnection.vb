' File and directory helpers, FTP transfer functions and an error mail sender for the upload
' process. The file helpers catch exceptions and report through a Boolean or do nothing. The FTP
' functions build every request through FtpRequest with the URL and credentials from
' classFtpInternalSettings, and log failures with LogDB. UploadFile shares state with the upload
' form: it adds sent bytes to gDblOrderSize and stops when gblnEndProgramm becomes True. A remote
' folder made by CreateFtpDirectory must exist before files are uploaded into it.
Imports System.IO
Imports System.Windows.forms
Imports System.Drawing

Module modPrepareConnection

    Public cPrintServerSettings As New classPrintServerSettingsSerialize
    Public classFtpInternalSettings As New FtpSettings
    Public Enum SendFTPStatus
        Ok
        SendError
        NoOrder
    End Enum

    Public Const MAXNOPWORDERS As Integer = 5000
    Public Const FtpBufferSize As Integer = 2048
    ''' <summary>
    ''' VB array bounds are inclusive, so there are MAXNOPWORDERS+1 slots. MaxSendedOrders counts
    ''' how many of them are filled.
    ''' </summary>
    Public SendedOrder(MAXNOPWORDERS) As String
    Public MaxSendedOrders As Integer = 0
    ''' <summary>
    ''' Set by "Übertragung abbrechen"; the upload loops and UploadFile stop when they see it.
    ''' </summary>
    Public gblnEndProgramm As Boolean = False
    ''' <summary>
    ''' Bytes sent so far, added to by UploadFile; the upload form's timer shows speed and time left from it.
    ''' </summary>
    Public gDblOrderSize As Double = 0
    Public Slash As String = "/"
    ''' <summary>
    ''' Shrinks the order's images to their MaxImageSize before the upload (ftpClientUpload.DoResizeImages).
    ''' </summary>
    Public OnlyDradavex As Boolean = False

#Region "Testen, ob der Auftrag schon verarbeitet wurde"
    ''' <summary>
    ''' Linear, case-sensitive search over the first MaxSendedOrders entries. A match sets True and
    ''' the loop still runs to the end.
    ''' </summary>
    Private Function OrderWasSend(ByVal OrderPath As String) As Boolean
        Dim x As Integer
        OrderWasSend = False
        For x = 0 To MaxSendedOrders - 1
            If SendedOrder(x) = OrderPath Then
                OrderWasSend = True
            End If
        Next

    End Function
#End Region

#Region "Ohne Verzeichnisnamen"
    ''' <summary>
    ''' Returns only the last folder name. For example, "C:\orders\4711\" gives "4711". It returns
    ''' "" when the folder does not exist or the path is invalid.
    ''' </summary>
    Public Function GetWorkingDir(ByVal strDirPath As String) As String
        Dim aktDir As DirectoryInfo
        GetWorkingDir = ""
        Try


            If Directory.Exists(strDirPath) Then
                aktDir = New DirectoryInfo(strDirPath)
                GetWorkingDir = aktDir.Name
            End If
        Catch ex As Exception

        End Try
    End Function
#End Region

#Region "Kopieren / Löschen / Verschieben eines Files"

#Region "Kopieren"
    Public Sub copyFile(ByVal Sourcefile As String, ByVal DestFile As String)
        Try
            If File.Exists(Sourcefile) Then
                ' An existing DestFile is overwritten. A missing source does nothing, with no
                ' signal to the caller.
                File.Copy(Sourcefile, DestFile, True)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Löschen"
    Public Sub DeleteFile(ByVal Sourcefile As String)
        Try
            If File.Exists(Sourcefile) Then
                File.Delete(Sourcefile)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only files directly in DirPath are deleted; subfolders are left alone.
    ''' </summary>
    Public Sub DeleteFiles(ByVal DirPath As String)
        Dim strFile As String
        Dim aktFileInfo As FileInfo
        Dim FileArray As String()
        Try

            ' Load files.
            FileArray = Directory.GetFiles(DirPath)
            For Each strFile In FileArray

                Try
                    aktFileInfo = New FileInfo(strFile)
                    ' Resetting the attributes first lets read-only files be deleted too. The
                    ' per-file Try lets the loop continue past a locked file.
                    aktFileInfo.Attributes = FileAttributes.Normal
                    aktFileInfo.Delete()

                Catch ex As Exception

                End Try

            Next

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "copy DirectoryFiles"

    Public Sub CopyDirFiles(ByVal SrcPath As String, ByVal DestPath As String)
        Dim strFile As String
        Dim aktFileInfo As FileInfo
        Dim FileArray As String()
        Try

            ' Load files.
            FileArray = Directory.GetFiles(SrcPath)
            For Each strFile In FileArray
                Try
                    If File.Exists(strFile) Then
                        aktFileInfo = New FileInfo(strFile)
                        aktFileInfo.Attributes = FileAttributes.Normal
                        ' CopyTo without overwrite throws on an existing target. That file is
                        ' skipped and the rest are still copied. The attributes are changed on the
                        ' source file, and DestPath is expected without a trailing backslash.
                        aktFileInfo.CopyTo(DestPath + "\" + aktFileInfo.Name)
                    End If
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Umbenennen"
    ''' <summary>
    ''' oldFname is a full path while newFname is only a name placed in strDirectory, so this can
    ''' also move a file between folders. The result is False if the source is missing or the target
    ''' exists.
    ''' </summary>
    Public Function RenameFile(ByVal strDirectory As String, ByVal oldFname As String, ByVal newFname As String) As Boolean
        Try
            RenameFile = False
            If File.Exists(oldFname) Then
                File.Move(oldFname, strDirectory & "\" & newFname)
                RenameFile = True
            End If
        Catch ex As Exception
        End Try

    End Function
#End Region
#End Region

#Region "Create Directory"
    ''' <summary>
    ''' Returns True when the folder already exists or was created, and False only if creation
    ''' throws.
    ''' </summary>
    Public Function CreateDirectory(ByVal DirPath As String) As Boolean
        CreateDirectory = True
        Try


            If Not Directory.Exists(DirPath) Then
                Directory.CreateDirectory(DirPath)
            End If

        Catch ex As Exception
            CreateDirectory = False


        End Try
    End Function
#End Region

#Region "Delete Directory"
    ''' <summary>
    ''' Deletes recursively, including all contents. A missing folder counts as success.
    ''' </summary>
    Public Function DeleteDirectory(ByVal DirPath As String) As Boolean
        '. Keine Rückmeldung als Fehler werten
        DeleteDirectory = True
        Try
            If Directory.Exists(DirPath) Then
                Directory.Delete(DirPath, True)
            End If

        Catch ex As Exception
            DeleteDirectory = False

        End Try
    End Function
#End Region

#Region "More Functions "
    Public Function SizeInMB(ByVal SizeInBytes As Double) As String

        SizeInMB = "0 MB"
        Try

            ' For example, 5242880 bytes gives "5.00 MB". The decimal separator follows the
            ' current culture.
            SizeInBytes = SizeInBytes / 1048576
            SizeInMB = SizeInBytes.ToString("0.00") & " MB"

        Catch ex As Exception

        End Try

    End Function
#End Region

#Region "copyDirectory"
    ''' <summary>
    ''' Files are copied first, then subfolders recursively. The first file that fails, e.g. because
    ''' the target exists, ends the call with False, also in a subfolder. dirDest must already
    ''' exist.
    ''' </summary>
    Public Function CopyDirectory(ByVal dirSource As DirectoryInfo, ByVal dirDest As String) As Boolean
        Try
            ' Set first so that every Exit Function below returns False.
            CopyDirectory = False

            Dim aktFileInfo As FileInfo
            Dim aktdirInfo As DirectoryInfo

            For Each aktFileInfo In dirSource.GetFiles
                Try
                    aktFileInfo.CopyTo(dirDest + "\" + aktFileInfo.Name)
                Catch ex As Exception
                    Exit Function

                End Try
            Next

            Dim dirArray() As DirectoryInfo = dirSource.GetDirectories
            For Each aktdirInfo In dirArray
                ' Each subfolder is created before the recursion, because the recursive call
                ' expects dirDest to exist.
                Directory.CreateDirectory(dirDest + "\" + aktdirInfo.Name)
                If Not CopyDirectory(aktdirInfo, dirDest + "\" + aktdirInfo.Name) Then Exit Function
            Next

            CopyDirectory = True

        Catch ex As Exception
        End Try

    End Function
#End Region

#Region "FTP"
    ''' <summary>
    ''' Every call creates a fresh request with the user and password from classFtpInternalSettings.
    ''' Method is one of the WebRequestMethods.Ftp strings.
    ''' </summary>
    Private Function FtpRequest(ByVal Url As String, ByVal Method As String) As System.Net.FtpWebRequest
        Dim request As System.Net.FtpWebRequest = CType(System.Net.WebRequest.Create(Url), System.Net.FtpWebRequest)
        request.Credentials = New System.Net.NetworkCredential(classFtpInternalSettings.User, classFtpInternalSettings.Password)
        request.Method = Method
        Return request
    End Function

    Public Function ConnectToFtpServer() As Boolean
        ConnectToFtpServer = False
        Try
            ' Listing the configured root both tests login and connectivity. The response is
            ' closed right away so the connection is released.
            FtpRequest(classFtpInternalSettings.URL, System.Net.WebRequestMethods.Ftp.ListDirectory).GetResponse().Close()
            ConnectToFtpServer = True
        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "ConnectToFtpServer", LogType.Exception, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Creates FtpDir (e.g. "orders/4711") under the settings' URL one folder at a time, joined with
    ''' strSlash. True when the folder can be listed afterwards, also when it existed already.
    ''' </summary>
    Public Function CreateFtpDirectory(ByVal strSlash As String, ByVal FtpDir As String, ByVal LocalDir As String) As Boolean
        Dim Pfad As String = ""
        CreateFtpDirectory = False
        ' For "orders/4711", the first pass sends MakeDirectory for "orders" and the second for
        ' "orders" & strSlash & "4711". The settings URL is concatenated directly, so it has to
        ' end with a separator.
        For Each Teil As String In FtpDir.Split("/"c)
            If Pfad.Length > 0 Then Pfad &= strSlash
            Pfad &= Teil
            Try
                FtpRequest(classFtpInternalSettings.URL & Pfad, System.Net.WebRequestMethods.Ftp.MakeDirectory).GetResponse().Close()
            Catch ex As Exception
                ' An existing folder fails here too; the listing below decides.
            End Try
        Next
        Try
            FtpRequest(classFtpInternalSettings.URL & Pfad, System.Net.WebRequestMethods.Ftp.ListDirectory).GetResponse().Close()
            CreateFtpDirectory = True
        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "CreateFtpDirectory", LogType.Exception, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Sends LocalFile as Url/FtpFileName in FtpBufferSize blocks, adding each block to gDblOrderSize.
    ''' gblnEndProgramm aborts the transfer and returns False.
    ''' </summary>
    Public Function UploadFile(ByVal LocalFile As String, ByVal Url As String, ByVal FtpFileName As String) As Boolean
        Dim buffer(FtpBufferSize - 1) As Byte
        Dim n As Integer
        UploadFile = False
        Try
            Dim request As System.Net.FtpWebRequest = FtpRequest(Url & "/" & FtpFileName, System.Net.WebRequestMethods.Ftp.UploadFile)
            Using fs As New FileStream(LocalFile, FileMode.Open, FileAccess.Read)
                Using ftpStream As Stream = request.GetRequestStream()
                    n = fs.Read(buffer, 0, FtpBufferSize)
                    While n > 0
                        ' Checked before every block. After an abort, the bytes already sent stay
                        ' counted in gDblOrderSize.
                        If gblnEndProgramm Then
                            request.Abort()
                            Exit Function
                        End If
                        ftpStream.Write(buffer, 0, n)
                        gDblOrderSize += n
                        n = fs.Read(buffer, 0, FtpBufferSize)
                    End While
                End Using
            End Using
            ' The transfer completes only once the request stream is closed by the Using block;
            ' GetResponse then reads the server's final reply.
            request.GetResponse().Close()
            UploadFile = True
        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "UploadFile", LogType.Exception, ex.ToString)
        End Try
    End Function

    Public Function RenameFTP(ByVal Url As String, ByVal OldName As String, ByVal NewName As String) As Boolean
        RenameFTP = False
        Try
            ' OldName is resolved under Url, and NewName is passed to the server as given in the
            ' rename request.
            Dim request As System.Net.FtpWebRequest = FtpRequest(Url & "/" & OldName, System.Net.WebRequestMethods.Ftp.Rename)
            request.RenameTo = NewName
            request.GetResponse().Close()
            RenameFTP = True
        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "RenameFTP", LogType.Exception, ex.ToString)
        End Try
    End Function
#End Region

#Region "Mail"
    ''' <summary>
    ''' Mails Betreff and Text to the branch's own address from Filiale.xml, through the SMTP server in
    ''' PWFtpSettings.xml. Zusatz is appended to the subject.
    ''' </summary>
    Public Sub SendErrorMail(ByVal Betreff As String, ByVal Text As String, ByVal Zusatz As String)
        Try
            ' Filiale.xml is loaded only while the address is still empty, so later calls reuse
            ' the loaded settings. Sender and recipient are the same address.
            If classFilialeSettings.GeneralSettings.eMail = "" Then classFilialeSettings.LoadOptions(ApplicationLocalDataPath & "Filiale.xml")
            Dim Mail As New System.Net.Mail.MailMessage(classFilialeSettings.GeneralSettings.eMail, classFilialeSettings.GeneralSettings.eMail, Betreff & Zusatz, Text)
            Dim Smtp As New System.Net.Mail.SmtpClient(classFtpInternalSettings.SmtpHost, classFtpInternalSettings.SmtpPort)
            Smtp.Send(Mail)
        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "SendErrorMail", LogType.Exception, ex.ToString)
        End Try
    End Sub
#End Region

End Module
