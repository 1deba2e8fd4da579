''' <summary>
''' Holds the data source and key column names of the message data, along with those of the records
''' that messages are logged against. Each single-key property returns the only key column, or the
''' first of several when the shared AllowUseFirstColumnOfMultiColumnLinks flag is on, and throws
''' otherwise.
''' </summary>
Public Class FENSALIXMessageLinkInfo

    Public DataSourceOfMessageData As FENSALIXDataSourceDataSet
    Public KeyColumnNamesOfMessageData As New List(Of String)
    Public DataSourceToLogMessagesAgainst As FENSALIXDataSourceDataSet
    Public KeyColumnNamesToLogMessagesAgainst As New List(Of String)

    Public ReadOnly Property KeyColumnNameOfMessageData() As String
        Get
            'there can be only one of these
            If KeyColumnNamesOfMessageData.Count = 1 Then
                Return KeyColumnNamesOfMessageData(0)
            ElseIf KeyColumnNamesOfMessageData.Count > 1 AndAlso FENSALIXMessageLinkInfo.AllowUseFirstColumnOfMultiColumnLinks Then
                Return KeyColumnNamesOfMessageData(0)
            Else
                Throw New FENSALIXTechnicalException("The data source for the message does not have any unique columns specified. (Or has multiple key columns)")
            End If
        End Get
    End Property
    Public ReadOnly Property KeyColumnNameToLogMessagesAgainst() As String
        Get
            'there can be only one of these
            If KeyColumnNamesToLogMessagesAgainst.Count = 1 Then
                Return KeyColumnNamesToLogMessagesAgainst(0)
            ElseIf KeyColumnNamesToLogMessagesAgainst.Count > 1 AndAlso FENSALIXMessageLinkInfo.AllowUseFirstColumnOfMultiColumnLinks Then
                Return KeyColumnNamesToLogMessagesAgainst(0)
            Else
                Throw New FENSALIXTechnicalException("The data source for the message does not have any unique columns specified. (Or has multiple key columns)")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shared by every instance and False by default, so multi-column links are rejected until it
    ''' is set.
    ''' </summary>
    Private Shared m_blnAllowUseFirstColumnOfMultiColumnLinks As Boolean
    Public Shared Property AllowUseFirstColumnOfMultiColumnLinks() As Boolean
        Get
            Return FENSALIXMessageLinkInfo.m_blnAllowUseFirstColumnOfMultiColumnLinks
        End Get
        Set(ByVal value As Boolean)
            FENSALIXMessageLinkInfo.m_blnAllowUseFirstColumnOfMultiColumnLinks = value
        End Set
    End Property
End Class
