Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Root element of PWFtpSettings.xml: the FTP server that orders are uploaded to and the
''' software is downloaded from, and the SMTP server SendErrorMail sends through. A missing file
''' leaves the defaults.
''' </summary>
<Serializable()>
Public Class FtpSettings
    Public Property URL As String = constURL
    Public Property User As String = constUSER
    Public Property Password As String = constPASSWORD
    Public Property UseVPN As Boolean = False
    Public Property SmtpHost As String = "localhost"
    Public Property SmtpPort As Integer = 25

    Public Sub LoadOptions(ByVal filename As String)
        If Not File.Exists(filename) Then Return
        Dim serializer As New XmlSerializer(GetType(FtpSettings))
        Using fileReader As New StreamReader(filename)
            Dim xmlFileReader As New XmlTextReader(fileReader)
            xmlFileReader.XmlResolver = Nothing
            If serializer.CanDeserialize(xmlFileReader) Then
                Dim loaded = CType(serializer.Deserialize(xmlFileReader), FtpSettings)
                URL = loaded.URL
                User = loaded.User
                Password = loaded.Password
                UseVPN = loaded.UseVPN
                SmtpHost = loaded.SmtpHost
                SmtpPort = loaded.SmtpPort
            End If
        End Using
    End Sub
End Class
