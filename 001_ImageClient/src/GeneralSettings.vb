''' <summary>
''' Kiosk options are held as a tree of plain objects. classGeneralSettings holds the scalar options
''' and one instance of each nested settings class. Each nested class has only private fields behind
''' public get/set properties. Every field starts from its initializer, so a new tree, or one filled
''' by XmlSerializer, keeps these defaults for any element the XML lacks. Setters store values as
''' given, with no range, null or format checks. XML element names come from the property names, not
''' from the m_ fields, so after a property is renamed, values saved under the old name are ignored
''' on load.
''' </summary>
Public Class classGeneralSettings

    ''' <summary>
    ''' Relative path, so .NET file APIs resolve it against the process's current directory. That
    ''' need not be the application folder that KioskSettings builds its OptionsPath from.
    ''' </summary>
    Private m_BackgroundImagePath As String = "graphics\background.jpg"
    ''' <summary>
    ''' A bare file name, resolved like any relative path against the current directory unless a
    ''' caller first combines it with a folder.
    ''' </summary>
    Private m_GUISettingsPath As String = "PWGUISettings.xml"
    ''' <summary>
    ''' One string holding three extensions separated by ';'. Splitting on ';' yields ".BMP", ".JPG"
    ''' and ".TIF", each with its leading dot and in upper case, so a comparison with a file's
    ''' extension has to allow for case.
    ''' </summary>
    Private m_ImageExtensions As String = ".BMP;.JPG;.TIF"
    Private m_MinFreeDiskSpace As Integer = 5
    ''' <summary>
    ''' 300 seconds, that is 5 minutes.
    ''' </summary>
    Private m_TimeoutInSec As Integer = 300
    ''' <summary>
    ''' Whole seconds only, like TimeoutInSec, so a delay shorter than one second cannot be stored.
    ''' </summary>
    Private m_DelayLoadingFilesInSec As Integer = 5
    Private m_MinImageSize As Integer = 400
    Private m_ShowPrinterError As Boolean = False
    ''' <summary>
    ''' Both this and m_OrderSplittingMaxPrints default to 0. Integers are value types, so
    ''' XmlSerializer always writes them, and a saved file has these elements even when they are 0.
    ''' </summary>
    Private m_MaxPrintsInPrintSpooler As Integer = 0
    Private m_OrderSplittingMaxPrints As Integer = 0
    ''' <summary>
    ''' Each nested object is created together with its parent, so a new classGeneralSettings has
    ''' its own children and none of these properties returns Nothing until a setter stores Nothing.
    ''' </summary>
    Private m_MediaDevice As New classMediaDevice
    Private m_HDDevice As New classHDDevice
    Private m_ScanDevice As New classScanDevice
    Private m_DWF As New classDWF
    Private m_Payment As New classPayment
    Private m_Redeye As New classRedeye
    Private m_AspectRatio As New classAspectRatio
    Private m_Images As New classImages
    Private m_ImageEnhancement As New classImageEnhancement
    Private m_Directories As New classDirectories
    ''' <summary>
    ''' The element written for this object is named MainFlags, after the property; the type name
    ''' classFlags does not appear in the file.
    ''' </summary>
    Private m_MainFlags As New classFlags
    Private m_Limitations As New classLimitations
    Private m_FunctionsOnOff As New classFunctionsOnOff
    Private m_Passport As New classPassport

    ''' <summary>
    ''' Returns the stored string unchanged; a value set here is not normalised and not checked for
    ''' existence.
    ''' </summary>
    Public Property BackgroundImagePath() As String
        Get
            Return m_BackgroundImagePath
        End Get
        Set(ByVal value As String)
            m_BackgroundImagePath = value
        End Set
    End Property

    Public Property GUISettingsPath() As String
        Get
            Return m_GUISettingsPath
        End Get
        Set(ByVal value As String)
            m_GUISettingsPath = value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the whole list, so adding one extension means writing all of them again,
    ''' for example ".BMP;.JPG;.TIF;.PNG".
    ''' </summary>
    Public Property ImageExtensions() As String
        Get
            Return m_ImageExtensions
        End Get
        Set(ByVal value As String)
            m_ImageExtensions = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the reference it is given. Afterwards, changes made through the old object
    ''' no longer reach these settings. Assigning Nothing makes any later member access through
    ''' MediaDevice throw a NullReferenceException. The same holds for every object-typed property
    ''' in this class.
    ''' </summary>
    Public Property MediaDevice() As classMediaDevice
        Get
            Return m_MediaDevice
        End Get
        Set(ByVal value As classMediaDevice)
            m_MediaDevice = value
        End Set
    End Property

    Public Property HDDevice() As classHDDevice
        Get
            Return m_HDDevice
        End Get
        Set(ByVal value As classHDDevice)
            m_HDDevice = value
        End Set
    End Property

    Public Property ScanDevice() As classScanDevice
        Get
            Return m_ScanDevice
        End Get
        Set(ByVal value As classScanDevice)
            m_ScanDevice = value
        End Set
    End Property

    Public Property DWF() As classDWF
        Get
            Return m_DWF
        End Get
        Set(ByVal value As classDWF)
            m_DWF = value
        End Set
    End Property

    Public Property MinFreeDiskSpace() As Integer
        Get
            Return m_MinFreeDiskSpace
        End Get
        Set(ByVal value As Integer)
            m_MinFreeDiskSpace = value
        End Set
    End Property

    ''' <summary>
    ''' 0 or a negative value is stored unchanged; what such a timeout means is decided wherever
    ''' this property is read.
    ''' </summary>
    Public Property TimeoutInSec() As Integer
        Get
            Return m_TimeoutInSec
        End Get
        Set(ByVal value As Integer)
            m_TimeoutInSec = value
        End Set
    End Property

    Public Property DelayLoadingFilesInSec() As Integer
        Get
            Return m_DelayLoadingFilesInSec
        End Get
        Set(ByVal value As Integer)
            m_DelayLoadingFilesInSec = value
        End Set
    End Property

    Public Property MinImageSize() As Integer
        Get
            Return m_MinImageSize
        End Get
        Set(ByVal value As Integer)
            m_MinImageSize = value
        End Set
    End Property

    Public Property ShowPrinterError() As Boolean
        Get
            Return m_ShowPrinterError
        End Get
        Set(ByVal value As Boolean)
            m_ShowPrinterError = value
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted, including negatives, and the default 0 is written to the file like
    ''' any other value.
    ''' </summary>
    Public Property MaxPrintsInPrintSpooler() As Integer
        Get
            Return m_MaxPrintsInPrintSpooler
        End Get
        Set(ByVal value As Integer)
            m_MaxPrintsInPrintSpooler = value
        End Set
    End Property

    Public Property OrderSplittingMaxPrints() As Integer
        Get
            Return m_OrderSplittingMaxPrints
        End Get
        Set(ByVal value As Integer)
            m_OrderSplittingMaxPrints = value
        End Set
    End Property

    Public Property Payment() As classPayment
        Get
            Return m_Payment
        End Get
        Set(ByVal value As classPayment)
            m_Payment = value
        End Set
    End Property

    Public Property Redeye() As classRedeye
        Get
            Return m_Redeye
        End Get
        Set(ByVal value As classRedeye)
            m_Redeye = value
        End Set
    End Property

    Public Property AspectRatio() As classAspectRatio
        Get
            Return m_AspectRatio
        End Get
        Set(ByVal value As classAspectRatio)
            m_AspectRatio = value
        End Set
    End Property

    ''' <summary>
    ''' A reloaded file gives this property a new classImages object with its own defaults. Values
    ''' present in the XML then override those defaults one element at a time.
    ''' </summary>
    Public Property Images() As classImages
        Get
            Return m_Images
        End Get
        Set(ByVal value As classImages)
            m_Images = value
        End Set
    End Property

    Public Property ImageEnhancement() As classImageEnhancement
        Get
            Return m_ImageEnhancement
        End Get
        Set(ByVal value As classImageEnhancement)
            m_ImageEnhancement = value
        End Set
    End Property

    Public Property Directories() As classDirectories
        Get
            Return m_Directories
        End Get
        Set(ByVal value As classDirectories)
            m_Directories = value
        End Set
    End Property

    Public Property MainFlags() As classFlags
        Get
            Return m_MainFlags
        End Get
        Set(ByVal value As classFlags)
            m_MainFlags = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other nested objects, the classLimitations object behind this property holds two
    ''' strings with no initializer, so it can exist while both of its values are Nothing.
    ''' </summary>
    Public Property Limitations() As classLimitations
        Get
            Return m_Limitations
        End Get
        Set(ByVal value As classLimitations)
            m_Limitations = value
        End Set
    End Property

    Public Property FunctionsOnOff() As classFunctionsOnOff
        Get
            Return m_FunctionsOnOff
        End Get
        Set(ByVal value As classFunctionsOnOff)
            m_FunctionsOnOff = value
        End Set
    End Property

    Public Property Passport() As classPassport
        Get
            Return m_Passport
        End Get
        Set(ByVal value As classPassport)
            m_Passport = value
        End Set
    End Property

End Class

#Region "inner classes"

''' <summary>
''' Options for removable media and related sources, kept as Strings and Booleans, each written as
''' its own XML element.
''' </summary>
Public Class classMediaDevice

    Private m_CardReader As String = ""
    ''' <summary>
    ''' Kept as the single string "E-J". This class neither splits nor validates it, so any edit has
    ''' to keep whatever format its reader expects.
    ''' </summary>
    Private m_DriveRemoveMedias As String = "E-J"
    ''' <summary>
    ''' A bare letter with no colon or backslash. Using it as a path needs both added: "D" &amp;
    ''' ":\" gives "D:\".
    ''' </summary>
    Private m_DriveCD As String = "D"
    Private m_Autodetect As Boolean = True
    Private m_Bluetooth As Boolean = False
    ''' <summary>
    ''' A single space, not an empty string. String.IsNullOrEmpty reports it as set, while
    ''' String.IsNullOrWhiteSpace reports it as blank.
    ''' </summary>
    Private m_BluetoothPath As String = " "

    Public Property CardReader() As String
        Get
            Return m_CardReader
        End Get
        Set(ByVal value As String)
            m_CardReader = value
        End Set
    End Property

    Public Property DriveRemoveMedias() As String
        Get
            Return m_DriveRemoveMedias
        End Get
        Set(ByVal value As String)
            m_DriveRemoveMedias = value
        End Set
    End Property

    Public Property DriveCD() As String
        Get
            Return m_DriveCD
        End Get
        Set(ByVal value As String)
            m_DriveCD = value
        End Set
    End Property

    Public Property Autodetect() As Boolean
        Get
            Return m_Autodetect
        End Get
        Set(ByVal value As Boolean)
            m_Autodetect = value
        End Set
    End Property

    Public Property Bluetooth() As Boolean
        Get
            Return m_Bluetooth
        End Get
        Set(ByVal value As Boolean)
            m_Bluetooth = value
        End Set
    End Property

    Public Property BluetoothPath() As String
        Get
            Return m_BluetoothPath
        End Get
        Set(ByVal value As String)
            m_BluetoothPath = value
        End Set
    End Property
End Class

''' <summary>
''' Two flags and two strings. Nothing ties the flags to the strings, so DriveHD can be True while
''' the name and path still hold their one-space defaults.
''' </summary>
Public Class classHDDevice

    Private m_DriveHD As Boolean = False
    ''' <summary>
    ''' Same one-space default as BluetoothPath; the IsNullOrEmpty and IsNullOrWhiteSpace difference
    ''' applies to both strings here.
    ''' </summary>
    Private m_DriveNameHD As String = " "
    Private m_DrivePathHD As String = " "
    Private m_DriveDelHD As Boolean = False


    Public Property DriveHD() As Boolean
        Get
            Return m_DriveHD
        End Get
        Set(ByVal value As Boolean)
            m_DriveHD = value
        End Set
    End Property

    Public Property DriveNameHD() As String
        Get
            Return m_DriveNameHD
        End Get
        Set(ByVal value As String)
            m_DriveNameHD = value
        End Set
    End Property

    Public Property DrivePathHD() As String
        Get
            Return m_DrivePathHD
        End Get
        Set(ByVal value As String)
            m_DrivePathHD = value
        End Set
    End Property

    Public Property DriveDelHD() As Boolean
        Get
            Return m_DriveDelHD
        End Get
        Set(ByVal value As Boolean)
            m_DriveDelHD = value
        End Set
    End Property
End Class

''' <summary>
''' Six independent values. Scan and ScanDelWorkPath start False, and the four strings start as a
''' single space.
''' </summary>
Public Class classScanDevice

    Private m_Scan As Boolean = False
    ''' <summary>
    ''' All four strings here default to one space, so an IsNullOrEmpty test reports each of them as
    ''' filled.
    ''' </summary>
    Private m_ScanName As String = " "
    Private m_ScanPath As String = " "
    Private m_ScanParameter As String = " "
    Private m_ScanWorkPath As String = " "
    Private m_ScanDelWorkPath As Boolean = False

    Public Property Scan() As Boolean
        Get
            Return m_Scan
        End Get
        Set(ByVal value As Boolean)
            m_Scan = value
        End Set
    End Property

    Public Property ScanName() As String
        Get
            Return m_ScanName
        End Get
        Set(ByVal value As String)
            m_ScanName = value
        End Set
    End Property

    Public Property ScanPath() As String
        Get
            Return m_ScanPath
        End Get
        Set(ByVal value As String)
            m_ScanPath = value
        End Set
    End Property

    Public Property ScanParameter() As String
        Get
            Return m_ScanParameter
        End Get
        Set(ByVal value As String)
            m_ScanParameter = value
        End Set
    End Property

    Public Property ScanWorkPath() As String
        Get
            Return m_ScanWorkPath
        End Get
        Set(ByVal value As String)
            m_ScanWorkPath = value
        End Set
    End Property

    Public Property ScanDelWorkPath() As Boolean
        Get
            Return m_ScanDelWorkPath
        End Get
        Set(ByVal value As Boolean)
            m_ScanDelWorkPath = value
        End Set
    End Property
End Class

''' <summary>
''' Two parallel groups of three values, one for BurnDWF and one for KioskOrder, each with an enable
''' flag, a password flag and an Integer work type.
''' </summary>
Public Class classDWF

    Private m_BurnDWF As Boolean = False
    Private m_BurnDWFPassword As Boolean = False
    ''' <summary>
    ''' The defaults 3 here and 6 for m_KioskOrderWorkType are plain Integers with no enumeration
    ''' behind them, so the setters accept any Integer.
    ''' </summary>
    Private m_BurnDWFWorkType As Integer = 3
    Private m_KioskOrder As Boolean = False
    Private m_KioskOrderPassword As Boolean = False
    Private m_KioskOrderWorkType As Integer = 6

    Public Property BurnDWF() As Boolean
        Get
            Return m_BurnDWF
        End Get
        Set(ByVal value As Boolean)
            m_BurnDWF = value
        End Set
    End Property

    Public Property BurnDWFPassword() As Boolean
        Get
            Return m_BurnDWFPassword
        End Get
        Set(ByVal value As Boolean)
            m_BurnDWFPassword = value
        End Set
    End Property

    ''' <summary>
    ''' The property spells Worktype with a lower-case t, unlike the field. The XML element takes
    ''' the property spelling, BurnDWFWorktype, and element matching is case-sensitive.
    ''' </summary>
    Public Property BurnDWFWorktype() As Integer
        Get
            Return m_BurnDWFWorkType
        End Get
        Set(ByVal value As Integer)
            m_BurnDWFWorkType = value
        End Set
    End Property

    Public Property KioskOrder() As Boolean
        Get
            Return m_KioskOrder
        End Get
        Set(ByVal value As Boolean)
            m_KioskOrder = value
        End Set
    End Property

    Public Property KioskOrderPassword() As Boolean
        Get
            Return m_KioskOrderPassword
        End Get
        Set(ByVal value As Boolean)
            m_KioskOrderPassword = value
        End Set
    End Property

    ''' <summary>
    ''' Same spelling rule as BurnDWFWorktype: the element is KioskOrderWorktype.
    ''' </summary>
    Public Property KioskOrderWorktype() As Integer
        Get
            Return m_KioskOrderWorkType
        End Get
        Set(ByVal value As Integer)
            m_KioskOrderWorkType = value
        End Set
    End Property

End Class

''' <summary>
''' Four values with no rule between them enforced here.
''' </summary>
Public Class classRedeye

    ''' <summary>
    ''' Six characters kept as a String and not parsed in this class. The XML stores it verbatim, so
    ''' a malformed value only shows up where it is parsed.
    ''' </summary>
    Private m_Color As String = "2D2D2D"
    Private m_Threshold As Integer = 150
    Private m_Lightness As Integer = 100
    Private m_Size As Integer = 30

    Public Property Color() As String
        Get
            Return m_Color
        End Get
        Set(ByVal value As String)
            m_Color = value
        End Set
    End Property

    Public Property Threshold() As Integer
        Get
            Return m_Threshold
        End Get
        Set(ByVal value As Integer)
            m_Threshold = value
        End Set
    End Property

    Public Property Lightness() As Integer
        Get
            Return m_Lightness
        End Get
        Set(ByVal value As Integer)
            m_Lightness = value
        End Set
    End Property

    Public Property Size() As Integer
        Get
            Return m_Size
        End Get
        Set(ByVal value As Integer)
            m_Size = value
        End Set
    End Property

End Class

''' <summary>
''' A ratio stored as two Integers, X over Y, 2 and 3 by default.
''' </summary>
Public Class classAspectRatio

    ''' <summary>
    ''' In Visual Basic, X / Y with the defaults gives the Double 0.666..., while X \ Y gives 0. The
    ''' setter also accepts a Y of 0; then / returns Infinity and \ throws DivideByZeroException.
    ''' </summary>
    Private m_X As Integer = 2
    Private m_Y As Integer = 3

    Public Property X() As Integer
        Get
            Return m_X
        End Get
        Set(ByVal value As Integer)
            m_X = value
        End Set
    End Property

    Public Property Y() As Integer
        Get
            Return m_Y
        End Get
        Set(ByVal value As Integer)
            m_Y = value
        End Set
    End Property

End Class

''' <summary>
''' Limits and sort switches for image lists. Sorting is kept as two flag pairs, a general pair and
''' a CD pair.
''' </summary>
Public Class classImages

    Private m_MaxImages As Integer = 5000
    Private m_SortDescending As Boolean = True
    Private m_SortDate As Boolean = True
    ''' <summary>
    ''' The CD pair starts differently: SortDescendingCD is False where SortDescending is True,
    ''' while both date flags start True.
    ''' </summary>
    Private m_SortDescendingCD As Boolean = False
    Private m_SortDateCD As Boolean = True

    ''' <summary>
    ''' Default 5000. The setter accepts any Integer, including 0 or a negative count.
    ''' </summary>
    Public Property MaxImages() As Integer
        Get
            Return m_MaxImages
        End Get
        Set(ByVal value As Integer)
            m_MaxImages = value
        End Set
    End Property

    Public Property SortDescending() As Boolean
        Get
            Return m_SortDescending
        End Get
        Set(ByVal value As Boolean)
            m_SortDescending = value
        End Set
    End Property

    Public Property SortDate() As Boolean
        Get
            Return m_SortDate
        End Get
        Set(ByVal value As Boolean)
            m_SortDate = value
        End Set
    End Property

    Public Property SortDescendingCD() As Boolean
        Get
            Return m_SortDescendingCD
        End Get
        Set(ByVal value As Boolean)
            m_SortDescendingCD = value
        End Set
    End Property

    Public Property SortDateCD() As Boolean
        Get
            Return m_SortDateCD
        End Get
        Set(ByVal value As Boolean)
            m_SortDateCD = value
        End Set
    End Property

End Class

''' <summary>
''' Thirteen Boolean switches. Twelve start True and only ICP_KreditkartenPayment starts False, so a
''' new object, or one loaded from a file that lacks these elements, has nearly every option on.
''' </summary>
Public Class classPayment

    Private m_Chash As Boolean = True
    Private m_ICP_KreditkartenPayment As Boolean = False
    Private m_Coin As Boolean = True
    Private m_Amex As Boolean = True
    Private m_ECCash As Boolean = True
    Private m_ECLast As Boolean = True
    Private m_Visa As Boolean = True
    Private m_Master As Boolean = True
    Private m_Maestro As Boolean = True
    Private m_JCB As Boolean = True
    Private m_GeldKarte As Boolean = True
    Private m_Customer1 As Boolean = True
    Private m_Customer2 As Boolean = True

    ''' <summary>
    ''' Property and element are both spelled Chash, and a settings file must use that exact
    ''' spelling for the value to load.
    ''' </summary>
    Public Property Chash() As Boolean
        Get
            Return m_Chash
        End Get
        Set(ByVal value As Boolean)
            m_Chash = value
        End Set
    End Property

    Public Property ICP_KreditkartenPayment() As Boolean
        Get
            Return m_ICP_KreditkartenPayment
        End Get
        Set(ByVal value As Boolean)
            m_ICP_KreditkartenPayment = value
        End Set
    End Property

    Public Property Coin() As Boolean
        Get
            Return m_Coin
        End Get
        Set(ByVal value As Boolean)
            m_Coin = value
        End Set
    End Property

    Public Property Amex() As Boolean
        Get
            Return m_Amex
        End Get
        Set(ByVal value As Boolean)
            m_Amex = value
        End Set
    End Property

    Public Property ECCash() As Boolean
        Get
            Return m_ECCash
        End Get
        Set(ByVal value As Boolean)
            m_ECCash = value
        End Set
    End Property

    Public Property ECLast() As Boolean
        Get
            Return m_ECLast
        End Get
        Set(ByVal value As Boolean)
            m_ECLast = value
        End Set
    End Property

    Public Property Visa() As Boolean
        Get
            Return m_Visa
        End Get
        Set(ByVal value As Boolean)
            m_Visa = value
        End Set
    End Property

    Public Property Master() As Boolean
        Get
            Return m_Master
        End Get
        Set(ByVal value As Boolean)
            m_Master = value
        End Set
    End Property

    Public Property Maestro() As Boolean
        Get
            Return m_Maestro
        End Get
        Set(ByVal value As Boolean)
            m_Maestro = value
        End Set
    End Property

    Public Property JCB() As Boolean
        Get
            Return m_JCB
        End Get
        Set(ByVal value As Boolean)
            m_JCB = value
        End Set
    End Property

    Public Property GeldKarte() As Boolean
        Get
            Return m_GeldKarte
        End Get
        Set(ByVal value As Boolean)
            m_GeldKarte = value
        End Set
    End Property

    Public Property Customer1() As Boolean
        Get
            Return m_Customer1
        End Get
        Set(ByVal value As Boolean)
            m_Customer1 = value
        End Set
    End Property

    Public Property Customer2() As Boolean
        Get
            Return m_Customer2
        End Get
        Set(ByVal value As Boolean)
            m_Customer2 = value
        End Set
    End Property

End Class

''' <summary>
''' Two Integers, Mode 30 and DstX 500 by default, each stored as given.
''' </summary>
Public Class classImageEnhancement

    Private m_Mode As Integer = 30
    Private m_DstX As Integer = 500

    Public Property Mode() As Integer
        Get
            Return m_Mode
        End Get
        Set(ByVal value As Integer)
            m_Mode = value
        End Set
    End Property

    Public Property DstX() As Integer
        Get
            Return m_DstX
        End Get
        Set(ByVal value As Integer)
            m_DstX = value
        End Set
    End Property

End Class

''' <summary>
''' Mixed options with two strings starting empty, two flags starting False and an Integer starting
''' at 0.
''' </summary>
Public Class classPassport

    Private m_PhotoShopPath As String = ""
    ''' <summary>
    ''' Independent of classFlags.CustomerAddress; the two are separate fields, so setting one
    ''' leaves the other unchanged.
    ''' </summary>
    Private m_CustomerAddress As Boolean = False
    Private m_BurnOnCD As Boolean = False
    Private m_PassportBackupPath As String = ""
    ''' <summary>
    ''' No initializer, so it starts at 0, the Integer default. XmlSerializer still writes it,
    ''' because value types are always serialized.
    ''' </summary>
    Private m_Rotate As Integer

    Public Property PhotoShopPath() As String
        Get
            Return m_PhotoShopPath
        End Get
        Set(ByVal value As String)
            m_PhotoShopPath = value
        End Set
    End Property

    Public Property CustomerAddress() As Boolean
        Get
            Return m_CustomerAddress
        End Get
        Set(ByVal value As Boolean)
            m_CustomerAddress = value
        End Set
    End Property

    Public Property BurnOnCD() As Boolean
        Get
            Return m_BurnOnCD
        End Get
        Set(ByVal value As Boolean)
            m_BurnOnCD = value
        End Set
    End Property

    Public Property PassportBackupPath() As String
        Get
            Return m_PassportBackupPath
        End Get
        Set(ByVal value As String)
            m_PassportBackupPath = value
        End Set
    End Property

    Public Property Rotate() As Integer
        Get
            Return m_Rotate
        End Get
        Set(ByVal value As Integer)
            m_Rotate = value
        End Set
    End Property

End Class

''' <summary>
''' Folder settings held as relative strings that each end in a backslash, plus two day counts going
''' by their names.
''' </summary>
Public Class classDirectories

    ''' <summary>
    ''' The leading .\ makes the path relative to the current directory. The trailing backslash lets
    ''' a file name be appended directly: ".\pw_Backup\" &amp; "a.jpg" gives ".\pw_Backup\a.jpg".
    ''' </summary>
    Private m_BackupDirectory As String = ".\pw_Backup\"
    ''' <summary>
    ''' 5, the same as m_StatisticHoldDays, but the two are stored and set separately.
    ''' </summary>
    Private m_BackupHoldDays As Integer = 5
    Private m_StatisticDirectory As String = ".\Statistic\"
    Private m_StatisticHoldDays As Integer = 5
    ''' <summary>
    ''' This and m_ftpLocalServerDirectory share the default .\pw_ftp\, so unless one of them is
    ''' changed, both name the same folder.
    ''' </summary>
    Private m_ftpHotfolderDirectory As String = ".\pw_ftp\"
    Private m_ftpLocalServerDirectory As String = ".\pw_ftp\"
    Private m_FujiHotfolderDirectory As String = ".\pw_Fuji\"
    Private m_MediaTransferDirectory As String = ".\pw_Transfer\"
    Private m_SpecialDirectory As String = ".\pw_Special\"

    Public Property BackupDirectory() As String
        Get
            Return m_BackupDirectory
        End Get
        Set(ByVal value As String)
            m_BackupDirectory = value
        End Set
    End Property

    Public Property BackupHoldDays() As Integer
        Get
            Return m_BackupHoldDays
        End Get
        Set(ByVal value As Integer)
            m_BackupHoldDays = value
        End Set
    End Property

    Public Property StatisticDirectory() As String
        Get
            Return m_StatisticDirectory
        End Get
        Set(ByVal value As String)
            m_StatisticDirectory = value
        End Set
    End Property

    Public Property StatisticHoldDays() As Integer
        Get
            Return m_StatisticHoldDays
        End Get
        Set(ByVal value As Integer)
            m_StatisticHoldDays = value
        End Set
    End Property

    Public Property ftpHotfolderDirectory() As String
        Get
            Return m_ftpHotfolderDirectory
        End Get
        Set(ByVal value As String)
            m_ftpHotfolderDirectory = value
        End Set
    End Property

    Public Property ftpLocalServerDirectory() As String
        Get
            Return m_ftpLocalServerDirectory
        End Get
        Set(ByVal value As String)
            m_ftpLocalServerDirectory = value
        End Set
    End Property


    Public Property FujiHotfolderDirectory() As String
        Get
            Return m_FujiHotfolderDirectory
        End Get
        Set(ByVal value As String)
            m_FujiHotfolderDirectory = value
        End Set
    End Property

    Public Property MediaTransferDirectory() As String
        Get
            Return m_MediaTransferDirectory
        End Get
        Set(ByVal value As String)
            m_MediaTransferDirectory = value
        End Set
    End Property

    Public Property SpecialDirectory() As String
        Get
            Return m_SpecialDirectory
        End Get
        Set(ByVal value As String)
            m_SpecialDirectory = value
        End Set
    End Property


End Class

''' <summary>
''' Thirteen independent Boolean switches; nothing here links related pairs.
''' </summary>
Public Class classFlags

    Private m_AutoEnhancement As Boolean = True
    ''' <summary>
    ''' Starts False while m_AutoEnhancement starts True, and neither setter changes the other
    ''' value.
    ''' </summary>
    Private m_AutoEnhancementDefaultOn As Boolean = False
    Private m_BurnLocal As Boolean = True
    Private m_CustomerAddress As Boolean = False
    ''' <summary>
    ''' Can be True while m_CustomerAddress is False; no check here rejects that pair.
    ''' </summary>
    Private m_CustomerAddressMust As Boolean = False
    Private m_PayBeforePrint As Boolean = False
    Private m_SelectDirectory As Boolean = False
    Private m_ScreenSaver As Boolean = True
    Private m_AutoRedeye As Boolean = True
    Private m_OrderConfirmAllProducts As Boolean = True
    Private m_AddMediaButton As Boolean = False
    Private m_KippButton As Boolean = False
    Private m_FitFill As Boolean = False

    Public Property AutoEnhancementDefaultOn() As Boolean
        Get
            Return m_AutoEnhancementDefaultOn
        End Get
        Set(ByVal value As Boolean)
            m_AutoEnhancementDefaultOn = value
        End Set
    End Property

    Public Property AutoEnhancement() As Boolean
        Get
            Return m_AutoEnhancement
        End Get
        Set(ByVal value As Boolean)
            m_AutoEnhancement = value
        End Set
    End Property

    Public Property BurnLocal() As Boolean
        Get
            Return m_BurnLocal
        End Get
        Set(ByVal value As Boolean)
            m_BurnLocal = value
        End Set
    End Property

    Public Property CustomerAddress() As Boolean
        Get
            Return m_CustomerAddress
        End Get
        Set(ByVal value As Boolean)
            m_CustomerAddress = value
        End Set
    End Property

    Public Property CustomerAddressMust() As Boolean
        Get
            Return m_CustomerAddressMust
        End Get
        Set(ByVal value As Boolean)
            m_CustomerAddressMust = value
        End Set
    End Property

    Public Property SelectDirectory() As Boolean
        Get
            Return m_SelectDirectory
        End Get
        Set(ByVal value As Boolean)
            m_SelectDirectory = value
        End Set
    End Property

    Public Property PayBeforePrint() As Boolean
        Get
            Return m_PayBeforePrint
        End Get
        Set(ByVal value As Boolean)
            m_PayBeforePrint = value
        End Set
    End Property

    Public Property ScreenSaver() As Boolean
        Get
            Return m_ScreenSaver
        End Get
        Set(ByVal value As Boolean)
            m_ScreenSaver = value
        End Set
    End Property

    Public Property AutoRedeye() As Boolean
        Get
            Return m_AutoRedeye
        End Get
        Set(ByVal value As Boolean)
            m_AutoRedeye = value
        End Set
    End Property

    Public Property OrderConfirmAllProducts() As Boolean
        Get
            Return m_OrderConfirmAllProducts
        End Get
        Set(ByVal value As Boolean)
            m_OrderConfirmAllProducts = value
        End Set
    End Property

    Public Property AddMediaButton() As Boolean
        Get
            Return m_AddMediaButton
        End Get
        Set(ByVal value As Boolean)
            m_AddMediaButton = value
        End Set
    End Property

    Public Property KippButton() As Boolean
        Get
            Return m_KippButton
        End Get
        Set(ByVal value As Boolean)
            m_KippButton = value
        End Set
    End Property

    Public Property FitFill() As Boolean
        Get
            Return m_FitFill
        End Get
        Set(ByVal value As Boolean)
            m_FitFill = value
        End Set
    End Property
End Class

''' <summary>
''' Order price bounds kept as strings rather than numbers.
''' </summary>
Public Class classLimitations

    ''' <summary>
    ''' No initializer, so both prices start as Nothing. XmlSerializer writes no element for a
    ''' Nothing string, so they are still Nothing after a save and reload.
    ''' </summary>
    Private m_MinOrderPrice As String
    Private m_MaxOrderPrice As String

    ''' <summary>
    ''' Text, not a number. As strings "10" sorts before "9", so callers have to parse first, and
    ''' the decimal separator they accept then depends on the culture used to parse.
    ''' </summary>
    Public Property MinOrderPrice() As String
        Get
            Return m_MinOrderPrice
        End Get
        Set(ByVal value As String)
            m_MinOrderPrice = value
        End Set
    End Property

    Public Property MaxOrderPrice() As String
        Get
            Return m_MaxOrderPrice
        End Get
        Set(ByVal value As String)
            m_MaxOrderPrice = value
        End Set
    End Property
End Class

''' <summary>
''' Two switches, EditImage on and ColorCorrectionsInEdit off by default. Nothing here stops
''' ColorCorrectionsInEdit from being True while EditImage is False.
''' </summary>
Public Class classFunctionsOnOff

    Private m_EditImage As Boolean = True
    Private m_ColorCorrectionsInEdit As Boolean = False

    Public Property EditImage() As Boolean
        Get
            Return m_EditImage
        End Get
        Set(ByVal value As Boolean)
            m_EditImage = value
        End Set
    End Property

    Public Property ColorCorrectionsInEdit() As Boolean
        Get
            Return m_ColorCorrectionsInEdit
        End Get
        Set(ByVal value As Boolean)
            m_ColorCorrectionsInEdit = value
        End Set
    End Property
End Class

#End Region
