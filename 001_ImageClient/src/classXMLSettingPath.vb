''' <summary>
''' Stores the locations of the program's settings, price, statistic and version files as
''' per-instance string fields. Each field has a default relative path, and a property returns it
''' unchanged or replaces it. No file is opened or checked here; the class only stores the strings.
''' Each new instance starts with its own copy of the defaults, so a path set on one instance is not
''' seen through another. Setters accept any string without checking it.
''' </summary>
Public Class classXMLSettingPath
#Region "Definition"
    ''' <summary>
    ''' Unlike the other fields, this holds a folder, not a file. The default ".\" is the current
    ''' directory with a trailing backslash, so appending "a.xml" directly gives ".\a.xml".
    ''' </summary>
    Private m_Layouts As String = ".\"
    ''' <summary>
    ''' Every default in this region starts with ".\". It is therefore resolved against the
    ''' process's current working directory when a file is opened, not against the executable's
    ''' folder, and a change of working directory makes the same value point elsewhere.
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
    ''' <summary>
    ''' Each pwPrice field defaults to its own XML file name. Replacing one path moves only that
    ''' file and leaves the others at their defaults.
    ''' </summary>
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
    ''' This is the only default that is not an .xml file: a .mdb database named like
    ''' pwStatistic.xml. The two are separate fields, so changing one path does not change the
    ''' other.
    ''' </summary>
    Private m_pwStatisticDB As String = ".\pwStatistic.mdb"
    Private m_pwIndexProduct As String = ".\pwIndexProduct.xml"
    Private m_pwPriceSonder As String = ".\pwPriceSonder.xml"
    Private m_pwPricePoster As String = ".\pwPricePoster.xml"

    ''' <summary>
    ''' In a VB class, properties declared without an access modifier are Public, so any code
    ''' holding an instance can read and overwrite every path here.
    ''' </summary>
    Property Layouts() As String
        Get
            Return (m_Layouts)
        End Get
        Set(ByVal Value As String)
            ' The value is stored as given, with no check for existence or a trailing backslash.
            ' If a file name is appended directly, "layouts" followed by "a.xml" yields
            ' "layoutsa.xml" instead of a path inside that folder.
            m_Layouts = Value
        End Set
    End Property


    ''' <summary>
    ''' The default ".\pwkiosksettings.xml" is kept in a field separate from m_pwKioskSettings, so
    ''' setting one of these properties leaves the other's value unchanged.
    ''' </summary>
    Property pwKioskSettingPath() As String
        Get
            Return (m_pwKioskSettingPath)
        End Get
        Set(ByVal Value As String)
            m_pwKioskSettingPath = Value
        End Set
    End Property

    Property pwBonInternalSettings() As String
        Get
            Return (m_pwBonInternalSettings)
        End Get
        Set(ByVal Value As String)
            m_pwBonInternalSettings = Value
        End Set
    End Property

    Property pwBonSettings() As String
        Get
            Return (m_pwBonSettings)
        End Get
        Set(ByVal Value As String)
            m_pwBonSettings = Value
        End Set
    End Property

    ''' <summary>
    ''' This follows the naming of pwPriceProducts but has its own field and default,
    ''' ".\pwftpPriceProducts.xml", so the two paths are set independently.
    ''' </summary>
    Property pwftpPriceProducts() As String
        Get
            Return (m_pwftpPriceProducts)
        End Get
        Set(ByVal Value As String)
            m_pwftpPriceProducts = Value
        End Set
    End Property

    Property pwFtpSettings() As String
        Get
            Return (m_pwFtpSettings)
        End Get
        Set(ByVal Value As String)
            m_pwFtpSettings = Value
        End Set
    End Property

    Property pwGeneralSettings() As String
        Get
            Return (m_pwGeneralSettings)
        End Get
        Set(ByVal Value As String)
            m_pwGeneralSettings = Value
        End Set
    End Property

    Property pwKioskSettings() As String
        Get
            Return (m_pwKioskSettings)
        End Get
        Set(ByVal Value As String)
            m_pwKioskSettings = Value
        End Set
    End Property

    Property pwLanguageSettings() As String
        Get
            Return (m_pwLanguageSettings)
        End Get
        Set(ByVal Value As String)
            m_pwLanguageSettings = Value
        End Set
    End Property

    Property pwOutputDevices() As String
        Get
            Return (m_pwOutputDevices)
        End Get
        Set(ByVal Value As String)
            m_pwOutputDevices = Value
        End Set
    End Property

    Property pwPaperLevel() As String
        Get
            Return (m_pwPaperLevel)
        End Get
        Set(ByVal Value As String)
            m_pwPaperLevel = Value
        End Set
    End Property

    Property pwPriceAlbum() As String
        Get
            Return (m_pwPriceAlbum)
        End Get
        Set(ByVal Value As String)
            m_pwPriceAlbum = Value
        End Set
    End Property

    Property pwPriceCollage() As String
        Get
            Return (m_pwPriceCollage)
        End Get
        Set(ByVal Value As String)
            m_pwPriceCollage = Value
        End Set
    End Property

    Property pwPricePassport() As String
        Get
            Return (m_pwPricePassport)
        End Get
        Set(ByVal Value As String)
            m_pwPricePassport = Value
        End Set
    End Property

    Property pwPriceCalendar() As String
        Get
            Return (m_pwPriceCalendar)
        End Get
        Set(ByVal Value As String)
            m_pwPriceCalendar = Value
        End Set
    End Property

    Property pwPriceGreeting() As String
        Get
            Return (m_pwPriceGreeting)
        End Get
        Set(ByVal Value As String)
            m_pwPriceGreeting = Value
        End Set
    End Property

    Property pwPriceSonder() As String
        Get
            Return (m_pwPriceSonder)
        End Get
        Set(ByVal Value As String)
            m_pwPriceSonder = Value
        End Set
    End Property

    Property pwPricePoster() As String
        Get
            Return (m_pwPricePoster)
        End Get
        Set(ByVal Value As String)
            m_pwPricePoster = Value
        End Set
    End Property

    Property pwPriceProducts() As String
        Get
            Return (m_pwPriceProducts)
        End Get
        Set(ByVal Value As String)
            m_pwPriceProducts = Value
        End Set
    End Property

    Property pwServices() As String
        Get
            Return (m_pwServices)
        End Get
        Set(ByVal Value As String)
            m_pwServices = Value
        End Set
    End Property

    Property pwStartSettings() As String
        Get
            Return (m_pwStartSettings)
        End Get
        Set(ByVal Value As String)
            m_pwStartSettings = Value
        End Set
    End Property

    Property pwStatistic() As String
        Get
            Return (m_pwStatistic)
        End Get
        Set(ByVal Value As String)
            m_pwStatistic = Value
        End Set
    End Property

    Property pwTextProperties() As String
        Get
            Return (m_pwTextProperties)
        End Get
        Set(ByVal Value As String)
            m_pwTextProperties = Value
        End Set
    End Property

    Property pwVersion() As String
        Get
            Return (m_pwVersion)
        End Get
        Set(ByVal Value As String)
            m_pwVersion = Value
        End Set
    End Property

    Property pwStatisticDB() As String
        Get
            Return (m_pwStatisticDB)
        End Get
        Set(ByVal Value As String)
            m_pwStatisticDB = Value
        End Set
    End Property

    ''' <summary>
    ''' As with every other property, reading this before any Set returns the relative default from
    ''' the field initializer.
    ''' </summary>
    Property pwIndexProduct() As String
        Get
            Return (m_pwIndexProduct)
        End Get
        Set(ByVal Value As String)
            m_pwIndexProduct = Value
        End Set
    End Property


#End Region

End Class
