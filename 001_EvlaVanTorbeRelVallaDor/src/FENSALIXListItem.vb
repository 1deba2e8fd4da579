''' <summary>
''' Holds a list identifier, a row description and a list of primary key values as plain read-write
''' properties. They start as an empty Guid, an empty string and an empty list, and the setter swaps
''' in the given list reference.
''' </summary>
Public Class FENSALIXListItem

    Private m_ListID As Guid = Guid.Empty
    Public Property ListID As Guid
        Get
            Return m_ListID
        End Get
        Set(value As Guid)
            m_ListID = value
        End Set
    End Property

    Private m_RowDescription As String = ""
    Public Property RowDescription As String
        Get
            Return m_RowDescription
        End Get
        Set(value As String)
            m_RowDescription = value
        End Set
    End Property

    Private m_PrimaryKeyValues As New List(Of Object)
    Public Property PrimaryKeyValues As List(Of Object)
        Get
            Return m_PrimaryKeyValues
        End Get
        Set(value As List(Of Object))
            m_PrimaryKeyValues = value
        End Set
    End Property

End Class
