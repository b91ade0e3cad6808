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
    ''' VB bounds give indices 0 to 5000. MaxSendedOrders counts the filled entries.
    ''' </summary>
    Public SendedOrder(MAXNOPWORDERS) As String
    Public MaxSendedOrders As Integer = 0

#Region "Testen, ob der Auftrag schon verarbeitet wurde"
    Private Function OrderWasSend(ByVal OrderPath As String) As Boolean
        Dim x As Integer
        OrderWasSend = False
        ' Exact, case-sensitive comparison, so the same folder written with different casing or a
        ' trailing backslash counts as not sent.
        For x = 0 To MaxSendedOrders - 1
            If SendedOrder(x) = OrderPath Then
                OrderWasSend = True
            End If
        Next

    End Function
#End Region

#Region "Ohne Verzeichnisnamen"
    Public Function GetWorkingDir(ByVal strDirPath As String) As String
        Dim aktDir As DirectoryInfo
        GetWorkingDir = ""
        Try


            If Directory.Exists(strDirPath) Then
                aktDir = New DirectoryInfo(strDirPath)
                ' Only the last folder name, e.g. "C:\Orders\4711" gives "4711". A missing folder
                ' gives "".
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
                ' An existing target is overwritten; a missing source does nothing.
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
                    ' Read-only files can only be deleted after their attributes are reset. A
                    ' failing file is skipped and the rest continue; subfolders stay untouched.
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
                        ' Without overwrite an existing target throws, and that file is skipped.
                        ' The source file's attributes are reset to Normal as well.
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
    Public Function RenameFile(ByVal strDirectory As String, ByVal oldFname As String, ByVal newFname As String) As Boolean
        Try
            RenameFile = False
            If File.Exists(oldFname) Then
                ' oldFname must be a full path; the new name is joined to strDirectory. An
                ' existing target makes Move throw, which returns False.
                File.Move(oldFname, strDirectory & "\" & newFname)
                RenameFile = True
            End If
        Catch ex As Exception
        End Try

    End Function
#End Region
#End Region

#Region "Create Directory"
    Public Function CreateDirectory(ByVal DirPath As String) As Boolean
        ' Also True when the folder already existed.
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
    Public Function DeleteDirectory(ByVal DirPath As String) As Boolean
        '. Keine Rückmeldung als Fehler werten
        DeleteDirectory = True
        Try
            If Directory.Exists(DirPath) Then
                ' Deletes recursively. A missing folder counts as success.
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

            ' E.g. 5,242,880 bytes gives "5.00 MB".
            SizeInBytes = SizeInBytes / 1048576
            SizeInMB = SizeInBytes.ToString("0.00") & " MB"

        Catch ex As Exception

        End Try

    End Function
#End Region

#Region "copyDirectory"
    ''' <summary>
    ''' Files are copied first, then subfolders recursively. The first file that fails, e.g. because
    ''' the target exists, ends the call with False. dirDest must already exist.
    ''' </summary>
    Public Function CopyDirectory(ByVal dirSource As DirectoryInfo, ByVal dirDest As String) As Boolean
        Try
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
                Directory.CreateDirectory(dirDest + "\" + aktdirInfo.Name)
                CopyDirectory(aktdirInfo, dirDest + "\" + aktdirInfo.Name)
            Next

            CopyDirectory = True

        Catch ex As Exception
        End Try

    End Function
#End Region


End Module
