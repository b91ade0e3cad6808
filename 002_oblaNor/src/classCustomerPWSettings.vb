' Keeps customer contact details in memory and persists them as XML beside the application.
' classCustomerPWSettings holds the strings, and SerialCustomerPWSettings wraps one instance for
' XmlSerializer. Loading goes through the shared
' modGeneralFunctions.classCustomerInternalSettings: it replaces that object with the file's
' contents, or writes the current settings out when the file is missing or has an unrecognised
' root.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Every field starts as an empty string, so the getters of a new object never return Nothing.
''' </summary>
Public Class classCustomerPWSettings
    Private m_Name As String
    Private m_Vorname As String
    Private m_Street As String
    Private m_Zip As String
    Private m_City As String
    Private m_Country As String
    Private m_Phone As String
    Private m_Email As String
    Private m_Info As String

    Public Sub New()
        m_Name = ""
        m_Vorname = ""
        m_Street = ""
        m_Zip = ""
        m_City = ""
        m_Country = ""
        m_Phone = ""
        m_Email = ""
        m_Info = ""
    End Sub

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
End Class

<Serializable()>
Public Class SerialCustomerPWSettings
    Private m_CustomerSettings As classCustomerPWSettings
    ''' <summary>
    ''' Being Protected rather than public, this path is not written by XmlSerializer and is not
    ''' restored from the file.
    ''' </summary>
    Protected OptionsPath As String

    Public Sub New()
        m_CustomerSettings = New classCustomerPWSettings
        ' This is the default location until LoadOptions sets another path. ApplicationBase
        ' normally ends with a separator, so the file name is appended directly.
        OptionsPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "Customer.xml"
    End Sub

    Public Property CustomerSettings() As classCustomerPWSettings
        Get
            Return m_CustomerSettings
        End Get
        Set(ByVal value As classCustomerPWSettings)
            m_CustomerSettings = value
        End Set
    End Property

    ''' <summary>
    ''' FileInfo.Exists returns False for a missing file and also for a path that names a directory.
    ''' </summary>
    Public Function IsOptionFileExisting(ByVal PathXMLSetting As String) As Boolean
        Dim optionFile As New FileInfo(PathXMLSetting)
        Return optionFile.Exists
    End Function

    ''' <summary>
    ''' This acts on the shared modGeneralFunctions instance, not on Me. After a successful load,
    ''' the shared reference points to a new deserialized object, and that object's OptionsPath is
    ''' the constructor default.
    ''' </summary>
    Public Sub LoadOptions(ByVal filename As String)
        OptionsPath = filename
        Dim serializer As XmlSerializer
        Dim fileReader As StreamReader
        Dim xmlFileReader As XmlTextReader

        If modGeneralFunctions.classCustomerInternalSettings.IsOptionFileExisting(OptionsPath) Then
            serializer = New XmlSerializer(GetType(SerialCustomerPWSettings))
            fileReader = New StreamReader(OptionsPath)
            xmlFileReader = New XmlTextReader(fileReader)
            xmlFileReader.XmlResolver = Nothing
            ' This only checks the root element. Bad content further in still throws from
            ' Deserialize, and that exception reaches the caller after the file is closed.
            Try
                If serializer.CanDeserialize(xmlFileReader) Then
                    ' Callers holding the previous shared instance keep the old object, because
                    ' only the module's reference is replaced.
                    modGeneralFunctions.classCustomerInternalSettings = CType(serializer.Deserialize(xmlFileReader), SerialCustomerPWSettings)
                    OptionsPath = filename
                Else
                    ' The readers are closed before SaveOptions opens the same file for writing.
                    ' Closing them again in Finally does no harm.
                    xmlFileReader.Close()
                    fileReader.Close()
                    modGeneralFunctions.classCustomerInternalSettings.SaveOptions(filename)
                End If
            Finally
                xmlFileReader.Close()
                fileReader.Close()
            End Try
        Else
            ' A missing file is created from the current in-memory settings, which are empty
            ' strings unless they were already set.
            modGeneralFunctions.classCustomerInternalSettings.SaveOptions(filename)
        End If
    End Sub

    Public Sub SaveOptions(ByVal filename As String)
        Dim writer As New StreamWriter(filename)
        ' Me.GetType() makes a derived class serialize its own public members, and the root
        ' element matches what LoadOptions checks.
        Dim serializer As New XmlSerializer(Me.GetType())
        ' StreamWriter overwrites any existing file at this path instead of appending to it.
        serializer.Serialize(writer, Me)
        writer.Close()
    End Sub
End Class
