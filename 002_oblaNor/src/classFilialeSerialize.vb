' Stores a classFiliale settings object in an XML file through XmlSerializer, by default
' Filiale.xml in the application base folder. LoadOptions does not fill the instance it is called
' on: it replaces the shared modDataBase.classFilialeSettings with the deserialized object, so
' callers read the settings from there afterwards.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

<Serializable()>
Public Class classFilialeSerialize
    Private m_GeneralSettings As classFiliale
    Protected OptionsPath As String

    Public Sub New()
        m_GeneralSettings = New classFiliale
        OptionsPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "Filiale.xml"
    End Sub

    Public Property GeneralSettings() As classFiliale
        Get
            Return m_GeneralSettings
        End Get
        Set(ByVal value As classFiliale)
            m_GeneralSettings = value
        End Set
    End Property

    Public Function IsOptionFileExisting(ByVal PathXMLSetting As String) As Boolean
        Dim optionFile As New FileInfo(PathXMLSetting)
        Return optionFile.Exists
    End Function

    Public Function LoadOptions(ByVal filename As String) As Boolean
        ' Recorded on this instance even when the file is missing or cannot be read.
        OptionsPath = filename
        Dim loaded As Boolean = False
        Dim serializer As XmlSerializer
        Dim fileReader As StreamReader
        Dim xmlFileReader As XmlTextReader

        ' A missing file returns False and leaves the shared settings as they were.
        If modDataBase.classFilialeSettings.IsOptionFileExisting(OptionsPath) Then
            serializer = New XmlSerializer(GetType(classFilialeSerialize))
            fileReader = New StreamReader(OptionsPath)
            xmlFileReader = New XmlTextReader(fileReader)
            xmlFileReader.XmlResolver = Nothing
            ' This only checks the root element name. Malformed content further in throws from
            ' Deserialize and propagates to the caller after the file is closed.
            Try
                If serializer.CanDeserialize(xmlFileReader) Then
                    ' XmlSerializer builds the new object through New, so its own OptionsPath is
                    ' the default path, not filename; the protected field is not serialized.
                    modDataBase.classFilialeSettings = CType(serializer.Deserialize(xmlFileReader), classFilialeSerialize)
                    OptionsPath = filename
                    loaded = True
                End If
            Finally
                xmlFileReader.Close()
                fileReader.Close()
            End Try
        End If
        Return loaded
    End Function

    Public Sub SaveOptions(ByVal filename As String)
        ' Writes GeneralSettings as XML, replacing any existing file of that name.
        Dim writer As New StreamWriter(filename)
        Dim serializer As New XmlSerializer(Me.GetType())
        serializer.Serialize(writer, Me)
        writer.Close()
    End Sub
End Class
