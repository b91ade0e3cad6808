' Shared globals and helper routines for a Windows Forms client. They cover path and file-name
' strings, control layout and cursors, proportional thumbnails, byte-size text, free space on the
' program's drive via WMI, header styling, and localized text read from an XML document.
' DoSaveOrder also copies the working "Order" folder into a named subfolder of "Orders". AppPath
' is the shared base for the log file and both order folders. docClientText must be loaded before
' SetClientText can find any text.
Imports System
Imports System.Drawing
Imports System.Drawing.Image
Imports System.IO
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Diagnostics
Imports System.Reflection
Imports System.Xml
Imports System.Xml.XPath
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.Win32
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms.VisualStyles


Module modGeneralFunctions

    ''' <summary>
    ''' Other members append names straight onto this value (AppPath &amp; "PWClient.log", AppPath
    ''' &amp; "Orders\"), so it is used as a folder path that ends in its separator.
    ''' </summary>
    Public AppPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
    Public gOrderNumber As Long
    Public gBorder As Integer
    Public gSurface As Integer
    Public aktOrdner As String
    Public gInvoiceName As String
    Public gFilialeID As String
    Public bCloseForm As Boolean
    Public ProgrammIcon As Drawing.Icon
    Public classCustomerInternalSettings As New SerialCustomerPWSettings
    Public classXMLPath As New XMLSettingPath
    Public gFilialIdFromMaschineID As String = ""
    ''' <summary>
    ''' Only SetClientText reads this document; until it is loaded, lookups find no nodes and leave
    ''' the caller's text unchanged.
    ''' </summary>
    Public docClientText As New Xml.XmlDocument
    Function GetInternFileName(ByVal value As Integer) As String
        ' "###000" pads to at least three digits and never truncates: 7 gives "007", 1234 gives
        ' "1234".
        Return Format(value, "###000")

    End Function
    Public Sub SetControlProperties(ByVal SetupControl As Control, ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal bVisible As Boolean)

        SetupControl.Top = iTop
        SetupControl.Left = iLeft
        SetupControl.Height = iHeight
        SetupControl.Width = iWidth
        SetupControl.Visible = bVisible


    End Sub
    Function Thumbnail_Proportional(ByVal b As Bitmap, ByVal w As Integer, ByVal h As Integer) As Bitmap
        ' A zero size means "derive it". Both zero keeps the original size; one zero follows the
        ' aspect ratio, e.g. 800x600 with w=200, h=0 gives h = 200/800*600 = 150.
        If w = 0 And h = 0 Then
            w = b.Size.Width
            h = b.Size.Height
        ElseIf w = 0 Then
            w = h / b.Size.Height * b.Size.Width
        ElseIf h = 0 Then
            h = w / b.Size.Width * b.Size.Height
        End If
        Return b.GetThumbnailImage(w, h, Nothing, Nothing)
    End Function
    Function ErsetzeVerboteneXMLZeichen(ByVal strOrg As String) As String
        Dim retWert As String = ""
        Try
            Dim strWork As String
            ' Drops < and >, and turns & and double quotes into spaces; a<b>&"c becomes "ab  c".
            ' Apostrophes stay. Null input throws inside the Try, so the result is "".
            strWork = strOrg.Replace("<", "")
            strWork = strWork.Replace(">", "")
            strWork = strWork.Replace("&", " ")
            Dim lChr1 As String = Chr(34)
            retWert = strWork.Replace(lChr1, " ")


        Catch ex As Exception

        End Try
        Return retWert
    End Function
    Function aktPath(ByVal Ordnername As String) As String
        aktPath = ""

        ' Adds a backslash only when one is missing, so "C:\Data" and "C:\Data\" both give
        ' "C:\Data\"; an empty string gives "\".
        If Right(Ordnername, 1) <> "\" Then
            aktPath = Ordnername & "\"
            Exit Function
        Else
            aktPath = Ordnername
            Exit Function
        End If

    End Function
    Function FileNamekürzen(ByVal strFile As String) As String
        If InStr(strFile, "\") >= 0 Then
            ' Takes the text after the last backslash, so "C:\a\b.txt" gives "b.txt". Without a
            ' backslash InStrRev returns 0 and Mid starts at 1, which returns the whole string.
            FileNamekürzen = Mid(strFile, InStrRev(strFile, "\") + 1)
        Else
            FileNamekürzen = strFile
        End If
    End Function
    Function Umrechnen(ByVal nSize As Double) As String


        ' Units are binary, and the first matching case wins. 5368709120 bytes is 5 GB, giving
        ' "5.00 GB"; 150 MB-range values are truncated by Fix; 1536 bytes gives "1.5 KB"; 512
        ' gives "512 Byte". Separators follow the current culture.
        Select Case nSize
            Case Is >= 1073741824
                nSize = nSize / 1073741824
                If nSize < 10 Then
                    Return Format(nSize, "0.00 GB")
                ElseIf nSize < 100 Then
                    Return Format(nSize, "0.0 GB")
                Else
                    Return Format(Fix(nSize), "0 GB")
                End If
            Case Is >= 1048576
                nSize = nSize / 1048576
                If nSize < 10 Then
                    Return Format(nSize, "0.00 MB")
                ElseIf nSize < 100 Then
                    Return Format(nSize, "0.0 MB")
                Else
                    Return Format(Fix(nSize), "0 MB")
                End If
            Case Is >= 1024
                nSize = nSize / 1024
                Return Format(nSize, "0.0 KB")
            Case Else
                Return Format(nSize, "0") & " Byte"
        End Select
    End Function
    Sub MainExeptionLog(ByVal Sender As String, ByVal ex As String)


    End Sub
    Sub WritePWKioskLog(ByVal wLine As String, ByVal DoFlush As Boolean)

        Dim sw As StreamWriter = Nothing
        Try
            ' AppendText creates the file when it is missing. No line break is added, so callers
            ' supply their own. Close in Finally writes out buffered text even when DoFlush is
            ' False.
            sw = File.AppendText(AppPath & "PWClient.log")
            sw.Write(wLine)
            If DoFlush Then sw.Flush()
        Catch e As Exception
        Finally
            If Not sw Is Nothing Then sw.Close()
        End Try


    End Sub
    Sub ClearControl(ByVal cont As Control)
        Try
            Dim i As Integer
            Dim j As Integer
            ' Walks backwards because Dispose removes a control from its parent's collection and
            ' would shift later indexes. Only grandchildren are disposed; the direct children stay
            ' in cont.
            For i = cont.Controls.Count - 1 To 0 Step -1
                For j = cont.Controls(i).Controls.Count - 1 To 0 Step -1
                    cont.Controls(i).Controls(j).Dispose()
                Next

            Next


        Catch ex As Exception
            MainExeptionLog("ClearControl Exception", ex.ToString)
        End Try
    End Sub
    Sub MOUSEWAIT()
        Cursor.Current = Cursors.WaitCursor
    End Sub
    Sub MOUSEHand()
        Cursor.Current = Cursors.Hand
    End Sub
    Sub MOUSEDEFAULT()
        Cursor.Current = Cursors.Default
    End Sub
    Public Function CheckFreeDriveSize(ByVal MinSizeInGB As Integer, ByRef strText As String) As Double
        Dim spaceLeft As Double = 0
        strText = ""
        Try
            Dim oneGB As Long = 1024 ^ 3
            spaceLeft = 0

            ' The first two characters of AppPath are taken as the drive, e.g. "C:". The WMI
            ' object path then reads win32_logicaldisk.deviceid="C:"; a path without a drive
            ' letter fails the lookup and the catch returns 0.
            Dim strDrive As String = AppPath.Substring(0, 2)
            Dim strQuerry As String = "win32_logicaldisk.deviceid="""
            strQuerry = strQuerry + strDrive + """"

            Dim disk As New ManagementObject(strQuerry)
            disk.Get()

            ' Side effect: the process's current drive becomes the program's drive.
            ChDrive(strDrive)
            Dim totalsize As ULong
            totalsize = CULng(disk("Size"))
            ' WMI reports sizes in bytes, and dividing by 1024^3 yields GB as a Double.
            Dim totalSpaceIn_GB As Double = CLng(totalsize) / oneGB
            Dim freeSpaceInBytes As ULong
            freeSpaceInBytes = CULng(disk("FreeSpace"))
            Dim freeSpaceIn_GB As Double = CLng(freeSpaceInBytes) / oneGB
            MainExeptionLog("CheckWorkDrive Driveletter:", strDrive & " TotalSize:" & Format(totalSpaceIn_GB, "#0.000GB") & " FreeSpace:" & Format(freeSpaceIn_GB, "#0.000GB") & "Totalsize: " & totalsize.ToString)
            spaceLeft = freeSpaceIn_GB
            ' The caller gets free GB as the return value and a German status line through
            ' strText; on any failure they are 0 and "".
            strText = "Freier lokaler Speicherplatz(" & AppPath.Substring(0, 2) & ") " & freeSpaceIn_GB.ToString("#.00") & " GB"
        Catch ex As Exception
            MainExeptionLog("CheckFreeDriveSize: ex", ex.ToString)
        End Try
        Return spaceLeft
    End Function
    Public Sub SetFormHeader(ByVal HeaderPanel As Control, ByVal panelHeaderLogo As Control, ByVal lblHeadLogo As Control, ByVal lblHeader As Control)
        Try

            HeaderPanel.BackColor = gHeaderBackColorColor
            panelHeaderLogo.BackColor = gHeaderBackColorColor
            lblHeadLogo.BackgroundImageLayout = ImageLayout.Zoom
            lblHeader.ForeColor = gHeaderTextColor
            Try
                ' Resolved against the current directory, not AppPath. A missing logo leaves the
                ' image unchanged. The logo is copied, as a bitmap needs its stream while it is
                ' shown.
                Using FileStream As New System.IO.FileStream(".\Logo.jpg", System.IO.FileMode.Open, System.IO.FileAccess.Read), logo As New System.Drawing.Bitmap(FileStream)
                    lblHeadLogo.BackgroundImage = New System.Drawing.Bitmap(logo)
                End Using
            Catch
            End Try
        Catch ex As Exception

        End Try
    End Sub
    Public Sub Link2Homepage(ByVal URL As String)
        Try
            Process.Start("http://" & URL)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub SetClientText(ByRef ClientText As String, ByVal xmlNode As String)
        Dim xmlSprachNode As Xml.XmlNamedNodeMap

        Try
            ' The first Text child under the given XPath wins if any of its attributes, whatever
            ' its name, lowercased equals SelectedLanguage. If none matches, ClientText keeps its
            ' prior value. Late binding on Object relies on Option Strict being off.
            For Each xNode As Object In docClientText.SelectNodes(xmlNode & "/Text")
                If xNode.NodeType = XmlNodeType.Element Then
                    xmlSprachNode = xNode.Attributes
                    For Each xField As Object In xmlSprachNode
                        Try
                            Dim lang As String = CType(xField, Xml.XmlNode).Value.ToLower
                            If lang = SelectedLanguage Then
                                ClientText = xNode.innertext
                                Exit Sub
                            End If
                        Catch
                        End Try
                    Next
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub
    Public Sub DoSaveOrder(ByVal OrderDir As String)
        Dim strOrderPath As String
        Try
            ' An existing target folder asks the user. "No" returns with nothing copied; "Yes"
            ' deletes and recreates it. If that delete fails silently, copies of files with
            ' existing names throw and are skipped.
            strOrderPath = AppPath & "Orders\" & OrderDir
            If Not Directory.Exists(strOrderPath) Then
                Directory.CreateDirectory(strOrderPath)
            Else
                If MsgBox("Verzeichnis existiert bereits. Möchten Sie den bestehenden Auftrag überschreiben? ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If
                Try
                    Directory.Delete(strOrderPath, True)
                    Directory.CreateDirectory(strOrderPath)
                Catch ex As Exception

                End Try

            End If


            ' Only the top-level files of AppPath\Order are copied; subfolders are not. Any
            ' failure outside the inner catches is shown in a message box.
            Dim di As New IO.DirectoryInfo(AppPath & "Order")
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                Try
                    fi.CopyTo(strOrderPath & "\" & fi.Name)
                Catch
                End Try

            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

End Module
