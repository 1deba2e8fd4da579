''' <summary>
''' Extends DataColumn with links to column metadata: a data-source column ID, a cached column type
''' and required flag, and an optional report-level metadata object. The data-source metadata is
''' looked up lazily from the owning CCCDataTable by ID and column name. If that metadata is a
''' DataRow that has since been detached, it is dropped so that the next read looks it up again.
''' ColumnType and DBIsRequired fill their caches from that metadata on first read unless they were
''' set explicitly. The shared helpers pick a caption and a required flag, falling back to the plain
''' DataColumn settings when no metadata answers.
''' </summary>
Public Class CCCDataColumn
    Inherits DataColumn

    ''' <summary>
    ''' Key passed together with ColumnName to FindColumnInfo on the owning table; it is set by the
    ''' five-argument constructor or by the property.
    ''' </summary>
    Protected m_DataSourceColumnID As Guid
    ''' <summary>
    ''' Nothing means not yet known: the getter fills it from metadata on first read, and an
    ''' explicit set takes precedence over that.
    ''' </summary>
    Dim m_ColumnType As ColumnType?
    Dim m_DBIsRequired As Boolean?

    ''' <summary>
    ''' Cached metadata. Being Friend, code in the same assembly can assign it directly and skip the
    ''' lookup in DataSourceColumnInfo.
    ''' </summary>
    Friend m_DataSourceColumnInfo As ICCCAvailableColumn

    Private m_ReportColumnInfo As ICCCAvailableColumn

#Region " Public Properties"
    Public Sub New()
        Initialise()
    End Sub
    Public Sub New(ByVal columnName As String)
        MyBase.New(columnName)
        ' The caption is derived from the column name by CCCStringLibrary; the five-argument
        ' constructor skips this and leaves the base caption alone.
        caption = CCCStringLibrary.ChangeNameToFriendlyName(columnName)
        Initialise()
    End Sub
    Public Sub New(ByVal columnName As String, ByVal DataType As Type)
        MyBase.New(columnName, DataType)
        caption = CCCStringLibrary.ChangeNameToFriendlyName(columnName)
        Initialise()
    End Sub

    Public Sub New(ByVal ColumnName As String, ByVal DataType As Type, ByVal expr As String)
        MyBase.New(ColumnName, DataType, expr)
        caption = CCCStringLibrary.ChangeNameToFriendlyName(ColumnName)
        Initialise()
    End Sub

    Public Sub New(ByVal ColumnName As String, ByVal DataType As Type, ByVal expr As String, ByVal Type As MappingType, DataSourceColumnID As Guid)
        MyBase.New(ColumnName, DataType, expr, Type)
        m_DataSourceColumnID = DataSourceColumnID
        Initialise()
    End Sub

    ''' <summary>
    ''' = and &lt;&gt; are decided by CCCDataSetLibrary.IsSameColumn, not by reference, and &lt;&gt;
    ''' is its exact negation.
    ''' </summary>
    Public Shared Operator =(ByVal Column1 As CCCDataColumn, ByVal Column2 As CCCDataColumn) As Boolean
        Return CCCDataSetLibrary.IsSameColumn(Column1, Column2)
    End Operator
    Public Shared Operator <>(ByVal Column1 As CCCDataColumn, ByVal Column2 As CCCDataColumn) As Boolean
        Return CCCDataSetLibrary.IsSameColumn(Column1, Column2) = False
    End Operator

    ''' <summary>
    ''' Each constructor calls this so a new column starts as not loaded; IsColumnLoaded still
    ''' reports True for expression columns.
    ''' </summary>
    Protected Sub Initialise()
        m_IsColumnLoaded = False
    End Sub


    ''' <summary>
    ''' Shadows the base Table to return the typed table. It gives Nothing when the column has no
    ''' table or sits in a plain DataTable, so use GetTable when the untyped table is needed.
    ''' </summary>
    Public Shadows ReadOnly Property Table As CCCDataTable
        Get
            Return TryCast(MyBase.Table, CCCDataTable)
        End Get
    End Property


    Public Function GetTable() As DataTable
        Return MyBase.Table
    End Function

    Public Property DataSourceColumnID() As System.Guid
        Get
            Return m_DataSourceColumnID
        End Get
        Set(ByVal Value As System.Guid)
            m_DataSourceColumnID = Value
        End Set
    End Property

    Public Property ColumnType As ColumnType?
        Get
            ' The cache is filled only when metadata is found; if none is found, it stays Nothing
            ' and the lookup is repeated on every read.
            If m_ColumnType Is Nothing Then
                Dim columninfo As ICCCAvailableColumn = Me.DataSourceColumnInfo
                If columninfo Is Nothing = False Then
                    m_ColumnType = columninfo.ColumnType
                End If
            End If
            Return m_ColumnType
        End Get
        Set(ByVal Value As ColumnType?)
            m_ColumnType = Value
        End Set
    End Property

    Public Property DBIsRequired As Boolean?
        Get
            If m_DBIsRequired Is Nothing Then
                Dim columninfo = Me.DataSourceColumnInfo
                If columninfo Is Nothing = False Then
                    m_DBIsRequired = columninfo.DBIsRequired
                End If
            End If
            Return m_DBIsRequired
        End Get
        Set(ByVal Value As Boolean?)
            m_DBIsRequired = Value
        End Set
    End Property

    Public ReadOnly Property DataSourceColumnInfo() As ICCCAvailableColumn
        Get
            ' Metadata held as a DataRow that was removed from its table is discarded so a stale
            ' row is not returned.
            Dim dr = TryCast(m_DataSourceColumnInfo, DataRow)
            If dr IsNot Nothing AndAlso dr.RowState = DataRowState.Detached Then
                m_DataSourceColumnInfo = Nothing
            End If
            ' The lookup needs the owning table; a column not yet added to a CCCDataTable returns
            ' Nothing and retries on a later read.
            If m_DataSourceColumnInfo Is Nothing AndAlso Table IsNot Nothing Then
                m_DataSourceColumnInfo = Table.FindColumnInfo(Me.DataSourceColumnID, Me.ColumnName)
            End If
            Return m_DataSourceColumnInfo
        End Get
    End Property


    Public Property ReportColumnInfo() As ICCCAvailableColumn
        Get
            Return m_ReportColumnInfo
        End Get
        Set(ByVal Value As ICCCAvailableColumn)
            m_ReportColumnInfo = Value
        End Set
    End Property

    Private m_IsColumnLoaded As Boolean
    Public Property IsCompressed As Boolean = False
    Public Property IsEncrypted As Boolean = False

    ''' <summary>
    ''' Report metadata wins over data-source metadata; the result is Nothing when neither exists.
    ''' </summary>
    Public Function GetAvailableColumn() As ICCCAvailableColumn
        If ReportColumnInfo IsNot Nothing Then
            Return ReportColumnInfo
        Else
            Return DataSourceColumnInfo
        End If
    End Function

    Public Property IsColumnLoaded As Boolean
        Get
            ' Computed (expression) columns count as loaded whatever the flag says.
            If Len(Expression) > 0 Then
                Return True
            End If
            Return m_IsColumnLoaded
        End Get
        Set(value As Boolean)
            m_IsColumnLoaded = value
        End Set
    End Property

    Public Property IsColumnLoadedIgnore As Boolean
    Public Property ForceColumnNotToBeSaved As Boolean

    ''' <summary>
    ''' Priority is report caption, then data-source caption, then the column's own Caption. For
    ''' example, a CCCDataColumn with no report info but with found data-source info returns the
    ''' metadata caption.
    ''' </summary>
    Public Shared Function GetColumnCaption(col As DataColumn) As String
        Dim CCCcol As CCCDataColumn = TryCast(col, CCCDataColumn)
        If CCCcol IsNot Nothing Then
            If CCCcol.ReportColumnInfo IsNot Nothing Then
                Return CCCcol.ReportColumnInfo.Caption
            ElseIf CCCcol.DataSourceColumnInfo IsNot Nothing Then
                Return CCCcol.DataSourceColumnInfo.Caption
            Else
                Return CCCcol.Caption
            End If
        Else
            Return col.Caption
        End If
    End Function

    Public Shared Function GetIsColumnRequired(col As DataColumn) As Boolean
        Dim CCCcol As CCCDataColumn = TryCast(col, CCCDataColumn)
        If CCCcol IsNot Nothing Then
            ' An explicit or metadata-derived DBIsRequired wins; otherwise a column that disallows
            ' DBNull counts as required.
            If CCCcol.DBIsRequired IsNot Nothing Then
                Return CCCcol.DBIsRequired.Value
            Else
                Return col.AllowDBNull = False
            End If
        Else
            Return col.AllowDBNull = False
        End If
    End Function

#End Region

End Class
''' <summary>
''' Typed variant that supplies GetType(T) as the column's data type.
''' </summary>
Public Class CCCDataColumn(Of T)

    Inherits CCCDataColumn

    Public Sub New(ByVal columnName As String)
        MyBase.New(columnName, GetType(T))
        caption = CCCStringLibrary.ChangeNameToFriendlyName(columnName)
        Initialise()
    End Sub

    Public Sub New(ByVal ColumnName As String, ByVal expr As String, ByVal Type As MappingType, DataSourceColumnID As Guid)
        ' Unlike the single-argument constructor, this one leaves the caption at the base default.
        MyBase.New(ColumnName, GetType(T), expr, Type, DataSourceColumnID)
    End Sub

End Class
