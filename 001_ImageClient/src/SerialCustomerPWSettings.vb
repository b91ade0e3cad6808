''' <summary>
'''=== Paginted Setup ===
'''Note: All Customer settings for the SoftwareSettings in a XML file
'''</summary>
'''<remarks></remarks>
<Serializable()> _
Public Class SerialCustomerPWSettings
    ''' <summary>
    ''' Created up front so a new instance serializes with default customer values; XmlSerializer
    ''' writes it through the public CustomerSettings property, not through this field.
    ''' </summary>
    Dim m_CustomerSettings As New classCustomerPWSettings

    Public Property CustomerSettings() As classCustomerPWSettings
        Get
            Return m_CustomerSettings
        End Get
        Set(ByVal value As classCustomerPWSettings)
            m_CustomerSettings = value
        End Set
    End Property

    ''' <summary>
    ''' Protected, so XmlSerializer does not write this path into the file; LoadOptions overwrites
    ''' it with its filename argument.
    ''' </summary>
    Protected OptionsPath As String = ApplicationLocalDataPath & "Customer.xml"

    Public Function IsOptionFileExisting(ByVal PathXMLSetting As String) As Boolean
        Dim objFileSett As New System.IO.FileInfo(PathXMLSetting)
        ' FileInfo.Exists gives False for a missing path or a directory, without throwing.
        Return objFileSett.Exists
    End Function

    Public Sub LoadOptions(ByVal filename As String)
        OptionsPath = filename

        If classCustomerInternalSettings.IsOptionFileExisting(OptionsPath) Then
            ' Open the file.
            Dim xs As New System.Xml.Serialization.XmlSerializer(GetType(SerialCustomerPWSettings))
            Dim sr As New System.IO.StreamReader(OptionsPath)
            Dim xmlReader As New Xml.XmlTextReader(sr)
            ' With no resolver, the reader does not fetch external resources that the document
            ' refers to.
            xmlReader.XmlResolver = Nothing
            Try
                ' CanDeserialize checks that the root element matches this type. On a match, the
                ' result replaces the classCustomerInternalSettings object rather than filling Me.
                ' Otherwise the file is rewritten from the current classCustomerInternalSettings
                ' values.
                If xs.CanDeserialize(xmlReader) Then
                    ' Deserialize options.
                    classCustomerInternalSettings = DirectCast(xs.Deserialize(xmlReader), SerialCustomerPWSettings)
                    OptionsPath = filename
                Else
                    ' The file is closed before SaveOptions writes it anew.
                    xmlReader.Close()
                    sr.Close()
                    classCustomerInternalSettings.SaveOptions(filename)
                End If
            Finally
                xmlReader.Close()
                sr.Close()
            End Try
        Else
            ' When there is no file yet, it is created from the current values.
            classCustomerInternalSettings.SaveOptions(filename)
        End If
    End Sub

    Public Sub SaveOptions(ByVal filename As String)
        ' Serialize options to the file.
        Dim sw As New System.IO.StreamWriter(filename)
        ' Built from the runtime type, so a derived instance is written with its own members; the
        ' StreamWriter above replaces any existing file.
        Dim xs As New System.Xml.Serialization.XmlSerializer(Me.GetType())
        xs.Serialize(sw, Me)
        sw.Close()
    End Sub
End Class '============SerialCustomerPWSettings
