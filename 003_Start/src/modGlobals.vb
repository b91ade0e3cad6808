''' <summary>
''' Shared program settings: the upload target and login, version and shop identifiers, a data path,
''' and default UI colors and language. Const members are fixed at build time, while public fields
''' can be reassigned from anywhere.
''' </summary>
Module modGlobals
    Private Const Versionsnummer As String = "1.0.17"
    ''' <summary>
    ''' As Const values, the FTP target and login are compiled into each use, so changing them needs
    ''' a rebuild.
    ''' </summary>
    Public Const constURL As String = "ftp://203.0.113.10/fotoupload/"
    Public Const constUSER As String = "FTP_USER"
    Public Const constPASSWORD As String = "FTP_PASSWORD"
    ''' <summary>
    ''' Yields "10_1.0.17"; change only Versionsnummer.
    ''' </summary>
    Public Const constVersion As String = "10_" & Versionsnummer
    Public Const Programm As String = "pwStartBilderOffline Foto Service Daldanor"
    Public Const ProgrammText As String = "Foto Service Daldanor Bestellsoftware "
    ''' <summary>
    ''' Not linked to the literal "10_" prefix in constVersion, so changing one leaves the other as
    ''' it is.
    ''' </summary>
    Public Const ShopID As Long = 10
    Public Const constFilialeID As String = "Renrotra"
    ''' <summary>
    ''' Relative path, so it resolves against the current working directory.
    ''' </summary>
    Public ApplicationLocalDataPath As String = ".\"
    Public Const IconFromImageList As Integer = 7

    Public gBackcolor As Color = Color.White
    Public gTextColor As Color = Color.Black
    Public gTextFeldColor As Color = Color.Black
    Public gHeaderTextColor As Color = Color.White
    ''' <summary>
    ''' Alpha 255 makes the header fully opaque.
    ''' </summary>
    Public gHeaderBackColorColor As Color = Color.FromArgb(255, 191, 12, 12)
    Public gLinkColor As Color = Color.Blue
    Public gLinkContentAlignment As System.Drawing.ContentAlignment = ContentAlignment.BottomCenter
    ''' <summary>
    ''' Must stay lower case, because SetClientText compares it against lower-cased attribute
    ''' values.
    ''' </summary>
    Public SelectedLanguage As String = "de"
    Public OnlyStarnberg As Boolean = False
End Module
