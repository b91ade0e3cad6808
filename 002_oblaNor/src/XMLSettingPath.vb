' Keeps settings in an XML file in the application's base directory. The constructor fixes the
' file path. LoadOptions reads that file with XmlSerializer into classXMLPath, and SaveOptions
' writes the current instance back to it. When the file is absent, LoadOptions has classXMLPath
' write a new one. Only public read-write members such as XMLPath are serialized, so the private
' path field is never stored.
Imports System
Imports System.IO
Imports System.Xml.Serialization
Imports System.Xml
Imports System.Security

<Serializable()> _
Public Class XMLSettingPath


    Private m_XMLPathSettings As classXMLSettingPath

    Private OptionsPath As String

    Public Sub New()

        m_XMLPathSettings = New classXMLSettingPath

        ' The path is set once per instance, so LoadOptions and SaveOptions always read and write
        ' the same file.
        OptionsPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "pwXMLSettingPath.xml"

    End Sub

    Public Property XMLPath() As classXMLSettingPath
        Get
            Return Me.m_XMLPathSettings
        End Get
        Set(ByVal value As classXMLSettingPath)
            Me.m_XMLPathSettings = value
        End Set
    End Property

    Public Function IsOptionFileExisting(ByVal PathXMLSetting As String) As Boolean

        Dim settingFile As FileInfo

        settingFile = New FileInfo(PathXMLSetting)

        Return settingFile.Exists

    End Function

    Public Sub LoadOptions()

        If Me.IsOptionFileExisting(OptionsPath) = True Then

            Dim serializer As New XmlSerializer(GetType(XMLSettingPath))

            '' A StreamReader is used to read the XML document.
            Dim objStreamReader As New StreamReader(OptionsPath)

            Dim xmlReader As New XmlTextReader(objStreamReader)
            ' With no resolver, the reader does not fetch external DTDs or entities that the file
            ' refers to.
            xmlReader.XmlResolver = Nothing

            ' A file whose root element does not match XMLSettingPath is not read; it is closed
            ' and SaveOptions writes it anew.
            Try
                If serializer.CanDeserialize(xmlReader) = True Then
                    ' The deserialized object replaces classXMLPath, not this instance, so the
                    ' members of Me stay unchanged.
                    classXMLPath = CType(serializer.Deserialize(xmlReader), XMLSettingPath)
                Else
                    xmlReader.Close()
                    objStreamReader.Close()
                    classXMLPath.SaveOptions()
                End If
            Finally
                xmlReader.Close()
                objStreamReader.Close()
            End Try

        Else

            classXMLPath.SaveOptions()

        End If

    End Sub

    Public Sub SaveOptions()

        ' A StreamWriter opened on a path overwrites any existing file rather than appending to
        ' it.
        Dim writer As New System.IO.StreamWriter(OptionsPath)
        Dim serializer As New System.Xml.Serialization.XmlSerializer(Me.GetType)
        '' Serialize the object, and close the TextWriter
        serializer.Serialize(writer, Me)
        writer.Close()

    End Sub

End Class
