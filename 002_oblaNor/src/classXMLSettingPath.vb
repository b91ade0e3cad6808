''' <summary>
''' Holds the locations of the program's settings, price and data files as relative paths, each
''' defaulting to a name prefixed with ".\". Every public property is a plain read/write pair over
''' its own private field, with no validation, normalisation or file access. A value that is set is
''' returned unchanged, and each property is independent of the others, so changing one never moves
''' another. Because the defaults are relative, a file API that receives them resolves them against
''' the process's current working directory at the time of the call, which need not be the
''' executable's folder.
''' </summary>
Public Class classXMLSettingPath
    ''' <summary>
    ''' Unlike the other defaults, this one names the working directory itself rather than a file,
    ''' and the trailing backslash is part of the stored value.
    ''' </summary>
    Private m_Layouts As String = ".\"
    ''' <summary>
    ''' Its default differs from m_pwKioskSettings only in letter case, so on a case-insensitive
    ''' file system both initially refer to the same file, yet they are stored and changed
    ''' separately.
    ''' </summary>
    Private m_pwKioskSettingPath As String = ".\pwkiosksettings.xml"
    Private m_pwBonInternalSettings As String = ".\pwBonInternalSettings.xml"
    Private m_pwBonSettings As String = ".\pwBonSettings.xml"
    Private m_pwftpPriceProducts As String = ".\pwftpPriceProducts.xml"
    Private m_pwFtpSettings As String = ".\pwFtpSettings.xml"
    Private m_pwGeneralSettings As String = ".\pwGeneralSettings.xml"
    Private m_pwKioskSettings As String = ".\pwKioskSettings.xml"
    Private m_pwLanguageSettings As String = ".\pwLanguageSettings.xml"
    Private m_pwOrderNr As String = ".\pwOrderNr.xml"
    Private m_pwOutputDevices As String = ".\pwOutputDevices.xml"
    Private m_pwPaperLevel As String = ".\pwPaperLevel.xml"
    Private m_pwPriceAlbum As String = ".\pwPriceAlbum.xml"
    Private m_pwPriceCollage As String = ".\pwPriceCollage.xml"
    Private m_pwPricePassport As String = ".\pwPricePassport.xml"
    Private m_pwPriceGreeting As String = ".\pwPriceGreeting.xml"
    Private m_pwPriceProducts As String = ".\pwPriceProducts.xml"
    Private m_pwPriceCalendar As String = ".\pwPriceCalendar.xml"
    Private m_pwServices As String = ".\pwServices.xml"
    Private m_pwStartSettings As String = ".\pwStartSettings.xml"
    Private m_pwStatistic As String = ".\pwStatistic.xml"
    Private m_pwTextProperties As String = ".\pwTextProperties.xml"
    Private m_pwVersion As String = ".\pwVersion.xml"
    ''' <summary>
    ''' This is the only default that is not an XML file; the .mdb extension is the Microsoft Access
    ''' database format.
    ''' </summary>
    Private m_pwStatisticDB As String = ".\pwStatistic.mdb"
    Private m_pwIndexProduct As String = ".\pwIndexProduct.xml"
    Private m_pwPriceSonder As String = ".\pwPriceSonder.xml"
    Private m_pwPricePoster As String = ".\pwPricePoster.xml"

    Public Property Layouts() As String
        Get
            Return m_Layouts
        End Get
        Set(ByVal Value As String)
            ' Any string is accepted, including Nothing or an empty string, and it is stored as
            ' given. Callers must supply their own separator, for example by ensuring a trailing
            ' backslash when appending a file name.
            m_Layouts = Value
        End Set
    End Property
    Public Property pwKioskSettingPath() As String
        Get
            Return m_pwKioskSettingPath
        End Get
        Set(ByVal Value As String)
            ' Assigning here leaves pwKioskSettings untouched, even though both start out pointing
            ' at the same file name apart from case.
            m_pwKioskSettingPath = Value
        End Set
    End Property

    Public Property pwBonInternalSettings() As String
        Get
            Return m_pwBonInternalSettings
        End Get
        Set(ByVal Value As String)
            m_pwBonInternalSettings = Value
        End Set
    End Property

    Public Property pwBonSettings() As String
        Get
            Return m_pwBonSettings
        End Get
        Set(ByVal Value As String)
            m_pwBonSettings = Value
        End Set
    End Property
    ''' <summary>
    ''' Backed by a field separate from pwPriceProducts, and its default file name differs, so the
    ''' two price product paths can be redirected independently.
    ''' </summary>
    Public Property pwftpPriceProducts() As String
        Get
            Return m_pwftpPriceProducts
        End Get
        Set(ByVal Value As String)
            m_pwftpPriceProducts = Value
        End Set
    End Property
    Public Property pwFtpSettings() As String
        Get
            Return m_pwFtpSettings
        End Get
        Set(ByVal Value As String)
            m_pwFtpSettings = Value
        End Set
    End Property
    Public Property pwGeneralSettings() As String
        Get
            Return m_pwGeneralSettings
        End Get
        Set(ByVal Value As String)
            m_pwGeneralSettings = Value
        End Set
    End Property
    Public Property pwKioskSettings() As String
        Get
            Return m_pwKioskSettings
        End Get
        Set(ByVal Value As String)
            ' Setting this path does not update pwKioskSettingPath, so code reading the other
            ' property keeps the old location.
            m_pwKioskSettings = Value
        End Set
    End Property
    Public Property pwLanguageSettings() As String
        Get
            Return m_pwLanguageSettings
        End Get
        Set(ByVal Value As String)
            m_pwLanguageSettings = Value
        End Set
    End Property
    Public Property pwOutputDevices() As String
        Get
            Return m_pwOutputDevices
        End Get
        Set(ByVal Value As String)
            m_pwOutputDevices = Value
        End Set
    End Property
    Public Property pwPaperLevel() As String
        Get
            Return m_pwPaperLevel
        End Get
        Set(ByVal Value As String)
            ' The new value is kept exactly as passed; a relative path is resolved only later,
            ' when a file is opened with it.
            m_pwPaperLevel = Value
        End Set
    End Property
    Public Property pwPriceAlbum() As String
        Get
            Return m_pwPriceAlbum
        End Get
        Set(ByVal Value As String)
            m_pwPriceAlbum = Value
        End Set
    End Property
    Public Property pwPriceCollage() As String
        Get
            Return m_pwPriceCollage
        End Get
        Set(ByVal Value As String)
            m_pwPriceCollage = Value
        End Set
    End Property
    Public Property pwPricePassport() As String
        Get
            Return m_pwPricePassport
        End Get
        Set(ByVal Value As String)
            m_pwPricePassport = Value
        End Set
    End Property
    Public Property pwPriceCalendar() As String
        Get
            Return m_pwPriceCalendar
        End Get
        Set(ByVal Value As String)
            m_pwPriceCalendar = Value
        End Set
    End Property
  
    Public Property pwPriceGreeting() As String
        Get
            Return m_pwPriceGreeting
        End Get
        Set(ByVal Value As String)
            m_pwPriceGreeting = Value
        End Set
    End Property
    Public Property pwPriceSonder() As String
        Get
            Return m_pwPriceSonder
        End Get
        Set(ByVal Value As String)
            m_pwPriceSonder = Value
        End Set
    End Property
    Public Property pwPricePoster() As String
        Get
            Return m_pwPricePoster
        End Get
        Set(ByVal Value As String)
            m_pwPricePoster = Value
        End Set
    End Property

    ''' <summary>
    ''' This is distinct from pwftpPriceProducts. Changing either leaves the other at its own value.
    ''' </summary>
    Public Property pwPriceProducts() As String
        Get
            Return m_pwPriceProducts
        End Get
        Set(ByVal Value As String)
            m_pwPriceProducts = Value
        End Set
    End Property
    Public Property pwServices() As String
        Get
            Return m_pwServices
        End Get
        Set(ByVal Value As String)
            m_pwServices = Value
        End Set
    End Property
    Public Property pwStartSettings() As String
        Get
            Return m_pwStartSettings
        End Get
        Set(ByVal Value As String)
            m_pwStartSettings = Value
        End Set
    End Property
    Public Property pwStatistic() As String
        Get
            Return m_pwStatistic
        End Get
        Set(ByVal Value As String)
            ' This holds the XML statistic file, and it is stored separately from pwStatisticDB,
            ' which points at the database file.
            m_pwStatistic = Value
        End Set
    End Property
    Public Property pwTextProperties() As String
        Get
            Return m_pwTextProperties
        End Get
        Set(ByVal Value As String)
            m_pwTextProperties = Value
        End Set
    End Property
    Public Property pwVersion() As String
        Get
            Return m_pwVersion
        End Get
        Set(ByVal Value As String)
            m_pwVersion = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is returned exactly as stored, so the default still carries the ".\" prefix and is
    ''' relative to the current working directory rather than absolute.
    ''' </summary>
    Public Property pwStatisticDB() As String
        Get
            Return m_pwStatisticDB
        End Get
        Set(ByVal Value As String)
            ' Any string is stored unchecked, so a caller could point this at a non-database file
            ' without an error being raised here.
            m_pwStatisticDB = Value
        End Set
    End Property
    Public Property pwIndexProduct() As String
        Get
            Return m_pwIndexProduct
        End Get
        Set(ByVal Value As String)
            ' As with every setter in this class, the assignment replaces only this field. Nothing
            ' is raised or read back on change, so other holders of the old path are not notified.
            m_pwIndexProduct = Value
        End Set
    End Property
End Class
