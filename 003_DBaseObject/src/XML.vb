Option Explicit On 
''' <summary>
''' This is an attribute which tells which classes are exportable.
''' </summary>
<AttributeUsage(AttributeTargets.Class)> _
Public Class XMLExportableAttribute
    Inherits Attribute
    Public ReadOnly m_name As String

    Public Sub New(ByVal name As String)
        MyBase.New()
        m_name = name
    End Sub
End Class
''' <summary>
''' This attribute is for telling how the XML should be exported
''' </summary>

<AttributeUsage(AttributeTargets.Field)> _
Public Class XMLExportAttribute
    Inherits Attribute

    ''' <summary>
    ''' Members start at 1, so an unset EXPORT_TYPE value of 0 matches none of them.
    ''' </summary>
    Enum EXPORT_TYPE
        EX_INTEGER = 1
        EX_STRING
        EX_COLLECTION
        EX_INTEGER_COLLECTION
        EX_HASH
        EX_HASH_INTEGER
        EX_BOOLEAN
        EX_LONG
        EX_INTEGER_ARRAY
        EX_DECIMAL
        ' The names PropertyRental uses; collection fields there hold integer ids.
        XT_STRING = EX_STRING
        EXPORT_STRING = EX_STRING
        XT_BOOLEAN = EX_BOOLEAN
        XT_INTEGER = EX_INTEGER
        EXPORT_NUMBER = EX_INTEGER
        XT_COLLECTION = EX_INTEGER_COLLECTION
        EXPORT_COLLECTION = EX_INTEGER_COLLECTION
    End Enum
    ''' <summary>
    ''' Only fields can carry this attribute, and m_name and m_type are fixed when it is declared.
    ''' </summary>
    Public ReadOnly m_name As String
    Public ReadOnly m_type As EXPORT_TYPE

    Public Sub New(ByVal name As String, ByVal data_type As EXPORT_TYPE)
        m_name = name
        m_type = data_type
    End Sub

End Class
