' Holds the set of sources queued for import and, for each one, its connection type, its import
' definition and optional overrides for the OLEDB source. The overrides only take effect when the
' definition's first row is not a multi-line file. Otherwise the source and the query-or-table
' choice come from the line format row passed in.
Imports System.Xml.Serialization
#Region " CCCImportList "

Public Class CCCImportList
    Inherits List(Of CCCImportListItem)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Compares with ToLower on both sides, so "C:\Data" and "c:\data" count as the same source.
    ''' Items whose Source is Nothing are skipped. A Nothing argument is not guarded and fails on
    ''' ToLower.
    ''' </summary>
    Public Function IsSourceAlreadyAddedToList(ByVal Source As String) As Boolean
        For Each ImportListItem As CCCImportListItem In Me
            If Not ImportListItem.Source Is Nothing Then
                If ImportListItem.Source.ToString.ToLower() = Source.ToLower() Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

End Class

#End Region

#Region " CCCImportListItem "

Public Class CCCImportListItem
    Private m_strOLEDBSourceOverride As String = Nothing
    Private m_blnOLEDBSourceIsQueryOverride As Boolean? = Nothing
    Private m_blnIsFixed As Boolean = False
    Private m_strSource As String = Nothing
    Private m_ConnectionType As CCCOLEDBBaseConnectionType

    Private m_ImportDefinition As CCCFileImportDefinitionDataSet
    Private m_strFileImportDefinitionName As String = Nothing

    Public Sub New()
        MyBase.New()
        m_ImportDefinition = Nothing
        m_ConnectionType = Nothing
        m_blnIsFixed = False
        m_strOLEDBSourceOverride = Nothing
        m_blnOLEDBSourceIsQueryOverride = Nothing
    End Sub
   
    ''' <summary>
    ''' With no connection type set, an item is described as a file import.
    ''' </summary>
    Public ReadOnly Property ShortDescription() As String
        Get

            If ConnectionType Is Nothing Then
                Return "File Import"
            Else

                If ConnectionType.IsDataSourceAFile Then
                    Return "File Import"
                Else
                    Return "Database Import"
                End If

            End If

        End Get
    End Property

    ''' <summary>
    ''' ImportDefinition must be set first. An override is used only when it is non-empty and
    ''' IsMultiLineFile on the definition's first row is not True, with a null value counting as
    ''' False. For example, override "Orders" on a single-line definition returns "Orders", but the
    ''' same override on a multi-line definition returns LineFormat.OLEDBSource.
    ''' </summary>
    Public Function GetEffectiveOLEDBSource(ByVal LineFormat As CCC_FileImportDefinition_LineFormatRow) As String
        CCCCheck.CheckCondition(Me.ImportDefinition IsNot Nothing, "GetEffectiveOLEDBSource() cannot be called if ImportDefinition is not set")
        CCCCheck.CheckNotNothing(LineFormat, "LineFormat")
        If Len(OLEDBSourceOverride) > 0 AndAlso Not Me.ImportDefinition.ImportDefinition(0).IsMultiLineFile.GetValueOrDefault() Then
            Return OLEDBSourceOverride
        Else
            Return LineFormat.OLEDBSource
        End If
    End Function

    ''' <summary>
    ''' Follows the same override rule as GetEffectiveOLEDBSource, but tests HasValue, so an
    ''' override of False is honoured. Without an override, only an OLEDBMethod of exactly "Query"
    ''' (case-sensitive) gives True. Anything else, including Nothing, gives False.
    ''' </summary>
    Public Function GetEffectiveOLEDBSourceIsQuery(ByVal LineFormat As CCC_FileImportDefinition_LineFormatRow) As Boolean
        CCCCheck.CheckCondition(Me.ImportDefinition IsNot Nothing, "GetEffectiveOLEDBSource() cannot be called if ImportDefinition is not set")
        CCCCheck.CheckNotNothing(LineFormat, "LineFormat")

        If OLEDBSourceIsQueryOverride.HasValue AndAlso Not Me.ImportDefinition.ImportDefinition(0).IsMultiLineFile.GetValueOrDefault() Then
            Return OLEDBSourceIsQueryOverride.Value
        Else
            If LineFormat.OLEDBMethod IsNot Nothing AndAlso LineFormat.OLEDBMethod = "Query" Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' OLEDB Source Override
    ''' </summary>
    Public Property OLEDBSourceOverride() As String
        Get
            Return m_strOLEDBSourceOverride
        End Get
        Set(ByVal value As String)
            m_strOLEDBSourceOverride = value
        End Set
    End Property

    Public Property OLEDBSourceIsQueryOverride() As Boolean?
        Get
            Return m_blnOLEDBSourceIsQueryOverride
        End Get
        Set(ByVal value As Boolean?)
            m_blnOLEDBSourceIsQueryOverride = value
        End Set
    End Property

    ''' <summary>
    ''' Specifies whether item is fixed (can't be removed)
    ''' </summary>
    Public Property IsFixed() As Boolean
        Get
            Return m_blnIsFixed
        End Get
        Set(ByVal value As Boolean)
            m_blnIsFixed = value
        End Set
    End Property

    ''' <summary>
    ''' Specifies location of source
    ''' </summary>
    ''' <remarks>Can specify a folder name if the data type is files or an OLEDB Source name if the data type is OLEDB</remarks>
    Public Property Source() As String
        Get
            Return m_strSource
        End Get
        Set(ByVal value As String)
            m_strSource = value
        End Set
    End Property

    Public Property ConnectionType() As CCCOLEDBBaseConnectionType
        Get
            Return m_ConnectionType
        End Get
        Set(ByVal value As CCCOLEDBBaseConnectionType)
            m_ConnectionType = value
        End Set
    End Property

    Public Property ImportDefinition() As CCCFileImportDefinitionDataSet
        Get
            Return m_ImportDefinition
        End Get
        Set(ByVal value As CCCFileImportDefinitionDataSet)
            ' Clears the cached name so FileImportDefinitionName re-reads it from the new
            ' definition.
            m_strFileImportDefinitionName = Nothing
            m_ImportDefinition = value
        End Set
    End Property

    ''' <summary>
    ''' The name is read lazily from the definition's first row and cached. An empty cached name is
    ''' read again on each call.
    ''' </summary>
    Public ReadOnly Property FileImportDefinitionName() As String
        Get
            If m_ImportDefinition IsNot Nothing Then
                If Len(m_strFileImportDefinitionName) = 0 Then
                    m_strFileImportDefinitionName = m_ImportDefinition.ImportDefinition(0).FileImportDefinitionName
                End If
                Return m_strFileImportDefinitionName
            Else
                Return Nothing
            End If
        End Get
    End Property


End Class

#End Region
