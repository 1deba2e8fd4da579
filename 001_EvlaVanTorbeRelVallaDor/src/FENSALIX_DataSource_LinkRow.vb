' Typed row for a link between a parent and a child data source, whose column-backed properties
' read through GetItemData plus FENSALIXDataTypeConverter and write through
' FENSALIXDataSetLibrary.SetRowItemData. GetLinkedDataSource builds a working copy of the parent
' data source whose column names are rewritten for this link, then caches it on the row. The key
' field helpers split the comma-separated ParentKeyFields and ChildKeyFields and resolve each name
' to a column of a table the caller supplies. GetLinkJustUsesDBColumns combines the two per-side
' flags into one answer.
Imports System.ComponentModel
Imports System.Data.Common

''' <summary>
''' Represents strongly named DataRow class.
''' </summary>
<System.Diagnostics.DebuggerStepThrough> _
 Partial Public Class FENSALIX_DataSource_LinkRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataSource_LinkDataTable)
    ''' <summary>
    ''' Protected Friend, so rows come from the owning table's row-building path and not from
    ''' outside callers.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub
    ''' <summary>
    ''' Each column property below follows the same pattern: the getter converts the stored item to
    ''' the declared type, and the setter hands the value to SetRowItemData. Nullable types mean
    ''' callers must handle an absent value, as GetLinkJustUsesDBColumns does.
    ''' </summary>
    Public Property AllowJoinsBothWays() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.AllowJoinsBothWaysColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AllowJoinsBothWaysColumn, value)
        End Set
    End Property
    Public Property ChildDataSource() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ChildDataSourceColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildDataSourceColumn, value)
        End Set
    End Property
    Public Property ChildDataSourceID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.ChildDataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildDataSourceIDColumn, value)
        End Set
    End Property
    Public Property ChildDataSourceIsFixed() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.ChildDataSourceIsFixedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildDataSourceIsFixedColumn, value)
        End Set
    End Property
    Public Property ChildDataSourceLinkCaption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ChildDataSourceLinkCaptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildDataSourceLinkCaptionColumn, value)
        End Set
    End Property
    Public Property ChildDataSourceLinkName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ChildDataSourceLinkNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildDataSourceLinkNameColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Comma-separated column names, split by GetChildKeyFields with no trimming of spaces.
    ''' </summary>
    Public Property ChildKeyFields() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ChildKeyFieldsColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildKeyFieldsColumn, value)
        End Set
    End Property
    Public Property ChildLinkUsesDBColumns() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.ChildLinkUsesDBColumnsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildLinkUsesDBColumnsColumn, value)
        End Set
    End Property
    Public Property ChildMicroService() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ChildMicroServiceColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChildMicroServiceColumn, value)
        End Set
    End Property
    Public Property DataSourceLinkID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.DataSourceLinkIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DataSourceLinkIDColumn, value)
        End Set
    End Property
    Public Property Description() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.DescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, value)
        End Set
    End Property
    Public Property LastModifiedDate() As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property
    Public Property ParentDataSource() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ParentDataSourceColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentDataSourceColumn, value)
        End Set
    End Property
    Public Property ParentDataSourceID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.ParentDataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentDataSourceIDColumn, value)
        End Set
    End Property
    Public Property ParentDataSourceIsFixed() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.ParentDataSourceIsFixedColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentDataSourceIsFixedColumn, value)
        End Set
    End Property
    Public Property ParentDataSourceLinkCaption() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ParentDataSourceLinkCaptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentDataSourceLinkCaptionColumn, value)
        End Set
    End Property
    Public Property ParentDataSourceLinkName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ParentDataSourceLinkNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentDataSourceLinkNameColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Comma-separated column names for the parent side; GetParentKeyFields keeps their order.
    ''' </summary>
    Public Property ParentKeyFields() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ParentKeyFieldsColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentKeyFieldsColumn, value)
        End Set
    End Property
    Public Property ParentLinkUsesDBColumns() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.ParentLinkUsesDBColumnsColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentLinkUsesDBColumnsColumn, value)
        End Set
    End Property
    Public Property ParentMicroService() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ParentMicroServiceColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ParentMicroServiceColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Nullable enum, so an unset join option reaches callers as Nothing rather than as a default
    ''' member.
    ''' </summary>
    Public Property TableJoinOption() As System.Nullable(Of TableJoinOption)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of TableJoinOption))(GetItemData(Me.Table.TableJoinOptionColumn))
        End Get
        Set(ByVal value As System.Nullable(Of TableJoinOption))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TableJoinOptionColumn, value)
        End Set
    End Property
    ''' <summary>
    ''' Held only on the row object, not in any table column, so it is not part of the row values
    ''' the table stores or tracks.
    ''' </summary>
    Private _IsCustomAddedLink As Boolean = False
    Public Property IsCustomAddedLink() As Boolean
        Get
            Return _IsCustomAddedLink
        End Get
        Set(ByVal value As Boolean)
            _IsCustomAddedLink = value
        End Set
    End Property
    ''' <summary>
    ''' Cache for GetLinkedDataSource; stays Nothing until the first successful call.
    ''' </summary>
    Dim m_LinkedDataSource As FENSALIXDataSourceDataSet
    ''' <summary>
    ''' Only the first call uses MainDataSource; later calls return the cached object whatever
    ''' argument they pass, so a different main source needs a new row object.
    ''' </summary>
    Public Function GetLinkedDataSource(ByVal MainDataSource As FENSALIXDataSourceDataSet) As FENSALIXDataSourceDataSet
        If m_LinkedDataSource Is Nothing Then
            Dim LinkRow = Me
            Dim LinkDatabaseName As String = MainDataSource.DataSourceDefinitionDatabaseName
            ' An unset DataSourceID becomes the Guid default here instead of throwing.
            Dim BaseDataSourceID As System.Guid = MainDataSource.DataSourceRow.DataSourceID.GetValueOrDefault()
            ' The lookup uses ParentDataSourceID, so the object returned describes the parent side
            ' of this link. Copy is taken so the column edits below go to the result of Copy, not
            ' to the instance FindDataSource returned.
            Dim LinkedDataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(LinkRow.ParentDataSourceID.GetValueOrDefault(), LinkDatabaseName, Nothing, Nothing).Copy

            ' Records which of the copy's own link rows matches this link's DataSourceLinkID.
            LinkedDataSource.LinkDataSourceWasMadeWith = LinkedDataSource.Links.FindByDataSourceLinkID(LinkRow.DataSourceLinkID.GetValueOrDefault())


            ' Lifted first because assigning to a column that is ReadOnly throws, which would stop
            ' the rename loop at its first row.
            LinkedDataSource.Columns.DataSourceColumnNameColumn.ReadOnly = False
            ' Select with no filter returns all rows as an array, so changing rows inside the loop
            ' does not disturb the enumeration.
            For Each col In LinkedDataSource.Columns.Select
                ' The new name depends on three things: the main source's ID, this link row and
                ' the column. The same parent column can therefore get a different expression for
                ' each link that uses it.
                Dim newColumnNameExpression As String = CCCbaseAvailableColumnsDataSet.GetColumnNameExpressionForLink(BaseDataSourceID, LinkRow, col)
                col.DataSourceColumnName = newColumnNameExpression
            Next

            ' The copy is marked as loaded with reloading turned off, since its contents were
            ' built here from metadata.
            LinkedDataSource.AllowReloadData = False
            LinkedDataSource.DataSource.HasLoadedData = True
            LinkedDataSource.Columns.HasLoadedData = True
            LinkedDataSource.Links.HasLoadedData = True


            ' Cached only after the copy is fully prepared, so an exception above leaves the cache
            ' empty and a later call retries.
            m_LinkedDataSource = LinkedDataSource
        End If

        Return m_LinkedDataSource
    End Function
    ''' <summary>
    ''' Len returns 0 for both Nothing and an empty string, so either one yields an empty array.
    ''' "OrderID,LineNo" gives {"OrderID","LineNo"}, while "A, B" gives {"A"," B"} with the leading
    ''' space kept.
    ''' </summary>
    Public Function GetParentKeyFields() As String()
        Dim re As String()
        If Len(ParentKeyFields) = 0 Then
            re = {}
        Else
            re = ParentKeyFields.Split(","c)
        End If
        Return re
    End Function
    ''' <summary>
    ''' Adds one entry per key field, in field order, so index i matches GetParentKeyFields()(i).
    ''' Whatever FindColumn returns is added unchecked, so a name that resolves to nothing still
    ''' takes a slot.
    ''' </summary>
    Public Function GetParentKeyColumns(ByVal ParentDataTable As FENSALIXDataTable) As List(Of FENSALIXDataColumn)
        Dim re As List(Of FENSALIXDataColumn) = New List(Of FENSALIXDataColumn)
        For Each KeyField As String In GetParentKeyFields()
            Dim KeyColumn As FENSALIXDataColumn = ParentDataTable.FindColumn(KeyField, True)
            re.Add(KeyColumn)
        Next
        Return re
    End Function
    ''' <summary>
    ''' Same splitting rules as GetParentKeyFields, applied to ChildKeyFields.
    ''' </summary>
    Public Function GetChildKeyFields() As String()
        Dim re As String()
        If Len(ChildKeyFields) = 0 Then
            re = {}
        Else
            re = ChildKeyFields.Split(","c)
        End If
        Return re
    End Function
    ''' <summary>
    ''' Mirrors GetParentKeyColumns on the child table. The list's length and order follow
    ''' ChildKeyFields, and nothing checks that this matches the parent list.
    ''' </summary>
    Public Function GetChildKeyColumns(ByVal ChildDataTable As FENSALIXDataTable) As List(Of FENSALIXDataColumn)
        Dim re As List(Of FENSALIXDataColumn) = New List(Of FENSALIXDataColumn)
        For Each KeyField As String In GetChildKeyFields()
            Dim KeyColumn As FENSALIXDataColumn = ChildDataTable.FindColumn(KeyField, True)
            re.Add(KeyColumn)
        Next
        Return re
    End Function
    ''' <summary>
    ''' True only when both flags are True; Nothing counts as False. Parent True with child Nothing
    ''' gives False, and parent Nothing gives False without reading the child.
    ''' </summary>
    Public Function GetLinkJustUsesDBColumns() As Boolean
        If ParentLinkUsesDBColumns.GetValueOrDefault() Then
            Return ChildLinkUsesDBColumns.GetValueOrDefault()
        Else
            Return False
        End If
    End Function

End Class
