' Kiosk settings are loaded from and saved to XML with XmlSerializer. GeneralSettings is the only
' public read/write property, so it is the only branch written under the root. LoadOptions works
' through classKioskSettings rather than the instance it is called on. A matching file replaces
' classKioskSettings with the deserialized object. A missing file, or one whose root does not
' match, is written from classKioskSettings by SaveOptions. SaveOptions serializes its own
' instance and replaces any existing file.
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml

#Region "KioskSetting Class"
<Serializable()> _
Public Class KioskSettings
    Private m_GeneralSettings As New classGeneralSettings
    Private OptionsPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "pwKioskSettings.xml"

    Public Property GeneralSettings() As classGeneralSettings
        Get
            Return m_GeneralSettings
        End Get
        Set(ByVal value As classGeneralSettings)
            m_GeneralSettings = value
        End Set
    End Property

    Public Function IsOptionFileExisting(ByVal PathXMLSetting As String) As Boolean
        Dim FI As New IO.FileInfo(PathXMLSetting)
        Return FI.Exists
    End Function

    Public Sub LoadOptions(ByVal filename As String)

        Dim XMLSerializer As Xml.Serialization.XmlSerializer
        Dim fs As IO.StreamReader
        Dim xtr As Xml.XmlTextReader

        OptionsPath = filename

        If classKioskSettings.IsOptionFileExisting(OptionsPath) Then
            XMLSerializer = New Xml.Serialization.XmlSerializer(GetType(KioskSettings))
            fs = New IO.StreamReader(OptionsPath)
            xtr = New Xml.XmlTextReader(fs)
            ' No external DTD or entity named in the file is fetched while reading.
            xtr.XmlResolver = Nothing
            Try
                If XMLSerializer.CanDeserialize(xtr) Then
                    classKioskSettings = XMLSerializer.Deserialize(xtr)
                    OptionsPath = filename
                Else
                    ' The file is closed before SaveOptions writes it anew.
                    xtr.Close()
                    fs.Close()
                    classKioskSettings.SaveOptions(filename)
                End If
            Finally
                ' Also runs when Deserialize throws, so the file is released before the exception
                ' propagates.
                xtr.Close()
                fs.Close()
            End Try
        Else
            classKioskSettings.SaveOptions(filename)
        End If

    End Sub

    Public Sub SaveOptions(ByVal filename As String)
        Dim fs As New IO.StreamWriter(filename)
        Dim s As New Xml.Serialization.XmlSerializer(Me.GetType())
        s.Serialize(fs, Me)
        fs.Close()
    End Sub


End Class
#End Region
