''' <summary>
''' Describes one join from a data source to a linked table for SQL generation, pairing the local
''' column with the linked column. From these it derives the table name and alias used on each side.
''' Two instances are equal when they join the same linked table on the same key column, ignoring
''' case. Aliases take the form table_key_link, with commas replaced by underscores.
''' </summary>
Public Class CCCSQLLanguageWriter_UniqueLink
    Public ReadOnly LinkedDataSourceColumn As CCC_DataSource_ColumnRow
    Public ReadOnly LocalDataSourceColumn As CCC_DataSource_ColumnRow
    Private m_DataSourceName As String
    Private m_LinkedTableAlias As String
    Public Sub New(LocalDataSourceColumn As CCC_DataSource_ColumnRow, LinkedDataSourceColumn As CCC_DataSource_ColumnRow, DataSourceName As String)
        Me.LinkedDataSourceColumn = LinkedDataSourceColumn
        Me.LocalDataSourceColumn = LocalDataSourceColumn
        Me.m_DataSourceName = DataSourceName
    End Sub
    Public ReadOnly Property LinkKeyColumnFromThisDataSource As String
        Get
            Return LinkedDataSourceColumn.LinkKeyColumnFromThisDataSource
        End Get
    End Property
    Public ReadOnly Property LinkedTableName As String
        Get
            Return LinkedDataSourceColumn.LinkLinkedTable
        End Get
    End Property
    Public ReadOnly Property LinkDatabaseName As String
        Get
            If Len(LinkedDataSourceColumn.LinkDatabaseName) = 0 Then
                ' A blank database name becomes Nothing, so callers see an empty name and a
                ' missing one the same way.
                Return Nothing
            Else
                Return LinkedDataSourceColumn.LinkDatabaseName
            End If
        End Get
    End Property
    Public Overrides Function Equals(obj As Object) As Boolean
        Dim other As CCCSQLLanguageWriter_UniqueLink = TryCast(obj, CCCSQLLanguageWriter_UniqueLink)
        If other IsNot Nothing Then
            Return String.Equals(Me.LinkedTableName, other.LinkedTableName, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(Me.LinkKeyColumnFromThisDataSource, other.LinkKeyColumnFromThisDataSource, StringComparison.OrdinalIgnoreCase)
        Else
            Return False
        End If
    End Function
    Public Property LinkedTableAlias As String
        Get
            If m_LinkedTableAlias Is Nothing Then
                ' A linked table given as a parenthesised expression gets no generated alias and
                ' stays Nothing unless one is set. For example, table tblState keyed by StateID
                ' gives tblState_StateID_link, and an assigned alias also has its commas replaced.
                If Me.LinkedTableName.StartsWith("(") = False Then
                    m_LinkedTableAlias = Me.LinkedTableName & "_" & Me.LinkKeyColumnFromThisDataSource & "_link"
                End If
            End If
            If CCCBlankLibrary.IsBlank(m_LinkedTableAlias) = False Then
                m_LinkedTableAlias = m_LinkedTableAlias.Replace(",", "_")
            End If
            Return m_LinkedTableAlias
        End Get
        Set(value As String)
            m_LinkedTableAlias = value
        End Set
    End Property
    Public ReadOnly Property LocalTableName As String
        Get
            ' When the local column is itself a linked column, the local side of the join is that
            ' column's linked table under its generated alias; otherwise it is the data source,
            ' which serves as its own alias.
            If Me.LocalDataSourceColumn.ColumnType = ColumnType.LinkedColumn Then
                Return Me.LocalDataSourceColumn.LinkLinkedTable
            Else
                Return m_DataSourceName
            End If
        End Get
    End Property
    Public ReadOnly Property LocalTableAlias As String
        Get
            If Me.LocalDataSourceColumn.ColumnType = ColumnType.LinkedColumn Then
                Return (Me.LocalDataSourceColumn.LinkLinkedTable & "_" & Me.LocalDataSourceColumn.LinkKeyColumnFromThisDataSource & "_link").Replace(",", "_")
            Else
                Return m_DataSourceName
            End If
        End Get
    End Property
End Class
