''' <summary>
''' Holds one record as a plain set of read/write properties, each backed by a private field with no
''' validation, conversion or side effect, so whatever a caller stores comes back unchanged. The
''' first twelve string fields, plus VersandShopId, VersandFilialeID, RabattHinweistext and
''' AktionText, start as empty strings. FreierText1 to FreierText3, Abholtext, Hinweistext,
''' InvoiceXML and BoxID start as Nothing, so code reading them before they are set must handle
''' Nothing. Vat and VersandkostenDefaultBetrag are Double, the three Integer fields start at zero,
''' and the Versand IDs are kept apart from ShopID and FilialeID.
''' </summary>
Public Class classFiliale
    Private m_ShopID As String = ""
    Private m_FilialeID As String = ""
    Private m_Firma As String = ""
    Private m_Name As String = ""
    Private m_Name1 As String = ""
    Private m_Strasse As String = ""
    Private m_PLZ As String = ""
    Private m_Ort As String = ""
    Private m_Land As String = ""
    Private m_Telefon As String = ""
    Private m_eMail As String = ""
    Private m_Web As String = ""
    Private m_FreierText1 As String
    Private m_FreierText2 As String
    Private m_FreierText3 As String
    Private m_Abholtext As String
    Private m_Hinweistext As String
    Private m_InvoiceXML As String
    Private m_BoxID As String
    Private m_Vat As Double
    Private m_AutomatischeBildverbesserung As Integer
    Private m_Postversand As Integer
    Private m_VersandkostenDefaultBetrag As Double
    Private m_VersandShopId As String = ""
    Private m_VersandFilialeID As String = ""
    Private m_RabattErstbestellung As Integer
    Private m_RabattHinweistext As String = ""
    Private m_AktionText As String = ""

    '=========================
    Public Property ShopID() As String
        Get
            Return m_ShopID
        End Get
        Set(ByVal value As String)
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
    Public Property Abholtext() As String
        Get
            Return m_Abholtext
        End Get
        Set(ByVal value As String)
            m_Abholtext = value
        End Set
    End Property
    Public Property Hinweistext() As String
        Get
            Return m_Hinweistext
        End Get
        Set(ByVal value As String)
            m_Hinweistext = value
        End Set
    End Property
    Public Property InvoiceXML() As String
        Get
            Return m_InvoiceXML
        End Get
        Set(ByVal value As String)
            m_InvoiceXML = value
        End Set
    End Property
    Public Property BoxID() As String
        Get
            Return m_BoxID
        End Get
        Set(ByVal value As String)
            m_BoxID = value
        End Set
    End Property
    Public Property Vat() As Double
        Get
            Return m_Vat
        End Get
        Set(ByVal value As Double)
            m_Vat = value
        End Set
    End Property
    Public Property AutomatischeBildverbesserung() As Integer
        Get
            Return m_AutomatischeBildverbesserung
        End Get
        Set(ByVal value As Integer)
            m_AutomatischeBildverbesserung = value
        End Set
    End Property
    Public Property Postversand() As Integer
        Get
            Return m_Postversand
        End Get
        Set(ByVal value As Integer)
            m_Postversand = value
        End Set
    End Property
    Public Property VersandkostenDefaultBetrag() As Double
        Get
            Return m_VersandkostenDefaultBetrag
        End Get
        Set(ByVal value As Double)
            m_VersandkostenDefaultBetrag = value
        End Set
    End Property
    Public Property VersandShopId() As String
        Get
            Return m_VersandShopId
        End Get
        Set(ByVal value As String)
            m_VersandShopId = value
        End Set
    End Property
    Public Property VersandFilialeID() As String
        Get
            Return m_VersandFilialeID
        End Get
        Set(ByVal value As String)
            m_VersandFilialeID = value
        End Set
    End Property
    Public Property RabattErstbestellung() As Integer
        Get
            Return m_RabattErstbestellung
        End Get
        Set(ByVal value As Integer)
            m_RabattErstbestellung = value
        End Set
    End Property
    Public Property RabattHinweistext() As String
        Get
            Return m_RabattHinweistext
        End Get
        Set(ByVal value As String)
            m_RabattHinweistext = value
        End Set
    End Property
    Public Property AktionText() As String
        Get
            Return m_AktionText
        End Get
        Set(ByVal value As String)
            m_AktionText = value
        End Set
    End Property


End Class
