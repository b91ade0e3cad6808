Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Branch address, contact and free-text fields. They are written to Filiale.xml as the
''' GeneralSettings element of classFilialeSerialize.
''' </summary>
Public Class classFiliale
    ''' <summary>
    ''' Each field is reached only through its public property. XmlSerializer reads and writes
    ''' public properties, not these private fields, so a value kept only in a field never reaches
    ''' Filiale.xml.
    ''' </summary>
    Private m_ShopID As String
    Private m_FilialeID As String
    Private m_Firma As String
    Private m_Name As String
    Private m_Name1 As String
    Private m_Strasse As String
    Private m_PLZ As String
    Private m_Ort As String
    Private m_Land As String
    Private m_Telefon As String
    Private m_eMail As String
    Private m_Web As String
    Private m_FreierText1 As String
    Private m_FreierText2 As String
    Private m_FreierText3 As String
    Private m_InvoiceXML As String
    Private m_BoxID As String

    ''' <summary>
    ''' FreierText1 to 3, InvoiceXML and BoxID are not set here and stay Nothing. XmlSerializer
    ''' leaves null strings out, so they are missing from Filiale.xml until assigned. They come
    ''' back as Nothing after loading a file that lacks them.
    ''' </summary>
    Public Sub New()
        ' These twelve start as "" rather than Nothing, so each one is written to Filiale.xml as
        ' an empty element even if it is never set. On load XmlSerializer runs this constructor
        ' first and then fills only the elements it finds. An element missing from the file
        ' therefore leaves "" here, not Nothing.
        m_ShopID = ""
        m_FilialeID = ""
        m_Firma = ""
        m_Name = ""
        m_Name1 = ""
        m_Strasse = ""
        m_PLZ = ""
        m_Ort = ""
        m_Land = ""
        m_Telefon = ""
        m_eMail = ""
        m_Web = ""
    End Sub

    ''' <summary>
    ''' No property has an XML attribute, so each property name is also its element name in
    ''' Filiale.xml. Renaming a property means files saved under the old name no longer fill it, and
    ''' the value falls back to its constructor default.
    ''' </summary>
    Public Property ShopID() As String
        Get
            Return m_ShopID
        End Get
        Set(ByVal value As String)
            ' The setter does no checking. If ShopID is set to Nothing, the next save leaves it
            ' out. After reloading that file it reads "", because of the constructor default.
            m_ShopID = value
        End Set
    End Property

    Public Property FilialeID() As String
        Get
            Return m_FilialeID
        End Get
        Set(ByVal value As String)
            m_FilialeID = value
        End Set
    End Property

    Public Property Firma() As String
        Get
            Return m_Firma
        End Get
        Set(ByVal value As String)
            m_Firma = value
        End Set
    End Property

    ''' <summary>
    ''' Name and Name1 are separate elements. Each is stored exactly as given, with no trimming or
    ''' joining.
    ''' </summary>
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public Property Name1() As String
        Get
            Return m_Name1
        End Get
        Set(ByVal value As String)
            m_Name1 = value
        End Set
    End Property

    Public Property Strasse() As String
        Get
            Return m_Strasse
        End Get
        Set(ByVal value As String)
            m_Strasse = value
        End Set
    End Property

    ''' <summary>
    ''' PLZ is held as a String, so leading zeros and non-digit characters are kept exactly as
    ''' entered.
    ''' </summary>
    Public Property PLZ() As String
        Get
            Return m_PLZ
        End Get
        Set(ByVal value As String)
            m_PLZ = value
        End Set
    End Property

    Public Property Ort() As String
        Get
            Return m_Ort
        End Get
        Set(ByVal value As String)
            m_Ort = value
        End Set
    End Property

    Public Property Land() As String
        Get
            Return m_Land
        End Get
        Set(ByVal value As String)
            m_Land = value
        End Set
    End Property

    Public Property Telefon() As String
        Get
            Return m_Telefon
        End Get
        Set(ByVal value As String)
            m_Telefon = value
        End Set
    End Property

    Public Property eMail() As String
        Get
            Return m_eMail
        End Get
        Set(ByVal value As String)
            m_eMail = value
        End Set
    End Property

    Public Property Web() As String
        Get
            Return m_Web
        End Get
        Set(ByVal value As String)
            m_Web = value
        End Set
    End Property

    ''' <summary>
    ''' Every property here needs both Get and Set. XmlSerializer skips read-only properties, so
    ''' removing a setter would stop that value from being saved or loaded.
    ''' </summary>
    Public Property FreierText1() As String
        Get
            Return m_FreierText1
        End Get
        Set(ByVal value As String)
            m_FreierText1 = value
        End Set
    End Property

    Public Property FreierText2() As String
        Get
            Return m_FreierText2
        End Get
        Set(ByVal value As String)
            m_FreierText2 = value
        End Set
    End Property

    Public Property FreierText3() As String
        Get
            Return m_FreierText3
        End Get
        Set(ByVal value As String)
            m_FreierText3 = value
        End Set
    End Property

    ''' <summary>
    ''' InvoiceXML is an ordinary string property. If it holds XML markup, the serializer escapes it
    ''' as element text, and on load it comes back as the same string.
    ''' </summary>
    Public Property InvoiceXML() As String
        Get
            Return m_InvoiceXML
        End Get
        Set(ByVal value As String)
            m_InvoiceXML = value
        End Set
    End Property

    ''' <summary>
    ''' BoxID follows the same rule as the three free-text fields. It stays Nothing, and is left out
    ''' of the file, until something assigns it.
    ''' </summary>
    Public Property BoxID() As String
        Get
            Return m_BoxID
        End Get
        Set(ByVal value As String)
            m_BoxID = value
        End Set
    End Property
End Class
