''' <summary>
'''=== Paginted Setup ===
'''Note: All Customer settings stored in a XML file
'''</summary>
'''<remarks></remarks>
Public Class classCustomerPWSettings
    ''' <summary>
    ''' Strings start empty rather than Nothing, so XmlSerializer writes an element for each one
    ''' even when unset; a Nothing string would be left out of the file.
    ''' </summary>
    Private m_Anrede As String = ""
    Private m_Name As String = ""
    Private m_Vorname As String = ""
    Private m_Street As String = ""
    Private m_Zip As String = ""
    Private m_City As String = ""
    ''' <summary>
    ''' If a loaded file has no Country element, this default stays, because the deserializer builds
    ''' the object with the parameterless constructor and sets only the elements it finds.
    ''' </summary>
    Private m_Country As String = "Deutschland"
    Private m_Phone As String = ""
    Private m_Email As String = ""
    Private m_Info As String = ""
    ''' <summary>
    ''' Stored as given; nothing here checks that the path exists.
    ''' </summary>
    Private m_ImagePath As String = ""

    ''' <summary>
    ''' Created eagerly, so ShippingAddress is not Nothing on a new instance and serializes as a
    ''' nested element of the customer.
    ''' </summary>
    Private m_ShippingAddress As New classShippingAdress

    Public Property Anrede() As String
        Get
            Return m_Anrede
        End Get
        Set(ByVal value As String)
            m_Anrede = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized under the element name Name, so values in files written before a rename of this
    ''' property would be ignored on load and the default would stay.
    ''' </summary>
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property
    Public Property Vorname() As String
        Get
            Return m_Vorname
        End Get
        Set(ByVal value As String)
            m_Vorname = value
        End Set
    End Property
    Public Property Street() As String
        Get
            Return m_Street
        End Get
        Set(ByVal value As String)
            m_Street = value
        End Set
    End Property
    Public Property Zip() As String
        Get
            Return m_Zip
        End Get
        Set(ByVal value As String)
            m_Zip = value
        End Set
    End Property
    Public Property City() As String
        Get
            Return m_City
        End Get
        Set(ByVal value As String)
            m_City = value
        End Set
    End Property
    Public Property Country() As String
        Get
            Return m_Country
        End Get
        Set(ByVal value As String)
            m_Country = value
        End Set
    End Property
    Public Property Phone() As String
        Get
            Return m_Phone
        End Get
        Set(ByVal value As String)
            m_Phone = value
        End Set
    End Property
    Public Property Email() As String
        Get
            Return m_Email
        End Get
        Set(ByVal value As String)
            m_Email = value
        End Set
    End Property
    Public Property Info() As String
        Get
            Return m_Info
        End Get
        Set(ByVal value As String)
            m_Info = value
        End Set
    End Property
    Public Property ImagePath() As String
        Get
            Return m_ImagePath
        End Get
        Set(ByVal value As String)
            m_ImagePath = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts Nothing, in which case the serializer omits the element; a later load
    ''' then keeps the empty address created by the field initializer.
    ''' </summary>
    Public Property ShippingAddress() As classShippingAdress
        Get
            Return m_ShippingAddress
        End Get
        Set(ByVal value As classShippingAdress)
            m_ShippingAddress = value
        End Set
    End Property

End Class

''' <summary>
''' Repeats the customer fields as a separate type with no link to classCustomerPWSettings, and
''' nothing here copies values between them; it has no Serializable attribute, which XmlSerializer
''' does not require.
''' </summary>
Public Class classShippingAdress
    Private m_Anrede As String = ""
    Private m_Name As String = ""
    Private m_Vorname As String = ""
    Private m_Street As String = ""
    Private m_Zip As String = ""
    Private m_City As String = ""
    ''' <summary>
    ''' Also defaults to "Deutschland", independent of the customer's Country.
    ''' </summary>
    Private m_Country As String = "Deutschland"
    Private m_Phone As String = ""
    Private m_Email As String = ""
    Private m_Info As String = ""
    ''' <summary>
    ''' Holds its own ImagePath, kept apart from the customer's.
    ''' </summary>
    Private m_ImagePath As String = ""

    ''' <summary>
    ''' Plain pass-through properties follow: each getter returns its field and each setter stores
    ''' the value without trimming or validation.
    ''' </summary>
    Public Property Anrede() As String
        Get
            Return m_Anrede
        End Get
        Set(ByVal value As String)
            m_Anrede = value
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
    Public Property Vorname() As String
        Get
            Return m_Vorname
        End Get
        Set(ByVal value As String)
            m_Vorname = value
        End Set
    End Property
    Public Property Street() As String
        Get
            Return m_Street
        End Get
        Set(ByVal value As String)
            m_Street = value
        End Set
    End Property
    Public Property Zip() As String
        Get
            Return m_Zip
        End Get
        Set(ByVal value As String)
            m_Zip = value
        End Set
    End Property
    Public Property City() As String
        Get
            Return m_City
        End Get
        Set(ByVal value As String)
            m_City = value
        End Set
    End Property
    ''' <summary>
    ''' Returned as stored, so setting an empty string gives an empty string rather than the
    ''' default.
    ''' </summary>
    Public Property Country() As String
        Get
            Return m_Country
        End Get
        Set(ByVal value As String)
            m_Country = value
        End Set
    End Property
    Public Property Phone() As String
        Get
            Return m_Phone
        End Get
        Set(ByVal value As String)
            m_Phone = value
        End Set
    End Property
    Public Property Email() As String
        Get
            Return m_Email
        End Get
        Set(ByVal value As String)
            m_Email = value
        End Set
    End Property
    Public Property Info() As String
        Get
            Return m_Info
        End Get
        Set(ByVal value As String)
            m_Info = value
        End Set
    End Property
    ''' <summary>
    ''' Like the rest, it is serialized as a child element named after the property.
    ''' </summary>
    Public Property ImagePath() As String
        Get
            Return m_ImagePath
        End Get
        Set(ByVal value As String)
            m_ImagePath = value
        End Set
    End Property

End Class
