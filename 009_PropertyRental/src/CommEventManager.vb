' Holds the current transmission state and raises TransmissionStatus on every assignment, even
' when the value is unchanged, so listeners see each start, stop and error.
Option Strict On
Option Explicit On

Public Class CommEventManager

    Public Enum TRANSMISSION_STATUS
        STOPPED
        STARTED
        ERRORED
    End Enum
    Public Event TransmissionStatus(ByVal status As TRANSMISSION_STATUS)

    Private m_status As TRANSMISSION_STATUS
    Public Property status() As TRANSMISSION_STATUS
        Get
            Return m_status
        End Get
        Set(ByVal Value As TRANSMISSION_STATUS)
            m_status = Value
            RaiseEvent TransmissionStatus(m_status)
        End Set
    End Property

End Class
