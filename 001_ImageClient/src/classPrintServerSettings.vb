''' <summary>
''' Groups the four print server option sets. Each is created with the object, so a getter
''' returns Nothing only after its setter has been given Nothing.
''' </summary>
Public Class classPrintServerSettings

    ''' <summary>
    ''' Each field gets its own new instance whenever a settings object is built, so two settings
    ''' objects start without sharing an option set.
    ''' </summary>
    Private m_classPrintServerGeneralSettings As New classPrintServerGeneral
    Private m_PrintServerScreenPosition As New class_PrintServerScreenPosition
    Private m_PrintServerBackprintOptions As New class_PrintServerBackprintOptions
    Private m_PrintServerInternalFlags As New classPrintServerInternalFlags

    Public Property classPrintServerGeneralSettings() As classPrintServerGeneral
        Get
            Return m_classPrintServerGeneralSettings
        End Get
        Set(ByVal value As classPrintServerGeneral)
            ' The value is stored as given, with no check or copy step, so any value including
            ' Nothing is accepted here.
            m_classPrintServerGeneralSettings = value
        End Set
    End Property

    Public Property PrintServerBackprintOptions() As class_PrintServerBackprintOptions
        Get
            Return m_PrintServerBackprintOptions
        End Get
        Set(ByVal value As class_PrintServerBackprintOptions)
            ' Like the other setters, this assignment replaces the held option set outright.
            m_PrintServerBackprintOptions = value
        End Set
    End Property

    Public Property PrintServerScreenPosition() As class_PrintServerScreenPosition
        Get
            Return m_PrintServerScreenPosition
        End Get
        Set(ByVal value As class_PrintServerScreenPosition)
            m_PrintServerScreenPosition = value
        End Set
    End Property

    Public Property PrintServerInternalFlags() As classPrintServerInternalFlags
        Get
            Return m_PrintServerInternalFlags
        End Get
        Set(ByVal value As classPrintServerInternalFlags)
            ' Replacing this set leaves the other three sets untouched, since each property reads
            ' and writes only its own field.
            m_PrintServerInternalFlags = value
        End Set
    End Property

End Class
