''' <summary>
''' Stores a resource's type, rel and href as three string properties, each backed by its own
''' private field. The constructor takes them in type, rel, href order and assigns each through its
''' property, and the setters can change any of them later.
''' </summary>
Public Class ResourceURL

    Public Sub New(_ResourceType As String, _ResourceRel As String, _ResourceHref As String)
        Me.ResourceHref = _ResourceHref
        Me.ResourceRel = _ResourceRel
        Me.ResourceType = _ResourceType

    End Sub


    Property ResourceHref() As String
        Get
            Return m_ResourceHref
        End Get
        Set(value As String)
            m_ResourceHref = value
        End Set
    End Property
    Private m_ResourceHref As String

    Property ResourceRel() As String
        Get
            Return m_ResourceRel
        End Get
        Set(value As String)
            m_ResourceRel = value
        End Set
    End Property
    Private m_ResourceRel As String

    Property ResourceType() As String
        Get
            Return m_ResourceType
        End Get
        Set(value As String)
            m_ResourceType = value
        End Set
    End Property
    Private m_ResourceType As String

End Class
