' Holds FTP settings, a fixed list of already-sent order paths, and file and folder helpers for
' copy, delete, rename and recursive copy. Almost all helpers swallow errors and report success,
' if at all, only by a Boolean. OrderWasSend reads the first MaxSendedOrders entries of
' SendedOrder, so the two must be kept in step by whoever adds to the list. DownloadSoftware
' reloads the FTP settings on every call, then lists one server folder and downloads each listed
' name into the program folder.
Imports System
Imports System.Drawing.Image
Imports System.IO
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Reflection
Imports System.Xml.XPath
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Win32
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms.VisualStyles


Module modPrepareConnection
    Public Const MAXNOPWORDERS As Integer = 5000
    Public Const FtpBufferSize As Integer = 2048
    Public cPrintServerSettings As New classPrintServerSettingsSerialize
    Public classFtpInternalSettings As New FtpSettings
    ''' <summary>
    ''' Bound 5000 gives indexes 0 to 5000, i.e. 5001 slots.
    ''' </summary>
    Public SendedOrder(MAXNOPWORDERS) As String
    Public MaxSendedOrders As Integer = 0
    Public Enum SendFTPStatus
        Ok
        SendError
        NoOrder
    End Enum
    ''' <summary>
    ''' A case-sensitive exact match in any of the first MaxSendedOrders slots gives True; with a
    ''' count of 0 the result is False.
    ''' </summary>
    Private Function OrderWasSend(ByVal OrderPath As String) As Boolean
        Dim bRet As Boolean = False
        For i As Integer = 0 To MaxSendedOrders - 1
            If SendedOrder(i) = OrderPath Then bRet = True
        Next

        Return bRet
    End Function
    ''' <summary>
    ''' Only the last path segment is returned, e.g. "C:\Orders\A12" gives "A12"; a missing folder
    ''' gives "".
    ''' </summary>
    Function GetWorkingDir(ByVal strDirPath As String) As String
        Dim wDir As String = ""
        Try
            If (Directory.Exists(strDirPath)) Then
                Dim AktDirectory As DirectoryInfo = New DirectoryInfo(strDirPath)
                wDir = AktDirectory.Name
            End If
        Catch ex As Exception

        End Try
        Return wDir
    End Function
    Public Sub copyFile(ByVal Sourcefile As String, ByVal DestFile As String)
        Try
            If File.Exists(Sourcefile) Then
                ' Overwrites an existing destination; a missing source does nothing.
                File.Copy(Sourcefile, DestFile, True)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub DeleteFile(ByVal Sourcefile As String)
        Try
            If File.Exists(Sourcefile) Then
                File.Delete(Sourcefile)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub DeleteFiles(ByVal DirPath As String)
        Dim files As String()
        Try
            files = Directory.GetFiles(DirPath)
            For Each fileName In files
                Try
                    Dim fi As FileInfo = New FileInfo(fileName)
                    ' Resetting the attributes to Normal first lets read-only files be deleted.
                    ' Only top-level files are removed; a failing file is skipped.
                    fi.Attributes = FileAttributes.Normal
                    fi.Delete()
                Catch
                End Try
            Next
        Catch ex As Exception

        End Try
    End Sub
    Public Sub CopyDirFiles(ByVal SrcPath As String, ByVal DestPath As String)
        Dim files As String()
        Try
            files = Directory.GetFiles(SrcPath)
            For Each fileName In files
                Try
                    If File.Exists(fileName) Then
                        Dim fi As FileInfo = New FileInfo(fileName)
                        fi.Attributes = FileAttributes.Normal
                        ' CopyTo does not overwrite, so names already in DestPath are skipped. The
                        ' source files' attributes are reset to Normal as a side effect.
                        fi.CopyTo(DestPath & "\" & fi.Name)
                    End If

                Catch
                End Try
            Next
        Catch ex As Exception

        End Try
    End Sub
    Function RenameFile(ByVal strDirectory As String, ByVal oldFname As String, ByVal newFname As String) As Boolean
        RenameFile = False
        Try
            If File.Exists(oldFname) Then
                ' oldFname is a full path, while newFname is only a name joined to strDirectory. A
                ' missing source or an existing target gives False.
                File.Move(oldFname, strDirectory & "\" & newFname)
                RenameFile = True
            End If

        Catch ex As Exception

        End Try
    End Function

    Public Function CreateDirectory(ByVal DirPath As String) As Boolean
        Dim retWert As Boolean = True
        Try
            ' A folder that already exists also counts as success.
            If Not Directory.Exists(DirPath) Then
                Directory.CreateDirectory(DirPath)
            End If
        Catch ex As Exception
            retWert = False
        End Try
        Return retWert
    End Function
    Public Function DeleteDirectory(ByVal DirPath As String) As Boolean
        Dim retWert As Boolean = True
        Try
            If Directory.Exists(DirPath) Then
                Directory.Delete(DirPath, True)
            End If
        Catch ex As Exception
            retWert = False
        End Try
        Return retWert
    End Function
    Function SizeInMB(ByVal SizeInBytes As Double) As String
        Dim sSize As String = "0 MB"
        Try
            Const conMB As Double = 1048576
            ' 1048576 bytes per MB, so 3670016 gives "3.50 MB".
            SizeInBytes = SizeInBytes / conMB
            sSize = SizeInBytes.ToString("0.00") & " MB"
        Catch ex As Exception

        End Try
        Return sSize
    End Function
    ''' <summary>
    ''' dirDest must exist. The first failing file, also in a subfolder, ends the call with False
    ''' and leaves a partial copy.
    ''' </summary>
    Public Function CopyDirectory(ByVal dirSource As System.IO.DirectoryInfo, ByVal dirDest As String) As Boolean

        Dim Retval As Boolean
        Try
            Retval = False

            Dim dirInfo As System.IO.DirectoryInfo
            Dim fi As System.IO.FileInfo

            Dim aryFi As System.IO.FileInfo() = dirSource.GetFiles()
            Dim aryDi As System.IO.DirectoryInfo()

            ' Files come first, then each subfolder is created and copied depth-first; a False
            ' from any level propagates upward.
            For Each fi In aryFi
                Try
                    fi.CopyTo(dirDest & "\" & fi.Name)
                Catch ex As Exception
                    Return Retval
                End Try

            Next

            aryDi = dirSource.GetDirectories()
            For Each dirInfo In aryDi
                System.IO.Directory.CreateDirectory(dirDest & "\" & dirInfo.Name)
                If Not CopyDirectory(dirInfo, dirDest & "\" & dirInfo.Name) Then Return Retval
            Next


            Retval = True

        Catch ex As Exception

        End Try

        Return Retval

    End Function
    ''' <summary>
    ''' Fetches every file of the server folder named like the version (URL from PWFtpSettings.xml,
    ''' e.g. ftp://host/10_1.0.18/) into the program folder. Start itself cannot be overwritten while it
    ''' runs, so start.exe arrives as start_neu.exe, which ImageClient swaps in at its start. False when
    ''' the listing or any file fails.
    ''' </summary>
    Public Function DownloadSoftware(ByVal Version As String) As Boolean
        Dim Url As String
        Dim Dateien As String()
        DownloadSoftware = False
        Try
            classFtpInternalSettings.LoadOptions(ApplicationLocalDataPath & "PWFtpSettings.xml")
            ' The version is appended directly, so the configured URL must end with "/".
            Url = classFtpInternalSettings.URL & Version & "/"
            Dim request As System.Net.FtpWebRequest = CType(System.Net.WebRequest.Create(Url), System.Net.FtpWebRequest)
            request.Credentials = New System.Net.NetworkCredential(classFtpInternalSettings.User, classFtpInternalSettings.Password)
            request.Method = System.Net.WebRequestMethods.Ftp.ListDirectory
            Using reader As New StreamReader(request.GetResponse().GetResponseStream())
                ' Splitting on CRLF or LF with empty entries removed gives one name per listed
                ' line.
                Dateien = reader.ReadToEnd().Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            End Using
            ' An empty listing returns False without downloading.
            If Dateien.Length = 0 Then Exit Function
            Dim client As New System.Net.WebClient
            client.Credentials = request.Credentials
            For Each Datei As String In Dateien
                If Datei.ToLower = "start.exe" Then
                    client.DownloadFile(Url & Datei, AppPath & "start_neu.exe")
                Else
                    ' DownloadFile replaces existing files of the same name.
                    client.DownloadFile(Url & Datei, AppPath & Datei)
                End If
            Next
            DownloadSoftware = True
        Catch ex As Exception
            ' Files downloaded before the failure stay in place.
            LogDB(Programm, "DownloadSoftware", LogType.Exception, ex.ToString)
        End Try
    End Function
End Module
