' Shared helpers for the client's forms and files: tidying strings and paths, formatting sizes,
' proportional thumbnails, switching the cursor, a log next to the executable, a free-space check
' on the application's drive through WMI, header styling and opening a web page. The public fields
' hold process-wide state that other modules read and set, such as the settings objects, the
' current folder and the invoice name. AppPath is joined directly with file names, as in
' WritePWKioskLog.
Imports System.IO
Imports System.Xml
Imports System.Management

Module modGeneralFunctions

    Public gOrderNumber As Long
    Public gBorder As Integer
    Public gSurface As Integer
    ''' <summary>
    ''' Taken once from the AppDomain's base directory. CheckFreeDriveSize uses its first two
    ''' characters as the drive, e.g. "C:".
    ''' </summary>
    Public AppPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
    Public classCustomerInternalSettings As New SerialCustomerPWSettings
    Public classGeneralInternalSettings As New SerialGeneralPWSettings
    Public classKioskSettings As New KioskSettings
    Public classXMLPath As New XMLSettingPath
    Public aktOrdner As String
    Public gInvoiceName As String
    Public gFilialIdFromMaschineID As String = ""
    Public gFilialeID As String

    Public bCloseForm As Boolean

    ''' <summary>
    ''' The format pads to at least three digits: 7 gives "007", 42 gives "042", and 1234 keeps all
    ''' four digits as "1234".
    ''' </summary>
    Public Function GetInternFileName(ByVal value As Integer) As String
        Return Format(value, "###000")
    End Function

    Public Sub SetControlProperties(ByVal SetupControl As Control, ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal bVisible As Boolean)
        SetupControl.Top = iTop
        SetupControl.Left = iLeft
        SetupControl.Height = iHeight
        SetupControl.Width = iWidth
        SetupControl.Visible = bVisible
    End Sub

    Public ProgrammIcon As Drawing.Icon


    ''' <summary>
    ''' Scales to a target width or height and keeps the aspect ratio. A zero for one side is
    ''' derived from the other, and zeros for both keep the original size. Example: a 400x300 bitmap
    ''' with w=0 and h=150 gives w = 150/300*400 = 200. The result is a new image from
    ''' GetThumbnailImage, which the caller must dispose.
    ''' </summary>
    Function Thumbnail_Proportional(ByVal b As Bitmap, ByVal w As Integer, ByVal h As Integer) As Bitmap

        If w = 0 And h = 0 Then
            w = b.Size.Width
            h = b.Size.Height
        ElseIf w = 0 Then
            w = (h / b.Size.Height) * b.Size.Width
        ElseIf h = 0 Then
            h = (w / b.Size.Width) * b.Size.Height
        End If

        Return b.GetThumbnailImage(w, h, Nothing, IntPtr.Zero)

    End Function

    ''' <summary>
    ''' Makes text usable as XML content by dropping angle brackets and turning ampersands and
    ''' double quotes into spaces, so "A&amp;B &lt;x&gt;" becomes "A B x". A Nothing input makes
    ''' Replace throw, and the Catch then returns the empty string.
    ''' </summary>
    Public Function ErsetzeVerboteneXMLZeichen(ByVal strOrg As String) As String
        Dim strTarget As String = ""

        Try
            strTarget = strOrg.Replace("<", "")
            strTarget = strTarget.Replace(">", "")
            strTarget = strTarget.Replace("&", " ")
            strTarget = strTarget.Replace("""", " ")
        Catch ex As Exception

        End Try

        Return strTarget
    End Function

    ''' <summary>
    ''' Adds a backslash only when it is missing, so "C:\Bilder" and "C:\Bilder\" both give
    ''' "C:\Bilder\".
    ''' </summary>
    Public Function aktPath(ByVal Ordnername As String) As String
        If Right(Ordnername, 1) <> "\" Then
            aktPath = Ordnername & "\"
        Else
            aktPath = Ordnername
        End If
    End Function

    ''' <summary>
    ''' Returns the text after the last backslash, so "C:\a\b.jpg" gives "b.jpg". With no backslash
    ''' InStrRev returns 0, Mid starts at position 1 and the whole string comes back.
    ''' </summary>
    Public Function FileNamekürzen(ByVal strFile As String) As String
        If InStr(strFile, "\") >= 0 Then
            FileNamekürzen = Mid(strFile, InStrRev(strFile, "\") + 1)
        Else
            FileNamekürzen = strFile
        End If

    End Function

    ''' <summary>
    ''' Picks the largest 1024-based unit the size reaches and shows fewer decimals as the number
    ''' grows. For example, 5,242,880 gives "5.00 MB", 52,428,800 gives "50.0 MB", 1536 gives "1.5
    ''' KB" and 800 gives "800 Byte". In GB and MB, values of 100 or more are truncated by Fix
    ''' rather than rounded.
    ''' </summary>
    Public Function Umrechnen(ByVal nSize As Double) As String
        Select Case nSize
            Case Is >= (1024 * 1024 * 1024)
                nSize = nSize / (1024 * 1024 * 1024)
                If nSize < 10 Then
                    Umrechnen = Format(nSize, "0.00 GB")
                ElseIf nSize < 100 Then
                    Umrechnen = Format(nSize, "0.0 GB")
                Else
                    Umrechnen = Format(Fix(nSize), "0 GB")
                End If
            Case Is >= (1024 * 1024)
                nSize = nSize / (1024 * 1024)
                If nSize < 10 Then
                    Umrechnen = Format(nSize, "0.00 MB")
                ElseIf nSize < 100 Then
                    Umrechnen = Format(nSize, "0.0 MB")
                Else
                    Umrechnen = Format(Fix(nSize), "0 MB")
                End If
            Case Is >= (1024)
                nSize = nSize / 1024
                Umrechnen = Format(nSize, "0.0 KB")
            Case Else
                Umrechnen = Format(nSize, "0") & " Byte"
        End Select
    End Function

    Public Sub MainExeptionLog(ByVal Sender As String, ByVal ex As String)

    End Sub


    ''' <summary>
    ''' Appends the text unchanged to PWClient.log in the application folder. No line break is
    ''' added, so callers supply their own. Write errors are swallowed, and the Finally closes the
    ''' writer so the file is not left locked.
    ''' </summary>
    Public Sub WritePWKioskLog(ByVal wLine As String, ByVal DoFlush As Boolean)
        Dim sw As StreamWriter = Nothing
        Try
            sw = File.AppendText(AppPath & "PWClient.log")
            sw.Write(wLine)
            If DoFlush = True Then
                sw.Flush()
            End If
        Catch ex As Exception

        Finally
            If Not sw Is Nothing Then
                sw.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Walks the direct children backwards and disposes each of their own children. Disposing a
    ''' control removes it from its parent's collection, so counting down keeps the remaining
    ''' indices valid.
    ''' </summary>
    Public Sub ClearControl(ByVal cont As Control)
        Dim i As Integer
        Dim j As Integer
        Try
            For i = cont.Controls.Count - 1 To 0 Step -1
                For j = cont.Controls(i).Controls.Count - 1 To 0 Step -1
                    cont.Controls(i).Controls(j).Dispose()
                Next
            Next
        Catch ex As Exception
            MainExeptionLog("ClearControl Exception", ex.ToString)
        End Try

    End Sub

    Public Sub MOUSEWAIT()
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Sub MOUSEHand()
        Cursor.Current = Cursors.Hand
    End Sub

    Public Sub MOUSEDEFAULT()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Queries WMI's Win32_LogicalDisk for the drive that holds AppPath and returns its free space
    ''' in GB of 1024^3 bytes, filling strText with a German status text. Example: 5,368,709,120
    ''' free bytes give 5.00 and a text ending in "5.00 GB". On any failure the Catch returns 0 and
    ''' strText stays empty, because both are set only after the query succeeds.
    ''' </summary>
    Public Function CheckFreeDriveSize(ByVal MinSizeInGB As Integer, ByRef strText As String) As Double
        Dim Acount As Double = 0
        strText = ""
        Try
            Const GB As Long = 1073741824

            Dim free As Double
            Dim tot As Double
            Dim p As String
            Const DRIVE As String = "win32_logicaldisk.deviceid="""
            Dim aktDrive As String
            Dim size As Object
            Dim libre As Object
            Dim typp As String

            Acount = 0

            aktDrive = AppPath.Substring(0, 2)
            p = DRIVE

            ' Closes the quoted key, giving a WMI path such as win32_logicaldisk.deviceid="C:".
            p = p & aktDrive & Chr(34)
            Dim disk As ManagementObject = New ManagementObject(p)
            disk.Get()

            ' Also makes that drive current, which affects where relative paths such as
            ' ".\Logo.jpg" resolve.
            ChDrive(aktDrive)

            size = CULng(disk("Size"))
            typp = size.ToString()

            tot = CLng(typp) / GB
            libre = CULng(disk("FreeSpace"))
            typp = libre.ToString()
            free = CLng(typp) / GB
            MainExeptionLog("CheckFreeDriveSize", "CheckWorkDrive Driveletter:" & aktDrive & " TotalSize:" & Format(tot, "#0.000GB") _
                                      & " FreeSpace:" & Format(free, "#0.000GB") & "Totalsize: " & size.ToString())

            Acount = free
            strText = "Freier lokaler Speicherplatz(" & AppPath.Substring(0, 2) & ") " & free.ToString("#.00") & " GB"

        Catch ex As Exception
            MainExeptionLog("CheckFreeDriveSize: ex", ex.ToString)
        End Try
        Return Acount
    End Function

    ''' <summary>
    ''' Applies the header colours from modGlobals to the panel, the logo area and the title label,
    ''' then loads the logo. If an earlier step fails, the outer Catch skips the later steps without
    ''' raising an error.
    ''' </summary>
    Public Sub SetFormHeader(ByVal HeaderPanel As Control, ByVal panelHeaderLogo As Control, ByVal lblHeadLogo As Control, ByVal lblHeader As Control)
        Try
            HeaderPanel.BackColor = gHeaderBackColorColor

            panelHeaderLogo.BackColor = gHeaderBackColorColor

            lblHeadLogo.BackgroundImageLayout = ImageLayout.Zoom
            lblHeader.ForeColor = gHeaderTextColor

            Try
                ' The path is relative to the current directory. A missing logo is ignored by the
                ' inner Catch. The logo is copied, as a bitmap needs its stream while it is shown.
                Using fs As New FileStream(".\Logo.jpg", FileMode.Open, FileAccess.Read), logo As New Bitmap(fs)
                    lblHeadLogo.BackgroundImage = New Bitmap(logo)
                End Using
            Catch
                ' nur bei bestehender Datei ausführen
            End Try

        Catch ex As Exception
        End Try
    End Sub

    Public Sub Link2Homepage(ByVal URL As String)
        Dim Url1 As String = "http://"
        Url1 = Url1 & URL

        Try
            Process.Start(Url1)
        Catch ex As Exception

        End Try

    End Sub

End Module
