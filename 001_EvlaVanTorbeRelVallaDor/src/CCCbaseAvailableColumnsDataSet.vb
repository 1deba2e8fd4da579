' Resolves columns that reach into linked data sources for data sets built on one data source
' definition, which subclasses supply through GetDataSourceDefinition. A linked column name is the
' prefix, a link alias, a dot and a column name, such as "Link:Cust.Name". Shared helpers split
' such names apart, and GetColumnNameExpressionForLink builds them from whichever side of a link
' faces away from the main data source. Instance methods turn a column name into its link row,
' then into the linked data source and its column. Each data source they find is cached in
' LinkedDataSources by its ID.
Imports System.ComponentModel

Public MustInherit Class CCCbaseAvailableColumnsDataSet
    Inherits FENSALIXDataSet

#Region "Available Columns Methods"

    Protected Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Cache of data sources reached through links, keyed by DataSourceID. It is filled by
    ''' GetLinkedDataSource and EnsureLinkedDataSourceAdded and exposed directly, so callers can
    ''' also change it.
    ''' </summary>
    Private m_lstLinkedDataSources As New Dictionary(Of Guid, FENSALIXDataSourceDataSet)
    Public ReadOnly Property LinkedDataSources As Dictionary(Of Guid, FENSALIXDataSourceDataSet)
        Get
            Return m_lstLinkedDataSources
        End Get
    End Property

    ''' <summary>
    ''' Adds a data source under its DataSourceID unless that ID is already cached; in that case the
    ''' first instance stays and the argument is ignored.
    ''' </summary>
    Public Sub EnsureLinkedDataSourceAdded(ByVal DataSource As FENSALIXDataSourceDataSet)
        If Not Me.LinkedDataSources.ContainsKey(DataSource.DataSourceRow.DataSourceID.Value) Then
            Me.LinkedDataSources.Add(DataSource.DataSourceRow.DataSourceID.GetValueOrDefault(), DataSource)
        End If
    End Sub

    ''' <summary>
    ''' Returns a cached data source, or else tries three lookups in turn: FindDataSource, then
    ''' GetDataSource in the main system database, then GetDataSource in the database named by this
    ''' set's own definition. A result from any step is cached. A Nothing result is not cached, so a
    ''' later call repeats the lookups.
    ''' </summary>
    Public Overridable Function GetLinkedDataSource(ByVal DataSourceID As Guid) As FENSALIXDataSourceDataSet
        If Me.LinkedDataSources.ContainsKey(DataSourceID) Then
            Return Me.LinkedDataSources(DataSourceID)
        Else
            Dim LinkedDataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(DataSourceID, Me.UserProps, Nothing)

            If LinkedDataSource Is Nothing Then
                LinkedDataSource = FENSALIXMetaData.GetDataSource(DataSourceID, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName, Me.UserProps, Nothing)
            End If

            'if the datasource is not a meta data datasource try to look the database name in the data source (if another table)
            If LinkedDataSource Is Nothing Then

                Dim dataSource As FENSALIXDataSourceDataSet = Me.GetDataSourceDefinition()

                If dataSource IsNot Nothing Then
                    Dim DatabaseName As String = dataSource.DataSourceRow.DatabaseName

                    ' The third lookup is skipped when the definition has no database name,
                    ' because Len gives zero for both Nothing and an empty string.
                    If Len(DatabaseName) > 0 Then
                        LinkedDataSource = FENSALIXMetaData.GetDataSource(DataSourceID, DatabaseName, Me.UserProps, Nothing)
                    End If
                End If
            End If

            If LinkedDataSource IsNot Nothing Then
                Me.EnsureLinkedDataSourceAdded(LinkedDataSource)
            End If

            Return LinkedDataSource
        End If
    End Function

    ''' <summary>
    ''' Finds the link named by the column's alias, then picks the side to load. If the alias equals
    ''' the link's parent link name, ignoring case, the parent data source is the target; otherwise
    ''' the child is. Returns Nothing when no link matches, and any failure is rethrown as
    ''' FENSALIXTechnicalException naming the column.
    ''' </summary>
    Public Overridable Function GetColumnLinkDataSource(ByVal ColumnName As String) As FENSALIXDataSourceDataSet
        Try
            Dim link As FENSALIX_DataSource_LinkRow = Me.GetColumnLinkDataSourceLink(ColumnName)
            Dim columnAlias As String = Me.GetColumnLinkAlias(ColumnName)

            If link IsNot Nothing Then
                Dim linkedDataSourceID As Guid
                If String.Equals(columnAlias, link.ParentDataSourceLinkName, StringComparison.OrdinalIgnoreCase) = True Then
                    linkedDataSourceID = link.ParentDataSourceID.Value
                Else
                    linkedDataSourceID = link.ChildDataSourceID.Value
                End If

                Return Me.GetLinkedDataSource(linkedDataSourceID)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw New FENSALIXTechnicalException("Error retrieving data source for linked column '" & ColumnName & "': " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Looks up the part after the alias in the linked data source, e.g. "Name" for
    ''' "Link:Cust.Name". Returns Nothing when either the link or the column is missing.
    ''' </summary>
    Public Overridable Function GetColumnLinkDataSourceColumn(ByVal ColumnName As String) As FENSALIX_DataSource_ColumnRow
        Dim LinkedDataSource As FENSALIXDataSourceDataSet = Me.GetColumnLinkDataSource(ColumnName)

        If LinkedDataSource IsNot Nothing Then
            Dim columnLinkColumnName As String = GetColumnLinkColumnName(ColumnName)
            Return LinkedDataSource.Columns.FindByDataSourceColumnName(columnLinkColumnName)
        Else
            Return Nothing
        End If
    End Function

    Public Overridable Function GetColumnLinkDataSourceLink(ByVal DataViewColumnName As String) As FENSALIX_DataSource_LinkRow
        Dim linkName As String = Me.GetColumnLinkAlias(DataViewColumnName)
        Return Me.GetDataSourceDefinition.Links.FindByLinkName(linkName)
    End Function

    ''' <summary>
    ''' With no link, or an empty link ID, the bare column name is returned. Otherwise the alias is
    ''' the link name on the side opposite the main data source. Example: parent Orders, child
    ''' Customers with child link name "Cust", main Orders and column "Name" give "Link:Cust.Name".
    ''' The column's DataSourceID is checked only when it has a value, and a link touching neither
    ''' side of the main source throws.
    ''' </summary>
    Public Shared Function GetColumnNameExpressionForLink(ByVal MainDataSourceID As Guid, ByVal Link As FENSALIX_DataSource_LinkRow, ByVal ColumnToLinkTo As ICCCAvailableColumn) As String
        If Link Is Nothing OrElse Link.DataSourceLinkID = Guid.Empty Then
            'no link is defined, just use column name
            Return ColumnToLinkTo.ColumnName
        End If

        ' A self-link is tested first, because otherwise both of the later branches would match
        ' the main data source.
        If Link.ParentDataSourceID = Link.ChildDataSourceID Then
            'there are cases when we link a datasource to itself, then the name is defined as having the name of the current link
            Dim linkName As String = Link.ParentDataSourceLinkName

            If ColumnToLinkTo.DataSourceID.HasValue = True Then
                FENSALIXCheck.CheckEquals(ColumnToLinkTo.DataSourceID.Value, Link.ParentDataSourceID, "DataSourceID of linked column")
            End If

            'a link is defined, time to use linked column name
            Return String.Format("{0}{1}.{2}", LinkDataSourceColumnPrefix, linkName, ColumnToLinkTo.ColumnName)
        ElseIf Link.ParentDataSourceID = MainDataSourceID Then
            'the main datasource is on the parent side
            Dim linkName As String = Link.ChildDataSourceLinkName

            If ColumnToLinkTo.DataSourceID.HasValue = True Then
                ' When joins are allowed both ways the column may belong to either side, so only
                ' its membership in the link is checked.
                If Link.AllowJoinsBothWays = True Then
                    FENSALIXCheck.CheckCondition(((ColumnToLinkTo.DataSourceID.Value = Link.ChildDataSourceID) OrElse (ColumnToLinkTo.DataSourceID.Value = Link.ParentDataSourceID)), "DataSourceID of linked column")
                Else
                    FENSALIXCheck.CheckEquals(ColumnToLinkTo.DataSourceID.Value, Link.ChildDataSourceID, "DataSourceID of linked column")
                End If
            End If

            'a link is defined, time to use linked column name
            Return String.Format("{0}{1}.{2}", LinkDataSourceColumnPrefix, linkName, ColumnToLinkTo.ColumnName)
        ElseIf Link.ChildDataSourceID = MainDataSourceID Then
            'the main datasource is on the child side
            Dim linkName As String = Link.ParentDataSourceLinkName

            If ColumnToLinkTo.DataSourceID.HasValue = True Then
                If Link.AllowJoinsBothWays = True Then
                    FENSALIXCheck.CheckCondition(((ColumnToLinkTo.DataSourceID.Value = Link.ChildDataSourceID) OrElse (ColumnToLinkTo.DataSourceID.Value = Link.ParentDataSourceID)), "DataSourceID of linked column")
                Else
                    FENSALIXCheck.CheckEquals(ColumnToLinkTo.DataSourceID.Value, Link.ParentDataSourceID, "DataSourceID of linked column")
                End If
            End If

            'a link is defined, time to use linked column name
            Return String.Format("{0}{1}.{2}", LinkDataSourceColumnPrefix, linkName, ColumnToLinkTo.ColumnName)
        Else
            Throw New FENSALIXTechnicalException("Link is not valid between the 2 data sources")
        End If
    End Function

#Region "Available Columns Column Methods"
    Public Shared ReadOnly LinkDataSourceColumnPrefix As String = "Link:"

    Public Shared Function IsColumnLinkedDataSourceColumn(ByVal DataViewColumn As FENSALIX_DataView_ColumnRow) As Boolean
        Return DataViewColumn.DataViewColumnName.StartsWith(LinkDataSourceColumnPrefix, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Unlike the row overload, this one returns False for Nothing or an empty name instead of
    ''' calling StartsWith on it.
    ''' </summary>
    Public Shared Function IsColumnLinkedDataSourceColumn(ByVal ColumnName As String) As Boolean
        Return Len(ColumnName) > 0 AndAlso ColumnName.StartsWith(LinkDataSourceColumnPrefix, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Removes the prefix, takes the text before the first dot and strips enclosing square
    ''' brackets, so "Link:[Cust].[Name]" gives "Cust". Returns Nothing when there is no dot, or
    ''' when the dot is the first character left after the prefix is removed.
    ''' </summary>
    Public Shared Function GetColumnLinkAlias(ByVal ColumnName As String) As String
        Dim workString As String = ColumnName.Replace(LinkDataSourceColumnPrefix, "")
        Dim separatorPosition As Integer = workString.IndexOf(".", StringComparison.Ordinal)

        If separatorPosition > 0 Then
            Return FENSALIXStringLibrary.EnsureStringIsNotEnclosed(workString.Substring(0, separatorPosition), "[", "]")
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function GetColumnLinkAlias(ByVal DataViewColumn As FENSALIX_DataView_ColumnRow) As String
        Return CCCbaseAvailableColumnsDataSet.GetColumnLinkAlias(DataViewColumn.DataViewColumnName)
    End Function

    ''' <summary>
    ''' Takes the text after the first dot, so "Link:Cust.Name" gives "Name" and "Link:A.B.C" gives
    ''' "B.C". Returns Nothing under the same conditions as GetColumnLinkAlias.
    ''' </summary>
    Public Shared Function GetColumnLinkColumnName(ByVal ColumnName As String) As String
        Dim workString As String = ColumnName.Replace(LinkDataSourceColumnPrefix, "")
        Dim separatorPosition As Integer = workString.IndexOf(".", StringComparison.Ordinal)

        If separatorPosition > 0 Then
            Return FENSALIXStringLibrary.EnsureStringIsNotEnclosed(workString.Substring(separatorPosition + 1), "[", "]")
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function GetColumnLinkColumnName(ByVal DataViewColumn As FENSALIX_DataView_ColumnRow) As String
        Return CCCbaseAvailableColumnsDataSet.GetColumnLinkColumnName(DataViewColumn.DataViewColumnName)
    End Function

    ''' <summary>
    ''' Supplies the definition whose links and database name every instance lookup above relies on.
    ''' </summary>
    Public MustOverride Function GetDataSourceDefinition() As FENSALIXDataSourceDataSet

    ''' <summary>
    ''' A data source column is returned as itself. A report column is looked up in ds by its
    ''' expression text, but only when its expression type is DBColumn. Any other kind of column
    ''' gives Nothing.
    ''' </summary>
    Public Shared Function FindDataSourceColumnForAvailableColumn(ByVal AvailableCol As ICCCAvailableColumn, ByVal ds As FENSALIXDataSourceDataSet) As FENSALIX_DataSource_ColumnRow
        If TypeOf (AvailableCol) Is FENSALIX_DataSource_ColumnRow Then
            Return DirectCast(AvailableCol, FENSALIX_DataSource_ColumnRow)
        ElseIf TypeOf (AvailableCol) Is FENSALIX_Report_ColumnRow Then
            Dim RepColumn As FENSALIX_Report_ColumnRow = DirectCast(AvailableCol, FENSALIX_Report_ColumnRow)

            If RepColumn.ColumnExpressionType.GetValueOrDefault() = ColumnType.DBColumn Then
                Return ds.Columns.FindByDataSourceColumnName(RepColumn.ColumnExpressionText)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

#End Region

#End Region

End Class
