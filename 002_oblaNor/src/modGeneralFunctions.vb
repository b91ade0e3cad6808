' Shared helpers and global state for the forms. It holds order and path variables, sets control
' layout and the cursor, and makes proportional thumbnails. It also cleans text for XML input,
' normalises paths and file names, and formats byte sizes. It appends to a text log next to the
' program, reads free disk space through WMI, styles form headers and opens a web page. Several
' helpers catch exceptions and return a default value instead of raising them. Header colours come
' from modGlobals.
Imports System.IO


Module modGeneralFunctions

#Region "Globals"
    Public gOrderNumber As Long
    Public gBorder As Integer
    Public gSurface As Integer
    Public gDVD As Boolean
    Public gIndex As Boolean
    Public aktOrdner As String
    Public gInvoiceName As String
    Public gFilialeID As String
    ''' <summary>
    ''' ApplicationBase is the program's folder. WritePWKioskLog appends the log file name directly
    ''' to it, and CheckFreeDriveSize takes its first two characters as the drive.
    ''' </summary>
    Public AppPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
    Public classCustomerInternalSettings As New SerialCustomerPWSettings
    Public classXMLPath As New XMLSettingPath

    Public gFilialIdFromMaschineID As String = ""

#End Region

#Region "OrderNumerStuff "
    ''' <summary>
    ''' Pads to at least three digits. For example, 7 gives "007", 42 gives "042" and 1234 stays
    ''' "1234".
    ''' </summary>
    Function GetInternFileName(ByVal value As Integer) As String
        GetInternFileName = Format(value, "###000")
    End Function

#End Region

#Region "Control stuff"
    ''' <summary>
    ''' Sets position, size and visibility in one call. The arguments run left, top, width, height,
    ''' although Top is assigned first.
    ''' </summary>
    Public Sub SetControlProperties(ByVal SetupControl As Control, ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iWidth As Integer, _
                    ByVal iHeight As Integer, ByVal bVisible As Boolean)
        SetupControl.Top = iTop
        SetupControl.Left = iLeft
        SetupControl.Height = iHeight
        SetupControl.Width = iWidth
        SetupControl.Visible = bVisible
    End Sub


#End Region

#Region "Thumbnail Stuff"
    ''' <summary>
    ''' A zero side is derived from the other side to keep the aspect ratio. For example, a 600x400
    ''' bitmap with w=0 and h=100 gives w=(100/400)*600=150. When both sides are zero the original
    ''' size is kept. When both are nonzero the image is stretched to exactly that size.
    ''' </summary>
    Public Function Thumbnail_Proportional(ByVal b As Bitmap, _
                                              ByVal w As Integer, ByVal h As Integer) As System.Drawing.Bitmap
        If w = 0 And h = 0 Then
            w = b.Size.Width
            h = b.Size.Height
        Else
            If w = 0 Then
                w = (h / b.Size.Height) * b.Size.Width
            ElseIf h = 0 Then
                h = (w / b.Size.Width) * b.Size.Height
            End If
        End If
        Return b.GetThumbnailImage(w, h, Nothing, Nothing)
    End Function
#End Region

#Region "Strng Functions for XML Input"
    ''' <summary>
    ''' Angle brackets are removed, and ampersands and double quotes become spaces. For example,
    ''' a&lt;b&gt;&amp;"c turns into "ab  c". On Nothing, Replace throws, and the Catch leaves the
    ''' result as "".
    ''' </summary>
    Public Function ErsetzeVerboteneXMLZeichen(ByVal strOrg As String) As String
        Dim strNeu As String = ""
        Try
            strNeu = strOrg.Replace("<", "")
            strNeu = strNeu.Replace(">", "")
            strNeu = strNeu.Replace("&", " ")
            strNeu = strNeu.Replace(Chr(34), " ")
        Catch ex As Exception
        End Try
        ErsetzeVerboteneXMLZeichen = strNeu
    End Function
#End Region

#Region "path"


    'bekommt einen Ordnernamen zurück in der Form "C:\abc\def\"
    Public Function aktPath(ByVal Ordnername As String) As String
        ' Appends a backslash only if one is missing, so an empty name returns "\".
        If Right(Ordnername, 1) <> "\" Then
            aktPath = Ordnername & "\"
        Else
            aktPath = Ordnername
        End If

    End Function
#End Region

#Region "Funktionen"


    'kürzt einen FileName String z.B. C:\abc\def\a.bmp  => a.bmp
    Public Function FileNamekürzen(ByVal strFile As String) As String
        'z.B  c:\abcdefdre\abcdre\abc.vbp
        If InStr(strFile, "\") Then
            ' InStrRev finds the last backslash and Mid takes everything after it. Only
            ' backslashes count as separators, so "a/b.bmp" is returned unchanged.
            FileNamekürzen = Mid(strFile, InStrRev(strFile, "\") + 1)
        Else
            FileNamekürzen = strFile
        End If
    End Function

    ''' <summary>
    ''' The thresholds are powers of 1024. For example, 1536 bytes gives "1.5 KB", 5242880 gives
    ''' "5.00 MB" and 157286400 gives "150 MB" through Fix. The decimal separator follows the
    ''' current culture.
    ''' </summary>
    Public Function Umrechnen(ByVal nSize As Double) As String
        'Rechnet die Dateigröße nSize in der Einheit Byte um in KB, MG wobei nur 3 Seitellen anzeigt werden
        Select Case nSize

            Case Is >= 1073741824
                ' GB berechnen
                nSize = nSize / 1073741824

                Select Case nSize
                    Case Is < 10
                        Umrechnen = Format(nSize, "0.00 GB")
                    Case Is < 100
                        Umrechnen = Format(nSize, "0.0 GB")
                    Case Else
                        Umrechnen = Format(Fix(nSize), "0 GB")
                End Select

            Case Is >= 1048576
                ' MB berechnen
                nSize = nSize / 1048576

                Select Case nSize
                    Case Is < 10
                        Umrechnen = Format(nSize, "0.00 MB")
                    Case Is < 100
                        Umrechnen = Format(nSize, "0.0 MB")
                    Case Else
                        Umrechnen = Format(Fix(nSize), "0 MB")
                End Select

            Case Is >= 1024
                'KBerechnen
                nSize = nSize / 1024
                ' The KB range has no precision steps, so 1048575 bytes shows as "1024.0 KB".
                Umrechnen = Format(nSize, "0.0 KB")

            Case Else
                'Bytes berechnen
                Umrechnen = Format(nSize, "0") & " Byte"
        End Select

    End Function


#End Region

#Region "MainExeptionLog"
    Public Sub MainExeptionLog(ByVal Sender As String, ByVal ex As String)
    End Sub
#End Region

#Region "WritePWKioskLog"
    Public Sub WritePWKioskLog(ByVal wLine As String, ByVal DoFlush As Boolean)
        Dim sw As StreamWriter = Nothing
        Try
            ' AppendText creates the file if needed. Write adds no line break, so the caller must
            ' include one. Close in Finally writes out buffered text and releases the file on
            ' every path.
            sw = File.AppendText(AppPath & "PWClient.log")
            sw.Write(wLine)
            If DoFlush = True Then
                sw.Flush()
            End If
        Catch e As Exception
        Finally
            If sw IsNot Nothing Then
                sw.Close()
            End If
        End Try
    End Sub
#End Region

#Region "Clear Control"
    Public Sub ClearControl(ByVal cont As Control)
        Try
            ' The loops run backwards because disposing a control removes it from its parent's
            ' Controls collection, which shifts later indices. Only the children of each direct
            ' child are disposed; the direct children themselves stay.
            For i As Integer = cont.Controls.Count - 1 To 0 Step -1
                For j As Integer = cont.Controls(i).Controls.Count - 1 To 0 Step -1
                    cont.Controls(i).Controls(j).Dispose()
                Next
            Next
        Catch ex As Exception
            MainExeptionLog("ClearControl Exception", ex.ToString)
        End Try
    End Sub

#End Region

#Region "Mouse"
    Public Sub MOUSEWAIT()
        ' The cursor is set for the current application only; MOUSEDEFAULT restores the arrow.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
    End Sub
    Public Sub MOUSEHand()
        System.Windows.Forms.Cursor.Current = Cursors.Hand

    End Sub
    Public Sub MOUSEDEFAULT()

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub
#End Region

#Region "Platte"
    Public Function CheckFreeDriveSize(ByVal MinSizeInGB As Integer, ByRef strText As String) As Double
        Dim filesystemData As System.Management.ManagementObject
        Dim query As String
        Dim DriveSize, FreeSpace As Double
        Dim size As ULong
        Dim freebytes As ULong
        Dim value As String
        Dim GB As Long
        Dim WorkingDrive As String

        CheckFreeDriveSize = 0
        strText = ""
        Try
            GB = 1073741824 '1*1024*1024*1024  '(1 GB) = (2^10*2^10*2^10) bytes
            CheckFreeDriveSize = 0
            ' The first two characters, for example "C:", form the WMI key
            ' Win32_LogicalDisk.DeviceID="C:".
            WorkingDrive = AppPath.Substring(0, 2)
            query = "win32_logicaldisk.deviceid="""
            query += WorkingDrive & """"

            filesystemData = New System.Management.ManagementObject(query)

            filesystemData.Get()
            ' Makes that drive the current drive for later relative file access.
            ChDrive(WorkingDrive)

            'Size and FreeSpace in given drive
            size = filesystemData("Size")
            value = size.ToString
            ' The ULong byte count goes through a string to Long and is divided by GB. For
            ' example, 53687091200 bytes becomes 50.0.
            DriveSize = CType(value, Long) / GB

            freebytes = filesystemData("FreeSpace")
            value = freebytes.ToString
            FreeSpace = CType(value, Long) / GB
            MainExeptionLog("CheckWorkDrive Driveletter:", WorkingDrive & " TotalSize:" & Format(DriveSize, "#0.000GB") & " FreeSpace:" & Format(FreeSpace, "#0.000GB") & "Totalsize: " & size.ToString)
            CheckFreeDriveSize = FreeSpace

            ' The "#.00" format drops the leading zero, so 0.5 GB prints as ".50". On any
            ' exception the function returns 0 and leaves strText empty.
            strText = "Freier lokaler Speicherplatz(" & AppPath.Substring(0, 2) & ") " & FreeSpace.ToString("#.00") + " GB"

        Catch ex As Exception
            MainExeptionLog("CheckFreeDriveSize: ex", ex.ToString)
        End Try

    End Function
#End Region

#Region "meldeRo"
    Public Sub SetFormHeader(ByVal HeaderPanel As Control, ByVal panelHeaderLogo As Control, ByVal lblHeadLogo As Control, ByVal lblHeader As Control)

        Try
            ' Colours come from gHeaderBackColorColor and gHeaderTextColor in modGlobals.
            HeaderPanel.BackColor = gHeaderBackColorColor

            panelHeaderLogo.BackColor = gHeaderBackColorColor

            lblHeadLogo.BackgroundImageLayout = ImageLayout.Zoom
            lblHeader.ForeColor = gHeaderTextColor

            ' ".\Logo.jpg" is resolved against the current directory, not AppPath. If loading
            ' fails, the colours set above stay applied.
            lblHeadLogo.BackgroundImage = System.Drawing.Bitmap.FromFile(".\Logo.jpg")

        Catch ex As Exception

        End Try


    End Sub

#End Region

#Region "Web links"

    Public Sub Link2Homepage(ByVal URL As String)
        Try
            System.Diagnostics.Process.Start("http://" & URL)
        Catch Ex As Exception
        End Try
    End Sub
#End Region

End Module
