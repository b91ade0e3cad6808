' Program-wide constants and appearance settings that the other modules read: identification
' strings, connection values for the upload server, colours for forms and headers, and the folder
' prefix for local data.
Imports System.Drawing

Module modGlobals
    Private Const Versionsnummer As String = "1.0.17"
    Public Const constURL As String = "ftp://203.0.113.10/examplephoto/"
    Public Const constUSER As String = "YOUR_FTP_USER"
    Public Const constPASSWORD As String = "YOUR_FTP_PASSWORD"

    Public Const constVersion As String = "10_" & Versionsnummer
    Public Const Programm As String = "pwStartBilderOffline Musterlabor"
    Public Const ProgrammText As String = "Musterlabor Bestellsoftware "
    Public Const ShopID As Long = 10
    Public Const constFilialeID As String = "Musterfiliale"

    Public gBackcolor As System.Drawing.Color = Color.White
    Public gTextColor As System.Drawing.Color = Color.Black
    Public gTextFeldColor As System.Drawing.Color = Color.Black
    Public gHeaderTextColor As Color = Color.White
    ''' <summary>
    ''' Opaque dark red. SetFormHeader paints the header panel and the logo area with it.
    ''' </summary>
    Public gHeaderBackColorColor As Color = Color.FromArgb(255, 191, 12, 12)
    Public gLinkColor As Color = Color.Blue

    Public gLinkContentAlignment As ContentAlignment = ContentAlignment.BottomCenter
    Public Const IconFromImageList As Integer = 7
    ''' <summary>
    ''' Relative to the current directory. modImageOrder puts it in front of the Order folder and
    ''' the XML file names.
    ''' </summary>
    Public ApplicationLocalDataPath As String = ".\"

    Public OnlyStarnberg As Boolean = False

    Public SelectedLanguage As String = "de"


End Module
