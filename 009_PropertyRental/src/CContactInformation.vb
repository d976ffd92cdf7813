''' <summary>
''' Holds one free-text details string, exported to XML under the DETAILS element through the
''' XMLExport attribute on its field.
''' </summary>
Public Class CContactInformation
    Inherits DBaseObject.CBasicObject

    <DBaseObject.XMLExport("DETAILS", DBaseObject.XMLExportAttribute.EXPORT_TYPE.EXPORT_STRING)> Private m_details As String

    Public Property details() As String
        Get
            Return m_details
        End Get
        Set(ByVal Value As String)
            m_details = Value
        End Set
    End Property
End Class
