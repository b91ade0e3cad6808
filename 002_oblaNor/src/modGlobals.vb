''' <summary>
''' Program-wide constants and appearance defaults: version, FTP connection constants, program
''' title, shop number, form and header colours, local data path and language. SetFormHeader reads
''' the header colours, and SendErrorMail prefixes ApplicationLocalDataPath to Filiale.xml.
''' </summary>
Module modGlobals

    Public Const Version As String = "1.0.7"

    Public Const constURL As String = "ftp://203.0.113.10/uploadservice/"
    Public Const constUSER As String = "uploaduser"
    Public Const constPASSWORD As String = "<FTP_PASSWORD>"
    Public Const Programm As String = "pwStartBilderOffline Musterladen Beispielstadt"
    Public Const ShopID As Long = 10
    Public Const constFilialeID As String = "Musterfiliale"
    Public gBackcolor As Color = Color.White
    Public gTextColor As Color = Color.Black
    Public gTextFeldColor As Color = Color.White

    Public gHeaderTextColor As Color = Color.White
    Public gHeaderBackColorColor As Color = Color.FromArgb(255, 191, 12, 12)
    Public OnlyStarnberg As Boolean = True
    Public ApplicationLocalDataPath As String = ".\"
    Public SelectedLanguage As String = "de"

End Module
