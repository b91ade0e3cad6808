' Defines print-server option classes with Boolean defaults, plus a serializable holder that loads
' its settings from an XML file. The holder starts with a default general-settings object and a
' path in the application base folder. LoadOptions takes a new path, checks that the file exists,
' and deserializes it when the XML matches the holder type. The result is assigned to
' cPrintServerSettings, not to the current instance.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO

''' <summary>
''' Every back-print field defaults to True.
''' </summary>
Public Class class_PrintServerBackprintOptions
    Public Property OrderNr As Boolean = True
    Public Property PrintDate As Boolean = True
    Public Property Filename As Boolean = True
    Public Property CustomerName As Boolean = True

End Class

''' <summary>
''' Each flag defaults to False except AddNewAtFirstRow.
''' </summary>
Public Class classPrintServerInternalFlags
    Public Property PrintInvoiceManuell As Boolean = False
    Public Property ShowOrderInfo As Boolean = False
    Public Property FinInternetPrintServer As Boolean = False
    Public Property AddNewAtFirstRow As Boolean = True

End Class

<Serializable()> _
Public Class classPrintServerSettingsSerialize
    ''' <summary>
    ''' Created up front so the getter has an object before any load or set.
    ''' </summary>
    Private m_GeneralSettings As classPrintServerSettings = New classPrintServerSettings()
    Protected OptionsPath As String

    Public Property PrintServerGeneralSettings() As classPrintServerSettings
        Get
            Return m_GeneralSettings
        End Get
        Set(ByVal value As classPrintServerSettings)
            m_GeneralSettings = value
        End Set
    End Property

    Public Function IsOptionFileExisting(ByVal PathXMLSetting As String) As Boolean

        Dim datei As FileInfo
        datei = New FileInfo(PathXMLSetting)
        Return datei.Exists

    End Function
    Sub New()
        ' The file name is appended directly to ApplicationBase.
        OptionsPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase + "PWGeneralSettings.xml"
    End Sub
    Public Sub LoadOptions(ByVal filename As String)
        Try
            OptionsPath = filename

            ' Only the path argument matters here, since the check reads just FileInfo.Exists.
            If cPrintServerSettings.IsOptionFileExisting(OptionsPath) Then
                Dim readerWriter As XmlSerializer = _
                    New XmlSerializer(GetType(classPrintServerSettingsSerialize))

                Dim fs As StreamReader = New StreamReader(OptionsPath)
                Dim reader As XmlTextReader = New XmlTextReader(fs)
                ' With no resolver, external DTD or entity references in the file are not fetched.
                reader.XmlResolver = Nothing

                Try
                    ' Checks that the root element matches the holder type.
                    If readerWriter.CanDeserialize(reader) Then
                        cPrintServerSettings = CType(readerWriter.Deserialize(reader), classPrintServerSettingsSerialize)
                        OptionsPath = filename
                    Else
                        reader.Close()
                        fs.Close()
                    End If
                Finally
                    reader.Close()
                    fs.Close()
                End Try
            End If

        Catch ex As Exception

        End Try

    End Sub

End Class

Public Class classPrintServerGeneral
End Class

Public Class class_PrintServerScreenPosition
End Class
