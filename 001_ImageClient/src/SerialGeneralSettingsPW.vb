''' <summary>
''' Shop address, contact, currency, VAT and language-file defaults are held in
''' classGeneralPWSettings and persisted as XML through SerialGeneralPWSettings, whose only public
''' read/write property is GeneralSettings. LoadOptions reads into classGeneralInternalSettings, not
''' into the instance it is called on. When the file is missing or its root does not match, it calls
''' SaveOptions on classGeneralInternalSettings instead. SaveOptions serializes its own instance
''' through a StreamWriter that replaces any existing file. XmlSerializer builds objects through the
''' parameterless constructor, so field initializers supply the value of any element the file lacks.
''' </summary>
Public Class classGeneralPWSettings
    Private m_Shopname As String = "Sample Photo Shop"
    Private m_Street As String = "Musterstraße 1"
    Private m_Zip As String = "12345"
    Private m_City As String = "Musterstadt"
    Private m_Country As String = "Deutschland"
    Private m_Phone As String = "+49 000 0000000"
    Private m_Email As String = "info@shop.example"
    ''' <summary>
    ''' StreamWriter writes UTF-8 by default and StreamReader detects it, so this symbol and the ß
    ''' in m_Street survive a save and reload.
    ''' </summary>
    Private m_Currency As String = "€"
    ''' <summary>
    ''' XmlSerializer writes a Double in invariant form, so 16.0 appears as 16 in the file whatever
    ''' the machine's culture.
    ''' </summary>
    Private m_VAT As Double = 16.0
    Private m_Exclusiv As Boolean = False
    ''' <summary>
    ''' This and m_DefaultSetupLanguage start with the same file name but are separate values;
    ''' changing one leaves the other as it is.
    ''' </summary>
    Private m_DefaultLanguage As String = "pwLang_de.xml"
    Private m_DefaultKeyboard As String = "pwKeyboard_de.xml"
    Private m_DefaultSetupLanguage As String = "pwLang_de.xml"
    Private m_Password As String = ""
    Private m_Repeat As String = ""

    Public Property Shopname() As String
        Get
            Return m_Shopname
        End Get
        Set(ByVal value As String)
            m_Shopname = value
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
    Public Property Currency() As String
        Get
            Return m_Currency
        End Get
        Set(ByVal value As String)
            m_Currency = value
        End Set
    End Property
    Public Property VAT() As Double
        Get
            Return m_VAT
        End Get
        Set(ByVal value As Double)
            m_VAT = value
        End Set
    End Property
    Public Property Exclusiv() As Boolean
        Get
            Return m_Exclusiv
        End Get
        Set(ByVal value As Boolean)
            m_Exclusiv = value
        End Set
    End Property
    Public Property DefaultLanguage() As String
        Get
            Return m_DefaultLanguage
        End Get
        Set(ByVal value As String)
            m_DefaultLanguage = value
        End Set
    End Property
    Public Property DefaultKeyboard() As String
        Get
            Return m_DefaultKeyboard
        End Get
        Set(ByVal value As String)
            m_DefaultKeyboard = value
        End Set
    End Property
    Public Property DefaultSetupLanguage() As String
        Get
            Return m_DefaultSetupLanguage
        End Get
        Set(ByVal value As String)
            m_DefaultSetupLanguage = value
        End Set
    End Property
    Public Property Password() As String
        Get
            Return m_Password
        End Get
        Set(ByVal value As String)
            m_Password = value
        End Set
    End Property
    Public Property Repeat() As String
        Get
            Return m_Repeat
        End Get
        Set(ByVal value As String)
            m_Repeat = value
        End Set
    End Property
End Class

<Serializable()> _
Public Class SerialGeneralPWSettings
    Private m_GeneralSettings As New classGeneralPWSettings

    ''' <summary>
    ''' Protected, so XmlSerializer neither writes nor reads it; a deserialized instance starts with
    ''' this default path.
    ''' </summary>
    Protected OptionsPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "PWGeneralSettings.xml"

    Public Property GeneralSettings() As classGeneralPWSettings
        Get
            Return m_GeneralSettings
        End Get
        Set(ByVal value As classGeneralPWSettings)
            m_GeneralSettings = value
        End Set
    End Property

    ''' <summary>
    ''' Only asks FileInfo.Exists, which gives False for a directory path as well as for a file that
    ''' is absent or cannot be accessed.
    ''' </summary>
    Public Function IsOptionFileExisting(ByVal PathXMLSetting As String) As Boolean
        Dim FI As New IO.FileInfo(PathXMLSetting)
        Return FI.Exists
    End Function

    Public Sub LoadOptions(ByVal filename As String)

        Dim XMLSerializer As Xml.Serialization.XmlSerializer
        Dim fs As IO.StreamReader
        Dim xtr As Xml.XmlTextReader

        ' Set on this instance before the check; the test and any save then go through
        ' classGeneralInternalSettings with the same filename.
        OptionsPath = filename

        If classGeneralInternalSettings.IsOptionFileExisting(OptionsPath) Then
            XMLSerializer = New Xml.Serialization.XmlSerializer(GetType(SerialGeneralPWSettings))
            fs = New IO.StreamReader(OptionsPath)
            xtr = New Xml.XmlTextReader(fs)
            ' No external DTD or entity referenced by the file is resolved.
            xtr.XmlResolver = Nothing
            Try
                ' True only when the reader stands on a root element whose name and namespace
                ' match what the serializer for SerialGeneralPWSettings expects.
                If XMLSerializer.CanDeserialize(xtr) Then
                    ' The new object replaces classGeneralInternalSettings; the instance
                    ' LoadOptions was called on keeps its own GeneralSettings.
                    classGeneralInternalSettings = XMLSerializer.Deserialize(xtr)
                    OptionsPath = filename
                Else
                    ' A file whose root does not match is closed, then overwritten with the
                    ' current shared settings, and its content is lost.
                    xtr.Close()
                    fs.Close()
                    classGeneralInternalSettings.SaveOptions(filename)
                End If
            Finally
                ' Also reached when Deserialize throws, so the file is not left open and the
                ' exception still propagates.
                xtr.Close()
                fs.Close()
            End Try
        Else
            classGeneralInternalSettings.SaveOptions(filename)
        End If

    End Sub

    Public Sub SaveOptions(ByVal filename As String)
        ' Creates or truncates the file, so its previous content is gone before Serialize starts.
        Dim fs As New IO.StreamWriter(filename)
        ' Me.GetType() uses the runtime type, so the root element written is named after that
        ' type.
        Dim s As New Xml.Serialization.XmlSerializer(Me.GetType())
        s.Serialize(fs, Me)
        fs.Close()
    End Sub


End Class
